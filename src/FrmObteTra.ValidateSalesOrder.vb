' Checks a comma-separated sales order or quote import file one record at a time. Each field is
' found by the column positions held in a FrmSalesOrderStructure instance and checked against live
' account, stock, nominal, bank, project and courier records reached through automation objects.
' Every problem goes through SubWriteError, and validation continues after it. The file is read
' twice: the first pass counts lines for the progress bar, and the second skips heading lines and
' validates each data record. Records are grouped into orders by a key built from up to five
' configured columns. Values carried from record to record catch orders that mix accounts, dates,
' types or line formats, and the same cross-record checks run once more after the last record.
Imports System.Data.Odbc
Imports System.Text
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Math

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the file named in TxtFileToImport and uses form-level automation fields such as oWS,
    ''' oSalesRecord, oStockRecord and oNominalRecord. It sets most of those fields to Nothing
    ''' before returning, so later code that posts must create them again. The method returns no
    ''' result. Its only outputs are the calls to SubWriteError and SubWriteImportError and the
    ''' changes to the progress bar and summary label.
    ''' </summary>
    Sub fValidateSalesOrderFile()

        ' Counts every physical line read, heading and blank lines included, so the record number
        ' passed with each error matches the line's position in the file.
        Dim lngRecordNoCount As Integer
        Dim iFieldCount As Integer
        ' Fields are stored from index 1 upward and index 0 stays empty, so column settings are
        ' 1-based. The array holds indexes 0 to 400, so a row with more than 400 fields raises an
        ' index exception. The outer handler catches it and validation of the remaining rows
        ' stops.
        Dim sFieldArray(400) As String
        Dim sCurrentRow As String
        Dim srdFile As StreamReader
        Dim bLineOK As Boolean
        Dim dQty As Decimal
        dQty = 0
        Dim dDiscount As Decimal
        dDiscount = 0
        Dim dTotalNetLine As Decimal
        dTotalNetLine = 0
        Dim sField As String
        Dim sOrderSystemReference As String = ""
        Dim bNewOrder As Boolean = False
        Dim bOrderLevelError As Boolean = False
        Dim iAccountCurrency As Integer = 0
        Dim iSystemCurrency As Integer = 0
        Dim iBaseCurrency As Integer = 0
        Dim bLineProductFormat As Boolean = False
        Dim bValidProforma As Boolean = False
        Dim bAccountOk As Boolean = True
        Dim sOrderReference As String = ""
        Dim bValidOrder As Boolean = False
        Dim bValidAccount As Boolean = False
        Dim frmSalesOrderDups As New FrmSalesOrderStructure
        Dim sWSF As String = ""
        Dim bValidProject As Boolean = False
        Dim bSpecialCodesSet As Boolean = False
        Dim bValidCourier As Boolean = False
        Dim bS2Line As Boolean = False
        Dim bMLine As Boolean = False
        Dim bS1Line As Boolean = False
        ' These count the S-format and P-format lines seen in the current order. If both are above
        ' zero at an order break or at the end of the file, the order is reported as mixing the
        ' two formats.
        Dim sLineOrderByFile As Int64 = 0
        Dim sLineProductByFile As Int64 = 0
        ' Hold the account and date stored for the current order. An empty value means nothing has
        ' been stored yet, and the top of the loop refills it from the carried record value before
        ' any comparison.
        Dim sLineOrderByFileLastOrder As String = ""
        Dim sLineProductByFileLastOrder As String = ""
        ' sLineDate, sLineOrderAccount and sOrderType are filled part-way down the loop body. When
        ' the grouping checks near the top of the next iteration read them, they still hold the
        ' previous record's values.
        Dim sLineDate As String = ""
        Dim sLineOrderAccount As String = ""
        Dim sLineOrderReference As String = ""
        Dim sOrderType As String = ""
        Dim sOrderTypeLastOrder As String = ""
        ' iVATCashFlag receives the sum of two setup flags. bSpecialVAT decides, through
        ' bSpecialCodesSet, whether the special product codes S1, S2 and S3 are accepted.
        Dim iVATCashFlag As eVatSchemes
        Dim bSpecialVAT As Boolean

        ' All automation objects are created before the file is touched. If creation fails outside
        ' a batch, the error is written and the method carries on, and later lookups use whatever
        ' those fields then hold.
        Try

            'Create the Sage 50 automation objects
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            ' Besides the validation lookups, the currency data object is read later by record
            ' number to check the exchange rate of foreign-currency accounts.
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oDepartment = oWS.CreateObject("Department")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oProject = oWS.CreateObject("Project")
            oCostCode = oWS.CreateObject("ProjectCostCode")
            oTransactionPost = oWS.createobject("TransactionPost")
            oSplitData = oWS.createobject("SplitData")
            oBankRecord = oWS.createobject("BankRecord")

            'Get system information
            oSetupData = oWS.CreateObject("SetupData")
            ' Setup data is opened and record 1 is read to get the base currency and the
            ' special-code flag. It is closed and released straight away, because only these
            ' values are used afterwards.
            oSetupData.open(0)
            oSetupData.Read(1)
            ' Each account found later is compared with this base currency to decide whether its
            ' exchange rate must be checked.
            iBaseCurrency = oSetupData("BASE_CURRENCY").value
            ' The comparison with 1 turns the setup value into a Boolean. Any other value leaves
            ' special codes disallowed, and S1, S2 and S3 product codes are then reported as
            ' errors.
            bSpecialVAT = (oSetupData("INV_SHOW_SPECIAL_CODES").value = 1)
            If bSpecialVAT = True Then bSpecialCodesSet = True
            ' CSByte converts each flag before they are added. The cast to eVatSchemes does not
            ' check that the sum names a defined member of the enum.
            iVATCashFlag = CType(CSByte(oSetupData.Fields.Item("VAT_CASH_FLAG").Value) + CSByte(oSetupData.Fields.Item("VAT_SCHEME_FLAG").Value), eVatSchemes)
            'Check for VAT flags being set for special VAT treatment.
            oSetupData.close()
            ' Setting the field to Nothing after Close means no other code can reuse this setup
            ' object.
            oSetupData = Nothing

            ' These are created after the setup read. Pricing supplies customer unit prices when a
            ' line has no price, and CourierWWWData is scanned for courier names inside the loop.
            oHeaderData = oWS.CreateObject("HeaderData")
            oSOPPost = oWS.CreateObject("SOPPost")
            oCustPricing = oWS.CreateObject("Pricing")
            oCourierWWWData = oWS.CreateObject("CourierWWWData")

        Catch ex As Exception
            ' During a batch run, a failure here goes to the import error writer and to a separate
            ' failure file, and the method then returns without validating any records. Outside a
            ' batch only SubWriteError is called, and execution falls through to open the file.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                'use dump of process files rather than filter on entry point as this changes depending on what prcoess is currently running
                Dim sFileToExport As String = ""
                Dim sLineToWrite As String = ""

                ' The file name ends with year, month, day, hour, minute and second appended as
                ' plain numbers with no separators or zero padding. The file is a .CSV in a Logon
                ' Failures folder under the path in TxtBoxFailedPath, and StreamWriter can only
                ' create it if that folder already exists.
                sFileToExport = TxtBoxFailedPath.Text & "\Logon Failures\" & "Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                Dim write As StreamWriter = New StreamWriter(sFileToExport)

                ' The file gets a fixed heading line followed by the last error text from oSDO, so
                ' it holds two lines.
                sLineToWrite = "Unable to connect to Sage 50"
                write.WriteLine(sLineToWrite)
                'get dump of errors
                write.WriteLine(oSDO.LastError.text)
                ' The writer is closed before returning so the failure file is flushed to disk and
                ' not left locked.
                write.Close()
                write.Dispose()
                write = Nothing
                Exit Sub
            Else
                ' No record has been read at this point, so the error carries record number 0.
                SubWriteError("Cannot set data objects - connection to Sage failed", lngRecordNoCount)
            End If
        End Try

        'Validates Sales Orders or Quotes file
        'setup the stream reader
        Try
            ' Encoding.Default is used for both passes, so the counting pass and the validation
            ' pass decode the bytes the same way.
            srdFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
        Catch
            SubWriteError("Unable to open file   " & TxtFileToImport.Text)
            ' Jumping to eof skips counting and validation. The end checks then see only their
            ' initial empty values and raise nothing, and the structure form and object references
            ' are still released.
            GoTo eof
        End Try

        ' This total becomes the progress bar maximum. It is never used to limit the validation
        ' loop, which runs on EndOfStream.
        Dim lngCountRecords As Int64 = 0
        'count through number of records
        Try

            ' This pass only counts lines, blank lines and headings included. An exception during
            ' it is swallowed, leaving the count at whatever was reached.
            While srdFile.EndOfStream = False
                lngCountRecords = lngCountRecords + 1
                sCurrentRow = srdFile.ReadLine
            End While
            ' The counting reader is closed here, so the validation pass must open a new reader to
            ' start again from the first line.
            srdFile.Close()

        Catch ex As Exception

        End Try

        ' An empty file is reported but processing continues. The second pass then finds no lines,
        ' so only the end-of-file checks run, and they find nothing.
        If lngCountRecords = 0 Then SubWriteError("File is empty ")

        ' The maximum equals the total line count. PrgBar.Value is later set to the running line
        ' number, which counts the same lines and so stays within the maximum.
        PrgBar.Maximum = lngCountRecords
        PrgBar.Visible = True

        Try

            ' A fresh reader starts at the first line, and this pass validates the content.
            srdFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

            ' The record counter restarts at zero. Heading lines skipped below are still added to
            ' it, so data records keep their file line numbers.
            lngRecordNoCount = 0
            iFieldCount = 0

            'check for headings
            If IsNumeric(frmSalesOrderDups.TxtNoOfHeadingLines.Text) = True Then
                ' A numeric heading count N reads and throws away N lines and adds them to the
                ' record counter. A blank, non-numeric or "0" value skips nothing, so the first
                ' line is validated as data. For example, "2" skips two lines, and the first data
                ' record is reported as record 3.
                If frmSalesOrderDups.TxtNoOfHeadingLines.Text <> "0" Then
                    For iFieldCount = 1 To CInt(frmSalesOrderDups.TxtNoOfHeadingLines.Text)
                        sCurrentRow = srdFile.ReadLine
                        lngRecordNoCount = lngRecordNoCount + 1
                    Next
                End If
            End If

            ' An empty grouping key marks that no order has started yet. The first data record is
            ' detected by this.
            sOrderSystemReference = ""

            ' Both format counters start at zero, so the first order's mixed-format test counts
            ' only its own lines.
            sLineOrderByFile = 0
            sLineProductByFile = 0
            ' Each pass of this loop checks one line. Errors never stop the loop, so one run
            ' reports every problem found in the file rather than only the first.
            While srdFile.EndOfStream = False

                ' The counter is advanced before the line is read, so it equals the line number of
                ' the record being read.
                lngRecordNoCount = lngRecordNoCount + 1

                sCurrentRow = ""
                sField = ""
                iFieldCount = 0
                ' Clearing the array stops fields from a longer earlier row showing through when
                ' this row has fewer columns. Cleared entries are Nothing, which Len treats as
                ' length 0, so they count as blank.
                Array.Clear(sFieldArray, 0, sFieldArray.Length)
                'get the next record

                LblSummary.Text = "Summary : Validating Record " & Str(lngRecordNoCount)
                ' DoEvents lets the label and progress bar repaint and keeps the window responsive
                ' on long files. Other queued UI events can also run in the middle of validation.
                Application.DoEvents()

                PrgBar.Value = lngRecordNoCount
                PrgBar.Refresh()
                Application.DoEvents()

                sCurrentRow = srdFile.ReadLine

                ' A blank line is counted in the record number but skips every check, including
                ' the grouping checks, so it neither starts nor continues an order.
                If Len(sCurrentRow) > 0 Then


                    ' The row is rewritten by ParseCommasInQuotes before splitting, so the comma
                    ' scan below works on its output and not on the raw text.
                    If Len(sCurrentRow) > 0 Then
                        'previous stripped out commas in sage descriptions
                        sCurrentRow = ParseCommasInQuotes(sCurrentRow)
                    End If

                    ' The row is scanned one character at a time. Each comma closes the current
                    ' field into the next slot and starts a new one, and the last field is stored
                    ' after the loop. For example, "AC1,,5" gives field 1 "AC1", field 2 "" and
                    ' field 3 "5".
                    For iCurrentField As Integer = 1 To Len(sCurrentRow)

                        'Now parse a single record
                        If Mid(sCurrentRow, iCurrentField, 1) = "," Then
                            ' The slot number is advanced before storing, so the first field lands
                            ' in index 1.
                            iFieldCount = iFieldCount + 1

                            'end of current field
                            sFieldArray(iFieldCount) = sField

                            sField = ""
                        Else
                            sField = sField & Mid(sCurrentRow, iCurrentField, 1)
                        End If
                    Next

                    ' The last field has no trailing comma, so it is stored here. A row ending in
                    ' a comma therefore gets an extra empty last field.
                    iFieldCount = iFieldCount + 1
                    sFieldArray(iFieldCount) = sField

                    ' Discount, price and quantity are reset for each record. A missing or invalid
                    ' value on this record is then zero in the discount check at the end, not a
                    ' value left over from the previous line.
                    dDiscount = 0
                    dTotalNetLine = 0
                    dQty = 0

                    ' sWSF is the order grouping key, rebuilt for every record from the configured
                    ' grouping columns.
                    sWSF = ""

                    'grouping is customer account"@ order date" @ order number @order type
                    If IsDBNull(frmSalesOrderDups.TxtIFGrouping1) = True Then

                    Else
                        ' Each grouping column is optional, and a configured column whose field is
                        ' blank adds nothing. The text box text is used directly as the array
                        ' index, so it has to hold a column number. Fields are trimmed and joined
                        ' with no separator: account "AC1" in one grouping column and order number
                        ' "77" in the next give the key "AC177".
                        If frmSalesOrderDups.TxtIFGrouping1.Text = vbNullString Then

                        Else
                            If Len(frmSalesOrderDups.TxtIFGrouping1.Text) = 0 Then

                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGrouping1.Text)) = 0 Then

                                Else
                                    sWSF = sWSF & Trim(sFieldArray(frmSalesOrderDups.TxtIFGrouping1.Text))
                                End If
                            End If
                        End If
                    End If

                    ' Grouping column 2 follows the same rules, and its trimmed text is appended
                    ' after the text from column 1.
                    If IsDBNull(frmSalesOrderDups.TxtIFGrouping2) = True Then

                    Else
                        If frmSalesOrderDups.TxtIFGrouping2.Text = vbNullString Then

                        Else
                            If Len(frmSalesOrderDups.TxtIFGrouping2.Text) = 0 Then

                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGrouping2.Text)) = 0 Then

                                Else
                                    sWSF = sWSF & Trim(sFieldArray(frmSalesOrderDups.TxtIFGrouping2.Text))
                                End If
                            End If
                        End If
                    End If

                    ' Grouping column 3 is appended after columns 1 and 2, under the same blank
                    ' and trimming rules.
                    If IsDBNull(frmSalesOrderDups.TxtIFGrouping3) = True Then

                    Else
                        If frmSalesOrderDups.TxtIFGrouping3.Text = vbNullString Then

                        Else
                            If Len(frmSalesOrderDups.TxtIFGrouping3.Text) = 0 Then

                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGrouping3.Text)) = 0 Then

                                Else
                                    sWSF = sWSF & Trim(sFieldArray(frmSalesOrderDups.TxtIFGrouping3.Text))
                                End If
                            End If
                        End If
                    End If

                    ' Grouping column 4 is appended under the same rules. A key change here alone
                    ' starts a new order.
                    If IsDBNull(frmSalesOrderDups.TxtIFGrouping4) = True Then

                    Else
                        If frmSalesOrderDups.TxtIFGrouping4.Text = vbNullString Then

                        Else
                            If Len(frmSalesOrderDups.TxtIFGrouping4.Text) = 0 Then

                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGrouping4.Text)) = 0 Then

                                Else
                                    sWSF = sWSF & Trim(sFieldArray(frmSalesOrderDups.TxtIFGrouping4.Text))
                                End If
                            End If
                        End If
                    End If

                    ' Grouping column 5 completes the key. With no grouping columns configured,
                    ' every record gives an empty key and the whole file is one order.
                    If IsDBNull(frmSalesOrderDups.TxtIFGrouping5) = True Then

                    Else
                        If frmSalesOrderDups.TxtIFGrouping5.Text = vbNullString Then

                        Else
                            If Len(frmSalesOrderDups.TxtIFGrouping5.Text) = 0 Then

                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGrouping5.Text)) = 0 Then

                                Else
                                    sWSF = sWSF & Trim(sFieldArray(frmSalesOrderDups.TxtIFGrouping5.Text))
                                End If
                            End If
                        End If
                    End If

                    'only roll through if details have changed
                    If sOrderSystemReference = "" Then
                        'setup first order reference
                        sOrderSystemReference = sWSF

                        ' On the first data record, the key is adopted and the carried values are
                        ' copied into the stored values. This stops the first record from being
                        ' treated as an order break.
                        sLineOrderByFileLastOrder = sLineOrderAccount
                        sLineProductByFileLastOrder = sLineDate
                        sOrderReference = sLineOrderReference
                        sOrderTypeLastOrder = sOrderType
                    End If

                    ' An empty stored account means the current order has not captured one yet,
                    ' usually straight after an order break reset. It is filled from the carried
                    ' account so the comparison below compares like with like.
                    If sLineOrderByFileLastOrder = "" Then
                        sLineOrderByFileLastOrder = sLineOrderAccount
                    End If

                    ' The stored date is refilled the same way. After a break it takes the date
                    ' carried from the record that closed the previous order.
                    If sLineProductByFileLastOrder = "" Then
                        sLineProductByFileLastOrder = sLineDate
                    End If

                    ' The stored order reference is refilled from the carried reference when
                    ' empty.
                    If sOrderReference = "" Then
                        sOrderReference = sLineOrderReference
                    End If

                    ' The stored order type is refilled from sOrderType when empty. sOrderType
                    ' keeps its last value when a record has no type.
                    If sOrderTypeLastOrder = "" Then
                        sOrderTypeLastOrder = sOrderType
                    End If


                    ' A change of grouping key starts a new order. The format counters here cover
                    ' only the lines of the order just finished, because the current record's
                    ' format is counted further down. The mixed-format error is raised against the
                    ' first record of the new order, whenever both counts are non-zero.
                    If sWSF <> sOrderSystemReference Then
                        'it's a new order
                        If sLineProductByFile = 0 Or sLineOrderByFile = 0 Then
                        Else
                            ' The message is paired with the order type column setting, not the
                            ' format column.
                            SubWriteError("Order cannot be both product and service format  ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                        End If
                        ' At an order break the stored account is compared with sLineOrderAccount,
                        ' which still holds the previous record's account. This catches a
                        ' difference inside the order that just ended, but the error carries the
                        ' current record number.
                        If sLineOrderByFileLastOrder <> sLineOrderAccount Then
                            SubWriteError("Cannot have different customer accounts on the same order  ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                        End If

                        ' The date check at a break compares the stored date with the previous
                        ' record's date, using the same one-record lag as the account check.
                        If sLineProductByFileLastOrder <> sLineDate Then
                            SubWriteError("Cannot have different order dates on the same order  ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                        End If

                        ' The type check at a break compares against sOrderType, which still holds
                        ' the type set by the last record that supplied one.
                        If sOrderTypeLastOrder <> sOrderType Then
                            SubWriteError("Cannot have different order types on the same order  ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                        End If
                        ' The new key is adopted, and all stored values and both format counters
                        ' are cleared. The next record then refills them from the values this
                        ' record sets further down.
                        sOrderSystemReference = sWSF
                        sLineOrderByFileLastOrder = ""
                        sLineProductByFileLastOrder = ""
                        sOrderReference = ""
                        sOrderTypeLastOrder = ""
                        sLineProductByFile = 0
                        sLineOrderByFile = 0
                    Else

                        ' Within one order the stored values are compared with the carried values
                        ' and then replaced by them. Trace: records 1 and 2 of one order have
                        ' accounts AC1 and AC2. On record 2 the stored and carried accounts are
                        ' both AC1. On record 3, with the same key, the carried value is AC2, so
                        ' the error is raised on record 3.
                        If sLineOrderByFileLastOrder <> sLineOrderAccount Then
                            SubWriteError("Cannot have different customer accounts on the same order  ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                        End If

                        ' The date comparison within an order uses the same lag. The raw date text
                        ' is compared, so the same date written two ways is reported as different.
                        If sLineProductByFileLastOrder <> sLineDate Then
                            SubWriteError("Cannot have different order dates on the same order  ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                        End If

                        ' The order reference within an order is compared in the same way as the
                        ' account and date.
                        If sOrderReference <> sLineOrderReference Then
                            SubWriteError("Cannot have different order numbers on the same order  ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                        End If

                        ' The type check within an order compares the stored type with the type
                        ' carried from the previous record that supplied one.
                        If sOrderTypeLastOrder <> sOrderType Then
                            SubWriteError("Cannot have different order types on the same order  ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                        End If

                        ' The stored values are replaced by the carried values after each
                        ' comparison, so each check compares consecutive records, not every record
                        ' against the order's first.
                        sLineProductByFileLastOrder = sLineDate
                        sLineOrderByFileLastOrder = sLineOrderAccount
                        sOrderReference = sLineOrderReference
                        sOrderTypeLastOrder = sOrderType
                    End If

                    'its a new line
                    bLineOK = True
                    ' The net line price is cleared again here, so the price checks below start
                    ' from zero.
                    dTotalNetLine = 0

                    ' With no usable type column, the record counts as an order. bValidProforma is
                    ' set only when a P is read.
                    bValidOrder = True
                    bValidProforma = False

                    'validate order number s order, p proforma
                    If IsDBNull(frmSalesOrderDups.TxtIFOrderOrProforma.Text) = True Then
                        bValidOrder = True
                    Else
                        ' Only a single character is accepted: O for an order or P for a proforma,
                        ' in either case. Anything longer, or any other letter, is an error. A
                        ' blank or unconfigured type column leaves the defaults in place.
                        If frmSalesOrderDups.TxtIFOrderOrProforma.Text = vbNullString Then
                            bValidOrder = True
                        Else
                            If Len(frmSalesOrderDups.TxtIFOrderOrProforma.Text) = 0 Then
                                'set default to O

                                bValidOrder = True
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFOrderOrProforma.Text)) = 0 Then
                                    'set default to O
                                    bValidOrder = True
                                Else
                                    ' A value longer than one character clears bLineOK, and
                                    ' sOrderType is left unchanged.
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFOrderOrProforma.Text)) > 1 Then
                                        SubWriteError("Order or Proforma must be O or P ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                                        bLineOK = False
                                    Else
                                        ' sOrderType is updated only for a one-character value. It
                                        ' feeds the type comparison in the grouping checks of the
                                        ' next record.
                                        sOrderType = UCase(sFieldArray(frmSalesOrderDups.TxtIFOrderOrProforma.Text))
                                        Select Case UCase(sFieldArray(frmSalesOrderDups.TxtIFOrderOrProforma.Text))
                                            Case "O"
                                                bValidOrder = True
                                                bValidProforma = False
                                            Case "P"
                                                bValidProforma = True
                                                bValidOrder = False
                                            Case Else
                                                bLineOK = False
                                                SubWriteError("Order or proforma must be O or P   ", lngRecordNoCount, frmSalesOrderDups.TxtIFOrderOrProforma.Text)
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Assigning 0 sets bLineProductFormat to False. A record with no format value
                    ' is therefore not S format, which makes the product code required further
                    ' down.
                    bLineProductFormat = 0

                    'format S=Service Line
                    If IsDBNull(frmSalesOrderDups.TxtIFFormat.Text) = True Then
                    Else
                        ' Format is optional. S sets bLineProductFormat and counts toward
                        ' sLineOrderByFile, and P counts toward sLineProductByFile. A blank format
                        ' adds to neither counter.
                        If frmSalesOrderDups.TxtIFFormat.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFFormat.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFFormat.Text)) = 0 Then
                                Else
                                    ' A value longer than one character is reported without
                                    ' clearing bLineOK. An unknown single character clears it.
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFFormat.Text)) > 1 Then
                                        SubWriteError("Format must be S for Service or P for Product", lngRecordNoCount, frmSalesOrderDups.TxtIFFormat.Text)
                                    Else
                                        ' UCase makes the format test case-insensitive, so "s"
                                        ' counts as S format.
                                        Select Case UCase(sFieldArray(frmSalesOrderDups.TxtIFFormat.Text))
                                            Case "S"
                                                bLineProductFormat = True
                                                sLineOrderByFile = sLineOrderByFile + 1
                                            Case "P"
                                                sLineProductByFile = sLineProductByFile + 1
                                                bLineProductFormat = False
                                            Case Else
                                                bLineOK = False
                                                SubWriteError("Format must be S for Service or P for Product", lngRecordNoCount, frmSalesOrderDups.TxtIFFormat.Text)
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'account reference
                    bValidAccount = False
                    ' Cleared first, so a blank or over-long reference carries an empty account
                    ' into the next record's grouping comparison.
                    sLineOrderAccount = ""
                    ' The account column must be configured. The trimmed reference must be at most
                    ' 8 characters and must be found by oSalesRecord.Find.
                    If IsDBNull(frmSalesOrderDups.TxtIFAccountReference.Text) = True Then
                        SubWriteError("Must specify location of customer account ref in file   ", lngRecordNoCount)
                    Else
                        If frmSalesOrderDups.TxtIFAccountReference.Text = vbNullString Then
                            SubWriteError("Must specify location of customer account ref in file   ", lngRecordNoCount)
                        Else
                            If Len(frmSalesOrderDups.TxtIFAccountReference.Text) = 0 Then
                                SubWriteError("Must specify location of customer account ref in file   ", lngRecordNoCount)
                            Else
                                ' The blank test uses the untrimmed field, while the length limit
                                ' below uses the trimmed text.
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFAccountReference.Text)) = 0 Then
                                    SubWriteError("Customer Account Ref not supplied  ", lngRecordNoCount, frmSalesOrderDups.TxtIFAccountReference.Text)
                                Else
                                    ' The limit applies after trimming, so "  AC1  " counts as 3
                                    ' characters.
                                    If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFAccountReference.Text))) > 8 Then
                                        SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFAccountReference.Text)
                                    Else

                                        ' The trimmed reference is written into the search field,
                                        ' then Find locates the account. A found account stays
                                        ' loaded in oSalesRecord for the unit price lookup below.
                                        oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(sFieldArray(frmSalesOrderDups.TxtIFAccountReference.Text))
                                        sLineOrderAccount = Trim(sFieldArray(frmSalesOrderDups.TxtIFAccountReference.Text))

                                        ' A found account sets bValidAccount, which the price
                                        ' lookup and the payment bank currency check both depend
                                        ' on.
                                        If oSalesRecord.Find(False) = True Then
                                            bValidAccount = True
                                            bAccountOk = True
                                            ' iAccountCurrency survives into later records. When a
                                            ' later record's account is blank or not found, it
                                            ' still holds the last found account's currency, so
                                            ' the payment bank check compares only when this
                                            ' record's account was found.
                                            iAccountCurrency = oSalesRecord.fields.item("CURRENCY").value
                                            ' For a foreign-currency account, the currency table
                                            ' is read at the account's currency number plus one.
                                            ' For example, currency 2 reads record 3, and a zero
                                            ' exchange rate on that record is reported.
                                            ' Base-currency accounts skip this check.
                                            If iAccountCurrency <> iBaseCurrency Then
                                                oCurrencyCodeData.Read(Convert.ToByte(oSalesRecord.Fields.Item("CURRENCY").Value) + 1)

                                                If oCurrencyCodeData.fields.item("EXCHANGE_RATE").value = 0 Then
                                                    SubWriteError("Exchange rate must be set", lngRecordNoCount, frmSalesOrderDups.TxtIFAccountReference.Text)
                                                End If
                                            End If

                                        Else
                                            ' A missing account leaves bValidAccount False, so no
                                            ' customer price is looked up for this line.
                                            SubWriteError("Customer Account Ref does not exist in Sage 50   ", lngRecordNoCount, frmSalesOrderDups.TxtIFAccountReference.Text)
                                            bAccountOk = False
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' These flags are reset for each record so a special code on an earlier line
                    ' does not carry over. bServiceLine is set by S3 or by a stock item whose
                    ' ITEM_TYPE is 2. It decides whether description, unit price and project are
                    ' required or allowed.
                    Dim bServiceLine As Boolean = False
                    bMLine = False
                    Dim bProductLine As Boolean = False
                    bS1Line = False
                    bS2Line = False
                    Dim bS3SpecialLine As Boolean = False

                    'line product code
                    If IsDBNull(frmSalesOrderDups.TxtIFLineProductCode.Text) = True Then
                        ' An unconfigured product column is reported only for records not in S
                        ' format. S-format lines may omit the code.
                        If bLineProductFormat = False Then
                            SubWriteError("Must specify location of product code in file  ", lngRecordNoCount)
                        End If
                    Else
                        ' The same rule applies when the product column setting is empty.
                        If frmSalesOrderDups.TxtIFLineProductCode.Text = vbNullString Then
                            If bLineProductFormat = False Then
                                SubWriteError("Must specify location of product code in file   ", lngRecordNoCount)
                            End If
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineProductCode.Text) = 0 Then
                                If bLineProductFormat = False Then
                                    SubWriteError("Must specify location of product code in file   ", lngRecordNoCount)
                                End If
                            Else
                                ' A blank product code, after trimming, is an error only for
                                ' records not in S format.
                                If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFLineProductCode.Text))) = 0 Then
                                    If bLineProductFormat = False Then
                                        SubWriteError("Line product code not supplied  ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProductCode.Text)
                                    End If
                                Else
                                    ' The 30-character limit applies to the untrimmed field, while
                                    ' the Select below compares the trimmed, upper-cased code.
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineProductCode.Text)) > 30 Then
                                        SubWriteError("Product Code cannot be larger than 30 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProductCode.Text)
                                    Else
                                        ' S1 and S2 are accepted only when the setup flag allows
                                        ' special codes. S3 also needs that flag, counts as a
                                        ' service line and requires a line VAT value later. M
                                        ' needs no stock record and relaxes the quantity and price
                                        ' checks. Any other code must exist in stock.
                                        Select Case UCase(Trim(sFieldArray(frmSalesOrderDups.TxtIFLineProductCode.Text)))
                                            Case "S1"
                                                bS1Line = True

                                                ' bSpecialCodesSet was fixed once from setup, so a
                                                ' special code fails on every line of the file when
                                                ' the flag is off.
                                                If bSpecialCodesSet = False Then
                                                    SubWriteError("Product Code cannot be S1 - settings not set for speical codes   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProductCode.Text)
                                                End If
                                            Case "S2"
                                                bS2Line = True

                                                If bSpecialCodesSet = False Then
                                                    SubWriteError("Product Code cannot be S2 - settings not set for speical codes   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProductCode.Text)
                                                End If
                                            Case "S3"
                                                bS3SpecialLine = True

                                                If bSpecialCodesSet = False Then
                                                    SubWriteError("Product Code cannot be S3 - settings not set for speical codes   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProductCode.Text)
                                                End If

                                                ' Marking S3 as a service line makes description and
                                                ' unit price required and allows a project on it.
                                                bServiceLine = True
                                            ' M lines may leave quantity blank and may carry a
                                            ' non-numeric price without an error.
                                            Case "M"
                                                bMLine = True
                                            Case Else
                                                ' The trimmed code is written into the stock search
                                                ' field. A found item stays loaded in oStockRecord
                                                ' for the price lookup.
                                                oStockRecord.Fields.Item("STOCK_CODE").value = Trim(sFieldArray(frmSalesOrderDups.TxtIFLineProductCode.Text))
                                                ' bProductLine is set only when the stock item is
                                                ' found, and the customer price lookup needs it.
                                                If oStockRecord.Find(False) = True Then
                                                    bProductLine = True
                                                    bAccountOk = True
                                                    ' The ITEM_TYPE test makes a stock item behave like
                                                    ' S3 for the description, price and project rules.
                                                    If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then
                                                        bServiceLine = True
                                                    End If
                                                Else
                                                    SubWriteError("Product Code does not exist in Sage 50   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProductCode.Text)
                                                    bAccountOk = False
                                                End If
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line quantity
                    If IsDBNull(frmSalesOrderDups.TxtIFLineQuantity.Text) = True Then
                        ' The quantity column must be configured even when the file has no
                        ' quantities.
                        SubWriteError("Must specify location of Line quantity in file   ", lngRecordNoCount)
                    Else
                        If frmSalesOrderDups.TxtIFLineQuantity.Text = vbNullString Then
                            SubWriteError("Must specify location of line quantity in file   ", lngRecordNoCount)
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineQuantity.Text) = 0 Then
                                SubWriteError("Must specify location of line quantity in file   ", lngRecordNoCount)
                            Else
                                ' A blank quantity is allowed only on M lines. On any other line
                                ' it is reported, and dQty stays zero.
                                If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFLineQuantity.Text))) = 0 Then
                                    If bMLine = False Then
                                        SubWriteError("Line quantity not supplied  ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineQuantity.Text)
                                    End If
                                Else
                                    ' A non-numeric quantity is reported and leaves dQty at zero.
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFLineQuantity.Text)) Then
                                        SubWriteError("Line quantity must be numeric  ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineQuantity.Text)
                                    Else
                                        ' CDec follows the current culture, so "2.5" becomes 2.5
                                        ' where a dot is the decimal separator. The value is used
                                        ' in the discount checks.
                                        dQty = CDec(sFieldArray(frmSalesOrderDups.TxtIFLineQuantity.Text))
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line description
                    If IsDBNull(frmSalesOrderDups.TxtIFLineDescription.Text) = True Then
                        ' A description is needed only on S-format, M or service lines. A missing
                        ' description reports the same message as an unconfigured column.
                        If bLineProductFormat = True Or bMLine = True Or bServiceLine = True Then
                            SubWriteError("Must specify location of line description in file  ", lngRecordNoCount)
                        End If
                    Else
                        If frmSalesOrderDups.TxtIFLineDescription.Text = vbNullString Then
                            If bLineProductFormat = True Or bMLine = True Or bServiceLine = True Then
                                SubWriteError("Must specify location of line description in file  ", lngRecordNoCount)
                            End If
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineDescription.Text) = 0 Then
                                If bLineProductFormat = True Or bMLine = True Or bServiceLine = True Then
                                    SubWriteError("Must specify location of line description in file  ", lngRecordNoCount)
                                End If
                            Else
                                ' A blank description field is an error only for those line kinds.
                                ' Other lines may leave it empty.
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineDescription.Text)) = 0 Then
                                    If bLineProductFormat = True Or bMLine = True Or bServiceLine = True Then
                                        SubWriteError("Must specify location of line description in file  ", lngRecordNoCount)
                                    End If
                                Else
                                    ' When present on any line, the description must be at most 60
                                    ' characters.
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineDescription.Text)) > 60 Then
                                        SubWriteError("Line Description cannot be larger than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineDescription.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line unit price
                    If IsDBNull(frmSalesOrderDups.TxtIFLineUnitPrice.Text) = True Then
                        ' If the price column is unconfigured, S-format and service lines are
                        ' reported. Other lines take the customer price from Pricing when possible
                        ' and otherwise stay at zero, with no error.
                        If bLineProductFormat = True Or bServiceLine = True Then
                            SubWriteError("Must specify location of line unit price in file  ", lngRecordNoCount)
                        ElseIf bValidAccount = True And bProductLine = True Then
                            ' The price is looked up only when this record's account and stock
                            ' product were both found, so that oSalesRecord and oStockRecord hold
                            ' them and not the records of an earlier line.
                            dTotalNetLine = oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").Value), CStr(oStockRecord("STOCK_CODE").Value))
                        End If
                    Else
                        ' An empty price column setting follows the same rule as an unconfigured
                        ' column.
                        If frmSalesOrderDups.TxtIFLineUnitPrice.Text = vbNullString Then
                            If bLineProductFormat = True Or bServiceLine = True Then
                                SubWriteError("Must specify location of line unit price in file  ", lngRecordNoCount)
                            ElseIf bValidAccount = True And bProductLine = True Then
                                dTotalNetLine = oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").Value), CStr(oStockRecord("STOCK_CODE").Value))
                            End If
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineUnitPrice.Text) = 0 Then
                                If bLineProductFormat = True Or bServiceLine = True Then
                                    SubWriteError("Must specify location of line unit price in file  ", lngRecordNoCount)
                                ElseIf bValidAccount = True And bProductLine = True Then
                                    dTotalNetLine = oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").Value), CStr(oStockRecord("STOCK_CODE").Value))
                                End If
                            Else
                                ' When the price column is configured but blank, S-format and
                                ' service lines report a missing column. Other lines fall back to
                                ' the customer price or report that a price must be supplied.
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineUnitPrice.Text)) = 0 Then
                                    If bLineProductFormat = True Or bServiceLine = True Then
                                        SubWriteError("Must specify location of line unit price in file  ", lngRecordNoCount)
                                    Else
                                        If bValidAccount = True And bProductLine = True Then
                                            dTotalNetLine = oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").Value), CStr(oStockRecord("STOCK_CODE").Value))
                                        Else
                                            ' Reached when the price is blank and either the
                                            ' account or the stock item was not found on this
                                            ' record.
                                            SubWriteError("Line unit price must be supplied", Str(lngRecordNoCount), frmSalesOrderDups.TxtIFLineUnitPrice.Text)
                                        End If
                                    End If
                                Else

                                    ' A non-numeric price is tolerated on M lines and leaves the
                                    ' price at zero. On other lines it is reported.
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFLineUnitPrice.Text)) Then
                                        If bMLine = False Then
                                            SubWriteError("Line unit price must be numeric  ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineUnitPrice.Text)
                                        End If
                                    Else
                                        ' The string is converted implicitly to Decimal, so
                                        ' "12.50" becomes 12.5. The result feeds the discount
                                        ' checks.
                                        dTotalNetLine = sFieldArray(frmSalesOrderDups.TxtIFLineUnitPrice.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Another DoEvents keeps the window responsive after the price lookup.
                    System.Windows.Forms.Application.DoEvents()


                    'project 
                    bValidProject = False
                    ' A project reference is optional. When given it must be at most 12 characters
                    ' and must load through oProject.Load. A blank field, after trimming, is
                    ' skipped entirely.
                    If IsDBNull(frmSalesOrderDups.TxtIFLineProject.Text) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFLineProject.Text = vbNullString Then
                        Else
                            If Len(Trim(frmSalesOrderDups.TxtIFLineProject.Text)) = 0 Then
                            Else
                                If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFLineProject.Text))) = 0 Then
                                Else
                                    ' The length limit counts the untrimmed field, while the blank
                                    ' test above trims it.
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineProject.Text)) > 12 Then
                                        SubWriteError("Project reference cannot be more than 12 characters ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProject.Text)
                                    Else
                                        ' A successful Load leaves the project in oProject, where
                                        ' its postings flag is read.
                                        If oProject.Load(sFieldArray(frmSalesOrderDups.TxtIFLineProject.Text)) = False Then
                                            SubWriteError("Project reference does not exist in Sage 50 ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProject.Text)
                                        Else
                                            bValidProject = True
                                            ' A loaded project is allowed only on S-format or
                                            ' service lines. On any other line it is reported even
                                            ' though it exists.
                                            If bLineProductFormat = False And bServiceLine = False Then
                                                SubWriteError("Project can only be specified on a service line ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProject.Text)
                                            End If
                                            ' A project that does not allow postings is reported
                                            ' even on an S-format or service line.
                                            If oProject.status.postings = False Then
                                                SubWriteError("Line Project not set to allow postings ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineProject.Text)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'carriage dept
                    If IsDBNull(frmSalesOrderDups.TxtIFCarriageDepartment.Text) = True Then
                    Else
                        ' The carriage department, when present, must be numeric and at most 999
                        ' after CInt. CInt rounds fractions, so "12.6" becomes 13 and "999.6"
                        ' becomes 1000 and is reported.
                        If frmSalesOrderDups.TxtIFCarriageDepartment.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCarriageDepartment.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCarriageDepartment.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFCarriageDepartment.Text)) Then
                                        SubWriteError("Carriage Department must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageDepartment.Text)
                                    Else
                                        If CInt(sFieldArray(frmSalesOrderDups.TxtIFCarriageDepartment.Text)) > 999 Then
                                            SubWriteError("Carriage Department must in range 0 to 999   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageDepartment.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Carriage net
                    If IsDBNull(frmSalesOrderDups.TxtIFCarriageNet.Text) = True Then
                    Else
                        ' Carriage net is only checked to be numeric. No range or sign check
                        ' applies.
                        If frmSalesOrderDups.TxtIFCarriageNet.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCarriageNet.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCarriageNet.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFCarriageNet.Text)) Then
                                        SubWriteError("Carriage Net must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageNet.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'carriage vat value
                    If IsDBNull(frmSalesOrderDups.TxtIFCarriageVATValue.Text) = True Then
                    Else
                        ' Carriage VAT value is likewise only checked to be numeric.
                        If frmSalesOrderDups.TxtIFCarriageVATValue.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCarriageVATValue.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCarriageVATValue.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFCarriageVATValue.Text)) Then
                                        SubWriteError("Carriage VAT value must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageVATValue.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'carriage nominal code
                    If IsDBNull(frmSalesOrderDups.TxtIFCarriageNominalCode.Text) = True Then
                    Else
                        ' The carriage nominal code must be at most 8 characters after trimming
                        ' and must exist in the nominal ledger.
                        If frmSalesOrderDups.TxtIFCarriageNominalCode.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCarriageNominalCode.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCarriageNominalCode.Text)) = 0 Then
                                Else
                                    If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFCarriageNominalCode.Text))) > 8 Then
                                        SubWriteError("Carriage nominal code cannot be larger than 8 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageNominalCode.Text)
                                    Else

                                        ' The trimmed code is written into the nominal search
                                        ' field. This is the same oNominalRecord used by the
                                        ' global and line nominal checks.
                                        oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(sFieldArray(frmSalesOrderDups.TxtIFCarriageNominalCode.Text))

                                        If oNominalRecord.Find(False) = True Then
                                            ' And binds tighter than Or here, so the test reads
                                            ' ACCOUNT_TYPE = 1 Or (ACCOUNT_TYPE = 4 And
                                            ' controltype = 10). A type 4 account with any other
                                            ' control type, or an account of any other type, is
                                            ' reported.
                                            If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10 Then
                                            Else
                                                SubWriteError("Carriage Nominal Code cannot be a control account or bank account   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageNominalCode.Text)
                                            End If
                                        Else
                                            SubWriteError("Carriage Nominal Code does not exist in Sage 50   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageNominalCode.Text)

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'carriage vatcode
                    If IsDBNull(frmSalesOrderDups.TxtIFCarriageVATCode.Text) = True Then
                    Else
                        ' The carriage tax code, when present, must be at most 3 characters.
                        If frmSalesOrderDups.TxtIFCarriageVATCode.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCarriageVATCode.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCarriageVATCode.Text)) = 0 Then
                                Else
                                    ' A code longer than 3 characters is rejected before the first
                                    ' character is examined, so "T100" fails here.
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFCarriageVATCode.Text)) > 3 Then
                                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageVATCode.Text)
                                    Else
                                        ' Without a leading T, the code must be numeric and at
                                        ' most 99, so "5" passes and "150" fails. With a leading
                                        ' T, the rest must be numeric, so "T1" and "T99" pass.
                                        If Mid(sFieldArray(frmSalesOrderDups.TxtIFCarriageVATCode.Text), 1, 1).ToUpper <> "T" Then
                                            If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFCarriageVATCode.Text)) Then
                                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageVATCode.Text)
                                            Else
                                                ' CDec allows fractions, so "9.5" is numeric and
                                                ' under 99 and passes this test.
                                                If CDec(sFieldArray(frmSalesOrderDups.TxtIFCarriageVATCode.Text)) > 99 Then
                                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageVATCode.Text)
                                                End If
                                            End If
                                        Else
                                            ' Mid takes everything after the T. For "T" alone it
                                            ' returns an empty string, which is not numeric, so
                                            ' the code is reported. "TX" fails the same way.
                                            If Not IsNumeric(Mid(sFieldArray(frmSalesOrderDups.TxtIFCarriageVATCode.Text), 2, 3)) Then
                                                SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCarriageVATCode.Text)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'consignment no
                    If IsDBNull(frmSalesOrderDups.TxtIFConsignmentNo) = True Then
                    Else
                        ' A consignment number, when present, must be at most 30 characters.
                        If frmSalesOrderDups.TxtIFConsignmentNo.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFConsignmentNo.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFConsignmentNo.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFConsignmentNo.Text)) > 30 Then
                                        SubWriteError("Consignment Number cannot be more than 30 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFConsignmentNo.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'courier
                    If IsDBNull(frmSalesOrderDups.TxtIFCourier) = True Then
                    Else
                        ' The courier is optional and is only checked when its field is filled.
                        If frmSalesOrderDups.TxtIFCourier.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCourier.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCourier.Text)) = 0 Then
                                Else
                                    ' The courier table is opened and closed for each record that
                                    ' names a courier, so the scan repeats on every such line.
                                    oCourierWWWData.Open(0)
                                    bValidCourier = False
                                    ' Records are read in order until the first name that matches
                                    ' case-insensitively after trimming. bValidCourier was cleared
                                    ' just before, so a match on an earlier line does not carry
                                    ' over.
                                    For iCourierRecord As Integer = 1 To oCourierWWWData.Count
                                        oCourierWWWData.Read(iCourierRecord)
                                        'hopefully will find the first of more than one record
                                        If UCase(Trim(oCourierWWWData.Fields.Item("NAME").Value)) = UCase(Trim(sFieldArray(frmSalesOrderDups.TxtIFCourier.Text))) Then
                                            bValidCourier = True
                                            Exit For
                                        End If
                                    Next
                                    ' The table is closed whether or not a match was found, before
                                    ' the result is reported.
                                    oCourierWWWData.close()

                                    If bValidCourier = False Then SubWriteError("Courier not found in Sage   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCourier.Text)
                                End If
                            End If
                        End If
                    End If

                    'customer contact
                    If IsDBNull(frmSalesOrderDups.TxtIFCustomerContact) = True Then
                    Else
                        ' A customer contact, when present, must be at most 30 characters.
                        If frmSalesOrderDups.TxtIFCustomerContact.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCustomerContact.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCustomerContact.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFCustomerContact.Text)) > 30 Then
                                        SubWriteError("Customer contact cannot be more than 30 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCustomerContact.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Analysis 1 
                    If IsDBNull(frmSalesOrderDups.txtIFAnalysis1) = True Then
                    Else
                        ' Analysis field 1, when present, must be at most 30 characters.
                        If frmSalesOrderDups.txtIFAnalysis1.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.txtIFAnalysis1.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.txtIFAnalysis1.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.txtIFAnalysis1.Text)) > 30 Then
                                        SubWriteError("Analysis 1 cannot be more than 30 characters   ", lngRecordNoCount, frmSalesOrderDups.txtIFAnalysis1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Analysis 2
                    If IsDBNull(frmSalesOrderDups.txtIFAnalysis2) = True Then
                    Else
                        ' Analysis field 2 has the same 30-character limit.
                        If frmSalesOrderDups.txtIFAnalysis2.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.txtIFAnalysis2.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.txtIFAnalysis2.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.txtIFAnalysis2.Text)) > 30 Then
                                        SubWriteError("Analysis 2 cannot be more than 30 characters   ", lngRecordNoCount, frmSalesOrderDups.txtIFAnalysis2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Analysis 3
                    If IsDBNull(frmSalesOrderDups.txtIFAnalysis3) = True Then
                    Else
                        ' Analysis field 3 has the same 30-character limit.
                        If frmSalesOrderDups.txtIFAnalysis3.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.txtIFAnalysis3.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.txtIFAnalysis3.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.txtIFAnalysis3.Text)) > 30 Then
                                        SubWriteError("Analysis 3 cannot be more than 30 characters   ", lngRecordNoCount, frmSalesOrderDups.txtIFAnalysis3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'customer order no
                    If IsDBNull(frmSalesOrderDups.TxtIFCustomerOrderNo) = True Then
                    Else
                        ' A customer order number, when present, must be at most 60 characters.
                        If frmSalesOrderDups.TxtIFCustomerOrderNo.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCustomerOrderNo.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCustomerOrderNo.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFCustomerOrderNo.Text)) > 60 Then
                                        SubWriteError("Customer ordernumber cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCustomerOrderNo.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'customer telphone no 
                    If IsDBNull(frmSalesOrderDups.TxtIFCustomerTelephoneNo) = True Then
                    Else
                        ' A customer telephone number, when present, must be at most 30
                        ' characters. Its content is not checked.
                        If frmSalesOrderDups.TxtIFCustomerTelephoneNo.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFCustomerTelephoneNo.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFCustomerTelephoneNo.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFCustomerTelephoneNo.Text)) > 30 Then
                                        SubWriteError("Customer telephone cannot be more than 30 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFCustomerTelephoneNo.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Cleared before the date is read, so a record with no date carries an empty
                    ' date into the next record's grouping comparison.
                    sLineDate = ""
                    'date order date
                    If IsDBNull(frmSalesOrderDups.TxtIFDate) = True Then
                    Else
                        ' The order date is optional. An unconfigured or blank date leaves
                        ' sLineDate empty.
                        If frmSalesOrderDups.TxtIFDate.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDate.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDate.Text)) = 0 Then
                                Else
                                    ' The date is stored exactly as written, not normalised, so
                                    ' the grouping comparison works on raw text.
                                    sLineDate = sFieldArray(frmSalesOrderDups.TxtIFDate.Text)
                                    ' IsDate uses the current culture, so the same text can pass
                                    ' on one machine and fail on another.
                                    If Not IsDate(sFieldArray(frmSalesOrderDups.TxtIFDate.Text)) Then
                                        ' Text that IsDate rejects is tried again as packed
                                        ' digits. Characters 1-2, 3-4 and 5-8 are joined with
                                        ' slashes, so an eight-digit day-month-year value is
                                        ' tested in dd/mm/yyyy form.
                                        If IsDate(Mid(sFieldArray(frmSalesOrderDups.TxtIFDate.Text), 1, 2) & "/" & Mid(sFieldArray(frmSalesOrderDups.TxtIFDate.Text), 3, 2) & "/" & Mid(sFieldArray(frmSalesOrderDups.TxtIFDate.Text), 5, 4)) = True Then
                                            ' sLineDate already holds this text from above, so the
                                            ' unslashed form is what the grouping checks compare.
                                            sLineDate = sFieldArray(frmSalesOrderDups.TxtIFDate.Text)
                                        Else
                                            SubWriteError("Order Date must be  a valid date", lngRecordNoCount, frmSalesOrderDups.TxtIFDate.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'delivery address 1
                    If IsDBNull(frmSalesOrderDups.TxtIFDeliveryAddress1) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFDeliveryAddress1.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDeliveryAddress1.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress1.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress1.Text)) > 60 Then
                                        SubWriteError("Delivery Address1 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFDeliveryAddress1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'delivery address 2
                    If IsDBNull(frmSalesOrderDups.TxtIFDeliveryAddress2) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFDeliveryAddress2.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDeliveryAddress2.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress2.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress2.Text)) > 60 Then
                                        SubWriteError("Delivery Address2 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFDeliveryAddress2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'delivery address 3
                    If IsDBNull(frmSalesOrderDups.TxtIFDeliveryAddress3) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFDeliveryAddress3.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDeliveryAddress3.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress3.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress3.Text)) > 60 Then
                                        SubWriteError("Delivery Address3 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFDeliveryAddress3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'delivery address 4
                    If IsDBNull(frmSalesOrderDups.TxtIFDeliveryAddress4) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFDeliveryAddress4.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDeliveryAddress4.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress4.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress4.Text)) > 60 Then
                                        SubWriteError("Delivery Address4 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFDeliveryAddress4.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'delivery address 5
                    If IsDBNull(frmSalesOrderDups.TxtIFDeliveryAddress5) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFDeliveryAddress5.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDeliveryAddress5.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress5.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress5.Text)) > 60 Then
                                        SubWriteError("Delivery Address5 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFDeliveryAddress5.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'delivery address 6
                    If IsDBNull(frmSalesOrderDups.TxtIFDeliveryAddress6) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFDeliveryAddress6.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDeliveryAddress6.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress6.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFDeliveryAddress6.Text)) > 60 Then
                                        SubWriteError("Delivery Address6 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFDeliveryAddress6.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'invoice address 1
                    If IsDBNull(frmSalesOrderDups.TxtIFInvoiceAddress1) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFInvoiceAddress1.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFInvoiceAddress1.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress1.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress1.Text)) > 60 Then
                                        SubWriteError("Invoice Address1 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFInvoiceAddress1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'invoice address 2
                    If IsDBNull(frmSalesOrderDups.TxtIFInvoiceAddress2) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFInvoiceAddress2.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFInvoiceAddress2.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress2.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress2.Text)) > 60 Then
                                        SubWriteError("Invoice Address2 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFInvoiceAddress2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'invoice address 3
                    If IsDBNull(frmSalesOrderDups.TxtIFInvoiceAddress3) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFInvoiceAddress3.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFInvoiceAddress3.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress3.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress3.Text)) > 60 Then
                                        SubWriteError("Invoice Address3 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFInvoiceAddress3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'invoice address 4
                    If IsDBNull(frmSalesOrderDups.TxtIFInvoiceAddress4) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFInvoiceAddress4.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFInvoiceAddress4.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress4.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress4.Text)) > 60 Then
                                        SubWriteError("Invoice Address4 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFInvoiceAddress4.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'invoice address 5
                    If IsDBNull(frmSalesOrderDups.TxtIFInvoiceAddress5) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFInvoiceAddress5.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFInvoiceAddress5.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress5.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress5.Text)) > 60 Then
                                        SubWriteError("Invoice Address5 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFInvoiceAddress5.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'invoice address 6
                    If IsDBNull(frmSalesOrderDups.TxtIFInvoiceAddress6) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFInvoiceAddress6.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFInvoiceAddress6.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress6.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceAddress6.Text)) > 60 Then
                                        SubWriteError("Invoice Address6 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFInvoiceAddress6.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Order due date
                    If IsDBNull(frmSalesOrderDups.TxtIFDueDate) = True Then
                    Else
                        ' The order due date, when present, follows the same two-step date test as
                        ' the order date.
                        If frmSalesOrderDups.TxtIFDueDate.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDueDate.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDueDate.Text)) = 0 Then
                                Else
                                    If Not IsDate(sFieldArray(frmSalesOrderDups.TxtIFDueDate.Text)) Then
                                        ' An empty branch means the packed-digit form was
                                        ' accepted. Unlike the order date, the due date is not
                                        ' stored.
                                        If IsDate(Mid(sFieldArray(frmSalesOrderDups.TxtIFDueDate.Text), 1, 2) & "/" & Mid(sFieldArray(frmSalesOrderDups.TxtIFDueDate.Text), 3, 2) & "/" & Mid(sFieldArray(frmSalesOrderDups.TxtIFDueDate.Text), 5, 4)) = True Then
                                        Else
                                            SubWriteError("Order due date must be a valid date", lngRecordNoCount, frmSalesOrderDups.TxtIFDueDate.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'DUNS number
                    If IsDBNull(frmSalesOrderDups.TxtIFDUNSNumber) = True Then
                    Else
                        ' The DUNS field, when present, must be exactly 9 characters long. Its
                        ' characters are not checked, so letters pass.
                        If frmSalesOrderDups.TxtIFDUNSNumber.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFDUNSNumber.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFDUNSNumber.Text)) = 0 Then
                                Else
                                    If Not Len(sFieldArray(frmSalesOrderDups.TxtIFDUNSNumber.Text)) = 9 Then
                                        SubWriteError("DUNS Ref must be 9 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFDUNSNumber.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'global details
                    If IsDBNull(frmSalesOrderDups.TxtIFGlobalDetails) = True Then
                    Else
                        ' Global details, when present, must be at most 60 characters.
                        If frmSalesOrderDups.TxtIFGlobalDetails.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFGlobalDetails.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGlobalDetails.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFGlobalDetails.Text)) > 60 Then
                                        SubWriteError("Global details cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalDetails.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'global department
                    If IsDBNull(frmSalesOrderDups.TxtIFGlobalDepartment.Text) = True Then
                    Else
                        ' The global department follows the carriage department rule: numeric and
                        ' at most 999 after CInt rounding.
                        If frmSalesOrderDups.TxtIFGlobalDepartment.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFGlobalDepartment.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGlobalDepartment.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFGlobalDepartment.Text)) Then
                                        SubWriteError("Global Department must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalDepartment.Text)
                                    Else
                                        If CInt(sFieldArray(frmSalesOrderDups.TxtIFGlobalDepartment.Text)) > 999 Then
                                            SubWriteError("Global Department must in range 0 to 999   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalDepartment.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'global nominal code
                    If IsDBNull(frmSalesOrderDups.TxtIFGlobalNLCode.Text) = True Then
                    Else
                        ' The global nominal code must be at most 8 characters after trimming and
                        ' must exist. It reuses oNominalRecord.
                        If frmSalesOrderDups.TxtIFGlobalNLCode.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFGlobalNLCode.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGlobalNLCode.Text)) = 0 Then
                                Else
                                    If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFGlobalNLCode.Text))) > 8 Then
                                        SubWriteError("Global nominal code cannot be larger than 8 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalNLCode.Text)
                                    Else

                                        oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(sFieldArray(frmSalesOrderDups.TxtIFGlobalNLCode.Text))

                                        If oNominalRecord.Find(False) = True Then
                                            ' The same precedence applies: ACCOUNT_TYPE = 1 Or
                                            ' (ACCOUNT_TYPE = 4 And controltype = 10) is accepted,
                                            ' and anything else is reported.
                                            If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10 Then
                                            Else
                                                SubWriteError("Global nominal Code cannot be a control account or bank account   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalNLCode.Text)
                                            End If
                                        Else
                                            SubWriteError("Global Nominal Code does not exist in Sage 50   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalNLCode.Text)

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'global taxcode
                    If IsDBNull(frmSalesOrderDups.TxtIFGlobalTaxCode.Text) = True Then
                    Else
                        ' The global tax code uses the same three-character rules as the carriage
                        ' tax code: a plain number up to 99, or T followed by a number.
                        If frmSalesOrderDups.TxtIFGlobalTaxCode.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFGlobalTaxCode.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFGlobalTaxCode.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFGlobalTaxCode.Text)) > 3 Then
                                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalTaxCode.Text)
                                    Else
                                        ' The leading character is compared in upper case, so "t5"
                                        ' follows the T branch.
                                        If Mid(sFieldArray(frmSalesOrderDups.TxtIFGlobalTaxCode.Text), 1, 1).ToUpper <> "T" Then
                                            If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFGlobalTaxCode.Text)) Then
                                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalTaxCode.Text)
                                            Else
                                                If CDec(sFieldArray(frmSalesOrderDups.TxtIFGlobalTaxCode.Text)) > 99 Then
                                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalTaxCode.Text)
                                                End If
                                            End If
                                        Else
                                            If Not IsNumeric(Mid(sFieldArray(frmSalesOrderDups.TxtIFGlobalTaxCode.Text), 2, 3)) Then
                                                SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFGlobalTaxCode.Text)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Invoice reference1
                    If IsDBNull(frmSalesOrderDups.TxtIFInvoiceReference) = True Then
                    Else
                        ' An invoice reference, when present, must be at most 7 characters.
                        If frmSalesOrderDups.TxtIFInvoiceReference.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFInvoiceReference.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceReference.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFInvoiceReference.Text)) > 7 Then
                                        SubWriteError("Invoice Ref cannot be more than 7 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFInvoiceReference.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Notes1
                    If IsDBNull(frmSalesOrderDups.TxtIFNotes1) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFNotes1.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFNotes1.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFNotes1.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFNotes1.Text)) > 60 Then
                                        SubWriteError("Notes1 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFNotes1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Notes2
                    If IsDBNull(frmSalesOrderDups.TxtIFNotes2) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFNotes2.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFNotes2.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFNotes2.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFNotes2.Text)) > 60 Then
                                        SubWriteError("Notes2 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFNotes2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Notes3
                    If IsDBNull(frmSalesOrderDups.TxtIFNotes3) = True Then
                    Else
                        If frmSalesOrderDups.TxtIFNotes3.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFNotes3.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFNotes3.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFNotes3.Text)) > 60 Then
                                        SubWriteError("Notes3 cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFNotes3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'payment amount
                    If IsDBNull(frmSalesOrderDups.TxtIFPaymentAmount) = True Then
                    Else
                        ' A payment amount, when present, is only checked to be numeric.
                        If frmSalesOrderDups.TxtIFPaymentAmount.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFPaymentAmount.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFPaymentAmount.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFPaymentAmount.Text)) Then
                                        SubWriteError("Payment Amount must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFPaymentAmount.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'payment reference1
                    If IsDBNull(frmSalesOrderDups.TxtIFPaymentReference) = True Then
                    Else
                        ' A payment reference, when present, must be at most 30 characters.
                        If frmSalesOrderDups.TxtIFPaymentReference.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFPaymentReference.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFPaymentReference.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFPaymentReference.Text)) > 30 Then
                                        SubWriteError("Payment Ref Cannot be more than 30 characters  ", lngRecordNoCount, frmSalesOrderDups.TxtIFPaymentReference.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'payment type
                    If IsDBNull(frmSalesOrderDups.TxtIFPaymentType) = True Then
                    Else
                        ' The payment type, when present, must be exactly "SA".
                        If frmSalesOrderDups.TxtIFPaymentType.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFPaymentType.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFPaymentType.Text)) = 0 Then
                                Else
                                    ' The comparison is case-sensitive and untrimmed, so "sa" or
                                    ' "SA " is reported.
                                    If sFieldArray(frmSalesOrderDups.TxtIFPaymentType.Text) = "SA" Then
                                    Else
                                        SubWriteError("Only payment type SA can be imported   ", lngRecordNoCount, frmSalesOrderDups.TxtIFPaymentType.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'payment back account
                    If IsDBNull(frmSalesOrderDups.TxtIFPaymentBankAccount.Text) = True Then
                    Else
                        ' The payment bank code must be at most 8 characters after trimming and
                        ' must exist as a bank record.
                        If frmSalesOrderDups.TxtIFPaymentBankAccount.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFPaymentBankAccount.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFPaymentBankAccount.Text)) = 0 Then
                                Else
                                    If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFPaymentBankAccount.Text))) > 8 Then
                                        SubWriteError("Payment bank  code cannot be larger than 8 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFPaymentBankAccount.Text)
                                    Else

                                        ' The trimmed code is written into the bank search field,
                                        ' and Find locates the bank record.
                                        oBankRecord.Fields.Item("account_ref").value = Trim(sFieldArray(frmSalesOrderDups.TxtIFPaymentBankAccount.Text))

                                        ' A found bank's currency is kept in iSystemCurrency for
                                        ' the comparison that follows.
                                        If oBankRecord.Find(False) = True Then
                                            'ok account found must check currency id maps to currencyID on payment
                                            iSystemCurrency = oBankRecord.fields.item("CURRENCY").value
                                            If bValidAccount = True And iSystemCurrency <> iAccountCurrency Then
                                                SubWriteError("Payment bank Code currency is not the same as account currency   ", lngRecordNoCount, frmSalesOrderDups.TxtIFPaymentBankAccount.Text)
                                            End If

                                        Else
                                            SubWriteError("Payment bank Code does not exist in Sage 50   ", lngRecordNoCount, frmSalesOrderDups.TxtIFPaymentBankAccount.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'settlement days
                    If IsDBNull(frmSalesOrderDups.TxtIFSettlementDays) = True Then
                    Else
                        ' Settlement days, when present, are only checked to be numeric. Fractions
                        ' and negatives are not rejected.
                        If frmSalesOrderDups.TxtIFSettlementDays.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFSettlementDays.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFSettlementDays.Text)) = 0 Then
                                Else

                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFSettlementDays.Text)) Then
                                        SubWriteError("Settlement days must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFSettlementDays.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'settlement discount percentage
                    If IsDBNull(frmSalesOrderDups.TxtIFSettlementDiscPercentage) = True Then
                    Else
                        ' The settlement discount percentage is only checked to be numeric. No
                        ' range check applies.
                        If frmSalesOrderDups.TxtIFSettlementDiscPercentage.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFSettlementDiscPercentage.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFSettlementDiscPercentage.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFSettlementDiscPercentage.Text)) Then
                                        SubWriteError("Settlement discount % must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFSettlementDiscPercentage.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line dept
                    If IsDBNull(frmSalesOrderDups.TxtIFLineDepartment.Text) = True Then
                    Else
                        ' The line department is trimmed for the blank and numeric tests and must
                        ' be at most 999 after CInt rounding.
                        If frmSalesOrderDups.TxtIFLineDepartment.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineDepartment.Text) = 0 Then
                            Else
                                If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFLineDepartment.Text))) = 0 Then
                                Else
                                    If Not IsNumeric(Trim(sFieldArray(frmSalesOrderDups.TxtIFLineDepartment.Text))) Then
                                        SubWriteError("Line Department must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineDepartment.Text)
                                    Else
                                        ' CInt ignores surrounding spaces, so the untrimmed field
                                        ' converts to the same number as the trimmed one.
                                        If CInt(sFieldArray(frmSalesOrderDups.TxtIFLineDepartment.Text)) > 999 Then
                                            SubWriteError("Line Department must in range 0 to 999   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineDepartment.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line vatvalue
                    If IsDBNull(frmSalesOrderDups.TxtIFLineVATValue.Text) = True Then
                        ' An S3 line must have a line VAT value. Each missing case, including an
                        ' unconfigured column, reports the same message.
                        If bS3SpecialLine = True Then
                            SubWriteError("Must supply line VAT for S3 line   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATValue.Text)
                        End If
                    Else
                        If frmSalesOrderDups.TxtIFLineVATValue.Text = vbNullString Then
                            If bS3SpecialLine = True Then
                                SubWriteError("Must supply line VAT for S3 line   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATValue.Text)
                            End If
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineVATValue.Text) = 0 Then
                                If bS3SpecialLine = True Then
                                    SubWriteError("Must supply line VAT for S3 line   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATValue.Text)
                                End If
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineVATValue.Text)) = 0 Then
                                    If bS3SpecialLine = True Then
                                        SubWriteError("Must supply line VAT for S3 line   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATValue.Text)
                                    End If
                                Else
                                    ' For other lines a VAT value is optional, but when given it
                                    ' must be numeric.
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFLineVATValue.Text)) Then
                                        SubWriteError("Line VAT value must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATValue.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line details
                    If IsDBNull(frmSalesOrderDups.TxtIFLineDetails.Text) = True Then
                    Else
                        ' Line details, when present, may be up to 255 characters, a wider limit
                        ' than the other text fields.
                        If frmSalesOrderDups.TxtIFLineDetails.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineDetails.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineDetails.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineDetails.Text)) > 255 Then
                                        SubWriteError("Line details cannot be greater than 255 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineDetails.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line comment1
                    If IsDBNull(frmSalesOrderDups.TxtIFLineComment1.Text) = True Then
                    Else
                        ' Line comment 1, when present, must be at most 60 characters.
                        If frmSalesOrderDups.TxtIFLineComment1.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineComment1.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineComment1.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineComment1.Text)) > 60 Then
                                        SubWriteError("Line comment 1 cannot be greater than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineComment1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line comment2
                    If IsDBNull(frmSalesOrderDups.TxtIFLineComment2.Text) = True Then
                    Else
                        ' Line comment 2 has the same 60-character limit.
                        If frmSalesOrderDups.TxtIFLineComment2.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineComment2.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineComment2.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineComment2.Text)) > 60 Then
                                        SubWriteError("Line comment2 cannot be greater than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineComment2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line discount percentage
                    If IsDBNull(frmSalesOrderDups.TxtIFLineDiscountPercentage.Text) = True Then
                    Else
                        ' A discount percentage, when present, must be numeric and is turned into
                        ' an amount for the check at the end of the record.
                        If frmSalesOrderDups.TxtIFLineDiscountPercentage.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineDiscountPercentage.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineDiscountPercentage.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFLineDiscountPercentage.Text)) Then
                                        SubWriteError("Line Discount percentage must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineDiscountPercentage.Text)
                                    Else
                                        ' Price times quantity times percentage over 100: 12.50 ×
                                        ' 4 × 10 / 100 gives 5.00. A zero price or quantity gives
                                        ' a zero discount.
                                        dDiscount = ((dTotalNetLine * dQty * CDec(sFieldArray(frmSalesOrderDups.TxtIFLineDiscountPercentage.Text))) / 100)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'discount value
                    If IsDBNull(frmSalesOrderDups.TxtIFLineDiscountValue.Text) = True Then
                    Else
                        ' A discount value, when present and numeric, replaces any amount worked
                        ' out from the percentage, because it is read second.
                        If frmSalesOrderDups.TxtIFLineDiscountValue.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineDiscountValue.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineDiscountValue.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFLineDiscountValue.Text)) Then
                                        SubWriteError("Line Discount value must be numeric   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineDiscountValue.Text)
                                    Else
                                        ' CDec follows the current culture, as the quantity
                                        ' conversion does.
                                        dDiscount = CDec(sFieldArray(frmSalesOrderDups.TxtIFLineDiscountValue.Text))
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line due date
                    If IsDBNull(frmSalesOrderDups.TxtIFLineDueDate.Text) = True Then
                    Else
                        ' The line due date follows the same two-step date test as the order date
                        ' and is not stored.
                        If frmSalesOrderDups.TxtIFLineDueDate.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineDueDate.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineDueDate.Text)) = 0 Then
                                Else
                                    If Not IsDate(sFieldArray(frmSalesOrderDups.TxtIFLineDueDate.Text)) Then
                                        If IsDate(Mid(sFieldArray(frmSalesOrderDups.TxtIFLineDueDate.Text), 1, 2) & "/" & Mid(sFieldArray(frmSalesOrderDups.TxtIFLineDueDate.Text), 3, 2) & "/" & Mid(sFieldArray(frmSalesOrderDups.TxtIFLineDueDate.Text), 5, 4)) = True Then

                                        Else
                                            SubWriteError("Line Due date must be a valid date   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineDueDate.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line job reef/line info
                    If IsDBNull(frmSalesOrderDups.TxtIFLineJobRefLineInfo.Text) = True Then
                    Else
                        ' The line job reference or line information, when present, must be at
                        ' most 60 characters.
                        If frmSalesOrderDups.TxtIFLineJobRefLineInfo.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineJobRefLineInfo.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineJobRefLineInfo.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineJobRefLineInfo.Text)) > 60 Then
                                        SubWriteError("Line job ref /line info cannot be more than 60 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineJobRefLineInfo.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line order reference
                    If IsDBNull(frmSalesOrderDups.TxtIFLineOrderReference) = True Then
                    Else
                        ' A line order reference, when present, must be at most 30 characters. It
                        ' is not stored for the grouping checks.
                        If frmSalesOrderDups.TxtIFLineOrderReference.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineOrderReference.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineOrderReference.Text)) = 0 Then
                                Else

                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineOrderReference.Text)) > 30 Then
                                        SubWriteError("Line order reference cannot be more than 30 characters  ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineOrderReference.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'units of sale
                    If IsDBNull(frmSalesOrderDups.TxtIFLineUnits.Text) = True Then
                    Else
                        ' Units of sale, when present, must be at most 8 characters.
                        If frmSalesOrderDups.TxtIFLineUnits.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineUnits.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineUnits.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineUnits.Text)) > 8 Then
                                        SubWriteError("Line units of sale cannot be more than 8 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineUnits.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line nominal code
                    If IsDBNull(frmSalesOrderDups.TxtIFLineNominalCode.Text) = True Then
                    Else
                        ' The line nominal code must be at most 8 characters after trimming and
                        ' must exist. Its blank test trims, unlike the carriage and global nominal
                        ' checks.
                        If frmSalesOrderDups.TxtIFLineNominalCode.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineNominalCode.Text) = 0 Then
                            Else
                                If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFLineNominalCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(sFieldArray(frmSalesOrderDups.TxtIFLineNominalCode.Text))) > 8 Then
                                        SubWriteError("Line nominal code cannot be larger than 8 characters   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineNominalCode.Text)
                                    Else

                                        oNominalRecord.Fields.Item("account_ref").value = Trim(sFieldArray(frmSalesOrderDups.TxtIFLineNominalCode.Text))

                                        If oNominalRecord.Find(False) = True Then
                                            ' The same precedence applies: only type 1, or type 4
                                            ' with control type 10, is accepted.
                                            If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10 Then
                                            Else
                                                SubWriteError("Line Nominal Code cannot be a control account or bank account   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineNominalCode.Text)
                                            End If
                                        Else
                                            SubWriteError("Line Nominal Code does not exist in Sage 50   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineNominalCode.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'line VATcode
                    If IsDBNull(frmSalesOrderDups.TxtIFLineVATCode.Text) = True Then
                    Else
                        ' The line tax code uses the same rules as the carriage and global tax
                        ' codes.
                        If frmSalesOrderDups.TxtIFLineVATCode.Text = vbNullString Then
                        Else
                            If Len(frmSalesOrderDups.TxtIFLineVATCode.Text) = 0 Then
                            Else
                                If Len(sFieldArray(frmSalesOrderDups.TxtIFLineVATCode.Text)) = 0 Then
                                Else
                                    If Len(sFieldArray(frmSalesOrderDups.TxtIFLineVATCode.Text)) > 3 Then
                                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATCode.Text)
                                    Else
                                        ' Without a leading T the code must be numeric and at most
                                        ' 99. With T, the remainder must be numeric.
                                        If Mid(sFieldArray(frmSalesOrderDups.TxtIFLineVATCode.Text), 1, 1).ToUpper <> "T" Then
                                            If Not IsNumeric(sFieldArray(frmSalesOrderDups.TxtIFLineVATCode.Text)) Then
                                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATCode.Text)
                                            Else
                                                If CDec(sFieldArray(frmSalesOrderDups.TxtIFLineVATCode.Text)) > 99 Then
                                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATCode.Text)
                                                End If
                                            End If
                                        Else
                                            If Not IsNumeric(Mid(sFieldArray(frmSalesOrderDups.TxtIFLineVATCode.Text), 2, 3)) Then
                                                SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", lngRecordNoCount, frmSalesOrderDups.TxtIFLineVATCode.Text)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' The discount is checked against price times quantity: 12.50 × 4 gives 50.00,
                    ' so a discount value of 60 is reported. If price or quantity was missing or
                    ' invalid, they are zero, and any positive discount is reported.
                    If dDiscount > (dTotalNetLine * dQty) Then
                        SubWriteError("Discount supplied is greater than net value of line   ", lngRecordNoCount, "")

                    End If
                End If

                ' The progress bar is updated after every line, blank lines included.
                PrgBar.Refresh()
                Application.DoEvents()

                ' Set after DoEvents, so the bar shows the line just finished.
                PrgBar.Value = lngRecordNoCount
            End While

            ' The reader is closed when the loop ends normally. Errors from Close are ignored.
            Try
                srdFile.Close()
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Any exception in the second pass stops validation of the rest of the file and is
            ' reported with oSDO's last error text appended. Examples are a row with too many
            ' fields or a column setting that cannot be used as an index.
            SubWriteError(ex.Message & oSDO.lasterror.text)
        End Try

        ' Closed again so the reader is also released when an exception cut the loop short.
        ' Closing an already closed StreamReader does nothing further.
        Try
            srdFile.Close()
        Catch ex As Exception
        End Try

        'make sure the progress bar isn't visible
        PrgBar.Visible = False

' Also reached by the GoTo when the file cannot be opened, in which case these checks see only
' their initial empty values.
eof:
        ' The last order has no following key change to trigger its mixed-format test, so it is
        ' done here. The error carries sLineOrderReference as its column text.
        If sLineProductByFile = 0 Or sLineOrderByFile = 0 Then
        Else
            SubWriteError("Order cannot be both product and service format  ", lngRecordNoCount, sLineOrderReference)
        End If
        ' These refills match the ones at the top of the loop, so an order whose stored values are
        ' still empty compares against the last record's values.
        If sLineOrderByFileLastOrder = "" Then
            sLineOrderByFileLastOrder = sLineOrderAccount
        End If

        If sLineProductByFileLastOrder = "" Then
            sLineProductByFileLastOrder = sLineDate
        End If

        If sOrderReference = "" Then
            sOrderReference = sLineOrderReference
        End If

        If sOrderTypeLastOrder = "" Then
            sOrderTypeLastOrder = sOrderType
        End If

        ' By now the last record's own account is in sLineOrderAccount. Unlike the in-loop checks,
        ' a difference on the final record is therefore caught here.
        If sLineOrderByFileLastOrder <> sLineOrderAccount Then
            SubWriteError("Cannot have different customer accounts on the same order  ", lngRecordNoCount, sLineOrderAccount)
        End If

        ' The last record's date is compared with the date stored for the final order.
        If sLineProductByFileLastOrder <> sLineDate Then
            SubWriteError("Cannot have different order dates on the same order  ", lngRecordNoCount, sLineDate)
        End If

        If sOrderReference <> sLineOrderReference Then
            SubWriteError("Cannot have different order numbers on the same order  ", lngRecordNoCount, sLineOrderReference)
        End If

        ' The last type read is compared with the type stored for the final order.
        If sOrderTypeLastOrder <> sOrderType Then
            SubWriteError("Cannot have different order types on the same order  ", lngRecordNoCount, sOrderType)
        End If

        sOrderSystemReference = sWSF

        sLineProductByFile = 0
        sLineOrderByFile = 0
        ' The structure form instance is closed only after every read of its column settings is
        ' done.
        frmSalesOrderDups.Close()

        'clean up the oSDO object
        oCostCode = Nothing

        ' Each listed field is set to Nothing, so any later code that uses it must create it
        ' again. oCountryCodeRecord, oCurrencyCodeData and oHeaderData are not among them and keep
        ' their references.
        oPurchaseRecord = Nothing
        oSalesRecord = Nothing
        oProject = Nothing
        oNominalRecord = Nothing
        oDepartment = Nothing
        oSplitData = Nothing
        oTransactionPost = Nothing
        oBankRecord = Nothing
        oControlData = Nothing
        oSalesRecord = Nothing
        oStockRecord = Nothing
        oSOPPost = Nothing
        oSOPItem = Nothing
        oCustPricing = Nothing
        oCourierWWWData = Nothing


        ' The reader was closed above. This only drops the reference.
        srdFile = Nothing

    End Sub

End Class
