Imports System.IO

Partial Public Class frmStockStructure
    Inherits Form


    Public Function FolderExists(ByVal FolderPath As String) As Boolean

        ' A null or empty path returns False; a malformed one throws. Exists is False for files
        ' and inaccessible folders.
        If String.IsNullOrEmpty(FolderPath) Then Return False
        Dim objFolder As New DirectoryInfo(FolderPath)
        Return objFolder.Exists

    End Function

    Private Sub Label67_Click(sender As Object, e As EventArgs) Handles Label67.Click

    End Sub

    Private Sub BtnBFCancel_Click(sender As Object, e As EventArgs) Handles BtnBFCancel.Click

        'Quit Imports
        Me.Close()

    End Sub


End Class
