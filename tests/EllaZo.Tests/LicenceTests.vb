''' <summary>
''' Checks activation on the main form: BtnCheckSno with a key that cannot be decrypted shows the
''' refusal text and leaves bActivationValid False, yet still writes the key as the first line of
''' bfImportsx.cfg. Next on the connect tab stays on TabConnect with a prompt, and the licence ID
''' box matches a fresh BFE.EncryptHardDiskKey result.
''' </summary>
Public Class LicenceTests

    <Theory>
    <InlineData("")>
    <InlineData("AAAAAAAAAA0123456789ABCDEF")>
    Public Sub CheckSnoRefusesAKeyItCannotDecrypt(key As String)
        Dim form = TestProgram.Main()
        SetText(form, "MskTxtBoxActivationKey", key)
        Click(form, "BtnCheckSno")
        Assert.Equal("Activation invalid : Click here to Email TalteVio for activation", OnUi(Function() CType(Member(form, "mtbActivated"), Control).Text))
        Assert.False(form.bActivationValid)
        Assert.Equal(key, File.ReadAllLines(ConfigFolder & "/bfImportsx.cfg")(0))
    End Sub

    <Fact>
    Public Sub NextOnTheConnectTabAsksForActivation()
        Dim form = TestProgram.Main()
        TakeMessages()
        Click(form, "BtnNext")
        Assert.Contains("Please Activate Software First", TakeMessages())
        Assert.Equal("TabConnect", OnUi(Function() CType(Member(form, "TabCtlWizard"), TabControl).SelectedTab.Name))
    End Sub

    <Fact>
    Public Sub TheLicenceIdIsThisMachines()
        Dim form = TestProgram.Main()
        Dim id = OnUi(Function() CType(Member(form, "MskTxtBoxLicenceID"), Control).Text)
        Assert.NotEqual("", id)
        Assert.Equal(New TalteVioEncryptions.BFE().EncryptHardDiskKey(""), id)
    End Sub

End Class
