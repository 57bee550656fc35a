' Edits the column layout of a price list import: which column holds the customer code, product
' code, price list code and price, how many heading lines there are, a currency value and a
' default import folder. One seven-line text format is used both for the default settings file
' config\PFCFG.CII and for named .FSTR structure files in the config folder beside the executable.
' fStoreTofile writes that format and fLoadfields reads it back in the same order. The constructor
' makes sure the settings file exists and then loads it. The save buttons check the fields with
' fValidatePFFields before writing anything.
Option Explicit On
Imports System.IO
Public Class frmPriceListStructure
    ' Price List format
    Public Sub New()
        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()
        '
        ' Add and Initialize any components after the InitializeComponent() call.
        '
        Dim strpath As String
        Dim objwritefile As StreamWriter
        Dim objReadFile As StreamReader
        '
        'Retrieve path
        '
        ' If the config file does not exist - it will be created with blank lines
        '
        strpath = ""
        ' The settings file sits in a config folder next to the executable, so it stays with the
        ' installation.
        strpath = Path.GetDirectoryName(Application.ExecutablePath) & "\config\PFCFG.CII"
        If FrmObteTra.FileExists(strpath) Then
        Else
            ' A new file gets 47 blank lines, then "0", then one more blank line. fLoadfields
            ' reads only the first seven, so a new install starts with every field empty.
            FrmObteTra.MakeFile(strpath)
            Try
                'Open file for Write
                objwritefile = New StreamWriter(strpath)
                For Index = 1 To 47
                    objwritefile.WriteLine("")
                Next Index
                objwritefile.WriteLine("0")
                objwritefile.WriteLine("")
                objwritefile.Close()

            Catch Excep As Exception
                MsgBox("Unable to update settings " & strpath, 0, " Update Settings")
            End Try
        End If

        ' This runs whether the file already existed or was just created. An empty default folder
        ' read here is replaced with the desktop inside fLoadfields.
        fLoadfields(strpath)
    End Sub
    Private Sub BtnBrowseForFile_Click(sender As Object, e As EventArgs) Handles BtnBrowseForFile.Click
        Dim FBD As New FolderBrowserDialog
        Dim DialogResult As DialogResult
        '
        ' Setup the folder browser
        '
        FBD.Description = "Select the default import folder"
        ' Starting the browser at My Computer lets the user pick a folder on any drive.
        FBD.RootFolder = Environment.SpecialFolder.MyComputer
        '
        'Get folder name to use
        '
        DialogResult = FBD.ShowDialog()
        If DialogResult = Windows.Forms.DialogResult.OK Then
            TxtDefaultLocation.Text = FBD.SelectedPath
        End If
    End Sub
    Private Sub BtnStoreToFile_Click(sender As Object, e As EventArgs) Handles BtnStoreToFile.Click
        'Store criteria to a file
        Dim strFileName As String
        Dim FilenameIn As String
        Dim strvalidate As String
        Dim strpath As String
        strvalidate = ""
        ' An empty result means the fields passed, and so does "Found Criteria". Any other text is
        ' the message to show.
        strvalidate = fValidatePFFields(strvalidate)
        If strvalidate = "" Or strvalidate = "Found Criteria" Then
            'OK to save
        Else
            'Criteria not valid
            MsgBox(strvalidate, 0, "Validate before saving")
            Exit Sub
        End If
        FilenameIn = InputBox("Enter a name for this price list file structure")
        ' InputBox returns an empty string when cancelled, and VB compares an empty string as
        ' equal to Nothing. So both a cancel and an empty entry leave here without a message.
        If FilenameIn = Nothing Then
            Exit Sub
        End If
        ' This catches names made only of spaces, such as "   ", which would otherwise give a file
        ' called ".FSTR".
        If Trim(FilenameIn) = "" Then
            MsgBox("Must enter a name for the price list file structure", 0, "Save price list File Structure")
            Exit Sub
        End If
        strpath = ""
        ' For example, "Supplier A " is trimmed and becomes config\Supplier A.FSTR.
        strpath = Path.GetDirectoryName(Application.ExecutablePath) & "\config\" & Trim(FilenameIn) & ".FSTR"
        If FrmObteTra.FileExists(strpath) Then
            If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera") = vbNo Then
                Exit Sub
            End If
        End If
        ' fStoreTofile opens a StreamWriter on this path, which replaces the whole contents of any
        ' existing file.
        fStoreTofile(FilenameIn, strpath)
    End Sub

    Private Sub BtnRestoreFromFile_Click(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.Click
        Dim strFileName As String
        Dim strPath As String
        Dim objreadfile As StreamReader
        If MsgBox("This will clear your current price list file structure.  Continue?", MsgBoxStyle.YesNo, "Load price list File Structure") = vbNo Then
            Exit Sub
        End If
        strPath = ""

        strPath = Path.GetDirectoryName(Application.ExecutablePath)
        ' These settings configure the open dialog that belongs to FrmObteTra. The dialog shows
        ' only .FSTR files and starts in the config folder where BtnStoreToFile saves them.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = strPath & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"
        If FrmObteTra.OpenImportFile.ShowDialog() = DialogResult.OK Then
            strFileName = FrmObteTra.OpenImportFile.FileName.ToString()
            ' Loading overwrites all seven fields, which is why the user is asked to confirm
            ' first.
            fLoadfields(strFileName)
        End If

    End Sub
    Private Sub BtnTFCancel_Click(sender As Object, e As EventArgs) Handles BtnTFCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnPLSave_Click(sender As Object, e As EventArgs) Handles BtnPLSave.Click

        ' Update the default settings file
        Dim strerror As String
        Dim strpath As String
        Dim objwritefile As StreamWriter
        strerror = ""

        ' Validate the details
        strerror = fValidatePFFields(strerror)
        ' Adding "\" makes GetDirectoryName return the folder itself, so "C:\Imports" is checked
        ' as "C:\Imports". If GetDirectoryName gives Nothing, the If operator falls back to the
        ' raw text.
        If FolderExists(If(Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text)) Then
        Else
            ' A field validation error wins over the folder error, so only one message is shown.
            If strerror = "" Then
                strerror = "Default folder does not exist"
            End If
        End If
        If strerror = "" Or strerror = "Found Criteria" Then
        Else
            MsgBox(strerror, 0, "Validate before saving")
            Exit Sub
        End If
        '
        ' Validation completed - now update.
        '
        'Retrieve path
        '
        strpath = ""
        strpath = Path.GetDirectoryName(Application.ExecutablePath) & "\config\PFCFG.CII"
        ' Saving through this button rewrites PFCFG.CII with only the seven lines fStoreTofile
        ' writes, and the constructor loads these values next time.
        If Not fStoreTofile("", strpath) Then Exit Sub

        ' fStoreTofile shows its own message on failure and returns False, so the form stays
        ' open.
        Me.Close()
    End Sub

    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        ' An empty or missing path counts as not existing, so DirectoryInfo is never built from an
        ' empty string.
        If String.IsNullOrEmpty(FolderPath) Then Return False
        Dim dirInfoVar As New IO.DirectoryInfo(FolderPath)
        'Returns true if folder exists
        '
        Return dirInfoVar.Exists
    End Function
    ''' <summary>
    ''' Each column number entered is counted in strrecordcount. Any column used by more than one
    ''' field is rejected. Heading lines are required, the four column fields may be blank, and
    ''' currency is not checked.
    ''' </summary>
    Private Function fValidatePFFields(strerror) As Object
        ' Ensure that all fields are unique
        Dim strrecordcount(50) As String
        ' A column number outside 0 to 50 makes the array index fail. Execution then jumps to
        ' Errproc, and the runtime's error description becomes the returned message.
        On Error GoTo Errproc
        For index = 1 To 50
            ' The array holds strings, so each slot starts as "0". VB converts "0" to a number
            ' when it adds 1 below and when it compares with 1 in the final loop.
            strrecordcount(index) = 0
        Next index
        strerror = ""
        If IsDBNull(Me.TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            GoTo ExitProcedure
        Else
            If Me.TxtNoOfHeadingLines.Text = "" Then
                strerror = "No of heading lines must be numeric"
                GoTo ExitProcedure
            End If
            If IsNumeric(Me.TxtNoOfHeadingLines.Text) Then
            Else
                strerror = "No of heading lines must be numeric"
                GoTo ExitProcedure
            End If
        End If
        '
        If Not IsDBNull(Me.TxtPLCustomerCode.Text) And Me.TxtPLCustomerCode.Text <> "" Then
            If IsNumeric(Me.TxtPLCustomerCode.Text) = False Then
                strerror = "Customer code must be numeric or blank "
                GoTo ExitProcedure
            Else
                ' CInt rounds a numeric entry, so "3.4" is counted as column 3.
                strrecordcount(CInt(Me.TxtPLCustomerCode.Text)) = strrecordcount(CInt(Me.TxtPLCustomerCode.Text)) + 1
            End If
        End If
        '
        '
        If Not IsDBNull(Me.TxtPLProductCode.Text) And Me.TxtPLProductCode.Text <> "" Then
            If IsNumeric(Me.TxtPLProductCode.Text) = False Then
                strerror = "Product code must be numeric or blank "
                GoTo ExitProcedure
            Else
                If Me.TxtPLProductCode.Text = "" Then
                    strerror = "Location of Product code must be supplied "
                    GoTo ExitProcedure
                Else
                    strrecordcount(CInt(Me.TxtPLProductCode.Text)) = strrecordcount(CInt(Me.TxtPLProductCode.Text)) + 1
                End If
            End If
        End If
        '
        '
        If Not IsDBNull(Me.TxtPLPriceListCode.Text) And Me.TxtPLPriceListCode.Text <> "" Then
            If IsNumeric(Me.TxtPLPriceListCode.Text) = False Then
                strerror = "Price list code must be numeric or blank "
                GoTo ExitProcedure
            Else
                If Me.TxtPLPriceListCode.Text = "" Then
                    strerror = "Location of Price list code must be supplied "
                    GoTo ExitProcedure
                Else
                    strrecordcount(CInt(Me.TxtPLPriceListCode.Text)) = strrecordcount(CInt(Me.TxtPLPriceListCode.Text)) + 1
                End If
            End If
        End If
        '
        If Not IsDBNull(Me.TxtPLPrice.Text) And Me.TxtPLPrice.Text <> "" Then
            If IsNumeric(Me.TxtPLPrice.Text) = False Then
                strerror = "Price must be numeric or blank "
                GoTo ExitProcedure
            Else
                If Me.TxtPLPrice.Text = "" Then
                    strerror = "Location of Price   must be supplied "
                    GoTo ExitProcedure
                Else
                    strrecordcount(CInt(Me.TxtPLPrice.Text)) = strrecordcount(CInt(Me.TxtPLPrice.Text)) + 1
                End If
            End If
        End If

        ' Example: customer code 3 and price 3 leave strrecordcount(3) at 2, and the result is "3
        ' has been assigned to more than one field". Slot 0 is not examined here.
        For index = 1 To 50
            If strrecordcount(index) > 1 Then
                strerror = CStr(index) & " has been assigned to more than one field"
                GoTo ExitProcedure
            End If
        Next index
        ' The normal path skips Errproc and returns an empty string.
        GoTo ExitProcedure

Errproc:
        strerror = Err.Description
ExitProcedure:
        Return strerror
    End Function

    ''' <summary>
    ''' Returns True after all seven lines are written. On any failure it shows its own message and
    ''' returns False, and callers rely on that to decide whether to close.
    ''' </summary>
    Private Function fStoreTofile(FilenameIn As String, FullPathIn As String)
        Dim FileIn As String
        Dim EHMString As String
        Dim strstoreline As String
        Dim WriteFile As StreamWriter = Nothing
        Dim FullPath As String
        FileIn = FilenameIn
        FullPath = FullPathIn
        Try
            WriteFile = New StreamWriter(FullPath)

            ' The line order here is currency, customer code, price, price list code, product
            ' code, heading lines, default folder. fLoadfields reads the lines back by position,
            ' so both methods must change together.
            strstoreline = ""
            If IsDBNull(Me.TxtPLCurrency.Text) = False Then
                strstoreline = Me.TxtPLCurrency.Text
            End If
            WriteFile.WriteLine(strstoreline)

            strstoreline = ""
            If IsDBNull(Me.TxtPLCustomerCode.Text) = False Then
                strstoreline = Me.TxtPLCustomerCode.Text
            End If
            WriteFile.WriteLine(strstoreline)
            strstoreline = ""
            If IsDBNull(Me.TxtPLPrice.Text) = False Then
                strstoreline = Me.TxtPLPrice.Text
            End If
            WriteFile.WriteLine(strstoreline)
            strstoreline = ""
            If IsDBNull(Me.TxtPLPriceListCode.Text) = False Then
                strstoreline = Me.TxtPLPriceListCode.Text
            End If
            WriteFile.WriteLine(strstoreline)
            strstoreline = ""
            If IsDBNull(Me.TxtPLProductCode.Text) = False Then
                strstoreline = Me.TxtPLProductCode.Text
            End If
            WriteFile.WriteLine(strstoreline)
            strstoreline = ""
            If IsDBNull(Me.TxtNoOfHeadingLines.Text) = False Then
                strstoreline = Me.TxtNoOfHeadingLines.Text
            End If
            WriteFile.WriteLine(strstoreline)
            strstoreline = ""
            If IsDBNull(Me.TxtDefaultLocation.Text) = False Then
                strstoreline = Me.TxtDefaultLocation.Text
            End If
            WriteFile.WriteLine(strstoreline)
            WriteFile.Close()
            Return True
        Catch ErrorText As Exception
            ' WriteFile is still Nothing if the StreamWriter could not be created. A failure
            ' partway through leaves an open writer for CloseWriter to release.
            FrmObteTra.CloseWriter(WriteFile)
            EHMString = ""
            EHMString = ErrorText.Message
            MsgBox("Unable to update settings " & FullPath, 0, "Update settings")
            Return False
        End Try


    End Function
    Private Sub fLoadfields(Strpathin)

        Dim Readfile As StreamReader
        Dim Strpath As String
        Strpath = Strpathin
        ' Without this check, an empty path would reach the StreamReader constructor.
        If Strpath = "" Then
            MsgBox("Must supply a valid path", 0, "Load structure")
            Exit Sub
        End If
        Readfile = New StreamReader(Strpath)
        ' ReadLine returns Nothing once the file has no more lines, and the TextBox then shows an
        ' empty string. A short file leaves the later fields blank.
        Me.TxtPLCurrency.Text = Readfile.ReadLine
        Me.TxtPLCustomerCode.Text = Readfile.ReadLine
        Me.TxtPLPrice.Text = Readfile.ReadLine
        Me.TxtPLPriceListCode.Text = Readfile.ReadLine
        Me.TxtPLProductCode.Text = Readfile.ReadLine
        Me.TxtNoOfHeadingLines.Text = Readfile.ReadLine
        Me.TxtDefaultLocation.Text = Readfile.ReadLine

        ' A blank or missing default folder is swapped for the desktop, so the browse and save
        ' steps start from a real location.
        If IO.Directory.Exists(Me.TxtDefaultLocation.Text) Then
        Else
            Me.TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop()
        End If
        Readfile.Close()
        Readfile = Nothing
    End Sub

End Class
