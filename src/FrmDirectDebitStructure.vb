' Edits and saves a direct debit file structure: the column position of each field in an import
' file, the Sage bank account, the number of heading lines, a default import folder and an
' import-payment flag. The constructor makes sure config\DFCFG.CII exists and loads it into the
' text boxes through fLoadfields. Both save buttons run fValidateDFFields, which connects to Sage
' through FrmObteTra, checks each entry and rejects any column used twice, then disconnects.
' fStoreTofile writes twelve lines in a fixed order and fLoadfields reads them back in that same
' order, so the two must change together.
Option Strict Off
Option Explicit On
Imports System.IO

Public Class FrmDirectDebitStructure
    Private Sub BtnTFSave_Click(sender As System.Object, e As System.EventArgs) Handles BtnTFSave.Click

        Dim strBankAccount As String = ""

        Dim strPathIn As String
        Dim strTextLine As String

        Dim strLineOut As String
        Dim StrFileName As String
        Dim strFullPath As String
        Dim srcOut As StreamWriter

        strFileName = ""
        strFullPath = ""

        StrFileName = ""
        strFullPath = ""

        StrFileName = ""

        'Validate before save
        strFullPath = ""
        ' The argument is overwritten inside the function; only the returned text counts, empty
        ' when every check passes.
        strFullPath = fValidateDFFields(strFullPath)

        ' Appending "\" and taking the directory name yields the folder itself, so "C:\Data" is
        ' tested as "C:\Data"; when GetDirectoryName returns Nothing, If falls back to the raw
        ' text.
        If FolderExists(If(Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text)) = False Then
            ' The folder message is used only when validation passed, so a field error is shown in
            ' preference to it.
            If strFullPath = "" Then
                strFullPath = "Default folder does not exist"
            End If
        End If

        ' Callers treat an empty result or "Found Criteria" as a pass; anything else is shown and
        ' the save stops.
        If strFullPath <> "" And strFullPath <> "Found Criteria" Then
            MsgBox(strFullPath, , "Validate before saving")
            Exit Sub
        End If
        strFullPath = ""
        strFullPath = Path.GetDirectoryName(Application.ExecutablePath) & "\config\DFCFG.CII"
        ' A non-empty result means the write failed and a message was already shown, so the form
        ' stays open for another try.
        If fStoreTofile("", strFullPath) <> "" Then
            Exit Sub
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns an error message, or an empty string once every check and the duplicate scan pass,
    ''' and disconnects from Sage on every exit path.
    ''' </summary>
    Private Function fValidateDFFields(ByVal strerror) As Object

        ' Indexes 0 to 50 count how many fields point at each column number; a column above 50
        ' raises an index error that the On Error handler turns into the returned message.
        Dim aDFFields(50) As String
        Dim kcount As Integer
        Dim kl As Integer
        Dim strTextLine As String
        Dim strPathIn As String
        Dim strline As String
        Dim vntLineArray As Object
        Dim FilenameIn As String
        Dim aBankAccount As Object
        Dim strtempBankAccount As Object
        Dim i As Integer

        ' Any runtime error from here on, including the Sage connection, jumps to err_label and is
        ' returned as Err.Description.
        On Error GoTo err_label

        'Section for validation
        FrmObteTra.SubConnectToSage50("DF")

        ' The bank record object exists only when a connection was made; the bank account lookup
        ' below is guarded by the same flag.
        If FrmObteTra.bConnectedToSage = True Then
            FrmObteTra.oBankRecord = FrmObteTra.oWS.CreateObject("BankRecord")
        End If
        ' Slots start at "0" and, with Option Strict Off, are added to numerically, so each
        ' counted column ends up as a plain count.
        For i = 1 To 50
            aDFFields(i) = 0
        Next

        strerror = ""

        If IsDBNull(TxtNoOfHeadingLines.Text) = True Then
            strerror = "Must specify number of heading lines"
            GoTo exit_label
        End If

        If TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            GoTo exit_label
        End If

        If IsNumeric(TxtNoOfHeadingLines.Text) = False Then
            strerror = "No of heading lines must be numeric"
            GoTo exit_label
        End If

        ' Status is the one column that may be left blank; it is counted only when a value is
        ' entered.
        If IsDBNull(TxtDFStatus.Text) = False And TxtDFStatus.Text <> "" Then
            If IsNumeric(TxtDFStatus.Text) = False Then
                strerror = "Department location must be numeric or blank "
                GoTo exit_label
            Else
                aDFFields(TxtDFStatus.Text) = aDFFields(TxtDFStatus.Text) + 1
            End If
        End If

        'Amount to be paid - (O)
        If IsDBNull(TxtDFAmount.Text) = False Then
            ' A blank entry fails IsNumeric, so a missing amount gets the numeric message rather
            ' than the "must be supplied" one.
            If IsNumeric(TxtDFAmount.Text) = False Then
                strerror = "Amount must be numeric"
                GoTo exit_label
            Else
                aDFFields(TxtDFAmount.Text) = aDFFields(TxtDFAmount.Text) + 1
            End If
        Else
            strerror = "Amount must be supplied"
            GoTo exit_label
        End If

        'Paid By - (H)
        If IsDBNull(TxtDFPayerName.Text) = False Then
            ' Payer name is checked the same way, so a blank value is rejected here as well.
            If IsNumeric(TxtDFPayerName.Text) = False Then
                strerror = "Payer Name location must be numeric"
                GoTo exit_label

            Else
                aDFFields(TxtDFPayerName.Text) = aDFFields(TxtDFPayerName.Text) + 1
            End If
        Else
        End If

        If IsDBNull(TxtDFCommentInvNo.Text) = False Then
            If IsNumeric(TxtDFCommentInvNo.Text) = False Then
                strerror = "Invoice No must be numeric"
                GoTo exit_label

            Else
                aDFFields(TxtDFCommentInvNo.Text) = aDFFields(TxtDFCommentInvNo.Text) + 1
            End If
        Else
            strerror = "Invoice No must be supplied"
            GoTo exit_label

        End If
        If IsDBNull(TxtDFAccountName.Text) = False Then
            If IsNumeric(TxtDFAccountName.Text) = False Then
                strerror = "Account Name location must  be  numeric"
                GoTo exit_label

            Else
                aDFFields(TxtDFAccountName.Text) = aDFFields(TxtDFAccountName.Text) + 1
            End If
        Else

        End If



        'Txt Bank Account
        If TxtDFSageBankAccount.Text <> "" And IsDBNull(TxtDFSageBankAccount.Text) = False Then
            ' Only the format is checked here; existence in Sage is checked below when connected.
            If IsNumeric(TxtDFSageBankAccount.Text) = False Then
                strerror = "Bank account must be numeric "
                GoTo exit_label
            Else
                ' This is a Sage account reference, not a column, so it is not counted in
                ' aDFFields. For example "1200" becomes 1200.
                ' The account is only looked up in Sage when connected. Otherwise any numeric
                ' value passes this check.
                If FrmObteTra.bConnectedToSage = True Then
                    FrmObteTra.oBankRecord.fields.item("ACCOUNT_REF").value = CInt(TxtDFSageBankAccount.Text)
                    ' find returns True when a bank record with that reference exists; the empty
                    ' Then branch means success.
                    If FrmObteTra.oBankRecord.find(False) = True Then
                    Else
                        strerror = "Bank account does not exist in Sage "
                        GoTo exit_label

                    End If
                End If

            End If
        Else
            strerror = "Bank Account must be supplied"
            GoTo exit_label
        End If


        'account reference
        If TxtDFAccountRef.Text <> "" And IsDBNull(TxtDFAccountRef.Text) = False Then

            ' The account reference column is reported as "Transaction Type" in its messages and
            ' must be present and numeric.
            If IsNumeric(TxtDFAccountRef.Text) = False Then
                strerror = "Transaction Type  location must either be blank or numeric"
                GoTo exit_label
            Else
                aDFFields(TxtDFAccountRef.Text) = aDFFields(TxtDFAccountRef.Text) + 1
            End If
        Else
            strerror = "Transaction Type  location must be specified"
            GoTo exit_label
        End If


        'Duplicate values
        For kl = 1 To 50
            ' Any count above one is a clash: for example payer name 3 and amount 3 give slot 3 a
            ' count of 2 and the message "3 has been assigned to more than one field".
            If aDFFields(kl) > 1 Then
                strerror = kl & " has been assigned to more than one field"
                GoTo exit_label
            End If
        Next
' When the scan finds no clash, control falls through to here; with no error raised,
' Err.Description is empty, so the result is "".
err_label:
        strerror = Err.Description
exit_label:

        ' Reached from every exit, so the connection and bank record are released whether
        ' validation passed or failed.
        FrmObteTra.SubDisconnectFromSage50()
        FrmObteTra.oBankRecord = Nothing
        Return strerror

    End Function
    ''' <summary>
    ''' Returns an empty string on success or the exception message on failure; FilenameIn is kept
    ''' but not used when writing.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String) As Object
        Dim strFileName As String
        Dim strFullPath As String
        Dim srcOut As StreamWriter = Nothing
        Dim strLineOut As String
        Dim strerror As String

        strFileName = FilenameIn
        strFullPath = FullPathIn
        strerror = ""

        Try
            ' StreamWriter creates the file or replaces its contents, so existing settings are
            ' overwritten in full.
            srcOut = New StreamWriter(strFullPath)

            'Paid By - (H)
            strLineOut = ""
            If IsDBNull(TxtDFPayerName.Text) = False Then
                strLineOut = TxtDFPayerName.Text
            End If
            srcOut.WriteLine(strLineOut)

            'Invoice Ref - (N)
            strLineOut = ""
            If IsDBNull(TxtDFCommentInvNo.Text) = False Then
                strLineOut = TxtDFCommentInvNo.Text
            End If
            srcOut.WriteLine(strLineOut)

            'Status
            strLineOut = ""
            If IsDBNull(TxtDFStatus.Text) = False Then
                strLineOut = TxtDFStatus.Text
            End If
            srcOut.WriteLine(strLineOut)

            'Client (blank)
            strLineOut = ""
            If IsDBNull(TxtDFClient.Text) = False Then
                strLineOut = TxtDFClient.Text
            End If
            srcOut.WriteLine(strLineOut)

            'Sage Bank Account
            strLineOut = ""
            If IsDBNull(TxtDFSageBankAccount.Text) = False Then
                strLineOut = TxtDFSageBankAccount.Text
            End If
            srcOut.WriteLine(strLineOut)

            'Account Name (I)
            strLineOut = ""
            If IsDBNull(TxtDFAccountName.Text) = False Then
                strLineOut = TxtDFAccountName.Text
            End If
            srcOut.WriteLine(strLineOut)

            'Invoice Total (O)
            strLineOut = ""
            If IsDBNull(TxtDFAmount.Text) = False Then
                strLineOut = TxtDFAmount.Text
            End If
            srcOut.WriteLine(strLineOut)
            'Collection date
            strLineOut = ""
            If IsDBNull(TxtDFCollectionDate.Text) = False Then
                strLineOut = TxtDFCollectionDate.Text
            End If
            srcOut.WriteLine(strLineOut)
            'Account Ref
            strLineOut = ""
            If IsDBNull(TxtDFAccountRef.Text) = False Then
                strLineOut = TxtDFAccountRef.Text
            End If
            srcOut.WriteLine(strLineOut)
            'no of heading lines
            strLineOut = ""
            If IsDBNull(TxtNoOfHeadingLines.Text) = False Then
                strLineOut = TxtNoOfHeadingLines.Text
            End If
            srcOut.WriteLine(strLineOut)

            strLineOut = ""
            If IsDBNull(TxtDefaultLocation.Text) = False Then
                strLineOut = TxtDefaultLocation.Text
            End If
            srcOut.WriteLine(strLineOut)

            strLineOut = ""
            ' The flag is stored as "1" or "0"; fLoadfields treats only a value of 1 as checked.
            If ChkBoxImportPayment.Checked = True Then
                strLineOut = "1"
            Else
                strLineOut = "0"
            End If
            srcOut.WriteLine(strLineOut)

            srcOut.Close()
        Catch ex As Exception
            ' Releases a writer that may have been opened before the failure, so the file is not
            ' left locked.
            FrmObteTra.CloseWriter(srcOut)
            strerror = ""
            strerror = ex.Message
            MsgBox("Unable to update settings " & strFullPath, , "Update settings")
        End Try
        Return strerror
    End Function
    ''' <summary>
    ''' Reads lines in the same order fStoreTofile writes them; extra lines after the twelfth are
    ''' ignored.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin)
        Dim FilenameIn As String
        Dim strline As String
        Dim aBankAccount As Object
        Dim strtempBankAccount As Object
        Dim srcin As StreamReader
        FilenameIn = Strpathin


        ' An empty path stops here with a message rather than failing when the reader is opened.
        If FilenameIn = "" Then
            MsgBox("Must supply a valid path", , "Load structure")
            Exit Sub
        End If

        srcin = New StreamReader(FilenameIn)

        'Paid By - (H)
        TxtDFPayerName.Text = srcin.ReadLine()

        'Invoice Ref - (N)
        TxtDFCommentInvNo.Text = srcin.ReadLine()

        'Status
        TxtDFStatus.Text = srcin.ReadLine()

        'Client 
        TxtDFClient.Text = srcin.ReadLine()

        'Txt BankAccount
        TxtDFSageBankAccount.Text = srcin.ReadLine()

        'Account Name 
        TxtDFAccountName.Text = srcin.ReadLine()

        'Txt Invoice Total 
        TxtDFAmount.Text = srcin.ReadLine()
        'Collection date
        TxtDFCollectionDate.Text = srcin.ReadLine()
        'Account Ref
        TxtDFAccountRef.Text = srcin.ReadLine()

        'No of heading lines
        TxtNoOfHeadingLines.Text = srcin.ReadLine()
        'Default Location
        TxtDefaultLocation.Text = srcin.ReadLine
        ' A saved folder that no longer exists is replaced with the user's desktop, so the form
        ' always shows a real folder.
        If Directory.Exists(TxtDefaultLocation.Text) = True Then
        Else
            TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
        End If

        'Import Payment
        strline = srcin.ReadLine()
        ' Val turns the stored text into a number, so "1" checks the box and "0" or an empty line
        ' clears it.
        If Val(strline) = 1 Then
            ChkBoxImportPayment.Checked = True
        Else
            ChkBoxImportPayment.Checked = False
        End If
        srcin.Close()
        srcin = Nothing

    End Sub
    Private Sub FrmDirectDebitStructure_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Returns False for an empty path after showing a message, since the function value is never
    ''' set on that path.
    ''' </summary>
    Function FolderExists(ByVal LocationFolderPath As String) As Boolean
        Dim myFolder As DirectoryInfo

        If LocationFolderPath = "" Then
            MsgBox("Must specify folder", , "Save Structure")
            Exit Function
        End If
        Try
            myFolder = New DirectoryInfo(LocationFolderPath)
            FolderExists = myFolder.Exists()
        Catch ex As Exception
            MsgBox(ex.Message, , "save")
            ' Returning Nothing from a Boolean function gives False, so a bad path counts as a
            ' missing folder.
            Return Nothing
        End Try
    End Function

    Private Sub ChkBoxImportPayment_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkBoxImportPayment.CheckedChanged

    End Sub

    Private Sub BtnStoreToFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnStoreToFile.Click
        Dim strLineOut As String
        Dim strFileName As String
        Dim strFullPath As String


        'store to file

        '        Following validation
        strLineOut = ""
        ' Uses the same validation as the main save, so an invalid structure cannot be stored
        ' under a name either.
        strLineOut = fValidateDFFields(strLineOut)

        If strLineOut <> "" And strLineOut <> "Found Criteria" Then
            MsgBox(strLineOut, , "Validate before saving")
            Exit Sub
        End If

        strFileName = ""
        strFileName = InputBox("Enter a name for this direct debit file structure")
        ' In Visual Basic a string compared to Nothing is treated as "", so both Cancel and empty
        ' input exit silently here.
        If strFileName = Nothing Then
            Exit Sub
        End If
        ' This catches names of only spaces, for example "   ", which Trim reduces to "".
        If Trim(strFileName) = "" Then
            MsgBox("Must enter a name for the direct debit file structure", , "Save Customer File Structure")
            Exit Sub
        End If
        strFullPath = ""

        ' For example " Bank A " is stored as config\Bank A.FSTR next to the executable.
        strFullPath = Path.GetDirectoryName(Application.ExecutablePath) & "\config\" & Trim(strFileName) & ".FSTR"

        If FrmObteTra.FileExists(strFullPath) = True Then
            If MsgBox("A file with that name already exists - Overwrite file?", vbYesNo, "Save Critiera") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' The result is ignored because fStoreTofile already shows its own failure message.
        fStoreTofile(strFileName, strFullPath)


    End Sub

    Private Sub BtnRestoreFromFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnRestoreFromFile.Click
        'Restore from file

        Dim strpassin As String
        Dim strTextLine As String
        Dim srcin As StreamReader
        Dim strSupplierName As String = ""

        If MsgBox("This will clear your current direct debit file structure.  Continue?", vbYesNo, "Load Customer File Structure") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Saved structures live in the config folder beside the executable, the same place
        ' BtnStoreToFile writes them.
        strpassin = Path.GetDirectoryName(Application.ExecutablePath)

        ' The dialog is shared with FrmObteTra, so every property is set again before each use.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"   'Set Dialog Box Caption.
        FrmObteTra.OpenImportFile.InitialDirectory = strpassin & "\config\"    'Set Initial Directory
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"    'Set file extension
        If FrmObteTra.OpenImportFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Load the criteria from file
            strTextLine = FrmObteTra.OpenImportFile.FileName.ToString
            ' The selected file replaces every field on the form, which is why the user is asked
            ' first.
            fLoadfields(strTextLine)

        End If

    End Sub

    Private Sub BtnTFCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtnTFCancel.Click
        Me.Close()

    End Sub

    Private Sub BtnBrowseForFile_Click(sender As System.Object, e As System.EventArgs) Handles BtnBrowseForFile.Click
        Dim FolderBrowserDialog1 As New FolderBrowserDialog
        ' Show the FolderBrowserDialog.
        FolderBrowserDialog1.Description = "Select the default import folder"
        ' Browsing starts at the computer root so any drive can be chosen.
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        Dim result As DialogResult = FolderBrowserDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            TxtDefaultLocation.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' The settings file must exist before fLoadfields runs, so a default one is created first when
    ''' missing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim strDefCritFullpath As String
        Dim srcin As StreamReader
        Dim strLineIn As String
        Dim srcOut As StreamWriter
        strDefCritFullpath = ""
        strDefCritFullpath = Path.GetDirectoryName(Application.ExecutablePath) & "\config\DFCFG.CII"
        If FrmObteTra.FileExists(strDefCritFullpath) = True Then
        Else
            ' After the file is created, the writer below fills it with default content.
            FrmObteTra.MakeFile(strDefCritFullpath)
            Try
                srcOut = New StreamWriter(strDefCritFullpath)

                Dim counter As Integer
                ' The default file has 47 blank lines, then "0" and one more blank; since only the
                ' first twelve lines are read, every field loads blank, the import flag is cleared
                ' and the empty folder becomes the desktop.
                For counter = 1 To 47
                    srcOut.WriteLine("")
                Next
                srcOut.WriteLine("0")
                srcOut.WriteLine("")
                srcOut.Close()
            Catch ex As Exception
                MsgBox("Unable to update settings " & strDefCritFullpath, , " Update Settings")
            End Try
        End If

        ' Runs even if creating the default file failed, so the form opens with whatever the file
        ' holds.
        fLoadfields(strDefCritFullpath)

        'Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' All five buttons share this handler, so the sender is always a Button and the cast holds.
    ''' </summary>
    Private Sub Btn_MouseEnter(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.MouseEnter, BtnBrowseForFile.MouseEnter, BtnStoreToFile.MouseEnter, BtnTFCancel.MouseEnter, BtnTFSave.MouseEnter
        Dim ClickedBtn As Button
        ClickedBtn = CType(sender, Button)
        ClickedBtn.FlatAppearance.BorderColor = Color.Olive
        ClickedBtn.BackColor = Color.FromArgb(191, 223, 216)
    End Sub

    ''' <summary>
    ''' Restores the normal border and background set when the pointer entered.
    ''' </summary>
    Private Sub Btn_MouseLeave(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.MouseLeave, BtnBrowseForFile.MouseLeave, BtnStoreToFile.MouseLeave, BtnTFCancel.MouseLeave, BtnTFSave.MouseLeave
        Dim ClickedBtn As Button
        ClickedBtn = CType(sender, Button)
        ClickedBtn.FlatAppearance.BorderColor = Color.Black
        ClickedBtn.BackColor = Color.FromArgb(249, 249, 249)
    End Sub
End Class
