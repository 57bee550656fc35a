' Checks each data row of a comma-separated transaction file against a column layout read from a
' frmTransactionStructure instance and against account, nominal, bank, project and cost-code
' records reached through workspace data objects. Problems are reported through SubWriteError;
' nothing here writes transactions. Control runs in a fixed order: read setup values once, count
' the file's lines for the progress bar, then parse it again and validate each data row field by
' field, and finally check that journal debits equal journal credits. The transaction-type check
' runs first and sets the flag that decides whether account lookups, per-type totals and
' type-specific rules run for that row. The per-type net and VAT totals and the journal totals are
' form-level fields reset at the start, and the data-object fields are created at the start and
' released at the end.
Imports System.Data.OleDb
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices.Marshal
Imports TalteVioEncryptions
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Threading

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form


#Region "validate transaction file"
    ''' <summary>
    ''' The sub returns nothing. Its results are the SubWriteError calls it makes, the form-level
    ''' totals it fills, and the OutsideOfDate flag it may set. Validation never stops at the first
    ''' error, so one row can produce several messages. Only an exception caught by the outer
    ''' handler near the end ends the scan early.
    ''' </summary>
    Sub fValidateTransactionFile()


        ' Counts data rows only; heading rows skipped by the parser loop are not counted. Every
        ' per-row error passes this value as its record number. After the loop it holds the total
        ' number of data rows, which the journal-balance message reuses.
        Dim NumberOfRecords As Integer
        ' Built from two setup flags added together. The SA, SP, PA and PR tax rules later compare
        ' its enum name with "Standard" and "FlatRateInvoiceBased", so the enum's member names,
        ' not its numbers, decide which rule applies.
        Dim VatScheme As eVatSchemes
        Dim TempFound As Boolean = False
        Dim TempCount As Long = 0
        Dim Screenref As String = ""
        Dim ScanResult As Integer
        ' The initial 401-slot array is replaced by each ReadFields call with an array exactly as
        ' long as the parsed row. From then on its Length is the row's field count, and any mapped
        ' column past the last field would raise an index error.
        Dim strArray(400) As String
        Dim theString As String
        Dim HostSRFile As StreamReader
        ' Despite its name, this records whether the row's transaction type passed the type check.
        ' Account lookups, per-type totals, exchange-rate rules, type-specific tax rules, bank
        ' comparisons and duplicate searches all run only while it is True.
        Dim IsPositiveValue As Boolean
        Dim ErrorBatchDetailsChecked As Boolean
        Dim IsBankAccountNominal As Boolean
        Dim strVATCode As String = ""
        Dim IsBankAccount As Boolean = False
        Dim IsBankAccountBankAccNo As Boolean = False
        ' BankCurrency, NominalCurrency and BaseCurrency are declared once for the whole file, not
        ' per row. The first two change only when a lookup succeeds, and BaseCurrency comes from
        ' the setup record.
        Dim BankCurrency As Integer = 0
        Dim NominalCurrency As Integer = 0
        Dim BaseCurrency As Integer = 0
        Dim DateIsValid As Boolean = False
        Dim ErrorBatchHeaderChecked As Boolean
        Dim IsBankAccountBank As Boolean

        Dim BFForm As New frmTransactionStructure
        ' Becomes True only after the row's project reference loads, so the cost-code rules
        ' further down treat a missing, over-long or unknown project as "no project".
        Dim IsProjectErrorSet As Boolean = False
        ' Marks that the row's account was resolved. For J types it is set unconditionally. The
        ' exchange-rate rules and the duplicate search run only when it is True.
        Dim ImportToBankRecord As Boolean = False
        ' IsZeroValue and IsZeroVATAmount are set only when the amount column explicitly holds
        ' zero. An unmapped or blank amount leaves them False, so the "both zero" error needs two
        ' explicit zeros.
        Dim IsZeroValue As Boolean = False
        Dim IsZeroVATAmount As Boolean = False
        ' Physical line count of the file, heading lines included, used as the progress bar's
        ' maximum.
        Dim TotalRecords As Long = 0
        Dim InvoiceBatchRef As String = ""
        Dim ValidDate As String = ""
        Dim InvoiceDate As String = ""
        ' Holds the current row's net amount plus its tax amount. It is cleared at the start of
        ' each row's checks.
        Dim decFileTotal As Decimal = 0
        Dim FoundDuplicate As Boolean = False

        ' The per-type net totals are form fields so that code outside this sub can read them
        ' after validation. Clearing them here keeps a second run from adding to the first run's
        ' figures.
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


        ' VAT totals are cleared for the same reason. Only BP, BR, CP, CR, VP, VR, JC, JD, SC, SI,
        ' PC and PI ever add to them below.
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

        ' Running totals of journal credits and debits, each covering net plus tax. They are
        ' compared once after every row is read.
        decJDTotal = 0
        decJCTotal = 0

        ' These three hold per-row values. BankBatchDate and strBatchReference are the date and
        ' reference the duplicate search matches against the account's existing headers.
        Dim TransactionNumber As String
        Dim BankBatchDate As String
        Dim strBatchReference As String

        For iCount As Integer = 0 To 399
            strArray(iCount) = ""
        Next iCount

        TransactionNumber = ""
        BankBatchDate = ""
        strBatchReference = ""
        ErrorBatchDetailsChecked = False
        ErrorBatchHeaderChecked = False


        ' Object creation and setup reads share one Try. A failure at any step, including opening
        ' the setup record, lands in the same handler.
        Try


            ' Each object comes from the workspace oWS and is held in a form-level field. Only one
            ' instance of each kind exists, so every Find below repositions that shared instance,
            ' and the last Find decides which record later field reads see.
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
            ' Opens the setup data and reads its first record, the one the fields below come from.
            ' The object is closed and released straight away because only these values are
            ' needed.
            oSetupData.open(0)
            oSetupData.Read(1)

            ' Each flag is converted with CSByte and the two are added. The sum is stored as an
            ' eVatSchemes value, so the enum's layout must match every combination of the two
            ' flags.
            VatScheme = CSByte(oSetupData.Fields.Item("VAT_CASH_FLAG").Value) + CSByte(oSetupData.Fields.Item("VAT_SCHEME_FLAG").Value)
            BaseCurrency = oSetupData("BASE_CURRENCY").value

            ' Closed-ledger values are read only when bLockDownVersion is set. LockDownInUse and
            ' lockDownDate are form-level fields that each row's date check consults.
            If bLockDownVersion = True Then
                LockDownInUse = oSetupData.Fields.Item("CLOSED_LEDGER_DATE_CONTROL_ENABLED").Value

                If LockDownInUse = True Then
                    lockDownDate = oSetupData.Fields.Item("CLOSED_LEDGER_CHECK_DATE").Value
                End If
            End If

            oSetupData.close()
            oSetupData = Nothing


            ' Created here so the field is valid, but the duplicate search replaces it with the
            ' linked header list of whichever account it is checking.
            oHeaderData = oWS.CreateObject("HeaderData")



        Catch excep As System.Exception

            ' In batch mode the failure is recorded twice: once through SubWriteImportError and
            ' once as a CSV file under a "Logon Failures" folder inside the failed-files path.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim strExceptionFilename As String = ""
                Dim FInputString As String = ""

                ' The timestamp parts are appended in turn with no zero padding and no separators.
                strExceptionFilename = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                Dim LogFile2 As New StreamWriter(strExceptionFilename)

                FInputString = "Unable to connect to Sage 50"

                LogFile2.WriteLine(FInputString)
                ' The second line records the workspace's last error text from oSDO alongside the
                ' fixed message.
                LogFile2.WriteLine(oSDO.LastError.text)

                LogFile2.Close()
                LogFile2.Dispose()
                LogFile2 = Nothing

                ' Returns before the file is opened, so neither validation nor the cleanup at
                ' BFLines1 runs in batch mode.
                Exit Sub

            Else
                ' Outside batch mode the failure is reported and the sub carries on to open and
                ' read the file.
                SubWriteError("Cannot set data objects - connection to Sage failed", NumberOfRecords, "")

            End If

        End Try

        Try
            ' This reader is used only to count lines, with the system default ANSI encoding. The
            ' fields are parsed later by a separate TextFieldParser.
            HostSRFile = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)


        Catch excep As System.Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            ' Jumps past counting, parsing, the journal check and progress-bar handling straight
            ' to releasing objects.
            GoTo BFLines1
        End Try


        'Determine length of file
        Try

            ' Counts physical lines, heading lines included. A quoted field that spans lines
            ' counts once per line here but once in the parser, so the progress value below never
            ' exceeds this maximum.
            While Not HostSRFile.EndOfStream
                TotalRecords += 1
                theString = HostSRFile.ReadLine()

            End While

            ' An exception while counting is swallowed, leaving TotalRecords at the number of
            ' lines read so far.
            HostSRFile.Close()

        Catch excep As System.Exception
        End Try


        ' An empty file is reported but not abandoned. The parse loop then reads nothing, both
        ' journal totals stay zero, and no balance error follows.
        If TotalRecords = 0 Then
            SubWriteError("File is empty ", "", "")
        End If
        ' The maximum is the physical line count. PrgBar.Value is later set to the data-row count,
        ' which is smaller whenever heading lines exist.
        PrgBar.Maximum = TotalRecords
        PrgBar.Visible = True


        Try

            ' The parser opens the file anew. Using disposes it whether the loop finishes or
            ' throws into the outer handler.
            Using MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(TxtFileToImport.Text)


                ' Fields are split on commas, quoted fields may contain commas, and fields are
                ' trimmed. The length checks below therefore see trimmed values.
                MyReader.SetDelimiters(",")
                MyReader.HasFieldsEnclosedInQuotes = True
                MyReader.TrimWhiteSpace = True
                Dim intMaxCount As Integer

                ' Number of leading lines to skip. A blank or non-numeric box throws an
                ' InvalidCastException, which the outer handler reports, and then no row is
                ' validated.
                intMaxCount = CType(BFForm.TxtNoOfHeadingLines.Text, Integer)

                Dim cntLoopTer As Integer

                ' Counts every record the loop consumes, heading or data, and is compared with
                ' intMaxCount. With intMaxCount 2, records 0 and 1 are skipped and the third line
                ' becomes data row 1.
                cntLoopTer = 0

                Do While Not MyReader.EndOfData

                    If cntLoopTer >= intMaxCount Then

                        ' Reading happens only past the heading lines. Heading lines are consumed
                        ' by ReadLine in the Else branch so they are never split into fields.
                        strArray = MyReader.ReadFields()

                        Dim strFIeldcount As Integer
                        strFIeldcount = strArray.Length - 1
                        ' Strips every double quote left after the parser has unquoted the field.
                        ' A file field written as "a ""b""" parses to a "b" and ends up as a b.
                        For strFields As Integer = 0 To strFIeldcount Step 1
                            strArray(strFields) = strArray(strFields).Replace("""", String.Empty)

                        Next

                        NumberOfRecords += 1
                        LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords)
                        ' DoEvents lets the label repaint and keeps the window responsive during
                        ' long files. It also lets other UI events run between rows.
                        Application.DoEvents()

                        LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking number of fields"
                        Application.DoEvents()

                        'Check if number of columns in file is gt what the structure expects

                        If strArray.Length > ReturnExpectedNumberOfColumnsTranStructure() Or strArray.Length = ReturnExpectedNumberOfColumnsTranStructure() Then
                            ' Starts True for each row. Any rejection by the type check below
                            ' clears it.
                            IsPositiveValue = True


                            decFileTotal = 0

                            'Next check transaction type

                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking transaction type"
                            Application.DoEvents()

                            ' Each TxtTF box holds a 1-based column number, and "- 1" turns it
                            ' into an array index, so a box reading 3 selects strArray(2). A blank
                            ' box means the file has no such column, which is an error for
                            ' required fields and a silent skip for optional ones.
                            If String.IsNullOrEmpty(BFForm.TxtTFTransactionType.Text) = True Then
                                SubWriteError("Must specify location of transaction type  in file  ", NumberOfRecords, "")
                                IsPositiveValue = False


                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = True Then
                                SubWriteError("Transaction type not supplied  ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                IsPositiveValue = False

                            ElseIf Len(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) > 3 Then
                                SubWriteError("Transaction Type cannot be larger than 3 characters  ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                IsPositiveValue = False

                            Else

                                ' UCase makes the match case-insensitive. SI, SC, SA, SP, PI, PC,
                                ' PA, PR, BP, BR, CP, CR, VP, VR, JC and JD are accepted. Every
                                ' other code, listed or not, clears IsPositiveValue and is
                                ' reported.
                                Select Case UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1))
                                    Case "SI"

                                    Case "SC"

                                    Case "SA"

                                    Case "SR"     'Sales return transactions are derived from SC

                                        SubWriteError("Transaction Type SR  cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False

                                    Case "SP"

                                    Case "SD"

                                        SubWriteError("Transaction Type SD cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False

                                    Case "PI"

                                    Case "PC"

                                    Case "PA"

                                    Case "PP"

                                        SubWriteError("Transaction Type PP  cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False
                                    Case "PR"

                                    Case "PD"

                                        SubWriteError("Transaction Type PD cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False
                                    ' Visual Basic Case arms never fall through. BP through JD are
                                    ' each accepted with no action, and none of them runs the CC
                                    ' arm below.
                                    Case "BP"
                                    Case "BR"
                                    Case "CP"
                                    Case "CR"
                                    Case "VP"
                                    Case "VR"
                                    Case "JC"
                                    Case "JD"
                                    Case "CC"
                                        SubWriteError("Transaction Type CC cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False
                                    Case "CD"
                                        SubWriteError("Transaction Type CD cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False
                                    Case "PAI"
                                        SubWriteError("Transaction Type PAI cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False
                                    Case "PAO"
                                        SubWriteError("Transaction Type PAO cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False
                                    Case "CO"
                                        SubWriteError("Transaction Type CO cannot be imported   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        IsPositiveValue = False
                                    ' Any code not listed above, such as a typo, is rejected here.
                                    Case Else

                                        IsPositiveValue = False
                                        SubWriteError("Transaction Type is invalid   ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                End Select
                            End If

                            'Scanning for account the same method as used in the posting code

                            IsBankAccountBankAccNo = False
                            ' The lookup flags are cleared per row so one row's bank findings
                            ' cannot leak into the next. BankCurrency and NominalCurrency are not
                            ' cleared.
                            IsBankAccountNominal = False
                            IsBankAccount = False
                            ImportToBankRecord = False


                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking account"
                            Application.DoEvents()

                            ' Lookups run only for accepted types and are chosen by the type's
                            ' first letter: P for PI, PC, PA and PR; S for SI, SC, SA and SP; B
                            ' for BP and BR; C for CP and CR; V for VP and VR; J for JC and JD.
                            If IsPositiveValue = True Then

                                'Check if first letter in type field Is "P"
                                Select Case Mid(UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)), 1, 1)

                                    Case "P" 'Perform Search on Purchase Ledger record

                                        ' Supplier references must be mapped, present, and at most
                                        ' eight characters after trimming, before any lookup is
                                        ' tried.
                                        If String.IsNullOrEmpty(BFForm.TxtTFAccountREf.Text) = True Then
                                            SubWriteError("Must specify location of  supplier account ref in file   ", NumberOfRecords, "")
                                        ElseIf strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1).Length = 0 Then
                                            SubWriteError("Supplier Account Ref not supplied  ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)
                                        ElseIf Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)).Length > 8 Then
                                            SubWriteError("Supplier Account Ref cannot be larger than 8 characters   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)
                                        Else


                                            ' Find locates the supplier whose ACCOUNT_REF was just
                                            ' set. On success the row counts as resolved and
                                            ' BankCurrency takes the supplier's currency for the
                                            ' exchange-rate and bank-currency rules.
                                            oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1))

                                            If oPurchaseRecord.Find(False) Then

                                                ImportToBankRecord = True

                                                BankCurrency = oPurchaseRecord.fields.item("CURRENCY").value


                                            Else
                                                ' An unknown supplier leaves ImportToBankRecord
                                                ' False, which later skips the exchange-rate rules
                                                ' and the duplicate search for this row.
                                                SubWriteError("Supplier Account Ref does not exist in Sage 50   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)
                                                ImportToBankRecord = False


                                            End If


                                        End If

                                    Case "S" 'Perform Search on Sales Ledger record


                                        ' Screenref is cleared here so that it stays empty when no
                                        ' record matches.
                                        Screenref = ""

                                        ' The flag chooses between two ways of finding the
                                        ' customer: a direct lookup by ACCOUNT_REF, or a search
                                        ' that matches the file value against a customer field
                                        ' chosen in ComboBoxAccountRefMapsTo.
                                        If bHexaFeatureActivated = False Then

                                            ' Direct mode applies the same presence and
                                            ' eight-character rules as supplier references.
                                            If String.IsNullOrEmpty(BFForm.TxtTFAccountREf.Text) = True Then

                                                SubWriteError("Must specify location of customer account ref in file   ", NumberOfRecords, "")

                                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) Then

                                                SubWriteError("Customer Account Ref not supplied  ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                            ElseIf Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)).Length > 8 Then

                                                SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                            Else

                                                oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1))


                                                If oSalesRecord.Find(False) Then


                                                    ' Keeps the resolved account reference. The
                                                    ' duplicate search for S types re-finds the customer
                                                    ' with it rather than with the raw file value.
                                                    Screenref = (oSalesRecord.Fields.Item("ACCOUNT_REF").VAlue)


                                                    ImportToBankRecord = True
                                                    BankCurrency = oSalesRecord.fields.item("CURRENCY").value


                                                Else
                                                    SubWriteError("Customer Account Ref does not exist in Sage 50   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                                    ImportToBankRecord = False


                                                End If

                                            End If

                                        Else

                                            ' Mapping mode has no eight-character limit, because
                                            ' the file value is compared with another customer
                                            ' field rather than used as the account reference. A
                                            ' mapping choice must be set.
                                            If String.IsNullOrEmpty(BFForm.TxtTFAccountREf.Text) = True Then

                                                SubWriteError("Must specify location of customer account ref in file   ", NumberOfRecords, "")

                                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) = True Then

                                                SubWriteError("Customer Account Ref not supplied  ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                            ElseIf String.IsNullOrEmpty(BFForm.ComboBoxAccountRefMapsTo.Text) = True Then


                                                SubWriteError("Must specify field to map to   ", NumberOfRecords, "")

                                            Else

                                                ' The match flag and match count restart for each
                                                ' row so matches from a previous row are not
                                                ' counted.
                                                TempFound = False
                                                TempCount = 0


                                                ' With an empty sales ledger none of the messages
                                                ' inside this block are written, and
                                                ' ImportToBankRecord stays False for the row.
                                                If oSalesRecord.Count > 0 Then
                                                    Call oSalesRecord.MoveFirst

                                                    ' The scan visits every record so that TempCount
                                                    ' counts all matches. Screenref keeps the
                                                    ' ACCOUNT_REF of the last matching record.
                                                    Do

                                                        ' The combo box text picks which customer field is
                                                        ' compared with the trimmed file value, and every
                                                        ' record is compared in turn.
                                                        Select Case BFForm.ComboBoxAccountRefMapsTo.Text

                                                            Case "Analysis1"

                                                                If oSalesRecord.fields.item("Analysis_1").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) Then
                                                                    TempFound = True
                                                                    Screenref = (oSalesRecord.Fields.Item("ACCOUNT_REF").VAlue)
                                                                    TempCount += 1
                                                                End If


                                                            Case "Analysis2"

                                                                If oSalesRecord.fields.item("Analysis_2").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) Then
                                                                    TempFound = True
                                                                    TempCount += 1
                                                                    Screenref = (oSalesRecord.Fields.Item("ACCOUNT_REF").VAlue)
                                                                End If

                                                            Case "Analysis3"

                                                                If oSalesRecord.fields.item("Analysis_3").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) Then
                                                                    TempFound = True
                                                                    TempCount += 1
                                                                    Screenref = (oSalesRecord.Fields.Item("ACCOUNT_REF").VAlue)
                                                                End If

                                                            Case "Website"

                                                                If oSalesRecord.fields.item("WWW").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) Then
                                                                    TempFound = True
                                                                    Screenref = (oSalesRecord.Fields.Item("ACCOUNT_REF").VAlue)
                                                                    TempCount += 1
                                                                End If

                                                            ' An unsupported mapping choice is reported on the
                                                            ' first record and the scan stops. TempFound is
                                                            ' still False, so the "not found" message below is
                                                            ' also written, giving two errors for the row.
                                                            Case Else
                                                                SubWriteError("Must map to analysis fields 1-3 or website  ", NumberOfRecords, "")
                                                                Exit Do

                                                        End Select


                                                    Loop While oSalesRecord.MoveNext

                                                    ' Example: the file value matches Analysis_1 on two
                                                    ' customers. TempCount becomes 2 and Screenref holds
                                                    ' the second match's reference; that customer is
                                                    ' used for currency, and the "more than one" error
                                                    ' below is added.
                                                    If TempFound = False Then

                                                        SubWriteError("Sales record not found - mapping on " & BFForm.ComboBoxAccountRefMapsTo.Text, NumberOfRecords, "")

                                                    Else
                                                        ' The scan leaves the record object on the ledger's
                                                        ' last record. Setting the key back to Screenref and
                                                        ' finding again positions it on the match, so
                                                        ' CURRENCY is read from the right customer.
                                                        oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Screenref
                                                        If oSalesRecord.Find(False) Then
                                                            ImportToBankRecord = True
                                                            BankCurrency = oSalesRecord.fields.item("CURRENCY").value
                                                        End If
                                                    End If


                                                    ' Several matches are reported, but the row still
                                                    ' counts as resolved, using the last matching
                                                    ' customer.
                                                    If TempCount > 1 Then

                                                        SubWriteError("More than one sales record found - mapping on " & BFForm.ComboBoxAccountRefMapsTo.Text & " Account " & Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)), NumberOfRecords, "")

                                                    End If
                                                End If
                                            End If
                                        End If

                                    ' Bank references must be numeric before the lookup. A match
                                    ' also sets IsBankAccount, which the later bank-type rules
                                    ' test.
                                    Case "B" 'Perform Search on Bank record

                                        If String.IsNullOrEmpty(BFForm.TxtTFAccountREf.Text) = True Then
                                            SubWriteError("Must specify location of  bank account ref in file   ", NumberOfRecords, "")

                                        ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) Then
                                            SubWriteError("Bank Account Ref not supplied  ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                        ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) = False Then
                                            SubWriteError("Bank Account Ref must be numeric   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                        Else


                                            oBankRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1))

                                            If oBankRecord.Find(False) Then

                                                ImportToBankRecord = True
                                                IsBankAccount = True
                                                BankCurrency = oBankRecord.fields.item("CURRENCY").value

                                            Else
                                                SubWriteError("Bank Account Ref does not exist in Sage 50   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)
                                                ImportToBankRecord = False


                                            End If

                                        End If
                                    Case "C" 'Perform Search on Bank record

                                        ' This test compares the field as written, without UCase,
                                        ' so only upper-case CP or CR reach the bank lookup.
                                        If strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1) = "CP" Or strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1) = "CR" Then


                                            If String.IsNullOrEmpty(BFForm.TxtTFAccountREf.Text) = True Then
                                                SubWriteError("Must specify location of  bank account ref in file   ", NumberOfRecords, "")

                                            ElseIf Len(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) = 0 Then
                                                SubWriteError("Bank Account Ref not supplied  ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                            ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) = False Then
                                                SubWriteError("Bank Account Ref must be numeric   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                            Else


                                                oBankRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1))

                                                If oBankRecord.Find(False) Then

                                                    ImportToBankRecord = True
                                                    IsBankAccount = True
                                                    BankCurrency = oBankRecord.fields.item("CURRENCY").value

                                                Else
                                                    SubWriteError("Bank Account Ref does not exist in Sage 50   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)
                                                    ImportToBankRecord = False

                                                End If

                                            End If
                                        End If
                                    ' V types take a numeric nominal reference. After the nominal
                                    ' is found, the same number is tried as a bank account
                                    ' reference.
                                    Case "V" 'Validate nominal reference

                                        If String.IsNullOrEmpty(BFForm.TxtTFAccountREf.Text) = True Then
                                            SubWriteError("Must specify location of nominal account ref in file   ", NumberOfRecords, "")

                                        ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) Then
                                            SubWriteError("Nominal Account Ref not supplied  ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)

                                        ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1)) = False Then
                                            SubWriteError("Nominal Account Ref must be numeric   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)


                                        Else


                                            ' Subtracting 1 from the box's text converts the text
                                            ' to a number implicitly, giving the same index as the
                                            ' CInt form used elsewhere.
                                            oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(BFForm.TxtTFAccountREf.Text - 1))

                                            If oNominalRecord.Find(False) Then

                                                ImportToBankRecord = True


                                                ' The reference is converted with CInt before the
                                                ' bank lookup. The row counts as resolved whether or
                                                ' not a bank account with that number exists; only
                                                ' IsBankAccount depends on the bank result.
                                                oBankRecord("ACCOUNT_REF").value = CInt(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1))
                                                IsBankAccountBank = oBankRecord.Find(False)
                                                If IsBankAccountBank = True Then
                                                    IsBankAccount = True
                                                End If


                                            Else
                                                SubWriteError("Nominal Account Ref does not exist in Sage 50   ", NumberOfRecords, BFForm.TxtTFAccountREf.Text)
                                                ImportToBankRecord = False


                                            End If

                                        End If

                                    Case "J" 'Validate nominal reference
                                        ' J types count as resolved before any check, so their
                                        ' exchange-rate rule always runs. The nominal lookup here
                                        ' runs only when the nominal column is mapped, and the
                                        ' check below repeats it with the length rules.
                                        ImportToBankRecord = True

                                        If String.IsNullOrEmpty(BFForm.TxtTFNominalCode.Text) = False Then


                                            oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(BFForm.TxtTFNominalCode.Text - 1))

                                            If oNominalRecord.Find(False) = True Then
                                            Else

                                                SubWriteError("Nominal Codes Does Not Exist", NumberOfRecords, BFForm.TxtTFNominalCode.Text)
                                            End If
                                        End If


                                End Select

                            End If

                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking nominal code"

                            Application.DoEvents()


                            ' The nominal code is required for every row with enough fields,
                            ' whatever its type, including rows whose type was rejected above.
                            If String.IsNullOrEmpty(BFForm.TxtTFNominalCode.Text) = True Then
                                SubWriteError("Must specify location of Nominal code  in file  ", NumberOfRecords, "")

                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFNominalCode.Text) - 1)) Then
                                SubWriteError("Nominal Code Ref not supplied  ", NumberOfRecords, BFForm.TxtTFNominalCode.Text)

                            ElseIf Trim(strArray(CInt(BFForm.TxtTFNominalCode.Text) - 1)).Length > 8 Then
                                SubWriteError("Nominal Code cannot be larger than 8 characters  ", NumberOfRecords, BFForm.TxtTFNominalCode.Text)

                            Else

                                ' Finding the nominal marks IsBankAccountNominal, which the bank
                                ' and currency comparisons near the end require before they run.
                                oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(BFForm.TxtTFNominalCode.Text - 1))

                                If oNominalRecord.Find(False) = True Then

                                    IsBankAccountNominal = True

                                    ' The nominal code is also looked up as a bank account
                                    ' reference. A match means the nominal is itself a bank
                                    ' account, and its currency becomes NominalCurrency.
                                    oBankRecord.fields.item("ACCOUNT_REF").value = Trim(strArray(CInt(BFForm.TxtTFNominalCode.Text) - 1))
                                    IsBankAccountBank = oBankRecord.Find(False)
                                    If IsBankAccountBank = True Then

                                        IsBankAccountBankAccNo = True
                                        NominalCurrency = oBankRecord.fields.item("CURRENCY").value

                                    End If

                                    ' The nominal passes without further checks when ACCOUNT_TYPE
                                    ' is 1, or when ACCOUNT_TYPE is 4 and controltype is 10, 7 or
                                    ' 8. Any other nominal goes through the control-account rules
                                    ' below, but only for accepted types.
                                    If (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1) Or (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And (oNominalRecord.controltype = 10 Or oNominalRecord.controltype = 7 Or oNominalRecord.controltype = 8)) Then

                                    Else

                                        If IsPositiveValue = True Then


                                            ' Example: an SA row whose nominal has ACCOUNT_TYPE 2
                                            ' passes; an SI row with the same nominal is reported;
                                            ' a JD row passes whatever the account type is. PA,
                                            ' PR, SA and SP need ACCOUNT_TYPE 2.
                                            If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "SA" Or UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "SP" Or UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "PR" Or UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "PA" Or UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "JC" Or UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "JD" Then


                                                If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 2 Then
                                                Else
                                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "JD" Or UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "JC" Then
                                                    Else
                                                        SubWriteError("Nominal Code cannot be a control account   ", NumberOfRecords, BFForm.TxtTFNominalCode.Text)
                                                    End If
                                                End If
                                            Else
                                                SubWriteError("Nominal Code cannot be a control account   ", NumberOfRecords, BFForm.TxtTFNominalCode.Text)
                                            End If

                                        End If

                                    End If
                                Else
                                    SubWriteError("Nominal Code  does not exist in Sage 50   ", NumberOfRecords, BFForm.TxtTFNominalCode.Text)

                                End If

                            End If


                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking date"
                            Application.DoEvents()
                            DateIsValid = False

                            ' The date is required and at most ten characters. A present, valid
                            ' date is what enables the lockdown and range checks and the duplicate
                            ' search.
                            If String.IsNullOrEmpty(BFForm.TxtTFDate.Text) = True Then
                                SubWriteError("Must specify location of date in file  ", NumberOfRecords, "")
                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFDate.Text) - 1)) Then
                                SubWriteError("Date not supplied  ", NumberOfRecords, BFForm.TxtTFDate.Text)


                            ElseIf strArray(CInt(BFForm.TxtTFDate.Text) - 1).Length > 10 Then
                                SubWriteError("Date cannot be larger than 10 characters  ", NumberOfRecords, BFForm.TxtTFDate.Text)


                            Else

                                ' When the text fails as written, compact forms are retried. Six
                                ' characters abcdef are tried as ab/cd/ef, and eight characters
                                ' abcdefgh are tried as ab/cd/efgh; any other length stays
                                ' invalid.
                                If IsValidDate(strArray(CInt(BFForm.TxtTFDate.Text) - 1)) = False Then
                                    DateIsValid = False
                                    If strArray(CInt(BFForm.TxtTFDate.Text) - 1).Length = 6 Then
                                        If IsValidDate(Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Substring(0, 2) & "/" & Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Substring(2, 2) & "/" & Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Substring(4, 2)) = False Then
                                            DateIsValid = False
                                        Else
                                            If Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Length = 6 Or Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Length = 8 Or Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Length = 10 Then
                                                DateIsValid = True
                                            Else
                                                DateIsValid = False

                                            End If
                                        End If
                                    Else
                                        If strArray(CInt(BFForm.TxtTFDate.Text) - 1).Length = 8 Then
                                            If IsValidDate(Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Substring(0, 2) & "/" & Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Substring(2, 2) & "/" & Trim(strArray(CInt(BFForm.TxtTFDate.Text) - 1)).Substring(4, 4)) = False Then
                                                DateIsValid = False
                                            Else
                                                DateIsValid = True

                                            End If
                                        End If
                                    End If
                                Else
                                    DateIsValid = True
                                End If

                                If DateIsValid = False Then
                                    SubWriteError("Date field contains invalid date   ", NumberOfRecords, BFForm.TxtTFDate.Text)


                                End If

                                If DateIsValid = True Then

                                    ' ReturnValidDate receives the field as written, not the
                                    ' slashed retry string. BankBatchDate keeps the same result
                                    ' for the duplicate search's date comparison.
                                    ValidDate = ReturnValidDate(strArray(CInt(BFForm.TxtTFDate.Text) - 1))

                                    BankBatchDate = ReturnValidDate(strArray(CInt(BFForm.TxtTFDate.Text) - 1))

                                    ' A date strictly earlier than lockDownDate is reported and
                                    ' sets the form-level OutsideOfDate flag; a date equal to it
                                    ' passes. OutsideOfDate is never cleared here, so one such row
                                    ' leaves it set.
                                    If LockDownInUse = True Then
                                        ' test to see if outside lockdown date

                                        If Date.Compare(CDate(ValidDate), lockDownDate) < 0 Then
                                            OutsideOfDate = True
                                            SubWriteError("Date field is outside lock down date  ", NumberOfRecords, BFForm.TxtTFDate.Text)
                                        End If
                                    End If


                                    'Check if the date is out of bounds

                                    If Date.Compare(CType(ReturnValidDate(strArray(CInt(BFForm.TxtTFDate.Text) - 1)), Date), DateAdd(DateInterval.Year, 150, Date.Today)) > 0 Then
                                        SubWriteError("Date field is outside of upper range for Sage  ", NumberOfRecords, BFForm.TxtTFDate.Text)


                                    End If


                                    If Date.Compare(CType(ReturnValidDate(strArray(CInt(BFForm.TxtTFDate.Text) - 1)), Date), DateAdd(DateInterval.Year, -150, Date.Today)) < 0 Then
                                        SubWriteError("Date field is outside of lower range for Sage  ", NumberOfRecords, BFForm.TxtTFDate.Text)


                                    End If
                                End If
                            End If


                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking date"
                            Application.DoEvents()

                            ' The invoice date is optional: an unmapped column or a blank field is
                            ' skipped. Unlike the main date it gets no compact-form retry, so it
                            ' must pass IsValidDate as written.
                            If String.IsNullOrEmpty(BFForm.txtTFInvoiceDate.Text) = True Then

                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.txtTFInvoiceDate.Text) - 1)) = True Then

                            ElseIf strArray(CInt(BFForm.txtTFInvoiceDate.Text) - 1).Length > 10 Then
                                SubWriteError("Invoice Date cannot be larger than 10 characters  ", NumberOfRecords, BFForm.txtTFInvoiceDate.Text)


                            ElseIf IsValidDate(strArray(CInt(BFForm.txtTFInvoiceDate.Text) - 1)) = False Then

                                SubWriteError("Invoice Date field contains invalid date   ", NumberOfRecords, BFForm.txtTFInvoiceDate.Text)


                            Else

                                InvoiceDate = ReturnValidDate(strArray(CInt(BFForm.txtTFInvoiceDate.Text) - 1))

                            End If



                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking reference"
                            Application.DoEvents()


                            ' The reference is optional and cleared per row. A blank or over-long
                            ' reference leaves it empty, and the duplicate search then compares an
                            ' empty reference.
                            strBatchReference = ""
                            If String.IsNullOrEmpty(BFForm.TxtTFTransactionReference.Text) = True Then
                                SubWriteError("Must specify location of reference in file  ", NumberOfRecords, "")
                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFTransactionReference.Text) - 1)) = True Then

                            ElseIf strArray(CInt(BFForm.TxtTFTransactionReference.Text) - 1).Length > 30 Then
                                SubWriteError("Reference cannot be larger than 30 characters  ", NumberOfRecords, BFForm.TxtTFTransactionReference.Text)


                            Else
                                strBatchReference = strArray(CInt(BFForm.TxtTFTransactionReference.Text) - 1)

                            End If


                            ' The invoice reference is optional too. It is kept only when it is at
                            ' most 30 characters.
                            InvoiceBatchRef = ""


                            If String.IsNullOrEmpty(BFForm.TxtTFInvoiceReference.Text) = True Then

                            ElseIf String.IsNullOrEmpty(CInt(BFForm.TxtTFInvoiceReference.Text) - 1) = True Then

                            ElseIf strArray(CInt(BFForm.TxtTFInvoiceReference.Text) - 1).Length > 30 Then
                                SubWriteError("Invoice Reference cannot be larger than 30 characters  ", NumberOfRecords, BFForm.TxtTFInvoiceReference.Text)


                            Else
                                InvoiceBatchRef = strArray(CInt(BFForm.TxtTFInvoiceReference.Text) - 1)

                            End If
                            ' The transaction number is optional but must be numeric when present.
                            TransactionNumber = ""

                            If String.IsNullOrEmpty(BFForm.TxtTFTransactionNo.Text) = True Then

                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFTransactionNo.Text) - 1)) = True Then

                            ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFTransactionNo.Text) - 1)) = False Then
                                SubWriteError("Transaction No must be numeric  ", NumberOfRecords, BFForm.TxtTFTransactionNo.Text)

                            Else
                                TransactionNumber = strArray(CInt(BFForm.TxtTFTransactionNo.Text) - 1)

                            End If

                            ' Details are optional and only length-checked, with a 60-character
                            ' limit.
                            If String.IsNullOrEmpty(BFForm.TxtTFDetails.Text) = True Then

                            ElseIf strArray(CInt(BFForm.TxtTFDetails.Text) - 1).Length = 0 Then

                            ElseIf strArray(CInt(BFForm.TxtTFDetails.Text) - 1).Length > 60 Then
                                SubWriteError("Details cannot be larger than 60 characters  ", NumberOfRecords, BFForm.TxtTFDetails.Text)

                            End If

                            IsZeroValue = False


                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking amount"
                            Application.DoEvents()

                            ' The net amount is required and must lie between 0 and 99999999.99.
                            ' Comparing the field text with a number converts the text to a number
                            ' first. Example: "-5" and "100000000" are reported, while "0.00" only
                            ' sets IsZeroValue and adds nothing to the totals.
                            If String.IsNullOrEmpty(BFForm.TxtTFNetAmount.Text) = True Then
                                SubWriteError("Must specify location of Net amount  in file  ", NumberOfRecords, "")

                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) Then
                                SubWriteError("Net amount not supplied  ", NumberOfRecords, BFForm.TxtTFNetAmount.Text)

                            ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) = False Then
                                SubWriteError("Net amount must be numeric  ", NumberOfRecords, BFForm.TxtTFNetAmount.Text)


                            ElseIf ((strArray(CType(Trim(BFForm.TxtTFNetAmount.Text), Integer) - 1) < 0) Or (strArray(CType(Trim(BFForm.TxtTFNetAmount.Text), Integer) - 1) > 99999999.99)) Then
                                SubWriteError("Net amount cannot be negative or greater than 9999,9999.99 ", NumberOfRecords, BFForm.TxtTFNetAmount.Text)


                            ElseIf (strArray(CType(Trim(BFForm.TxtTFNetAmount.Text), Integer) - 1) = 0) Then
                                IsZeroValue = True

                            Else

                                ' Only a positive, in-range net amount reaches this branch and the
                                ' per-type totals.
                                decFileTotal += CDec(strArray(CType(BFForm.TxtTFNetAmount.Text, Integer) - 1))

                                ' Totals accrue only for accepted types. Each type has its own
                                ' bucket, and an amount is divided by the row's exchange rate when
                                ' the rate column is mapped and the rate is numeric.
                                If IsPositiveValue = True Then

                                    Select Case UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1))


                                        ' Example: net 120 with rate 1.2 adds 100 to
                                        ' decTotalNetBP. An unmapped rate column, a blank rate or
                                        ' a non-numeric rate adds 120 unchanged.
                                        Case "BP"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then

                                                decTotalNetBP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                ' In every case except PI, a rate of 0 makes the
                                                ' division throw. The outer handler then reports the
                                                ' exception message and stops the whole scan.
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetBP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else

                                                    decTotalNetBP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "BR"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetBR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetBR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetBR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "CP"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetCP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetCP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetCP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "CR"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetCR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetCR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetCR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "VP"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetVP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetVP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetVP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "VR"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetVR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetVR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetVR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        ' Journal credits add to both the JC net bucket and
                                        ' decJCTotal, so the end-of-file balance check sees them.
                                        Case "JC"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetJC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                decJCTotal += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetJC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                    decJCTotal += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetJC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                    decJCTotal += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        ' Journal debits add to the JD net bucket and to
                                        ' decJDTotal, the other side of the balance check.
                                        Case "JD"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetJD += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                decJDTotal += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetJD += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                    decJDTotal += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetJD += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                    decJDTotal += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "SA"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetSA += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetSA += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetSA += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "SC"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetSC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetSC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetSC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "SI"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetSI += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetSI += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetSI += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "SP"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetSP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetSP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetSP += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "PA"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetPA += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetPA += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetPA += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If


                                        Case "PC"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetPC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetPC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetPC += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "PI"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetPI += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                ' PI alone wraps the conversion in Try. An empty
                                                ' rate field adds the unconverted amount. A
                                                ' conversion failure, such as a rate of 0, is
                                                ' reported as an invalid rate and the unconverted
                                                ' amount is added instead of ending the scan.
                                                Try
                                                    If String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                        decTotalNetPI += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                    ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                        decTotalNetPI += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                    Else
                                                        decTotalNetPI += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                    End If
                                                Catch ex As Exception
                                                    SubWriteError("Exchange Rate is invalid   ", NumberOfRecords, BFForm.TxtTFExchangeRate.Text)
                                                    decTotalNetPI += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End Try
                                            End If


                                        Case "PR"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalNetPR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalNetPR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalNetPR += CDec(strArray(CInt(BFForm.TxtTFNetAmount.Text) - 1))
                                                End If

                                            End If


                                    End Select
                                End If
                            End If


                            ' The tax-code rules depend on the type's first letter and run even
                            ' for rejected types. CInt on the type-column box runs here too, so an
                            ' unmapped type column throws and ends the scan through the outer
                            ' handler.
                            Select Case Mid(UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)), 1, 1)


                                Case "J"
                                    ' Journals may omit the tax code. If one is given it must be
                                    ' exactly "T9", with an upper-case T.
                                    If String.IsNullOrEmpty(BFForm.TxtTFTaxCode.Text) Then

                                    ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1)) Then

                                    ElseIf strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1) = "T9" Then

                                    Else
                                        SubWriteError("No Tax Code or T9 Should Be Specified For JD or JC Transactions ", NumberOfRecords, BFForm.TxtTFTaxCode.Text)
                                    End If

                                Case Else
                                    ' For every other type the tax code is required and at most
                                    ' four characters.
                                    LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking tax code"
                                    Application.DoEvents()


                                    If String.IsNullOrEmpty(BFForm.TxtTFTaxCode.Text) = True Then
                                        SubWriteError("Must specify location of tax code  in file   ", NumberOfRecords, "")

                                    ElseIf String.IsNullOrEmpty(Trim(strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1))) Then
                                        SubWriteError("Tax Code Ref not supplied   ", NumberOfRecords, BFForm.TxtTFTaxCode.Text)

                                    ElseIf strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1).Length > 4 Then
                                        SubWriteError("Tax Code cannot be larger than 4 characters   ", NumberOfRecords, BFForm.TxtTFTaxCode.Text)

                                    ElseIf (Mid(strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1), 1, 1)).ToUpper <> "T" Then
                                        If IsNumeric(strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1)) = False Then
                                            SubWriteError("Tax code must be valid Sage tax code T0-T99   ", NumberOfRecords, BFForm.TxtTFTaxCode.Text)
                                        Else
                                            If (strArray(CType(BFForm.TxtTFTaxCode.Text, Integer) - 1) < 0) Or (strArray(CType(BFForm.TxtTFTaxCode.Text, Integer) - 1) > 99) Then
                                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", NumberOfRecords, BFForm.TxtTFTaxCode.Text)
                                            End If
                                        End If

                                    Else
                                        'If it does then use this as VAT code
                                        If IsNumeric(Mid(strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1), 2, 3)) = False OrElse CDbl(Mid(strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1), 2, 3)) < 0 OrElse CDbl(Mid(strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1), 2, 3)) > 99 Then
                                            SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", NumberOfRecords, BFForm.TxtTFTaxCode.Text)
                                        Else
                                            strVATCode = Mid(strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1), 2, 3)
                                        End If

                                    End If

                            End Select

                            'Validate Department

                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking department"
                            Application.DoEvents()

                            ' The department is optional. When present it must be numeric and at
                            ' most three characters; it is not looked up against any department
                            ' record.
                            If String.IsNullOrEmpty(BFForm.TxtTFDepartment.Text) = True Then

                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFDepartment.Text) - 1)) Then

                            ElseIf strArray(CInt(BFForm.TxtTFDepartment.Text) - 1).Length > 3 Then
                                SubWriteError("Department cannot be more than 3 characters   ", NumberOfRecords, BFForm.TxtTFDepartment.Text)
                            ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFDepartment.Text) - 1)) = False Then
                                SubWriteError("Department must be numeric   ", NumberOfRecords, BFForm.TxtTFDepartment.Text)
                            End If

                            IsZeroVATAmount = False


                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking tax amount"
                            Application.DoEvents()

                            ' The tax amount is optional. When present it must be numeric,
                            ' non-negative and at most twelve characters, and an explicit zero
                            ' sets IsZeroVATAmount.
                            If String.IsNullOrEmpty(BFForm.TxtTFTaxAmount.Text) = True Then

                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) Then

                            ElseIf strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1).Length > 12 Then
                                SubWriteError("Tax amount cannot be more than 12 characters   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)

                            ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) = False Then
                                SubWriteError("Tax Amount must be numeric   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)

                            ElseIf CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) < 0 Then
                                SubWriteError("Tax Amount cannot be negative  ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)

                            ElseIf CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) = 0 Then
                                IsZeroVATAmount = True


                            Else

                                ' Reached only for a positive tax amount, which is why the scheme
                                ' rules below treat any amount here as "provided".
                                decFileTotal += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))

                                If IsPositiveValue = True Then

                                    Select Case UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1))


                                        Case "SA"

                                            ' Under the two named schemes an SA row must use tax
                                            ' code T9 or 9, and any positive tax is reported.
                                            ' Under other schemes the IsNumeric test always passes
                                            ' here, since the amount was already checked.
                                            If VatScheme.ToString = "Standard" Or VatScheme.ToString = "FlatRateInvoiceBased" Then

                                                ' Try swallows the failure when the tax-code column
                                                ' is unmapped (CInt of a blank box), which skips the
                                                ' T9 rule for the row.
                                                Try
                                                    If (strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1) = "T9" Or strArray(CInt(BFForm.TxtTFTaxCode.Text) - 1) = "9") Then

                                                    Else
                                                        SubWriteError("Tax code must be T9 for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                    End If
                                                Catch excep As System.Exception
                                                End Try

                                                If CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) <> 0 Then
                                                    SubWriteError("Tax amount cannot be provided for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) = False Then
                                                    SubWriteError("Tax amount must be provided for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            End If

                                        ' SP, PA and PR apply the same rule under the two named
                                        ' schemes but have no T9 check, and they add nothing to
                                        ' any VAT total.
                                        Case "SP"

                                            If VatScheme.ToString = "Standard" Or VatScheme.ToString = "FlatRateInvoiceBased" Then
                                                If CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) <> 0 Then
                                                    SubWriteError("Tax amount cannot be provided for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) = False Then
                                                    SubWriteError("Tax amount must be provided for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            End If

                                        Case "PA"

                                            If VatScheme.ToString = "Standard" Or VatScheme.ToString = "FlatRateInvoiceBased" Then
                                                If CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) <> 0 Then
                                                    SubWriteError("Tax amount cannot be provided for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) = False Then
                                                    SubWriteError("Tax amount must be provided for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            End If

                                        Case "PR"

                                            If VatScheme.ToString = "Standard" Or VatScheme.ToString = "FlatRateInvoiceBased" Then
                                                If CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) <> 0 Then
                                                    SubWriteError("Tax amount cannot be provided for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) = False Then
                                                    SubWriteError("Tax amount must be provided for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            End If

                                        ' Bank, cash, V-type, journal, SC, SI, PC and PI tax
                                        ' amounts accumulate into per-type VAT buckets, converted
                                        ' by the exchange rate the same way as the net amounts.
                                        Case "BP"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATBP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATBP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATBP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "BR"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATBR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATBR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATBR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "CP"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATCP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATCP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATCP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "CR"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATCR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATCR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATCR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "VP"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATVP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATVP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATVP += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "VR"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATVR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATVR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATVR += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        ' Journal tax also goes into decJCTotal and decJDTotal, so
                                        ' the balance check compares net plus tax on both sides.
                                        Case "JC"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATJC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                decJCTotal += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATJC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                    decJCTotal += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATJC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                    decJCTotal += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "JD"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATJD += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                decJDTotal += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATJD += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                    decJDTotal += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATJD += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                    decJDTotal += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "SC"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATSC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATSC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATSC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "SI"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATSI += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATSI += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATSI += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))


                                                End If

                                            End If

                                        Case "PC"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATPC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                    decTotalVATPC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                Else
                                                    decTotalVATPC += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End If

                                            End If

                                        Case "PI"

                                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then
                                                decTotalVATPI += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                            Else
                                                ' For PI a conversion failure, such as a rate of 0,
                                                ' adds the unconverted tax without writing an error.
                                                Try
                                                    If IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = True Then
                                                        decTotalVATPI += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1)) / CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1))
                                                    Else
                                                        decTotalVATPI += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                    End If

                                                Catch ex As Exception
                                                    decTotalVATPI += CDec(strArray(CInt(BFForm.TxtTFTaxAmount.Text) - 1))
                                                End Try
                                            End If


                                    End Select
                                End If
                            End If

                            ' Needs both amounts to be explicit zeros; an unmapped or blank tax
                            ' amount never triggers it.
                            If IsZeroVATAmount = True And IsZeroValue = True Then
                                SubWriteError("Net and VAT amount cannot both be zero  ", NumberOfRecords, "")
                            End If


                            ' With an explicit zero tax, SA and PA rows under the two named
                            ' schemes must still use T9 or 9. Try again covers an unmapped
                            ' tax-code column.
                            If IsZeroVATAmount = True And IsPositiveValue = True Then

                                Select Case UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1))


                                    Case "SA"

                                        If VatScheme.ToString = "Standard" Or VatScheme.ToString = "FlatRateInvoiceBased" Then

                                            Try
                                                If (strArray(CType(BFForm.TxtTFTaxCode.Text, Integer) - 1) = "T9" Or strArray(CType(BFForm.TxtTFTaxCode.Text, Integer) - 1) = "9") Then

                                                Else
                                                    SubWriteError("Tax code must be T9 for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            Catch excep As System.Exception
                                            End Try

                                        End If

                                    Case "PA"

                                        If VatScheme.ToString = "Standard" Or VatScheme.ToString = "FlatRateInvoiceBased" Then

                                            Try
                                                If (strArray(CType(BFForm.TxtTFTaxCode.Text, Integer) - 1) = "T9" Or strArray(CType(BFForm.TxtTFTaxCode.Text, Integer) - 1) = "9") Then

                                                Else
                                                    SubWriteError("Tax code must be T9 for this transaction type   ", NumberOfRecords, BFForm.TxtTFTaxAmount.Text)
                                                End If
                                            Catch excep As System.Exception
                                            End Try

                                        End If

                                End Select
                            End If

                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking exchange rate"
                            Application.DoEvents()


                            ' The exchange rate is optional. When present it must be numeric and
                            ' at most twelve characters, and the type rules below apply only when
                            ' the account was resolved.
                            If String.IsNullOrEmpty(BFForm.TxtTFExchangeRate.Text) = True Then

                            ElseIf String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) Then

                            ElseIf strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1).Length > 12 Then
                                SubWriteError("Exchange Rate cannot be more than 12 characters   ", NumberOfRecords, BFForm.TxtTFExchangeRate.Text)

                            ElseIf IsNumeric(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) = False Then
                                SubWriteError("Exchange Rate must be numeric   ", NumberOfRecords, BFForm.TxtTFExchangeRate.Text)

                            ElseIf ImportToBankRecord = True Then
                                ' These rate rules apply only to journals and to accepted types
                                ' whose account lookup succeeded.
                                If IsPositiveValue = True Then
                                    ' This leaves only J types. For them the rate must equal 1
                                    ' numerically, so "1.000" passes and "1.5" is reported.
                                    If Mid(UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)), 1, 1) <> "P" And Mid(UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)), 1, 1) <> "S" And Mid(UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)), 1, 1) <> "B" And Mid(UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)), 1, 1) <> "V" And Mid(UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)), 1, 1) <> "C" Then
                                        If CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) <> 1 Then
                                            SubWriteError("Exchange Rate cannot supplied for this transaction type   ", NumberOfRecords, BFForm.TxtTFExchangeRate.Text)
                                        End If


                                    ElseIf BankCurrency = BaseCurrency Then
                                        If CDec(strArray(CInt(BFForm.TxtTFExchangeRate.Text) - 1)) <> 1 Then
                                            SubWriteError("Exchange Rate cannot supplied for home currency account   ", NumberOfRecords, BFForm.TxtTFExchangeRate.Text)
                                        End If
                                    End If
                                End If

                            End If


                            'Begin validating the extra reference

                            If String.IsNullOrEmpty(BFForm.TxtTFExtraReference.Text) = True Then

                            ElseIf String.IsNullOrEmpty(Trim(strArray(CInt(BFForm.TxtTFExtraReference.Text) - 1))) = True Then

                            ElseIf strArray(CInt(BFForm.TxtTFExtraReference.Text) - 1).Length > 30 Then
                                SubWriteError("Extra Ref cannot be more than 30 characters ", NumberOfRecords, BFForm.TxtTFExtraReference.Text)

                            End If
                            Application.DoEvents()


                            IsProjectErrorSet = False


                            'Project Validation Routine begins here

                            LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking project"
                            Application.DoEvents()

                            ' The project is optional. When given it must be at most twelve
                            ' characters and must load; only then is IsProjectErrorSet set.
                            If String.IsNullOrEmpty(BFForm.TxtTFProjectReference.Text) = True Then

                            ElseIf String.IsNullOrEmpty(strArray(BFForm.TxtTFProjectReference.Text - 1)) Then

                            ElseIf strArray(CInt(BFForm.TxtTFProjectReference.Text) - 1).Length > 12 Then
                                SubWriteError("Project reference cannot be more than 12 characters ", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                            ElseIf oProject.Load(strArray(CInt(BFForm.TxtTFProjectReference.Text) - 1)) = False Then
                                SubWriteError("Project reference does not exist in Sage 50 ", NumberOfRecords, BFForm.TxtTFProjectReference.Text)

                            Else

                                ' Set as soon as the project loads, even if the checks below
                                ' report errors, so the cost-code rules treat the project as
                                ' supplied.
                                IsProjectErrorSet = True

                                ' A project whose status does not allow postings is reported, and
                                ' the per-type bans below are skipped for that row.
                                If oProject.status.postings = False Then
                                    SubWriteError("Line Project not set to allow postings ", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                Else
                                    'Now check that the transaction type doesn't allow it
                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "SC" Then
                                        SubWriteError("Project cannot be supplied for transactions of type SC", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                    End If

                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "PC" Then
                                        SubWriteError("Project cannot be supplied for transactions of type PC", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                    End If

                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "SA" Then
                                        SubWriteError("Project cannot be supplied for transactions of type SA", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                    End If

                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "PA" Then
                                        SubWriteError("Project cannot be supplied for transactions of type PA", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                    End If

                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "SP" Then
                                        SubWriteError("Project cannot be supplied for transactions of type SP", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                    End If

                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "PR" Then
                                        SubWriteError("Project cannot be supplied for transactions of type PR", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                    End If
                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "PP" Then
                                        SubWriteError("Project cannot be supplied for transactions of type PP", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                    End If
                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "PR" Then
                                        SubWriteError("Project cannot be supplied for transactions of type PR", NumberOfRecords, BFForm.TxtTFProjectReference.Text)
                                    End If

                                End If
                            End If


                            ' Example: a PI row with a loaded project and no cost code is
                            ' reported; an SI row with a project needs no cost code; a cost code
                            ' with no loaded project is reported further down.
                            If String.IsNullOrEmpty(BFForm.TxtTFCostCodeReference.Text) = True Then
                                If IsProjectErrorSet = True Then
                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "SI" Then
                                    Else
                                        SubWriteError("Project cost code cannot be blank if project supplied ", NumberOfRecords, BFForm.TxtTFCostCodeReference.Text)
                                    End If
                                End If

                            Else

                                If String.IsNullOrEmpty(strArray(CInt(BFForm.TxtTFCostCodeReference.Text) - 1)) Then
                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "SI" Then
                                    Else
                                        If IsProjectErrorSet = True Then
                                            SubWriteError("Project cost code cannot be blank if project supplied ", NumberOfRecords, BFForm.TxtTFCostCodeReference.Text)
                                        End If
                                    End If

                                ElseIf strArray(CInt(BFForm.TxtTFCostCodeReference.Text) - 1).Length > 8 Then
                                    ' The cost code must be at most eight characters and must load
                                    ' before the SI and missing-project rules are applied.
                                    SubWriteError("Project cost code reference cannot be more than 8 characters ", NumberOfRecords, BFForm.TxtTFCostCodeReference.Text)
                                ElseIf oCostCode.Load(strArray(CInt(BFForm.TxtTFCostCodeReference.Text) - 1)) = False Then
                                    SubWriteError("Project cost code reference does not exist in Sage 50 ", NumberOfRecords, BFForm.TxtTFCostCodeReference.Text)
                                Else

                                    If UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) = "SI" Then
                                        SubWriteError("Project cost code cannot be supplied for SI transactions ", NumberOfRecords, BFForm.TxtTFCostCodeReference.Text)

                                    Else
                                        If IsProjectErrorSet = False Then
                                            SubWriteError("Project not supplied but  cost code supplied  ", NumberOfRecords, BFForm.TxtTFCostCodeReference.Text)
                                        End If

                                    End If
                                End If

                            End If


                            'Bank Nominal Account, Bank Reference account and bank currencies will now be compared

                            If IsPositiveValue = True Then
                                If IsBankAccountNominal = True Then

                                    ' When the nominal is itself a bank account, PA, PR, SA and SP
                                    ' need that bank's currency to equal the account's currency,
                                    ' and journals are allowed. Any other type is reported.
                                    If IsBankAccountBankAccNo = True Then

                                        Select Case UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1))
                                            Case "PA"
                                                If BankCurrency <> NominalCurrency Then
                                                    SubWriteError("Bank Account must be same currency as supplier ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                                End If
                                            Case "PR"
                                                If BankCurrency <> NominalCurrency Then
                                                    SubWriteError("Bank Account must be same currency as customer ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                                End If
                                            Case "SA"
                                                If BankCurrency <> NominalCurrency Then
                                                    SubWriteError("Bank Account must be same currency as customer ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                                End If
                                            Case "SP"
                                                If BankCurrency <> NominalCurrency Then
                                                    SubWriteError("Bank Account must be same currency as customer ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                                End If
                                            Case "JD"

                                            Case "JC"

                                            Case Else
                                                SubWriteError("Nominal code cannot be bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        End Select
                                    End If

                                    ' PA, PR, SA and SP require the nominal code to be a bank
                                    ' account.
                                    If IsBankAccountBankAccNo = False Then
                                        Select Case UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1))
                                            Case "PA"

                                                SubWriteError("Nominal code must be a bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)

                                            Case "PR"
                                                SubWriteError("Nominal code must be a bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                            Case "SA"
                                                SubWriteError("Nominal code must be a bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                            Case "SP"
                                                SubWriteError("Nominal code must be a bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                            Case Else

                                        End Select
                                    End If


                                    ' A bank account in the account-reference column is allowed
                                    ' only for BP, BR, VP, VR, CP, CR, JD and JC.
                                    If IsBankAccount = True Then

                                        Select Case UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1))
                                            Case "BP"
                                            Case "BR"
                                            Case "VP"
                                            Case "VR"
                                            Case "CP"
                                            Case "CR"
                                            Case "JD"
                                            Case "JC"
                                            Case Else
                                                SubWriteError("Account Ref cannot be bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                        End Select
                                    End If

                                    ' BP, BR, VP and VR require the account reference to be a bank
                                    ' account. CP and CR are not required to be one here.
                                    If IsBankAccount = False Then
                                        Select Case (strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)).ToUpper
                                            Case "BP"
                                                SubWriteError("Account must be a bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                            Case "BR"
                                                SubWriteError("Account must be a bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                            Case "VP"
                                                SubWriteError("Account must be a bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                            Case "VR"
                                                SubWriteError("Account must be a bank account for this transaction type ", NumberOfRecords, BFForm.TxtTFTransactionType.Text)
                                            Case Else


                                        End Select
                                    End If
                                End If
                            End If

                            ' The duplicate search needs an accepted type, a resolved account, the
                            ' duplicates option ticked and a valid date. Only P and S types are
                            ' searched.
                            If IsPositiveValue = True And ImportToBankRecord = True Then
                                If BFForm.ChkDuplicates.Checked = True And DateIsValid = True Then

                                    FoundDuplicate = False
                                    LblSummary.Text = "Summary : Validating Record " & Str(NumberOfRecords) & " Checking for duplicates "
                                    Application.DoEvents()

                                    Select Case Mid(UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)), 1, 1)

                                        Case "P"

                                            ' The supplier is found again because later lookups
                                            ' have moved the shared record object to other
                                            ' records.
                                            oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(CInt(BFForm.TxtTFAccountREf.Text) - 1))

                                            If oPurchaseRecord.Find(False) Then

                                                ' The header list linked to the supplier is walked
                                                ' from its last record back to its first. The loop
                                                ' ends when MovePrev returns False.
                                                oHeaderData = oPurchaseRecord.Link
                                                oHeaderData.MoveLast()

                                                Do
                                                    If Trim(UCase(oHeaderData.fields.item("INV_REF").value)) = Trim(UCase(strBatchReference)) Then
                                                        ' A duplicate needs both a matching reference
                                                        ' (trimmed, case-insensitive) and an equal date. The
                                                        ' first match is reported and the walk stops.
                                                        If CDate(BankBatchDate) = oHeaderData.fields.item("DATE").value Then
                                                            SubWriteError("Transaction already exists " & oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value & " " & UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) & " " & BankBatchDate & " " & strBatchReference, NumberOfRecords, "")
                                                            Exit Do
                                                        End If
                                                    End If
                                                Loop Until Not oHeaderData.moveprev

                                            End If

                                        Case "S"

                                            ' Uses the account reference resolved during the
                                            ' lookup, so in mapping mode the search covers the
                                            ' mapped customer rather than the file value.
                                            oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Screenref

                                            If oSalesRecord.Find(False) Then

                                                oHeaderData = oSalesRecord.Link
                                                oHeaderData.MoveLast()

                                                Do
                                                    If Trim(UCase(oHeaderData.fields.item("INV_REF").value)) = strBatchReference.ToUpper.Trim Then
                                                        If CDate(BankBatchDate) = oHeaderData.fields.item("DATE").value Then
                                                            SubWriteError("Transaction already exists " & oSalesRecord.Fields.Item("ACCOUNT_REF").Value & " " & UCase(strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1)) & " " & BankBatchDate & " " & strBatchReference, NumberOfRecords, "")
                                                            Exit Do
                                                        End If
                                                    End If
                                                Loop Until Not oHeaderData.MovePrev

                                            End If

                                    End Select
                                End If
                            End If


                            'Looking for duplicates in the transaction file
                            If IsPositiveValue = True And ImportToBankRecord = True Then


                                Select Case strArray(CInt(BFForm.TxtTFTransactionType.Text) - 1).ToUpper

                                    Case "SC"

                                    Case Else

                                End Select

                            End If

                            ' The progress value is the data-row count, which stays within the
                            ' physical-line maximum set before parsing.
                            PrgBar.Refresh()
                            Application.DoEvents()
                            PrgBar.Value = NumberOfRecords

                        Else

                            ' No other check runs for a short row, and the loop moves straight on
                            ' to the next record.
                            SubWriteError("The number of columns in the file are less than the maximum column specified on the structure", NumberOfRecords, "")

                        End If

                    Else

                        ' ReadLine consumes a heading line without splitting it, so heading text
                        ' is never validated.
                        MyReader.ReadLine()

                    End If

                    ' Counts both heading and data records, which keeps the heading comparison
                    ' working as the loop continues.
                    cntLoopTer += 1

                Loop 'Do until end of file is reached

            End Using

            ' Compared once after every row, using exact decimal equality. Example: JD 100 against
            ' JC 60 and JC 40 balances; JD 100 against JC 99.99 is reported, with the final row
            ' count as its record number.
            If decJCTotal <> decJDTotal Then
                SubWriteError("Journal debits and Journal Credits values must balance ", NumberOfRecords, "")
            End If

            Try
                ' The counting reader was already closed after the count, and any error from
                ' closing it again is ignored.
                HostSRFile.Close()

            Catch excep As System.Exception

            End Try

        Catch excep As System.Exception
            ' Any exception escaping the loop, such as a bad column index, a non-numeric box or
            ' division by a zero rate, ends the scan. The exception message is reported without a
            ' record number, and control then passes to the cleanup below.
            SubWriteError(excep.Message, "", "")

        End Try


        Try
            ' Closes the counting reader once more on the exception path, ignoring errors.
            HostSRFile.Close()

        Catch excep As System.Exception

        End Try

        PrgBar.Visible = False


' Both the normal path and the failed-open path arrive here, so releasing the objects happens in
' both cases.
BFLines1:

        ' Closes the structure form instance whose boxes supplied every column position.
        BFForm.Close()

        ' Every shared data-object field is cleared. Code that runs after this sub needs fresh
        ' objects, as this sub itself creates them at its start.
        oCostCode = Nothing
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


        HostSRFile = Nothing

    End Sub


#End Region


End Class
