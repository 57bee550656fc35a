Imports System.IO

Partial Public Class frmStockStructure
    Inherits Form


    Public Function FolderExists(ByVal FolderPath As String) As Boolean

        ' Throws on a null, empty or malformed path; Exists is False for files and inaccessible
        ' folders.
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
