Imports System.IO
Imports System.Windows.Forms
Imports TalteVioEncryptions.StrEncryption
Partial Public Class FrmPurchaseOrderStructure
    Inherits System.Windows.Forms.Form

    Private Sub BtnBrowseForFile_Click(sender As Object, e As EventArgs) Handles BtnBrowseForFile.Click

        Dim dlg1 As New FolderBrowserDialog
        dlg1.Description = "Select the default import folder"
        ' Browsing starts at the computer node, so every drive is offered.
        dlg1.RootFolder = System.Environment.SpecialFolder.MyComputer

        'ShowDialog shows the folder dialog
        'we consider the user has pressed down the OK button when
        'the value returned by ShowDialog is DialogResult.OK
        Dim result As DialogResult = dlg1.ShowDialog

        ' Cancelling leaves the previous default location unchanged.
        If result = DialogResult.OK Then
            TxtDefaultLocation.Text = dlg1.SelectedPath
        End If

    End Sub
    ''' <summary>
    ''' Null or empty returns False before DirectoryInfo is built, because its constructor throws on
    ''' those values.
    ''' </summary>
    Function FolderExists(ByVal FolderPath As String) As Boolean
        If String.IsNullOrEmpty(FolderPath) Then Return False
        Dim DirInfo As New DirectoryInfo(FolderPath)
        Return DirInfo.Exists
    End Function
    Private Sub BtnTFSave_Click(sender As Object, e As EventArgs) Handles BtnTFSave.Click
        Dim RetMessage As String, WhereWrite As StreamWriter, CFGFileName As String, FileContents As String

        ' An empty message means nothing has failed so far; the checks below only add to it.
        RetMessage = ""
        RetMessage = fValidateIFFields(RetMessage)
        'The default location must be an existing folder.
        If FolderExists(If(Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text)) = False Then
            ' A validation message from the field checks wins, so only the first problem found is
            ' shown.
            If RetMessage = "" Or RetMessage = "Found Criteria" Then RetMessage = "Default folder does not exist"
        End If

        ' "Found Criteria" counts as a pass here, so it is neither shown nor blocks the save.
        If RetMessage <> "" And RetMessage <> "Found Criteria" Then
            MsgBox(RetMessage, , "Validate before saving")
        Else
            CFGFileName = ""
            ' The settings file always sits in a config folder beside the running executable,
            ' whatever the working directory is.
            CFGFileName = Path.GetDirectoryName(Application.ExecutablePath) & "\config\POFCFG.CII"
            If Not fStoreTofile("", CFGFileName) Then Exit Sub
            ' The form closes only once the store call has returned and succeeded.
            Me.Close()

        End If
    End Sub
End Class
