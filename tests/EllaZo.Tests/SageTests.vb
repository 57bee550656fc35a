''' <summary>
''' Checks the main form's Sage connect step against the sample company folder. After
''' UseSampleCompany, dtCompanies lists that folder's companies in order, and the first one is the
''' selected company. Connecting succeeds only with the sample user's password.
''' </summary>
Public Class SageTests

    <Fact>
    Public Sub CompanyFolderListsItsCompanies()
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        Dim companies = CType(Member(form, "dtCompanies"), DataTable)
        Assert.Equal({"Stand-in Trading Ltd", "Demonstration Data"}, OnUi(Function() companies.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(1))).ToArray()))
        Assert.Equal("Stand-in Trading Ltd", form.StrSage50SelectedCompanyName)
    End Sub

    <Theory>
    <InlineData("letmein", True)>
    <InlineData("wrong", False)>
    Public Sub ConnectChecksTheUsersPassword(password As String, connects As Boolean)
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        SetText(form, "MskTxtBoxSage50Password", password)
        TakeMessages()
        CallMethod(form, "SubConnectToSage50", "Next")
        Assert.Equal(connects, CBool(Member(form, "bConnectedToSage")))
        CallMethod(form, "SubDisconnectFromSage50")
        ' The password is put back after disconnecting, because every test shares the one default
        ' form and later tests connect without setting it.
        SetText(form, "MskTxtBoxSage50Password", "letmein")
        If Not connects Then Assert.Contains(TakeMessages(), Function(m) m.StartsWith("Logon Failed Due to: Unable to connect"))
    End Sub

End Class
