' Imports purchase orders from a comma-separated text file into the accounts data reached through
' oWS. Each row is split into DataArray by column number, and the column for each field comes from
' a text box on a new frmPurchaseOrderStructureZ. A grouping key built from up to five columns
' decides what a row does. It either starts a new order header in a fresh POPPOST object or adds
' an item line to the pending order. The pending order is posted through its update call when the
' key changes, and once more after the last row. A failed check is logged and leaves its field
' unset, and the run goes on.
Imports System.IO
Imports System.Text

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs oWS to be able to create data objects before it is called. It also uses the class's
    ''' dtImport, DataGridImport, PrgBar, ListBoxBatchResults and batch settings. The steps run in a
    ''' fixed order. Objects are created and the setup values and tax rates are read. The file is
    ''' read once to count lines for the progress bar, then reopened for the import, with heading
    ''' lines skipped. Rows are processed, the last order is posted, and at OrdersProcessed the
    ''' counts are logged and every data object is released.
    ''' </summary>
    Public Sub fImportPurchaseOrderFileZ()

        Dim oOrderDataQuery As Object

        ' Counts every physical line read, heading and blank lines included. This way the row
        ' number passed to each logged message matches the line in the file, and the same value
        ' drives the progress bar.
        Dim InputLine As Integer
        ' Decimal places taken from the setup record. The code uses them only to round a unit
        ' price that comes from supplier pricing, never a price read from the file.
        Dim StockUnitsDP As Integer
        ' Holds one row's fields by column number, starting at 1; index 0 is never written. The
        ' array is cleared before each row, so a column number past the row's last field reads
        ' Nothing, which the IsNullOrEmpty and Len checks treat as empty. A row with more than 400
        ' commas would index past the array and end the whole import through the outer Catch.
        Dim DataArray(0 To 400) As String
        Dim InputRecord As String
        Dim InputFile As StreamReader
        Dim LastLine As Boolean
        Dim CurrentLine As String
        Dim Temp As String
        ' Holds a tax code number from 0 to 99, not a percentage, and is used as the index into
        ' VatPercentage. It is reset to 0 only when a new order header starts. A continuation row
        ' therefore begins with whatever value the previous line left in it.
        Dim Vatrate As Double = 0
        ' Despite its name, during the pre-2014 tax calculation this holds the line's net value:
        ' quantity times price, less discount. NetAmount then holds the tax worked out from it.
        Dim Vatamount As Double = 0
        Dim NetAmount As Double = 0
        Dim OrderReference As String
        Dim LastOrderReference As String = ""
        Dim HeaderPosted As Boolean = False
        Dim EnableCalcs As Boolean = False
        Dim CurrencyUsed As Integer = 0
        Dim DepartmentUsed As Integer = 0
        Dim LineCount As Integer = 0
        Dim InstallSDO As Boolean = False

        Dim ExternalContra As Boolean = False
        Dim ExternalApprover As Boolean = False
        Dim IgnorePoLine As Boolean = True
        Dim podone As Boolean = False
        Dim LineCommentNominal As Decimal = 0
        Dim LineCommentVat As Decimal = 0
        Dim HeaderNomContra As Decimal = 0
        Dim ValidCourier As Boolean = True
        ' Reused for three different checks. It is set when the supplier or the stock item is
        ' found, then reset just before the line project lookup. By the time the line cost code is
        ' checked, it only says whether this line's own project loaded.
        Dim FoundProject As Boolean = False
        ' Set for product code S3, or for a stock item whose ITEM_TYPE is 2. Such lines must carry
        ' a description and a unit price in the file, or errors are logged.
        Dim ValidateItemHeldType As Boolean = False
        ' True only after the stock lookup in the Case Else branch succeeds for the current line.
        ' The department, nominal code, tax code and supplier-price defaults take their values
        ' from oStockRecord only when this is set.
        Dim StockItemFound As Boolean = False
        Dim NoteModuleInstalled As Boolean = False
        Dim Row As Integer = 1
        Dim TotalRows As Long
        ' Counts orders whose update returned True. It is logged as the posted total at
        ' OrdersProcessed.
        Dim LastOrderNumberImported As Long = 0
        Dim LastSupplier As String = ""
        Dim Discount As Decimal = 0
        Dim unitprice As Decimal = 0
        ' totalprice is loaded with the line quantity, not a price; every discount, tax and net
        ' sum multiplies it by unitprice. Discount holds the money amount taken off the line. All
        ' three are reset to 0 at the start of each row, so a line whose quantity or price check
        ' fails contributes 0 for that factor.
        Dim totalprice As Decimal = 0
        Dim dateConv As Date
        ' Despite its name, this counts orders whose update returned False or threw. It is logged
        ' as the failed total at OrdersProcessed.
        Dim LastOrderNumber As Long = 0
        ' The grouping key of the current row. It is the trimmed values of the configured grouping
        ' columns, joined with no separator.
        Dim Line60Character As String = ""
        ' Key of the order being built. It starts empty, so the first non-blank row always differs
        ' from it and opens a new order.
        Dim LastOrderNumber60Character As String = ""
        Dim OnOrder As Boolean = False
        Dim ostockcode As String = ""
        Dim Faileduid As Integer
        ' Set from the INV_SHOW_SPECIAL_CODES setup value. Product codes S1, S2 and S3 are
        ' accepted onto a line only when it is True.
        Dim SpecialCodeInUse As Boolean = False
        ' Set only when the current line's product code is M, and cleared before each line's
        ' product check. When set, the line must have a description.
        Dim StockModuleInstalled As Boolean = False
        Dim TaxCode As Integer = 0
        Dim BaseCurr As Integer
        Dim NoteFileLine As String = ""
        ' Percentage rates for tax codes T0 to T99. They are filled once from the control record,
        ' so each line can look up its TAX_RATE by code without another read.
        Dim VatPercentage(0 To 99) As Double
        Dim TaxText As String
        Dim DefaultTaxText As String

        ' Names the first three columns of the results table before it is bound. The grid then
        ' shows dtImport through its DefaultView.
        dtImport.Columns(0).ColumnName = "Order Status"
        dtImport.Columns(1).ColumnName = "Supplier "
        dtImport.Columns(2).ColumnName = "Grouping  "

        DataGridImport.DataSource = dtImport.DefaultView
        ' Widths are set only when the grid already has rows; an empty table is bound with default
        ' widths. Column 2 gets zero width and column 3 is hidden, which leaves the first two
        ' columns readable.
        If DataGridImport.Rows.Count > 0 Then
            DataGridImport.Columns(0).Width = 400
            DataGridImport.Columns(1).Width = 400
            DataGridImport.Columns(2).Width = 0
            DataGridImport.Columns(3).Visible = False
        End If


        ' This fresh instance supplies the column mapping. Each TxtIF text box holds the 1-based
        ' column number of one field, and a blank box means that field is not in the file. The
        ' form is closed in the cleanup at OrdersProcessed.
        Dim FrmPurchaseOrder As New frmPurchaseOrderStructureZ

        Try
            ' create the objects
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            ' The lookup and posting objects are created before the file is opened. A failed
            ' connection therefore surfaces in the Catch below, not partway through an order.
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oDepartment = oWS.CreateObject("Department")

            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oPOPRecord = oWS.CreateObject("POPRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oProject = oWS.CreateObject("Project")
            oCostCode = oWS.CreateObject("ProjectCostCode")

            oTransactionPost = oWS.createobject("TransactionPost")
            oSplitData = oWS.createobject("SplitData")
            oBankRecord = oWS.createobject("BankRecord")
            oSetupData = oWS.CreateObject("SetupData")


            oCourierWWWData = oWS.createobject("CourierWWWData")
            ' The setup record is opened, read as record 1, then closed and released once its
            ' three values are taken. Nothing later in the method reads it again.
            oSetupData.open(0)
            oSetupData.Read(1)
            BaseCurr = oSetupData("BASE_CURRENCY").value

            If oSetupData("INV_SHOW_SPECIAL_CODES").value = 1 Then
                SpecialCodeInUse = True
            End If

            ' Rounding precision for unit prices that come from supplier pricing. With 3 places,
            ' for example, 4.56789 becomes 4.568.
            StockUnitsDP = oSetupData("STOCK_UNitDP").value
            oSetupData.close()
            oSetupData = Nothing
            oHeaderData = oWS.CreateObject("HeaderData")
            ' The POPPOST created here is replaced by a fresh one on the first row, because that
            ' row always starts a new order. This first object is therefore never posted.
            oPOPPost = oWS.createobject("POPPOST")
            ' Used later only to look up a supplier's unit price for a stock item, when a line has
            ' no price of its own in the file.
            oCustPricing = oWS.createobject("PRICING")
            oControlData = oWS.CREATEOBJECT("CONTROLDATA")
            ' Control record 1 is read for the tax rates. The unlock after the loop uses the same
            ' record number as this read.
            oControlData.read(1)
            ' Builds the field names T0_RATE through T99_RATE. Each rate is formatted to two
            ' decimals and the text is converted back into the Double array. A stored 17.5, for
            ' instance, passes through "17.50" and ends as 17.5.
            For TC = 0 To 99
                Dim TCR As String = "T" & CStr(TC) & "_RATE"
                VatPercentage(TC) = Format(oControlData.Fields.Item(TCR).Value, "##,##0.00")
            Next
            oControlData.unlock(1)

        Catch ex As Exception
            ' In batch mode a connection failure is fatal. Besides the log entry, a CSV note is
            ' written under the Logon Failures folder of the failed-files path. The method then
            ' leaves at once, skipping the summary and the cleanup at OrdersProcessed.
            If bBatchInProgress = True Then

                Call SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")

                Dim FileName As String = ""
                Dim Text As String = ""
                ' The name joins year, month, day, hour, minute and second with no padding. So
                ' month 1 with day 12 and month 11 with day 2 both give 112 in that part of the
                ' name.
                FileName = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(System.DateTime.Today) & Month(System.DateTime.Now) & System.DateTime.Now.Day & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & ".CSV"
                Dim FileToWriteto As New System.IO.StreamWriter(FileName)
                Text = "Unable to connect to Sage 50"
                FileToWriteto.WriteLine(Text)
                FileToWriteto.WriteLine(oSDO.LastError.text)
                FileToWriteto.Close()
                FileToWriteto.Dispose()
                FileToWriteto = Nothing
                Exit Sub
            Else
                ' Outside batch mode the failure is only logged. The import goes on to open the
                ' file with whichever objects were created before the failure.
                Call SubWriteError("Cannot set data objects - connection to Sage failed", CStr(InputLine), "")
            End If

        End Try
        Try
            ' Both passes open the file with Encoding.Default, so the counting pass and the import
            ' pass decode it the same way.
            InputFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

        Catch ex As Exception

            Call SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")

            ' If the file cannot be opened, control jumps straight to OrdersProcessed. That logs
            ' zero posted and zero failed orders and releases the objects.
            GoTo OrdersProcessed
        End Try
        Try
            ' First pass: counts every line, blank ones included, to size the progress bar, and
            ' discards the text. A read error here is swallowed, and TotalRows keeps the count
            ' reached so far.
            Do While Not InputFile.EndOfStream
                TotalRows = TotalRows + 1
                InputRecord = InputFile.ReadLine
            Loop
            InputFile.Close()

        Catch ex As Exception


        End Try
        ' An empty file is logged but not treated as fatal. The second pass finds no rows, nothing
        ' is posted, and the run ends with zero counts.
        If TotalRows = 0 Then
            Call SubWriteError("File is empty ", "", "")
        End If

        ' Both passes count the same lines, so for an unchanged file InputLine never exceeds
        ' TotalRows. Setting PrgBar.Value to it then stays within Maximum.
        PrgBar.Maximum = TotalRows
        PrgBar.Visible = True

        ' now open the file
        Try
            ' The second pass reopens the file from the start. InputLine restarts at 0, so the row
            ' numbers in messages count from the file's first line.
            InputFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            InputLine = 0
            Dim Col As Integer = 0
            ' Skips the configured number of heading lines and counts them in InputLine. A
            ' non-numeric entry, or "0", skips none. A count larger than the file reads past its
            ' end, and the loop below then does not run.
            If IsNumeric(FrmPurchaseOrder.TxtNoOfHeadingLines.Text) Then
                If FrmPurchaseOrder.TxtNoOfHeadingLines.Text <> "0" Then
                    For m = 1 To CInt(FrmPurchaseOrder.TxtNoOfHeadingLines.Text)
                        CurrentLine = InputFile.ReadLine
                        InputLine = InputLine + 1
                    Next
                End If
            End If

            ' Each pass of this loop handles one physical line. Blank lines still advance
            ' InputLine and the progress bar, but they build nothing.
            Do While Not InputFile.EndOfStream
                InputLine = InputLine + 1
                CurrentLine = ""
                Temp = ""
                Col = 0
                PrgBar.Value = InputLine
                PrgBar.Refresh()
                ' DoEvents lets the form repaint and respond to input between rows during a long
                ' import.
                Windows.Forms.Application.DoEvents()

                ' read each line from the file
                CurrentLine = InputFile.ReadLine
                If Len(CurrentLine) > 0 Then
                    If Len(CurrentLine) > 0 Then
                        CurrentLine = ParseCommasInQuotes(CurrentLine)
                    End If
                    ' For each record - extract the data items (comma separated)
                    Array.Clear(DataArray, 0, DataArray.Length)
                    ' Splits on every comma character. For "A,B,,C" the loop stores A in column 1,
                    ' B in column 2 and an empty string in column 3 as it meets each comma. The
                    ' step after the loop stores C in column 4.
                    For MyCounter = 1 To Len(CurrentLine)
                        If Mid(CurrentLine, MyCounter, 1) = Chr(44) Then
                            Col = Col + 1
                            DataArray(Col) = Temp
                            Temp = ""
                        Else
                            Temp = Temp & Mid(CurrentLine, MyCounter, 1)
                        End If
                    Next

                    ' The text after the last comma is the final field and is stored here. A line
                    ' ending in a comma therefore stores an empty final field.
                    Col = Col + 1
                    DataArray(Col) = Temp
                    ' Per-row amounts and flags are reset before the key is built, so values from
                    ' the previous row cannot leak into this line's totals.
                    totalprice = 0
                    Discount = 0
                    unitprice = 0
                    LastLine = True
                    HeaderNomContra = 0
                    IgnorePoLine = True
                    ExternalContra = False
                    Line60Character = ""


                    ' Builds the grouping key from up to five configured columns, skipping any
                    ' column that is not mapped or whose value is empty. If grouping columns 2 and
                    ' 4 hold " ACME" and "1001 ", the key is "ACME1001". A row with all its
                    ' grouping columns empty gets an empty key.
                    If Not IsDBNull(FrmPurchaseOrder.TxtIFGrouping1) Then
                        If Not FrmPurchaseOrder.TxtIFGrouping1.Text = Nothing Then
                            If Not Len(FrmPurchaseOrder.TxtIFGrouping1.Text) = 0 Then
                                If Not Len(DataArray(FrmPurchaseOrder.TxtIFGrouping1.Text)) = 0 Then
                                    Line60Character = Line60Character & Trim(DataArray(FrmPurchaseOrder.TxtIFGrouping1.Text))
                                End If
                            End If
                        End If
                    End If
                    If Not IsDBNull(FrmPurchaseOrder.TxtIFGrouping2) Then
                        If Not FrmPurchaseOrder.TxtIFGrouping2.Text = Nothing Then
                            If Not Len(FrmPurchaseOrder.TxtIFGrouping2.Text) = 0 Then
                                If Not Len(DataArray(FrmPurchaseOrder.TxtIFGrouping2.Text)) = 0 Then
                                    Line60Character = Line60Character & Trim(DataArray(FrmPurchaseOrder.TxtIFGrouping2.Text))
                                End If
                            End If
                        End If
                    End If
                    If Not IsDBNull(FrmPurchaseOrder.TxtIFGrouping3) Then
                        If Not FrmPurchaseOrder.TxtIFGrouping3.Text = Nothing Then
                            If Not Len(FrmPurchaseOrder.TxtIFGrouping3.Text) = 0 Then
                                If Not Len(DataArray(FrmPurchaseOrder.TxtIFGrouping3.Text)) = 0 Then
                                    Line60Character = Line60Character & Trim(DataArray(FrmPurchaseOrder.TxtIFGrouping3.Text))
                                End If
                            End If
                        End If
                    End If
                    If Not IsDBNull(FrmPurchaseOrder.TxtIFGrouping4) Then
                        If Not FrmPurchaseOrder.TxtIFGrouping4.Text = Nothing Then
                            If Not Len(FrmPurchaseOrder.TxtIFGrouping4.Text) = 0 Then
                                If Not Len(DataArray(FrmPurchaseOrder.TxtIFGrouping4.Text)) = 0 Then
                                    Line60Character = Line60Character & Trim(DataArray(FrmPurchaseOrder.TxtIFGrouping4.Text))
                                End If
                            End If
                        End If
                    End If
                    If Not IsDBNull(FrmPurchaseOrder.TxtIFGrouping5) Then
                        If Not FrmPurchaseOrder.TxtIFGrouping5.Text = Nothing Then
                            If Not Len(FrmPurchaseOrder.TxtIFGrouping5.Text) = 0 Then
                                If Not Len(DataArray(FrmPurchaseOrder.TxtIFGrouping5.Text)) = 0 Then
                                    Line60Character = Line60Character & Trim(DataArray(FrmPurchaseOrder.TxtIFGrouping5.Text))
                                End If
                            End If
                        End If
                    End If


                    'concatenate on 30 + 30 etc.
                    ' if the fields are empty - skip to next column
                    If LastOrderNumber60Character <> Line60Character Or Line60Character = "" Then
                        ' The key changed, or it is blank. An order that already holds lines is
                        ' posted before the new header is started. LastOrderNumber60Character
                        ' still holds the finished order's key at this point, because it is
                        ' replaced only after this block, so the log entry carries the key of the
                        ' order being posted.
                        If HeaderPosted = True Then

                            Try
                                ' An update that returns True counts as posted. False logs oSDO's
                                ' last error text and counts a failure. Either way the order is
                                ' finished and the current row starts a fresh one, so a failed
                                ' order's lines are not retried.
                                If oPOPPost.update = True Then
                                    LastOrderNumberImported = LastOrderNumberImported + 1
                                    Call SubWriteImport("DraroRia - Order  " & CStr(oPOPPost.header("ORDER_NUMBER").value) & " Posted   ", CStr(oPOPPost.header("NAME").value), LastOrderNumber60Character)
                                    ListBoxBatchResults.Items.Add("Draroria - Purchase order posted " & CStr(oPOPPost.header("ORDER_NUMBER").value) & " Posted To " & CStr(oPOPPost.header("NAME").value))


                                Else

                                    Call SubWriteImportError("DraroRia - Post of Order failed " & oSDO.lasterror.text, CStr(InputLine), "")
                                    Call SubWriteError("Post of Order failed " & oSDO.lasterror.text, CStr(InputLine), "")
                                    ListBoxBatchResults.Items.Add("Draroria - Purchase order post Failed" & CStr(InputLine))

                                    LastOrderNumber = LastOrderNumber + 1
                                End If
                            Catch ex As Exception
                                ' An exception from update, or from reading header fields for the
                                ' log, is counted as a failure in the same way as a False result.
                                Call SubWriteImportError("DraroRia - Post of Order failed " & ex.Message, CStr(InputLine), "")
                                Call SubWriteError("Post of Order failed ", CStr(InputLine), "")
                                ListBoxBatchResults.Items.Add("Draroria - Purchase order post Failed " & ex.Message & CStr(InputLine))
                                LastOrderNumber = LastOrderNumber + 1
                            End Try

                        End If
                        ' Later rows compare their key with this stored value to decide whether
                        ' they join the order started by this row.
                        LastOrderNumber60Character = Line60Character
                        HeaderPosted = False

                    Else
                        ' A row with an empty key is handled above: the previous order is posted
                        ' and the row builds a fresh header, so it never continues an order. A
                        ' non-blank equal key jumps to AddLinesToPo, so the row's header columns
                        ' are not read at all.
                        If LastOrderNumber60Character = "" Then
                        Else
                            GoTo AddLinesToPo
                        End If
                    End If
                    ' Each new order gets a fresh POPPOST, so header fields and items from the
                    ' posted order do not carry over. oPOPItem is cleared with it because it was
                    ' added to the old order's items.
                    oPOPPost = Nothing
                    oPOPItem = Nothing
                    oPOPPost = oWS.createobject("POPPOST")
                    podone = False
                    '' end loop for headers

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFReference.Text) Then
                    Else
                        ' A blank reference leaves INVOICE_NUMBER unset. A reference over 7
                        ' characters is logged and also left unset, and the header goes ahead
                        ' either way.
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFReference.Text)) Then
                        ElseIf DataArray(FrmPurchaseOrder.TxtIFReference.Text).Length > 7 Then

                            Call SubWriteImportError("DraroRia - Ref cannot be more than 7 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFReference.Text)
                            Call SubWriteError("DraroRia - Ref cannot be more than 7 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFReference.Text)
                        Else

                            oPOPPost.Header("INVOICE_NUMBER").Value = DataArray(FrmPurchaseOrder.TxtIFReference.Text)
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFPONo.Text) Then
                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFPONo.Text)) Then
                        Else
                            If IsNumeric(DataArray(FrmPurchaseOrder.TxtIFPONo.Text)) Then

                                ' Only a numeric order number is used; anything else is ignored
                                ' without a message. CInt turns "00123" into 123 and rounds "12.6"
                                ' to 13.
                                oPOPRecord.Fields.Item("ORDER_NUMBER").Value = CInt(DataArray(FrmPurchaseOrder.TxtIFPONo.Text))
                                oPOPPost.header("ORDER_NUMBER").value = CInt(DataArray(FrmPurchaseOrder.TxtIFPONo.Text))

                            End If
                        End If
                    End If

                    ' With the on-order box ticked, each new header gets status oPOonOrder. Each
                    ' line later also copies its ordered quantity into QTY_DESPATCH.
                    If FrmPurchaseOrder.ChkOnOrder.Checked = False Then
                    Else
                        Call SubWriteImport("Draroria - PO status set to onorder ", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                        ListBoxBatchResults.Items.Add("Draroria - PO set to on order row " & CStr(InputLine))
                        oPOPPost.header("Status").value = oPOonOrder
                    End If

                    ' Reset for each new order. A found supplier then replaces it with that
                    ' supplier's default tax code.
                    Vatrate = 0
                    ' The supplier is the one required header mapping. With no column configured,
                    ' or a blank value, an error is logged for each new order. The header is still
                    ' built and update is still attempted.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFAccountReference.Text) Then

                        Call SubWriteImportError("Draroria - Must specify location of  Supplier account ref in file   ", CStr(InputLine), "")
                        Call SubWriteError("Draroria - Must specify location of  Supplier account ref in file   ", CStr(InputLine), "")

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFAccountReference.Text)) Then

                            Call SubWriteImportError("DraroRia - Supplier Account Ref not supplied  ", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                            Call SubWriteError("DraroRia - Supplier Account Ref not supplied  ", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFAccountReference.Text).Length > 8 Then

                                Call SubWriteImportError("Supplier Account Ref cannot be larger than 8 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                                Call SubWriteError("Supplier Account Ref cannot be larger than 8 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                            Else
                                ' References longer than 8 characters are rejected before any
                                ' lookup. On a match, oPurchaseRecord holds this supplier. The
                                ' line defaults for department, nominal code, tax code and
                                ' supplier price then read it.
                                oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = DataArray(FrmPurchaseOrder.TxtIFAccountReference.Text)
                                If oPurchaseRecord.Find(False) = True Then
                                    FoundProject = True
                                    CurrencyUsed = oPurchaseRecord.fields.item("CURRENCY").value
                                    ' Currency record numbers run one above the supplier's
                                    ' CURRENCY value. Currency 0 is read as record 1, and currency
                                    ' 2 as record 3.
                                    oCurrencyCodeData.Read(Convert.ToByte(oPurchaseRecord.Fields.Item("CURRENCY").Value) + 1)
                                    ' A zero exchange rate is logged and leaves the three currency
                                    ' fields unset. The supplier is still written to ACCOUNT_REF
                                    ' below.
                                    If oCurrencyCodeData.fields.item("EXCHANGE_RATE").value = 0 Then

                                        Call SubWriteError("Exchange rate must be set", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                                    Else
                                        oPOPPost.Header("Currency").value = oPurchaseRecord.fields.item("Currency").value
                                        oPOPPost.Header("Currency_Used").value = oPurchaseRecord.fields.item("Currency").value
                                        oPOPPost.Header("FOREIGN_RATE").Value = CDbl(oCurrencyCodeData.Fields.Item("EXCHANGE_RATE").Value)
                                    End If
                                    ' Starts the order's Vatrate at the supplier's default tax
                                    ' code. A found stock item may replace it when the supplier's
                                    ' OVERRIDE_PRODUCT_TAX is 0.
                                    Vatrate = oPurchaseRecord.FIELDS.ITEM("DEF_TAX_CODE").VALUE
                                    oPOPPost.Header("ACCOUNT_REF").Value = DataArray(FrmPurchaseOrder.TxtIFAccountReference.Text)
                                Else
                                    ' An unknown supplier is logged and ACCOUNT_REF stays unset.
                                    ' The rest of the header and the order's lines are still
                                    ' processed.
                                    Call SubWriteImportError("Supplier Account Ref does not exist in Sage 50   ", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                                    Call SubWriteError("Supplier Account Ref does not exist in Sage 50   ", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                                    FoundProject = False
                                End If
                            End If
                        End If
                    End If
                    Windows.Forms.Application.DoEvents()

                    ' The optional header fields from here on follow one pattern. A field is
                    ' skipped when its column is not mapped or its value is blank. It is logged
                    ' and left unset when too long or badly formed, and copied to the header
                    ' otherwise.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.txtIFSupplierContact.Text) Then
                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.txtIFSupplierContact.Text)) Then
                        Else
                            If DataArray(FrmPurchaseOrder.txtIFSupplierContact.Text).Length > 30 Then

                                Call SubWriteImportError("supplier contact cannot be more than 30 characters   ", CStr(InputLine), FrmPurchaseOrder.txtIFSupplierContact.Text)
                                Call SubWriteError("supplier contact cannot be more than 30 characters   ", CStr(InputLine), FrmPurchaseOrder.txtIFSupplierContact.Text)
                            Else
                                oPOPPost.Header("CONTACT_NAME").value = DataArray(FrmPurchaseOrder.txtIFSupplierContact.Text)
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFSupplierOrderNo.Text) Then
                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFSupplierOrderNo.Text)) Then
                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFSupplierOrderNo.Text).Length > 60 Then

                                Call SubWriteImportError("Supplier order number cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFSupplierOrderNo.Text)
                                Call SubWriteError("Supplier order number cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFSupplierOrderNo.Text)
                            Else
                                oPOPPost.Header("SUPP_ORDER_NUMBER").value = DataArray(FrmPurchaseOrder.TxtIFSupplierOrderNo.Text)
                            End If
                        End If
                    End If

                    ' The supplier telephone is limited to 30 characters and goes to
                    ' SUPP_TEL_NUMBER.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFSupplierTelephoneNo.Text) Then

                    Else

                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFSupplierTelephoneNo.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFSupplierTelephoneNo.Text).Length > 30 Then


                                Call SubWriteImportError("supplier telephone cannot be more than 30 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFSupplierTelephoneNo.Text)
                                Call SubWriteError("Supplier telephone cannot be more than 30 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFSupplierTelephoneNo.Text)

                            Else
                                oPOPPost.Header("SUPP_TEL_NUMBER").value = DataArray(FrmPurchaseOrder.TxtIFSupplierTelephoneNo.Text)
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFCarriageDepartment.Text) Then
                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFCarriageDepartment.Text)) Then
                        Else
                            ' The carriage department must be numeric and not above 999. CInt
                            ' rounds a decimal, so "12.6" is stored as department 13.
                            If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFCarriageDepartment.Text)) Then
                                Call SubWriteImportError("Carriage Department must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageDepartment.Text)
                                Call SubWriteError("Carriage Department must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageDepartment.Text)
                            Else
                                If CInt(DataArray(FrmPurchaseOrder.TxtIFCarriageDepartment.Text)) > 999 Then
                                    Call SubWriteImportError("Carriage Department must in range 0 to 999   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageDepartment.Text)
                                    Call SubWriteError("Carriage Department must in range 0 to 999   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageDepartment.Text)
                                Else
                                    oPOPPost.Header("CARR_DEPT_NUMBER").value = CInt(DataArray(FrmPurchaseOrder.TxtIFCarriageDepartment.Text))
                                End If
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFCarriageNet.Text) Then
                    Else
                        If String.IsNullOrEmpty((DataArray(FrmPurchaseOrder.TxtIFCarriageNet.Text))) Then
                        Else
                            If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFCarriageNet.Text)) Then

                                Call SubWriteImportError("Carriage Net must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageNet.Text)
                                Call SubWriteError("Carriage Net must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageNet.Text)
                            Else
                                ' CDec converts using the current culture, so a carriage net
                                ' written with that culture's decimal separator is expected.
                                oPOPPost.Header("CARR_NET").value = CDec(DataArray(FrmPurchaseOrder.TxtIFCarriageNet.Text))
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFCarriageVATValue.Text) Then
                    Else
                        If String.IsNullOrEmpty((DataArray(FrmPurchaseOrder.TxtIFCarriageVATValue.Text))) Then
                        Else
                            If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFCarriageVATValue.Text)) Then
                                Call SubWriteImportError("Carriage VAT value must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageVATValue.Text)
                                Call SubWriteError("Carriage VAT value must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageVATValue.Text)

                            Else
                                oPOPPost.Header("CARR_TAX").value = CDec(DataArray(FrmPurchaseOrder.TxtIFCarriageVATValue.Text))
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFCarriageNominalCode.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFCarriageNominalCode.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFCarriageNominalCode.Text).Length > 8 Then

                                Call SubWriteImportError("Carriage nominal code cannot be larger than 8 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageNominalCode.Text)
                                Call SubWriteError("Carriage nominal code cannot be larger than 8 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageNominalCode.Text)
                            Else
                                ' The carriage nominal code is looked up before use. Only an
                                ' account with ACCOUNT_TYPE 1, or ACCOUNT_TYPE 4 with controltype
                                ' 10, is accepted; any other gets the control or bank account
                                ' error.
                                oNominalRecord.Fields.Item("ACCOUNT_REF").Value = DataArray(FrmPurchaseOrder.TxtIFCarriageNominalCode.Text)
                                If oNominalRecord.Find(False) = True Then
                                    If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10) Then
                                        ' The header receives the code through CInt, so a file
                                        ' value of 04000 is stored as 4000.
                                        oPOPPost.Header("CARR_NOM_CODE").value = CInt(DataArray(FrmPurchaseOrder.TxtIFCarriageNominalCode.Text))
                                    Else
                                        Call SubWriteImportError("Carriage Nominal Code cannot be a control account or bank account   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageNominalCode.Text)
                                        Call SubWriteError("Carriage Nominal Code cannot be a control account or bank account   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageNominalCode.Text)
                                    End If
                                Else
                                    Call SubWriteImportError("Carriage Nominal Code does not exist in Sage 50   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageNominalCode.Text)
                                    Call SubWriteError("Carriage Nominal Code does not exist in Sage 50   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageNominalCode.Text)
                                End If
                            End If
                        End If
                    End If


                    Vatamount = 0
                    NetAmount = 0

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFCarriageVATCode.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFCarriageVATCode.Text)) Then

                        Else
                            ' A carriage tax code longer than 3 characters is skipped with no
                            ' message, and CARR_TAX_CODE stays unset.
                            If DataArray(FrmPurchaseOrder.TxtIFCarriageVATCode.Text).Length > 3 Then

                            Else

                                ' The code must be a T in either case followed by a number. "T1"
                                ' gives 1 and "t20" gives 20. "T" alone fails the numeric test
                                ' because the text after it is empty, and "X5" fails the letter
                                ' test.
                                If Not Mid(DataArray(FrmPurchaseOrder.TxtIFCarriageVATCode.Text), 1, 1).ToUpper = "T" Then
                                    Call SubWriteImportError("Tax code must be valid Sage tax code T0-T99   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageVATCode.Text)
                                    Call SubWriteError("Tax code must be valid Sage tax code T0-T99   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageVATCode.Text)
                                Else
                                    If Not IsNumeric(Mid(DataArray(FrmPurchaseOrder.TxtIFCarriageVATCode.Text), 2, 3)) Then

                                        Call SubWriteImportError("Tax Code must be a valid Sage tax code T0-T99   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageVATCode.Text)
                                        Call SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", CStr(InputLine), FrmPurchaseOrder.TxtIFCarriageVATCode.Text)
                                    Else
                                        oPOPPost.Header("CARR_TAX_CODE").value = CInt(Mid(DataArray(FrmPurchaseOrder.TxtIFCarriageVATCode.Text), 2, 3))

                                    End If

                                End If
                            End If

                        End If
                    End If

                    ' The consignment number is limited to 30 characters and goes to
                    ' CONSIGNMENT_REF.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFConsignmentNo.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFConsignmentNo.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFConsignmentNo.Text).Length > 30 Then

                                Call SubWriteImportError("Consignment Number cannot be more than 30 characters", CStr(InputLine), FrmPurchaseOrder.TxtIFConsignmentNo.Text)
                                Call SubWriteError("Consignment Number cannot be more than 30 characters", CStr(InputLine), FrmPurchaseOrder.TxtIFConsignmentNo.Text)
                            Else
                                oPOPPost.Header("CONSIGNMENT_REF").value = DataArray(FrmPurchaseOrder.TxtIFConsignmentNo.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFCourier.Text) Then

                    Else

                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFCourier.Text)) Then

                        Else
                            ' Scans records 1 to Count of the courier list, comparing trimmed
                            ' names without regard to case. The scan stops at the first match, so
                            ' recordnumber is then that courier's record. The list is opened and
                            ' closed once for each new order that names a courier.
                            oCourierWWWData.Open(0)
                            ValidCourier = False
                            For CourierCode As Integer = 1 To oCourierWWWData.Count
                                oCourierWWWData.Read(CourierCode)
                                If UCase(Trim(oCourierWWWData.Fields.Item("NAME").Value)) = UCase(Trim(DataArray(FrmPurchaseOrder.TxtIFCourier.Text))) Then
                                    ValidCourier = True
                                    Exit For
                                End If
                            Next CourierCode
                            If ValidCourier = False Then

                                Call SubWriteImportError("Courier not found in Sage", CStr(InputLine), FrmPurchaseOrder.TxtIFCourier.Text)
                                Call SubWriteError("Courier not found in Sage", CStr(InputLine), FrmPurchaseOrder.TxtIFCourier.Text)
                            Else
                                oPOPPost.Header("COURIER").value = oCourierWWWData.recordnumber
                            End If
                            oCourierWWWData.close()
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDate.Text) Then

                    Else

                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDate.Text)) Then

                        Else
                            ' IsDate and CDate both follow the current culture's date format, so a
                            ' value such as 03/04 is read according to the machine's settings.
                            If Not IsDate(DataArray(FrmPurchaseOrder.TxtIFDate.Text)) Then


                                Call SubWriteImportError("Order Date must be a valid date", CStr(InputLine), FrmPurchaseOrder.TxtIFDate.Text)
                                Call SubWriteError("Order Date must be a valid date", CStr(InputLine), FrmPurchaseOrder.TxtIFDate.Text)
                            Else
                                oPOPPost.Header("ORDER_DATE").value = CDate(DataArray(FrmPurchaseOrder.TxtIFDate.Text))
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDeliveryAddress1.Text) Then

                    Else

                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress1.Text)) Then

                        Else
                            ' The delivery address columns are shifted by one against the header
                            ' fields. Address1 fills DELIVERY_NAME, and Address2 to Address6 fill
                            ' DEL_ADDRESS_1 to DEL_ADDRESS_5.
                            If DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress1.Text).Length > 60 Then

                                Call SubWriteImportError("Delivery Address1 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress1.Text)
                                Call SubWriteError("Delivery Address1 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress1.Text)
                            Else
                                oPOPPost.Header("DELIVERY_NAME").value = DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress1.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDeliveryAddress2.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress2.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress2.Text).Length > 60 Then

                                Call SubWriteImportError("Delivery Address2 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress2.Text)
                                Call SubWriteError("Delivery Address2 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress2.Text)
                            Else
                                oPOPPost.Header("DEL_ADDRESS_1").value = DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress2.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDeliveryAddress3.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress3.Text)) Then
                        Else


                            If Len(DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress3.Text)) > 60 Then


                                Call SubWriteImportError("Delivery Address3 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress3.Text)
                                Call SubWriteError("Delivery Address3 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress3.Text)
                            Else
                                oPOPPost.Header("DEL_ADDRESS_2").value = DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress3.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDeliveryAddress4.Text) Then

                    Else

                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress4.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress4.Text).Length > 60 Then

                                Call SubWriteImportError("Delivery Address4 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress4.Text)
                                Call SubWriteError("Delivery Address4 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress4.Text)
                            Else
                                oPOPPost.Header("DEL_ADDRESS_3").value = DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress4.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDeliveryAddress5.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress5.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress5.Text).Length > 60 Then

                                Call SubWriteImportError("Delivery Address5 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress5.Text)
                                Call SubWriteError("Delivery Address5 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress5.Text)
                            Else

                                oPOPPost.Header("DEL_ADDRESS_4").value = DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress5.Text)
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDeliveryAddress6.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress6.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress6.Text).Length > 60 Then

                                Call SubWriteImportError("Delivery Address6 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress6.Text)
                                Call SubWriteError("Delivery Address6 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDeliveryAddress6.Text)
                            Else
                                oPOPPost.Header("DEL_ADDRESS_5").value = DataArray(FrmPurchaseOrder.TxtIFDeliveryAddress6.Text)
                            End If
                        End If
                    End If

                    ' The invoice address columns shift the same way. Address1 fills NAME, which
                    ' the posting log later reads back, and Address2 to Address6 fill ADDRESS_1 to
                    ' ADDRESS_5.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFInvoiceAddress1.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress1.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress1.Text).Length > 60 Then

                                Call SubWriteImportError("Invoice Address1 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress1.Text)
                                Call SubWriteError("Invoice Address1 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress1.Text)
                            Else
                                oPOPPost.Header("NAME").value = DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress1.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFInvoiceAddress2.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress2.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress2.Text).Length > 60 Then

                                Call SubWriteImportError("Invoice Address2 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress2.Text)
                                Call SubWriteError("Invoice Address2 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress2.Text)
                            Else
                                oPOPPost.Header("ADDRESS_1").value = DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress2.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFInvoiceAddress3.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress3.Text)) Then
                        Else

                            If DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress3.Text).Length > 60 Then

                                Call SubWriteImportError("Invoice Address3 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress3.Text)
                                Call SubWriteError("Invoice Address3 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress3.Text)
                            Else

                                oPOPPost.Header("ADDRESS_2").value = DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress3.Text)
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFInvoiceAddress4.Text) Then

                    Else

                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress4.Text)) Then
                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress4.Text).Length > 60 Then

                                Call SubWriteImportError("Invoice Address4 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress4.Text)
                                Call SubWriteError("Invoice Address4 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress4.Text)
                            Else
                                oPOPPost.Header("ADDRESS_3").value = DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress4.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFInvoiceAddress5.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress5.Text)) Then
                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress5.Text).Length > 60 Then

                                Call SubWriteImportError("Invoice Address5 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress5.Text)
                                Call SubWriteError("Invoice Address5 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress5.Text)
                            Else
                                oPOPPost.Header("ADDRESS_4").value = DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress5.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFInvoiceAddress6.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress6.Text)) Then
                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress6.Text).Length > 60 Then

                                Call SubWriteImportError("Invoice Address6 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress6.Text)
                                Call SubWriteError("Invoice Address6 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFInvoiceAddress6.Text)
                            Else
                                oPOPPost.Header("ADDRESS_5").value = DataArray(FrmPurchaseOrder.TxtIFInvoiceAddress6.Text)
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDueDate.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDueDate.Text)) Then

                        Else
                            If Not IsDate(DataArray(FrmPurchaseOrder.TxtIFDueDate.Text)) Then


                                Call SubWriteImportError("Order due date must be a valid date", CStr(InputLine), FrmPurchaseOrder.TxtIFDueDate.Text)
                                Call SubWriteError("Order due date must be a valid date", CStr(InputLine), FrmPurchaseOrder.TxtIFDueDate.Text)
                            Else
                                ' The due date passes IsDate but is assigned as the original text.
                                ' The order date, by contrast, is converted with CDate first.
                                oPOPPost.Header("DUE_DATE").value = DataArray(FrmPurchaseOrder.TxtIFDueDate.Text)
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFDUNSNumber.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFDUNSNumber.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFDUNSNumber.Text).Length > 9 Then


                                Call SubWriteImportError("DUNS Ref cannot be more than 9 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDUNSNumber.Text)
                                Call SubWriteError("DUNS Ref cannot be more than 9 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFDUNSNumber.Text)
                            Else


                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFNotes1.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFNotes1.Text)) Then

                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFNotes1.Text).Length > 60 Then

                                Call SubWriteImportError("Notes1 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFNotes1.Text)
                                Call SubWriteError("Notes1 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFNotes1.Text)
                            Else
                                ' The three note columns map to NOTES_1, NOTES_2 and NOTES_3, and
                                ' each is limited to 60 characters.
                                oPOPPost.Header("NOTES_1").value = DataArray(FrmPurchaseOrder.TxtIFNotes1.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFNotes2.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFNotes2.Text)) Then
                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFNotes2.Text).Length > 60 Then

                                Call SubWriteImportError("Notes2 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFNotes2.Text)
                                Call SubWriteError("Notes2 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFNotes2.Text)
                            Else
                                oPOPPost.Header("NOTES_2").value = DataArray(FrmPurchaseOrder.TxtIFNotes2.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFNotes3.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFNotes3.Text)) Then
                        Else
                            If DataArray(FrmPurchaseOrder.TxtIFNotes3.Text).Length > 60 Then
                                Call SubWriteImportError("Notes3 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFNotes3.Text)
                                Call SubWriteError("Notes3 cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFNotes3.Text)
                            Else
                                oPOPPost.Header("NOTES_3").value = DataArray(FrmPurchaseOrder.TxtIFNotes3.Text)

                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFSettlementDays.Text) Then

                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFSettlementDays.Text)) Then

                        Else
                            If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFSettlementDays.Text)) Then


                                Call SubWriteImportError("Settlement days must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFSettlementDays.Text)
                                Call SubWriteError("Settlement days must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFSettlementDays.Text)
                            Else
                                ' Settlement days, and the discount rate below, pass only a
                                ' numeric test; the text itself is assigned to the header field.
                                oPOPPost.Header("SETTLEMENT_DUE_DAYS").value = DataArray(FrmPurchaseOrder.TxtIFSettlementDays.Text)
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFSettlementDiscPercentage) Then

                    Else
                        If FrmPurchaseOrder.TxtIFSettlementDiscPercentage.Text = Nothing Then

                        Else
                            If Len(FrmPurchaseOrder.TxtIFSettlementDiscPercentage.Text) = 0 Then

                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFSettlementDiscPercentage.Text)) = 0 Then
                                Else
                                    If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFSettlementDiscPercentage.Text)) Then


                                        Call SubWriteImportError("Settlement discount % must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFSettlementDiscPercentage.Text)
                                        Call SubWriteError("Settlement discount % must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFSettlementDiscPercentage.Text)
                                    Else
                                        oPOPPost.Header("SETTLEMENT_DISC_RATE").value = DataArray(FrmPurchaseOrder.TxtIFSettlementDiscPercentage.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' For the rest of the header, ExternalApprover records whether the header
                    ' project loaded. It drives the cost code check below and is cleared for each
                    ' new order.
                    ExternalApprover = False


                    If IsDBNull(FrmPurchaseOrder.TxtIFProject.Text) Then

                    Else
                        If FrmPurchaseOrder.TxtIFProject.Text = Nothing Then

                        Else
                            If Len(Trim(FrmPurchaseOrder.TxtIFProject.Text)) = 0 Then

                            Else
                                If Len(Trim(DataArray(FrmPurchaseOrder.TxtIFProject.Text))) = 0 Then
                                Else

                                    If Len(DataArray(FrmPurchaseOrder.TxtIFProject.Text)) > 12 Then


                                        Call SubWriteImportError("Project reference cannot be more than 12 characters ", CStr(InputLine), FrmPurchaseOrder.TxtIFProject.Text)
                                        Call SubWriteError("Project reference cannot be more than 12 characters ", CStr(InputLine), FrmPurchaseOrder.TxtIFProject.Text)
                                    Else
                                        ' Loads the project by reference. A project that loads but
                                        ' does not allow postings is logged and still written to
                                        ' PROJECT_ID. Each line of the order takes PROJECT_ID as
                                        ' its default project.
                                        If oProject.Load(DataArray(FrmPurchaseOrder.TxtIFProject.Text)) = False Then

                                            Call SubWriteImportError("Project reference does not exist in Sage 50 ", CStr(InputLine), FrmPurchaseOrder.TxtIFProject.Text)
                                            Call SubWriteError("Project reference does not exist in Sage 50 ", CStr(InputLine), FrmPurchaseOrder.TxtIFProject.Text)
                                        Else
                                            ExternalApprover = True
                                            If oProject.status.postings = False Then


                                                Call SubWriteImportError("Line Project not set to allow postings ", CStr(InputLine), FrmPurchaseOrder.TxtIFProject.Text)
                                                Call SubWriteError("Line Project not set to allow postings ", CStr(InputLine), FrmPurchaseOrder.TxtIFProject.Text)
                                            End If

                                            oPOPPost.Header("PROJECT_ID").value = oProject.projectid
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' A header cost code is demanded only when a project loaded. With
                    ' ExternalApprover True and no cost code column mapped, the error is logged. A
                    ' mapped column with a blank value skips the lookup and logs nothing.
                    If IsDBNull(FrmPurchaseOrder.TxtIFCostCode.Text) Then
                        If ExternalApprover = True Then


                            Call SubWriteImportError("Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                            Call SubWriteError("Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                        End If
                    Else
                        If FrmPurchaseOrder.TxtIFCostCode.Text = Nothing Then
                            If ExternalApprover = True Then

                                Call SubWriteImportError("Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                                Call SubWriteError("Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                            End If
                        Else
                            If Len(FrmPurchaseOrder.TxtIFCostCode.Text) = 0 Then
                                If ExternalApprover = True Then

                                    Call SubWriteImportError("Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                                    Call SubWriteError("Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                                End If
                            Else
                                If Len(Trim(DataArray(FrmPurchaseOrder.TxtIFCostCode.Text))) = 0 Then
                                Else


                                    If Len(DataArray(FrmPurchaseOrder.TxtIFCostCode.Text)) > 8 Then


                                        Call SubWriteImportError("Project cost code reference cannot be more than 8 characters ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                                        Call SubWriteError("Project cost code reference cannot be more than 8 characters ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                                    Else
                                        ' A loaded cost code goes to the header's COST_CODE_ID.
                                        ' Each line copies it as its default before any line cost
                                        ' code is applied.
                                        If oCostCode.Load(DataArray(FrmPurchaseOrder.TxtIFCostCode.Text)) = False Then


                                            Call SubWriteImportError("Project cost code reference does not exist in Sage 50 ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                                            Call SubWriteError("Project cost code reference does not exist in Sage 50 ", CStr(InputLine), FrmPurchaseOrder.TxtIFCostCode.Text)
                                        Else
                                            oPOPPost.header("COST_CODE_ID").value = oCostCode.costcodeid

                                        End If
                                    End If
                                End If
                            End If

                        End If
                    End If

AddLinesToPo:
                    ' A new order's first row and every continuation row both arrive here.
                    ' Continuation rows skip the header code entirely. They inherit Vatrate,
                    ' oPurchaseRecord and the header's project and cost code from the earlier rows
                    ' of the order.
                    oPOPItem = oPOPPost.Items.Add

                    ' HeaderPosted means the current order has at least one line and still needs
                    ' posting. It is checked, to post the previous order, and reset when a new or
                    ' blank key starts an order, and checked once after the loop, so that the last
                    ' order is posted.
                    HeaderPosted = True

                    ' The quantity column is required on every line. A missing mapping, a blank
                    ' value or a non-numeric value is logged and leaves QTY_ORDER unset.
                    ' totalprice then stays 0, which zeroes the quantity times price part of the
                    ' line's net amount.
                    If IsDBNull(FrmPurchaseOrder.TxtIFLineQuantity.Text) Then


                        Call SubWriteImportError("Must specify location of Line quantity in file   ", CStr(InputLine), "")
                        Call SubWriteError("Must specify location of Line quantity in file   ", CStr(InputLine), "")

                    Else
                        If FrmPurchaseOrder.TxtIFLineQuantity.Text = Nothing Then


                            Call SubWriteImportError("Must specify location of line quantity in file   ", CStr(InputLine), "")
                            Call SubWriteError("Must specify location of line quantity in file   ", CStr(InputLine), "")
                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineQuantity.Text) = 0 Then

                                Call SubWriteImportError("Must specify location of line quantity in file   ", CStr(InputLine), "")
                                Call SubWriteError("Must specify location of line quantity in file   ", CStr(InputLine), "")
                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineQuantity.Text)) = 0 Then


                                    Call SubWriteImportError("Line quantity not supplied  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineQuantity.Text)
                                    Call SubWriteError("Line quantity not supplied  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineQuantity.Text)
                                Else
                                    If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFLineQuantity.Text)) Then


                                        Call SubWriteImportError("Line quantity must be numeric  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineQuantity.Text)
                                        Call SubWriteError("Line quantity must be numeric  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineQuantity.Text)
                                    Else

                                        oPOPItem.fields.item("QTY_ORDER").Value = CDec(DataArray(FrmPurchaseOrder.TxtIFLineQuantity.Text))
                                        ' totalprice takes the quantity as read back from the item
                                        ' field. It is the multiplier in every later discount, tax
                                        ' and net sum on this line.
                                        totalprice = oPOPItem.fields.item("QTY_ORDER").Value


                                        If FrmPurchaseOrder.ChkOnOrder.Checked = False Then
                                        Else
                                            Call SubWriteImport("Draroria - PO setqty despatch ", CStr(InputLine), FrmPurchaseOrder.TxtIFAccountReference.Text)
                                            ' With on-order set, the whole ordered quantity is
                                            ' also recorded as despatched on the line.
                                            oPOPItem.fields.item("QTY_DESPATCH").Value = oPOPItem.fields.item("QTY_ORDER").Value
                                            ListBoxBatchResults.Items.Add("Draroria - PO Desp qty set row " & CStr(InputLine))
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The product flags are cleared for each line. A previous line's stock item or
                    ' special code then cannot change this line's defaults or its required fields.
                    ValidateItemHeldType = False
                    StockModuleInstalled = False
                    StockItemFound = False
                    ' Each line starts with STOCK_CODE S3, and a product branch below replaces it.
                    ' A line whose product check fails is therefore added as S3.
                    oPOPItem.fields.item("STOCK_CODE").value = "S3"
                    If IsDBNull(FrmPurchaseOrder.TxtIFLineProductCode.Text) Then
                        ' The error is logged unless podone is True. podone is set to False
                        ' wherever a new order header is started.
                        If podone <> True Then


                            Call SubWriteImportError("Must specify location of product code in file  ", CStr(InputLine), "")
                            Call SubWriteError("Must specify location of product code in file  ", CStr(InputLine), "")
                        End If
                    Else
                        If FrmPurchaseOrder.TxtIFLineProductCode.Text = Nothing Then
                            If podone <> True Then

                                Call SubWriteImportError("Must specify location of product code in file   ", CStr(InputLine), "")
                                Call SubWriteError("Must specify location of product code in file   ", CStr(InputLine), "")
                            End If
                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineProductCode.Text) = 0 Then
                                If podone <> True Then

                                    Call SubWriteImportError("Must specify location of product code in file   ", CStr(InputLine), "")
                                    Call SubWriteError("Must specify location of product code in file   ", CStr(InputLine), "")
                                End If
                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text)) = 0 Then
                                    If podone <> True Then

                                        Call SubWriteImportError("Line product code not supplied  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                        Call SubWriteError("Line product code not supplied  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                    End If
                                Else
                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text)) > 30 Then


                                        Call SubWriteImportError("Product Code cannot be larger than 30 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                        Call SubWriteError("Product Code cannot be larger than 30 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)

                                    Else

                                        ' Matching uses an upper-cased copy, so "s1" is treated as
                                        ' S1. The value stored in STOCK_CODE is still the original
                                        ' text from the file.
                                        ostockcode = UCase(DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text))
                                        Select Case ostockcode

                                            Case "S1"
                                                ' The special codes S1, S2 and S3 need special codes
                                                ' switched on in setup. When they are off, the line
                                                ' keeps its S3 default and the error is logged.
                                                If SpecialCodeInUse = False Then


                                                    Call SubWriteImportError("Product Code cannot be S1 - settings not set for speical codes   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                    Call SubWriteError("Product Code cannot be S1 - settings not set for speical codes   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                Else
                                                    oPOPItem.fields.item("STOCK_CODE").Value = DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                End If
                                            Case "S2"
                                                If SpecialCodeInUse = False Then

                                                    Call SubWriteImportError("Product Code cannot be S2 - settings not set for speical codes   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                    Call SubWriteError("Product Code cannot be S2 - settings not set for speical codes   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                Else
                                                    oPOPItem.fields.item("STOCK_CODE").Value = DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                End If
                                            Case "S3"
                                                If SpecialCodeInUse = False Then

                                                    Call SubWriteImportError("Product Code cannot be S3 - settings not set for speical codes   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                    Call SubWriteError("Product Code cannot be S3 - settings not set for speical codes   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                Else
                                                    oPOPItem.fields.item("STOCK_CODE").Value = DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                End If
                                                ' S3 sets ValidateItemHeldType whether or not
                                                ' special codes are allowed. Its line still needs a
                                                ' description and a unit price.
                                                ValidateItemHeldType = True

                                            Case "M"
                                                ' Code M is accepted without a stock lookup.
                                                ' StockModuleInstalled then makes the line's
                                                ' description required.
                                                StockModuleInstalled = True
                                                oPOPItem.fields.item("STOCK_CODE").Value = DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                            ' Only this branch positions oStockRecord, so the later
                                            ' department, nominal code, tax code and supplier
                                            ' price defaults read it only when StockItemFound says
                                            ' it holds this line's product.
                                            Case Else

                                                oStockRecord.Fields.Item("STOCK_CODE").Value = DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                If oStockRecord.Find(False) = True Then

                                                    oPOPItem.fields.item("STOCK_CODE").Value = DataArray(FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                    FoundProject = True
                                                    StockItemFound = True

                                                    ' ITEM_TYPE 2 puts the stock line under the same
                                                    ' description and unit-price requirements as S3.
                                                    If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then
                                                        ValidateItemHeldType = True

                                                    End If

                                                    ' With OVERRIDE_PRODUCT_TAX 0, Vatrate switches to
                                                    ' the stock item's tax code. The tax section below
                                                    ' sets it again from whichever code it chooses.
                                                    If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_TAX").value = 0 Then
                                                        Vatrate = oStockRecord.FIELDS.ITEM("TAX_CODE").VALUE
                                                    End If

                                                Else
                                                    ' An unknown product is logged and StockItemFound
                                                    ' stays False. The line then falls back to supplier
                                                    ' defaults for department, nominal code and tax
                                                    ' code.
                                                    Call SubWriteImportError("Product Code does not exist in Sage 50   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                    Call SubWriteError("Product Code does not exist in Sage 50   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProductCode.Text)
                                                    FoundProject = False
                                                End If
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Line comment 1 and line comment 2 each take up to 60 characters and go to
                    ' COMMENT_1 and COMMENT_2.
                    If IsDBNull(FrmPurchaseOrder.TxtIFLineComment1.Text) Then

                    Else

                        If FrmPurchaseOrder.TxtIFLineComment1.Text = Nothing Then

                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineComment1.Text) = 0 Then

                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineComment1.Text)) = 0 Then

                                Else
                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineComment1.Text)) > 60 Then


                                        Call SubWriteImportError("Line comment 1 cannot be greater than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineComment1.Text)
                                        Call SubWriteError("Line comment 1 cannot be greater than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineComment1.Text)
                                    Else
                                        oPOPItem.fields.item("COMMENT_1").value = DataArray(FrmPurchaseOrder.TxtIFLineComment1.Text)

                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineComment2.Text) Then
                    Else

                        If FrmPurchaseOrder.TxtIFLineComment2.Text = Nothing Then
                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineComment2.Text) = 0 Then

                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineComment2.Text)) = 0 Then
                                Else
                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineComment2.Text)) > 60 Then

                                        Call SubWriteImportError("Line comment2 cannot be greater than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineComment2.Text)
                                        Call SubWriteError("Line comment2 cannot be greater than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineComment2.Text)
                                    Else
                                        oPOPItem.fields.item("COMMENT_2").value = DataArray(FrmPurchaseOrder.TxtIFLineComment2.Text)

                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineDescription.Text) Then
                        ' A description is required only for M, S3 and ITEM_TYPE 2 lines, or when
                        ' podone is True. For other lines a missing description is simply left
                        ' unset.
                        If podone = True Or StockModuleInstalled = True Or ValidateItemHeldType = True Then

                            Call SubWriteImportError("Must specify location of line description in file  ", CStr(InputLine), "")
                            Call SubWriteError("Must specify location of line description in file  ", CStr(InputLine), "")
                        End If
                    Else

                        If FrmPurchaseOrder.TxtIFLineDescription.Text = Nothing Then
                            If podone = True Or StockModuleInstalled = True Or ValidateItemHeldType = True Then

                                Call SubWriteImportError("Must specify location of line description in file  ", CStr(InputLine), "")
                                Call SubWriteError("Must specify location of line description in file  ", CStr(InputLine), "")
                            End If
                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineDescription.Text) = 0 Then

                                If podone = True Or StockModuleInstalled = True Or ValidateItemHeldType = True Then

                                    Call SubWriteImportError("Must specify location of line description in file  ", CStr(InputLine), "")
                                    Call SubWriteError("Must specify location of line description in file  ", CStr(InputLine), "")
                                End If
                            Else

                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineDescription.Text)) = 0 Then


                                    If podone = True Or StockModuleInstalled = True Or ValidateItemHeldType = True Then

                                        Call SubWriteImportError("Must specify location of line description in file  ", CStr(InputLine), "")
                                        Call SubWriteError("Must specify location of line description in file  ", CStr(InputLine), "")
                                    End If
                                Else
                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineDescription.Text)) > 60 Then


                                        Call SubWriteImportError("Line Description cannot be larger than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDescription.Text)
                                        Call SubWriteError("Line Description cannot be larger than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDescription.Text)
                                    Else
                                        oPOPItem.fields.item("DESCRIPTION").value = DataArray(FrmPurchaseOrder.TxtIFLineDescription.Text)


                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' When no price column is configured, the supplier's price for this supplier
                    ' and the line's stock item is used (0 for a line with no stock item), rounded
                    ' to the stock unit decimal places from setup. For example, 1.23456 becomes
                    ' 1.23 with 2 places. For items where
                    ' ValidateItemHeldType is set, an error is logged instead, and unitprice stays
                    ' 0.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFLineUnitPrice.Text) Then
                        If podone = True Or ValidateItemHeldType = True Then


                            Call SubWriteImportError("Must specify location of line unit price in file  ", CStr(InputLine), "")
                            Call SubWriteError("Must specify location of line unit price in file  ", CStr(InputLine), "")
                        Else
                            ' supplierunitprice receives the supplier's Account_Ref and the stock
                            ' item's STOCK_CODE. Both come from the records found earlier for this
                            ' order and this line.
                            oPOPItem.fields.item("UNIT_PRICE").value = If(StockItemFound, oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value)), 0)

                            unitprice = Math.Round(oPOPItem.fields.item("UNIT_PRICE").Value, StockUnitsDP)
                        End If
                    Else
                        If Len(DataArray(FrmPurchaseOrder.TxtIFLineUnitPrice.Text)) = 0 Then
                            If podone = True Or ValidateItemHeldType = True Then

                                Call SubWriteImportError("Must specify location of line unit price in file  ", CStr(InputLine), "")
                                Call SubWriteError("Must specify location of line unit price in file  ", CStr(InputLine), "")
                            Else

                                oPOPItem.fields.item("UNIT_PRICE").value = If(StockItemFound, oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value)), 0)

                                unitprice = Math.Round(oPOPItem.fields.item("UNIT_PRICE").Value, StockUnitsDP)
                            End If
                        Else
                            If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFLineUnitPrice.Text)) Then

                                Call SubWriteImportError("Line unit price must be numeric  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineUnitPrice.Text)
                                Call SubWriteError("Line unit price must be numeric  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineUnitPrice.Text)
                            Else
                                ' A price from the file is assigned as given and read back into
                                ' unitprice without rounding. Only prices taken from supplier
                                ' pricing are rounded.
                                oPOPItem.fields.item("UNIT_PRICE").value = DataArray(FrmPurchaseOrder.TxtIFLineUnitPrice.Text)
                                unitprice = oPOPItem.fields.item("UNIT_PRICE").Value
                            End If
                        End If
                    End If

                    ' Each line starts from the header's project, and the header's cost code is
                    ' copied below. A line project or line cost code column can override them.
                    oPOPItem.fields.item("Project_ID").value = oPOPPost.Header("PROJECT_ID").value
                    ' Reset so that the line cost code check sees only whether this line's own
                    ' project loaded. The supplier and stock lookups also set this flag.
                    FoundProject = False

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineProject.Text) Then

                    Else

                        If FrmPurchaseOrder.TxtIFLineProject.Text = Nothing Then
                        Else
                            If Len(Trim(FrmPurchaseOrder.TxtIFLineProject.Text)) = 0 Then
                            Else
                                If Len(Trim(DataArray(FrmPurchaseOrder.TxtIFLineProject.Text))) = 0 Then
                                Else
                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineProject.Text)) > 12 Then

                                        Call SubWriteImportError("Line Project reference cannot be more than 12 characters ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProject.Text)
                                        Call SubWriteError("Line Project reference cannot be more than 12 characters ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProject.Text)
                                    Else

                                        ' A line project that fails to load leaves the header's
                                        ' project on the line. One that loads but disallows
                                        ' postings is logged and still applied.
                                        If oProject.Load(DataArray(FrmPurchaseOrder.TxtIFLineProject.Text)) = False Then

                                            Call SubWriteImportError("Line Project reference does not exist in Sage 50 ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProject.Text)
                                            Call SubWriteError("Line Project reference does not exist in Sage 50 ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProject.Text)
                                        Else
                                            FoundProject = True
                                            If oProject.status.postings = False Then

                                                Call SubWriteImportError("Line Project not set to allow postings ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProject.Text)
                                                Call SubWriteError("Line Project not set to allow postings ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineProject.Text)
                                            End If

                                            oPOPItem.fields.item("Project_ID").value = oProject.projectid
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The header cost code is copied first, so a line with no cost code of its own
                    ' still carries the order's.
                    oPOPItem.fields.item("COST_CODE_ID").value = oPOPPost.Header("COST_CODE_ID").value
                    ' A line cost code is demanded only when a line project loaded on this row. A
                    ' blank value in a mapped column skips the check without an error.
                    If IsDBNull(FrmPurchaseOrder.TxtIFLineCostCode.Text) Then
                        If FoundProject = True Then

                            Call SubWriteImportError("Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                            Call SubWriteError("Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                        End If
                    Else
                        If FrmPurchaseOrder.TxtIFLineCostCode.Text = Nothing Then

                            If FoundProject = True Then
                                Call SubWriteImportError("Line Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                                Call SubWriteError("Line Project cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                            End If
                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineCostCode.Text) = 0 Then

                                If FoundProject = True Then
                                    Call SubWriteImportError("Line Project  cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                                    Call SubWriteError("Line Project  cost code cannot be blank if project supplied ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                                End If
                            Else
                                If Len(Trim(DataArray(FrmPurchaseOrder.TxtIFLineCostCode.Text))) = 0 Then

                                Else

                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineCostCode.Text)) > 8 Then

                                        Call SubWriteImportError("Line Project cost code reference cannot be more than 8 characters ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                                        Call SubWriteError("Line Project cost code reference cannot be more than 8 characters ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                                    Else
                                        If oCostCode.Load(DataArray(FrmPurchaseOrder.TxtIFLineCostCode.Text)) = False Then
                                            Call SubWriteImportError("Line Project cost code reference does not exist in Sage 50 ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                                            Call SubWriteError("Line Project cost code reference does not exist in Sage 50 ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineCostCode.Text)
                                        Else
                                            ' A loaded cost code replaces the header default on
                                            ' this line only.
                                            oPOPItem.fields.item("COST_cODE_ID").value = oCostCode.costcodeid
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If

                    ' With no department column, or a blank value, the department comes from the
                    ' line's stock item. When there is none, or its department is empty, it comes
                    ' from the supplier record, and
                    ' when both are empty it is 0.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFLineDepartment.Text) Then

                        If StockItemFound = False Or String.IsNullOrEmpty(oStockRecord.fields.item("DEPT_NUMBER").value) = True Then
                            If String.IsNullOrEmpty(oPurchaseRecord.fields.item("DEPT_NUMBER").value) = True Then
                                oPOPItem.fields.item("DEPT_NUMBER").Value = 0

                            Else
                                oPOPItem.fields.item("DEPT_NUMBER").Value = oPurchaseRecord.fields.item("DEPT_NUMBER").value
                            End If
                        Else


                            oPOPItem.fields.item("DEPT_NUMBER").value = oStockRecord.fields.Item("DEPT_NUMBER").value

                        End If
                    Else

                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFLineDepartment.Text)) Then
                            If StockItemFound = False Or String.IsNullOrEmpty(oStockRecord.fields.item("DEPT_NUMBER").value) = True Then


                                If String.IsNullOrEmpty(oPurchaseRecord.fields.item("DEPT_NUMBER").value) = True Then

                                    oPOPItem.fields.item("DEPT_NUMBER").Value = 0

                                Else

                                    oPOPItem.fields.item("DEPT_NUMBER").Value = oPurchaseRecord.fields.item("DEPT_NUMBER").value
                                End If
                            Else
                                oPOPItem.fields.item("DEPT_NUMBER").value = oStockRecord.fields.item("DEPT_NUMBER").value
                            End If
                        Else

                            ' An explicit department must be numeric and not above 999. CInt
                            ' rounds a decimal, so "7.6" becomes department 8.
                            If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFLineDepartment.Text)) Then


                                Call SubWriteImportError("Line Department must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDepartment.Text)
                                Call SubWriteError("Line Department must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDepartment.Text)
                            Else
                                If CInt(DataArray(FrmPurchaseOrder.TxtIFLineDepartment.Text)) > 999 Then


                                    Call SubWriteImportError("Line Department must in range 0 to 999   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDepartment.Text)
                                    Call SubWriteError("Line Department must in range 0 to 999   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDepartment.Text)
                                Else


                                    oPOPItem.fields.item("DEPT_NUMBER").Value = CInt(DataArray(FrmPurchaseOrder.TxtIFLineDepartment.Text))
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineDetails.Text) Then

                    Else

                        If FrmPurchaseOrder.TxtIFLineDetails.Text = Nothing Then

                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineDetails.Text) = 0 Then
                            Else

                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineDetails.Text)) = 0 Then

                                Else


                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineDetails.Text)) > 255 Then


                                        Call SubWriteImportError("Line details cannot be greater than 255 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDetails.Text)
                                        Call SubWriteError("Line details cannot be greater than 255 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDetails.Text)
                                    Else
                                        ' Line details of up to 255 characters go to the item's
                                        ' text property rather than to a named field.
                                        oPOPItem.text = DataArray(FrmPurchaseOrder.TxtIFLineDetails.Text)

                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineDiscountPercentage.Text) Then

                    Else
                        If FrmPurchaseOrder.TxtIFLineDiscountPercentage.Text = Nothing Then

                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineDiscountPercentage.Text) = 0 Then

                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineDiscountPercentage.Text)) = 0 Then

                                Else

                                    If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFLineDiscountPercentage.Text)) Then

                                        Call SubWriteImportError("Line Discount percentage must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDiscountPercentage.Text)
                                        Call SubWriteError("Line Discount percentage must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDiscountPercentage.Text)
                                    Else

                                        ' The percentage discount becomes a money amount. Quantity
                                        ' 4 at unit price 2.50 with rate 10 gives Discount 1.00.
                                        oPOPItem.fields.item("DISCOUNT_RATE").Value = CDec(DataArray(FrmPurchaseOrder.TxtIFLineDiscountPercentage.Text))
                                        Discount = (totalprice * unitprice) * oPOPItem.fields.item("DISCOUNT_RATE").Value / 100
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineDiscountValue.Text) Then

                    Else

                        If FrmPurchaseOrder.TxtIFLineDiscountValue.Text = Nothing Then

                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineDiscountValue.Text) = 0 Then

                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineDiscountValue.Text)) = 0 Then

                                Else
                                    If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFLineDiscountValue.Text)) Then

                                        Call SubWriteImportError("Line Discount value must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDiscountValue.Text)
                                        Call SubWriteError("Line Discount value must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDiscountValue.Text)

                                    Else

                                        ' The discount value is read after the percentage. When
                                        ' both columns hold values, Discount takes the value
                                        ' column, while DISCOUNT_RATE stays set from the
                                        ' percentage.
                                        oPOPItem.fields.item("DISCOUNT_AMOUNT").Value = DataArray(FrmPurchaseOrder.TxtIFLineDiscountValue.Text)
                                        Discount = oPOPItem.fields.item("DISCOUNT_AMOUNT").Value
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineDueDate.Text) Then

                    Else
                        If FrmPurchaseOrder.TxtIFLineDueDate.Text = Nothing Then

                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineDueDate.Text) = 0 Then

                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineDueDate.Text)) = 0 Then

                                Else
                                    If Not IsDate(DataArray(FrmPurchaseOrder.TxtIFLineDueDate.Text)) Then


                                        Call SubWriteImportError("Line Due date must be a valid date   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDueDate.Text)
                                        Call SubWriteError("Line Due date must be a valid date   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineDueDate.Text)
                                    Else
                                        ' A line due date passes IsDate and is converted with
                                        ' CDate, following the same culture rules as the order
                                        ' date.
                                        oPOPItem.fields.item("DUE_DATE").value = CDate(DataArray(FrmPurchaseOrder.TxtIFLineDueDate.Text))
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineJobRefLineInfo.Text) Then

                    Else

                        If FrmPurchaseOrder.TxtIFLineJobRefLineInfo.Text = Nothing Then
                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineJobRefLineInfo.Text) = 0 Then
                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineJobRefLineInfo.Text)) = 0 Then

                                Else
                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineJobRefLineInfo.Text)) > 60 Then


                                        Call SubWriteImportError("Line job ref /line info cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineJobRefLineInfo.Text)
                                        Call SubWriteError("Line job ref /line info cannot be more than 60 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineJobRefLineInfo.Text)
                                    Else

                                        oPOPItem.fields.item("JOB_REFERENCE").value = DataArray(FrmPurchaseOrder.TxtIFLineJobRefLineInfo.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(FrmPurchaseOrder.TxtIFLineOrderReference) Then

                    Else

                        If FrmPurchaseOrder.TxtIFLineOrderReference.Text = Nothing Then

                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineOrderReference.Text) = 0 Then
                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineOrderReference.Text)) = 0 Then

                                Else
                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineOrderReference.Text)) > 30 Then

                                        Call SubWriteImportError("Line order reference cannot be more than 30 characters  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineOrderReference.Text)
                                        Call SubWriteError("Line order reference cannot be more than 30 characters  ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineOrderReference.Text)
                                    Else
                                        ' The line order reference is limited to 30 characters and
                                        ' goes to EXT_ORDER_REF.
                                        oPOPItem.fields.item("EXT_ORDER_REF").value = DataArray(FrmPurchaseOrder.TxtIFLineOrderReference.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(FrmPurchaseOrder.TxtIFLineUnits.Text) Then

                    Else
                        If FrmPurchaseOrder.TxtIFLineUnits.Text = Nothing Then

                        Else
                            If Len(FrmPurchaseOrder.TxtIFLineUnits.Text) = 0 Then
                            Else
                                If Len(DataArray(FrmPurchaseOrder.TxtIFLineUnits.Text)) = 0 Then

                                Else
                                    If Len(DataArray(FrmPurchaseOrder.TxtIFLineUnits.Text)) > 8 Then

                                        Call SubWriteImportError("Line units of sale cannot be more than 8 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineUnits.Text)
                                        Call SubWriteError("Line units of sale cannot be more than 8 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineUnits.Text)
                                    Else
                                        ' The unit of sale is limited to 8 characters and goes to
                                        ' UNIT_OF_SALE.
                                        oPOPItem.fields.item("UNIT_OF_SALE").value = DataArray(FrmPurchaseOrder.TxtIFLineUnits.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' With no nominal column, or a blank value, the supplier's default nominal
                    ' code is used when OVERRIDE_PRODUCT_NOMINAL is 1 or the line has no stock item.
                    ' Otherwise the stock item's nominal code is used.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFLineNominalCode.Text) Then

                        If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_NOMINAL").value = 1 Or StockItemFound = False Then
                            oPOPItem.fields.item("NOMINAL_CODE").value = oPurchaseRecord.fields.item("DEF_NOM_CODE").value
                        Else
                            oPOPItem.fields.item("NOMINAL_CODE").value = oStockRecord.fields.item("NOMINAL_CODE").value
                        End If
                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFLineNominalCode.Text)) Then

                            If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_NOMINAL").value = 1 Or StockItemFound = False Then

                                oPOPItem.fields.item("NOMINAL_CODE").value = oPurchaseRecord.fields.item("DEF_NOM_CODE").value
                            Else

                                oPOPItem.fields.item("NOMINAL_CODE").value = oStockRecord.fields.item("NOMINAL_CODE").value
                            End If
                        Else

                            If Len(DataArray(FrmPurchaseOrder.TxtIFLineNominalCode.Text)) > 8 Then


                                Call SubWriteImportError("Line nominal code cannot be larger than 8 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineNominalCode.Text)
                                Call SubWriteError("Line nominal code cannot be larger than 8 characters   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineNominalCode.Text)
                            Else
                                oNominalRecord.Fields.Item("ACCOUNT_REF").Value = DataArray(FrmPurchaseOrder.TxtIFLineNominalCode.Text)
                                If oNominalRecord.Find(False) = True Then

                                    ' The same account-type rule as the carriage nominal code:
                                    ' ACCOUNT_TYPE 1, or ACCOUNT_TYPE 4 with controltype 10.
                                    If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10) Then
                                        ' Unlike the carriage nominal code, the line code is
                                        ' assigned as the original text rather than through CInt.
                                        oPOPItem.fields.item("NOMINAL_CODE").Value = DataArray(FrmPurchaseOrder.TxtIFLineNominalCode.Text)
                                    Else

                                        Call SubWriteImportError("Line Nominal Code cannot be a control account or bank account   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineNominalCode.Text)
                                        Call SubWriteError("Line Nominal Code cannot be a control account or bank account   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineNominalCode.Text)
                                    End If
                                Else

                                    Call SubWriteImportError("Line Nominal Code does not exist in Sage 50   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineNominalCode.Text)
                                    Call SubWriteError("Line Nominal Code does not exist in Sage 50   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineNominalCode.Text)
                                End If
                            End If
                        End If
                    End If

                    ' With no tax column, or a blank value, the supplier's default tax code is
                    ' used when OVERRIDE_PRODUCT_TAX is 1 or the line has no stock item. Otherwise
                    ' the stock item's tax code is used, and TAX_RATE comes from the percentage
                    ' table built at start.
                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFLineVATCode.Text) Then

                        If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_TAX").value = 1 Or StockItemFound = False Then
                            oPOPItem.FIELDS.ITEM("TAX_CODE").Value = oPurchaseRecord.FIELDS.ITEM("DEF_TAX_CODE").VALUE
                            Vatrate = oPurchaseRecord.FIELDS.ITEM("DEF_TAX_CODE").VALUE
                        Else

                            oPOPItem.FIELDS.ITEM("TAX_CODE").Value = oStockRecord.FIELDS.ITEM("TAX_CODE").VALUE
                            Vatrate = oStockRecord.FIELDS.ITEM("TAX_CODE").VALUE
                        End If
                        ' Vatrate is the chosen code number here, so TAX_RATE is that code's entry
                        ' in the table. If T1 was loaded as 20, a line with tax code 1 gets
                        ' TAX_RATE 20.
                        oPOPItem.FIELDS.ITEM("TAX_RATE").VALUE = VatPercentage(Vatrate)
                    Else
                        If String.IsNullOrEmpty(DataArray(FrmPurchaseOrder.TxtIFLineVATCode.Text)) Then


                            If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_TAX").value = 1 Or StockItemFound = False Then
                                oPOPItem.FIELDS.ITEM("TAX_CODE").Value = oPurchaseRecord.FIELDS.ITEM("DEF_TAX_CODE").VALUE
                                Vatrate = oPurchaseRecord.FIELDS.ITEM("DEF_TAX_CODE").VALUE
                            Else

                                oPOPItem.FIELDS.ITEM("TAX_CODE").Value = oStockRecord.FIELDS.ITEM("TAX_CODE").VALUE
                                Vatrate = oStockRecord.FIELDS.ITEM("TAX_CODE").VALUE
                            End If

                            oPOPItem.FIELDS.ITEM("TAX_RATE").VALUE = VatPercentage(Vatrate)

                        Else

                            ' A line tax code longer than 3 characters is skipped silently.
                            ' TAX_CODE and TAX_RATE stay unset, and Vatrate keeps the value left
                            ' by the supplier, the stock item or the previous line. The tax
                            ' calculation below then uses that value.
                            If Len(DataArray(FrmPurchaseOrder.TxtIFLineVATCode.Text)) > 3 Then

                            Else

                                If Not Mid(DataArray(FrmPurchaseOrder.TxtIFLineVATCode.Text), 1, 1).ToUpper = "T" Then

                                    Call SubWriteImportError("Tax code must be valid Sage tax code T0-T99   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineVATCode.Text)
                                    Call SubWriteError("Tax code must be valid Sage tax code T0-T99   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineVATCode.Text)
                                Else
                                    If Not IsNumeric(Mid(DataArray(FrmPurchaseOrder.TxtIFLineVATCode.Text), 2, 3)) Then


                                        Call SubWriteImportError("Tax Code must be a valid Sage tax code T0-T99   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineVATCode.Text)
                                        Call SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineVATCode.Text)
                                    Else

                                        ' The 3-character limit leaves at most two characters
                                        ' after the T. "T07", for example, gives code 7.
                                        oPOPItem.FIELDS.ITEM("TAX_CODE").Value = CInt(Mid(DataArray(FrmPurchaseOrder.TxtIFLineVATCode.Text), 2, 3))
                                        Vatrate = oPOPItem.FIELDS.ITEM("TAX_CODE").VALUE
                                        oPOPItem.FIELDS.ITEM("TAX_RATE").VALUE = VatPercentage(Vatrate)

                                    End If
                                End If
                            End If
                        End If
                    End If

                    If String.IsNullOrEmpty(FrmPurchaseOrder.TxtIFLineVATValue.Text) Then


                        ' Tax is worked out here only when no tax value column is mapped and
                        ' CInt(StrSageVersion) is below 2014. Otherwise nothing is set on this
                        ' path.
                        If CInt(StrSageVersion) < 2014 Then

                            ' Quantity 4 at 2.50 less a 1.00 discount puts 9.00 in Vatamount. At a
                            ' 20 percent rate, NetAmount becomes 180, then 1.80 after division by
                            ' 100, and that is stored as TAX_AMOUNT.
                            Vatamount = (totalprice * unitprice) - Discount
                            NetAmount = Vatamount * VatPercentage(Vatrate)
                            If NetAmount = 0 Then
                            Else
                                NetAmount = NetAmount / 100
                            End If

                            oPOPItem.FIELDS.ITEM("TAX_RATE").VALUE = VatPercentage(Vatrate)
                            oPOPItem.fields.item("TAX_AMOUNT").Value = NetAmount
                        End If

                    Else
                        ' With a tax value column mapped, a blank value leaves TAX_AMOUNT unset.
                        ' No rate-based calculation runs in that case, whatever the version.
                        If Len(DataArray(FrmPurchaseOrder.TxtIFLineVATValue.Text)) = 0 Then
                        Else

                            If Not IsNumeric(DataArray(FrmPurchaseOrder.TxtIFLineVATValue.Text)) Then

                                Call SubWriteImportError("Line VAT value must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineVATValue.Text)
                                Call SubWriteError("Line VAT value must be numeric   ", CStr(InputLine), FrmPurchaseOrder.TxtIFLineVATValue.Text)

                            Else
                                oPOPItem.fields.item("TAX_AMOUNT").value = DataArray(FrmPurchaseOrder.TxtIFLineVATValue.Text)
                                ' TAX_FLAG 1 is set only together with a tax amount taken from the
                                ' file.
                                oPOPItem.Fields.Item("TAX_FLAG").Value = CByte(1)
                            End If
                        End If
                    End If

                    ' Both net fields get the same sum. With quantity 4, price 2.50 and discount
                    ' 1.00, they are 9.00. unitprice here is rounded if it came from supplier
                    ' pricing and as given if it came from the file.
                    oPOPItem.fields.item("NET_AMOUNT").value = (totalprice * unitprice) - Discount
                    oPOPItem.fields.item("FULL_NET_AMOUNT").value = (totalprice * unitprice) - Discount
                End If
                ' Progress is refreshed after every line, blank ones included, so the bar tracks
                ' InputLine.
                PrgBar.Refresh()
                Windows.Forms.Application.DoEvents()

                PrgBar.Value = InputLine
            Loop

            Try
                ' The reader is closed inside its own Try, so a close error cannot stop the last
                ' order from being posted.
                InputFile.Close()

            Catch ex As Exception

            End Try

            ' The final order never sees a key change, so it is posted here after the loop. The
            ' log uses LastOrderNumber60Character, which still holds this order's key.
            If HeaderPosted = True Then
                Try
                    If oPOPPost.update = True Then
                        LastOrderNumberImported = LastOrderNumberImported + 1
                        Call SubWriteImport("Draroria - Order  " & CStr(oPOPPost.header("ORDER_NUMBER").value) & " Posted   ", CStr(oPOPPost.header("NAME").value), LastOrderNumber60Character)
                        ListBoxBatchResults.Items.Add("Draroria - Purchase order posted " & CStr(oPOPPost.header("ORDER_NUMBER").value) & " Posted To " & CStr(oPOPPost.header("NAME").value))


                    Else

                        ' A False result is counted as a failure, the same way as inside the loop.
                        Call SubWriteImportError("Draroria Post of Order failed " & oSDO.lasterror.text, CStr(InputLine), "")
                        Call SubWriteError("Draroria Post of Order failed " & oSDO.lasterror.text, CStr(InputLine), "")
                        ListBoxBatchResults.Items.Add("Draroria - Purchase order failed  " & CStr(InputLine))
                        LastOrderNumber = LastOrderNumber + 1
                    End If
                Catch ex As Exception

                    Call SubWriteImportError("Draroria Post of Order failed " & ex.Message, CStr(InputLine), "")
                    Call SubWriteError("Draroria Post of Order failed " & ex.Message, CStr(InputLine), "")
                    ListBoxBatchResults.Items.Add("Draroria - Purchase order failed  " & CStr(InputLine))
                    LastOrderNumber = LastOrderNumber + 1
                End Try
            End If
        Catch ex As Exception
            ' An exception not handled inside the loop ends the import, for example an overlong
            ' row or a failed field assignment. The error and oSDO's last error are logged. An
            ' order still pending is not posted, because that step sits inside this Try.
            Call SubWriteImportError(ex.Message & oSDO.lasterror.text, "", "")
            Call SubWriteError(ex.Message & oSDO.lasterror.text, "", "")
        End Try

        Try
            ' Closes the reader again in case the outer Catch left it open; any error from the
            ' close is ignored.
            InputFile.Close()

        Catch ex As Exception

        End Try
' Also reached directly when the file cannot be opened. Logs the posted and failed counts, then
' closes the mapping form and releases the data objects created at the start.
OrdersProcessed:
        Call SubWriteImport("Draroria Orders Posted   " & CStr(LastOrderNumberImported), "", "")
        Call SubWriteImport("Draroria Orders Failed  " & CStr(LastOrderNumber), "", "")
        FrmPurchaseOrder.Close()
        ' The shared object fields are set to Nothing here. The next import creates them again at
        ' its start.
        oCostCode = Nothing
        oPurchaseRecord = Nothing
        oProject = Nothing
        oNominalRecord = Nothing
        oDepartment = Nothing
        oSplitData = Nothing
        oTransactionPost = Nothing
        oBankRecord = Nothing
        oPurchaseRecord = Nothing
        oPOPRecord = Nothing
        oControlData = Nothing
        oStockRecord = Nothing
        oPOPItem = Nothing
        oPOPPost = Nothing
        oCourierWWWData = Nothing
        oCustPricing = Nothing
        InputFile = Nothing
        oCountryCodeRecord = Nothing
        oCurrencyCodeData = Nothing
        oStockRecord = Nothing
        oSetupData = Nothing
        oHeaderData = Nothing
        oControlData = Nothing
        ' Hides the progress bar that was shown before the second pass.
        PrgBar.Visible = False

    End Sub

End Class
