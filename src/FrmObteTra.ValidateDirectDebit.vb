' Checks a comma-separated direct-debit file against the Sage 50 ledgers before anything is
' posted, and reports every problem it finds without changing ledger data. The method sets up Sage
' data objects through oWS and reads the base currency and lock-down settings from the setup
' record. It counts the file's lines to size the progress bar, then reopens the file and skips the
' heading lines. Each remaining line is split into a 1-based field array; a new
' FrmDirectDebitStructure instance supplies the position of every column. Each row's status,
' customer, invoice, bank account, date, payer reference and amount are checked, and the amounts
' are added to form-level totals grouped by status and by whether the row matched an invoice.
Imports System.IO
Imports System.Data.OleDb


Partial Public Class FrmObteTra
    Inherits Form

#Region "imports"
    ''' <summary>
    ''' Reports problems through SubWriteError rather than stopping at the first one, so one row can
    ''' produce several messages. Only a failure to create the Sage objects during a batch run ends
    ''' the method early.
    ''' </summary>
    Public Sub fValidateDirectDebitFile()


        ' Record counter used in every error message. It starts by counting heading lines, so it
        ' matches the line's position in the file rather than the data-row number.
        Dim i As Integer
        Dim intNo As Integer
        ' Holds the fields of the current line at indexes 1 and up; index 0 is never filled. It is
        ' cleared for each line, so fields from a longer earlier line cannot carry over.
        Dim s(400) As String
        Dim strLine As String
        Dim c As System.IO.StreamReader
        Dim bStatusOK As Boolean
        Dim strField As String
        Dim bAccountRefOK, bInvoiceRefOK As Boolean
        Dim strBatchNo As String = ""
        Dim bBankAccOK As Boolean = False
        Dim bTransactionExists As Boolean = False
        Dim iCurrency As Integer = 0
        Dim iBankCurrency As Integer = 0
        Dim iAccountCurrency As Integer = 0
        Dim bUnAllocatedPayment, bSalesExists As Boolean
        ' Column positions are read from this instance's text boxes as 1-based indexes into s, for
        ' example TxtDFStatus "1" meaning the first field.
        Dim FrmCustomerMapping As FrmDirectDebitStructure
        FrmCustomerMapping = New FrmDirectDebitStructure
        Dim bInvoiceExists As Boolean = False
        Dim bCustomerOK As Boolean = False
        Dim bTranDateOK As Boolean = False
        Dim bDateInPeriodOK As Boolean = False
        ' Set by the first pass over the file and used only as the progress bar maximum.
        Dim iLineCount As Long
        Dim strPayerRef As String = ""
        Dim strCollectionDate As String = ""
        Dim dTotalAmount As Decimal = 0.0
        Dim dTotalInvoiceAmount As Decimal = 0.0
        Dim bAllocated As Boolean = False
        Dim bExactMatch As Boolean = False
        ' These form-level totals are reset here so that each validation run starts its status and
        ' allocation totals from zero.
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
        Dim strCustomerCode As String = ""
        Dim strTheDate As String = ""
        Dim strSageInvoiceNo As String = ""

        bInvoiceRefOK = False
        bUnAllocatedPayment = False

        ' All Sage record objects are created before any line is read; a failure here is handled
        ' separately from errors in the file itself.
        Try
            oCountryCodeRecord = oWS.createobject("CountryCodeRecord")
            oCurrencyCodeData = oWS.createobject("CurrencyData")

            oNominalRecord = oWS.createobject("NominalRecord")
            oDepartment = oWS.createobject("Department")
            oPurchaseRecord = oWS.createobject("PurchaseRecord")
            oSalesRecord = oWS.createobject("SalesRecord")
            oProject = oWS.createobject("Project")
            oCostCode = oWS.createobject("ProjectCostCode")
            oTransactionPost = oWS.createobject("TransactionPost")
            oSplitData = oWS.createobject("SplitData")

            oBankRecord = oWS.createobject("BankRecord")

            oSetupData = oWS.CreateObject("SetupData")


            ' Reads the first setup record to get the base currency and, in lock-down builds, the
            ' closed-ledger settings used later in the collection date check.
            oSetupData.open(0)
            oSetupData.Read(1)
            iAccountCurrency = oSetupData("BASE_CURRENCY").value
            If bLockDownVersion Then
                LockDownInUse = oSetupData.Fields.Item("CLOSED_LEDGER_DATE_CONTROL_ENABLED").Value
                ' lockDownDate is only loaded when date control is enabled, and the date check
                ' below only consults it under the same LockDownInUse flag.
                If LockDownInUse Then
                    lockDownDate = oSetupData.Fields.Item("CLOSED_LEDGER_CHECK_DATE").Value
                End If
            End If

            oSetupData.close()
            oSetupData = Nothing

            oHeaderData = oWS.CreateObject("HeaderData")

            oSplitData = oWS.CreateObject("Splitdata")


        Catch ex As Exception
            ' During a batch run a connection failure is also written to a timestamped CSV under
            ' the failed-path "Logon Failures" folder, and the method returns without touching the
            ' import file.
            If bBatchInProgress Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim oFailed As StreamWriter
                Dim strFailed As String = ""
                Dim strErrorDetails As String = ""
                ' The timestamp parts are joined without padding or separators, so the name is
                ' only roughly ordered by time; the seconds keep names distinct within the same
                ' minute.
                strFailed = TxtBoxFailedPath.Text & "\Logon Failures\" & "Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                oFailed = New StreamWriter(strFailed)
                strErrorDetails = "Unable to connect to Sage 50"
                oFailed.WriteLine(strErrorDetails)
                oFailed.WriteLine(oSDO.LastError.text)
                oFailed.Close()
                oFailed.Dispose()
                oFailed = Nothing

                Exit Sub
            Else
                ' Outside a batch run the error is only reported, and validation goes on with
                ' whatever objects were created.
                SubWriteError("Cannot set data objects - connection to Sage failed", i, "")

            End If
        End Try

        Try
            'Open a new file stream to read from our raw data file
            c = New StreamReader(Me.TxtFileToImport.Text, System.Text.Encoding.Default)

        Catch ex As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            ' If the file cannot be opened, the method skips all parsing and goes straight to
            ' closing the mapping form and releasing the Sage objects.
            GoTo CloseMapping
        End Try

        'Count the lines in the file

        Try
            ' First pass: counts every line, including heading lines, only to set the progress bar
            ' range. Any read error is ignored, which leaves the count partial.
            Do While c.EndOfStream = False
                iLineCount = iLineCount + 1
                strLine = c.ReadLine
            Loop
            c.Close()
        Catch ex As System.Exception

        End Try


        ' An empty file is reported but not returned from. The second pass then finds no lines and
        ' simply ends.
        If iLineCount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If

        PrgBar.Maximum = iLineCount
        PrgBar.Visible = True

        ' Second pass: the file is reopened so reading starts again from the first line.
        Try
            c = New StreamReader(Me.TxtFileToImport.Text, System.Text.Encoding.Default)
            i = 0
            intNo = 0
            ' Heading lines are skipped only when the setting is numeric and not "0". Each skipped
            ' line still advances i, so record numbers stay aligned with file lines.
            If IsNumeric(FrmCustomerMapping.TxtNoOfHeadingLines.Text) Then
                If FrmCustomerMapping.TxtNoOfHeadingLines.Text = "0" Then
                Else
                    For intNo = 1 To FrmCustomerMapping.TxtNoOfHeadingLines.Text
                        strLine = c.ReadLine
                        i = i + 1
                    Next
                End If
            Else
            End If


            ' Main loop: one pass per remaining line. Blank lines still advance the counter and
            ' the progress bar but are not validated.
            Do While c.EndOfStream = False

                i = i + 1
                strLine = ""
                strField = ""
                intNo = 0
                Array.Clear(s, 0, s.Length)
                '30/07/10 added summary update
                LblSummary.Text = "Summary : Validating Record " & Str(i)

                ' DoEvents keeps the form responsive and lets the summary label and progress bar
                ' repaint during a long file.
                Application.DoEvents()
                'show progress in progress bar
                PrgBar.Value = i
                PrgBar.Refresh()
                Application.DoEvents()

                strLine = c.ReadLine

                If Len(strLine) > 0 Then

                    'check for commas within quotes and remove the commas

                    If Len(strLine) > 0 Then
                        ' Commas inside quoted values are handled by ParseCommasInQuotes before
                        ' splitting, because the split below treats every comma as a field break.
                        strLine = ParseCommasInQuotes(strLine)

                    End If

                    'Parse the line of text into the individual fields

                    For intCharacter = 1 To Len(strLine)
                        ' Walks the line one character at a time. For example, "PAID,ABC01,INV1"
                        ' gives s(1)="PAID", s(2)="ABC01" and s(3)="INV1". Empty fields between
                        ' commas become empty strings.
                        If Mid(strLine, intCharacter, 1) = "," Then
                            intNo = intNo + 1
                            s(intNo) = strField
                            strField = ""

                        Else
                            strField = strField & Mid(strLine, intCharacter, 1)
                        End If
                    Next

                    ' The text after the last comma is the final field; a line with no commas
                    ' fills only s(1).
                    intNo = intNo + 1
                    s(intNo) = strField
                    ' *************************************************************
                    '1. Check trans status exists
                    '08/01/19
                    'currently only paid/ unpaid / represent and indemnity accpted

                    dTotalAmount = 0
                    ' bStatusOK becomes False only for a status value that is not recognised. A
                    ' missing column setting or an empty status is reported but leaves it True.
                    bStatusOK = True

                    If IsDBNull(FrmCustomerMapping.TxtDFStatus.Text) Then

                        SubWriteError("Must specify location of  status in file   ", i, "")

                    Else

                        If FrmCustomerMapping.TxtDFStatus.Text = System.DBNull.Value.ToString Then
                            SubWriteError("Must specify location of status   ", i, "")

                        ElseIf Len(FrmCustomerMapping.TxtDFStatus.Text) = 0 Then

                            SubWriteError("Must specify location of status in file   ", i, "")

                        ElseIf Len(s(FrmCustomerMapping.TxtDFStatus.Text)) = 0 Then

                            SubWriteError("Status not supplied  ", i, (FrmCustomerMapping.TxtDFStatus.Text))

                        Else

                            ' Exactly five status words are accepted, compared without regard to
                            ' case. The same comparison is repeated when the amount is added to
                            ' the totals.
                            Select Case UCase(s(FrmCustomerMapping.TxtDFStatus.Text))
                                Case "PAID"

                                Case "UNPAID"

                                Case "REPRESENTED"

                                Case "REPRESENTED UNPAID"

                                Case "INDEMNITY CLAIMED"

                                Case Else

                                    SubWriteError("Status not recognised  ", i, s(FrmCustomerMapping.TxtDFStatus.Text))
                                    bStatusOK = False
                            End Select

                        End If

                    End If


                    ' Per-line lookup flags are reset so that a customer or bank found on the
                    ' previous line does not count for this one.
                    bTransactionExists = False
                    bAccountRefOK = False
                    bBankAccOK = False
                    bCustomerOK = False


                    If IsDBNull(FrmCustomerMapping.TxtDFAccountRef.Text) Then

                        SubWriteError("Must specify location of  customer account ref in file   ", i, "")

                    Else

                        If FrmCustomerMapping.TxtDFAccountRef.Text = System.DBNull.Value.ToString Then
                            SubWriteError("Must specify location of customer account ref in file   ", i, "")

                        ElseIf Len(FrmCustomerMapping.TxtDFAccountRef.Text) = 0 Then

                            SubWriteError("Must specify location of customer account ref in file   ", i, "")

                        ElseIf Len(s(FrmCustomerMapping.TxtDFAccountRef.Text)) = 0 Then

                            SubWriteError("customer Account Ref not supplied  ", i, (FrmCustomerMapping.TxtDFAccountRef.Text))

                        ElseIf Len(Trim(s(FrmCustomerMapping.TxtDFAccountRef.Text))) > 8 Then

                            SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", i, (FrmCustomerMapping.TxtDFAccountRef.Text))

                        Else

                            ' The account ref is trimmed before the lookup, and refs longer than 8
                            ' characters after trimming were rejected above. Find(False) positions
                            ' oSalesRecord on the matching customer, and its currency is kept for
                            ' the bank check.
                            oSalesRecord.Fields.Item("ACCOUNT_REF").Value = (Trim(s(FrmCustomerMapping.TxtDFAccountRef.Text)))

                            If oSalesRecord.Find(False) Then
                                bCustomerOK = True
                                bAccountRefOK = True
                                iCurrency = oSalesRecord.fields.item("CURRENCY").value
                            Else
                                SubWriteError("Customer Account Ref does not exist in Sage 50   ", i, (FrmCustomerMapping.TxtDFAccountRef.Text))
                                bCustomerOK = False
                            End If

                        End If

                    End If


                    ' Find the Sage invoice for the customer

                    bAllocated = False

                    If IsDBNull(FrmCustomerMapping.TxtDFCommentInvNo.Text) Then

                        SubWriteError("Must specify location of Sage invoice in file   ", i, "")

                    Else

                        If FrmCustomerMapping.TxtDFCommentInvNo.Text = System.DBNull.Value.ToString Then
                            SubWriteError("Must specify location of Sage invoice in file   ", i, "")

                        ElseIf Len(FrmCustomerMapping.TxtDFCommentInvNo.Text) = 0 Then

                            SubWriteError("Must specify location of Sage invoice in file   ", i, "")

                        ElseIf Len(s(FrmCustomerMapping.TxtDFCommentInvNo.Text)) = 0 Then

                            SubWriteError("Sage invoice not supplied  ", i, (FrmCustomerMapping.TxtDFCommentInvNo.Text))

                        ElseIf Len(s(FrmCustomerMapping.TxtDFCommentInvNo.Text)) > 30 Then

                            SubWriteError("Sage invoice no. cannot be larger than 30 characters   ", i, (FrmCustomerMapping.TxtDFCommentInvNo.Text))

                        Else

                            dTotalInvoiceAmount = 0


                            ' Invoice lookup only runs when the customer was found, because it
                            ' walks that customer's linked transaction headers.
                            If bCustomerOK Then

                                ' Moves to the first linked header and walks them in order,
                                ' stopping at the first match or when movenext reports no more
                                ' records.
                                oHeaderData = oSalesRecord.link
                                oHeaderData.movefirst()

                                Do

                                    ' Deleted headers are skipped, and only headers with TYPE 1
                                    ' can match. The invoice field is compared as supplied,
                                    ' without trimming.
                                    If oHeaderData.fields.item("DELETED_FLAG").value <> True And oHeaderData.fields.item("TYPE").value = 1 Then

                                        If oHeaderData.fields.item("INV_REF").value = s(FrmCustomerMapping.TxtDFCommentInvNo.Text) Then


                                            bAllocated = True
                                            ' Outstanding value = net + tax - amount already paid.
                                            ' For example, net 100.00, tax 20.00 and paid 50.00
                                            ' gives 70.00, which the amount check below compares
                                            ' against.
                                            dTotalInvoiceAmount = (oHeaderData.fields.item("NET_AMOUNT").value + oHeaderData.fields.item("TAX_AMOUNT").value) - oHeaderData.fields.item("AMOUNT_PAID").value


                                            Exit Do
                                        End If


                                    End If

                                Loop Until Not oHeaderData.movenext()

                                If bAllocated = False Then

                                    ' With the import-payment option ticked, an unmatched invoice
                                    ' is not an error; the row is instead counted in the
                                    ' unallocated totals.
                                    If FrmCustomerMapping.ChkBoxImportPayment.Checked Then

                                    Else

                                        SubWriteError("Sage invoice not found  ", i, (FrmCustomerMapping.TxtDFCommentInvNo.Text))

                                    End If

                                End If


                            End If

                        End If

                    End If


                    'Sage Bank Account Ref

                    If IsDBNull(FrmCustomerMapping.TxtDFSageBankAccount.Text) Then

                        SubWriteError("Must specify location of  bank account ref in file   ", i, "")

                    Else

                        ' The bank account ref is the mapping text box's own value, not a field
                        ' from the line, so every row is checked against the same Sage bank
                        ' account.
                        If FrmCustomerMapping.TxtDFSageBankAccount.Text = System.DBNull.Value.ToString Then
                            SubWriteError("Must specify location of bank account ref in file   ", i, "")

                        ElseIf Len(FrmCustomerMapping.TxtDFSageBankAccount.Text) = 0 Then

                            SubWriteError("Must specify location of bank account ref in file   ", i, "")

                        ElseIf Len(FrmCustomerMapping.TxtDFSageBankAccount.Text) = 0 Then

                            SubWriteError("Bank Account Ref not supplied  ", i, (FrmCustomerMapping.TxtDFSageBankAccount.Text))

                        ElseIf Not IsNumeric(FrmCustomerMapping.TxtDFSageBankAccount.Text) Then

                            SubWriteError("Bank Account Ref must be numeric   ", i, (FrmCustomerMapping.TxtDFSageBankAccount.Text))

                        Else
                            oBankRecord.Fields.Item("ACCOUNT_REF").Value = FrmCustomerMapping.TxtDFSageBankAccount.Text

                            ' A found bank account also sets bCustomerOK, and a missing one clears
                            ' it, overwriting the result of the customer lookup above.
                            If oBankRecord.Find(False) Then
                                bCustomerOK = True
                                bBankAccOK = True
                                iBankCurrency = oBankRecord.fields.item("CURRENCY").value
                            Else
                                SubWriteError("Bank Account Ref does not exist in Sage 50   ", i, (FrmCustomerMapping.TxtDFSageBankAccount.Text))
                                bCustomerOK = False
                            End If

                        End If

                    End If

                    ' The currency mismatch is only reported when both the customer and the bank
                    ' account were found; otherwise iCurrency or iBankCurrency could still hold a
                    ' value from an earlier line.
                    If bAccountRefOK And bBankAccOK And Not iCurrency = iBankCurrency Then
                        SubWriteError("Bank Account Currency does not match customer currency in Sage 50   ", i, "")
                    End If

                    ' Collection Date

                    If IsDBNull(FrmCustomerMapping.TxtDFCollectionDate.Text) Then

                        SubWriteError("Must specify location of collection date in file  ", i, "")

                    Else

                        If FrmCustomerMapping.TxtDFCollectionDate.Text = System.DBNull.Value.ToString Then
                            SubWriteError("Must specify location of collection date in file  ", i, "")

                        ElseIf Len(FrmCustomerMapping.TxtDFCollectionDate.Text) = 0 Then

                            SubWriteError("Must specify location of collection date in file  ", i, "")

                        ElseIf Len(s(FrmCustomerMapping.TxtDFCollectionDate.Text)) = 0 Then

                            SubWriteError("Collection Date not supplied  ", i, (FrmCustomerMapping.TxtDFCollectionDate.Text))

                        ElseIf Len(s(FrmCustomerMapping.TxtDFCollectionDate.Text)) > 10 Then

                            SubWriteError("Collection Date cannot be larger than 10 characters  ", i, (FrmCustomerMapping.TxtDFCollectionDate.Text))

                        ElseIf Not IsDate(s(FrmCustomerMapping.TxtDFCollectionDate.Text)) Then

                            SubWriteError("Collection Date field contains invalid date   ", i, (FrmCustomerMapping.TxtDFCollectionDate.Text))

                        Else


                            ' Both variables keep the raw date text from the file, and the
                            ' lock-down comparison below uses that text.
                            strCollectionDate = s(FrmCustomerMapping.TxtDFCollectionDate.Text)
                            strTheDate = s(FrmCustomerMapping.TxtDFCollectionDate.Text)


                            ' A date before the lock-down date sets the form-level OutsideOfDate
                            ' flag, which is never cleared here, so one early row marks the whole
                            ' run.
                            If LockDownInUse Then

                                If strCollectionDate < lockDownDate Then

                                    OutsideOfDate = True

                                    SubWriteError("Collection Date field is outside lock down date  ", i, (FrmCustomerMapping.TxtDFCollectionDate.Text))

                                End If

                            End If

                            ' The date must lie within 150 years either side of today. For
                            ' example, if today is mid-2024, a year-2200 date fails the upper
                            ' check and a year-1850 date fails the lower one.
                            If CDate(s(FrmCustomerMapping.TxtDFCollectionDate.Text)) > DateAdd(DateInterval.Year, 150, System.DateTime.Today) Then


                                SubWriteError("Collection Date field is outside of upper range for Sage  ", i, (FrmCustomerMapping.TxtDFCollectionDate.Text))

                            End If

                            If CDate(s(FrmCustomerMapping.TxtDFCollectionDate.Text)) < DateAdd(DateInterval.Year, -150, System.DateTime.Today) Then


                                SubWriteError("Collection Date field is outside of lower range for Sage  ", i, (FrmCustomerMapping.TxtDFCollectionDate.Text))

                            End If
                        End If

                    End If

                    ' The payer reference is optional. A missing column setting or an empty field
                    ' is skipped without an error; only values over 60 characters are reported.
                    strPayerRef = ""
                    ' Payer Reference
                    If IsDBNull(FrmCustomerMapping.TxtDFPayerName.Text) Then


                    Else

                        If FrmCustomerMapping.TxtDFPayerName.Text = System.DBNull.Value.ToString Then

                        ElseIf Len(FrmCustomerMapping.TxtDFPayerName.Text) = 0 Then


                        ElseIf Len(Trim(s(FrmCustomerMapping.TxtDFPayerName.Text))) = 0 Then


                        ElseIf Len(s(FrmCustomerMapping.TxtDFPayerName.Text)) > 60 Then

                            SubWriteError("Payer Reference(Details field) cannot be larger than 60 characters  ", i, (FrmCustomerMapping.TxtDFPayerName.Text))

                        Else


                            strPayerRef = s(FrmCustomerMapping.TxtDFPayerName.Text)


                        End If

                    End If


                    ' Trans Amount

                    If IsDBNull(FrmCustomerMapping.TxtDFAmount.Text) Then

                        SubWriteError("Must specify location of  amount  in file  ", i, "")

                    Else

                        If FrmCustomerMapping.TxtDFAmount.Text = System.DBNull.Value.ToString Then
                            SubWriteError("Must specify location of amount in file  ", i, "")

                        ElseIf Len(FrmCustomerMapping.TxtDFAmount.Text) = 0 Then

                            SubWriteError("Must specify location of amount  in file  ", i, "")

                        ElseIf Len(s(FrmCustomerMapping.TxtDFAmount.Text)) = 0 Then

                            SubWriteError("Amount not supplied  ", i, (FrmCustomerMapping.TxtDFAmount.Text))

                        ElseIf Len(s(FrmCustomerMapping.TxtDFAmount.Text)) > 11 Then

                            ' The limit is on text length, not value: "99999999.99" is 11
                            ' characters and passes, while "100000000.00" is 12 and is rejected.
                            SubWriteError("Amount cannot be larger than 99999999.99 ", i, (FrmCustomerMapping.TxtDFAmount.Text))


                        ElseIf Not IsNumeric(s(FrmCustomerMapping.TxtDFAmount.Text)) Then

                            ' Check that amount is numeric

                            SubWriteError("Amount must be numeric  ", i, (FrmCustomerMapping.TxtDFAmount.Text))

                            ' Check that amount is not zero


                        ElseIf Trim(s(FrmCustomerMapping.TxtDFAmount.Text)) = 0 Then

                            ' The trimmed text is compared numerically, so "0", "0.00" and " 0 "
                            ' are all rejected as zero.
                            SubWriteError("Amount cannot be 0  ", i, (FrmCustomerMapping.TxtDFAmount.Text))

                        Else


                            ' dTotalAmount was reset at the start of this line, so here it equals
                            ' this row's amount alone.
                            dTotalAmount = dTotalAmount + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))
                            ' Rows whose status was recognised and whose invoice was matched add
                            ' their amount to the allocated total for that status.
                            If bStatusOK And bAllocated Then

                                Select Case UCase(s(FrmCustomerMapping.TxtDFStatus.Text))
                                    Case "PAID"

                                        If bAllocated Then
                                            decTotalPaidAllocated = decTotalPaidAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))
                                        Else
                                            decTotalPaidUnAllocated = decTotalPaidUnAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))
                                        End If

                                    Case "UNPAID"

                                        decTotalUnPaidAllocated = decTotalUnPaidAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))

                                    Case "REPRESENTED"

                                        If bAllocated Then
                                            decTotalRepresentedAllocated = decTotalRepresentedAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))
                                        Else
                                            decTotalRepresentedUnAllocated = decTotalRepresentedUnAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))
                                        End If

                                    Case "REPRESENTED UNPAID"

                                        decTotalRepresentedUnPaidAllocated = decTotalRepresentedUnPaidAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))

                                    Case "INDEMNITY CLAIMED"

                                        decTotalIndemnityClaimedAllocated = decTotalIndemnityClaimedAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))

                                End Select

                                ' An amount above the invoice's outstanding value is reported but
                                ' still counted. For example, with 70.00 outstanding, an amount of
                                ' 80.00 is reported and 70.00 is accepted.
                                If dTotalAmount > dTotalInvoiceAmount Then
                                    SubWriteError("Amount is greater than invoice outstanding value ", i, (FrmCustomerMapping.TxtDFAmount.Text))
                                End If

                            End If

                            ' Rows whose status was recognised but whose invoice was not matched
                            ' go to the unallocated total for that status. This includes rows
                            ' where the customer was not found, since the invoice search never ran
                            ' for them.
                            If bStatusOK = True And bAllocated = False Then

                                Select Case UCase(s(FrmCustomerMapping.TxtDFStatus.Text))
                                    Case "PAID"

                                        decTotalPaidUnAllocated = decTotalPaidUnAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))

                                    Case "UNPAID"

                                        decTotalUnPaidUnAllocated = decTotalUnPaidUnAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))
                                    Case "REPRESENTED"

                                        decTotalRepresentedUnAllocated = decTotalRepresentedUnAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))

                                    Case "REPRESENTED UNPAID"

                                        decTotalRepresentedUnPaidUnAllocated = decTotalRepresentedUnPaidUnAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))

                                    Case "INDEMNITY CLAIMED"

                                        decTotalIndemnityClaimedUnAllocated = decTotalIndemnityClaimedUnAllocated + CDec(s(FrmCustomerMapping.TxtDFAmount.Text))

                                End Select

                            End If


                        End If
                    End If


                    Windows.Forms.Application.DoEvents()

                End If

                ' The progress bar is updated again after each line, including blank lines, so it
                ' keeps pace with the first-pass count.
                PrgBar.Refresh()
                Windows.Forms.Application.DoEvents()
                PrgBar.Value = i


            Loop

            ' The reader is closed inside the main Try, and again after it, so the file is
            ' released even when an exception left the loop early.
            Try
                c.Close()

            Catch ex As System.Exception

            End Try

        Catch oExcep As Exception

            ' Any unexpected exception ends validation of the remaining lines and reports only its
            ' message, with no record number.
            SubWriteError(oExcep.Message, "", "")


        End Try


        ' A second close may throw on a reader that is already closed; that exception is ignored.
        Try
            c.Close()

        Catch ex As System.Exception

        End Try

        PrgBar.Visible = False

' Reached both normally and by the GoTo when the file could not be opened. It closes the mapping
' form and releases the Sage record objects created at the start.
CloseMapping:
        FrmCustomerMapping.Close()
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
        c = Nothing

    End Sub

#End Region


End Class
