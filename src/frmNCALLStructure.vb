' Handles the form's save and cancel buttons. Saving runs field validation, asks the user for a
' name, builds a ".FSTR" path in the config folder beside the executable, asks before overwriting
' an existing file, and then hands the name and path to fStoreTofile.
Imports System.Windows.Forms.MessageBox

Partial Public Class frmNCALLStructure
#Region "   N E W   C O N T R A C T   -   A L L   C A L L S "

    Private Sub TxtNFScheme_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNFScheme.TextChanged

    End Sub

    Private Sub BtnStoreToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStoreToFile.Click
        Dim strResposne As String
        Dim strMsg As String = ""

        strMsg = fValidateNFFields(strMsg)
        ' Only an empty result or "Found Criteria" counts as valid; any other returned text is
        ' shown as the error.
        If (strMsg <> "") And (strMsg <> "Found Criteria") Then
            MsgBox(strMsg, , "Validate before saving")
        Else
            ' produce input box to provide file name - Customer system
            strResposne = InputBox("Enter a name for this direct debit file structure")
            ' VB treats an empty string as equal to Nothing, so Cancel and an empty OK both leave
            ' here.
            If strResposne = Nothing Then '// cancel pressed
                Exit Sub
            End If

            ' validate input
            If Trim(strResposne) = "" Then
                MsgBox("Must enter a name for the direct debit file structure", , "Save Customer File Structure")
                Exit Sub
            End If

            ' store structure in file
            Dim fName As String = ""
            ' For example, " Bank A " becomes "<exe folder>\config\Bank A.FSTR", but fStoreTofile
            ' below still receives the untrimmed name.
            fName = System.IO.Path.GetDirectoryName(Application.ExecutablePath) + "\config\" + Trim(strResposne) + ".FSTR"

            If FrmObteTra.FileExists(fName) Then
                If MsgBox("A file with that name already exists - Overwrite file?", vbYesNo, "Save Critiera") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            fStoreTofile(strResposne, fName)
        End If
    End Sub

    Private Sub BtnTFCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTFCancel.Click
        Me.Close()
    End Sub
#End Region
End Class
