' Edits and persists a transaction file structure: the column number where each field sits in an
' imported transaction file, plus the heading-line count, default folder, bank account, a
' duplicates flag and an account-ref mapping. Both save buttons run fValidateTFFields first.
' fStoreTofile then writes 22 lines in a fixed order, and fLoadfields reads them back in that same
' order, so the two methods must always change together. The constructor makes sure the default
' file config\TFCFG.CII exists and loads it. BtnTFSave writes back to that file and closes the
' form, while BtnStoreToFile writes a named .FSTR copy that BtnRestoreFromFile can load later.
Imports System.IO
Public Class frmTransactionStructure

    ''' <summary>
    ''' Relaxes the nominal code, tax code and tax amount checks in fValidateTFFields. The
    ''' constructor sets it to False, and it stays False unless a caller sets the property.
    ''' </summary>
    Private _bRegisteredForRB As Boolean
    ''' <summary>
    ''' Decides whether the account-ref mapping combo and its label are shown. The constructor reads
    ''' it before any caller can set it, so there it is always False. The Load handler applies it
    ''' again, so a value set between New and Show takes effect.
    ''' </summary>
    Private _bHexaFeatureActivated As Boolean

    Public Property bREgisteredforRB() As Boolean
        Get
            Return _bRegisteredForRB
        End Get
        Set(ByVal value As Boolean)
            _bRegisteredForRB = value
        End Set
    End Property

    Public Property bHexaFeatureActivated() As Boolean
        Get
            Return _bHexaFeatureActivated
        End Get
        Set(ByVal value As Boolean)
            _bHexaFeatureActivated = value
        End Set
    End Property

    ''' <summary>
    ''' Closes without writing anything, so any edits since the last load are discarded.
    ''' </summary>
    Private Sub BtnTFCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTFCancel.Click

        Me.Close()
    End Sub
    ''' <summary>
    ''' Only FullPathIn decides where the file goes. No return type is declared, so the result is a
    ''' boxed Boolean. BtnSFSave_Click tests it, while BtnStoreToFile_Click ignores it.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim strFilename As String
        strFilename = FilenameIn
        Dim sw As StreamWriter = Nothing
        Try
            ' Overwrites any existing file at FullPathIn. A failure shows a message and returns
            ' False to the caller.
            sw = New StreamWriter(FullPathIn)
            Dim strLine As String
            strLine = ""

            If Not IsDBNull(TxtTFAccountREf.Text) Then
                strLine = TxtTFAccountREf.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFCostCodeReference.Text) Then
                strLine = TxtTFCostCodeReference.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFDate.Text) Then
                strLine = TxtTFDate.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFDepartment.Text) Then
                strLine = TxtTFDepartment.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFDetails.Text) Then
                strLine = TxtTFDetails.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFExchangeRate.Text) Then
                strLine = TxtTFExchangeRate.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFExtraReference.Text) Then
                strLine = TxtTFExtraReference.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(txtTFInvoiceDate.Text) Then
                strLine = txtTFInvoiceDate.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFInvoiceReference.Text) Then
                strLine = TxtTFInvoiceReference.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFNetAmount.Text) Then
                strLine = TxtTFNetAmount.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFNominalCode.Text) Then
                strLine = TxtTFNominalCode.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFProjectReference.Text) Then
                strLine = TxtTFProjectReference.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFTaxAmount.Text) Then
                strLine = TxtTFTaxAmount.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFTaxCode.Text) Then
                strLine = TxtTFTaxCode.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFTransactionNo.Text) Then
                strLine = TxtTFTransactionNo.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFTransactionReference.Text) Then
                strLine = TxtTFTransactionReference.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtTFTransactionType.Text) Then
                strLine = TxtTFTransactionType.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtNoOfHeadingLines.Text) Then
                strLine = TxtNoOfHeadingLines.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtDefaultLocation.Text) Then
                strLine = TxtDefaultLocation.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            If Not IsDBNull(TxtBankAccount.Text) Then
                strLine = TxtBankAccount.Text
            End If
            sw.WriteLine(strLine)

            strLine = ""
            ' The checkbox is stored as "1" or "0". fLoadfields turns it back with CDbl and
            ' compares it with 1.
            If ChkDuplicates.Checked = True Then
                strLine = "1"
            Else
                strLine = "0"
            End If
            sw.WriteLine(strLine)

            strLine = ""
            ' The combo text is written even when the combo is hidden, so a stored mapping
            ' survives a save made with the feature off.
            If Not IsDBNull(ComboBoxAccountRefMapsTo.Text) Then
                strLine = ComboBoxAccountRefMapsTo.Text
            End If
            sw.WriteLine(strLine)

            ' Close flushes the buffered lines to disk, and True is returned only after that has
            ' succeeded.
            sw.Close()
            Return True
        Catch ex As Exception
            ' If the StreamWriter constructor itself threw, sw is still Nothing when it is handed
            ' on here.
            FrmObteTra.CloseWriter(sw)
            Dim strerror As String = ""
            strerror = ex.Message
            ' The message shows only the path. The exception text is kept in strerror but not
            ' displayed.
            MsgBox("Unable to update settings " & FullPathIn, MsgBoxStyle.OkOnly, "Update settings")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Validates first, so a structure that fails validation can never be stored under a name.
    ''' </summary>
    Private Sub BtnStoreToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStoreToFile.Click
        Dim strerror As String = ""
        Dim strName As String
        Dim strPath As String
        strerror = fValidateTFFields(strerror)
        ' An empty result means every check passed. "Found Criteria" is also treated as a pass.
        If strerror <> "" And strerror <> "Found Criteria" Then
            MsgBox(strerror, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub
        End If
        strName = InputBox("Enter a name for this transaction file structure")
        ' InputBox returns an empty string on Cancel, and in VB an empty string equals Nothing, so
        ' both Cancel and an empty entry exit here silently. The Trim check below therefore only
        ' catches names made of spaces, for example "   ".
        If strName = Nothing Then
            Exit Sub
        End If
        If Trim(strName) = "" Then
            MsgBox("Must enter a name for the transaction file structure", MsgBoxStyle.OkOnly, "Save transaction File Structure")
            Exit Sub
        End If
        strPath = ""
        ' For example, the name " Bank " becomes <executable folder>\config\Bank.FSTR. The config
        ' folder beside the executable is also where the restore dialog starts.
        strPath = Path.GetDirectoryName(Application.ExecutablePath) & "\config\" + Trim(strName) & ".FSTR"
        If FrmObteTra.FileExists(strPath) Then
            If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' No result check is needed here, because fStoreTofile reports its own failure.
        fStoreTofile(strName, strPath)
    End Sub

    ''' <summary>
    ''' Loading replaces every box, so the user confirms first. The file dialog belongs to
    ''' FrmObteTra and keeps the settings made here.
    ''' </summary>
    Private Sub BtnRestoreFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRestoreFromFile.Click
        Dim strname As String
        If MsgBox("This will clear your current transaction file structure.  Continue?", MsgBoxStyle.YesNo, "Load Transaction File Structure") = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim strPath As String
        strPath = ""
        strPath = Path.GetDirectoryName(Application.ExecutablePath)
        ' Presetting FileName to the wildcard and applying the filter restricts the dialog to
        ' .FSTR files in the config folder.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = strPath & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"
        If FrmObteTra.OpenImportFile.ShowDialog = DialogResult.OK Then
            strname = FrmObteTra.OpenImportFile.FileName.ToString
            ' A loaded structure is not validated. Errors only surface at the next save or store.
            fLoadfields(strname)
        End If

    End Sub
    ''' <summary>
    ''' A Nothing or empty path returns False without touching the disk.
    ''' </summary>
    Public Function FolderExists(ByVal LocationFolderPath As String) As Boolean
        If String.IsNullOrEmpty(LocationFolderPath) Then Return False
        Dim fi As New DirectoryInfo(LocationFolderPath)
        'If the directory does not exist this property will return "False". 
        Return fi.Exists  'Returns True if the directory exists, otherwise it returns False.

    End Function

    Private Sub BtnSFSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTFSave.Click
        Dim strerror As String = ""
        Dim strfilename As String
        strerror = fValidateTFFields(strerror)
        Dim strFiledirectory As String
        ' Appending "\" makes GetDirectoryName return the folder itself; for example, "C:\Imports"
        ' becomes "C:\Imports\", which gives "C:\Imports". The two-argument If falls back to the
        ' raw text when GetDirectoryName returns Nothing.
        If FolderExists(If(Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text)) = False Then
            ' The missing-folder message is used only when validation found nothing else, so a
            ' field error is always reported first.
            If strerror = "" Then
                strerror = "Default folder does not exist"
            End If
        End If
        If strerror <> "" And strerror <> "Found Criteria" Then
            MsgBox(strerror, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub
        End If
        'save to default file
        strfilename = ""
        ' This is the same default file that the constructor creates and loads at start-up.
        strfilename = Path.GetDirectoryName(Application.ExecutablePath) + "\config\TFCFG.CII"
        ' fStoreTofile shows its own error message, and the form stays open when the write did not
        ' succeed.
        If Not fStoreTofile("", strfilename) Then Exit Sub

        ' The form closes only after a successful write, so the user can correct the problem and
        ' retry.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns "" when every check passes. Otherwise it returns the first failing message, or the
    ''' runtime error text if something threw. The incoming argument is overwritten before use, so
    ''' callers' values don't matter. Every numeric column number is counted in arrCriteria, and the
    ''' final loop rejects any number used twice.
    ''' </summary>
    Private Function fValidateTFFields(ByVal strerror) As Object
        ' Any runtime error jumps to hell, which still falls through to finish. That includes a
        ' failed connection, a failed bank lookup, or a column number outside 0 to 50 used as an
        ' array index. The connection is therefore released on every path.
        On Error GoTo hell
        Dim strFullName As String

        ' The connection and the BankRecord object exist only for the bank-account lookup below
        ' and are released at finish.
        FrmObteTra.SubConnectToSage50("TransactionStructure")
        FrmObteTra.oBankRecord = FrmObteTra.oWS.createobject("BankRecord")


        ' Indices run from 0 to 50 and each slot counts how many fields use that column. The array
        ' holds strings, so "0" + 1 is computed numerically, under loose typing, and stored back
        ' as "1".
        Dim arrCriteria(50) As String
        For i As Integer = 1 To 50
            arrCriteria(i) = 0
        Next
        strerror = ""

        'bank account
        'if blank, no worries - assume imported is the default one on import screen
        'If specified and is invalid Error
        'If specified and found, directly to import file into selected bank a/c
        If Not IsDBNull(TxtBankAccount.Text) Then
            ' A numeric bank account is looked up and the result is kept in strFullName for the
            ' nominal check. Non-numeric text is an error, and a blank box skips the lookup
            ' entirely.
            If IsNumeric(TxtBankAccount.Text) Then
                'check nominal exists
                FrmObteTra.oBankRecord("ACCOUNT_REF").value = CInt(TxtBankAccount.Text)
                strFullName = FrmObteTra.oBankRecord.Find(False)
            Else
                If Len(TxtBankAccount.Text) > 0 Then
                    strerror = "Bank Account is invalid"
                    GoTo finish
                End If
            End If
        End If

        ' IsNumeric("") is False, so the numeric check below would also reject an empty box. The
        ' empty test just gives it its own early exit.
        If IsDBNull(TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            GoTo finish
        End If
        If TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            GoTo finish
        End If
        If IsNumeric(TxtNoOfHeadingLines.Text) = False Then
            strerror = "No of heading lines must be numeric"
            GoTo finish
        End If

        'department
        If Not IsDBNull(TxtTFDepartment.Text) And TxtTFDepartment.Text <> "" Then
            If IsNumeric(TxtTFDepartment.Text) = False Then
                strerror = "Department location must be numeric or blank "
                GoTo finish
            Else
                arrCriteria(TxtTFDepartment.Text) = arrCriteria(TxtTFDepartment.Text) + 1
            End If
        End If

        'nominal code
        If Not IsDBNull(TxtTFNominalCode.Text) Then
            If IsNumeric(TxtTFNominalCode.Text) = False Then
                ' With the flag False, a non-numeric or blank nominal location is an error. With
                ' it True, such a location passes only when the bank lookup result does not
                ' compare equal to False.
                If bREgisteredforRB = False Then
                    strerror = "Nominal code location must be numeric"
                    GoTo finish
                Else
                    If bREgisteredforRB = True And strFullName = False Then
                        strerror = "Nominal code location must be numeric or valid bank account supplied"
                        GoTo finish
                    End If
                End If
            Else
                arrCriteria(TxtTFNominalCode.Text) = arrCriteria(TxtTFNominalCode.Text) + 1
            End If
        Else
            If bREgisteredforRB = False Then
                strerror = "Nominal code location cannot be blank"
                GoTo finish
            Else
                If bREgisteredforRB = True And strFullName = False Then
                    strerror = "Nominal code location must be numeric or valid bank account supplied"
                    GoTo finish
                End If
            End If

        End If

        'account ref - supplier account reference
        'production logs - cannot make this blank is good reason
        If Not IsDBNull(TxtTFAccountREf.Text) Then
            ' A blank box fails IsNumeric, so an empty account ref gives the "must be numeric"
            ' message.
            If IsNumeric(TxtTFAccountREf.Text) = False Then
                strerror = "Account Number location must be numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFAccountREf.Text) = arrCriteria(TxtTFAccountREf.Text) + 1
            End If
        Else
            strerror = "Supplier account reference location must be supplied"
            GoTo finish
        End If
        'transaction date
        If Not IsDBNull(TxtTFDate.Text) Then
            ' The date location is required in the same way. A blank box fails IsNumeric and is
            ' rejected.
            If IsNumeric(TxtTFDate.Text) = False Then
                strerror = "Date location must be numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFDate.Text) = arrCriteria(TxtTFDate.Text) + 1
            End If
        Else
            strerror = "Date location must be supplied"
            GoTo finish
        End If
        'tax code  
        If Not IsDBNull(TxtTFTaxCode.Text) Then
            ' With the flag True, a non-numeric or blank tax code is accepted and left out of the
            ' duplicate count.
            If IsNumeric(TxtTFTaxCode.Text) = False Then
                If bREgisteredforRB = False Then
                    strerror = "Tax code must be numeric"
                    GoTo finish
                End If
            Else
                arrCriteria(TxtTFTaxCode.Text) = arrCriteria(TxtTFTaxCode.Text) + 1
            End If
        Else
            If bREgisteredforRB = False Then
                strerror = "Tax Code must be supplied"
                GoTo finish
            End If
        End If
        'tax. Just need location
        If Not IsDBNull(TxtTFTaxAmount.Text) Then
            ' The tax amount follows the same rule as the tax code: it is strict only when the
            ' flag is False.
            If IsNumeric(TxtTFTaxAmount.Text) = False Then
                If bREgisteredforRB = False Then
                    strerror = "Tax amount must be numeric"
                    GoTo finish
                End If
            Else
                arrCriteria(TxtTFTaxAmount.Text) = arrCriteria(TxtTFTaxAmount.Text) + 1
            End If
        Else
            If bREgisteredforRB = False Then
                strerror = "Tax Amount must be supplied"
                GoTo finish
            End If
        End If

        'net amount
        If Not IsDBNull(TxtTFNetAmount.Text) Then
            ' The net amount location is always required, and blank text is rejected by IsNumeric.
            If IsNumeric(TxtTFNetAmount.Text) = False Then
                strerror = "Invoice net amount location must  be  numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFNetAmount.Text) = arrCriteria(TxtTFNetAmount.Text) + 1
            End If
        Else
            strerror = "Net amount location must be supplied"
            GoTo finish

        End If

        'excahnge rate location. Only needed if RB regitered.  Optional.  Can be blank or numeric.
        If TxtTFExchangeRate.Text <> "" And Not IsDBNull(TxtTFExchangeRate.Text) Then
            If IsNumeric(TxtTFExchangeRate.Text) = False Then
                strerror = "Exchange rate  location must either be blank or numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFExchangeRate.Text) = arrCriteria(TxtTFExchangeRate.Text) + 1
            End If
        End If

        'Extra reference location. Only needed if RB regitered.  Optional.  Can be blank or numeric.
        If TxtTFExtraReference.Text <> "" And Not IsDBNull(TxtTFExtraReference.Text) Then
            If IsNumeric(TxtTFExtraReference.Text) = False Then
                strerror = "Extra Reference  location must either be blank or numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFExtraReference.Text) = arrCriteria(TxtTFExtraReference.Text) + 1
            End If
        End If

        'Project location. Only needed if RB regitered.  Optional.  Can be blank or numeric.
        If TxtTFProjectReference.Text <> "" And Not IsDBNull(TxtTFProjectReference.Text) Then
            If IsNumeric(TxtTFProjectReference.Text) = False Then
                strerror = "Project reference location must either be blank or numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFProjectReference.Text) = arrCriteria(TxtTFProjectReference.Text) + 1
            End If
        End If

        'TF Cost code location. Only needed if RB regitered.  Optional.  Can be blank or numeric.
        If TxtTFCostCodeReference.Text <> "" And Not IsDBNull(TxtTFCostCodeReference.Text) Then
            If IsNumeric(TxtTFCostCodeReference.Text) = False Then
                strerror = "Cost code reference location must either be blank or numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFCostCodeReference.Text) = arrCriteria(TxtTFCostCodeReference.Text) + 1
            End If
        End If

        'invoice reference. Only needed if RB regitered.  Optional.  Can be blank or numeric.
        If TxtTFInvoiceReference.Text <> "" And Not IsDBNull(TxtTFInvoiceReference.Text) Then
            If IsNumeric(TxtTFInvoiceReference.Text) = False Then
                strerror = "Invoice reference  location must either be blank or numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFInvoiceReference.Text) = arrCriteria(TxtTFInvoiceReference.Text) + 1
            End If
        End If

        'TF invoice date. Only needed if RB regitered.  Optional.  Can be blank or numeric.
        If txtTFInvoiceDate.Text <> "" And Not IsDBNull(txtTFInvoiceDate.Text) Then
            If IsNumeric(txtTFInvoiceDate.Text) = False Then
                strerror = "Invoice date  location must either be blank or numeric"
                GoTo finish
            Else
                arrCriteria(txtTFInvoiceDate.Text) = arrCriteria(txtTFInvoiceDate.Text) + 1
            End If
        End If

        'TF transaction no. Only needed if RB regitered.  Optional.  Can be blank or numeric.
        If TxtTFTransactionNo.Text <> "" And Not IsDBNull(TxtTFTransactionNo.Text) Then
            If IsNumeric(TxtTFTransactionNo.Text) = False Then
                strerror = "Transaction No  location must either be blank or numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFTransactionNo.Text) = arrCriteria(TxtTFTransactionNo.Text) + 1
            End If
        End If

        'TF Transaction Type. Must be specified.
        If TxtTFTransactionType.Text <> "" And Not IsDBNull(TxtTFTransactionType.Text) Then
            ' The transaction type is mandatory. Blank goes to the "must be specified" branch and
            ' a number is counted.
            If IsNumeric(TxtTFTransactionType.Text) = False Then
                strerror = "Transaction Type  location must either be blank or numeric"
                GoTo finish
            Else
                arrCriteria(TxtTFTransactionType.Text) = arrCriteria(TxtTFTransactionType.Text) + 1
            End If
        Else
            strerror = "Transaction Type  location must be specified"
            GoTo finish
        End If

        'check for same number used more than once in config
        For i As Integer = 1 To 50
            If arrCriteria(i) > 1 Then
                strerror = i & " has been assigned to more than one field"
                GoTo finish
            End If
        Next

        ' Success path: skips the error handler with strerror still "".
        GoTo finish


hell:
        ' Stores the runtime error text as the result, so callers show it like any other
        ' validation message.
        strerror = Err.Description
finish:
        ' Runs on every path: the bank record is dropped before disconnecting.
        FrmObteTra.oBankRecord = Nothing
        FrmObteTra.SubDisconnectFromSage50()
        Return strerror

    End Function
    ''' <summary>
    ''' Cancelling the dialog leaves the default location box unchanged.
    ''' </summary>
    Private Sub BtnBrowseForFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowseForFile.Click
        'This reutine opens a dialog box
        'When you select the folder and close it
        'the drive and path of the folder is put in the default location box
        Dim myFolderBrowser As New FolderBrowserDialog
        Dim myDialogResponse As New System.Windows.Forms.DialogResult
        Dim myControl As Control

        With myFolderBrowser
            .Description = "Select the default impot folder"
            ' Rooting the dialog at My Computer lets the user pick a folder on any drive.
            .RootFolder = Environment.SpecialFolder.MyComputer
            myDialogResponse = myFolderBrowser.ShowDialog
        End With

        ' if a foilder was selected then return the drive and folder

        If myDialogResponse = Windows.Forms.DialogResult.OK Then

            Me.TxtDefaultLocation.Text = myFolderBrowser.SelectedPath
        End If

    End Sub

    Private Sub TxtNoOfHeadingLines_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNoOfHeadingLines.TextChanged

    End Sub

    Private Sub frmTransactionStructure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The constructor has already applied this flag, but at that time it is always False.
        ' Running it again here picks up a value set by the caller before the form was shown.
        If bHexaFeatureActivated = True Then
            ComboBoxAccountRefMapsTo.Visible = True
            lblAccountRefMapsTo.Visible = True

        Else
            lblAccountRefMapsTo.Visible = False
            ComboBoxAccountRefMapsTo.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The path is untyped, so it arrives as Object and an empty value is rejected with a message.
    ''' Lines are read in the order fStoreTofile writes them. A missing line yields Nothing from
    ''' ReadLine, which leaves an empty text box.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin)
        Dim Strpath As String
        Strpath = Strpathin
        If Strpath = "" Then
            MsgBox("Must supply a valid path", MsgBoxStyle.OkOnly, "Load structure")
            Exit Sub
        Else
            Dim Reader As New StreamReader(Strpath)
            TxtTFAccountREf.Text = Reader.ReadLine
            TxtTFCostCodeReference.Text = Reader.ReadLine
            TxtTFDate.Text = Reader.ReadLine
            TxtTFDepartment.Text = Reader.ReadLine
            TxtTFDetails.Text = Reader.ReadLine
            TxtTFExchangeRate.Text = Reader.ReadLine
            TxtTFExtraReference.Text = Reader.ReadLine
            txtTFInvoiceDate.Text = Reader.ReadLine
            TxtTFInvoiceReference.Text = Reader.ReadLine
            TxtTFNetAmount.Text = Reader.ReadLine
            TxtTFNominalCode.Text = Reader.ReadLine
            TxtTFProjectReference.Text = Reader.ReadLine
            TxtTFTaxAmount.Text = Reader.ReadLine
            TxtTFTaxCode.Text = Reader.ReadLine
            TxtTFTransactionNo.Text = Reader.ReadLine
            TxtTFTransactionReference.Text = Reader.ReadLine
            TxtTFTransactionType.Text = Reader.ReadLine
            TxtNoOfHeadingLines.Text = Reader.ReadLine
            TxtDefaultLocation.Text = Reader.ReadLine
            ' A stored folder that no longer exists is replaced with the desktop path. A blank
            ' default location, as in a freshly created default file, ends up as the desktop too.
            If System.IO.Directory.Exists(TxtDefaultLocation.Text) = False Then
                TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
            End If
            TxtBankAccount.Text = Reader.ReadLine
            Dim strduplicates As String = Reader.ReadLine
            ' "1" ticks the box and "0" clears it. The value is converted with CDbl before
            ' comparing.
            If CDbl(strduplicates) = 1 Then
                ChkDuplicates.Checked = True
            Else
                ChkDuplicates.Checked = False
            End If
            ComboBoxAccountRefMapsTo.Text = Reader.ReadLine
            ' Closing releases the file so the same path can be rewritten by a later save.
            Reader.Close()
            Reader = Nothing

        End If

    End Sub

    Private Sub TxtTFTrasactionReference_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTFTransactionReference.TextChanged

    End Sub

    ''' <summary>
    ''' Hides the allocation group and four entry boxes. Nothing in this form makes them visible
    ''' again, so those fields are normally saved blank.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim strFilename As String = ""
        bREgisteredforRB = False
        GrpAllocationDetails.Visible = False
        txtTFInvoiceDate.Visible = False
        TxtTFInvoiceReference.Visible = False
        TxtTFTransactionNo.Visible = False
        TxtBankAccount.Visible = False
        If bHexaFeatureActivated = True Then
            ComboBoxAccountRefMapsTo.Visible = True
            lblAccountRefMapsTo.Visible = True
        Else
            lblAccountRefMapsTo.Visible = False
            ComboBoxAccountRefMapsTo.Visible = False
        End If
        'read in the parameters from settings file

        strFilename = Path.GetDirectoryName(Application.ExecutablePath) + "\config\TFCFG.CII"


        ' When the default file is missing, it is created and filled with 22 lines matching the
        ' fStoreTofile layout. That is 20 empty lines, "0" for the unchecked duplicates box, and
        ' an empty mapping line.
        If FrmObteTra.FileExists(strFilename) Then
        Else
            ' make file with no criteria
            FrmObteTra.MakeFile(strFilename)
            Try
                Dim sw As New System.IO.StreamWriter(strFilename)

                Dim strLine As String
                strLine = ""

                For i As Integer = 1 To 20
                    sw.WriteLine(strLine)
                Next i
                sw.WriteLine("0") 'checkbox not checked
                sw.WriteLine("")  'blank bt code
                sw.Close()
            Catch ex As Exception

                ' A failed write only shows a message, and loading below still runs against
                ' whatever file exists.
                MsgBox("Unable to update settings " & strFilename, MsgBoxStyle.OkOnly, " Update Settings")
            End Try

        End If
        ' Loads the default structure, so the form always opens showing the last values saved with
        ' BtnTFSave.
        fLoadfields(strFilename)
    End Sub


    ''' <summary>
    ''' Shared hover handler for all five buttons: it sets an olive border and a tinted background.
    ''' </summary>
    Private Sub Btn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTFSave.MouseEnter, BtnTFCancel.MouseEnter, BtnStoreToFile.MouseEnter, BtnRestoreFromFile.MouseEnter, BtnBrowseForFile.MouseEnter

        Dim clickButton As Button = sender
        clickButton.FlatAppearance.BorderColor = Color.Olive
        clickButton.BackColor = Color.FromArgb(191, 223, 216)

    End Sub

    ''' <summary>
    ''' Restores the black border and the near-white background when the pointer leaves any of the
    ''' five buttons.
    ''' </summary>
    Private Sub Btn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTFSave.MouseLeave, BtnTFCancel.MouseLeave, BtnStoreToFile.MouseLeave, BtnRestoreFromFile.MouseLeave, BtnBrowseForFile.MouseLeave

        Dim clickButton As Button = sender
        clickButton.FlatAppearance.BorderColor = Color.Black
        clickButton.BackColor = Color.FromArgb(249, 249, 249)

    End Sub

End Class
