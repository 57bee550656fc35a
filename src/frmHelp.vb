' Sends the text typed into RichTextBox1 as a support email through Outlook, with a subject built
' from the selected company name, which the caller must set before Send is clicked. Errors are
' reported in message boxes rather than raised.
Imports Microsoft.Office.Interop.Outlook
Public Class frmHelp


#Region "Public Functions"
    Private _strSage50SelectedCompanyName As String
 Public Property strSage50SelectedCompanyName() As String
        Get
            Return _strSage50SelectedCompanyName

        End Get
        Set(ByVal value As String)
            _strSage50SelectedCompanyName = value

        End Set
    End Property

    Private _strLicenceID As String
    Public Property strlicenceID() As String
        Get
            Return _strLicenceID

        End Get
        Set(ByVal value As String)
            _strLicenceID = value

        End Set
       End Property

#End Region

#Region "form events"
    Private Sub BtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSend.Click
        Dim body As String
        body = RichTextBox1.Text.ToString.Trim

        Try
            ' The company name is trimmed before the call, so if it was never set this line throws
            ' and the MsgBox below is shown instead.
            setEmailSend("BrasaBex support  " & strSage50SelectedCompanyName.Trim, _
           body, "support@importsupport.example", "", "", "")

        Catch ex As Exception
            MsgBox("Unable to send via outlook, please email your issue to support@importsupport.example", MsgBoxStyle.OkOnly, "Send support issue")

        End Try

    End Sub

#End Region

#Region "email via outlook"
    Public Sub setEmailSend(ByVal sSubject As String, ByVal sBody As String, ByVal sTo As String, ByVal sCC As String, _
                                   ByVal sFilename As String, ByVal sDisplayname As String)

        Try
            Dim oApp As New Microsoft.Office.Interop.Outlook.Application
            Dim oMail As _MailItem
            oMail = CType(oApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), _
                _MailItem)
            oMail.Subject = sSubject
            oMail.Body = sBody
            oMail.To = sTo
            oMail.CC = sCC
            Dim fileSource As String = sFilename
            Dim fileDisplay As String = sDisplayname
            ' BtnSend passes empty strings for the CC, filename and display name, so no attachment
            ' is added on that path.
            If Not sFilename = "" Then
                ' The attachment is placed at the body length, so a 40-character body puts it at
                ' position 40, after the text.
                Dim iPosition As Integer = Int(sBody.Length)
                Dim oAttachs As Microsoft.Office.Interop.Outlook.Attachments = oMail.Attachments
                Dim oAttach As Attachment = oAttachs.Add(fileSource, , iPosition, fileDisplay)
            End If
            ' The mail is sent without showing a draft, and any Outlook error goes to the catch,
            ' so the success message is skipped.
            oMail.Send()
            MessageBox.Show("Email Sent via Outlook - please check your sent items", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Catch ex As Exception


            MessageBox.Show("Unable to email via Outlook - please email your request to support@importsupport.example", _
            Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub


#End Region


End Class
