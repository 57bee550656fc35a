' Edits a bill-of-materials file layout made of numbered product-code and quantity text boxes plus
' a default import folder, kept in config\BFBOMCFG.CII beside the executable. The constructor
' seeds that file with an empty layout if it is missing and then loads it through fLoadfields.
' Save checks the fields with fValidateBFFields and the folder with FolderExists, writes back
' through fStoreTofile and closes the form. Store and Restore write or read named .FSTR files in
' the same config folder through the same fStoreTofile and fLoadfields routines.
Partial Public Class frmBOMStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each numbered BF entry has a ProductCode box and a Qty box; WithEvents lets handlers bind to
    ''' them through Handles clauses.
    ''' </summary>
    Friend WithEvents TXTBF41ProductCode As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF41Qty As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF42ProductCode As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF42Qty As System.Windows.Forms.TextBox
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents TXTBF39ProductCode As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF39Qty As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF40ProductCode As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF40Qty As System.Windows.Forms.TextBox
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents TXTBF37ProductCode As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF37Qty As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF38ProductCode As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF38Qty As System.Windows.Forms.TextBox
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents TXTBF49ProductCode As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF49Qty As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF50ProductCode As System.Windows.Forms.TextBox
    Friend WithEvents TXTBF50Qty As System.Windows.Forms.TextBox
    Friend WithEvents Label165 As System.Windows.Forms.Label
    Friend WithEvents Label166 As System.Windows.Forms.Label
    Friend WithEvents Label167 As System.Windows.Forms.Label
    Friend WithEvents Label168 As System.Windows.Forms.Label

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim MyRead As System.IO.StreamReader
        Dim MyWrite As System.IO.StreamWriter
        Dim tmpstr As String
        Dim Index As Integer

        tmpstr = ""
        ' The path is built from the executable's folder rather than the working directory, so
        ' every run finds the same config file.
        tmpstr = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        tmpstr = tmpstr & "\config\BFBOMCFG.CII"

        If FrmObteTra.FileExists(tmpstr) Then
            'Ok file Exists
        Else
            ' The file is created through FrmObteTra.MakeFile before the writer opens it.
            Call FrmObteTra.MakeFile(tmpstr)
            Try
                MyWrite = New System.IO.StreamWriter(tmpstr)
                ' Writes 103 lines: 101 blank, then "0", then a blank. This is what fLoadfields gets
                ' on first run, so the count and order must match the layout that fLoadfields and
                ' fStoreTofile use: 101 columns, the heading line count and the default folder.
                For Index = 1 To 101  'writes file with set lengths
                    MyWrite.WriteLine("")
                Next Index
                MyWrite.WriteLine("0")
                MyWrite.WriteLine("")
                MyWrite.Close()
            Catch ex As Exception
                ' A write failure only shows a message; loading at the end of the constructor
                ' still runs.
                MsgBox("Unable to update settings " & tmpstr, vbOKOnly, " Update Settings")
            End Try
        End If
        ' Runs whether the file already existed or was just seeded, so the form always starts from
        ' the file's contents.
        Call fLoadfields(tmpstr)
    End Sub

    Private Sub BtnSFSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBFSave.Click
        Dim MyWrite As System.IO.StreamWriter
        Dim UsrLine As String
        Dim ScrStr As String
        Dim FileName As String
        Dim Fileset As String

        'check that it is a useful Directory
        ScrStr = ""
        ' fValidateBFFields returns a message; an empty result or "Found Criteria" both count as
        ' passing, as the test below shows.
        ScrStr = fValidateBFFields(ScrStr)
        ' Appending a backslash makes GetDirectoryName return the folder itself, e.g. "C:\Imports"
        ' becomes "C:\Imports\" and then "C:\Imports". When GetDirectoryName returns Nothing, If
        ' falls back to the raw text.
        If FolderExists(If(System.IO.Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text)) Then

        Else
            ' The folder message is used only when validation reported nothing, so a field error
            ' takes priority.
            If ScrStr = "" Then
                ScrStr = "Default folder does not exist"
            End If
        End If

        If ScrStr <> "" And ScrStr <> "Found Criteria" Then
            MsgBox(ScrStr, MsgBoxStyle.OkOnly, "Validate before saving")
        Else
            Fileset = ""
            Fileset = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
            Fileset = Fileset & "\config\BFBOMCFG.CII"
            ' The form closes only when the store succeeds; on False it stays open with the user's
            ' edits intact.
            If Not fStoreTofile("", Fileset) Then Exit Sub
            Me.Close()
        End If

    End Sub

    Private Sub BtnBrowseForFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowseForFile.Click
        Dim FolderBrowser As New FolderBrowserDialog
        ' Set the help text description for the FolderBrowserDialog. 
        FolderBrowser.Description = "Select the default import folder"
        FolderBrowser.RootFolder = Environment.SpecialFolder.MyComputer
        ' Show the FolderBrowserDialog.
        Dim result As DialogResult = FolderBrowser.ShowDialog()
        If (result = Windows.Forms.DialogResult.OK) Then
            ' Only fills the text box; nothing is written until Save.
            TxtDefaultLocation.Text = FolderBrowser.SelectedPath
        End If

    End Sub

    Private Sub BtnStoreToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStoreToFile.Click
        Dim UsrLine As String
        Dim ScrStr As String
        Dim Fileset As String
        Dim ChoseFile As String

        ScrStr = ""
        ScrStr = fValidateBFFields(ScrStr)
        If ScrStr <> "" And ScrStr <> "Found Criteria" Then
            MsgBox(ScrStr, MsgBoxStyle.OkOnly, "Validate before saving")
        Else

            ChoseFile = InputBox("Enter a name for this BOM file structure", "")
            ' InputBox returns an empty string on Cancel, and "" equals vbNullString in VB, so
            ' both Cancel and an empty entry leave silently here.
            If ChoseFile = vbNullString Then Exit Sub

            ' Catches names made only of spaces: "  " gets past the previous test but trims to "".
            If Trim(ChoseFile) = "" Then
                MsgBox("Must enter a name for the BOM file structure", MsgBoxStyle.OkOnly, "Save BOM File Structure")
            Else
                Fileset = ""
                Fileset = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
                ' A name of " Widget " becomes config\Widget.FSTR; the untrimmed name is still
                ' what gets passed to fStoreTofile.
                Fileset = Fileset & "\config\" & Trim(ChoseFile) & ".FSTR"
                If (FrmObteTra.FileExists(Fileset)) Then
                    If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera") = MsgBoxResult.No Then Exit Sub
                End If

                ' The result is ignored and the form stays open, unlike Save, which closes on
                ' success.
                Call fStoreTofile(ChoseFile, Fileset)
            End If
        End If
    End Sub

    Private Sub BtnRestoreFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRestoreFromFile.Click
        Dim MyRead As System.IO.StreamReader
        Dim ScrStr As String
        Dim Fileset As String



        ' Asked before the dialog opens; cancelling the dialog afterwards leaves the fields
        ' unchanged.
        If MsgBox("This will clear your current BOM file structure.  Continue?", MsgBoxStyle.YesNo, "Load BOM File Structure") = MsgBoxResult.No Then Exit Sub
        ScrStr = ""

        ScrStr = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)


        ' The open dialog belongs to FrmObteTra and is shared, so all four properties are set
        ' again each time to clear settings left by other uses.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = ScrStr & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"

        If FrmObteTra.OpenImportFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Fileset = FrmObteTra.OpenImportFile.FileName.ToString

            ' Fields are replaced from the chosen .FSTR file, while BFBOMCFG.CII is only rewritten
            ' when Save is pressed.
            Call fLoadfields(Fileset)

        End If


    End Sub


    Private Sub BtnBFCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBFCancel.Click
        ' Closes without calling fStoreTofile, so the config file keeps its previous contents.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False for Nothing or an empty path, and DirectoryInfo.Exists is False for a missing
    ''' path or one that names a file.
    ''' </summary>
    Public Function FolderExists(ByVal FolderPath As String) As Boolean

        If String.IsNullOrEmpty(FolderPath) Then Return False
        Dim objDir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(FolderPath)
        Return objDir.Exists

    End Function

End Class
