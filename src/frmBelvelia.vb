Public Class frmBelvelia
    Private _bRegisteredForRB As Boolean

    ''' <summary>
    ''' Closes without writing anything, so unsaved edits are lost.
    ''' </summary>
    Private Sub BtnTFCancel_Click(sender As Object, e As EventArgs) Handles BtnTFCancel.Click
        Me.Close()


    End Sub
    ''' <summary>
    ''' Writes one value per line in a fixed order that fLoadfields reads back by position.
    ''' Reordering or inserting a line here shifts every field loaded after it. Twelve values are
    ''' followed by two blank lines, fourteen in all.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim Strfilename As String = FilenameIn
        Dim Strfilepath As String = FullPathIn
        Dim Strerror As String
        Dim strToWrite As String

        Dim sw As System.IO.StreamWriter = Nothing
        Try
            sw = New System.IO.StreamWriter(Strfilepath)

            'Write file, first line is account reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFAccountREf.Text) Then
                strToWrite = Me.TxtTFAccountREf.Text
            Else
            End If
            sw.WriteLine(strToWrite)
            'Write file, second line is date reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFDate.Text) Then
                strToWrite = Me.TxtTFDate.Text
            Else
            End If
            sw.WriteLine(strToWrite)
            'Write file, third line is Department reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFDepartment.Text) Then
                strToWrite = Me.TxtTFDepartment.Text
            Else
            End If
            sw.WriteLine(strToWrite)
            'Write file, fourth line is Details reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFDetails.Text) Then
                strToWrite = Me.TxtTFDetails.Text
            Else
            End If
            sw.WriteLine(strToWrite)
            'Write file, fith line is Net Amount reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFNetAmount.Text) Then
                strToWrite = Me.TxtTFNetAmount.Text
            Else
            End If
            sw.WriteLine(strToWrite)
            'Write file, sith line is Nominal Code reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFNominalCode.Text) Then
                strToWrite = Me.TxtTFNominalCode.Text
            Else
            End If
            sw.WriteLine(strToWrite)
            'Write file, seventh line is Tax Amount reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFTaxAmount.Text) Then
                strToWrite = Me.TxtTFTaxAmount.Text
            Else

            End If
            sw.WriteLine(strToWrite)
            'Write file, eigth line is Tax Code reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFTaxCode.Text) Then
                strToWrite = Me.TxtTFTaxCode.Text
            Else

            End If
            sw.WriteLine(strToWrite)
            'Write file, ninth line is Transaction Reference reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFTransactionReference.Text) Then
                strToWrite = Me.TxtTFTransactionReference.Text
            Else

            End If
            sw.WriteLine(strToWrite)
            'Write file, tenth line is Transaction Type reference position
            strToWrite = ""
            If Not IsDBNull(Me.TxtTFTransactionType.Text) Then
                strToWrite = Me.TxtTFTransactionType.Text
            Else

            End If
            sw.WriteLine(strToWrite)
            'Write file, eleventh line is No Of Heading Lines 
            strToWrite = ""
            If Not IsDBNull(Me.TxtNoOfHeadingLines.Text) Then
                strToWrite = Me.TxtNoOfHeadingLines.Text
            Else

            End If
            sw.WriteLine(strToWrite)
            'Write file, twelfth line is Default Location
            strToWrite = ""
            If Not IsDBNull(Me.TxtDefaultLocation.Text) Then
                strToWrite = Me.TxtDefaultLocation.Text
            Else

            End If
            sw.WriteLine(strToWrite)
            'Write file, thirteenth line is blank
            strToWrite = ""
            sw.WriteLine(strToWrite)
            'Write file, fourteenth line is blank

            strToWrite = ""

            sw.WriteLine(strToWrite)


            sw.Close()
            Return True

        Catch ex As Exception
            FrmObteTra.CloseWriter(sw)
            ' A failed write shows a message and returns False, so the caller keeps the form
            ' open.
            strerror = ""
            strerror = ex.Message
            MsgBox("Unable to update settings " & FullPathIn, , "Update settings")

            Return False
        End Try
    End Function

    Private Sub BtnStoreToFile_Click(sender As Object, e As EventArgs) Handles BtnStoreToFile.Click
        Dim sFilename As String
        Dim sFullPath As String
        Dim strerror As String
        Dim strstoredata As String
        Dim sfoldername As String

        'First validate the fields
        strerror = ""
        strerror = fValidateTFFields(strerror)
        If strerror <> "" And strerror <> "Found Criteria" Then
            MsgBox(strerror, , "Validate before saving")

        Else
            'Now get the name of the file.  This should be stored in the \config folder
            sFilename = InputBox("Enter a name for this transaction file structure")

            ' In VB an empty string equals Nothing, so both Cancel and an empty entry leave
            ' silently here. A name of only spaces reaches the next check.
            If sFilename = Nothing Then
                Exit Sub
            End If
            If Trim(sFilename) = "" Then
                MsgBox("Must enter a name for the transaction file structure", , "Save transaction File Structure")
                Exit Sub
            End If

            sFullPath = ""
            'The full path will contain the directory and extension .FSTR
            sFullPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) &
                     "\config\" & Trim(sFilename) & ".FSTR"
            'Check to see if the file exists
            If FrmObteTra.FileExists(sFullPath) Then

                If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera") = MsgBoxResult.No Then

                    Exit Sub
                End If
            End If
            fStoreTofile(sFilename, sFullPath)

        End If
    End Sub

    ''' <summary>
    ''' Loads a named layout into the fields without validating it. It is checked only when saved.
    ''' </summary>
    Private Sub BtnRestoreFromFile_Click(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.Click
        Dim sfilename As String
        Dim SFolderName As String

        'Get the name of the file to load from
        If MsgBox("This will clear your current transaction file structure.  Continue?", MsgBoxStyle.YesNo, "Load Transaction File Structure") = MsgBoxResult.No Then
            Exit Sub
        End If
        SFolderName = ""
        SFolderName = System.IO.Path.GetDirectoryName(Application.ExecutablePath)

        ' The dialog belongs to FrmObteTra, so its name, title, folder and filter are set here
        ' before each use.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = SFolderName & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"
        If (FrmObteTra.OpenImportFile.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            sfilename = FrmObteTra.OpenImportFile.FileName.ToString()
            fLoadfields(sfilename)
        End If


    End Sub
    ''' <summary>
    ''' Returns False both for a missing folder and for one that cannot be read.
    ''' </summary>
    Function FolderExists(ByVal LocationFolderPath As String) As Boolean

        If String.IsNullOrEmpty(LocationFolderPath) Then Return False
        Dim ContinueFolderPath As New System.IO.DirectoryInfo(LocationFolderPath)
        Return ContinueFolderPath.Exists

    End Function

    ''' <summary>
    ''' Validates the fields and the default folder, then writes the fixed settings file and closes
    ''' the form. On any failure the form stays open.
    ''' </summary>
    Private Sub BtnSFSave_Click(sender As Object, e As EventArgs) Handles BtnTFSave.Click
        Dim sFullPath As String
        Dim strerror As String
        Dim strstoredata As String

        'First validate the fields
        strerror = ""
        strerror = fValidateTFFields(strerror)
        ' Appending "\" makes GetDirectoryName return the folder itself. "C:\Imports" becomes
        ' "C:\Imports\", which gives "C:\Imports" rather than "C:\".
        If FolderExists(If(System.IO.Path.GetDirectoryName(Me.TxtDefaultLocation.Text & "\"), Me.TxtDefaultLocation.Text)) = False Then
            ' A field validation message takes precedence over the missing folder message.
            If strerror = "" Then

                strerror = "Default folder does not exist"
            End If
        End If

        ' Both an empty result and "Found Criteria" count as passing.
        If strerror <> "" And strerror <> "Found Criteria" Then
            MsgBox(strerror, , "Validate before saving")

        Else
            sFullPath = ""
            'The settings file is stored in the \config folder
            sFullPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\SNCFG.CII"

            If Not fStoreTofile("", sFullPath) Then Exit Sub
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when every check passes, otherwise the first failure message. The
    ''' incoming value is discarded. It connects to Sage 50 and creates a BankRecord object first,
    ''' and both are always released at PROC_EXIT.
    ''' </summary>
    Private Function fValidateTFFields(ByVal strerror)

        ' Tally of how many fields claim each column. Indexing by the text means a position
        ' outside 0 to 50 raises an error, which is reported through Vererror.
        Dim MyPosition(50) As String
        Dim rw As Integer
        Dim bIsExpressERP As Boolean

        Dim intPosition As Integer
        ' Any runtime error, such as a column position of 51, jumps to Vererror. That code then
        ' falls through to PROC_EXIT, so the disconnect still runs.
        On Error GoTo Vererror
        FrmObteTra.SubConnectToSage50("TransactionStructure")
        FrmObteTra.oBankRecord = FrmObteTra.oWS.createobject("BankRecord")


        For intPosition = 1 To 50
            MyPosition(intPosition) = 0
        Next
        strerror = ""
        If IsDBNull(Me.TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            GoTo PROC_EXIT
        End If
        If Me.TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            GoTo PROC_EXIT
        End If
        If Not IsNumeric(Me.TxtNoOfHeadingLines.Text) Then
            strerror = "No of heading lines must be numeric"
            GoTo PROC_EXIT
        End If
        If Not IsDBNull(Me.TxtTFDepartment.Text) And Not Me.TxtTFDepartment.Text = "" Then
            If Not IsNumeric(Me.TxtTFDepartment.Text) Then
                strerror = "Department location must be numeric or blank "
                GoTo PROC_EXIT
            End If
            MyPosition(Me.TxtTFDepartment.Text) = MyPosition(Me.TxtTFDepartment.Text) + 1
        Else
        End If

        'Check the nominal code
        If Not IsDBNull(Me.TxtTFNominalCode.Text) Then
            ' An empty or non-numeric nominal code position is always rejected here. bIsExpressERP
            ' is never set, so bREgisteredforRB only changes the wording.
            If Not IsNumeric(Me.TxtTFNominalCode.Text) Then
                If bREgisteredforRB = False Then
                    strerror = "Nominal code location must be numeric"
                    GoTo PROC_EXIT
                End If
                If bREgisteredforRB = True And bIsExpressERP = False Then
                    strerror = "Nominal code location must be numeric or valid bank account supplied"
                    GoTo PROC_EXIT
                End If
            Else
                MyPosition(Me.TxtTFNominalCode.Text) = MyPosition(Me.TxtTFNominalCode.Text) + 1
            End If
        Else
            If bREgisteredforRB = False Then
                strerror = "Nominal code location cannot be blank"
                GoTo PROC_EXIT
            End If
            If bREgisteredforRB = True And bIsExpressERP = False Then
                strerror = "Nominal code location must be numeric or valid bank account supplied"
                GoTo PROC_EXIT
            End If
        End If

        'Check the account reference
        If Not IsDBNull(Me.TxtTFAccountREf.Text) Then
            ' IsNumeric("") is False, so an empty account reference fails here as non-numeric. The
            ' date and net amount checks work the same way.
            If Not IsNumeric(Me.TxtTFAccountREf.Text) Then
                strerror = "Account Number location must be numeric"
                GoTo PROC_EXIT
            Else
                MyPosition(Me.TxtTFAccountREf.Text) = MyPosition(Me.TxtTFAccountREf.Text) + 1
            End If
        Else
            strerror = "Supplier account reference location must be supplied"
            GoTo PROC_EXIT
        End If

        'Check the date
        If Not IsDBNull(Me.TxtTFDate.Text) Then
            If Not IsNumeric(Me.TxtTFDate.Text) Then
                strerror = "Date location must be numeric"
                GoTo PROC_EXIT
            Else
                MyPosition(Me.TxtTFDate.Text) = MyPosition(Me.TxtTFDate.Text) + 1
            End If
        Else
            strerror = "Date location must be supplied"
            GoTo PROC_EXIT
        End If

        ' Check the tax code
        If Not IsDBNull(Me.TxtTFTaxCode.Text) Then
            ' An empty or non-numeric tax code is accepted only when bREgisteredforRB is True, and
            ' is then left out of the duplicate count. The tax amount check below follows the same
            ' rule.
            If Not IsNumeric(Me.TxtTFTaxCode.Text) Then
                If bREgisteredforRB = False Then
                    strerror = "Tax code must be numeric"
                    GoTo PROC_EXIT
                End If

            Else
                MyPosition(Me.TxtTFTaxCode.Text) = MyPosition(Me.TxtTFTaxCode.Text) + 1
            End If
        Else
            If bREgisteredforRB = False Then
                strerror = "Tax Code must be supplied"
                GoTo PROC_EXIT
            End If

        End If
        ' Check the tax amount
        If Not IsDBNull(Me.TxtTFTaxAmount.Text) Then
            If Not IsNumeric(Me.TxtTFTaxAmount.Text) Then
                If bREgisteredforRB = False Then
                    strerror = "Tax amount must be numeric"
                    GoTo PROC_EXIT
                End If
            Else
                MyPosition(Me.TxtTFTaxAmount.Text) = MyPosition(Me.TxtTFTaxAmount.Text) + 1
            End If
        Else
            If bREgisteredforRB = False Then
                strerror = "Tax Amount must be supplied"
                GoTo PROC_EXIT
            End If

        End If
        ' Check the net amount
        If Not IsDBNull(Me.TxtTFNetAmount.Text) Then
            If Not IsNumeric(Me.TxtTFNetAmount.Text) Then
                strerror = "Invoice net amount location must  be  numeric"
                GoTo PROC_EXIT
            Else
                MyPosition(Me.TxtTFNetAmount.Text) = MyPosition(Me.TxtTFNetAmount.Text) + 1
            End If
        Else
            strerror = "Net amount location must be supplied"
            GoTo PROC_EXIT
        End If
        ' Check transaction type
        If Not Me.TxtTFTransactionType.Text = "" Then
            If Not IsDBNull(Me.TxtTFTransactionType.Text) Then
                If Not IsNumeric(Me.TxtTFTransactionType.Text) Then
                    strerror = "Transaction Type  location must either be blank or numeric"
                    GoTo PROC_EXIT
                Else
                    MyPosition(Me.TxtTFTransactionType.Text) = MyPosition(Me.TxtTFTransactionType.Text) + 1

                End If
            Else

            End If
        Else
            strerror = "Transaction Type  location must be specified"
            GoTo PROC_EXIT
        End If


        ' Now finally check that all columns have only been assigned once
        For rw = 1 To 50
            ' For example, account reference 3 and date 3 give MyPosition(3) = 2, which produces
            ' "3 has been assigned to more than one field".
            If MyPosition(rw) > 1 Then
                strerror = rw & " has been assigned to more than one field"
                GoTo PROC_EXIT
            End If

        Next

        GoTo PROC_EXIT
Vererror:
        strerror = Err.Description

' Reached on success, on validation failure and on error, so the Sage 50 connection is always
' closed before returning.
PROC_EXIT:
        'release objects

        FrmObteTra.oBankRecord = Nothing

        FrmObteTra.SubDisconnectFromSage50()

        Return strerror
    End Function

    ''' <summary>
    ''' The text box is changed only when the user confirms with OK.
    ''' </summary>
    Private Sub BtnBrowseForFile_Click(sender As Object, e As EventArgs) Handles BtnBrowseForFile.Click
        Dim dialog As New FolderBrowserDialog

        dialog.Description = "Select the default impot folder"
        dialog.RootFolder = System.Environment.SpecialFolder.MyComputer

        Dim res As System.Windows.Forms.DialogResult = dialog.ShowDialog()
        If res = Windows.Forms.DialogResult.OK Then
            Me.TxtDefaultLocation.Text = dialog.SelectedPath


        End If


    End Sub

    Private Sub TxtNoOfHeadingLines_TextChanged(sender As Object, e As EventArgs) Handles TxtNoOfHeadingLines.TextChanged

    End Sub


    Private Sub frmTransactionStructure_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Reads the first twelve lines in the order fStoreTofile writes them. ReadLine returns Nothing
    ''' past the end of the file, so a short file leaves the later fields blank.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin)
        Dim strpath As String = Strpathin


        ' An empty path is refused before any file is opened.
        If strpath = "" Then
            MsgBox("Must supply a valid path", , "Load structure")

            Exit Sub

        End If

        Dim sr As System.IO.StreamReader
        sr = New System.IO.StreamReader(strpath)

        ' Line 1 will be account reference position


        Me.TxtTFAccountREf.Text = sr.ReadLine

        ' Line 2 will be date position
        Me.TxtTFDate.Text = sr.ReadLine
        ' Line 3 will be department position
        Me.TxtTFDepartment.Text = sr.ReadLine
        ' Line 4 will be  details position
        Me.TxtTFDetails.Text = sr.ReadLine
        ' Line 5 will be net amount position
        Me.TxtTFNetAmount.Text = sr.ReadLine
        ' Line 6 will be nominal code position
        Me.TxtTFNominalCode.Text = sr.ReadLine
        ' Line 7 will be tax amount position
        Me.TxtTFTaxAmount.Text = sr.ReadLine
        ' Line 8 will be tax code position
        Me.TxtTFTaxCode.Text = sr.ReadLine
        ' Line 9 will be  transaction reference position
        Me.TxtTFTransactionReference.Text = sr.ReadLine
        ' Line 10 will be transaction type  position
        Me.TxtTFTransactionType.Text = sr.ReadLine
        ' Line 11 will be number of heading lines
        Me.TxtNoOfHeadingLines.Text = sr.ReadLine
        ' Line 12 will be default location
        Me.TxtDefaultLocation.Text = sr.ReadLine

        ' Directory.Exists is False for an empty path, so a blank location also falls back to the
        ' desktop.
        If System.IO.Directory.Exists(Me.TxtDefaultLocation.Text) Then
        Else ' Use the desktop if the directory is blank or incorrect
            Me.TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
        End If

        sr.Close()
        sr = Nothing
    End Sub

    Private Sub TxtTFTrasactionReference_TextChanged(sender As Object, e As EventArgs) Handles TxtTFTransactionReference.TextChanged

    End Sub
    Public Property bREgisteredforRB() As Boolean
        Get
            Return _bRegisteredForRB

        End Get
        Set(ByVal value As Boolean)
            _bRegisteredForRB = value
        End Set

    End Property
    ''' <summary>
    ''' Ensures the settings file exists, then loads it into the fields.
    ''' </summary>
    Public Sub New()
        Dim strSFCFGFile As String
        Dim srsf As System.IO.StreamReader
        Dim srwf As System.IO.StreamWriter
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        strSFCFGFile = ""
        ' Validation reads this flag when a save button is clicked, so a caller can set it after
        ' construction.
        bREgisteredforRB = False
        'Read in the configuration details first of all

        strSFCFGFile = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\SNCFG.CII"

        If FrmObteTra.FileExists(strSFCFGFile) = True Then
            'Do nothing as the file exists.

        Else  ' As it does not exist then create it
            ' When no settings file exists, a new one is written with 47 blank lines, then "0",
            ' then one blank line. fLoadfields reads only the first twelve, so every field starts
            ' blank and the default location becomes the desktop.
            FrmObteTra.MakeFile(strSFCFGFile)
            Try
                srwf = New System.IO.StreamWriter(strSFCFGFile)

                For i = 1 To 47
                    srwf.WriteLine("")

                Next

                srwf.WriteLine("0")
                srwf.WriteLine("")

                srwf.Close()

            Catch ex As Exception
                MsgBox("Unable to update settings " & strSFCFGFile, , " Update Settings")

            End Try
        End If

        fLoadfields(strSFCFGFile)

    End Sub


    Private Sub Btn_MouseEnter(sender As Object, e As EventArgs) Handles BtnTFSave.MouseEnter, BtnTFCancel.MouseEnter, BtnStoreToFile.MouseEnter, BtnRestoreFromFile.MouseEnter, BtnBrowseForFile.MouseEnter
        Dim btnSender As Button

        btnSender = CType(sender, Button)
        btnSender.FlatAppearance.BorderColor = Color.Olive
        btnSender.BackColor = Color.FromArgb(191, 223, 216)
    End Sub

    Private Sub Btn_MouseLeave(sender As Object, e As EventArgs) Handles BtnTFSave.MouseLeave, BtnTFCancel.MouseLeave, BtnStoreToFile.MouseLeave, BtnRestoreFromFile.MouseLeave, BtnBrowseForFile.MouseLeave
        Dim btnSender As Button

        btnSender = CType(sender, Button)
        ' Restores the 249,249,249 back colour the designer gives these buttons, undoing the hover
        ' colours.
        btnSender.FlatAppearance.BorderColor = Color.Black
        btnSender.BackColor = Color.FromArgb(249, 249, 249)
    End Sub
End Class
