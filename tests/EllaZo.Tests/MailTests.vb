''' <summary>
''' Checks both mail paths by snapshotting the Outbox folder under ExeFolder before a click and
''' reading the single file added after it. The help link opens frmHelp, which DialogHandler fills,
''' sends and closes; the activation status link sends its request with no dialog. Each mail is
''' checked by its To, Subject or body text.
''' </summary>
Public Class MailTests

    Private Shared ReadOnly Outbox As String = ExeFolder & "/Outbox"

    Private Shared Function SentSince(before As String()) As String
        ' Except against the snapshot leaves only files written since; Assert.Single fails when
        ' the click wrote none or more than one.
        Dim sent = Directory.GetFiles(Outbox).Except(before).ToList()
        Assert.Single(sent)
        Return File.ReadAllText(sent(0))
    End Function

    Private Shared Function Existing() As String()
        ' Creating the folder first lets GetFiles succeed on a first run, before any mail exists.
        Directory.CreateDirectory(Outbox)
        Return Directory.GetFiles(Outbox)
    End Function

    <Fact>
    Public Sub HelpSendsTheSupportRequest()
        Dim form = TestProgram.Main()
        ' The subject carries the selected company name, so it is set before the help form opens.
        form.StrSage50SelectedCompanyName = "Sample Company"
        Dim before = Existing()
        Dim sending As Boolean = False
        DialogHandler = Function(dialog)
                            ' sending stops the handler from taking a second frmHelp after the
                            ' first is sent.
                            If Not TypeOf dialog Is EllaZo.frmHelp OrElse sending Then Return False
                            sending = True
                            SetText(dialog, "RichTextBox1", "The import stops at row 3")
                            Click(dialog, "BtnSend")
                            dialog.Close()
                            Return True
                        End Function
        TakeMessages()
        Try
            Click(form, "LinkLabel1")
        Finally
            DialogHandler = Nothing
        End Try
        Dim mail = SentSince(before)
        Assert.Contains("To: support@importsupport.example", mail)
        Assert.Contains("Subject: BrasaBex support  Sample Company", mail)
        Assert.Contains("The import stops at row 3", mail)
        Assert.Contains("Email Sent via Outlook - please check your sent items", TakeMessages())
    End Sub

    <Fact>
    Public Sub StatusLinkSendsTheActivationRequest()
        Dim form = TestProgram.Main()
        Dim before = Existing()
        Click(form, "mtbActivated")
        Dim mail = SentSince(before)
        Assert.Contains("To: licences@company.example", mail)
        Assert.Contains("Activation key required for Licence ID " & New TalteVioEncryptions.BFE().EncryptHardDiskKey(""), mail)
    End Sub

End Class
