' Validates a Belvelia-format CSV file against the open Sage 50 company, one data row at a time.
' It first creates the Sage data objects from oWS and reads the VAT scheme, base currency and
' lock-down date from the setup record. It then counts the file's lines to size PrgBar. Finally it
' parses the file with TextFieldParser, skips the configured heading lines and runs a fixed
' sequence of field checks on each remaining row. Column positions come from a new frmBelvelia.
' Running totals, lock-down state and the Sage objects live in form-level fields shared with the
' rest of FrmObteTra, and every path through ExitSub closes that form and releases those objects.
Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This checks every data row of the file in TxtFileToImport against the column positions on
    ''' frmBelvelia and against the Sage 50 company open in oWS. Nothing is posted. Each problem
    ''' goes to SubWriteError with the data line number and the configured column position.
    ''' </summary>
    Public Sub fValidateBelvelia()


        'current file format has changed 

        'Transaction Type
        'Account Ref
        'Date
        'Transaction Ref
        'Details
        'Net Amount
        'Tc Code
        'Department
        'Tax Amount

        Dim CurrentImportLineArray(400) As String
        ' Receives each raw line during the counting pass only; its contents are never inspected.
        Dim CurrentCodeBaseLine As String
        Dim ImportFile As StreamReader
        Dim SegCheck1 As Boolean
        Dim SegCheck2 As Boolean
        Dim TaxCode As String



        TaxCode = ""
        Dim BankCodeFound As Boolean
        BankCodeFound = False


        Dim NominalCurrency As Integer
        Dim BaseCurrency As Integer

        ' Holds the sum of two setup flags cast to eVatSchemes; the SA tax amount rule further
        ' down compares the enum's name, not its number.
        Dim VATCASHFLAG As eVatSchemes  'CashVat
        Dim DefaultBaseCurrency As Integer = 0

        Dim CurrentPeriod As String
        Dim TransactionLineNumber As Integer

        Dim TransDate As String
        Dim TransReference As String
        Dim ValidatingForm As frmBelvelia
        ' Every column position and the heading line count are read from this newly constructed
        ' frmBelvelia. They therefore hold whatever that form sets when it is created. Positions
        ' are 1-based and become array indexes through CInt(text) - 1, so a position of "3" reads
        ' field index 2. An empty position box is reported as a missing location rather than
        ' indexed.
        ValidatingForm = New frmBelvelia
        Dim oTdataBank As Boolean
        Dim bOKToContinue As Boolean
        bOKToContinue = False
        Dim bCanAddDetailsFieldLines As Boolean = False

        Dim bDetailsFieldInLine As Boolean
        bDetailsFieldInLine = False

        ' Set True for each row that has enough columns, and cleared when the transaction type is
        ' missing, longer than 3 characters or not SA. The account lookup, control-account and
        ' currency checks run only while it is still True.
        Dim BaseLineNumberOK As Boolean
        Dim bDDExists As Boolean
        Dim NetAmountIsZero As Boolean
        Dim TaxAmountIsZero As Boolean
        Dim customertransactionnewline As Boolean
        Dim bNominalCodeFound As Boolean
        Dim nominalCurencyCheck As Integer

        ' Despite the name, this counts every line StreamReader returns in the first pass, blank
        ' or not, and heading lines included; the total becomes the progress bar maximum.
        Dim TotalNonBlankLineCount As Long
        TotalNonBlankLineCount = 0
        Dim CurrentLineReference As String
        CurrentLineReference = ""
        Dim CurrentLineDate As String
        CurrentLineDate = ""

        Dim TransactionTotal As Decimal
        TransactionTotal = 0


        Dim TotalNet As Boolean
        TotalNet = False

        ' These form-level running totals are reset so that figures from an earlier validation run
        ' do not carry into this one; during this run net amounts are added to decTotalNetSA.
        decTotalNetBP = 0
        decTotalNetBR = 0
        decTotalNetCP = 0
        decTotalNetCR = 0
        decTotalNetJC = 0
        decTotalNetJD = 0
        decTotalNetPA = 0
        decTotalNetPC = 0
        decTotalNetPI = 0
        decTotalNetPP = 0
        decTotalNetPR = 0
        decTotalNetSA = 0
        decTotalNetSC = 0
        decTotalNetSI = 0
        decTotalNetSP = 0
        decTotalNetSR = 0
        decTotalNetVP = 0
        decTotalNetVR = 0

        decTotalVATBP = 0
        decTotalVATBR = 0
        decTotalVATCP = 0
        decTotalVATCR = 0
        decTotalVATJC = 0
        decTotalVATJD = 0
        decTotalVATPA = 0
        decTotalVATPC = 0
        decTotalVATPI = 0
        decTotalVATPP = 0
        decTotalVATPR = 0
        decTotalVATSA = 0
        decTotalVATSC = 0
        decTotalVATSI = 0
        decTotalVATSP = 0
        decTotalVATSR = 0
        decTotalVATVP = 0
        decTotalVATVR = 0
        decJDTotal = 0
        decJCTotal = 0

        Dim CurrentTransactionReference As String
        Dim CurrentTransactionDetails As String
        Dim CurrentDepartment As String

        ' ReadFields replaces the whole array on each data row, so this clearing only matters
        ' before the first row is read.
        For contadorvariable = 0 To 399
            CurrentImportLineArray(contadorvariable) = ""
        Next

        CurrentTransactionReference = ""
        CurrentTransactionDetails = ""
        CurrentDepartment = ""


        SegCheck1 = False
        SegCheck2 = False
        '========================================
        'Obtain the Base Currency  
        '========================================

        Try
            ' All of these Sage objects are created from the oWS workspace and kept in form-level
            ' fields. The Find calls further down depend on them, and ExitSub sets them back to
            ' Nothing.
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oDepartment = oWS.CreateObject("Department")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oProject = oWS.CreateObject("Project")
            oCostCode = oWS.CreateObject("ProjectCostCode")

            oTransactionPost = oWS.createobject("TransactionPost")
            oSplitData = oWS.createobject("SplitData")
            oBankRecord = oWS.createobject("BankRecord")


            oSetupData = oWS.CreateObject("SetupData")
            ' Opens the setup data and reads record 1, from which the VAT flags, base currency and
            ' closed-ledger settings are taken before the object is closed and released.
            oSetupData.open(0)
            oSetupData.Read(1)
            ' Each flag is converted with CSByte before adding, so the sum is a small integer that
            ' is then held as an eVatSchemes value.
            VATCASHFLAG = CSByte(oSetupData.Fields.Item("VAT_CASH_FLAG").Value) + CSByte(oSetupData.Fields.Item("VAT_SCHEME_FLAG").Value)
            BaseCurrency = oSetupData("BASE_CURRENCY").value 'CashVat


            ' Lock-down settings are only read when bLockDownVersion is True; otherwise
            ' LockDownInUse and lockDownDate keep whatever values the form already holds, and the
            ' date check later uses them as they are.
            If bLockDownVersion = True Then
                'Closed Ledger Date set and must process greater than or equ

                LockDownInUse = oSetupData.Fields.Item("CLOSED_LEDGER_DATE_CONTROL_ENABLED").Value

                If LockDownInUse Then

                    ' Read only when the control is enabled; the per-row date check compares each
                    ' transaction date against this value.
                    lockDownDate = oSetupData.Fields.Item("CLOSED_LEDGER_CHECK_DATE").Value
                End If
            End If

            ' The setup object is closed and released here because only the values copied above
            ' are needed afterwards.
            oSetupData.close()
            oSetupData = Nothing

            oHeaderData = oWS.CreateObject("HeaderData")
        Catch ex As Exception
            ' A failure to create the objects ends the method. While a batch is in progress, a
            ' failure file is also written.
            If bBatchInProgress Then

                ''added a routine to notify of  any connection failures
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")

                ' During a batch, a CSV is written under the failed-files path in a "Logon
                ' Failures" folder. It holds a fixed message and the SDO's last error text, so the
                ' failure is recorded outside the on-screen error list.
                Dim fileoutput As StreamWriter


                Dim logonfailurefile As String
                logonfailurefile = ""
                Dim oneline As String
                oneline = ""
                ' The file name ends with year, month, day, hour, minute and second concatenated
                ' in that order, without separators or zero padding, followed by .CSV.
                logonfailurefile = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & (Year(Date.Today) & Month(DateTime.Now) & (DateTime.Now.Day & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & ".CSV"))
                fileoutput = New StreamWriter(logonfailurefile)
                oneline = "Unable to connect to Sage 50"

                fileoutput.WriteLine(oneline)
                fileoutput.WriteLine(oSDO.LastError.text)
                fileoutput.Close()
                fileoutput.Dispose()
                fileoutput = Nothing
                ' The batch path returns directly from here, so it does not pass through ExitSub;
                ' the non-batch path below jumps to ExitSub, which closes ValidatingForm and
                ' clears the object fields.
                Exit Sub

            Else
                SubWriteError("Cannot set data objects - connection to Sage failed " & ex.Message, "", "")
                GoTo ExitSub
            End If

        End Try
        '========================================================
        'open input file
        '========================================================

        Try
            ' This reader is opened with the system default encoding and is used only to count
            ' lines. The row validation later opens the same path separately through
            ' TextFieldParser.
            ImportFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

        Catch ex As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo ExitSub
        End Try

        Try
            ' Each loop pass reads one line and adds one to the count. An exception during
            ' counting is swallowed by the empty Catch, leaving the count at however many lines
            ' were read.
            Do While Not ImportFile.EndOfStream
                TotalNonBlankLineCount = TotalNonBlankLineCount + 1
                CurrentCodeBaseLine = ImportFile.ReadLine
            Loop
            ImportFile.Close()
        Catch ex As Exception

        End Try

        ' An empty file is reported, but execution continues. The parser loop below then finds no
        ' data, so no row errors follow.
        If TotalNonBlankLineCount = 0 Then
            SubWriteError("File is empty ", "", "")


        End If


        ' Since the maximum counts heading lines too, the row count assigned to PrgBar.Value later
        ' stays within this range.
        PrgBar.Maximum = TotalNonBlankLineCount
        PrgBar.Visible = True

        Dim bCurrencyFound As Boolean


        Try
            ' Splits each line on commas. With quoted fields enabled, a comma inside quotes stays
            ' part of the field instead of starting a new one.
            Using MyReader As FileIO.TextFieldParser = New FileIO.TextFieldParser(TxtFileToImport.Text)

                MyReader.SetDelimiters(",")

                'When reading the data we need to know if the field was delimited or not. This is important so 
                'that the delimiters can be included in quoted strings but not have any affect when they appear outside of the quotes.

                MyReader.HasFieldsEnclosedInQuotes = True
                ' A non-numeric heading count makes CInt throw. The outer Catch then reports the
                ' message, and no rows are validated.
                Dim introwcount As Integer = CInt(ValidatingForm.TxtNoOfHeadingLines.Text)

                '=====================================
                'Read from the file row by row. 
                '=====================================
                Dim Counter As Integer

                Counter = 0

                Do While Not MyReader.EndOfData

                    ' Counter counts every line consumed, headings included. With a heading count
                    ' of 1, the first line is skipped and the second line becomes data row 1 in
                    ' TransactionLineNumber.
                    If Not Counter < introwcount Then

                        ' TransactionLineNumber counts data rows only, so every error for this row
                        ' cites its position among data rows, not its physical line in the file.
                        CurrentImportLineArray = MyReader.ReadFields()
                        'increment the number of lines
                        TransactionLineNumber = TransactionLineNumber + 1


                        ' The label is updated and Application.DoEvents is called before each
                        ' check so that the form repaints and stays responsive during a long file;
                        ' the same pattern repeats for every stage below.
                        LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber)
                        Application.DoEvents()

                        LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking number of fields"
                        Application.DoEvents()
                        ' A row must have at least as many fields as
                        ' ReturnExpectedNumberOfColumnsBelveliaStructure returns. That guards the
                        ' index lookups below against rows that are too short. A shorter row skips
                        ' every check and gets the column-count error instead.
                        If CurrentImportLineArray.Length > ReturnExpectedNumberOfColumnsBelveliaStructure() Or CurrentImportLineArray.Length = ReturnExpectedNumberOfColumnsBelveliaStructure() Then

                            BaseLineNumberOK = True

                            'SECTION A
                            'Check Details in Current Line 
                            '==============================================
                            'Check the  Account Type 
                            '==============================================


                            TransactionTotal = 0
                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking transaction type"
                            Application.DoEvents()


                            ' The transaction type is checked first because several later branches
                            ' select on it. It must be present, at most 3 characters long and,
                            ' compared in upper case, equal to SA.
                            If String.IsNullOrEmpty(ValidatingForm.TxtTFTransactionType.Text) Then
                                SubWriteError("Must specify location of transaction type  in file  ", TransactionLineNumber, "")
                                BaseLineNumberOK = False
                            Else
                                If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) Then
                                    SubWriteError("Transaction type not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)
                                    BaseLineNumberOK = False
                                Else
                                    If Len(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) > 3 Then
                                        SubWriteError("Transaction Type cannot be larger than 3 characters  ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)
                                        BaseLineNumberOK = False
                                    Else
                                        ' A lower-case "sa" also passes, because the value is
                                        ' upper-cased before matching. Any other type clears
                                        ' BaseLineNumberOK, so the account lookup, control-account
                                        ' and currency checks are skipped for the row while the
                                        ' field checks still run.
                                        Select Case UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1))
                                            Case "SA"
                                            Case Else
                                                BaseLineNumberOK = False
                                                SubWriteError("Transaction Type is invalid only SA can be imnported by this routine", Str(TransactionLineNumber), ValidatingForm.TxtTFTransactionType.Text)
                                        End Select

                                    End If
                                End If

                            End If


                            ' These flags are cleared per row because the lookups below set them
                            ' only on success. NominalCurrency and bDDExists are not reset here;
                            ' they change only when an account lookup runs.
                            bCurrencyFound = False
                            bNominalCodeFound = False
                            BankCodeFound = False

                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Account Location "
                            Application.DoEvents()

                            ' Only rows still marked OK reach this block. Because the type has
                            ' already been limited to SA, the branch chosen on its first letter
                            ' here is S.
                            If BaseLineNumberOK Then
                                'each type has different currency location

                                Select Case Mid(UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)), 1, 1)
                                    Case "P"

                                        ' Supplier accounts must have a configured position and a
                                        ' value, and the trimmed value may be at most 8
                                        ' characters. When the purchase record is found, its
                                        ' currency is taken for the currency comparison later.
                                        If String.IsNullOrEmpty(ValidatingForm.TxtTFAccountREf.Text) Then
                                            SubWriteError("Must specify location of  supplier account ref in file   ", TransactionLineNumber, "")

                                        Else
                                            If CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1).Length = 0 Then
                                                SubWriteError("Supplier Account Ref not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                            Else
                                                If Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)).Length > 8 Then
                                                    SubWriteError("Supplier Account Ref cannot be larger than 8 characters   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                                Else
                                                    'it must exist we will the check currency 
                                                    oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1))

                                                    If oPurchaseRecord.Find(False) Then
                                                        bDDExists = True
                                                        NominalCurrency = oPurchaseRecord.fields.item("CURRENCY").value
                                                        If IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) Then
                                                            oBankRecord("ACCOUNT_REF").value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1))
                                                            oTdataBank = oBankRecord.Find(False)
                                                            If oTdataBank Then
                                                                BankCodeFound = True
                                                            End If
                                                        End If
                                                    Else
                                                        SubWriteError("Supplier Account Ref does not exist in Sage 50   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)
                                                        bDDExists = False

                                                    End If
                                                End If
                                            End If
                                        End If
                                    ' Customer account branch. A configured position and a
                                    ' non-empty value are required, and the trimmed reference may
                                    ' be at most 8 characters. If Find locates the sales record,
                                    ' its CURRENCY becomes NominalCurrency, which the SA currency
                                    ' rule later compares with the bank currency of the nominal
                                    ' code.
                                    Case "S"


                                        If String.IsNullOrEmpty(ValidatingForm.TxtTFAccountREf.Text) Then
                                            SubWriteError("Must specify location of customer account ref in file   ", TransactionLineNumber, "")

                                        Else
                                            If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) Then
                                                SubWriteError("Customer Account Ref not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                            Else
                                                If Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)).Length > 8 Then
                                                    SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                                Else
                                                    'it must exist we will the check currency (find is fastest way)
                                                    oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1))

                                                    If oSalesRecord.Find(False) Then
                                                        bDDExists = True
                                                        NominalCurrency = oSalesRecord.fields.item("CURRENCY").value
                                                        ' A numeric customer reference is also looked up as
                                                        ' a bank account. For example, a reference "1200"
                                                        ' that exists both in the sales ledger and as a bank
                                                        ' record sets BankCodeFound. An SA row is then
                                                        ' rejected later with "Account Ref cannot be bank
                                                        ' account".
                                                        If IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) Then
                                                            oBankRecord("ACCOUNT_REF").value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1))
                                                            oTdataBank = oBankRecord.Find(False)
                                                            If oTdataBank Then
                                                                BankCodeFound = True
                                                            End If
                                                        End If
                                                    Else
                                                        SubWriteError("Customer Account Ref does not exist in Sage 50   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)
                                                        bDDExists = False
                                                    End If
                                                End If
                                            End If
                                        End If
                                    ' For B types the account reference must be numeric and must
                                    ' exist as a bank record. A match sets BankCodeFound and takes
                                    ' the bank's currency.
                                    Case "B"
                                        If String.IsNullOrEmpty(ValidatingForm.TxtTFAccountREf.Text) Then
                                            SubWriteError("Must specify location of  bank account ref in file   ", TransactionLineNumber, "")

                                        Else
                                            If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) Then
                                                SubWriteError("Bank Account Ref not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                            Else
                                                If Not IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) Then
                                                    SubWriteError("Bank Account Ref must be numeric   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                                Else
                                                    oBankRecord.Fields.Item("ACCOUNT_REF").Value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1))
                                                    If oBankRecord.Find(False) Then
                                                        bDDExists = True
                                                        BankCodeFound = True
                                                        NominalCurrency = oBankRecord.fields.item("CURRENCY").value


                                                    Else
                                                        SubWriteError("Bank Account Ref does not exist in Sage 50   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)
                                                        bDDExists = False

                                                    End If
                                                End If
                                            End If
                                        End If

                                    Case "C"
                                        'bank account
                                        If CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1) = "CP" Or CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1) = "CR" Then
                                            If String.IsNullOrEmpty(ValidatingForm.TxtTFAccountREf.Text) Then

                                                SubWriteError("Must specify location of  bank account ref in file   ", TransactionLineNumber, "")

                                            Else
                                                If Len(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) = 0 Then
                                                    SubWriteError("Bank Account Ref not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                                Else
                                                    If Not IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) Then
                                                        SubWriteError("Bank Account Ref must be numeric   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                                    Else

                                                        oBankRecord.Fields.Item("ACCOUNT_REF").Value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1))
                                                        If oBankRecord.Find(False) Then
                                                            bDDExists = True
                                                            BankCodeFound = True
                                                            NominalCurrency = oBankRecord.fields.item("CURRENCY").value


                                                        Else
                                                            SubWriteError("Bank Account Ref does not exist in Sage 50   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)
                                                            bDDExists = False
                                                        End If

                                                    End If
                                                End If
                                            End If
                                        End If
                                    ' For V types the account reference must be a numeric nominal
                                    ' code that exists. If the same code is also a bank record,
                                    ' BankCodeFound is set.
                                    Case "V"
                                        'nominal
                                        If String.IsNullOrEmpty(ValidatingForm.TxtTFAccountREf.Text) Then

                                            SubWriteError("Must specify location of nominal account ref in file   ", TransactionLineNumber, "")
                                        Else
                                            If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) Then
                                                SubWriteError("Nominal Account Ref not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                            Else
                                                If Not IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1)) Then
                                                    SubWriteError("Nominal Account Ref must be numeric   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)

                                                Else
                                                    oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text - 1)))
                                                    If oNominalRecord.Find(False) Then
                                                        bDDExists = True
                                                        oBankRecord("ACCOUNT_REF").value = CInt(CurrentImportLineArray(CInt(ValidatingForm.TxtTFAccountREf.Text) - 1))
                                                        oTdataBank = oBankRecord.Find(False)
                                                        If oTdataBank Then
                                                            BankCodeFound = True
                                                        End If


                                                    Else
                                                        SubWriteError("Nominal Account Ref does not exist in Sage 50   ", TransactionLineNumber, ValidatingForm.TxtTFAccountREf.Text)
                                                        bDDExists = False

                                                    End If

                                                End If
                                            End If
                                        End If

                                        'currency is the currency of the nominal code
                                    Case "J"


                                        ' For J types no account reference is required; only the
                                        ' nominal code column is looked up here, and a missing
                                        ' nominal record is reported.
                                        If Not String.IsNullOrEmpty(ValidatingForm.TxtTFNominalCode.Text) Then
                                            oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFNominalCode.Text - 1)))

                                            If oNominalRecord.Find(False) = True Then

                                            Else


                                                SubWriteError("Nominal Codes Does Not Exist", TransactionLineNumber, ValidatingForm.TxtTFNominalCode.Text)

                                            End If
                                        End If


                                End Select
                            End If

                            '============================================================
                            ' CHECK ACCOUNT CODE -FIND DOESN'T REQUIRE FULL INDEX
                            ' MATCH (CASE SENSITIVE)
                            '============================================================

                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking nominal code"
                            Application.DoEvents()

                            ' The nominal code must have a configured position and a value, and
                            ' its trimmed length is capped at 8 characters. It must exist as a
                            ' nominal record; bNominalCodeFound then enables the account-type
                            ' checks that follow.
                            If String.IsNullOrEmpty(ValidatingForm.TxtTFNominalCode.Text) Then
                                SubWriteError("Must specify location of Nominal code  in file  ", TransactionLineNumber, "")

                            Else

                                If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFNominalCode.Text) - 1)) Then
                                    SubWriteError("Nominal Code Ref not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFNominalCode.Text)
                                Else
                                    If Trim((CurrentImportLineArray(CInt(ValidatingForm.TxtTFNominalCode.Text) - 1))).Length > 8 Then
                                        SubWriteError("Nominal Code cannot be larger than 8 characters  ", TransactionLineNumber, ValidatingForm.TxtTFNominalCode.Text)
                                    Else

                                        oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim((CurrentImportLineArray(CInt(ValidatingForm.TxtTFNominalCode.Text - 1))))
                                        If oNominalRecord.Find(False) = True Then

                                            bNominalCodeFound = True

                                            ' The nominal code is also looked up as a bank record.
                                            ' When found, bCurrencyFound is set and the bank's
                                            ' CURRENCY is kept for the SA currency rule; when not
                                            ' found, an SA row later gets "must be a bank
                                            ' account".
                                            oBankRecord.fields.item("ACCOUNT_REF").value = Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFNominalCode.Text) - 1))
                                            oTdataBank = oBankRecord.Find(False)
                                            If oTdataBank Then
                                                bCurrencyFound = True
                                                nominalCurencyCheck = oBankRecord.fields.item("CURRENCY").value
                                            End If
                                            'if control account or Vat 
                                            '=====================================================
                                            'Sales and Nominal Ledger control account not accepteable
                                            '=====================================================
                                            If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or
                                                oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And
                                                (oNominalRecord.controltype = 10 Or
                                                oNominalRecord.controltype = 7 Or
                                                oNominalRecord.controltype = 8) Then
                                                'do nothing stop no control accounts will change this later but 
                                                'not allowed by Sage


                                            Else
                                                ' Reached when the If above is False. In VB, And
                                                ' binds tighter than Or, so that condition matches
                                                ' ACCOUNT_TYPE 1 on its own, or ACCOUNT_TYPE 4
                                                ' together with controltype 10, 7 or 8, and those
                                                ' codes pass here with no error.
                                                If BaseLineNumberOK Then
                                                    ' For the listed types, ACCOUNT_TYPE 2 passes, and
                                                    ' JD or JC pass with any other type. An SA row whose
                                                    ' nominal has some other ACCOUNT_TYPE, such as 0,
                                                    ' gets the control-account error. Types outside the
                                                    ' list always get it.
                                                    If UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) = "SA" Or UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) = "SP" Or UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) = "PR" Or UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) = "PA" Or UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) = "JC" Or UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) = "JD" Then

                                                        If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 2 Then
                                                        Else

                                                            If UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) = "JD" Or UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)) = "JC" Then

                                                            Else
                                                                SubWriteError("Nominal Code cannot be a control account   ", TransactionLineNumber, ValidatingForm.TxtTFNominalCode.Text)

                                                            End If


                                                        End If
                                                    Else
                                                        SubWriteError("Nominal Code cannot be a control account   ", TransactionLineNumber, ValidatingForm.TxtTFNominalCode.Text)
                                                    End If
                                                End If
                                            End If
                                        Else
                                            SubWriteError("Nominal Code  does not exist in Sage 50   ", TransactionLineNumber, ValidatingForm.TxtTFNominalCode.Text)
                                        End If
                                    End If
                                End If


                            End If


                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking date"
                            Application.DoEvents()
                            ' The date must have a configured position and a value, be at most 10
                            ' characters long and pass IsValidDate. After that, ReturnValidDate
                            ' gives the normalised string used for the lock-down and range
                            ' comparisons.
                            If String.IsNullOrEmpty(ValidatingForm.TxtTFDate.Text) Then
                                SubWriteError("Must specify location of date in file  ", TransactionLineNumber, "")

                            Else
                                If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFDate.Text) - 1)) Then
                                    SubWriteError("Date not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFDate.Text)

                                Else
                                    If CurrentImportLineArray(CInt(ValidatingForm.TxtTFDate.Text) - 1).Length > 10 Then
                                        SubWriteError("Date cannot be larger than 10 characters  ", TransactionLineNumber, ValidatingForm.TxtTFDate.Text)

                                    Else
                                        If Not IsValidDate(CurrentImportLineArray(CInt(ValidatingForm.TxtTFDate.Text) - 1)) Then
                                            SubWriteError("Date field contains invalid date   ", TransactionLineNumber, ValidatingForm.TxtTFDate.Text)

                                        Else
                                            TransDate = ReturnValidDate(CurrentImportLineArray(CInt(ValidatingForm.TxtTFDate.Text) - 1))
                                            CurrentPeriod = ReturnValidDate(CurrentImportLineArray(CInt(ValidatingForm.TxtTFDate.Text) - 1))

                                            ' A date before lockDownDate is reported, and the
                                            ' form-level OutsideOfDate flag is set. The flag is
                                            ' never cleared in this method, so it stays set for
                                            ' the rest of the run once any row trips it.
                                            If LockDownInUse Then

                                                If CDate(TransDate) < lockDownDate Then
                                                    OutsideOfDate = True
                                                    SubWriteError("Date field is outside lock down date  ", TransactionLineNumber, ValidatingForm.TxtTFDate.Text)
                                                End If
                                            End If

                                            ' Dates are allowed up to 150 years either side of the
                                            ' day the validation runs. Each bound is checked on
                                            ' its own, so a date can only fail one of them.
                                            If CDate(ReturnValidDate(CurrentImportLineArray(CInt(ValidatingForm.TxtTFDate.Text) - 1))) > DateAdd(DateInterval.Year, 150, Date.Today) Then
                                                SubWriteError("Date field is outside of upper range for Sage  ", TransactionLineNumber, ValidatingForm.TxtTFDate.Text)
                                            End If

                                            If CDate(ReturnValidDate(CurrentImportLineArray(CInt(ValidatingForm.TxtTFDate.Text) - 1))) < DateAdd(DateInterval.Year, -150, Date.Today) Then
                                                SubWriteError("Date field is outside of lower range for Sage  ", TransactionLineNumber, ValidatingForm.TxtTFDate.Text)
                                            End If

                                        End If
                                    End If
                                End If
                            End If

                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking reference"
                            Application.DoEvents()

                            ' The reference column must be configured, but an empty value is
                            ' allowed and jumps past the length check. A value longer than 30
                            ' characters is reported.
                            If String.IsNullOrEmpty(ValidatingForm.TxtTFTransactionReference.Text) Then
                                SubWriteError("Must specify location of reference in file  ", TransactionLineNumber, "")

                            Else
                                If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionReference.Text) - 1)) Then
                                    GoTo SkipTransactionReferenceCheck
                                Else
                                    If CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionReference.Text) - 1).Length > 30 Then
                                        SubWriteError("Reference cannot be larger than 30 characters  ", TransactionLineNumber, ValidatingForm.TxtTFTransactionReference.Text)

                                    Else

                                        TransReference = CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionReference.Text) - 1)

                                    End If
                                End If
                            End If
SkipTransactionReferenceCheck:
                            ' Department and line date are cleared per row so that values from the
                            ' previous row do not carry over.
                            CurrentDepartment = ""


                            CurrentLineDate = ""
                            ' The details column is optional: with no configured position, or an
                            ' empty value, the check is skipped; otherwise the text may be at most
                            ' 60 characters.
                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking details"
                            Application.DoEvents()


                            'validation of structure items completed now just checking if one of the cust trans lines has to be spcific account ref etc.
                            If String.IsNullOrEmpty(ValidatingForm.TxtTFDetails.Text) Then

                            Else
                                If CurrentImportLineArray(CInt(ValidatingForm.TxtTFDetails.Text) - 1).Length = 0 Then
                                    GoTo skipCheckOnDetailsLength
                                End If
                                If CurrentImportLineArray(CInt(ValidatingForm.TxtTFDetails.Text) - 1).Length > 60 Then
                                    SubWriteError("Details cannot be larger than 60 characters  ", TransactionLineNumber, ValidatingForm.TxtTFDetails.Text)

                                End If
                            End If
skipCheckOnDetailsLength:


                            ' Cleared per row before the net check so that the "both zero" test
                            ' below only reflects this row's net amount.
                            NetAmountIsZero = False

                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking values"
                            Application.DoEvents()

                            ' The net amount must have a configured position and a value, and it
                            ' must pass IsNumeric before any conversion. That order keeps CDbl
                            ' from being called on text such as "abc".
                            If String.IsNullOrEmpty(ValidatingForm.TxtTFNetAmount.Text) Then
                                SubWriteError("Must specify location of Net amount  in file  ", TransactionLineNumber, "")

                            Else
                                If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFNetAmount.Text) - 1)) Then
                                    SubWriteError("Net amount not supplied  ", TransactionLineNumber, ValidatingForm.TxtTFNetAmount.Text)
                                Else
                                    ' The value must be between 0 and 99999999.99 inclusive. For
                                    ' example, "-5" and "100000000" are both rejected, while "0"
                                    ' passes and only marks the net amount as zero.
                                    If Not IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFNetAmount.Text) - 1)) Then
                                        SubWriteError("Net amount must be numeric  ", TransactionLineNumber, ValidatingForm.TxtTFNetAmount.Text)
                                    Else
                                        ' check is negative


                                        If CDbl(CurrentImportLineArray(CInt(Trim(ValidatingForm.TxtTFNetAmount.Text)) - 1)) < 0 Or CDbl(CurrentImportLineArray(CInt(Trim(ValidatingForm.TxtTFNetAmount.Text)) - 1)) > 99999999.99 Then
                                            SubWriteError("Net amount cannot be negative or greater than 9999,9999.99  ", TransactionLineNumber, ValidatingForm.TxtTFNetAmount.Text)
                                        Else

                                            If CDbl(CurrentImportLineArray(CInt(Trim(ValidatingForm.TxtTFNetAmount.Text)) - 1)) = 0 Then

                                                NetAmountIsZero = True

                                            Else

                                                ' A non-zero net is added both to this row's
                                                ' TransactionTotal and, for SA rows, to the
                                                ' form-level decTotalNetSA. For example, two SA rows
                                                ' of "125.50" and "74.50" leave decTotalNetSA at
                                                ' 200.
                                                TransactionTotal = TransactionTotal + CDec(CurrentImportLineArray(CInt(ValidatingForm.TxtTFNetAmount.Text) - 1))

                                                If BaseLineNumberOK Then

                                                    Select Case UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1))
                                                        Case "SA"
                                                            decTotalNetSA = decTotalNetSA + CDec(CurrentImportLineArray(CInt(ValidatingForm.TxtTFNetAmount.Text) - 1))

                                                    End Select

                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            ' This tax-code check is not gated on BaseLineNumberOK, so it runs on
                            ' the raw type field for every row with enough columns. If an empty
                            ' type position makes CInt throw, the outer Catch stops the
                            ' validation.
                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking tax codes"
                            Application.DoEvents()

                            '===========================================================
                            'tax codes
                            Select Case Mid(UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1)), 1, 1)
                                Case "J"
                                    If String.IsNullOrEmpty(ValidatingForm.TxtTFTaxCode.Text) Then

                                    Else
                                        ' J types may leave the tax code blank or give exactly
                                        ' "T9"; the comparison is case-sensitive, so "t9" is
                                        ' reported.
                                        If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1)) Then
                                        Else

                                            If CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1) = "T9" Then

                                            Else
                                                SubWriteError("No Tax Code or T9 Should Be Specified For JD or JC Transactions ", TransactionLineNumber, ValidatingForm.TxtTFTaxCode.Text)
                                            End If
                                        End If
                                    End If
                                Case Else

                                    ' Every other type needs a tax code position and a non-blank
                                    ' value once trimmed.
                                    If String.IsNullOrEmpty(ValidatingForm.TxtTFTaxCode.Text) Then
                                        SubWriteError("Must specify location of tax code  in file   ", TransactionLineNumber, "")

                                    Else
                                        If String.IsNullOrEmpty(Trim(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1))) Then
                                            SubWriteError("Tax Code Ref not supplied   ", TransactionLineNumber, ValidatingForm.TxtTFTaxCode.Text)

                                        Else
                                            ' Any other type needs a tax code that starts with T
                                            ' or t and has a number from 0 to 99 after it. Length is
                                            ' measured on the untrimmed field.
                                            If CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1).Length > 4 Then
                                                SubWriteError("Tax Code cannot be larger than 4 characters   ", TransactionLineNumber, ValidatingForm.TxtTFTaxCode.Text)

                                            Else
                                                'check if t or T
                                                If Mid(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1), 1, 1).ToUpper <> "T" Then
                                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", TransactionLineNumber, ValidatingForm.TxtTFTaxCode.Text)

                                                Else

                                                    'must be numeric after the T
                                                    If Not IsNumeric(Mid(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1), 2, 3)) OrElse CDbl(Mid(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1), 2, 3)) < 0 OrElse CDbl(Mid(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1), 2, 3)) > 99 Then
                                                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", TransactionLineNumber, ValidatingForm.TxtTFTaxCode.Text)
                                                    Else
                                                        ' Mid takes up to three characters after the leading
                                                        ' T. For example, "T1" yields "1" and "T20" yields
                                                        ' "20", which are accepted and kept in TaxCode.
                                                        ' "T100" fails the greater-than-99 test, and "TX"
                                                        ' fails IsNumeric.
                                                        TaxCode = Mid(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxCode.Text) - 1), 2, 3)

                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If
                            End Select


                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking department"
                            Application.DoEvents()
                            ' The department is optional: an unconfigured position or empty value
                            ' jumps past the checks, otherwise it must be numeric and at most 3
                            ' characters.
                            If String.IsNullOrEmpty(ValidatingForm.TxtTFDepartment.Text) Then
                                GoTo nodepartmentfield
                            Else
                                If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFDepartment.Text) - 1)) Then
                                    GoTo nodepartmentfield
                                Else
                                    If CurrentImportLineArray(CInt(ValidatingForm.TxtTFDepartment.Text) - 1).Length > 3 Then
                                        SubWriteError("Department cannot be more than 3 characters   ", TransactionLineNumber, ValidatingForm.TxtTFDepartment.Text)
                                    Else
                                        If Not IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFDepartment.Text) - 1)) Then
                                            SubWriteError("Department must be numeric   ", TransactionLineNumber, ValidatingForm.TxtTFDepartment.Text)
                                        End If
                                    End If
                                End If
                            End If
nodepartmentfield:

                            ' Cleared per row. It becomes True only when a tax amount column is
                            ' configured and the row gives a numeric value of exactly zero.
                            TaxAmountIsZero = False

                            ' The tax amount is optional. When present, it must be at most 12
                            ' characters, numeric and not negative. IsNumeric is tested before
                            ' CDec so that conversion only sees numeric text.
                            If String.IsNullOrEmpty(ValidatingForm.TxtTFTaxAmount.Text) Then
                                GoTo notaxamountfield
                            Else

                                If String.IsNullOrEmpty(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxAmount.Text) - 1)) Then
                                    GoTo notaxamountfield
                                Else
                                    If CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxAmount.Text) - 1).Length > 12 Then
                                        SubWriteError("Tax amount cannot be more than 12 characters   ", TransactionLineNumber, ValidatingForm.TxtTFTaxAmount.Text)
                                    Else
                                        If Not IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxAmount.Text) - 1)) Then
                                            SubWriteError("Tax Amount must be numeric   ", TransactionLineNumber, ValidatingForm.TxtTFTaxAmount.Text)
                                        Else

                                            If CDec(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxAmount.Text) - 1)) < 0 Then
                                                SubWriteError("Tax Amount cannot be negative  ", TransactionLineNumber, ValidatingForm.TxtTFTaxAmount.Text)

                                            Else

                                                If CDec(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxAmount.Text) - 1)) = 0 Then
                                                    TaxAmountIsZero = True
                                                Else

                                                    ' A non-zero tax amount is added to TransactionTotal
                                                    ' for every row. The scheme rule for SA rows applies
                                                    ' only inside the BaseLineNumberOK block below.
                                                    TransactionTotal = TransactionTotal + CDec(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxAmount.Text) - 1))


                                                    If BaseLineNumberOK Then

                                                        'only do for selected transactions and traders on that ledger  

                                                        Select Case UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1))
                                                            ' Reached only with a non-zero tax amount. Under the
                                                            ' Standard or FlatRateInvoiceBased schemes, the test
                                                            ' on the next line therefore always reports an error
                                                            ' for SA rows; other schemes go through the numeric
                                                            ' recheck instead.
                                                            Case "SA"
                                                                'add validation for sales transaction where tax amount should be greater than zero for standard
                                                                If VATCASHFLAG.ToString = "Standard" Or VATCASHFLAG.ToString = "FlatRateInvoiceBased" Then
                                                                    If Not CDec(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxAmount.Text) - 1)) = 0 Then
                                                                        SubWriteError("Tax amount cannot be provided for this transaction type   ", TransactionLineNumber, ValidatingForm.TxtTFTaxAmount.Text)

                                                                    End If
                                                                Else

                                                                    'check if valid



                                                                    If Not IsNumeric(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTaxAmount.Text) - 1)) Then
                                                                        SubWriteError("Tax amount must be provided for this transaction type   ", TransactionLineNumber, ValidatingForm.TxtTFTaxAmount.Text)
                                                                    End If

                                                                End If

                                                        End Select

                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
notaxamountfield:

                            ' Both flags are set only when both values are given as zero. A row
                            ' with net "0" and a tax amount of "0.00" is reported. A row with net
                            ' "0" and no tax amount column passes, because TaxAmountIsZero stays
                            ' False.
                            If TaxAmountIsZero = True And NetAmountIsZero = True Then
                                SubWriteError("Net and VAT amount cannot both be zero  ", TransactionLineNumber, "")

                            End If

                            Application.DoEvents()


                            customertransactionnewline = False
                            '==========================================================
                            ' ACCOUNT TYPE MOVED OUTSIDE OF THE FIRST LOOP FOR EACH 
                            ' LINE
                            '==========================================================

                            LblSummary.Text = "Summary : Validating Record " & Str(TransactionLineNumber) & " Checking nominal account type"
                            Application.DoEvents()

                            ' These account-type rules run only for rows whose type passed, and
                            ' only once the nominal code has been found. They combine the bank
                            ' lookups made above: bCurrencyFound for the nominal code and
                            ' BankCodeFound for the account reference.
                            If BaseLineNumberOK = True Then


                                If bNominalCodeFound Then
                                    'nominal needs to be the correct ledger code for the transaction type
                                    'and be valid
                                    'Check currency is same for all account codes 

                                    If bCurrencyFound Then
                                        'are we in the same currency


                                        Select Case UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1))
                                            Case "PA"
                                                If nominalCurencyCheck = NominalCurrency Then

                                                Else
                                                    SubWriteError("Bank Account must be same currency as supplier ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)

                                                End If
                                            Case "PR"
                                                If nominalCurencyCheck = NominalCurrency Then

                                                Else
                                                    SubWriteError("Bank Account must be same currency as customer ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)

                                                End If
                                            ' For SA, the nominal code is a bank account, and its
                                            ' currency must equal the customer's CURRENCY taken
                                            ' from the sales record lookup.
                                            Case "SA"
                                                If nominalCurencyCheck = NominalCurrency Then

                                                Else
                                                    SubWriteError("Bank Account must be same currency as customer ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)

                                                End If
                                            Case "SP"
                                                If nominalCurencyCheck = NominalCurrency Then

                                                Else
                                                    SubWriteError("Bank Account must be same currency as customer ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)

                                                End If
                                            Case "JD", "JC"

                                            Case Else
                                                SubWriteError("Nominal code cannot be bank account for this transaction type ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)


                                        End Select


                                    End If
                                    ' When the nominal code is not a bank account, the receipt and
                                    ' payment types PA, PR, SA and SP are rejected; other types
                                    ' pass this rule.
                                    If bCurrencyFound = False Then

                                        Select Case UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1))
                                            Case "PA"

                                                SubWriteError("Nominal code must be a bank account for this transaction type ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)

                                            Case "PR"

                                                SubWriteError("Nominal code must be a bank account for this transaction type ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)

                                            Case "SA"

                                                SubWriteError("Nominal code must be a bank account for this transaction type ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)

                                            Case "SP"

                                                SubWriteError("Nominal code must be a bank account for this transaction type ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)


                                            Case Else


                                        End Select
                                        'nominal code must be bank account

                                    End If
                                    ' An account reference found as a bank record is accepted only
                                    ' for the bank, cash, journal and V types listed. SA falls to
                                    ' Case Else and is reported.
                                    If BankCodeFound Then

                                        Select Case UCase(CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1))
                                            Case "BP", "BR", "VP", "VR", "CP", "CR", "JD", "JC"


                                            Case Else
                                                SubWriteError("Account Ref cannot be bank account for this transaction type ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)

                                        End Select

                                    End If


                                    ' The reverse rule: for BP, BR, VP and VR, the account
                                    ' reference must have been found as a bank record.
                                    If BankCodeFound = False Then
                                        Select Case CurrentImportLineArray(CInt(ValidatingForm.TxtTFTransactionType.Text) - 1).ToUpper
                                            Case "BP", "BR", "VP", "VR"

                                                SubWriteError("Account must be a bank account for this transaction type ", TransactionLineNumber, ValidatingForm.TxtTFTransactionType.Text)
                                            Case Else


                                        End Select
                                    End If
                                End If
                            End If


                            ' The bar is refreshed and pumped before the value is set;
                            ' TransactionLineNumber never exceeds the maximum set from the full
                            ' line count.
                            PrgBar.Refresh()
                            Application.DoEvents()
                            PrgBar.Value = TransactionLineNumber

                        Else
                            ' Rows with too few fields skip every field check and get this single
                            ' error instead. They still count toward TransactionLineNumber.
                            SubWriteError("The number of columns in the file are less than the maximum column specified on the structure", TransactionLineNumber, "")
                        End If
                    Else
                        ' Heading lines are consumed whole with ReadLine, so they are never split
                        ' into fields or validated.
                        MyReader.ReadLine()
                    End If
                    ' Incremented for heading and data rows alike; that is why the heading test
                    ' compares against the total number of lines consumed.
                    Counter = Counter + 1

                Loop
            End Using

            ' The journal totals were zeroed at the start of the method. Any difference is
            ' reported once, against the last data row number.
            If decJCTotal <> decJDTotal Then
                SubWriteError("Journal debits and Journal Credits values must balance ", TransactionLineNumber, "")


            End If


            ' The counting reader was already closed after the first pass; this Close sits in its
            ' own Try so any exception it raises is swallowed.
            Try
                ImportFile.Close()

            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' Any exception raised while parsing or checking a row lands here. Its message is
            ' written as a single error, and the rows after it are not validated.
            SubWriteError(ex.Message, "", "")

        End Try

        ' Another Close on the counting reader, again inside an empty Catch, so reaching this
        ' point never throws from it.
        Try
            ImportFile.Close()
        Catch ex As Exception

        End Try

        ' The bar is hidden only on the normal path; the jumps to ExitSub for an unopenable file
        ' or a non-batch object failure bypass this line.
        PrgBar.Visible = False

' Reached after normal completion, after a failure to open the file, and after a non-batch failure
' to create the Sage objects.
ExitSub:

        ' The frmBelvelia instance was only needed for its column positions, so it is closed once
        ' validation ends.
        ValidatingForm.Close()
        '==========================================================
        'Clear Transaction objects
        '==========================================================
        oCostCode = Nothing
        ' The Sage object references are cleared, so another routine must recreate them from oWS
        ' before using them again; some appear twice in this list, which only reassigns Nothing.
        oPurchaseRecord = Nothing
        oSalesRecord = Nothing
        oProject = Nothing


        oNominalRecord = Nothing
        oDepartment = Nothing

        oSplitData = Nothing
        oTransactionPost = Nothing
        oBankRecord = Nothing
        oHeaderData = Nothing

        oNominalRecord = Nothing
        oSalesRecord = Nothing
        oCountryCodeRecord = Nothing
        oCurrencyCodeData = Nothing
        oSetupData = Nothing

        ' Only the reference is dropped here; the reader itself was closed in the steps above.
        ImportFile = Nothing

    End Sub

End Class
