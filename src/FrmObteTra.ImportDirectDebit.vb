' Reads a comma-separated direct debit results file and applies each row to the accounting ledger
' through objects created from oWS. A first pass counts the lines to size the progress bar. A
' second pass skips the heading lines set on a FrmDirectDebitStructure form, splits each row into
' inputrecord, and checks the status, customer, invoice, bank, date, payer and amount, adding the
' amount to one of ten form-level totals. PAID, REPRESENTED and INDEMNITY CLAIMED rows post a
' transaction; PAID and REPRESENTED rows with a matched invoice then allocate it across that
' invoice's splits; UNPAID, REPRESENTED UNPAID and INDEMNITY CLAIMED rows append a line to the
' customer memo. Results go to SubWriteImport, SubWriteImportError and SubWriteError.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32.Registry
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Text


Partial Public Class FrmObteTra
    Inherits Form

    ''' <summary>
    ''' Validation messages are written per row, but the posting and memo steps that follow are
    ''' chosen only by the status field. So a row that reported an error can still be posted, and
    ''' INDEMNITY CLAIMED rows take both the posting path and the memo path.
    ''' </summary>
    Sub fimportDirectDebitfile()

        'define header data variables
        Dim irow, iRecordsinFile, imdx As Integer
        iRecordsinFile = 0
        ' Fields are stored from index 1 upward, so a column position typed on the structure form
        ' is used directly as the index. Index 0 is never filled.
        Dim inputrecord(400) As String
        Dim inputline As String
        Dim inputfiletext As System.IO.StreamReader
        Dim Boolgo, Boolcurrency As Boolean
        Dim HoldDebtor As String = ""
        Dim boolbatchimporting As Boolean
        Dim BoolImportFile As Boolean
        Dim iCustomerCurrency As Integer = 0
        Dim iBankCurrency As Integer = 0
        Dim iBaseCurrency As Integer = 0

        Dim boolaccountfound As Boolean
        ' Every column position below is read from a text box on this instance. The form is closed
        ' at jump30 once the import has finished or been abandoned.
        Dim frmValidateDirectDebitstruc As New FrmDirectDebitStructure
        Dim dataimported, dataNotimported As Boolean
        Dim BoolOutstanding, BoolInvFound As Boolean

        BoolInvFound = False
        dataimported = False
        dataNotimported = False
        ' Counts every physical line in the first pass, heading lines included, and becomes the
        ' progress bar maximum.
        Dim iCount As Long = 0
        Dim iInvNo As String = ""
        Dim HoldPayerName As String = ""
        ' Reset to zero for each row before the amount is added. It therefore holds just that
        ' row's amount when compared with the invoice's outstanding value.
        Dim Patamount As Decimal
        Dim ptotinvoiceamount As Decimal
        ptotinvoiceamount = 0
        Dim InvPat As Boolean = False
        Dim UnMatchedInv As Boolean = False

        ' These ten totals are form-level and zeroed here so each import starts fresh. Allocated
        ' totals take rows whose invoice was matched on the customer account; UnAllocated totals
        ' take rows with no match.
        decTotalPaidAllocated = 0
        decTotalPaidUnAllocated = 0
        decTotalUnPaidAllocated = 0
        decTotalUnPaidUnAllocated = 0
        decTotalRepresentedAllocated = 0
        decTotalRepresentedUnAllocated = 0
        decTotalRepresentedUnPaidAllocated = 0
        decTotalRepresentedUnPaidUnAllocated = 0
        decTotalIndemnityClaimedAllocated = 0
        decTotalIndemnityClaimedUnAllocated = 0


        Dim HoldCollectionDateCheck As String = ""
        Dim HoldCollectionDateExport As String = ""
        Dim HoldCollectionDateExportcheck As String = ""

        ' iSAinvNo and iSAreceiptNo hold the record number of the matched invoice's first split
        ' and are used only in log text. iSApostedNo is the receipt's posting number. iSAsplittype
        ' is the receipt header's FIRST_SPLIT, which AllocatePayment takes.
        Dim iSAinvNo As Long = 0
        Dim iSApostedNo As Long = 0
        Dim iSAreceiptNo As Long = 0
        Dim iSAsplittype As Long = 0
        ' During allocation, ptotalSAinvoiceamount is the part of the row amount still to
        ' allocate. PtotalSaPatAmount is the amount given to the current invoice split.
        Dim ptotalSAinvoiceamount As Decimal = 0
        Dim PtotalSaPatAmount As Decimal = 0


        'start sage vars
        boolbatchimporting = False
        BoolImportFile = False



        ' The objects created here are shared by every row. oSalesRecord, oHeaderData, oSplitData,
        ' oBankRecord and oTransactionPost are repositioned or replaced as each row is processed.
        Try

            'create ws
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oDepartment = oWS.CreateObject("Department")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oProject = oWS.CreateObject("Project")
            oCostCode = oWS.CreateObject("ProjectCostCode")
            oTransactionPost = oWS.createobject("TransactionPost")
            oDiaryEvent = oWS.CreateDiaryEvent
            oDiaryEventLabel = oWS.CreateDiaryEventLabel
            oSplitData = oWS.createobject("SplitData")
            oBankRecord = oWS.createobject("BankRecord")
            oSetupData = oWS.CreateObject("SetupData")
            oCustomer = oWS.CreateCustomer

            'payee lines
            oSetupData.open(0)
            ' Setup record 1 supplies the base currency. When bLockDownVersion is set, it also
            ' supplies the closed-ledger control flag and check date; the setup object is closed
            ' and released straight after.
            oSetupData.Read(1)

            'get base currency
            iBaseCurrency = oSetupData("BASE_CURRENCY").value

            ' LockDownInUse and lockDownDate are form-level. lockDownDate is compared later with
            ' each row's collection date.
            If bLockDownVersion = True Then
                LockDownInUse = oSetupData.Fields.Item("CLOSED_LEDGER_DATE_CONTROL_ENABLED").Value
                If LockDownInUse = True Then
                    lockDownDate = oSetupData.Fields.Item("CLOSED_LEDGER_CHECK_DATE").Value
                End If
            End If

            oSetupData.close()
            oSetupData = Nothing


            ' This header object is only a starting value; each row's invoice search replaces it
            ' with the customer's linked headers.
            oHeaderData = oWS.CreateObject("HeaderData")

        Catch ex As Exception
            ' In batch mode the failure is logged to a new file and the method returns at once.
            ' Otherwise an error line is written and execution carries on to open the input file.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                'write to log
                Dim pdir As String = ""
                Dim strtext As String = ""
                ' The timestamp parts are concatenated without zero-padding, so file names vary in
                ' length. The Logon Failures folder must already exist under TxtBoxFailedPath
                ' because StreamWriter does not create folders.
                pdir = Me.TxtBoxFailedPath.Text & "\Logon Failures\" & "Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day _
                                            & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                Dim outputfiletext As New StreamWriter(pdir)
                strtext = "Unable to connect to Sage 50"
                outputfiletext.WriteLine(strtext)
                ' The second line of the log holds the last error text reported by oSDO.
                outputfiletext.WriteLine(oSDO.LastError.text)
                outputfiletext.Close()
                outputfiletext.Dispose()
                outputfiletext = Nothing

                Exit Sub

            Else

                ' irow is still 0 here, so this error carries no row number.
                SubWriteError("Cannot set data objects - connection to Sage failed", irow, "")
            End If

        End Try

        Try
            ' The file is decoded with System.Text.Encoding.Default, the same encoding used again
            ' for the second pass.
            inputfiletext = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

        Catch ex As Exception
            SubWriteError("Unable to open file   " + TxtFileToImport.Text, "", "")

            ' An unopenable file skips both passes and goes straight to the cleanup at jump30.
            GoTo jump30
        End Try

        'get no of records

        'check no of records in file first so prg bar set correctly

        Try
            ' This pass only counts lines, so the progress bar maximum matches the number of rows
            ' the second pass will step through.
            Do While Not inputfiletext.EndOfStream
                inputline = inputfiletext.ReadLine
                iCount = iCount + 1
            Loop
            inputfiletext.Close()
        Catch ex As Exception
            'do nothing
            GoTo jump4
        End Try

' Reached whether or not the counting pass threw. In either case iCount holds the lines counted so
' far.
jump4:

        ' An empty file is reported but not abandoned. The second pass then finds no lines, and
        ' control falls through to cleanup.
        If iCount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If

        ' irow is incremented once per heading line and once per later line, so it reaches iCount
        ' on the last line. The bar value therefore stays within this maximum.
        PrgBar.Maximum = iCount
        PrgBar.Visible = True


        Try
            ' The first reader was closed after counting, so the file is reopened from the start.
            ' irow counts physical lines, so error messages give the file line; with 2 heading
            ' lines, the first data row is reported as row 3.
            inputfiletext = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            irow = 0
            iRecordsinFile = 0

            'checkheading lines
            If IsNumeric(frmValidateDirectDebitstruc.TxtNoOfHeadingLines.Text) = True Then
                If frmValidateDirectDebitstruc.TxtNoOfHeadingLines.Text = "0" Then
                Else

                    For iRecordsinFile = 1 To frmValidateDirectDebitstruc.TxtNoOfHeadingLines.Text
                        inputline = inputfiletext.ReadLine
                        irow = irow + 1
                    Next
                End If
            End If

            Do While Not inputfiletext.EndOfStream

                irow = irow + 1
                inputline = ""

                Dim splitfield As String = ""

                iRecordsinFile = 0
                ' Clearing the array stops fields from a longer previous row showing through when
                ' this row has fewer columns.
                Array.Clear(inputrecord, 0, inputrecord.Length)

                ' Application.DoEvents keeps the form responsive between rows. It also lets other
                ' form events run while the import is still in progress.
                PrgBar.Value = irow
                PrgBar.Refresh()
                Application.DoEvents()


                'remove any commas within quotes in input line
                inputline = inputfiletext.ReadLine
                ' A blank line skips all validation and posting but still advances irow and the
                ' progress bar.
                If Len(inputline) > 0 Then
                    ' replace commas inside quotes so the line can be split on commas
                    If Len(inputline) > 0 Then
                        inputline = ParseCommasInQuotes(inputline)
                    End If

                    ' Fields are split one character at a time on commas. For "A,,B", index 1 gets
                    ' "A" and index 2 gets "". The field after the last comma is stored after the
                    ' loop, giving "B" at index 3.
                    For imdx = 1 To Len(inputline)
                        If Mid(inputline, imdx, 1) = "," Then
                            iRecordsinFile = iRecordsinFile + 1
                            inputrecord(iRecordsinFile) = splitfield
                            splitfield = ""
                        Else
                            splitfield = splitfield & Mid(inputline, imdx, 1)
                        End If
                    Next
                    ' The last field has no closing comma, so it is stored after the loop.
                    ' inputrecord is cleared for each row, so the indexes past a short row's last
                    ' field are empty.
                    iRecordsinFile = iRecordsinFile + 1
                    inputrecord(iRecordsinFile) = splitfield

                    'start sage stuff here

                    'set boolean variables
                    Patamount = 0
                    ' Boolgo starts true for every row and is cleared only by an unrecognised
                    ' status. That keeps such a row out of all ten totals.
                    Boolgo = True
                    ptotalSAinvoiceamount = 0
                    ptotinvoiceamount = 0
                    Patamount = 0
                    iSAinvNo = 0
                    iSApostedNo = 0
                    iSAreceiptNo = 0
                    iSAsplittype = 0

                    'Check Status
                    If IsDBNull(frmValidateDirectDebitstruc.TxtDFStatus.Text) Then
                        SubWriteError("Must specify location of  status in file   ", irow, "")
                    ElseIf frmValidateDirectDebitstruc.TxtDFStatus.Text = vbNullString Then
                        SubWriteError("Must specify location of status   ", irow, "")
                    ElseIf Len(frmValidateDirectDebitstruc.TxtDFStatus.Text) = 0 Then
                        SubWriteError("Must specify location of status in file   ", irow, "")

                    ElseIf Len(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text)) = 0 Then
                        SubWriteError("Status not supplied  ", irow, frmValidateDirectDebitstruc.TxtDFStatus.Text)
                    Else
                        ' Status matching is case-insensitive through UCase. Only these five
                        ' values are accepted; the same UCase text selects the totals, the posting
                        ' path and the memo path below.
                        Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                            Case "PAID"
                            Case "UNPAID"
                            Case "REPRESENTED"
                            Case "REPRESENTED UNPAID"
                            Case "INDEMNITY CLAIMED"
                            Case Else
                                SubWriteError("Status not recognised  ", irow, inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                                Boolgo = False
                        End Select
                    End If

                    ' These per-row flags are reset before the customer and bank lookups set them
                    ' again.
                    BoolOutstanding = False
                    UnMatchedInv = False
                    boolcurrency = False
                    boolaccountfound = False
                    ' check Customer account ref
                    If IsDBNull(frmValidateDirectDebitstruc.TxtDFAccountRef.Text) Then
                        SubWriteError("Must specify location of  customer account ref in file   ", irow, "")
                    ElseIf frmValidateDirectDebitstruc.TxtDFAccountRef.Text = vbNullString Then
                        SubWriteError("Must specify location of customer account ref in file   ", irow, "")
                    ElseIf Len(frmValidateDirectDebitstruc.TxtDFAccountRef.Text) = 0 Then
                        SubWriteError("Must specify location of customer account ref in file   ", irow, "")
                    ElseIf Len(inputrecord(frmValidateDirectDebitstruc.TxtDFAccountRef.Text)) = 0 Then
                        SubWriteError("Customer Account Ref not supplied  ", irow, frmValidateDirectDebitstruc.TxtDFAccountRef.Text)
                    Else
                        ' The 8-character limit applies after trimming. "  AB12  " is looked up as
                        ' "AB12".
                        If Len(Trim(inputrecord(frmValidateDirectDebitstruc.TxtDFAccountRef.Text))) > 8 Then
                            SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", irow, frmValidateDirectDebitstruc.TxtDFAccountRef.Text)
                        Else
                            ' Find positions oSalesRecord on the customer. That current record
                            ' supplies ACCOUNT_REF and the linked headers used later for posting
                            ' and allocation.
                            oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(inputrecord(frmValidateDirectDebitstruc.TxtDFAccountRef.Text))
                            If oSalesRecord.Find(False) = True Then
                                boolaccountfound = True
                                iCustomerCurrency = oSalesRecord.fields.item("CURRENCY").value
                            Else
                                SubWriteError("Customer Account Ref does not exist in Sage 50   ", irow, frmValidateDirectDebitstruc.TxtDFAccountRef.Text)
                                boolaccountfound = False

                            End If

                        End If


                    End If

                    'Check Invoice no and payment amount

                    BoolInvFound = False

                    ' check invoice no
                    If IsDBNull(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) Then
                        SubWriteError("Must specify location of  sage invoice in file   ", irow, "")
                    ElseIf frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text = vbNullString Then
                        SubWriteError("Must specify location of sage invoice in file   ", irow, "")
                    ElseIf Len(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) = 0 Then
                        SubWriteError("Must specify location of sage invoice in file   ", irow, "")
                    ElseIf Len(inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text)) = 0 Then
                        SubWriteError("Sage invoice not supplied  ", irow, frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text)

                    Else

                        ' Unlike the account ref, the invoice number is not trimmed. Its length
                        ' and the INV_REF comparison both use the raw field text.
                        If Len(inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text)) > 30 Then
                            SubWriteError("Sage Invoice No cannot be larger than 30 characters   ", irow, frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text)

                        Else

                            'set current invoice amount to zero

                            ptotinvoiceamount = 0

                            ' check invoice no in sage

                            If boolaccountfound = True Then

                                ' The customer's linked headers are walked from the first record.
                                ' The first non-deleted header with TYPE 1 and an exactly equal
                                ' INV_REF is taken, and the walk stops there.
                                oHeaderData = oSalesRecord.link
                                oHeaderData.movefirst
                                Do

                                    If oHeaderData.fields.item("DELETED_FLAG").value <> True And oHeaderData.fields.item("TYPE").value = 1 Then


                                        If oHeaderData.fields.item("INV_REF").value = inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) Then
                                            BoolInvFound = True

                                            ' The outstanding value is net plus tax minus amount
                                            ' paid. For example, net 100, tax 20 and paid 50 give
                                            ' 70 still owed.
                                            ptotinvoiceamount = oHeaderData.fields.item("NET_AMOUNT").value + oHeaderData.fields.item("TAX_AMOUNT").value - oHeaderData.fields.item("AMOUNT_PAID").value
                                            ' Only the record number of the invoice's first split
                                            ' is kept here. The allocation step walks all of the
                                            ' invoice's splits again later.
                                            oSplitData = oHeaderData.link
                                            oSplitData.movefirst()
                                            iSAinvNo = oSplitData.RecordNumber
                                            iSAreceiptNo = iSAinvNo
                                            Exit Do
                                        End If
                                    End If

                                Loop Until Not oHeaderData.movenext

                                'if invoice not found in sage but payment being imported then dont write error

                                If BoolInvFound = False Then
                                    ' With ChkBoxImportPayment checked, an unmatched invoice is
                                    ' not reported. The row is still posted later as a receipt,
                                    ' but without any allocation.
                                    If frmValidateDirectDebitstruc.ChkBoxImportPayment.Checked = True Then

                                    Else
                                        SubWriteError("Sage invoice not found  ", irow, frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text)

                                    End If

                                End If
                            End If

                        End If

                    End If

                    ' check bank account ref
                    If IsDBNull(frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text) Then
                        SubWriteError("Must specify location of  bank account ref in file   ", irow, "")
                    ElseIf frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text = vbNullString Then
                        SubWriteError("Must specify location of bank account ref in file   ", irow, "")
                    ElseIf Len(frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text) = 0 Then
                        SubWriteError("Must specify location of bank account ref in file   ", irow, "")
                    ElseIf Len(frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text) = 0 Then
                        SubWriteError("Bank Account Ref not supplied  ", irow, frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text)
                    Else
                        ' The bank reference is the text of TxtDFSageBankAccount itself, not a
                        ' column position, so every row posts to the same bank. It must be numeric
                        ' because it is later passed through CInt into BANK_CODE.
                        If Not IsNumeric(frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text) Then
                            SubWriteError("Bank Account Ref must be numeric   ", irow, frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text)

                        Else
                            oBankRecord.Fields.Item("ACCOUNT_REF").Value = frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text
                            If oBankRecord.Find(False) = True Then
                                ' boolaccountfound is shared with the customer lookup. The invoice
                                ' search has already used the customer result, so this assignment
                                ' affects nothing earlier in the row.
                                boolaccountfound = True

                                boolcurrency = True
                                iBankCurrency = oBankRecord.fields.item("CURRENCY").value

                            Else
                                SubWriteError("Bank Account Ref does not exist in Sage 50   ", irow, frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text)
                                boolaccountfound = False

                            End If

                        End If


                    End If

                    ' compare client currency with bank account currency
                    If iBankCurrency <> iCustomerCurrency Then
                        SubWriteError("Bank Account Currency does not match customer currency in Sage 50   ", irow, "")
                    End If

                    ' collection date
                    If IsDBNull(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text) Then
                        SubWriteError("Must specify location of collection date in file  ", irow, "")
                    ElseIf frmValidateDirectDebitstruc.TxtDFCollectionDate.Text = vbNullString Then
                        SubWriteError("Must specify location of collection date in file  ", irow, "")
                    ElseIf Len(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text) = 0 Then
                        SubWriteError("Must specify location of collection date in file  ", irow, "")
                    ElseIf Len(inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)) = 0 Then
                        SubWriteError("Collection Date not supplied  ", irow, frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)
                    Else
                        ' Ten characters fits a date written in a form such as dd/mm/yyyy. IsDate
                        ' then checks that the text parses as a date before any range check.
                        If Len(inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)) > 10 Then
                            SubWriteError("Collection Date cannot be larger than 10 characters  ", irow, frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)
                        Else
                            If IsDate(inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)) = False Then
                                SubWriteError("Collection Date field contains invalid date   ", irow, frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)
                            Else
                                HoldCollectionDateCheck = inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)

                                HoldCollectionDateExportcheck = inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)

                                If LockDownInUse = True Then
                                    ' OutsideOfDate is form-level and is only ever set to True
                                    ' here. A single row dated before the lock-down date leaves it
                                    ' set for the rest of the import.
                                    If HoldCollectionDateCheck < lockDownDate Then
                                        OutsideOfDate = True
                                        SubWriteError("Collection Date field is outside lock down date  ", irow, frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)
                                    End If
                                End If

                                ' The accepted range is 150 years either side of today. The field
                                ' text is converted to a date for each comparison.
                                If inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text) > DateAdd(DateInterval.Year, 150, Date.Today) Then
                                    SubWriteError("Collection Date field is outside of upper range for Sage  ", irow, frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)
                                End If


                                If inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text) < DateAdd(DateInterval.Year, -150, Date.Today) Then
                                    SubWriteError("Collection Date field is outside of lower range for Sage  ", irow, frmValidateDirectDebitstruc.TxtDFCollectionDate.Text)
                                End If

                            End If
                        End If

                    End If

                    HoldPayerName = ""
                    ' The payer column is optional. A blank position or blank value leaves
                    ' HoldPayerName empty without any error.
                    If IsDBNull(frmValidateDirectDebitstruc.TxtDFPayerName.Text) Then
                    ElseIf frmValidateDirectDebitstruc.TxtDFPayerName.Text = vbNullString Then

                    ElseIf Len(frmValidateDirectDebitstruc.TxtDFPayerName.Text) = 0 Then

                    ElseIf Len(Trim(inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text))) = 0 Then
                    Else
                        ' HoldPayerName is not used afterwards; posting and logging read the payer
                        ' column straight from inputrecord.
                        If Len(inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text)) > 60 Then
                            SubWriteError("Payer Reference(Details field) cannot be larger than 60 characters  ", irow, frmValidateDirectDebitstruc.TxtDFPayerName.Text)

                        Else
                            HoldPayerName = inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text)
                        End If
                    End If


                    'check payment amount
                    If IsDBNull(frmValidateDirectDebitstruc.TxtDFAmount.Text) Then
                        SubWriteError("Must specify location of  amount  in file  ", irow, "")
                    ElseIf frmValidateDirectDebitstruc.TxtDFAmount.Text = vbNullString Then
                        SubWriteError("Must specify location of amount in file  ", irow, "")
                    ElseIf Len(frmValidateDirectDebitstruc.TxtDFAmount.Text) = 0 Then
                        SubWriteError("Must specify location of amount  in file  ", irow, "")
                    ElseIf Len(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text)) = 0 Then
                        SubWriteError("Amount not supplied  ", irow, frmValidateDirectDebitstruc.TxtDFAmount.Text)
                    Else
                        If Not IsNumeric(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text)) Then
                            SubWriteError("Amount must be numeric  ", irow, frmValidateDirectDebitstruc.TxtDFAmount.Text)
                        Else

                            ' Zero and anything above 99999999.99 are rejected. Negative amounts
                            ' pass this check.
                            If Trim(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text)) = 0 Or
                            Trim(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text)) > 99999999.99 Then
                                SubWriteError("Amount cannot be 0 or greater than 9999,9999.99 ", irow, frmValidateDirectDebitstruc.TxtDFAmount.Text)
                            Else

                                Patamount = Patamount + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))

                                ' For a matched invoice, the amount goes into the allocated total
                                ' for its status even when it exceeds the outstanding value. With
                                ' 70 outstanding and an amount of 80, the error below is written,
                                ' but the row is still counted and later posted.
                                If Boolgo = True And BoolInvFound = True Then

                                    Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                                        Case "PAID"
                                            decTotalPaidAllocated = decTotalPaidAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                        Case "UNPAID"
                                            decTotalUnPaidAllocated = decTotalUnPaidAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                        Case "REPRESENTED"
                                            decTotalRepresentedAllocated = decTotalRepresentedAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                        Case "REPRESENTED UNPAID"
                                            decTotalRepresentedUnPaidAllocated = decTotalRepresentedUnPaidAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                        Case "INDEMNITY CLAIMED"
                                            decTotalIndemnityClaimedAllocated = decTotalIndemnityClaimedAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                    End Select

                                    ' ptotinvoiceamount is the matched invoice's net plus tax
                                    ' minus paid, worked out during the invoice search.
                                    If Patamount > ptotinvoiceamount Then
                                        SubWriteError("Amount is greater than invoice outstanding value ", irow, frmValidateDirectDebitstruc.TxtDFAmount.Text)
                                    End If


                                End If

                                ' Rows whose invoice was not found, including those let through by
                                ' ChkBoxImportPayment, are counted in the unallocated totals
                                ' instead.
                                If Boolgo = True And BoolInvFound = False Then

                                    Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                                        Case "PAID"
                                            decTotalPaidUnAllocated = decTotalPaidUnAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                        Case "UNPAID"
                                            decTotalUnPaidUnAllocated = decTotalUnPaidUnAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                        Case "REPRESENTED"
                                            decTotalRepresentedUnAllocated = decTotalRepresentedUnAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                        Case "REPRESENTED UNPAID"
                                            decTotalRepresentedUnPaidUnAllocated = decTotalRepresentedUnPaidUnAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                        Case "INDEMNITY CLAIMED"
                                            decTotalIndemnityClaimedUnAllocated = decTotalIndemnityClaimedUnAllocated + CDec(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))
                                    End Select

                                End If

                            End If
                        End If

                    End If
                    'passed validation

                    Application.DoEvents()

                    ' process transactions
                    Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                        ' PAID and REPRESENTED post type otranstypeSA dated on the collection
                        ' date. INDEMNITY CLAIMED posts type oTransTypeSP dated today. All three
                        ' take ACCOUNT_REF from the customer record that oSalesRecord currently
                        ' points at.
                        Case "PAID", "REPRESENTED", "INDEMNITY CLAIMED"
                            'post receipt and allocate
                            'post sa
                            Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                                Case "PAID"
                                    oTransactionPost.Header("TYPE").Value = otranstypeSA
                                    oTransactionPost.Header("DATE").Value = CDate(inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text))
                                    oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oSalesRecord.Fields.Item("ACCOUNT_REF").Value)
                                Case "REPRESENTED"
                                    oTransactionPost.Header("TYPE").Value = otranstypeSA
                                    oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oSalesRecord.Fields.Item("ACCOUNT_REF").Value)
                                    oTransactionPost.Header("DATE").Value = CDate(inputrecord(frmValidateDirectDebitstruc.TxtDFCollectionDate.Text))
                                Case "INDEMNITY CLAIMED"
                                    oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oSalesRecord.Fields.Item("ACCOUNT_REF").Value)
                                    oTransactionPost.Header("DATE").Value = System.DateTime.Now.Date
                                    oTransactionPost.Header("TYPE").Value = oTransTypeSP
                            End Select
                            ' DETAILS and INV_REF are copied from the row's payer and invoice
                            ' columns. BANK_CODE is the numeric bank reference from the structure
                            ' form.
                            oTransactionPost.Header("DETAILS").Value = inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text)
                            oTransactionPost.Header("INV_REF").Value = inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text)
                            oTransactionPost.Header("BANK_CODE").Value = CInt(frmValidateDirectDebitstruc.TxtDFSageBankAccount.Text)
                            'sales Item amounts
                            oSplitData = oTransactionPost.Items.Add
                            oSplitData.Fields.Item("TYPE").Value = CByte(oTransactionPost.Header("TYPE").Value)
                            oSplitData.Fields.Item("NOMINAL_CODE").Value = CStr(oTransactionPost.Header("BANK_CODE").Value)
                            oSplitData.Fields.Item("TAX_CODE").Value = 9
                            oSplitData.Fields.Item("NET_AMOUNT").Value = CDbl(inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text))

                            oSplitData.Fields.Item("TAX_AMOUNT").Value = 0.0
                            oSplitData.Fields.Item("DATE").Value = CDate(oTransactionPost.Header("DATE").Value)
                            oSplitData.Fields.Item("DETAILS").Value = CStr(oTransactionPost.Header("DETAILS").Value)
                            ' Update posts the transaction. Success and failure messages are
                            ' written only for PAID and REPRESENTED, so an INDEMNITY CLAIMED
                            ' posting logs nothing here.
                            Try
                                'call post method
                                If oTransactionPost.Update Then

                                    Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                                        Case "PAID"
                                            SubWriteImport("Sales Receipt posted   " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                            'write to log
                                        Case "REPRESENTED"
                                            SubWriteImport("Sales Receipt posted   " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                    End Select

                                Else

                                    Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                                        Case "PAID"
                                            SubWriteImportError("Sales Receipt posting failed   " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                            'write to log
                                            SubWriteError("Sales Receipt posting failed   " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                        Case "REPRESENTED"
                                            SubWriteImportError("Sales Receipt posting failed   " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                            'write to log
                                            SubWriteError("Sales Receipt posting failed   " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                    End Select


                                End If

                            Catch ex As Exception


                                Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                                    Case "PAID"
                                        SubWriteImportError("Sales Receipt posting failed   " & ex.Message & " " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                        'write to log
                                        SubWriteError("Sales Receipt posting failed   " & ex.Message & " " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                    Case "REPRESENTED"
                                        SubWriteImportError("Sales Receipt posting failed   " & ex.Message & " " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                        'write to log
                                        SubWriteError("Sales Receipt posting failed   " & ex.Message & " " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text), "", "")
                                End Select


                            End Try

                            ' allocate payment
                            If (UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text)) = "PAID" Or UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text)) = "REPRESENTED") And BoolInvFound Then
                                ' PostingNumber refers to the receipt just posted by Update.
                                ' Reading that header gives FIRST_SPLIT, the receipt split that
                                ' AllocatePayment draws from.
                                iSApostedNo = oTransactionPost.PostingNumber
                                oSplitData = Nothing
                                oSplitData = oWS.CreateObject("SplitData")
                                oSplitData = Nothing
                                oHeaderData = oWS.CreateObject("HeaderData")
                                oHeaderData.Read(iSApostedNo)
                                iSAsplittype = CInt(oHeaderData.Fields.Item("FIRST_SPLIT").Value)
                                oHeaderData = Nothing
                                oSplitData = Nothing
                                oHeaderData = oWS.CreateObject("HeaderData")


                                ' This second walk matches as the first one did, a non-deleted
                                ' type 1 header with the field's INV_REF, and stops at the first.
                                oHeaderData = oSalesRecord.link
                                oHeaderData.movefirst


                                Do

                                    If oHeaderData.fields.item("DELETED_FLAG").value <> True And oHeaderData.fields.item("TYPE").value = 1 And oHeaderData.fields.item("INV_REF").value = inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) Then
                                        ' The allocation budget starts at the row amount and is
                                        ' used up split by split across the matched invoice.
                                        ptotalSAinvoiceamount = inputrecord(frmValidateDirectDebitstruc.TxtDFAmount.Text)
                                        oSplitData = oHeaderData.link
                                        Do
                                            ' Each invoice split's outstanding value is net plus
                                            ' tax minus amount paid.
                                            PtotalSaPatAmount = CDec(oSplitData.fields.item("NET_AMOUNT").value) + CDec(oSplitData.fields.item("TAX_AMOUNT").value) - CDec(oSplitData.fields.item("AMOUNT_PAID").value)

                                            ' Allocation is capped at what remains of the row
                                            ' amount. With 150 to allocate and splits owing 100
                                            ' then 80, the first split gets 100 (leaving 50) and
                                            ' the second gets 50 (leaving 0).
                                            If PtotalSaPatAmount > ptotalSAinvoiceamount Then
                                                PtotalSaPatAmount = ptotalSAinvoiceamount
                                                ptotalSAinvoiceamount = 0
                                            Else
                                                ptotalSAinvoiceamount = ptotalSAinvoiceamount - PtotalSaPatAmount
                                            End If

                                            ' Splits with nothing outstanding are passed over
                                            ' without calling AllocatePayment.
                                            If PtotalSaPatAmount > 0 Then
                                                'allocate it 
                                                'sales
                                                If oTransactionPost.AllocatePayment(oSplitData.fields.item("TRAN_NUMBER").value, iSAsplittype, PtotalSaPatAmount, System.DateTime.Now) Then
                                                    ' The allocation is dated now. The receipt itself
                                                    ' keeps the collection date.
                                                    SubWriteImport("Sales Allocation posted   " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text) & "    Split SA: " & Str(iSAsplittype) & "  INV: " & Str(iSAinvNo), "", "")
                                                    'write to log
                                                Else
                                                    SubWriteImportError("Sales Allocation posting failed  " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text) & "    Split SA: " & Str(iSAsplittype) & "  INV: " & Str(iSAinvNo), "", "")
                                                    'write to log

                                                    SubWriteError("Sales Allocation posting failed " & oSDO.lasterror.code, irow, "")

                                                End If
                                            End If

                                            ' Once the budget reaches zero, the remaining splits
                                            ' are left untouched.
                                            If ptotalSAinvoiceamount = 0 Then
                                                Exit Do
                                            End If

                                        Loop Until Not oSplitData.movenext
                                        ' Only the first matching invoice header is allocated
                                        ' against, the same header the earlier invoice search
                                        ' matched.
                                        Exit Do
                                    End If
                                Loop Until Not oHeaderData.movenext

                                '  end of allocate payment


                                If ptotalSAinvoiceamount <> 0 Then
                                    ' Any amount left over could not be placed on the invoice's
                                    ' splits. For example, 150 received against 120 outstanding
                                    ' leaves 30, reported here with the last error code from oSDO.
                                    SubWriteImportError("Sales Allocation posting failed  " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFPayerName.Text) & " failed to allocate full amount - remaining " & Str(ptotalSAinvoiceamount), "", "")
                                    'write to log
                                    SubWriteError("Sales Allocation posting failed to allocate full amount - remaining " & Str(ptotalSAinvoiceamount) & " " & oSDO.lasterror.code, irow, "")
                                End If

                            End If

                    End Select

                    Application.DoEvents()

                    ' oSalesRecord is looked up again by the trimmed account ref so the memo edit
                    ' applies to this row's customer. The line added holds the current time, the
                    ' status, the invoice number and the client column.
                    Select Case UCase(inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text))
                        Case "UNPAID", "REPRESENTED UNPAID", "INDEMNITY CLAIMED"
                            Try
                                oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(inputrecord(frmValidateDirectDebitstruc.TxtDFAccountRef.Text))
                                If oSalesRecord.Find(False) Then
                                    oSalesRecord.Edit()
                                    ' A newline is added only when the memo already has text, so
                                    ' an empty memo does not begin with a blank line.
                                    If oSalesRecord.Memo.ToString.Length > 0 Then
                                        oSalesRecord.Memo += vbNewLine
                                    End If
                                    ' The client column is read only here and is not validated
                                    ' above, so its position must still be a valid index.
                                    oSalesRecord.Memo += Date.Now.ToShortDateString + " " + Date.Now.ToShortTimeString + " - " + inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text) + "Transaction :" + inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) + " For Client " + inputrecord(frmValidateDirectDebitstruc.TxtDFClient.Text)

                                    Try
                                        ' Update commits the memo edit. A failure or exception is
                                        ' logged, and the row loop carries on with the next line.
                                        If oSalesRecord.update Then
                                            SubWriteImport("Customer Memo Updated  " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text) & " For Client " & inputrecord(frmValidateDirectDebitstruc.TxtDFClient.Text), "", "")
                                        Else
                                            SubWriteImportError("Customer Memo Update Failed  " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text) & " For Client " & inputrecord(frmValidateDirectDebitstruc.TxtDFClient.Text), "", "")
                                        End If

                                    Catch ex5 As Exception
                                        SubWriteImportError("Customer Memo Update Failed  " & ex5.Message & "  " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text) & " For Client " & inputrecord(frmValidateDirectDebitstruc.TxtDFClient.Text), "", "")
                                    End Try

                                Else
                                    SubWriteImportError("Customer Record Not Found : " & inputrecord(frmValidateDirectDebitstruc.TxtDFAccountRef.Text), "", "")

                                End If

                            Catch ex3 As Exception
                                'write to log
                                SubWriteImportError("Customer Memo Update Failed  " & inputrecord(frmValidateDirectDebitstruc.TxtDFCommentInvNo.Text) & " : " & inputrecord(frmValidateDirectDebitstruc.TxtDFStatus.Text) & " For Client " & inputrecord(frmValidateDirectDebitstruc.TxtDFClient.Text), "", "")
                            End Try

                    End Select

                    ' The grid is reformatted on every row. It must already have at least four
                    ' columns, since columns 1 to 3 are hidden by index.
                    DataGridImport.Columns(0).HeaderText = "Direct Debit Import Details"
                    DataGridImport.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    DataGridImport.Columns(0).FillWeight = 100

                    'hide other datagrid columns
                    DataGridImport.Columns(1).Visible = False
                    DataGridImport.Columns(2).Visible = False
                    DataGridImport.Columns(3).Visible = False
                    'end sage stuff SA

                    oHeaderData = Nothing
                    ' A new TransactionPost is created for each row, so the next posting starts
                    ' with no header values or split items left from this one.
                    oSplitData = Nothing
                    oTransactionPost = Nothing

                    'SA
                    oTransactionPost = oWS.createobject("TransactionPost")
                    'SA end

                    oCustomer = Nothing

                End If

                ' The bar value is set again after the row's work, matching the value set at the
                ' start of the row.
                PrgBar.Refresh()
                PrgBar.Value = irow
                Application.DoEvents()

            Loop

            ' This Close runs only when the row loop finishes without an exception.
            Try
                inputfiletext.Close()
            Catch ex As Exception
                'do nothing
            End Try

        Catch ex As Exception
            ' Any exception that escapes a row ends the import here. Its message is written to
            ' both the import log and the error log, and later rows are not read.
            SubWriteImportError(ex.Message, "", "")
            SubWriteError(ex.Message, "", "")

        End Try

        ' Closing again covers the path where the outer Catch ran before the inner Close. Calling
        ' Close on an already closed reader has no further effect.
        Try
            inputfiletext.Close()
        Catch ex As Exception
            'do nothing
        End Try

' Reached after a normal import, after the outer Catch, or directly when the input file could not
' be opened.
jump30:

        frmValidateDirectDebitstruc.Close()

        ' The data objects are released so nothing from this import is held after the method
        ' returns. The next import creates them all afresh in its first Try block.
        oCostCode = Nothing
        oCustomer = Nothing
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
        inputfiletext = Nothing
        ' The bar is hidden at the end of every path through the method that reaches jump30.
        PrgBar.Visible = False
        'end sage stuff

    End Sub

End Class
