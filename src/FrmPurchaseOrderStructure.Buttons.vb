' Button handlers for the purchase order file structure form. Restoring asks for confirmation,
' lets the user pick a .FSTR file from the config folder beside the executable through
' FrmObteTra's open-file dialog, and hands that path to fLoadfields. Storing runs
' fValidateIFFields, asks for a name, builds a .FSTR path in the same folder, confirms any
' overwrite, and passes name and path to fStoreTofile.
Imports System.IO
Partial Public Class FrmPurchaseOrderStructure
    Inherits System.Windows.Forms.Form

    Private Sub BtnRestoreFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRestoreFromFile.Click
        Dim result As MsgBoxResult
        Dim myStreamReader As StreamReader
        Dim sFilePath As String
        Dim sFileText As String

        ' Only a Yes answer goes on to the file dialog.
        result = MsgBox("This will clear your current purchase order file structure.  Continue?", MsgBoxStyle.YesNo, "Load Purchase Order File Structure")
        If result = MsgBoxResult.No Then
            Exit Sub
        End If

        sFilePath = ""
        sFilePath = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
        ' The dialog belongs to FrmObteTra, so its name, filter and folder are set here on every
        ' use.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = (sFilePath & "\config\")
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"
        If (FrmObteTra.OpenImportFile.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            sFileText = FrmObteTra.OpenImportFile.FileName.ToString()
            ' If the dialog is cancelled, fLoadfields is never called.
            Call fLoadfields(sFileText)
        End If
    End Sub

    Private Sub BtnStoreToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStoreToFile.Click
        Dim msg As String
        Dim myStreamWriter As StreamWriter
        Dim sFileName As String
        Dim sFilePath As String
        Dim sAlign As String

        msg = ""
        msg = fValidateIFFields(msg)
        ' The text "Found Criteria" counts as a pass, just like an empty message; any other text
        ' stops the save.
        If msg <> "" And msg <> "Found Criteria" Then
            MsgBox(msg, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub
        End If

        sFileName = InputBox("Enter a name for this sales order file structure")
        ' A cancelled InputBox returns an empty string, which equals vbNullString, so this line
        ' exits on both Cancel and empty input; the Trim check below then catches names made only
        ' of spaces.
        If sFileName = vbNullString Then Exit Sub

        If Trim(sFileName) = "" Then
            MsgBox("Must enter a name for the purchase order file structure", MsgBoxStyle.OkOnly, "Save purchase order File Structure")
            Exit Sub
        End If

        sFilePath = ""
        ' For example, the name " Orders " with the program in C:\App gives
        ' C:\App\config\Orders.FSTR.
        sFilePath = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "\config\" & Trim(sFileName) & ".FSTR"
        If FrmObteTra.FileExists(sFilePath) Then
            Dim result As MsgBoxResult
            result = MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera")
            If result = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' The path uses the trimmed name, but the name is passed untrimmed.
        Call fStoreTofile(sFileName, sFilePath)

    End Sub
    Private Sub BtnTFCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTFCancel.Click
        Me.Close()
    End Sub
End Class
