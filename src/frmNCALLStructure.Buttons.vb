' Handles the buttons and load event of the NCALL structure form: restoring a saved field
' structure from a chosen .FSTR file through fLoadfields, picking a default import folder, and
' showing GroupJalmeTor according to the feature string held by FrmObteTra. The restore path
' borrows the open-file dialog owned by FrmObteTra.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.OleDb
Imports TalteVioEncryptions
Partial Public Class frmNCALLStructure
    Inherits System.Windows.Forms.Form

    Private Sub BtnRestoreFromFile_Click(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.Click
        ' A No answer exits before any dialog opens, so nothing is changed.
        If MsgBox("This will clear your current NCALL file structure.  Continue?", MsgBoxStyle.YesNo, "Load Customer File Structure") = MsgBoxResult.No Then Exit Sub
        Dim linein As String
        Dim fFile As IO.StreamReader
        Dim strPath As String = ""
        strPath = Path.GetDirectoryName(Application.ExecutablePath)

        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        ' The dialog opens in the config folder beside the executable, for example C:\App\config\
        ' when the program runs from C:\App.
        FrmObteTra.OpenImportFile.InitialDirectory = strPath & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"
        If FrmObteTra.OpenImportFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            linein = FrmObteTra.OpenImportFile.FileName.ToString
            ' Only an OK result loads, using the full path of the chosen file. Cancelling loads
            ' nothing.
            fLoadfields(linein)

        End If
    End Sub

    Private Sub BtnBrowseForFile_Click(sender As Object, e As EventArgs) Handles BtnBrowseForFile.Click
        Dim fb As New FolderBrowserDialog()

        fb.Description = "Select the default import folder"
        fb.RootFolder = Environment.SpecialFolder.MyComputer


        Dim dres As DialogResult = fb.ShowDialog()


        ' Cancelling the folder browser leaves the current default location text unchanged.
        If dres = Windows.Forms.DialogResult.OK Then
            TxtDefaultLocation.Text = fb.SelectedPath
        End If


    End Sub

    Private Sub frmNCALLStructure_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Strfeatures is read as two-character codes, with characters 1-2 checked here and 3-4
        ' checked next. Either code equal to "01" shows the group, so "0001" shows it through the
        ' second check. The group is never hidden here.
        If Mid(FrmObteTra.Strfeatures, 1, 2) = "01" Then
            GroupJalmeTor.Visible = True

        End If

        If Mid(FrmObteTra.Strfeatures, 3, 2) = "01" Then
            GroupJalmeTor.Visible = True
        End If

    End Sub


End Class
