Partial Public Class frmPurchaseOrderStructureZ
    Inherits System.Windows.Forms.Form

    Private Sub BtnBrowseForFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBrowseForFile.Click
        '*******************************************************************
        'Purpose: Get the Default Import Location for this Client
        'Inputs: None
        'Returns: Nothing
        'Date Updated: 2/11/2016
        'Revision: 2016.00
        '*******************************************************************
        Dim FBD As FolderBrowserDialog

        FBD = New FolderBrowserDialog()
        FBD.Description = "Select the default import folder"
        ' Rooting the dialog at My Computer lets the user pick a folder on any drive.
        FBD.RootFolder = System.Environment.SpecialFolder.MyComputer
        Dim result As DialogResult

        result = FBD.ShowDialog()

        ' A cancelled dialog leaves the current default location unchanged.
        If result = Windows.Forms.DialogResult.OK Then
            TxtDefaultLocation.Text = FBD.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' DirectoryInfo.Exists is False when the path names a file rather than a folder.
    ''' </summary>
    Function FolderExists(ByVal FolderPath As String) As Boolean
        '*******************************************************************
        'Purpose: Returns True if a Folder Exists
        'Inputs: FolderPath
        'Returns: Whether the folder exists
        'Date Updated: 2/11/2016
        'Revision: 2016.00
        '*******************************************************************
        If String.IsNullOrEmpty(FolderPath) Then
            Return False
        End If
        Dim DirectoryInfo As New IO.DirectoryInfo(FolderPath)
        Return DirectoryInfo.Exists
    End Function
    Private Sub BtnTFSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnTFSave.Click
        '*******************************************************************
        'Purpose: Save the setup
        'Inputs: None
        'Returns: Nothing
        'Date Updated: 27/11/2015
        'Revision: 2015.06
        '*******************************************************************
        Dim Value As String = ""
        Dim Filepath As String
        Dim objWriter As IO.StreamWriter
        Dim DelimitedValues As String
        Dim DelimitedValuesTab As String

        Value = fValidateIFFields(Value)
        ' The trailing backslash makes GetDirectoryName return the typed folder itself rather than
        ' its parent. For example, "C:\Imports" becomes "C:\Imports\", which yields "C:\Imports".
        ' Without it the result would be "C:\".
        If Not FolderExists(If(System.IO.Path.GetDirectoryName(Me.TxtDefaultLocation.Text & "\"), Me.TxtDefaultLocation.Text)) Then
            ' A message from the field validation takes priority, so the missing-folder message
            ' appears only when no other problem was reported.
            If Value = "" Then
                Value = "Default folder does not exist"
            End If
        End If

        ' Saving goes ahead only when the value is empty or "Found Criteria". Any other text is
        ' shown and blocks the save, leaving the form open.
        If (Value <> "" And Value <> "Found Criteria") Then
            MsgBox(Value, MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal, "Validate before saving")
            Exit Sub
        End If

        Filepath = ""

        ' The setup is always written to POFCFG.CII in the config folder beside the executable,
        ' not to the folder the user chose.
        Filepath = System.IO.Path.GetDirectoryName(Application.ExecutablePath()) & "\config\POFCFG.CII"
        If Not fStoreTofile("", Filepath) Then Exit Sub

        ' The form closes only after the store call succeeds, so a failed validation never reaches
        ' this point.
        Me.Close()

    End Sub
    Private Sub BtnRestoreFromFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnRestoreFromFile.Click
        '*******************************************************************
        'Purpose: Restore the fields from a criteria file
        'Inputs: None
        'Returns: Nothing
        'Date Updated: 27/11/2015
        'Revision: 2015.06
        '*******************************************************************

        'OK to load ?
        Dim result As MsgBoxResult = MsgBox("This will clear your current purchase order file structure.  Continue?", MsgBoxStyle.YesNo, "Load Purchase Order File Structure")
        ' Only an explicit No cancels; Yes continues to the file picker.
        If result = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim Filepath As String
        Dim objReader As IO.StreamReader
        Dim FSTRFilePath As String = ""

        'Get the filepath
        FSTRFilePath = System.IO.Path.GetDirectoryName(Application.ExecutablePath())

        ' The open dialog belongs to FrmObteTra and keeps its settings between uses, so the name,
        ' title, folder and filter are set again on every use.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = FSTRFilePath & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"

        ' Cancelling the picker leaves the current fields as they are, even though the user
        ' already agreed to clear them.
        If (FrmObteTra.OpenImportFile.ShowDialog() = DialogResult.OK) Then
            Filepath = FrmObteTra.OpenImportFile.FileName.ToString
            fLoadfields(Filepath)

        End If


    End Sub
End Class
