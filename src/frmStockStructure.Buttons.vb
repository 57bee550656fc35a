' This form keeps a stock file structure setting in a file named BFSTOCKCFG.CII in the config
' folder beside the executable. The constructor creates that file with default lines if it is
' missing, then passes its path to fLoadfields. Save checks the fields and the default import
' folder, writes through fStoreTofile and closes the form. Store and Restore write or read named
' .FSTR copies in the same folder, also through fStoreTofile and fLoadfields. FrmObteTra supplies
' the file-existence check, file creation and the open-file dialog.
Partial Public Class frmStockStructure
    Inherits System.Windows.Forms.Form

    Public WithEvents txtSFDisc1Qty As System.Windows.Forms.TextBox

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim strStockStructure As String
        Dim oReader As System.IO.StreamReader
        Dim oWriter As System.IO.StreamWriter

        '1]Get stock structure file name
        strStockStructure = ""
        ' This config path is built again in BtnBFSave_Click, so both must change together.
        strStockStructure = _
                System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & _
                "\config\BFSTOCKCFG.CII"

        '2]if not exists then
        '      Create new file
        '      populate defaults
        If FrmObteTra.FileExists(strStockStructure) = True Then
            'file exists
        Else
            'file Does not exists

            'create file if it does not exist
            FrmObteTra.MakeFile(strStockStructure)

            ' The default file holds 54 empty lines, then "0", then one empty line, 56 lines in
            ' all; this layout is what fLoadfields gets on first run.
            Try
                oWriter = New System.IO.StreamWriter(strStockStructure)
                For icnt = 1 To 54
                    oWriter.WriteLine("")
                Next
                oWriter.WriteLine("0")
                oWriter.WriteLine("")
                oWriter.Close()
            Catch ex As Exception
                ' A failed write only shows a message, and the constructor still calls fLoadfields
                ' with whatever MakeFile left.
                MsgBox("Unable to update settings " & strStockStructure, , " Update Settings")
            End Try
        End If
        '3]Load fields
        fLoadfields(strStockStructure)

    End Sub

    Private Sub BtnBrowseForFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowseForFile.Click
        Dim fbdWindow As New FolderBrowserDialog
        Dim result As DialogResult
        fbdWindow.Description = "Select the default import folder"
        ' Rooting at My Computer lets the user pick a folder on any drive.
        fbdWindow.RootFolder = Environment.SpecialFolder.MyComputer
        result = fbdWindow.ShowDialog
        If result = System.Windows.Forms.DialogResult.OK Then
            TxtDefaultLocation.Text = fbdWindow.SelectedPath
        End If
    End Sub

    Private Sub BtnBFSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBFSave.Click
        Dim ValidateString As String
        Dim strValidateMessage As String = ""
        Dim oWriter As IO.StreamWriter
        Dim strText As String
        Dim strStockconfig As String

        '1]Validate fields
        strValidateMessage = fValidateBFFields(strValidateMessage)

        ' Adding "\" and then taking the directory name turns "C:\Imports" into "C:\Imports". When
        ' GetDirectoryName returns Nothing, as for a drive root, the raw text is checked instead.
        If FolderExists(If(System.IO.Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text)) = False Then
            ' The folder message is used only when field validation found nothing, so field errors
            ' take priority.
            If strValidateMessage = "" Then
                strValidateMessage = "Default folder does not exist"
            End If
        End If


        '2]Prompt to save if data validated 
        If strValidateMessage <> "" And strValidateMessage <> "Found Criteria" Then
            MsgBox(strValidateMessage, , "Validate before saving")
            Exit Sub
        Else
            strStockConfig = ""

            strStockConfig = _
                    System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & _
                    "\config\BFSTOCKCFG.CII"

            ' An empty name goes to fStoreTofile here; if it returns False the form stays open.
            If Not fStoreTofile("", strStockConfig) Then Exit Sub
        End If
        Close()

    End Sub

    Private Sub BtnStoreToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStoreToFile.Click
        Dim ValidateString As String
        Dim strvalidate As String = ""
        strvalidate = fValidateBFFields(strvalidate)
        If strvalidate <> "" And strvalidate <> "Found Criteria" Then
            MsgBox(strvalidate, , "Validate before saving")
            Exit Sub
        Else

            Dim stockStructurename As String
            ' InputBox returns "" on Cancel, and in VB "" = Nothing is True, so Cancel and blank
            ' input both exit silently. The next check then only catches names made of spaces.
            stockStructurename = InputBox("Enter a name for this Stock file structure")

            If stockStructurename = Nothing Then
                Exit Sub
            End If
            If Trim(stockStructurename) = "" Then
                MsgBox("Must enter a name for the Stock file structure", , "Save Stock File Structure")
                Exit Sub
            End If

            Dim strStockStructure As String
            strStockStructure = ""


            ' A name entered as " Daily " becomes config\Daily.FSTR.
            strStockStructure = _
                    System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & _
                    "\config\" & Trim(stockStructurename) & ".FSTR"

            If FrmObteTra.FileExists(strStockStructure) = True Then
                If MsgBox("A file with that name already exists - Overwrite file?", vbYesNo, "Save Critiera") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' The result is ignored, and the form stays open after storing.
            Call fStoreTofile(stockStructurename, strStockStructure)
        End If
    End Sub
    Private Sub BtnRestoreFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRestoreFromFile.Click
        Dim strfilename As String
        Dim strStockStructure As String = ""
        ' Loading replaces the fields on screen, so the user must confirm first.
        If MsgBox("This will clear your current Stock file structure.  Continue?", vbYesNo, "Load Stock File Structure") = MsgBoxResult.No Then
            Exit Sub
        End If

        strStockStructure = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)

        With FrmObteTra.OpenImportFile

            .FileName = "*.FSTR"
            .Title = "Please Select a File"
            .InitialDirectory = strStockStructure & "\config\"
            .Filter = "Criteria files (*.FSTR)|*.FSTR"

            If .ShowDialog() = DialogResult.OK Then
                strfilename = .FileName.ToString
                ' The chosen .FSTR goes through the same fLoadfields routine the constructor uses
                ' for BFSTOCKCFG.CII.
                Call fLoadfields(strfilename)
            End If
        End With

    End Sub
End Class
