' Handles the buttons of a form for defining a sales order file structure: choosing a default
' import folder, saving the structure as the active configuration, storing it as a named copy, and
' loading a stored one. Both save paths first run fValidateIFFields and block on any message other
' than "Found Criteria", then hand the target path to fStoreTofile. Named copies live as .FSTR
' files in the config folder beside the executable, and the active configuration is the fixed file
' SOFCFG.CII in that same folder.
Imports System
Imports System.Environment
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.IO
Imports TalteVioEncryptions.Crypt
Imports System.ComponentModel

Partial Public Class FrmSalesOrderStructure
    Inherits System.Windows.Forms.Form

    Private Sub BtnBrowseForFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnBrowseForFile.Click
        Dim fb As New FolderBrowserDialog
        Dim result As DialogResult

        fb.Description = "Select the default impot folder"
        ' Rooting the browser at MyComputer lets the user pick from any drive rather than from one
        ' user profile folder.
        fb.RootFolder = Environment.SpecialFolder.MyComputer

        result = fb.ShowDialog

        If result = DialogResult.OK Then
            ' The path is only taken on OK, so cancelling leaves the existing default location
            ' untouched.
            TxtDefaultLocation.Text = fb.SelectedPath
        End If

    End Sub

    '*****************************************************************************************************
    '***************  code pulled from http://www.codeproject.com/Articles/6779/How-To-Validate-a-Directory-or-a-File-in-VB-NET *******************
    '*****************************************************************************************************
    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        ' The guard matters because a DirectoryInfo cannot be built from an empty string; a null
        ' or empty path is reported as missing instead of throwing.
        If String.IsNullOrEmpty(FolderPath) Then Return False
        Dim f As New IO.DirectoryInfo(FolderPath)
        Return f.Exists
    End Function
    '*****************************************************************************************************

    Private Sub BtnTFSave_Click(sender As System.Object, e As System.EventArgs) Handles BtnTFSave.Click
        Dim ValidationMessage As String = ""
        Dim TargetStructurePath As String
        Dim TargetSettingsPath As String
        Dim TargetFile As String

        'Call to save a structure file to the standard cofig folder.

        ValidationMessage = ""
        ValidationMessage = fValidateIFFields(ValidationMessage)

        'check that the entered default folder is valid
        If TxtDefaultLocation.Text = "" OrElse FolderExists(If(Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text)) = False Then
            ' The folder message is only set when field validation passed, so a field error always
            ' takes priority over the folder error.
            If ValidationMessage = "" Then
                ValidationMessage = "Default folder does not exist"
            End If
        End If

        ' "Found Criteria" counts as a pass, so only other non-empty messages stop the save.
        If ValidationMessage <> "" And ValidationMessage <> "Found Criteria" Then
            MsgBox(ValidationMessage, , "Validate before saving")
            Exit Sub
        End If

        TargetFile = ""
        ' The active configuration always goes to this one fixed file, so every save here replaces
        ' the previous one.
        TargetFile = Path.GetDirectoryName(Application.ExecutablePath) & "\config\SOFCFG.CII"

        ' The form closes only when fStoreTofile reports success, so a failed write leaves the
        ' user's entries on screen.
        If Not fStoreTofile("", TargetFile) Then Exit Sub

        Me.Close()

    End Sub

    Private Sub BtnRestoreFromFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnRestoreFromFile.Click

        Dim ChosenFile As String
        Dim SourceDirectory As String
        Dim SourceFile As String
        Dim ResultStreamReader As StreamReader


        'options to save/load old structures from .FSTR files
        If MsgBox("This will clear your current sales order file structure.  Continue?", MsgBoxStyle.YesNo, "Load Sales Order File Structure") = vbNo Then
            Exit Sub
        End If

        SourceDirectory = ""
        SourceDirectory = Path.GetDirectoryName(Application.ExecutablePath)

        ' Setting FileName to the pattern makes the dialog open already filtered to .FSTR files in
        ' the config folder.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = SourceDirectory & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"

        If FrmObteTra.OpenImportFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            ChosenFile = FrmObteTra.OpenImportFile.FileName.ToString

            ' Only a confirmed file choice reaches fLoadfields; cancelling the dialog leaves the
            ' fields as they were, even after the user agreed to clear them.
            fLoadfields(ChosenFile)

        End If

    End Sub

    Private Sub BtnStoreToFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnStoreToFile.Click
        Dim ResponseIFFile As String
        Dim WriteIFStream As StreamWriter
        Dim WriteIFContentsToFileResponse As String
        Dim WriteIFContentsToString As String
        Dim ValidationMessage As String = ""
        Dim TargetFile As String

        'validations - check that the fields have been validated and are good
        ValidationMessage = ""
        ValidationMessage = fValidateIFFields(ValidationMessage)

        If ValidationMessage <> "" And ValidationMessage <> "Found Criteria" Then
            MsgBox(ValidationMessage, , "Validate before saving")
            Exit Sub

        End If

        ResponseIFFile = InputBox("Enter a name for this sales order file structure")
        ' InputBox returns an empty string on cancel, and VB treats an empty string as equal to
        ' Nothing, so both cancel and an empty entry leave here silently.
        If ResponseIFFile = Nothing Then
            Exit Sub
        End If

        ' Only non-empty input reaches this check, so it catches names made only of spaces, such
        ' as "   ".
        If Trim(ResponseIFFile) = "" Then
            MsgBox("Must enter a name for the sales order file structure", , "Save sales order File Structure")
            Exit Sub
        End If

        TargetFile = ""
        ' The name is trimmed, so " Weekly " becomes Weekly.FSTR in the config folder.
        TargetFile = Path.GetDirectoryName(Application.ExecutablePath) & "\config\" & Trim(ResponseIFFile) & ".FSTR"

        If FrmObteTra.FileExists(TargetFile) = True Then
            If MsgBox("A file with that name already exists - Overwrite file?", vbYesNo, "Save Critiera") = vbNo Then
                Exit Sub
            End If
        End If

        ' The form stays open after a named store, so the user can keep editing or store more
        ' copies.
        fStoreTofile(ResponseIFFile, TargetFile)

    End Sub

    Private Sub BtnTFCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtnTFCancel.Click
        Me.Close()
    End Sub

End Class
