' Handles the form's save and cancel buttons: saving validates the field setup, asks for a name,
' builds a .FSTR path in the config folder beside the executable, confirms any overwrite, then
' passes the name and path to fStoreTofile; cancelling just closes the form.
Partial Public Class frmPurchaseOrderStructureZ
    Inherits System.Windows.Forms.Form

    Private Sub BtnStoreToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStoreToFile.Click
        '' save the current structure to a file. Fields and titles
        Dim CurFStruc As String
        Dim MyFile As System.IO.StreamWriter
        Dim FileName As String
        Dim Errormsg As String = ""
        Errormsg = fValidateIFFields(Errormsg) ''          can't save unless fields are ok.
        ' A returned "Found Criteria" still lets the save go ahead; any other non-empty message
        ' stops it.
        If Errormsg <> "" And Errormsg <> "Found Criteria" Then
            MsgBox(Errormsg, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub
        End If
        CurFStruc = InputBox("Enter a name for this sales order file structure")
        ' VB treats a Nothing string as equal to "", so a cancelled or empty InputBox exits here
        ' silently, and the next check only catches names made of spaces.
        If CurFStruc = Nothing Then Exit Sub
        If Trim(CurFStruc) = "" Then
            MsgBox("Must enter a name for the purchase order file structure", MsgBoxStyle.OkOnly, "Save purchase order File Structure")
            Exit Sub
        End If
        FileName = ""
        ' The name is trimmed, so " Std " becomes <exe folder>\config\Std.FSTR.
        FileName = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\" & Trim(CurFStruc) & ".FSTR"
        ''                     has that filename already been used
        If FrmObteTra.FileExists(FileName) = True Then
            If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera") = MsgBoxResult.No Then Exit Sub
        End If
        fStoreTofile(CurFStruc, FileName)

    End Sub

    Private Sub BtnTFCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTFCancel.Click
        Me.Close()
    End Sub

End Class
