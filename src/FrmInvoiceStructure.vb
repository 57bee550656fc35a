' Lets the user edit an invoice file structure, pick a default import folder, and save the result.
' Saving validates the fields through fValidateIFFields, which returns a message; only an empty
' result or "Found Criteria" counts as a pass. The Save button writes to a fixed IFCFG.CII file in
' the config folder beside the executable and then closes the form. Named copies are stored as,
' and restored from, .FSTR files through fStoreTofile and fLoadfields, using FrmObteTra for the
' open dialog and the existence check.
Partial Public Class FrmInvoiceStructure
    Inherits System.Windows.Forms.Form

    Private Sub BtnBrowseForFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBrowseForFile.Click
        ' Only an OK result copies the chosen path into the text box, so cancelling keeps the
        ' current text.
        Dim FD As New FolderBrowserDialog()
        FD.Description = "Select the default impot folder"

        FD.RootFolder = System.Environment.SpecialFolder.MyComputer
        Dim result As Windows.Forms.DialogResult = FD.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
            TxtDefaultLocation.Text = FD.SelectedPath
        End If
    End Sub

    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        ' Empty input is rejected here because the DirectoryInfo constructor throws on an empty
        ' string.
        If String.IsNullOrEmpty(FolderPath) Then Return False
        Dim Fold As New IO.DirectoryInfo(FolderPath)
        Return Fold.Exists
    End Function

    Private Sub BtnTFSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnTFSave.Click
        Dim Matchstring As String = ""

        ' The validation message is read first, so it takes precedence over the folder check
        ' below.
        Matchstring = fValidateIFFields(Matchstring)
        ' Appending a backslash makes GetDirectoryName return the typed folder itself rather than
        ' its parent. A drive root or an empty box yields Nothing, so the typed text is checked
        ' as it is, and an empty box fails the existence check.
        If FolderExists(If(System.IO.Path.GetDirectoryName(TxtDefaultLocation.Text + "\"), TxtDefaultLocation.Text)) = False Then
            ' The folder message is set only when validation returned an empty result.
            If Matchstring = "" Then
                Matchstring = "Default folder does not exist"
            End If
        End If
        If Matchstring <> "" And Matchstring <> "Found Criteria" Then
            MsgBox(Matchstring, , "Validate before saving")
            Exit Sub
        Else
            Dim Mname As String = ""
            Mname = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\IFCFG.CII"
            ' An empty name is passed for the fixed config file, and the form stays open when
            ' fStoreTofile returns False.
            If Not fStoreTofile("", Mname) Then Exit Sub
            Me.Close()
        End If
    End Sub

    Private Sub BtnRestoreFromFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnRestoreFromFile.Click
        Dim Ans As Integer = MsgBox("This will clear your current invoice file structure.  Continue?", vbYesNo, "Load Invoice File Structure")
        If Ans = vbNo Then Exit Sub

        Dim Afile As String
        Dim FDsource As String = ""
        FDsource = System.IO.Path.GetDirectoryName(Application.ExecutablePath)

        ' The dialog belongs to FrmObteTra and is preset with a wildcard name so only .FSTR files
        ' show.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"

        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = FDsource & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"
        If FrmObteTra.OpenImportFile.ShowDialog() = DialogResult.OK Then
            Afile = FrmObteTra.OpenImportFile.FileName.ToString

            fLoadfields(Afile)
        End If
    End Sub

    Private Sub BtnStoreToFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnStoreToFile.Click
        Dim Matchstring As String = ""

        Matchstring = fValidateIFFields(Matchstring)
        If Matchstring <> "" And Matchstring <> "Found Criteria" Then
            MsgBox(Matchstring, , "Validate before saving")
            Exit Sub
        End If

        Dim Fname As String
        Fname = InputBox("Enter a name for this invoice file structure", "", "", -1, -1)
        ' InputBox returns an empty string on Cancel, and VB treats Nothing and "" as equal, so
        ' both cancelling and an empty entry exit here. That leaves the next check to catch
        ' whitespace-only names.
        If Fname = Nothing Then
            Exit Sub
        End If
        If Trim(Fname) = "" Then
            MsgBox("Must enter a name for the invoice file structure", , "Save invoice File Structure")
            Exit Sub
        End If

        Dim Mname As String = ""
        ' For example, " Weekly " becomes config\Weekly.FSTR beside the executable.
        Mname = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\" & Trim(Fname) & ".FSTR"

        If FrmObteTra.FileExists(Mname) = True Then
            Dim Ans As Integer = MsgBox("A file with that name already exists - Overwrite file?", vbYesNo, "Save Critiera")
            If Ans = vbNo Then
                Exit Sub
            End If
        End If

        ' The result is ignored, and the form stays open after a named store.
        fStoreTofile(Fname, Mname)
    End Sub

    Private Sub BtnTFCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnTFCancel.Click
        Me.Close()
    End Sub

End Class
