' Stand-in for Outlook's interop types (Microsoft.Office.Interop.Outlook), which are not here.
' Send does what a mail client's outbox does: it writes the message (To, CC, Subject, Body and the
' attachment names) as a text file into the folder "Outbox" beside the program.
Imports System.Collections.Generic
Imports System.IO

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Class Application
        ''' <summary>
        ''' ItemType is ignored and a MailItem is always returned, unlike Outlook, which creates an
        ''' item of the type asked for.
        ''' </summary>
        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Return New MailItem
        End Function
    End Class

    Public Interface _MailItem
        Property Subject As String
        Property Body As String
        Property [To] As String
        Property CC As String
        ReadOnly Property Attachments As Attachments
        Sub Send()
    End Interface

    Public Class MailItem
        Implements _MailItem

        Public Property Subject As String Implements _MailItem.Subject
        Public Property Body As String Implements _MailItem.Body
        Public Property [To] As String Implements _MailItem.To
        Public Property CC As String Implements _MailItem.CC
        Public ReadOnly Property Attachments As New Attachments Implements _MailItem.Attachments

        Public Shared ReadOnly Property OutboxFolder As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outbox")
            End Get
        End Property

        ''' <summary>
        ''' Writes the message to a text file in OutboxFolder instead of passing it to Outlook to
        ''' send, so nothing is delivered.
        ''' </summary>
        Public Sub Send() Implements _MailItem.Send
            Directory.CreateDirectory(OutboxFolder)
            Dim strFile As String = Path.Combine(OutboxFolder, DateTime.Now.ToString("yyyyMMddHHmmssfff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".txt")
            Using oWriter As New StreamWriter(strFile)
                oWriter.WriteLine("To: " & [To])
                oWriter.WriteLine("CC: " & CC)
                oWriter.WriteLine("Subject: " & Subject)
                For Each oAttachment As Attachment In Attachments.Items
                    oWriter.WriteLine("Attachment: " & oAttachment.DisplayName & " (" & oAttachment.PathName & ")")
                Next
                oWriter.WriteLine()
                oWriter.WriteLine(Body)
            End Using
        End Sub
    End Class

    Public Class Attachments
        Friend ReadOnly Items As New List(Of Attachment)

        Public Function Add(ByVal Source As Object, Optional ByVal Type As Object = Nothing, Optional ByVal Position As Object = Nothing, Optional ByVal DisplayName As Object = Nothing) As Attachment
            If Not File.Exists(CStr(Source)) Then Throw New FileNotFoundException("Cannot find the attachment", CStr(Source))
            Dim oAttachment As New Attachment With {.PathName = CStr(Source), .DisplayName = If(DisplayName Is Nothing OrElse CStr(DisplayName) = "", Path.GetFileName(CStr(Source)), CStr(DisplayName))}
            Items.Add(oAttachment)
            Return oAttachment
        End Function
    End Class

    Public Class Attachment
        Public Property PathName As String
        Public Property DisplayName As String
    End Class

End Namespace
