' Reads a comma-separated file and posts each usable row as a transaction through objects created
' from the workspace oWS, with one or more split lines per transaction. fimportbelvelia takes its
' column layout from a new frmBelvelia instance and counts the file's lines to size the progress
' bar. It then parses the rows and routes each one by the first letter of its type column to the
' purchase (P), sales (S), bank (B, C, V) or journal (J) handling. Consecutive PI/PC or SI/SC rows
' that share type, date text, reference and account are gathered into one transaction held in
' oTransactionPost, which is posted only when a row with different keys arrives or the file ends.
' Form-level counters tally the successful posts per type and are written out as a summary, and
' the shared record objects are released at the end.
Imports System.IO
Imports BluePrismHelper
Imports System.Data.SqlClient
Imports System.Text
Imports TalteVioEncryptions

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole import on the UI thread and keeps the window painting with DoEvents. Next,
    ''' Export and Back are disabled for the run and are enabled again on both the normal path and
    ''' the error path. An exception raised outside the small Try blocks around each Update ends the
    ''' run at the outer Catch: the later rows, any pending batch and the summary lines are then
    ''' skipped.
    ''' </summary>
    Sub fimportbelvelia()

        Dim intRecord As Integer
        Dim lngMatchingTransactionPI As Long
        Dim lngMatchingTransYear As Long
        Dim lngMatchingTransactionNo As Long
        Dim lngMatchingTransactionAbsNo As Long
        Dim dblRCRate As Double
        Dim intCurrencyCode As Integer
        ' Counts failed lookups for the current journal row. It is cleared for every row, and a
        ' journal is built and posted only while it stays zero.
        Dim intErrorSwitch As Integer
        ' Tax rate percentages indexed by tax code number 0 to 99. The table is filled once from
        ' the control record before any row is read, and a split's tax code is used directly as
        ' the index.
        Dim dblTaxRate(99) As Double
        Dim strImportSageCustomerAccountCode As String
        ' Running total of the net amounts added to the current transaction's splits. Each ledger
        ' block sets it back to zero before it starts.
        Dim decTotalNetAttributedToAllocation As Decimal
        Dim bAttributableBalanceLessThanZero As Boolean
        Dim strPrevTransactionType As String
        Dim strPrevImportTransSupplieroNum As String
        ' Receives the posting number after each successful Update. This method stores it but does
        ' not read it afterwards.
        Dim lngTransactionPostReturn As Long

        ' The navigation and export buttons stay disabled while the run lasts, because the
        ' DoEvents calls below let other UI events run in the middle of the import.
        BtnNext.Enabled = 0
        BtnExportToFile.Enabled = 0
        BtnBack.Enabled = 0
        Dim intRowErrorSwitch As Integer
        Dim strLine As String
        Dim blnCostCodeUsed As Boolean

        ' Renames and sizes the result grid's columns and hides the fourth one. Any failure here
        ' is swallowed, so the import still runs, for example when the table has fewer columns
        ' than expected.
        Try
            dtImport.Columns(0).ColumnName = "Transactions Posted"
            dtImport.Columns(1).ColumnName = "Errors and Warnings "
            dtImport.Columns(2).ColumnName = "  "
            DataGridImport.DataSource = dtImport.DefaultView
            DataGridImport.Columns(0).Width = 400
            DataGridImport.Columns(1).Width = 400
            DataGridImport.Columns(2).Width = 0
            DataGridImport.Columns(3).Visible = False
        Catch exGrid As Exception
        End Try

        ' Holds the fields of the current row. ReadFields replaces this array with one sized to
        ' the row, so the blank pre-fill lasts only until the first data row. A configured column
        ' beyond the row's field count then throws and ends the run.
        Dim valuesBelvelia(400) As String
        ' A local setup form instance that is not shown here. Its text boxes supply every column
        ' position and the heading count, as they stand when the instance is created, and it is
        ' closed after the run on both paths.
        Dim BelveliaImportSetUp As New frmBelvelia
        ' Gates attaching oProject and oCostCode to a split. Each block sets it to False before
        ' building a transaction.
        Dim bCostIsBasedOnProjectQty As Boolean = False
        For i1 = 0 To 399
            valuesBelvelia(i1) = ""
        Next 'i1
        ' rteAttributed carries each computed tax amount from the rate calculation into the
        ' split's tax field.
        Dim rteAllocated As Double = 0, rteAttributed As Double
        ' These four strings are the keys of the pending PI/PC or SI/SC batch. A later row joins
        ' the batch only if its type, date text, transaction reference and account ref equal them
        ' exactly as strings, so the same date written in two formats starts a new transaction.
        Dim strCurrentAccountRef As String = ""
        Dim strCurrentReference As String = ""
        Dim strCurrentTransactionReference As String = ""
        Dim strCurrentDate As String = ""
        ' True while a PI, PC, SI or SC transaction has been built but not yet posted, because
        ' more split rows may follow. Despite its name it serves both the purchase and sales
        ' ledgers, and strCurrentReference tells them apart.
        Dim blnPreviousLineNewPurchasePayment As Boolean = False
        ' The per-type success counters are form-level. They are reset here so that the summary
        ' reports only this run.
        lngPI = 0
        lngPC = 0
        lngPA = 0
        lngPP = 0
        lngPR = 0
        lngSR = 0
        lngSI = 0
        lngSC = 0
        lngSA = 0
        lngSP = 0
        lngJC = 0
        lngJD = 0
        lngPFailedAllocation = 0
        lngSFailedAllocation = 0

        lngBP = 0
        lngBR = 0
        lngCR = 0
        lngCP = 0
        lngVP = 0
        lngVR = 0

        'clear Qualatix objects
        oTransactionPost = Nothing
        oSplitData = Nothing
        oSetupData = Nothing
        oPurchaseRecord = Nothing
        oProject = Nothing
        oProjectStatus = Nothing
        oNominalRecord = Nothing
        oDepartment = Nothing
        Dim bErrorPost, bFail As Boolean
        bErrorPost = False
        bFail = False
        ' Setup record 1 supplies the base currency code. Each row later compares its account's
        ' CURRENCY with this code to choose between the home and the FOREIGN_ amount fields.
        oSetupData = oWS.CreateObject("SetupData")
        oSetupData.open(0)
        oSetupData.Read(1)
        intCurrencyCode = oSetupData("BASE_CURRENCY").value
        ' The closed-ledger settings are copied to form-level variables only in the lockdown
        ' build. This method does not read them afterwards.
        If bLockDownVersion Then
            LockDownInUse = oSetupData.Fields.Item("CLOSED_LEDGER_DATE_CONTROL_ENABLED").Value
            If LockDownInUse Then
                lockDownDate = oSetupData.Fields.Item("CLOSED_LEDGER_CHECK_DATE").Value
            End If
        End If
        oSetupData.close()

        Dim dtServerDate As Date

        ' These record and data objects are created once and reused for every row. Each lookup
        ' below sets a key field on the object and then calls Find.
        oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
        oCurrencyCodeData = oWS.CreateObject("CurrencyData")
        oNominalRecord = oWS.CreateObject("NominalRecord")
        oNominalData = oWS.CreateObject("NominalData")

        oControlData = oWS.CreateObject("ControlData")

        oDepartment = oWS.CreateObject("Department")
        oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
        Dim lngNoOfFileRecords As Long
        lngNoOfFileRecords = 0
        oSalesRecord = oWS.CreateObject("SalesRecord")

        oProject = oWS.CreateObject("Project")
        oCostCode = oWS.CreateObject("ProjectCostCode")
        oBankRecord = oWS.createobject("BankRecord")

        ' Control record 1 holds the tax rate table. It is unlocked straight after the rates are
        ' copied, so it is not held during the long row loop.
        oControlData.read(1)

        ' Reads the fields T0_RATE to T99_RATE into dblTaxRate by code. Format rounds each rate to
        ' two decimals and the string converts back to Double, so a stored 17.5 becomes "17.50"
        ' and then 17.5.
        For lngEvenRoute As Integer = 0 To 99
            Dim strID As String = "T" & lngEvenRoute & "_RATE"

            dblTaxRate(lngEvenRoute) = Format(oControlData.Fields.Item(strID).Value, "##,##0.00")
        Next
        oControlData.unlock(1)

        oNominalCode = oWS.createobject("Nominal")

        ' The first pass only counts the file's physical lines for the progress bar and the
        ' counter label. Any open or read error is swallowed, which leaves the count at whatever
        ' it had reached.
        Dim opStreamRead As StreamReader
        Try
            opStreamRead = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            ' Each ReadLine adds one to the count, and the line itself is not used.
            While Not opStreamRead.EndOfStream
                lngNoOfFileRecords = lngNoOfFileRecords + 1
                strLine = opStreamRead.ReadLine
            End While
            opStreamRead.Close()
        Catch exImport As Exception
        End Try

        ' An empty file is reported but does not stop the run. The parsing loop then finds no
        ' data, no counter rises, and the summary writes nothing.
        If lngNoOfFileRecords = 0 Then
            SubWriteError("File is empty ", "", "")
        End If

        ' The bar is advanced to intRecord, which rises by one per loop pass. A quoted field that
        ' spans several lines is read in a single pass, so the bar can finish below its maximum.
        PrgBar.Maximum = lngNoOfFileRecords
        PrgBar.Visible = True
        LblRecordCounter.Text = "Processing 0 of " & lngNoOfFileRecords

        Try
            ' The second pass splits each line on commas. Double-quoted fields are kept whole, so
            ' a comma inside quotes does not start a new field.
            Using MyReader As New Microsoft.VisualBasic.FileIO.
            TextFieldParser(TxtFileToImport.Text)
                MyReader.SetDelimiters(",")
                MyReader.HasFieldsEnclosedInQuotes = True

                Dim NoHeadLines As Integer
                ' Every column setting is read from the text boxes of a new frmBelvelia instance.
                ' Each holds a 1-based column number, hence the "- 1" on every index into
                ' valuesBelvelia. A blank setting that reaches CInt throws. Details, tax amount,
                ' department and journal nominal/account settings are checked for blank before
                ' use. Type, date, reference, account, nominal, tax code and net amount are
                ' converted without a check.
                NoHeadLines = BelveliaImportSetUp.TxtNoOfHeadingLines.Text
                ' Loop through all lines in the file.
                Dim intReadheadingLineCount As Integer
                ' Counts the passes, heading or data alike, and rows are parsed only once this
                ' count reaches NoHeadLines. With NoHeadLines set to 1, the first pass reads and
                ' discards one raw line and every later pass parses a row.
                intReadheadingLineCount = 0
                PrgBar.Value = 0
                PrgBar.Refresh()
                System.Windows.Forms.Application.DoEvents()

                ' Each pass handles one row in this order: it posts a pending batch of the other
                ' ledger, then offers the row to the purchase, sales, bank and journal blocks in
                ' turn. Each block tests only the first letter of the type column.
                While Not MyReader.EndOfData
                    ' The labels show intRecord before it is incremented, so the first row
                    ' displays as 0.
                    LbLImportSummaryText.Text = "Summary : importing transaction " & intRecord
                    LblRecordCounter.Text = "Processing " & intRecord & " of " & lngNoOfFileRecords
                    System.Windows.Forms.Application.DoEvents()
                    intRecord = intRecord + 1
                    ' Both error switches are cleared for each row, so a failure on one row does
                    ' not stop the next one.
                    intRowErrorSwitch = 0
                    intErrorSwitch = 0
                    ' While the pass count is still inside the heading lines, the Else branch
                    ' skips the raw line without splitting it.
                    If intReadheadingLineCount >= NoHeadLines Then
                        valuesBelvelia = MyReader.ReadFields()
                        ' A batch is pending, and the new row's type starts with a different
                        ' letter, so the row cannot join it. The batch is posted here, before
                        ' another block replaces oTransactionPost. For example, a pending SI batch
                        ' followed by a BR row is posted in the S case and adds one to lngSI.
                        If blnPreviousLineNewPurchasePayment Then
                            If Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1), 1, 1) <> Mid(strCurrentReference, 1, 1) Then
                                ' strCurrentReference is assigned only PI, PC, SI or SC in this
                                ' method, so only the P and S cases can match.
                                Select Case Mid(strCurrentReference, 1, 1)
                                    Case "P"
                                        blnPreviousLineNewPurchasePayment = False
                                        Try
                                            ' Update posts the batch with all its splits. A False
                                            ' result or an exception is logged through both error
                                            ' writers, and the loop carries on with the current
                                            ' row.
                                            If oTransactionPost.update Then
                                                lngTransactionPostReturn = oTransactionPost.postingnumber
                                                Select Case strCurrentReference
                                                    Case "PC"
                                                        lngPC = lngPC + 1
                                                    Case "PI"
                                                        lngPI = lngPI + 1
                                                End Select
                                            Else
                                                SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                                SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                            End If
                                        Catch ex As Exception
                                            SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                            SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                        End Try
                                    Case "S"
                                        blnPreviousLineNewPurchasePayment = False
                                        Try
                                            If oTransactionPost.update Then
                                                lngTransactionPostReturn = oTransactionPost.postingnumber
                                                Select Case strCurrentReference
                                                    Case "SC"
                                                        lngSC = lngSC + 1
                                                    Case "SI"
                                                        lngSI = lngSI + 1
                                                End Select
                                            Else
                                                SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                                SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                            End If
                                        Catch ex As Exception
                                            SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                            SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                        End Try
                                End Select
                            End If
                        End If

' Purchase ledger block. The label lets PurchaseLineDone run this block again for the same row.
loopback1:
                        decTotalNetAttributedToAllocation = 0

                        ' Any type that starts with P enters this block. The Selects below act
                        ' only on PA, PC, PI and PR.
                        If Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1), 1, 1) = "P" Then

                            ' Record the previous record in case it is a split
                            If blnPreviousLineNewPurchasePayment Then

                                ' All four keys match the pending batch, so this row is another
                                ' split of it. For two PI rows with equal date text, reference and
                                ' account, the second row jumps straight to PurchaseSplitLine and
                                ' adds its nominal line to the existing transaction. The header's
                                ' DETAILS and INV_REF therefore come from the batch's first row.
                                If strCurrentReference = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1) And strCurrentDate = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1) And strCurrentTransactionReference = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1) And strCurrentAccountRef = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1) Then
                                    'all the same transaction
                                    GoTo PurchaseSplitLine
                                Else


                                    ' The keys differ, so the pending batch is complete and is
                                    ' posted before this row starts a new transaction. A PA row
                                    ' for the same supplier after PI rows, or a PC row after PI
                                    ' rows, ends the batch this way.
                                    blnPreviousLineNewPurchasePayment = False
                                    Try
                                        If oTransactionPost.update Then
                                            lngTransactionPostReturn = oTransactionPost.postingnumber
                                            Select Case strCurrentReference
                                                Case "PC"
                                                    lngPC = lngPC + 1
                                                Case "PI"
                                                    lngPI = lngPI + 1
                                            End Select
                                        Else
                                            SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                            SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                        End If
                                    Catch ex As Exception
                                        SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                        SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                    End Try
                                End If
                            End If
                            bCostIsBasedOnProjectQty = False
                            strPrevTransactionType = ""

                            ' The supplier is looked up by the trimmed account column. The header
                            ' then takes ACCOUNT_REF from the found record instead of the raw cell
                            ' text.
                            oPurchaseRecord.Fields.Item("account_ref").value = Trim(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1))

                            ' A new TransactionPost is created for each transaction. It stays in
                            ' the form-level oTransactionPost, so later rows and the end-of-file
                            ' code can add splits to it and post it.
                            If oPurchaseRecord.Find(False) = True Then
                                oTransactionPost = oWS.CreateObject("TransactionPost")

                                oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value)
                                ' The raw date text goes through ReturnValidDate and then CDate.
                                ' POSTED_DATE is always the date of the run.
                                oTransactionPost.Header("DATE").Value = CDate(ReturnValidDate(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1)))
                                oTransactionPost.Header("POSTED_DATE").Value = Date.Today
                                Select Case valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                    ' Payment and refund rows also need a bank. The nominal code
                                    ' column doubles as the bank code here, and a non-numeric cell
                                    ' makes CInt throw, which ends the import.
                                    Case "PA"
                                        oTransactionPost.Header("TYPE").Value = CByte(otranstypePA)
                                        oTransactionPost.Header("BANK_CODE").Value = CInt(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNominalCode.Text) - 1))
                                    Case "PC"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypePC)
                                    Case "PI"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypePI)
                                    Case "PR"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypePR)
                                        oTransactionPost.Header("BANK_CODE").Value = CInt(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNominalCode.Text) - 1))
                                End Select

                                ' The currency follows the supplier's account, and the exchange
                                ' rate is fixed at 1 for every row, whatever that currency is.
                                oTransactionPost.header("CURRENCY").value = oPurchaseRecord.fields.item("CURRENCY").value
                                oTransactionPost.header("FOREIGN_RATE").value = 1

                                ' DETAILS is cleared first, so it stays empty when no details
                                ' column is configured or the row's cell is blank. The two empty
                                ' If branches are those two cases.
                                oTransactionPost.Header("DETAILS").value = ""

                                If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDetails.Text) Then

                                ElseIf Len(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)) = 0 Then

                                Else
                                    oTransactionPost.Header("DETAILS").value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)
                                End If

                                If valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1) = "" Then
                                    ' A blank reference cell leaves INV_REF as an empty string.
                                    oTransactionPost.header("INV_REF").value = ""
                                Else
                                    oTransactionPost.Header("INV_REF").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1)
                                End If
                            Else
                                ' No supplier matches the account. No error is written, and the
                                ' row is dropped by continuing at PurchaseLineDone.
                                GoTo PurchaseLineDone
                            End If

PurchaseSplitLine:
                            ' Every purchase row adds one split, whether it starts a transaction
                            ' or joins a pending one. The split's TYPE copies the header's TYPE.
                            oSplitData = oTransactionPost.Items.Add
                            oSplitData.Fields.Item("TYPE").Value = CByte(oTransactionPost.Header("TYPE").Value)
                            oSplitData.Fields.Item("NOMINAL_CODE").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNominalCode.Text) - 1)
                            ' DEPT_NUMBER is 0 when no department column is configured or the cell
                            ' is empty. It is assigned again after the amounts, and that second
                            ' time through CInt.
                            If Trim(BelveliaImportSetUp.TxtTFDepartment.Text) = "" Then
                                oSplitData.Fields.Item("DEPT_NUMBER").Value = 0
                            Else
                                If valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1) = "" Then
                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = 0

                                Else
                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)
                                End If
                            End If
                            oSplitData.fields.item("DETAILS").value = ""

                            If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDetails.Text) Then

                            ElseIf Len(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)) = 0 Then

                            Else
                                oSplitData.fields.item("DETAILS").value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)
                            End If

                            ' The first character of the tax code cell is dropped, and the next
                            ' one to three characters become the code: T1 gives 1 and T20 gives
                            ' 20. That number later indexes dblTaxRate, so it must fall in the
                            ' range 0 to 99.
                            oSplitData.Fields.Item("TAX_CODE").Value = CShort(Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxCode.Text) - 1), 2, 3))

                            ' Accounts in the base currency fill NET_AMOUNT and TAX_AMOUNT. Any
                            ' other currency fills the FOREIGN_ fields instead.
                            If oPurchaseRecord.fields.item("CURRENCY").value = intCurrencyCode Then

                                oSplitData.Fields.Item("NET_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))

                                ' The net total counts the cell's value once per split, in both
                                ' the home and the foreign branch.
                                decTotalNetAttributedToAllocation = decTotalNetAttributedToAllocation + CDec(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))

                                ' With no tax amount column or a blank cell, tax is the net amount
                                ' times the code's rate divided by 100: net 100.00 at a rate of
                                ' 20.00 gives 20. The result is not rounded here, so net 33.33 at
                                ' 17.50 gives 5.83275.
                                If (String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFTaxAmount.Text)) OrElse valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1) = "" Then

                                    oSplitData.Fields.Item("TAX_AMOUNT").Value = 0
                                    rteAttributed = oSplitData.fields.item("NET_AMOUNT").value * dblTaxRate(oSplitData.Fields.Item("TAX_CODE").Value) / 100
                                    oSplitData.fields.item("TAX_AMOUNT").value = rteAttributed
                                Else
                                    oSplitData.Fields.Item("TAX_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1))
                                End If

                            Else
                                ' For a foreign account the cell's amount is stored unconverted in
                                ' FOREIGN_NET_AMOUNT, with the header rate left at 1.
                                oSplitData.Fields.Item("FOREIGN_NET_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))
                                decTotalNetAttributedToAllocation = decTotalNetAttributedToAllocation + CDec(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))

                                If (String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFTaxAmount.Text)) OrElse valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1) = "" Then

                                    oSplitData.Fields.Item("FOREIGN_TAX_AMOUNT").Value = 0
                                    rteAttributed = oSplitData.fields.item("FOREIGN_NET_AMOUNT").value * dblTaxRate(oSplitData.Fields.Item("TAX_CODE").Value) / 100
                                    oSplitData.fields.item("FOREIGN_TAX_AMOUNT").value = rteAttributed
                                Else
                                    oSplitData.Fields.Item("FOREIGN_TAX_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1))
                                End If

                            End If
                            ' The split date copies the header's date, so every split in a batch
                            ' carries the date of the batch's first row.
                            oSplitData.Fields.Item("DATE").Value = CDate(oTransactionPost.Header("DATE").Value)
                            If Trim(BelveliaImportSetUp.TxtTFDepartment.Text) = "" Then
                                oSplitData.fields.item("DEPT_NUMBER").value = 0
                            Else
                                If valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1) = "" Then
                                    oSplitData.fields.item("DEPT_NUMBER").value = 0
                                Else
                                    oSplitData.fields.item("DEPT_NUMBER").value = CInt(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1))
                                End If
                            End If

                            If bCostIsBasedOnProjectQty Then
                                oSplitData.CostCode = oCostCode
                                oSplitData.Project = oProject
                            End If

                            System.Windows.Forms.Application.DoEvents()

                            ' Invoices and credits are not posted yet. Their keys are saved and
                            ' the row ends at NextImportLine, so following rows can add more
                            ' splits. Only the flush paths post them: a row with a different
                            ' letter, a key mismatch, or the end of the file. For example, three
                            ' PI rows with the same keys become one transaction with three splits.
                            If valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1) = "PI" Or valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1) = "PC" Then
                                blnPreviousLineNewPurchasePayment = True
                                strCurrentReference = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                strCurrentDate = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1)
                                strCurrentTransactionReference = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1)
                                strCurrentAccountRef = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1)
                                GoTo NextImportLine
                            End If

                            ' Payments and refunds post at once as single-split transactions. A
                            ' failure is written only through SubWriteError, together with
                            ' oSDO.LastError.Text.
                            Try
                                If oTransactionPost.Update Then

                                    LblRecordCounter.Text = "Processing " & intRecord & " of " & lngNoOfFileRecords
                                    System.Windows.Forms.Application.DoEvents()

                                    blnPreviousLineNewPurchasePayment = False
                                    Select Case valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                        Case "PA"
                                            lngPA = lngPA + 1
                                        Case "PC"
                                            lngPC = lngPC + 1
                                        Case "PI"
                                            lngPI = lngPI + 1
                                        Case "PR"
                                            lngPR = lngPR + 1
                                    End Select
                                    ' Stored after the counter update. The posting number is read
                                    ' from the same oTransactionPost that has just posted.
                                    lngTransactionPostReturn = oTransactionPost.postingnumber

                                Else
                                    SubWriteError("Transaction Post failed " & oSDO.LastError.Text, intRecord, "Transaction Post Failed")
                                End If
                            Catch ex As Exception
                                SubWriteError("Transaction Post failed " & oSDO.LastError.Text, intRecord, "Transaction Post Failed")
                            End Try

' Reached after a direct post or after a missing supplier. If a batch were still pending, the
' purchase block would run again from loopback1 for this same row.
PurchaseLineDone:
                            If blnPreviousLineNewPurchasePayment Then
                                GoTo loopback1
                            End If
                        Else

                        End If

                        'Receipt
loopback2:
                        ' Sales ledger block. It mirrors the purchase block, using the SA, SC, SI
                        ' and SP codes and the customer record in oSalesRecord.
                        decTotalNetAttributedToAllocation = 0

                        If Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1), 1, 1) = "S" Then

                            ' Record the previous record in case it is a split
                            If blnPreviousLineNewPurchasePayment Then

                                ' A row that matches the pending SI or SC batch on all four keys
                                ' joins it at SalesSplitLine. Otherwise the pending batch is
                                ' posted here before the customer lookup.
                                If strCurrentReference = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1) And strCurrentDate = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1) And strCurrentTransactionReference = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1) And strCurrentAccountRef = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1) Then
                                    'all the same transaction
                                    GoTo SalesSplitLine
                                Else


                                    blnPreviousLineNewPurchasePayment = False
                                    Try
                                        If oTransactionPost.update Then
                                            lngTransactionPostReturn = oTransactionPost.postingnumber
                                            Select Case strCurrentReference
                                                Case "SC"
                                                    lngSC = lngSC + 1
                                                Case "SI"
                                                    lngSI = lngSI + 1
                                            End Select
                                        Else
                                            SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                            SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                        End If
                                    Catch ex As Exception
                                        SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                        SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                    End Try
                                End If
                            End If
                            bCostIsBasedOnProjectQty = False
                            strImportSageCustomerAccountCode = ""
                            strPrevTransactionType = ""

                            ' The customer is looked up by the trimmed account column. An unknown
                            ' customer skips the row at SalesLineDone without writing an error.
                            oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1))

                            If oSalesRecord.Find(False) = True Then
                                oTransactionPost = oWS.CreateObject("TransactionPost")

                                oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oSalesRecord.Fields.Item("ACCOUNT_REF").Value)
                                oTransactionPost.Header("DATE").Value = CDate(ReturnValidDate(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1)))
                                oTransactionPost.Header("POSTED_DATE").Value = Date.Today
                                Select Case valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                    Case "SA"
                                        oTransactionPost.Header("TYPE").Value = CByte(otranstypeSA)
                                        ' SA and SP rows take BANK_CODE from the nominal code
                                        ' column through CInt, so that cell must be numeric.
                                        oTransactionPost.Header("BANK_CODE").Value = CInt(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNominalCode.Text) - 1))
                                    Case "SC"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeSC)
                                    Case "SI"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeSI)
                                    Case "SP"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeSP)
                                        oTransactionPost.Header("BANK_CODE").Value = CInt(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNominalCode.Text) - 1))
                                End Select

                                ' The exchange rate is fixed at 1, and the currency comes from the
                                ' customer's account.
                                oTransactionPost.header("FOREIGN_RATE").value = 1
                                oTransactionPost.header("CURRENCY").Value = oSalesRecord.fields.item("CURRENCY").value

                                oTransactionPost.Header("DETAILS").Value = ""

                                If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDetails.Text) Then

                                ElseIf Len(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)) = 0 Then

                                Else
                                    oTransactionPost.Header("DETAILS").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)
                                End If

                                ' INV_REF is copied as it stands, even when the cell is blank.
                                oTransactionPost.Header("INV_REF").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1)
                            Else
                                GoTo SalesLineDone
                            End If

SalesSplitLine:
                            oSplitData = oTransactionPost.Items.Add
                            oSplitData.Fields.Item("TYPE").Value = CByte(oTransactionPost.Header("TYPE").Value)
                            oSplitData.Fields.Item("NOMINAL_CODE").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNominalCode.Text) - 1)
                            If Trim(BelveliaImportSetUp.TxtTFDepartment.Text) = "" Then
                                oSplitData.Fields.Item("DEPT_NUMBER").Value = 0
                            Else

                                ' An empty department cell gives 0. A non-empty cell is assigned
                                ' as its text, without CInt.
                                If String.IsNullOrEmpty(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)) Then
                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = 0
                                Else

                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)
                                End If
                            End If
                            oSplitData.fields.item("DETAILS").value = ""

                            If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDetails.Text) Then

                            ElseIf Len(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)) = 0 Then

                            Else
                                oSplitData.fields.item("DETAILS").value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)
                            End If

                            ' The same tax code rule applies as for purchases: the first character
                            ' is dropped, and the rest must parse as a Short between 0 and 99.
                            oSplitData.Fields.Item("TAX_CODE").Value = CShort(Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxCode.Text) - 1), 2, 3))
                            ' Base-currency customers fill the home amount fields and all others
                            ' fill the FOREIGN_ fields, with the tax calculated from the rate
                            ' table when no tax amount is given.
                            If oSalesRecord.fields.item("CURRENCY").value = intCurrencyCode Then
                                oSplitData.Fields.Item("NET_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))

                                decTotalNetAttributedToAllocation = decTotalNetAttributedToAllocation + CDec(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))

                                If (String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFTaxAmount.Text)) OrElse valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1) = "" Then

                                    oSplitData.Fields.Item("TAX_AMOUNT").Value = 0
                                    rteAttributed = oSplitData.fields.item("NET_AMOUNT").value * dblTaxRate(oSplitData.Fields.Item("TAX_CODE").Value) / 100
                                    oSplitData.fields.item("TAX_AMOUNT").value = rteAttributed

                                Else
                                    oSplitData.Fields.Item("TAX_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1))

                                End If

                            Else
                                oSplitData.Fields.Item("FOREIGN_NET_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))
                                decTotalNetAttributedToAllocation = decTotalNetAttributedToAllocation + CDec(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))

                                If (String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFTaxAmount.Text)) OrElse valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1) = "" Then

                                    oSplitData.Fields.Item("FOREIGN_TAX_AMOUNT").Value = 0
                                    rteAttributed = oSplitData.fields.item("FOREIGN_NET_AMOUNT").value * dblTaxRate(oSplitData.Fields.Item("TAX_CODE").Value) / 100
                                    oSplitData.fields.item("FOREIGN_TAX_AMOUNT").value = rteAttributed
                                Else
                                    oSplitData.Fields.Item("FOREIGN_TAX_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1))
                                End If
                            End If

                            oSplitData.Fields.Item("DATE").Value = CDate(oTransactionPost.Header("DATE").Value)

                            If Trim(BelveliaImportSetUp.TxtTFDepartment.Text) = "" Then
                                oSplitData.fields.item("DEPT_NUMBER").value = 0
                            Else

                                If String.IsNullOrEmpty(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)) Then
                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = 0
                                Else

                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)
                                End If
                            End If

                            If bCostIsBasedOnProjectQty Then
                                oSplitData.CostCode = oCostCode
                                oSplitData.Project = oProject
                            End If

                            System.Windows.Forms.Application.DoEvents()

                            ' SI and SC rows start or extend a pending batch and leave the row
                            ' without posting.
                            If valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1) = "SI" Or valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1) = "SC" Then
                                blnPreviousLineNewPurchasePayment = True
                                strCurrentReference = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                strCurrentDate = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1)
                                strCurrentTransactionReference = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1)
                                strCurrentAccountRef = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1)
                                GoTo NextImportLine
                            End If

                            Try
                                If oTransactionPost.Update Then
                                    blnPreviousLineNewPurchasePayment = False
                                    LblRecordCounter.Text = "Processing " & intRecord & " of " & lngNoOfFileRecords
                                    System.Windows.Forms.Application.DoEvents()
                                    Select Case valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                        Case "SA"
                                            ' Receipts also write a success line to the import
                                            ' log, naming the customer account and the reference.
                                            SubWriteImport("Customer " & oTransactionPost.header("ACCOUNT_REF").value & " Payment Posted " & oTransactionPost.header("INV_REF").value & "", "", "")
                                            lngSA = lngSA + 1
                                        Case "SC"
                                            lngSC = lngSC + 1
                                        Case "SI"
                                            lngSI = lngSI + 1
                                        Case "SP"
                                            lngSP = lngSP + 1
                                    End Select

                                    lngTransactionPostReturn = oTransactionPost.postingnumber
                                Else
                                    SubWriteImportError("Transaction Post failed " & oSDO.LastError.Text, intRecord, "Transaction Post Failed")
                                    SubWriteError("Transaction Post failed " & oSDO.LastError.Text, intRecord, "Transaction Post Failed")
                                End If
                            Catch ex As Exception
                                SubWriteImportError("Transaction Post failed " & oSDO.LastError.Text, intRecord, "Transaction Post Failed")
                                SubWriteError("Transaction Post failed " & oSDO.LastError.Text, intRecord, "Transaction Post Failed")
                            End Try

' Mirrors PurchaseLineDone for the sales block, running the block again from loopback2 if a batch
' is still pending.
SalesLineDone:
                            If blnPreviousLineNewPurchasePayment Then
                                GoTo loopback2
                            End If
                        Else

                        End If

                        decTotalNetAttributedToAllocation = 0
                        ' Handles bank, credit and visa rows (types starting B, C or V). Each one
                        ' is posted on its own with a single split and is never batched.
                        If Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1), 1, 1) = "B" Or Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1), 1, 1) = "C" Or Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1), 1, 1) = "V" Then

                            bCostIsBasedOnProjectQty = False
                            strImportSageCustomerAccountCode = ""
                            strPrevTransactionType = ""
                            ' create a transaction post record
                            oBankRecord.Fields.Item("account_ref").value = Trim(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1))
                            ' The account column must name a bank record. A missing bank is logged
                            ' and the row is dropped.
                            If oBankRecord.Find(False) = True Then
                                oTransactionPost = oWS.CreateObject("TransactionPost")
                                oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oBankRecord.Fields.Item("ACCOUNT_REF").Value)
                                oTransactionPost.Header("DATE").Value = CDate(ReturnValidDate(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1)))
                                ' dtServerDate receives the raw date text by implicit conversion,
                                ' so text that does not read as a date throws here and ends the
                                ' import.
                                dtServerDate = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1)
                                oTransactionPost.Header("POSTED_DATE").Value = Date.Today
                                ' note for data entry I have set the bank code to = the GL account numb
                                oTransactionPost.Header("BANK_CODE").Value = CInt(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1))
                                ' The currency comes from the bank record, and the exchange rate
                                ' is again fixed at 1.
                                oTransactionPost.header("CURRENCY").value = oBankRecord.fields.item("CURRENCY").value
                                oTransactionPost.header("FOREIGN_RATE").value = 1
                                Select Case valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                    Case "BR"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeBR)
                                    Case "BP"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeBP)
                                    Case "VR"
                                        oTransactionPost.Header("TYPE").Value = CByte(otranstypeVR)
                                    Case "VP"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeVP)
                                    Case "CR"
                                        oTransactionPost.Header("TYPE").Value = CByte(otranstypeCR)
                                    Case "CP"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeCP)
                                End Select
                                oTransactionPost.Header("DETAILS").Value = ""

                                If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDetails.Text) Then

                                ElseIf Len(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)) = 0 Then

                                Else
                                    oTransactionPost.Header("DETAILS").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)
                                End If

                                oTransactionPost.Header("INV_REF").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1)

                                ' dim a splitrecord
                                oSplitData = oTransactionPost.Items.Add
                                ' The single split copies the header's TYPE. It uses the nominal
                                ' code column for the other side of the bank entry.
                                oSplitData.Fields.Item("TYPE").Value = CByte(oTransactionPost.Header("TYPE").Value)
                                oSplitData.Fields.Item("NOMINAL_CODE").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNominalCode.Text) - 1)
                                If Trim(BelveliaImportSetUp.TxtTFDepartment.Text) = "" Then
                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = 0
                                Else
                                    If String.IsNullOrEmpty(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)) Then
                                        oSplitData.Fields.Item("DEPT_NUMBER").Value = 0
                                    Else
                                        oSplitData.Fields.Item("DEPT_NUMBER").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)
                                    End If
                                End If

                                oSplitData.fields.item("DETAILS").value = ""

                                If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDetails.Text) Then

                                ElseIf Len(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)) = 0 Then

                                Else
                                    oSplitData.fields.item("DETAILS").value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)
                                End If

                                ' The tax code, the home or foreign amounts and the calculated tax
                                ' follow the same rules as the ledger blocks.
                                oSplitData.Fields.Item("TAX_CODE").Value = CShort(Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxCode.Text) - 1), 2, 3))

                                If oBankRecord.fields.item("CURRENCY").value = intCurrencyCode Then

                                    oSplitData.Fields.Item("NET_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))
                                    decTotalNetAttributedToAllocation = decTotalNetAttributedToAllocation + CDec(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))


                                    If (String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFTaxAmount.Text)) OrElse valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1) = "" Then
                                        oSplitData.Fields.Item("TAX_AMOUNT").Value = 0

                                        rteAttributed = oSplitData.fields.item("NET_AMOUNT").value * dblTaxRate(oSplitData.Fields.Item("TAX_CODE").Value) / 100
                                        oSplitData.fields.item("TAX_AMOUNT").value = rteAttributed

                                    Else

                                        oSplitData.Fields.Item("TAX_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1))

                                    End If

                                Else

                                    oSplitData.Fields.Item("FOREIGN_NET_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))
                                    decTotalNetAttributedToAllocation = decTotalNetAttributedToAllocation + CDec(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))

                                    If (String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFTaxAmount.Text)) OrElse valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1) = "" Then

                                        oSplitData.Fields.Item("FOREIGN_TAX_AMOUNT").Value = 0
                                        rteAttributed = oSplitData.fields.item("FOREIGN_NET_AMOUNT").value * dblTaxRate(oSplitData.Fields.Item("TAX_CODE").Value) / 100
                                        oSplitData.fields.item("FOREIGN_TAX_AMOUNT").value = rteAttributed

                                    Else

                                        oSplitData.Fields.Item("FOREIGN_TAX_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTaxAmount.Text) - 1))

                                    End If

                                End If

                                oSplitData.Fields.Item("DATE").Value = CDate(oTransactionPost.Header("DATE").Value)

                                If String.IsNullOrEmpty(Trim(BelveliaImportSetUp.TxtTFDepartment.Text)) Then
                                    oSplitData.fields.item("DEPT_NUMBER").value = 0
                                Else


                                    If String.IsNullOrEmpty(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)) Then
                                        oSplitData.fields.item("DEPT_NUMBER").value = 0
                                    Else

                                        ' In this second department assignment the cell goes
                                        ' through CInt, so a non-numeric department ends the
                                        ' import.
                                        oSplitData.fields.item("DEPT_NUMBER").value = CInt(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1))

                                    End If

                                End If

                                If bCostIsBasedOnProjectQty Then
                                    oSplitData.CostCode = oCostCode
                                    oSplitData.Project = oProject

                                End If

                                System.Windows.Forms.Application.DoEvents()

                                ' A successful post adds one to the counter for its two-letter
                                ' code. Failures are logged through both error writers.
                                Try
                                    If oTransactionPost.Update Then
                                        blnPreviousLineNewPurchasePayment = False
                                        LblRecordCounter.Text = "Processing " & intRecord & " of " & lngNoOfFileRecords
                                        System.Windows.Forms.Application.DoEvents()

                                        Select Case valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                            Case "BR"
                                                lngBR = lngBR + 1
                                            Case "BP"
                                                lngBP = lngBP + 1
                                            Case "CR"
                                                lngCR = lngCR + 1
                                            Case "CP"
                                                lngCP = lngCP + 1
                                            Case "VR"
                                                lngVR = lngVR + 1
                                            Case "VP"
                                                lngVP = lngVP + 1
                                        End Select
                                    Else
                                        SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                        SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                    End If
                                Catch ex As Exception
                                    SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                    SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                End Try
                            Else
                                ' No bank record matches the account column, so no transaction is
                                ' created for the row.
                                SubWriteImportError("Transaction Post failed -bank not found " & Err.Description, intRecord, "Transaction Post Failed")
                                SubWriteError("Transaction Post failed -bank not found " & Err.Description, intRecord, "Transaction Post Failed")
                            End If
                        End If

                        decTotalNetAttributedToAllocation = 0
                        ' No batch is open once a row gets this far. PI, PC, SI and SC rows have
                        ' already jumped to NextImportLine, and any older batch was posted or
                        ' attempted above, so the flag is cleared for every row that reaches this
                        ' point.
                        blnPreviousLineNewPurchasePayment = False
                        ' Nominal journal block, for types starting with J. Only JC and JD get a
                        ' TYPE and a counter.
                        If Mid(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1), 1, 1) = "J" Then

                            bCostIsBasedOnProjectQty = False
                            strPrevTransactionType = ""

                            ' The journal is checked before any transaction is built. An unknown
                            ' nominal code, or an unknown bank account when an account cell is
                            ' given, raises intErrorSwitch and the row is not posted.
                            If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFNominalCode.Text) Then

                            Else

                                ' This index converts the column text implicitly rather than
                                ' through CInt. It gives the same 1-based position.
                                oNominalRecord.Fields.Item("account_ref").value = Trim(valuesBelvelia(BelveliaImportSetUp.TxtTFNominalCode.Text - 1))

                                If oNominalRecord.Find(False) = True Then

                                Else
                                    SubWriteImportError("Nominal Code Does Not Exist", intRecord, BelveliaImportSetUp.TxtTFNominalCode.Text)
                                    SubWriteError("Nominal Codes Does Not Exist", intRecord, BelveliaImportSetUp.TxtTFNominalCode.Text)
                                    intErrorSwitch = intErrorSwitch + 1
                                End If

                            End If
                            If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFAccountREf.Text) Then
                            Else
                                ' A blank account cell skips the bank check completely, so only
                                ' the nominal code is validated.
                                If String.IsNullOrEmpty(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFAccountREf.Text) - 1)) Then

                                Else
                                    oBankRecord.Fields.Item("account_ref").value = Trim(valuesBelvelia(BelveliaImportSetUp.TxtTFAccountREf.Text - 1))
                                    If oBankRecord.Find(False) = True Then
                                        ' A bank that exists but whose ACCOUNT_REF differs from
                                        ' the nominal record's is only a warning. intErrorSwitch
                                        ' is not raised, so the journal still posts.
                                        If oBankRecord.Fields.Item("ACCOUNT_REF").Value = oNominalRecord.Fields.Item("ACCOUNT_REF").Value Then
                                        Else
                                            SubWriteImportError("Bank Account Different To Nominal Code", intRecord, BelveliaImportSetUp.TxtTFAccountREf.Text)
                                            SubWriteError("Bank Account Different To Nominal Code", intRecord, BelveliaImportSetUp.TxtTFAccountREf.Text)
                                        End If
                                    Else
                                        SubWriteImportError("Bank Account Does Not Exist", intRecord, BelveliaImportSetUp.TxtTFAccountREf.Text)
                                        SubWriteError("Bank Account Does Not Exist", intRecord, BelveliaImportSetUp.TxtTFAccountREf.Text)
                                        intErrorSwitch = intErrorSwitch + 1
                                    End If
                                End If
                            End If


                            If intErrorSwitch = 0 Then
                                oTransactionPost = oWS.CreateObject("TransactionPost")
                                oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oSalesRecord.Fields.Item("ACCOUNT_REF").Value)
                                ' Here CDate is applied to the raw text before ReturnValidDate, so
                                ' text that CDate cannot read throws and ends the import.
                                oTransactionPost.Header("DATE").Value = ReturnValidDate(CDate(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1)))
                                dtServerDate = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDate.Text) - 1)
                                oTransactionPost.Header("POSTED_DATE").Value = Date.Today
                                Select Case valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                    Case "JC"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeJC)
                                    Case "JD"
                                        oTransactionPost.Header("TYPE").Value = CByte(oTransTypeJD)
                                End Select

                                oTransactionPost.Header("DETAILS").Value = ""

                                If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDetails.Text) Then

                                ElseIf Len(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)) = 0 Then

                                Else
                                    oTransactionPost.Header("DETAILS").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)
                                End If

                                oTransactionPost.Header("INV_REF").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionReference.Text) - 1)

                                ' A journal carries one split with a net amount only. No tax code
                                ' or tax amount is set.
                                oSplitData = oTransactionPost.Items.Add
                                oSplitData.Fields.Item("TYPE").Value = CByte(oTransactionPost.Header("TYPE").Value)
                                oSplitData.Fields.Item("NOMINAL_CODE").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNominalCode.Text) - 1)
                                If Trim(BelveliaImportSetUp.TxtTFDepartment.Text) = "" Then
                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = 0
                                Else
                                    oSplitData.Fields.Item("DEPT_NUMBER").Value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)
                                End If
                                oSplitData.fields.item("DETAILS").value = ""

                                If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDetails.Text) Then

                                ElseIf Len(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)) = 0 Then

                                Else
                                    oSplitData.fields.item("DETAILS").value = valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDetails.Text) - 1)
                                End If

                                ' The journal's net amount is stored in NET_AMOUNT whatever the
                                ' account currency is.
                                oSplitData.Fields.Item("NET_AMOUNT").Value = CDbl(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))
                                decTotalNetAttributedToAllocation = decTotalNetAttributedToAllocation + CDec(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFNetAmount.Text) - 1))

                                oSplitData.Fields.Item("DATE").Value = CDate(oTransactionPost.Header("DATE").Value)
                                If String.IsNullOrEmpty(BelveliaImportSetUp.TxtTFDepartment.Text) Then
                                    oSplitData.fields.item("DEPT_NUMBER").value = 0
                                Else
                                    If String.IsNullOrEmpty(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1)) Then
                                        oSplitData.fields.item("DEPT_NUMBER").value = 0
                                    Else
                                        oSplitData.fields.item("DEPT_NUMBER").value = CInt(valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFDepartment.Text) - 1))
                                    End If
                                End If
                                If bCostIsBasedOnProjectQty Then
                                    oSplitData.CostCode = oCostCode
                                    oSplitData.Project = oProject

                                End If

                                System.Windows.Forms.Application.DoEvents()
                                Try
                                    ' A successful post counts JD or JC. Failures are logged and
                                    ' the loop continues.
                                    If oTransactionPost.Update Then
                                        blnPreviousLineNewPurchasePayment = False
                                        LblRecordCounter.Text = "Processing " & intRecord & " of " & lngNoOfFileRecords
                                        System.Windows.Forms.Application.DoEvents()
                                        Select Case valuesBelvelia(CInt(BelveliaImportSetUp.TxtTFTransactionType.Text) - 1)
                                            Case "JD"
                                                lngJD = lngJD + 1
                                            Case "JC"
                                                lngJC = lngJC + 1
                                        End Select
                                    Else
                                        SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                        SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                    End If
                                Catch ex As Exception
                                    SubWriteImportError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                    SubWriteError("Transaction Post failed " & Err.Description, intRecord, "Transaction Post Failed")
                                End Try
                            Else
                            End If
                        End If
' PI, PC, SI and SC rows jump here after joining or starting a batch, which skips every later
' block for that row.
NextImportLine:
                    Else
                        ' A heading line is read as raw text and discarded.
                        MyReader.ReadLine()
                    End If
                    ' The progress bar and the heading counter advance on every pass, heading or
                    ' data.
                    PrgBar.Value = intRecord
                    PrgBar.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    intReadheadingLineCount = intReadheadingLineCount + 1

                End While

                ' The file's last batch has no following row to set off its post, so it is posted
                ' here. The Select counts it by strCurrentReference, which can only be PI, PC, SI
                ' or SC at this point.
                If blnPreviousLineNewPurchasePayment Then

                    System.Windows.Forms.Application.DoEvents()
                    Try
                        If oTransactionPost.Update() Then

                            Select Case strCurrentReference
                                Case "SA"
                                    lngSA = lngSA + 1
                                Case "SC"
                                    lngSC = lngSC + 1
                                Case "SI"
                                    lngSI = lngSI + 1
                                Case "SP"
                                    lngSP = lngSP + 1

                                Case "PA"
                                    lngPA = lngPA + 1
                                Case "PC"
                                    lngPC = lngPC + 1
                                Case "PI"
                                    lngPI = lngPI + 1
                                Case "PR"
                                    lngPR = lngPR + 1

                            End Select
                        Else
                            ' A failed final post is logged with both Err.Description and
                            ' oSDO.lasterror.text.
                            SubWriteImportError("Purchase Payment posted, and allocation failed " & Err.Description & " " & oSDO.lasterror.text, intRecord, "Purchase Payment posted, and allocation failed")
                            SubWriteError("Purchase Payment posted, and allocation failed " & Err.Description & " " & oSDO.lasterror.text, intRecord, "Purchase Payment posted, and allocation failed")


                        End If
                    Catch exTPost As Exception
                        SubWriteImportError("Purchase Payment posted, and allocation failed " & exTPost.Message, intRecord, "Purchase Payment posted, and allocation failed")
                        SubWriteError("Purchase Payment posted, and allocation failed " & exTPost.Message, intRecord, "Purchase Payment posted, and allocation failed")
                    End Try

                End If

            End Using

            ' Summary: one line for each transaction type with a non-zero count. These lines are
            ' written only when the loop finished without an uncaught exception.
            If lngPI > 0 Then
                SubWriteImport("Supplier Invoices Posted   " & lngPI, "", "")
            End If
            If lngPC > 0 Then
                SubWriteImport("Supplier Credits Posted  " & lngPC, "", "")
            End If
            If lngPA > 0 Then
                SubWriteImport("Supplier Payments Posted  " & lngPA, "", "")
            End If
            If lngPR > 0 Then
                SubWriteImport("Supplier Refunds Posted  " & lngPR, "", "")
            End If
            ' lngPP, lngSR and the two failed-allocation counters are only reset in this method.
            ' Their lines appear only when bRegisteredForRB is set.
            If lngPP > 0 Or lngPFailedAllocation > 0 Then
                If bRegisteredForRB Then
                    SubWriteImport("Supplier Payment and Allocations Posted  " & lngPP, "Allocations failed " & lngPFailedAllocation, "")
                End If
            End If

            If lngSI > 0 Then
                SubWriteImport("Customer Invoices Posted   " & lngSI, "", "")
            End If
            If lngSC > 0 Then
                SubWriteImport("Customer Credits Posted  " & lngSC, "", "")
            End If
            If lngSA > 0 Then
                SubWriteImport("Customer Receipts Posted " & lngSA, "", "")
            End If
            If lngSP > 0 Then
                SubWriteImport("Customer Payments Posted  " & lngSP, "", "")
            End If
            If lngSR > 0 Or lngSFailedAllocation > 0 Then
                If bRegisteredForRB Then
                    SubWriteImport("Customer Receipt and allocations Posted  " & lngSR, "Allocations failed " & lngSFailedAllocation, "")
                End If
            End If
            If lngBR > 0 Then
                SubWriteImport("Bank Receipts Posted   " & lngBR, "", "")
            End If
            If lngBP > 0 Then
                SubWriteImport("Bank Payments Posted  " & lngBP, "", "")
            End If
            If lngCR > 0 Then
                SubWriteImport("Credit Receipts Posted(" & lngCR, "", "")
            End If
            If lngCP > 0 Then
                SubWriteImport("Credit Payments Posted  " & lngCP, "", "")
            End If
            If lngVR > 0 Then
                SubWriteImport("Visa Receipts Posted  " & lngVR, "", "")
            End If
            If lngVP > 0 Then
                SubWriteImport("Visa Payments Posted  " & lngVP, "", "")
            End If
            If lngJC > 0 Then
                SubWriteImport("Nominal Journal Credits Posted  " & lngJC, "", "")
            End If
            If lngJD > 0 Then
                SubWriteImport("Nominal Journal Debits Posted  " & lngJD, "", "")
            End If

            ' opStreamRead was already closed after counting. This close is wrapped so that an
            ' error, or a reader that was never opened, is ignored.
            Try
                opStreamRead.close()
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Any exception not caught inside the loop ends up here. The buttons are enabled again
            ' and the message is logged, but the rows after the failing one are not processed, a
            ' pending batch is not posted, and no summary is written.
            BtnNext.Enabled = 1
            BtnExportToFile.Enabled = 1
            BtnBack.Enabled = 1
            SubWriteImportError(ex.Message, "", "")
            SubWriteError(ex.Message, "", "")
        End Try

        ' The setup instance is closed on both the normal path and the error path.
        BelveliaImportSetUp.Close()

        Try
            opStreamRead.close()
        Catch ex As Exception
        End Try

        LblRecordCounter.Text = ""

        ' Releases the workspace objects that the start of the next run creates again, so no
        ' record position or half-built transaction carries over into it.
        oCostCode = Nothing
        oPurchaseRecord = Nothing
        oProject = Nothing
        oNominalRecord = Nothing
        oDepartment = Nothing
        oBankRecord = Nothing
        oHeaderData = Nothing
        oTransactionPost = Nothing
        oControlData = Nothing
        oSetupData = Nothing
        oSalesRecord = Nothing
        oSplitData = Nothing
        ' Resets the summary label, hides the bar and enables the buttons again, after a completed
        ' run and after a failed one alike.
        LbLImportSummaryText.Text = "Summary : "

        PrgBar.Visible = False
        BtnNext.Enabled = 1
        BtnExportToFile.Enabled = 1
        BtnBack.Enabled = 1

    End Sub


End Class
