Imports System.IO
Imports System.Math
Partial Public Class FrmObteTra
    Inherits Form

    ''' <summary>
    ''' Imports the file named in TxtFileToImport as sales invoices, credit notes and proformas, the
    ''' way fImportPurchaseOrderFile imports purchase orders, reading only what fValidateInvoiceFile
    ''' has checked. The file is read twice: once to count lines for the progress bar, then again to
    ''' import. Consecutive lines with the same grouping key make up one invoice; with no key every
    ''' line is an invoice of its own. When the key changes, and at the end of the file, the invoice
    ''' built so far is posted and its payment, if any, is posted as a sales receipt on account.
    ''' </summary>
    Sub fImportInvoiceFile()

        Dim ln As Integer
        Dim intUnitDP As Integer
        Dim intBaseCurrency As Integer = 0
        Dim intVatCode As Integer = 0
        Dim strFileLine As String
        ' Fields from index 1, so column number 1 is the first field.
        Dim strAryLine() As String = {""}
        Dim strText As String
        Dim strDocument As String = ""
        Dim InLine As System.IO.StreamReader = Nothing
        Dim blnEOF As Boolean = False
        Dim blnLineFields As Boolean = False
        Dim blnFieldFound As Boolean = False
        Dim blnStockFound As Boolean = False
        Dim dblNetAmount As Decimal = 0
        Dim dblUnitPrice As Decimal = 0
        Dim dblQty As Decimal = 0
        Dim dblLineNet As Decimal = 0
        Dim strLastAccRef As String = ""
        Dim strInvoiceKey As String = ""
        Dim strPayAmount As String = ""
        Dim strPayRef As String = ""
        Dim strPayBank As String = ""
        Dim intPostedCount As Long = 0
        Dim intFailedCount As Long = 0
        Dim intRecordCount As Long = 0
        ' Indexed by tax code and filled once, before the file is read.
        Dim dblVatArray(99) As Double
        dtImport.Columns(0).ColumnName = "Invoice Status"
        dtImport.Columns(1).ColumnName = "Customer "
        dtImport.Columns(2).ColumnName = "Grouping  "
        DataGridImport.DataSource = dtImport.DefaultView

        Try
            DataGridImport.Columns(0).Width = 400
            DataGridImport.Columns(1).Width = 400
            DataGridImport.Columns(2).Width = 0
            DataGridImport.Columns(3).Visible = False
        Catch ex As Exception

        End Try

        ' Every column position comes from a text box on this form instance; it is closed at the end.
        Dim frm2 As New FrmInvoiceStructure
        ' Columns copied as they are, each box beside the field it fills (header, then line).
        Dim TxtHeaderText() As TextBox = {frm2.TxtIFCustomerContact, frm2.TxtIFCustomerOrderNo, frm2.TxtIFCustomerTelephoneNo, frm2.TxtIFConsignmentNo,
            frm2.TxtIFDeliveryAddress1, frm2.TxtIFDeliveryAddress2, frm2.TxtIFDeliveryAddress3, frm2.TxtIFDeliveryAddress4, frm2.TxtIFDeliveryAddress5, frm2.TxtIFDeliveryAddress6,
            frm2.TxtIFInvoiceAddress1, frm2.TxtIFInvoiceAddress2, frm2.TxtIFInvoiceAddress3, frm2.TxtIFInvoiceAddress4, frm2.TxtIFInvoiceAddress5, frm2.TxtIFInvoiceAddress6,
            frm2.TxtIFNotes1, frm2.TxtIFNotes2, frm2.TxtIFNotes3, frm2.TxtIFAnalysis1, frm2.TxtIFAnalysis2, frm2.TxtIFAnalysis3, frm2.TxtIFSettlementDays, frm2.TxtIFSettlementDiscPercentage}
        Dim strHeaderText() As String = {"CONTACT_NAME", "SUPP_ORDER_NUMBER", "SUPP_TEL_NUMBER", "CONSIGNMENT_REF",
            "DELIVERY_NAME", "DEL_ADDRESS_1", "DEL_ADDRESS_2", "DEL_ADDRESS_3", "DEL_ADDRESS_4", "DEL_ADDRESS_5",
            "NAME", "ADDRESS_1", "ADDRESS_2", "ADDRESS_3", "ADDRESS_4", "ADDRESS_5",
            "NOTES_1", "NOTES_2", "NOTES_3", "ANALYSIS_1", "ANALYSIS_2", "ANALYSIS_3", "SETTLEMENT_DUE_DAYS", "SETTLEMENT_DISC_RATE"}
        Dim TxtHeaderNumber() As TextBox = {frm2.TxtIFInvoiceNumber, frm2.TxtIFCarriageNet, frm2.TxtIFCarriageVATValue, frm2.TxtIFCarriageDepartment, frm2.TxtIFCarriageNominalCode}
        Dim strHeaderNumber() As String = {"INVOICE_NUMBER", "CARR_NET", "CARR_TAX", "CARR_DEPT_NUMBER", "CARR_NOM_CODE"}
        Dim TxtLineText() As TextBox = {frm2.TxtIFLineComment1, frm2.TxtIFLineComment2, frm2.TxtIFLineJobRefLineInfo, frm2.TxtIFLineOrderReference, frm2.TxtIFLineUnits}
        Dim strLineText() As String = {"COMMENT_1", "COMMENT_2", "JOB_REFERENCE", "EXT_ORDER_REF", "UNIT_OF_SALE"}

        Try
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oProject = oWS.CreateObject("Project")
            oCourierWWWData = oWS.createobject("CourierWWWData")
            oCustPricing = oWS.createobject("PRICING")

            ' Record 1 of SetupData supplies the base currency and the unit-price decimal places.
            oSetupData = oWS.CreateObject("SetupData")
            oSetupData.open(0)
            oSetupData.Read((1))
            intBaseCurrency = oSetupData("BASE_CURRENCY").value
            intUnitDP = oSetupData("STOCK_UNitDP").value
            oSetupData.close()
            oSetupData = Nothing

            ' dblVatArray(n) holds the percentage rate of tax code Tn, read from T0_RATE to T99_RATE.
            oControlData = oWS.CREATEOBJECT("CONTROLDATA")
            oControlData.read(1)
            For intIndex As Integer = 0 To 99
                dblVatArray(intIndex) = Format(oControlData.Fields.Item("T" & intIndex & "_RATE").Value, "##,##0.00")
            Next
            oControlData.unlock(1)

        Catch

            ' In batch mode a connection failure is written to a CSV under "Logon Failures" and
            ' the method returns at once.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim FilePath As String = "" : Dim logFile As StreamWriter
                FilePath = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                logFile = New StreamWriter(FilePath)
                logFile.WriteLine("Unable to connect to Sage 50")
                logFile.WriteLine(oSDO.LastError.text)
                logFile.Close()
                logFile.Dispose()
                logFile = Nothing
                Exit Sub
            Else
                SubWriteError("Cannot set data objects - connection to Sage failed", ln, "")
            End If

        End Try

        'Get a Record Count for Progress Bar
        Try
            InLine = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            While Not InLine.EndOfStream
                intRecordCount = intRecordCount + 1
                strFileLine = InLine.ReadLine
            End While
            InLine.Close()
        Catch
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo ExitLoop
        End Try
        If intRecordCount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If

        PrgBar.Maximum = intRecordCount
        PrgBar.Visible = True

        Try
            InLine = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

            ln = 0
            'Heading Lines
            If IsNumeric(frm2.TxtNoOfHeadingLines.Text) Then
                For intHeading As Integer = 1 To CInt(frm2.TxtNoOfHeadingLines.Text)
                    strFileLine = InLine.ReadLine
                    ln = ln + 1
                Next
            End If

            ' The end of the file counts as one more key change, so the last invoice is posted by
            ' the same code as the others.
            Do
                blnEOF = InLine.EndOfStream
                If Not blnEOF Then
                    ln = ln + 1
                    PrgBar.Value = ln
                    Application.DoEvents()
                    strFileLine = InLine.ReadLine
                    ' A blank line neither ends the current invoice nor starts a new one.
                    If Len(strFileLine) = 0 Then Continue Do
                    strAryLine = Split("," & ParseCommasInQuotes(strFileLine), ",")

                    ' The grouping key joins the trimmed values of up to five configured columns.
                    strInvoiceKey = ""
                    For Each TxtGrouping As TextBox In {frm2.TxtIFGrouping1, frm2.TxtIFGrouping2, frm2.TxtIFGrouping3, frm2.TxtIFGrouping4, frm2.TxtIFGrouping5}
                        strInvoiceKey = strInvoiceKey & Trim(fSOColumn(strAryLine, TxtGrouping))
                    Next
                End If

                If blnEOF Or strInvoiceKey = "" Or strLastAccRef <> strInvoiceKey Then

                    ' Stays False until a line is added, so nothing is posted before the first invoice.
                    If blnLineFields = True Then
                        Try
                            If oINVPost.update = True Then
                                intPostedCount = intPostedCount + 1
                                SubWriteImport(strDocument & "  " & oINVPost.header("INVOICE_NUMBER").value & " Posted   ", oINVPost.header("NAME").value, strLastAccRef)

                                ' The invoice's payment goes to the customer's account as a sales
                                ' receipt on the payment bank, as the direct debit import posts one.
                                If strPayAmount <> "" And strPayBank <> "" Then
                                    oTransactionPost = oWS.createobject("TransactionPost")
                                    oTransactionPost.Header("TYPE").Value = otranstypeSA
                                    oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oINVPost.Header("ACCOUNT_REF").Value)
                                    oTransactionPost.Header("DATE").Value = CDate(oINVPost.Header("INVOICE_DATE").Value)
                                    oTransactionPost.Header("INV_REF").Value = strPayRef
                                    oTransactionPost.Header("BANK_CODE").Value = CInt(strPayBank)
                                    oSplitData = oTransactionPost.Items.Add
                                    oSplitData.Fields.Item("TYPE").Value = CByte(oTransactionPost.Header("TYPE").Value)
                                    oSplitData.Fields.Item("NOMINAL_CODE").Value = strPayBank
                                    oSplitData.Fields.Item("TAX_CODE").Value = 9
                                    oSplitData.Fields.Item("NET_AMOUNT").Value = CDbl(strPayAmount)
                                    oSplitData.Fields.Item("TAX_AMOUNT").Value = 0.0
                                    oSplitData.Fields.Item("DATE").Value = CDate(oTransactionPost.Header("DATE").Value)
                                    If oTransactionPost.Update Then
                                        SubWriteImport("Sales Receipt posted   " & strPayRef, oINVPost.header("NAME").value, strLastAccRef)
                                    Else
                                        SubWriteImportError("Sales Receipt posting failed   " & oSDO.lasterror.text, ln, "")
                                        SubWriteError("Sales Receipt posting failed   " & oSDO.lasterror.text, ln, "")
                                    End If
                                End If
                            Else
                                SubWriteImportError("Post of " & strDocument & " failed " & oSDO.lasterror.text, ln, "")
                                SubWriteError("Post of " & strDocument & " failed " & oSDO.lasterror.text, ln, "")
                                intFailedCount = intFailedCount + 1
                            End If
                        Catch ex As Exception
                            SubWriteImportError("Post of " & strDocument & " failed " & ex.Message, ln, "")
                            SubWriteError("Post of " & strDocument & " failed " & ex.Message, ln, "")
                            intFailedCount = intFailedCount + 1
                        End Try
                    End If
                    If blnEOF Then Exit Do

                    strLastAccRef = strInvoiceKey
                    blnLineFields = False

                    'New REcord: header columns are read only from the first line of each invoice.
                    oINVPost = Nothing
                    oINVItem = Nothing
                    oINVPost = oWS.CreateObject("InvoicePost")

                    ''''
                    'INVOICE, CREDIT OR PROFORMA: the ledger transaction type the document becomes;
                    'a proforma becomes none
                    ''''
                    Select Case UCase(Trim(fSOColumn(strAryLine, frm2.TxtIFInvoiceOrCredit)))
                        Case "C"
                            strDocument = "Credit Note"
                            oINVPost.Header("TYPE").Value = oTransTypeSC
                        Case "P"
                            strDocument = "Proforma"
                            oINVPost.Header("TYPE").Value = 0
                        Case Else
                            strDocument = "Invoice"
                            oINVPost.Header("TYPE").Value = oTransTypeSI
                    End Select

                    ''''
                    'CUSTOMER ACCOUNT REF
                    ''''
                    ' Name and address come from the customer first; invoice address columns
                    ' below overwrite them when they have values.
                    oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(fSOColumn(strAryLine, frm2.TxtIFAccountReference))
                    If oSalesRecord.Find(False) = True Then
                        If oSalesRecord.fields.item("CURRENCY").value <> intBaseCurrency Then
                            oCurrencyCodeData.Read(Convert.ToByte(oSalesRecord.Fields.Item("CURRENCY").Value) + 1)
                            oINVPost.Header("Currency").value = oSalesRecord.fields.item("Currency").value
                            oINVPost.Header("Currency_Used").value = oSalesRecord.fields.item("Currency").value
                            oINVPost.Header("FOREIGN_RATE").Value = CDbl(oCurrencyCodeData.Fields.Item("EXCHANGE_RATE").Value)
                        End If
                        For Each strText In {"ACCOUNT_REF", "NAME", "ADDRESS_1", "ADDRESS_2", "ADDRESS_3", "ADDRESS_4", "ADDRESS_5"}
                            oINVPost.header(strText).value = oSalesRecord.fields.item(strText).value
                        Next
                    End If

                    For intIndex As Integer = 0 To TxtHeaderText.Length - 1
                        If fSOColumn(strAryLine, TxtHeaderText(intIndex)) <> "" Then oINVPost.Header(strHeaderText(intIndex)).Value = fSOColumn(strAryLine, TxtHeaderText(intIndex))
                    Next
                    For intIndex As Integer = 0 To TxtHeaderNumber.Length - 1
                        If Trim(fSOColumn(strAryLine, TxtHeaderNumber(intIndex))) <> "" Then oINVPost.Header(strHeaderNumber(intIndex)).Value = CDec(Trim(fSOColumn(strAryLine, TxtHeaderNumber(intIndex))))
                    Next
                    ' As the purchase order number, an order number that is not numeric is left out.
                    If IsNumeric(fSOColumn(strAryLine, frm2.TxtIFOrderNumber)) Then oINVPost.Header("ORDER_NUMBER").Value = CInt(fSOColumn(strAryLine, frm2.TxtIFOrderNumber))
                    If fSOColumn(strAryLine, frm2.TxtIFCarriageVATCode) <> "" Then oINVPost.Header("CARR_TAX_CODE").Value = fSOTaxCode(fSOColumn(strAryLine, frm2.TxtIFCarriageVATCode))

                    ' Today is the default invoice date. A date column, any date text or DDMMYYYY,
                    ' replaces it.
                    oINVPost.Header("INVOICE_DATE").Value = Date.Today
                    strText = Trim(fSOColumn(strAryLine, frm2.TxtIFDate))
                    If strText <> "" Then oINVPost.Header("INVOICE_DATE").Value = fSODate(strText)

                    '''''
                    'courier reference: the record number of the first courier of that name
                    '''''
                    If fSOColumn(strAryLine, frm2.TxtIFCourier) <> "" Then
                        oCourierWWWData.Open(0)
                        blnFieldFound = False
                        For ii As Integer = 1 To oCourierWWWData.Count
                            oCourierWWWData.Read(ii)
                            If UCase(Trim(oCourierWWWData.Fields.Item("NAME").Value)) = UCase(Trim(fSOColumn(strAryLine, frm2.TxtIFCourier))) Then
                                blnFieldFound = True
                                Exit For
                            End If
                        Next
                        If blnFieldFound = True Then oINVPost.Header("COURIER").Value = oCourierWWWData.recordnumber
                        oCourierWWWData.Close()
                    End If

                    ' The payment is posted once the invoice itself has been posted.
                    strPayAmount = Trim(fSOColumn(strAryLine, frm2.TxtIFPaymentAmount))
                    strPayRef = fSOColumn(strAryLine, frm2.TxtIFPaymentReference)
                    strPayBank = Trim(fSOColumn(strAryLine, frm2.TxtIFPaymentBankAccount))
                End If

                ' Every line adds exactly one item to the current invoice.
                oINVItem = oINVPost.Items.Add
                blnLineFields = True
                blnStockFound = False
                dblNetAmount = 0
                dblUnitPrice = 0
                dblQty = 0

                '''''
                'product code: S1 and S3 start from tax code 1, S2 from 0, a product from its own,
                'any other line from the customer's
                '''''
                intVatCode = oSalesRecord.fields.item("DEF_TAX_CODE").value
                strText = Trim(fSOColumn(strAryLine, frm2.TxtIFLineProductCode))
                Select Case UCase(strText)
                    Case ""
                    Case "S1", "S2", "S3", "M"
                        oINVItem.fields.item("STOCK_CODE").value = strText
                        If UCase(strText) = "S2" Then intVatCode = 0
                        If UCase(strText) = "S1" Or UCase(strText) = "S3" Then intVatCode = 1
                    Case Else
                        oStockRecord.Fields.Item("STOCK_CODE").Value = strText
                        If oStockRecord.Find(False) = True Then
                            blnStockFound = True
                            oINVItem.fields.item("STOCK_CODE").value = strText
                            intVatCode = oStockRecord.FIELDS.ITEM("TAX_CODE").VALUE
                        End If
                End Select

                ' The description from the file, else the product's; the override box puts the
                ' product's description in place of the file's.
                strText = fSOColumn(strAryLine, frm2.TxtIFLineDescription)
                If blnStockFound = True And (strText = "" Or frm2.ChkBoxDescription.Checked) Then strText = oStockRecord.fields.item("DESCRIPTION").value
                If strText <> "" Then oINVItem.fields.item("DESCRIPTION").Value = strText
                For intIndex As Integer = 0 To TxtLineText.Length - 1
                    If fSOColumn(strAryLine, TxtLineText(intIndex)) <> "" Then oINVItem.fields.item(strLineText(intIndex)).Value = fSOColumn(strAryLine, TxtLineText(intIndex))
                Next
                ' The global columns of an invoice stand in for the line's own when those are blank.
                strText = fSOColumn(strAryLine, frm2.TxtIFLineDetails)
                If strText = "" Then strText = fSOColumn(strAryLine, frm2.TxtIFGlobalDetails)
                If strText <> "" Then oINVItem.text = strText

                ' A message line may leave the quantity blank and the price not numeric.
                If Trim(fSOColumn(strAryLine, frm2.TxtIFLineQuantity)) <> "" Then dblQty = CDec(fSOColumn(strAryLine, frm2.TxtIFLineQuantity))
                oINVItem.fields.item("QTY_ORDER").Value = dblQty

                '''''
                'line unit price: a blank price is the customer's price for the product in Sage
                '''''
                strText = Trim(fSOColumn(strAryLine, frm2.TxtIFLineUnitPrice))
                If strText = "" Then
                    If blnStockFound = True Then dblUnitPrice = Math.Round(CDec(oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value))), intUnitDP)
                ElseIf IsNumeric(strText) Then
                    dblUnitPrice = CDec(strText)
                End If
                oINVItem.fields.item("UNIT_PRICE").Value = dblUnitPrice

                ' Despite its name, dblNetAmount holds the line discount. A discount value
                ' replaces one worked out from the percentage.
                If Trim(fSOColumn(strAryLine, frm2.TxtIFLineDiscountPercentage)) <> "" Then
                    oINVItem.fields.item("DISCOUNT_RATE").Value = CDec(fSOColumn(strAryLine, frm2.TxtIFLineDiscountPercentage))
                    dblNetAmount = dblUnitPrice * dblQty * oINVItem.fields.item("DISCOUNT_RATE").Value / 100
                End If
                If Trim(fSOColumn(strAryLine, frm2.TxtIFLineDiscountValue)) <> "" Then
                    oINVItem.fields.item("DISCOUNT_AMOUNT").Value = CDec(fSOColumn(strAryLine, frm2.TxtIFLineDiscountValue))
                    dblNetAmount = oINVItem.fields.item("DISCOUNT_AMOUNT").Value
                End If

                'Line Project
                If Trim(fSOColumn(strAryLine, frm2.TxtIFLineProject)) <> "" Then
                    If oProject.Load(fSOColumn(strAryLine, frm2.TxtIFLineProject)) = True Then oINVItem.fields.item("PROJECT_ID").value = oProject.projectid
                End If

                '''''
                'line dept: from the file, else the global one, the product's, the customer's, then 0
                '''''
                strText = Trim(fSOColumn(strAryLine, frm2.TxtIFLineDepartment))
                If strText = "" Then strText = Trim(fSOColumn(strAryLine, frm2.TxtIFGlobalDepartment))
                If strText = "" And blnStockFound = True Then strText = CStr(oStockRecord.fields.item("DEPT_NUMBER").value)
                If strText = "" Then strText = CStr(oSalesRecord.fields.item("DEPT_NUMBER").value)
                If strText = "" Then strText = "0"
                oINVItem.fields.item("DEPT_NUMBER").Value = CInt(strText)

                '''''
                'line nominal code: from the file, else the global one, else the product's unless the
                'customer overrides products, else the customer's
                '''''
                strText = Trim(fSOColumn(strAryLine, frm2.TxtIFLineNominalCode))
                If strText = "" Then strText = Trim(fSOColumn(strAryLine, frm2.TxtIFGlobalNLCode))
                If strText = "" Then
                    If blnStockFound = True And oSalesRecord.fields.item("OVERRIDE_PRODUCT_NOMINAL").value <> 1 Then
                        strText = oStockRecord.fields.item("NOMINAL_CODE").value
                    Else
                        strText = oSalesRecord.fields.item("DEF_NOM_CODE").value
                    End If
                End If
                oINVItem.fields.item("NOMINAL_CODE").value = strText

                '''''
                'line vat code: from the file, else the global one, else the customer's when it
                'overrides products
                '''''
                If oSalesRecord.fields.item("OVERRIDE_PRODUCT_TAX").value = 1 Then intVatCode = oSalesRecord.fields.item("DEF_TAX_CODE").value
                If fSOColumn(strAryLine, frm2.TxtIFGlobalTaxCode) <> "" Then intVatCode = fSOTaxCode(fSOColumn(strAryLine, frm2.TxtIFGlobalTaxCode))
                If fSOColumn(strAryLine, frm2.TxtIFLineVATCode) <> "" Then intVatCode = fSOTaxCode(fSOColumn(strAryLine, frm2.TxtIFLineVATCode))
                oINVItem.fields.item("TAX_CODE").Value = intVatCode
                oINVItem.FIELDS.ITEM("TAX_RATE").VALUE = dblVatArray(intVatCode)

                '''''
                'line vat value: from the file, flagged, else worked out on the net
                '''''
                dblLineNet = dblQty * dblUnitPrice - dblNetAmount
                If Trim(fSOColumn(strAryLine, frm2.TxtIFLineVATValue)) <> "" Then
                    oINVItem.fields.item("TAX_AMOUNT").Value = CDec(fSOColumn(strAryLine, frm2.TxtIFLineVATValue))
                    oINVItem.Fields.Item("TAX_FLAG").Value = CByte(1)
                Else
                    oINVItem.fields.item("TAX_AMOUNT").Value = dblLineNet * dblVatArray(intVatCode) / 100
                End If
                oINVItem.fields.item("NET_AMOUNT").value = dblLineNet
                oINVItem.fields.item("FULL_NET_AMOUNT").value = dblLineNet
            Loop

        Catch ex As Exception
            SubWriteImportError(ex.Message & oSDO.lasterror.text, "", "")
            SubWriteError(ex.Message & oSDO.lasterror.text, "", "")
        End Try
        Try
            InLine.Close()
        Catch ex As Exception

        End Try

ExitLoop:
        SubWriteImport("Invoices Posted   " & intPostedCount, "", "")
        SubWriteImport("Invoices Failed  " & intFailedCount, "", "")
        frm2.Close()
        oSalesRecord = Nothing
        oProject = Nothing
        oSplitData = Nothing
        oTransactionPost = Nothing
        oControlData = Nothing
        oCurrencyCodeData = Nothing
        oStockRecord = Nothing
        oINVItem = Nothing
        oINVPost = Nothing
        oCourierWWWData = Nothing
        oCustPricing = Nothing
        InLine = Nothing
        PrgBar.Visible = False
    End Sub
End Class
