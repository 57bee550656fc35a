' Imports purchase orders from a comma-separated text file and posts them through data objects
' held in shared fields such as oWS, oPOPPost and oPurchaseRecord. A text box on a
' FrmPurchaseOrderStructure instance gives the column number for each mapped field. The method
' first loads setup values and the tax rate table, and counts the file's lines for the progress
' bar. It then splits each data line and builds a group key from it. When the key changes, the
' previous order is updated and a new one is started with its header fields. Every line adds one
' item, the last order is updated after the loop, and posted and failed counts are written at the
' end.
Imports System.IO
Imports System.Math
Partial Public Class FrmObteTra
    Inherits Form

    ''' <summary>
    ''' Expects oWS to be connected and TxtFileToImport to hold a file path. TxtBoxFailedPath is
    ''' used only for the log written when the data objects cannot be created. A validation problem
    ''' is reported through SubWriteImportError and SubWriteError, and the line carries on with that
    ''' field left unset, so one bad value does not stop its order from being updated. Only an
    ''' exception thrown outside the inner Try blocks ends the reading loop early; a column number
    ''' that is not a valid array index is one such exception.
    ''' </summary>
    Sub fImportPurchaseOrderFile()

        ' The 1-based number of the file line just read, with heading lines included. Error
        ' messages therefore point at the physical line, and the same value drives PrgBar
        ' directly.
        Dim ln As Integer
        ' Decimal places taken from the setup record's STOCK_UNitDP. It is used only to round unit
        ' prices that come from supplier pricing rather than from the file.
        Dim intUnitDP As Integer
        Dim strFileLine As String
        ' Fields are stored from index 1, so column number 1 is the first field; index 0 is never
        ' filled. A line with more than 400 fields throws on assignment and ends the import. The
        ' array is cleared for each line, so slots past the last field of the current line are
        ' empty.
        Dim strAryLine(400) As String
        ' Collects the characters of the field being split. It is emptied after each comma and at
        ' the start of every line.
        Dim strText As String
        ' The file is opened twice: once to count lines for the progress bar and again for the
        ' import. It must not change between the two passes.
        Dim InLine As System.IO.StreamReader
        Dim blnFieldFound As Boolean
        Dim blnitemlinesexist As Boolean
        ' True only when the current line's product code was found by the stock lookup. It is
        ' reset for every item and decides whether price, department, nominal and tax defaults may
        ' be read from oStockRecord.
        Dim blnStockFound As Boolean = False
        ' True once the current oPOPPost has at least one item. The key-change test and the block
        ' after the loop both use it to decide whether there is an order to update.
        Dim blnLineFields As Boolean = False
        ' Holds a tax code number, not a percentage. It is the index into dblVatArray, so it must
        ' stay within 0 to 99 whenever a rate is looked up.
        Dim dblVatRate As Double = 0
        Dim dblVatAmount As Double = 0
        ' Net value of the item used to work out a tax amount: quantity times unit price, minus
        ' the line discount.
        Dim dblLineNet As Double = 0
        Dim xres As Boolean
        Dim strFileName As String
        Dim strBatLine As String = ""
        Dim blnOrderAccountFound As Boolean = False
        Dim blnCostCodeFound As Boolean = False
        Dim intCostCodeNo As Integer = 0
        Dim intCurVatRateLoop As Integer = 0
        Dim intBaseCurrency As Integer = 0
        Dim blnBulkOrderPost As Boolean = False
        Dim CourierRef As Boolean = False
        Dim blnNewOrder As Boolean = True
        ' Holds the current item's discount as a money amount. The amount is either derived from
        ' the discount percentage or taken from the discount value column, and it is subtracted
        ' from quantity times price for the net and tax sums.
        Dim dblNetAmount As Decimal = 0
        ' Unit price used in the net and tax sums. A price from supplier pricing is rounded to
        ' intUnitDP places; a price from the file is read back from the item field unrounded.
        Dim dblUnitPrice As Decimal = 0
        Dim dblQty As Decimal = 0
        ' Group key of the order now being built. Each line's key is compared with it to decide
        ' whether the line starts a new order or adds to this one.
        Dim strLastAccRef As String = ""
        Dim strnewAccRef As String = ""
        ' Running counts of order updates that succeeded, and of those that returned False or
        ' threw. Both are written as the summary at ExitLoop.
        Dim intPostedCount As Long = 0
        Dim intFailedCount As Long = 0
        ' The first three columns of dtImport are renamed before binding. This runs outside any
        ' Try, so a table with fewer than three columns throws out of the method.
        dtImport.Columns(0).ColumnName = "Order Status"
        dtImport.Columns(1).ColumnName = "Supplier "
        dtImport.Columns(2).ColumnName = "Grouping  "
        ' The grid shows the table through its default view, which reflects rows added to dtImport
        ' later without rebinding.
        DataGridImport.DataSource = dtImport.DefaultView

        ' Column sizing is cosmetic. Any failure here is swallowed, including a grid with fewer
        ' than four columns, and the settings after the failing one are skipped.
        Try


            DataGridImport.Columns(0).Width = 400
            DataGridImport.Columns(1).Width = 400
            DataGridImport.Columns(2).Width = 0
            DataGridImport.Columns(3).Visible = False

        Catch ex As Exception

        End Try

        ' Each TxtIF text box on this new instance holds the 1-based column number of one field in
        ' strAryLine, and an empty box means that field is not mapped. The instance is only read
        ' for these numbers and is closed at ExitLoop.
        Dim frm2 As New FrmPurchaseOrderStructure
        Dim blnCountryFound As Boolean = False
        Dim blnCurrencyFound As Boolean = False
        Dim blnNominalFound As Boolean = False
        Dim bolDeptFound As Boolean = False
        Dim blnSupplierFound As Boolean = False
        Dim blnNewPO As Boolean = False
        Dim blnPOFound As Boolean = False
        ' Count of all lines in the file, heading and blank lines included. It becomes the
        ' progress bar maximum.
        Dim intRecordCount As Long = 0
        ' Group key for the current line, joined from up to five grouping columns.
        Dim strOrderNo As String = ""
        Dim decValue As Decimal = 0
        Dim blnProjectFound As Boolean = False
        Dim blnCostCodeFound2 As Boolean = False
        Dim blnVatCodeFound As Boolean = False
        ' Set from the setup record. When False, product codes S1, S2 and S3 are reported as
        ' errors instead of being written to the item.
        Dim blnProductFound As Boolean = False
        Dim blnNewLine As Boolean = False
        Dim blnCreditItem As Boolean = False
        Dim blnFreeText As Boolean = False
        ' Marks an item whose description and unit price are required. It is set for S3 and for
        ' products whose ITEM_TYPE is 2.
        Dim blnStockItem As Boolean = False
        ' Marks a line whose product code is M. Such a line skips the stock lookup and may have no
        ' quantity or a non-numeric price without an error.
        Dim blnMessageItem As Boolean = False
        Dim blnCharge As Boolean = True
        ' One entry per tax code 0 to 99, each holding that code's rate from the control record,
        ' and indexed by dblVatRate.
        Dim dblVatArray(99) As Double

        ''''
        'Get the basecurrency setting
        ''''
        Dim strText2 As String

        ' Every data object the import uses is created in this block. If any creation or read
        ' fails, the Catch decides whether to abandon the import.
        Try
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oDepartment = oWS.CreateObject("Department")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oProject = oWS.CreateObject("Project")
            oCostCode = oWS.CreateObject("ProjectCostCode")
            oTransactionPost = oWS.createobject("TransactionPost")
            oSplitData = oWS.createobject("SplitData")
            oBankRecord = oWS.createobject("BankRecord")

            oSetupData = oWS.CreateObject("SetupData")
            oCourierWWWData = oWS.createobject("CourierWWWData")
            ' The setup table is opened and its first record read. Three settings are copied from
            ' it before the object is closed and released.
            oSetupData.open(0)
            oSetupData.Read((1))

            intBaseCurrency = oSetupData("BASE_CURRENCY").value

            ' A special codes setting of exactly 1 is what allows S1, S2 and S3 as product codes
            ' on item lines.
            If oSetupData("INV_SHOW_SPECIAL_CODES").value = 1 Then blnProductFound = True

            intUnitDP = oSetupData("STOCK_UNitDP").value

            oSetupData.close()

            oSetupData = Nothing

            oHeaderData = oWS.CreateObject("HeaderData")

            ' This first POPPOST is replaced before any order is built. The first data line always
            ' starts a new order, because its key either differs from the empty strLastAccRef or
            ' is empty itself.
            oPOPPost = oWS.createobject("POPPOST")


            ' Supplier pricing object. It supplies unit prices for product lines when the file
            ' gives no price.
            oCustPricing = oWS.createobject("PRICING")

            Dim strText1 As String
            ' Control record 1 holds the rate for each tax code. It is read once, and its lock is
            ' released after the rates are copied.
            oControlData = oWS.CREATEOBJECT("CONTROLDATA")
            oControlData.read(1)


            '**************************
            Dim intIndex As Integer
            ' Fills dblVatArray from fields named T0_RATE to T99_RATE; for intIndex 20 the name is
            ' "T20_RATE".
            For intIndex = 0 To 99

                strText1 = "T" & intIndex & "_RATE"

                ' Format returns text rounded to two decimals, which is converted back to Double
                ' on assignment. A stored rate of 17.5 becomes "17.50" and then 17.5.
                dblVatArray(intIndex) = Format(oControlData.Fields.Item(strText1).Value, "##,##0.00")


            Next


            ' Releases the control record read above. The rates are already copied, so nothing
            ' later needs the record.
            oControlData.unlock(1)

        Catch

            ' In a batch run, a failed setup is logged to a file and the import stops. Run
            ' interactively, the error is reported and the method carries on with whatever objects
            ' were created.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim FilePath As String = "" : Dim logFile As StreamWriter

                ' The log name appends year, month, day, hour, minute and second with no
                ' separators or zero padding, so month 3 and day 5 give "35". The Logon Failures
                ' folder under TxtBoxFailedPath must already exist for the StreamWriter to open
                ' the file.
                FilePath = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                logFile = New StreamWriter(FilePath)
                logFile.WriteLine("Unable to connect to Sage 50")
                ' The second line of the log is the data objects' last error text, which explains
                ' why creation failed.
                logFile.WriteLine(oSDO.LastError.text)
                logFile.Close()
                logFile.Dispose()
                logFile = Nothing
                ' Leaving here skips ExitLoop, so no counts are written and the shared objects
                ' keep their references.
                Exit Sub
            Else
                SubWriteError("Cannot set data objects - connection to Sage failed", ln, "")
            End If

        End Try

        'Try inline opening filetoimport
        Try

            ' The file is decoded with Encoding.Default. If it cannot be opened, the jump to
            ' ExitLoop writes zero counts and releases the objects.
            InLine = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
        Catch

            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo ExitLoop


        End Try



        'Get a Record Count for Progress Bar
        Try
            ' Counts every line, heading and blank lines included, then closes the reader so the
            ' import pass can start from the top. A read error leaves the count at the number of
            ' lines read so far.
            While Not InLine.EndOfStream
                intRecordCount = intRecordCount + 1
                strFileLine = InLine.ReadLine
            End While
            InLine.Close()
        Catch ex As Exception

        End Try
        ' An empty file is only reported. The import pass then finds no lines, and the summary
        ' shows zero orders.
        If intRecordCount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If

        ' ln also counts every physical line, so the progress value reaches exactly this maximum
        ' on the last line, provided the file did not grow between passes. A larger value would
        ' throw and end the import through the outer Catch.
        PrgBar.Maximum = intRecordCount
        PrgBar.Visible = True

        'asign data to varaibles and add rows to datatables
        Try

            ' Second pass: the file is reopened from the start for the actual import.
            InLine = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

            ln = 0
            ' Counts the fields of the current line; after the split it is the index of the last
            ' field written.
            Dim intRow As Integer = 0
            Dim intHeading As Integer
            '******
            'Heading Lines
            If IsNumeric(frm2.TxtNoOfHeadingLines.Text) Then
                If frm2.TxtNoOfHeadingLines.Text <> "0" Then

                    ' The loop bound converts the box text to a number. If the file has fewer
                    ' lines than this, ReadLine returns Nothing and the main loop does not run.
                    For intHeading = 1 To frm2.TxtNoOfHeadingLines.Text
                        strFileLine = InLine.ReadLine
                        ln = ln + 1
                    Next
                End If
            End If


            '************
            While Not InLine.EndOfStream
AddNextOrder:

                ' ln is advanced before the read, so it equals the physical line number of
                ' strFileLine.
                ln = ln + 1
                strFileLine = ""
                strText = ""
                intRow = 0
                ' A field that is absent reads as Nothing, which String.IsNullOrEmpty and Len both
                ' treat as empty. A missing column therefore behaves like an empty value.
                Array.Clear(strAryLine, 0, strAryLine.Length)
                PrgBar.Value = ln
                PrgBar.Refresh()
                ' DoEvents keeps the form responsive and lets the progress bar repaint. It also
                ' lets other UI events run while an order is partly built.
                Application.DoEvents()
                strFileLine = InLine.ReadLine

                ' Blank lines add nothing and do not end the current order. A blank line between
                ' two lines with the same key leaves both in one order.
                If Len(strFileLine) > 0 Then


                    If Len(strFileLine) > 0 Then
                        'remove commas
                        strFileLine = ParseCommasInQuotes(strFileLine)

                    End If
                    ' Splits the line at every comma into strAryLine(1), strAryLine(2) and so on:
                    ' "A,B,,C" gives "A", "B", "" and "C" in slots 1 to 4. This loop treats quote
                    ' characters as ordinary text.
                    For intI As Integer = 1 To Len(strFileLine)

                        If Mid(strFileLine, intI, 1) = "," Then

                            intRow = intRow + 1
                            strAryLine(intRow) = strText
                            strText = ""

                        Else

                            strText = strText & Mid(strFileLine, intI, 1)

                        End If

                    Next intI

                    ' The text after the last comma is the final field, so a line ending in a
                    ' comma gets an empty last field.
                    intRow = intRow + 1
                    strAryLine(intRow) = strText

                    ' Per-line amounts start at zero, so a missing quantity, price or discount
                    ' gives a net of 0 rather than reusing the previous line's values.
                    dblNetAmount = 0
                    dblUnitPrice = 0
                    dblQty = 0
                    blnCreditItem = True
                    decValue = 0
                    blnNewLine = True
                    blnFreeText = False
                    ' strOrderNo is rebuilt from scratch for every line before the grouping
                    ' columns are read.
                    strOrderNo = ""


                    ' Each grouping test appends the trimmed field only when the box names a
                    ' column and that field is non-empty; Len(...) = Nothing compares with 0. With
                    ' grouping columns 2 and 5 holding "SUP01" and "PO7", the key is "SUP01PO7".
                    ' Values are joined without a separator, so "AB" then "C" and "A" then "BC"
                    ' both give "ABC".
                    If Not IsDBNull(frm2.TxtIFGrouping1) Then
                        If Not frm2.TxtIFGrouping1.Text = Nothing Then
                            If Not Len(frm2.TxtIFGrouping1.Text) = Nothing Then
                                ' The box text is converted to an array index here. Text that is
                                ' not a number, or a column above 400, throws and ends the import
                                ' through the outer Catch.
                                If Not Len(strAryLine(frm2.TxtIFGrouping1.Text)) = Nothing Then

                                    strOrderNo = strOrderNo & Trim(strAryLine(frm2.TxtIFGrouping1.Text))
                                End If
                            End If
                        End If
                    End If

                    If Not IsDBNull(frm2.TxtIFGrouping2) Then
                        If Not frm2.TxtIFGrouping2.Text = Nothing Then
                            If Not Len(frm2.TxtIFGrouping2.Text) = Nothing Then
                                If Not Len(strAryLine(frm2.TxtIFGrouping2.Text)) = Nothing Then

                                    strOrderNo = strOrderNo & Trim(strAryLine(frm2.TxtIFGrouping2.Text))
                                End If
                            End If
                        End If
                    End If

                    If Not IsDBNull(frm2.TxtIFGrouping3) Then
                        If Not frm2.TxtIFGrouping3.Text = Nothing Then
                            If Not Len(frm2.TxtIFGrouping3.Text) = Nothing Then
                                If Not Len(strAryLine(frm2.TxtIFGrouping3.Text)) = Nothing Then

                                    strOrderNo = strOrderNo & Trim(strAryLine(frm2.TxtIFGrouping3.Text))
                                End If
                            End If
                        End If
                    End If

                    If Not IsDBNull(frm2.TxtIFGrouping4) Then
                        If Not frm2.TxtIFGrouping4.Text = Nothing Then
                            If Not Len(frm2.TxtIFGrouping4.Text) = Nothing Then
                                If Not Len(strAryLine(frm2.TxtIFGrouping4.Text)) = Nothing Then

                                    strOrderNo = strOrderNo & Trim(strAryLine(frm2.TxtIFGrouping4.Text))
                                End If
                            End If
                        End If
                    End If

                    If Not IsDBNull(frm2.TxtIFGrouping5) Then
                        If Not frm2.TxtIFGrouping5.Text = Nothing Then
                            If Not Len(frm2.TxtIFGrouping5.Text) = Nothing Then
                                If Not Len(strAryLine(frm2.TxtIFGrouping5.Text)) = Nothing Then

                                    strOrderNo = strOrderNo & Trim(strAryLine(frm2.TxtIFGrouping5.Text))
                                End If
                            End If
                        End If
                    End If


                    ' Orders are grouped only by adjacency, so the file must be sorted by the
                    ' grouping columns. A key that comes back after a different key starts a
                    ' second order rather than joining the first. A line with an empty key is
                    ' always an order of its own.
                    If strLastAccRef <> strOrderNo Or strOrderNo = "" Then

                        ' Until a line has been added no order has been built, so there is
                        ' nothing to update on the first line.
                        If blnLineFields = True Then

                            Try

                                ' Update posts the order built so far. True counts it as posted
                                ' and writes the order number and supplier name it ended with;
                                ' False reports the data objects' last error.
                                If oPOPPost.update = True Then
                                    intPostedCount = intPostedCount + 1
                                    ' The order number is read from the header after Update, so
                                    ' the message shows the number the order was posted with.
                                    SubWriteImport("Order  " & oPOPPost.header("ORDER_NUMBER").value & " Posted To   ", oPOPPost.header("NAME").value, strLastAccRef)

                                Else

                                    ' A failed update is written to both logs with ln. At this
                                    ' point ln is the line that started the next order, not a line
                                    ' of the failed order.
                                    SubWriteImportError("Post of Order failed " & oSDO.lasterror.text, ln, "")
                                    SubWriteError("Post of Order failed " & oSDO.lasterror.text, ln, "")
                                    intFailedCount = intFailedCount + 1
                                End If
                            Catch ex As Exception
                                ' An exception from Update is also counted as a failed order, and
                                ' the import moves on to start the next order.
                                SubWriteImportError("Post of Order failed " & ex.Message, ln, "")
                                SubWriteError("Post of Order failed " & ex.Message, ln, "")
                                intFailedCount = intFailedCount + 1
                            End Try
                        End If

                        ' The new key becomes current before the header is built, so the lines
                        ' that follow with the same key join this order.
                        strLastAccRef = strOrderNo

                        ' The new order has no item yet; it becomes eligible for update once
                        ' AddLines adds one.
                        blnLineFields = False

                    Else
                        If strLastAccRef = "" Then


                        Else
                            ' Reached when this line's key equals the previous non-empty key. The
                            ' header steps are skipped and only a new item is added to the open
                            ' order.
                            GoTo AddLines
                        End If

                    End If

                    'New REcord
                    oPOPPost = Nothing
                    oPOPItem = Nothing

                    oPOPPost = oWS.createobject("POPPOST")

                    blnOrderAccountFound = False

                    ''''
                    'INVOICE REF
                    ''''
                    If Not String.IsNullOrEmpty(frm2.TxtIFReference.Text) Then


                        ' The reference is written to INVOICE_NUMBER untrimmed. More than 7
                        ' characters is reported and leaves the field unset.
                        If Not String.IsNullOrEmpty(strAryLine(frm2.TxtIFReference.Text)) Then
                            If strAryLine(frm2.TxtIFReference.Text).Length > 7 Then
                                SubWriteImportError("Ref cannot be more than 7 characters   ", ln, frm2.TxtIFReference.Text)
                                SubWriteError("Ref cannot be more than 7 characters   ", ln, frm2.TxtIFReference.Text)

                            Else

                                oPOPPost.Header("INVOICE_NUMBER").Value = strAryLine(frm2.TxtIFReference.Text)


                            End If
                        End If
                    End If
                    '''''
                    'ORDER NUMBER (PO) REF
                    '''''
                    If Not String.IsNullOrEmpty(frm2.TxtIFPONo.Text) Then


                        If Not String.IsNullOrEmpty(strAryLine(frm2.TxtIFPONo.Text)) Then
                            ' Only a numeric value sets ORDER_NUMBER; anything else is ignored
                            ' without a message. CInt rounds halves to even, so "12.5" gives 12,
                            ' and a value beyond the Integer range throws and ends the import.
                            If IsNumeric(strAryLine(frm2.TxtIFPONo.Text)) Then
                                oPOPPost.header("ORDER_NUMBER").value = CInt(strAryLine(frm2.TxtIFPONo.Text))
                            End If
                        End If
                    End If

                    ' The tax code index starts from 0 for each new order. It is replaced by the
                    ' supplier's default tax code when the supplier is found.
                    dblVatRate = 0

                    ''''
                    'SUPPLIER ACCOUNT REF
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFAccountReference.Text) Then
                        SubWriteImportError("Must specify location of  Supplier account ref in file   ", ln, "")
                        SubWriteError("Must specify location of  Supplier account ref in file   ", ln, "")

                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFAccountReference.Text)) Then
                            SubWriteImportError("Supplier Account Ref not supplied  ", ln, frm2.TxtIFAccountReference.Text)
                            SubWriteError("Supplier Account Ref not supplied  ", ln, frm2.TxtIFAccountReference.Text)

                        Else
                            ' The limit of 8 applies to the trimmed value, and the trimmed value
                            ' is also what is looked up and stored.
                            If Trim(strAryLine(frm2.TxtIFAccountReference.Text)).Length > 8 Then
                                SubWriteImportError("Supplier Account Ref cannot be larger than 8 characters   ", ln, frm2.TxtIFAccountReference.Text)
                                SubWriteError("Supplier Account Ref cannot be larger than 8 characters   ", ln, frm2.TxtIFAccountReference.Text)
                            Else
                                ' oPurchaseRecord keeps the found supplier for the rest of this
                                ' order. Its override flags, default tax code, default nominal,
                                ' department and account reference are read again on every item
                                ' line.
                                oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strAryLine(frm2.TxtIFAccountReference.Text))
                                If oPurchaseRecord.Find(False) = True Then
                                    blnSupplierFound = True
                                    intCostCodeNo = oPurchaseRecord.fields.item("CURRENCY").value

                                    '''''
                                    'get exchange rate and check if row exists
                                    '''''
                                    oCurrencyCodeData.Read(Convert.ToByte(oPurchaseRecord.Fields.Item("CURRENCY").Value) + 1)
                                    ' RECORD ALREADY EXISTS. Load fields
                                    If oCurrencyCodeData.fields.item("EXCHANGE_RATE").value = 0 Then
                                        ' A zero exchange rate is reported only through
                                        ' SubWriteError and leaves the three currency header
                                        ' fields unset. The rest of the supplier header is still
                                        ' filled.
                                        SubWriteError("Exchange rate must be set", ln, frm2.TxtIFAccountReference.Text)
                                    Else

                                        ' Currency and Currency_Used both take the supplier's
                                        ' currency, and FOREIGN_RATE takes the rate from its
                                        ' currency record.
                                        oPOPPost.Header("Currency").value = oPurchaseRecord.fields.item("Currency").value
                                        oPOPPost.Header("Currency_Used").value = oPurchaseRecord.fields.item("Currency").value
                                        oPOPPost.Header("FOREIGN_RATE").Value = CDbl(oCurrencyCodeData.Fields.Item("EXCHANGE_RATE").Value)

                                    End If


                                    ' The supplier's default tax code becomes the starting index
                                    ' into dblVatArray for this order's lines.
                                    dblVatRate = oPurchaseRecord.FIELDS.ITEM("DEF_TAX_CODE").VALUE
                                    oPOPPost.Header("ACCOUNT_REF").Value = Trim(strAryLine(frm2.TxtIFAccountReference.Text))
                                    oPOPPost.header("NAME").value = oPurchaseRecord.fields.item("NAME").value
                                    oPOPPost.header("ADDRESS_1").value = oPurchaseRecord.fields.item("ADDRESS_1").value
                                    oPOPPost.header("ADDRESS_2").value = oPurchaseRecord.fields.item("ADDRESS_2").value
                                    oPOPPost.header("ADDRESS_3").value = oPurchaseRecord.fields.item("ADDRESS_3").value
                                    oPOPPost.header("ADDRESS_4").value = oPurchaseRecord.fields.item("ADDRESS_4").value
                                    oPOPPost.header("ADDRESS_5").value = oPurchaseRecord.fields.item("ADDRESS_5").value


                                Else
                                    ' A missing supplier is reported, and the order is still built
                                    ' from the remaining columns; whether it posts then rests on
                                    ' Update.
                                    SubWriteImportError("Supplier Account Ref does not exist in Sage 50   ", ln, frm2.TxtIFAccountReference.Text)
                                    SubWriteError("Supplier Account Ref does not exist in Sage 50   ", ln, frm2.TxtIFAccountReference.Text)
                                    blnSupplierFound = False
                                End If


                            End If
                        End If
                    End If
                    ' Gives the UI a turn after the supplier lookup, which reads from the data
                    ' objects.
                    Application.DoEvents()

                    ''''
                    'SUPPLIER CONTACT
                    ''''
                    If String.IsNullOrEmpty(frm2.txtIFSupplierContact.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.txtIFSupplierContact.Text)) Then

                        Else
                            ' Contact names over 30 characters are reported and not stored. The
                            ' check is on the untrimmed value.
                            If strAryLine(frm2.txtIFSupplierContact.Text).Length > 30 Then
                                SubWriteImportError("supplier contact cannot be more than 30 characters   ", ln, frm2.txtIFSupplierContact.Text)
                                SubWriteError("supplier contact cannot be more than 30 characters   ", ln, frm2.txtIFSupplierContact.Text)

                            Else

                                oPOPPost.Header("CONTACT_NAME").Value = strAryLine(frm2.txtIFSupplierContact.Text)


                            End If
                        End If
                    End If
                    ''''
                    'SUPPLIER ORDER NUMBER
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFSupplierOrderNo.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFSupplierOrderNo.Text)) Then

                        Else
                            ' Supplier order numbers may have up to 60 characters, counted
                            ' untrimmed.
                            If strAryLine(frm2.TxtIFSupplierOrderNo.Text).Length > 60 Then
                                SubWriteImportError("Supplier order number cannot be more than 60 characters   ", ln, frm2.TxtIFSupplierOrderNo.Text)
                                SubWriteError("Supplier order number cannot be more than 60 characters   ", ln, frm2.TxtIFSupplierOrderNo.Text)

                            Else

                                oPOPPost.Header("SUPP_ORDER_NUMBER").Value = strAryLine(frm2.TxtIFSupplierOrderNo.Text)


                            End If
                        End If
                    End If
                    '''''
                    'Supplier telephone
                    '''''

                    If String.IsNullOrEmpty(frm2.TxtIFSupplierTelephoneNo.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFSupplierTelephoneNo.Text)) Then

                        Else
                            ' Telephone numbers follow the same pattern: up to 30 characters,
                            ' stored as given.
                            If strAryLine(frm2.TxtIFSupplierTelephoneNo.Text).Length > 30 Then
                                SubWriteImportError("supplier telephone cannot be more than 30 characters   ", ln, frm2.TxtIFSupplierTelephoneNo.Text)
                                SubWriteError("Supplier telephone cannot be more than 30 characters   ", ln, frm2.TxtIFSupplierTelephoneNo.Text)

                            Else

                                oPOPPost.Header("SUPP_TEL_NUMBER").Value = strAryLine(frm2.TxtIFSupplierTelephoneNo.Text)


                            End If
                        End If
                    End If
                    '''''
                    'CARRIAGE DEPARTMENT
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFCarriageDepartment.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFCarriageDepartment.Text)) Then

                        Else

                            ' The carriage department must be numeric, and values above 999 are
                            ' reported. CInt rounds any fraction before the value is stored.
                            If Not IsNumeric(strAryLine(frm2.TxtIFCarriageDepartment.Text)) Then
                                SubWriteImportError("Carriage Department must be numeric   ", ln, frm2.TxtIFCarriageDepartment.Text)
                                SubWriteError("Carriage Department must be numeric   ", ln, frm2.TxtIFCarriageDepartment.Text)

                            Else

                                If CInt(strAryLine(frm2.TxtIFCarriageDepartment.Text)) > 999 Then
                                    SubWriteImportError("Carriage Department must in range 0 to 999   ", ln, frm2.TxtIFCarriageDepartment.Text)
                                    SubWriteError("Carriage Department must in range 0 to 999   ", ln, frm2.TxtIFCarriageDepartment.Text)
                                Else

                                    oPOPPost.Header("CARR_DEPT_NUMBER").Value = CInt(strAryLine(frm2.TxtIFCarriageDepartment.Text))

                                End If
                            End If

                        End If
                    End If
                    '''''
                    '''''
                    'CARRIAGE NET
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFCarriageNet.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFCarriageNet.Text)) Then

                        Else

                            ' Carriage net is stored only when IsNumeric accepts it; otherwise the
                            ' error is written and CARR_NET is left unset by this import.
                            If Not IsNumeric(strAryLine(frm2.TxtIFCarriageNet.Text)) Then
                                SubWriteImportError("Carriage Net must be numeric   ", ln, frm2.TxtIFCarriageNet.Text)
                                SubWriteError("Carriage Net must be numeric   ", ln, frm2.TxtIFCarriageNet.Text)
                            Else

                                oPOPPost.Header("CARR_NET").Value = CDec(strAryLine(frm2.TxtIFCarriageNet.Text))

                            End If


                        End If
                    End If

                    '''''
                    'CARRIAGE VAT Value
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFCarriageVATValue.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFCarriageVATValue.Text)) Then

                        Else

                            ' Carriage tax follows the same numeric rule as carriage net and goes
                            ' to CARR_TAX.
                            If Not IsNumeric(strAryLine(frm2.TxtIFCarriageVATValue.Text)) Then
                                SubWriteImportError("Carriage VAT value must be numeric   ", ln, frm2.TxtIFCarriageVATValue.Text)
                                SubWriteError("Carriage VAT value must be numeric   ", ln, frm2.TxtIFCarriageVATValue.Text)
                            Else

                                oPOPPost.Header("CARR_TAX").Value = CDec(strAryLine(frm2.TxtIFCarriageVATValue.Text))

                            End If


                        End If
                    End If

                    '''''
                    'CARRIAGE NOMINAL CODE
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFCarriageNominalCode.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFCarriageNominalCode.Text)) Then

                        Else

                            If Trim(strAryLine(frm2.TxtIFCarriageNominalCode.Text)).Length > 8 Then
                                SubWriteImportError("Carriage nominal code cannot be larger than 8 characters   ", ln, frm2.TxtIFCarriageNominalCode.Text)
                                SubWriteError("Carriage nominal code cannot be larger than 8 characters   ", ln, frm2.TxtIFCarriageNominalCode.Text)
                            Else
                                ' The carriage nominal is looked up by its trimmed code and must
                                ' exist.
                                oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strAryLine(frm2.TxtIFCarriageNominalCode.Text))
                                If oNominalRecord.Find(False) = True Then

                                    ' And binds tighter than Or, so the test passes when
                                    ' ACCOUNT_TYPE is 1, or when it is 4 and controltype is 10.
                                    ' Any other combination is reported.
                                    If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10 Then

                                        ' The code is stored as a number through CInt, so a code
                                        ' that exists but is not numeric throws here and ends the
                                        ' import.
                                        oPOPPost.Header("CARR_NOM_CODE").Value = CInt(Trim(strAryLine(frm2.TxtIFCarriageNominalCode.Text)))

                                    Else

                                        SubWriteImportError("Carriage Nominal Code cannot be a control account or bank account   ", ln, frm2.TxtIFCarriageNominalCode.Text)
                                        SubWriteError("Carriage Nominal Code cannot be a control account or bank account   ", ln, frm2.TxtIFCarriageNominalCode.Text)

                                    End If


                                Else
                                    SubWriteImportError("Carriage Nominal Code does not exist in Sage 50   ", ln, frm2.TxtIFCarriageNominalCode.Text)
                                    SubWriteError("Carriage Nominal Code does not exist in Sage 50   ", ln, frm2.TxtIFCarriageNominalCode.Text)


                                End If
                            End If
                        End If
                    End If

                    '''''
                    'ANALYSIS 1
                    '''''
                    If Not IsDBNull(frm2.txtIFAnalysis1) Then
                        If Not frm2.txtIFAnalysis1.Text = Nothing Then


                            If Not Len(frm2.txtIFAnalysis1.Text) = Nothing Then
                                If Not Len(strAryLine(frm2.txtIFAnalysis1.Text)) = Nothing Then

                                    ' Analysis fields 1 to 3 share the same rule: up to 30
                                    ' characters, stored untrimmed.
                                    If Len(strAryLine(frm2.txtIFAnalysis1.Text)) > 30 Then
                                        SubWriteImportError("Analysis 1 cannot be more than 30 characters   ", ln, frm2.txtIFAnalysis1.Text)
                                        SubWriteError("Analysis 1 cannot be more than 30 characters   ", ln, frm2.txtIFAnalysis1.Text)

                                    Else

                                        oPOPPost.Header("ANALYSIS_1").Value = strAryLine(frm2.txtIFAnalysis1.Text)


                                    End If
                                End If
                            End If
                        End If
                    End If
                    '''''
                    'ANALYSIS 2
                    '''''
                    If Not IsDBNull(frm2.TxtIFAnalysis2) Then
                        If Not frm2.TxtIFAnalysis2.Text = Nothing Then


                            If Not Len(frm2.TxtIFAnalysis2.Text) = Nothing Then
                                If Not Len(strAryLine(frm2.TxtIFAnalysis2.Text)) = Nothing Then

                                    If Len(strAryLine(frm2.TxtIFAnalysis2.Text)) > 30 Then
                                        SubWriteImportError("Analysis 2 cannot be more than 30 characters   ", ln, frm2.TxtIFAnalysis2.Text)
                                        SubWriteError("Analysis 2 cannot be more than 30 characters   ", ln, frm2.TxtIFAnalysis2.Text)
                                    Else

                                        oPOPPost.Header("ANALYSIS_2").Value = strAryLine(frm2.TxtIFAnalysis2.Text)


                                    End If
                                End If
                            End If
                        End If
                    End If
                    '''''
                    'ANALYSIS 3
                    '''''
                    If Not IsDBNull(frm2.txtIFAnalysis3) Then
                        If Not frm2.txtIFAnalysis3.Text = Nothing Then


                            If Not Len(frm2.txtIFAnalysis3.Text) = Nothing Then
                                If Not Len(strAryLine(frm2.txtIFAnalysis3.Text)) = Nothing Then

                                    If Len(strAryLine(frm2.txtIFAnalysis3.Text)) > 30 Then
                                        SubWriteImportError("Analysis 3 cannot be more than 30 characters   ", ln, frm2.txtIFAnalysis3.Text)
                                        SubWriteError("Analysis 3 cannot be more than 30 characters   ", ln, frm2.txtIFAnalysis3.Text)
                                    Else

                                        oPOPPost.Header("ANALYSIS_3").Value = strAryLine(frm2.txtIFAnalysis3.Text)


                                    End If
                                End If
                            End If
                        End If
                    End If

                    '''''
                    'carriage vat
                    '''''
                    dblLineNet = 0
                    dblVatAmount = 0
                    If String.IsNullOrEmpty(frm2.TxtIFCarriageVATCode.Text) Then


                    Else

                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFCarriageVATCode.Text)) Then

                        Else

                            ' A carriage tax code longer than 3 characters, such as "T100", is
                            ' skipped with no message. The value is tested as given, without
                            ' trimming.
                            If strAryLine(frm2.TxtIFCarriageVATCode.Text).Length > 3 Then

                            Else
                                ' The first character must be T in either case, and the characters
                                ' after it must be numeric. "t20" stores 20, while "T" alone is
                                ' reported because the empty remainder is not numeric.
                                If Mid(strAryLine(frm2.TxtIFCarriageVATCode.Text), 1, 1).ToUpper <> "T" Then

                                    SubWriteImportError("Tax code must be valid Sage tax code T0-T99   ", ln, frm2.TxtIFCarriageVATCode.Text)
                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", ln, frm2.TxtIFCarriageVATCode.Text)

                                Else
                                    If Not IsNumeric(Mid(strAryLine(frm2.TxtIFCarriageVATCode.Text), 2, 3)) Then
                                        SubWriteImportError("Tax Code must be a valid Sage tax code T0-T99   ", ln, frm2.TxtIFCarriageVATCode.Text)
                                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", ln, frm2.TxtIFCarriageVATCode.Text)
                                    Else

                                        oPOPPost.Header("CARR_TAX_CODE").Value = CInt(Mid(strAryLine(frm2.TxtIFCarriageVATCode.Text), 2, 3))

                                    End If

                                End If

                            End If

                        End If
                    End If
                    '''''
                    'cunsignment reference
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFConsignmentNo.Text) Then

                    Else

                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFConsignmentNo.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFConsignmentNo.Text).Length > 30 Then
                                SubWriteImportError("Consignment Number cannot be more than 30 characters", ln, frm2.TxtIFConsignmentNo.Text)
                                SubWriteError("Consignment Number cannot be more than 30 characters", ln, frm2.TxtIFConsignmentNo.Text)
                            Else

                                ''''
                                'consignment ref
                                ''''
                                oPOPPost.Header("CONSIGNMENT_REF").Value = strAryLine(frm2.TxtIFConsignmentNo.Text)
                            End If

                        End If
                    End If
                    '''''
                    'courier reference
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFCourier.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFCourier.Text)) Then

                        Else

                            ' The courier table is scanned from record 1 to Count, and names are
                            ' compared case-insensitively after trimming. The first match stops
                            ' the scan.
                            oCourierWWWData.Open(0)
                            blnFieldFound = False
                            For ii As Integer = 1 To oCourierWWWData.Count
                                oCourierWWWData.Read(ii)
                                If UCase(Trim(oCourierWWWData.Fields.Item("NAME").Value)) = UCase(Trim(strAryLine(frm2.TxtIFCourier.Text))) Then
                                    blnFieldFound = True
                                    Exit For
                                End If
                            Next

                            If blnFieldFound = False Then
                                SubWriteImportError("Courier not found in Sage", ln, frm2.TxtIFCourier.Text)
                                SubWriteError("Courier not found in Sage", ln, frm2.TxtIFCourier.Text)
                            Else

                                ' COURIER takes the number of the matching record, not its name.
                                oPOPPost.Header("COURIER").Value = oCourierWWWData.recordnumber

                            End If


                            ' The table is closed whether or not a courier was found.
                            oCourierWWWData.Close()

                        End If

                    End If

                    ' Today's date is the default, and a valid date column overwrites it.
                    oPOPPost.Header("ORDER_DATE").Value = Date.Today

                    ''''
                    'ORDER DATE
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFDate.Text) Then

                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDate.Text)) Then

                        Else


                            ' A value that is not a date on its own is retried as eight characters
                            ' in ddmmyyyy order, with slashes inserted after the second and
                            ' fourth. How that text is read as day and month follows the current
                            ' culture.
                            If Not IsDate(strAryLine(frm2.TxtIFDate.Text)) Then
                                If IsDate(Mid(strAryLine(frm2.TxtIFDate.Text), 1, 2) & "/" & Mid(strAryLine(frm2.TxtIFDate.Text), 3, 2) & "/" & Mid(strAryLine(frm2.TxtIFDate.Text), 5, 4)) Then

                                    oPOPPost.Header("ORDER_DATE").Value = CDate(Mid(Trim(strAryLine(frm2.TxtIFDate.Text)), 1, 2) & "/" & Mid(Trim(strAryLine(frm2.TxtIFDate.Text)), 3, 2) & "/" & Mid(Trim(strAryLine(frm2.TxtIFDate.Text)), 5, 4))
                                Else
                                    SubWriteImportError("Order Date must be a valid date", ln, frm2.TxtIFDate.Text)
                                    SubWriteError("Order Date must be a valid date", ln, frm2.TxtIFDate.Text)
                                End If


                            Else
                                oPOPPost.Header("ORDER_DATE").Value = CDate(strAryLine(frm2.TxtIFDate.Text))

                            End If

                        End If
                    End If

                    ''''
                    'DELIVERY ADDRESS 1
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFDeliveryAddress1.Text) Then


                    Else
                        ' The six delivery address columns are shifted by one: column 1 fills
                        ' DELIVERY_NAME, and columns 2 to 6 fill DEL_ADDRESS_1 to DEL_ADDRESS_5.
                        ' Each may have up to 60 characters.
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDeliveryAddress1.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFDeliveryAddress1.Text).Length > 60 Then
                                SubWriteImportError("Delivery Address1 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress1.Text)
                                SubWriteError("Delivery Address1 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress1.Text)
                            Else

                                oPOPPost.Header("DELIVERY_NAME").Value = strAryLine(frm2.TxtIFDeliveryAddress1.Text)


                            End If
                        End If
                    End If
                    ''''
                    'DELIVERY ADDRESS 2
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFDeliveryAddress2.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDeliveryAddress2.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFDeliveryAddress2.Text).Length > 60 Then
                                SubWriteImportError("Delivery Address2 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress2.Text)
                                SubWriteError("Delivery Address2 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress2.Text)
                            Else

                                oPOPPost.Header("DEL_ADDRESS_1").Value = strAryLine(frm2.TxtIFDeliveryAddress2.Text)


                            End If
                        End If
                    End If

                    ''''
                    'DELIVERY ADDRESS 3
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFDeliveryAddress3.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDeliveryAddress3.Text)) Then

                        Else
                            ' This one uses Len rather than .Length, which gives the same count
                            ' for a non-empty string.
                            If Len(strAryLine(frm2.TxtIFDeliveryAddress3.Text)) > 60 Then
                                SubWriteImportError("Delivery Address3 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress3.Text)
                                SubWriteError("Delivery Address3 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress3.Text)
                            Else

                                oPOPPost.Header("DEL_ADDRESS_2").Value = strAryLine(frm2.TxtIFDeliveryAddress3.Text)


                            End If
                        End If
                    End If

                    '''''
                    'delivery address 4
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFDeliveryAddress4.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDeliveryAddress4.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFDeliveryAddress4.Text).Length > 60 Then
                                SubWriteImportError("Delivery Address4 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress4.Text)
                                SubWriteError("Delivery Address4 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress4.Text)
                            Else

                                oPOPPost.Header("DEL_ADDRESS_3").Value = strAryLine(frm2.TxtIFDeliveryAddress4.Text)


                            End If
                        End If
                    End If

                    '''''
                    'ddelivery address 5
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFDeliveryAddress5.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDeliveryAddress5.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFDeliveryAddress5.Text).Length > 60 Then
                                SubWriteImportError("Delivery Address5 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress5.Text)
                                SubWriteError("Delivery Address5 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress5.Text)
                            Else

                                oPOPPost.Header("DEL_ADDRESS_4").Value = strAryLine(frm2.TxtIFDeliveryAddress5.Text)


                            End If
                        End If
                    End If

                    '''''
                    'delivery address 6
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFDeliveryAddress6.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDeliveryAddress6.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFDeliveryAddress6.Text).Length > 60 Then
                                SubWriteImportError("Delivery Address6 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress6.Text)
                                SubWriteError("Delivery Address6 cannot be more than 60 characters   ", ln, frm2.TxtIFDeliveryAddress6.Text)
                            Else

                                oPOPPost.Header("DEL_ADDRESS_5").Value = strAryLine(frm2.TxtIFDeliveryAddress6.Text)


                            End If
                        End If
                    End If

                    '''''
                    'invoice address 1
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFInvoiceAddress1.Text) Then


                    Else
                        ' Invoice address columns follow the same shift: column 1 goes to NAME and
                        ' columns 2 to 6 to ADDRESS_1 to ADDRESS_5. They overwrite the name and
                        ' address copied from the supplier record.
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFInvoiceAddress1.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFInvoiceAddress1.Text).Length > 60 Then
                                SubWriteImportError("Invoice Address1 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress1.Text)
                                SubWriteError("Invoice Address1 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress1.Text)
                            Else

                                oPOPPost.Header("NAME").Value = strAryLine(frm2.TxtIFInvoiceAddress1.Text)


                            End If
                        End If
                    End If

                    '''''
                    'invoice address 2
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFInvoiceAddress2.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFInvoiceAddress2.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFInvoiceAddress2.Text).Length > 60 Then
                                SubWriteImportError("Invoice Address2 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress2.Text)
                                SubWriteError("Invoice Address2 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress2.Text)
                            Else

                                oPOPPost.Header("ADDRESS_1").Value = strAryLine(frm2.TxtIFInvoiceAddress2.Text)


                            End If
                        End If
                    End If

                    '''''
                    'invoice address 3
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFInvoiceAddress3.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFInvoiceAddress3.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFInvoiceAddress3.Text).Length > 60 Then
                                SubWriteImportError("Invoice Address3 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress3.Text)
                                SubWriteError("Invoice Address3 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress3.Text)
                            Else

                                oPOPPost.Header("ADDRESS_2").Value = strAryLine(frm2.TxtIFInvoiceAddress3.Text)


                            End If
                        End If
                    End If

                    '''''
                    'invoice address 4
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFInvoiceAddress4.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFInvoiceAddress4.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFInvoiceAddress4.Text).Length > 60 Then
                                SubWriteImportError("Invoice Address4 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress4.Text)
                                SubWriteError("Invoice Address4 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress4.Text)
                            Else

                                oPOPPost.Header("ADDRESS_3").Value = strAryLine(frm2.TxtIFInvoiceAddress4.Text)


                            End If
                        End If
                    End If

                    '''''
                    'invoice address 5
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFInvoiceAddress5.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFInvoiceAddress5.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFInvoiceAddress5.Text).Length > 60 Then
                                SubWriteImportError("Invoice Address5 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress5.Text)
                                SubWriteError("Invoice Address5 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress5.Text)
                            Else
                                oPOPPost.Header("ADDRESS_4").Value = strAryLine(frm2.TxtIFInvoiceAddress5.Text)
                            End If
                        End If
                    End If

                    '''''
                    'invoice address 6
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFInvoiceAddress6.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFInvoiceAddress6.Text)) Then

                        Else
                            If strAryLine(frm2.TxtIFInvoiceAddress6.Text).Length > 60 Then
                                SubWriteImportError("Invoice Address6 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress6.Text)
                                SubWriteError("Invoice Address6 cannot be more than 60 characters   ", ln, frm2.TxtIFInvoiceAddress6.Text)
                            Else

                                oPOPPost.Header("ADDRESS_5").Value = strAryLine(frm2.TxtIFInvoiceAddress6.Text)


                            End If
                        End If
                    End If

                    '''''
                    'ORDER DUE DATE
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFDueDate.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDueDate.Text)) Then

                        Else

                            ' The due date uses the same direct test and the same ddmmyyyy retry
                            ' as the order date.
                            If Not IsDate(strAryLine(frm2.TxtIFDueDate.Text)) Then

                                If IsDate(Mid(strAryLine(frm2.TxtIFDueDate.Text), 1, 2) & "/" & Mid(strAryLine(frm2.TxtIFDueDate.Text), 3, 2) & "/" & Mid(strAryLine(frm2.TxtIFDueDate.Text), 5, 4)) Then

                                    oPOPPost.Header("DUE_DATE").Value = CDate(Mid(Trim(strAryLine(frm2.TxtIFDueDate.Text)), 1, 2) & "/" & Mid(Trim(strAryLine(frm2.TxtIFDueDate.Text)), 3, 2) & "/" & Mid(Trim(strAryLine(frm2.TxtIFDueDate.Text)), 5, 4))
                                Else
                                    SubWriteImportError("Order due date must be a valid date", ln, frm2.TxtIFDueDate.Text)
                                    SubWriteError("Order due date must be a valid date", ln, frm2.TxtIFDueDate.Text)
                                End If


                            Else
                                ' A value that IsDate accepts is assigned as text, leaving its
                                ' conversion to the header field.
                                oPOPPost.Header("DUE_DATE").Value = strAryLine(frm2.TxtIFDueDate.Text)

                            End If

                        End If
                    End If

                    '''''
                    'DUNS NUMBER
                    '''''

                    If String.IsNullOrEmpty(frm2.TxtIFDUNSNumber.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFDUNSNumber.Text)) Then

                        Else

                            If strAryLine(frm2.TxtIFDUNSNumber.Text).Length > 9 Then
                                SubWriteImportError("DUNS Ref cannot be more than 9 characters   ", ln, frm2.TxtIFDUNSNumber.Text)
                                SubWriteError("DUNS Ref cannot be more than 9 characters   ", ln, frm2.TxtIFDUNSNumber.Text)

                            Else


                            End If
                        End If
                    End If
                    ''''
                    'NOTES 1
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFNotes1.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFNotes1.Text)) Then

                        Else

                            ' Notes 1 to 3 each take up to 60 characters, stored untrimmed in
                            ' NOTES_1 to NOTES_3.
                            If strAryLine(frm2.TxtIFNotes1.Text).Length > 60 Then
                                SubWriteImportError("Notes1 cannot be more than 60 characters   ", ln, frm2.TxtIFNotes1.Text)
                                SubWriteError("Notes1 cannot be more than 60 characters   ", ln, frm2.TxtIFNotes1.Text)

                            Else

                                oPOPPost.Header("NOTES_1").Value = strAryLine(frm2.TxtIFNotes1.Text)


                            End If
                        End If
                    End If
                    ''''
                    'NOTES 2
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFNotes2.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFNotes2.Text)) Then

                        Else

                            If strAryLine(frm2.TxtIFNotes2.Text).Length > 60 Then
                                SubWriteImportError("Notes2 cannot be more than 60 characters   ", ln, frm2.TxtIFNotes2.Text)
                                SubWriteError("Notes2 cannot be more than 60 characters   ", ln, frm2.TxtIFNotes2.Text)

                            Else

                                oPOPPost.Header("NOTES_2").Value = strAryLine(frm2.TxtIFNotes2.Text)


                            End If
                        End If
                    End If
                    ''''
                    'NOTES 3
                    ''''
                    If String.IsNullOrEmpty(frm2.TxtIFNotes3.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFNotes3.Text)) Then

                        Else

                            If strAryLine(frm2.TxtIFNotes3.Text).Length > 60 Then
                                SubWriteImportError("Notes3 cannot be more than 60 characters   ", ln, frm2.TxtIFNotes3.Text)
                                SubWriteError("Notes3 cannot be more than 60 characters   ", ln, frm2.TxtIFNotes3.Text)

                            Else

                                oPOPPost.Header("NOTES_3").Value = strAryLine(frm2.TxtIFNotes3.Text)


                            End If
                        End If
                    End If

                    '''''
                    'SETTLEMENT DAYS
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFSettlementDays.Text) Then


                    Else
                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFSettlementDays.Text)) Then

                        Else

                            If Not IsNumeric(strAryLine(frm2.TxtIFSettlementDays.Text)) Then
                                SubWriteImportError("Settlement days must be numeric   ", ln, frm2.TxtIFSettlementDays.Text)
                                SubWriteError("Settlement days must be numeric   ", ln, frm2.TxtIFSettlementDays.Text)
                            Else

                                ' Settlement days are stored as the text from the file once
                                ' IsNumeric accepts them.
                                oPOPPost.Header("SETTLEMENT_DUE_DAYS").Value = strAryLine(frm2.TxtIFSettlementDays.Text)


                            End If
                        End If
                    End If

                    If Not IsDBNull(frm2.TxtIFSettlementDiscPercentage) Then
                        If Not frm2.TxtIFSettlementDiscPercentage.Text = Nothing Then
                            If Not Len(frm2.TxtIFSettlementDiscPercentage.Text) = Nothing Then
                                If Not Len(strAryLine(frm2.TxtIFSettlementDiscPercentage.Text)) = Nothing Then
                                    If Not IsNumeric(strAryLine(frm2.TxtIFSettlementDiscPercentage.Text)) Then
                                        SubWriteImportError("Settlement discount % must be numeric   ", ln, frm2.TxtIFSettlementDiscPercentage.Text)
                                        SubWriteError("Settlement discount % must be numeric   ", ln, frm2.TxtIFSettlementDiscPercentage.Text)
                                    Else

                                        ' The discount rate is stored as the file's text once it
                                        ' passes IsNumeric, just like the settlement days.
                                        oPOPPost.Header("SETTLEMENT_DISC_RATE").Value = strAryLine(frm2.TxtIFSettlementDiscPercentage.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Records whether this order's header project was found, so that an unmapped
                    ' cost code column can be reported.
                    Dim blnProjFound As Boolean = False
                    '''''
                    'PROJECT REFERENCE
                    '''''
                    If Not IsDBNull(frm2.TxtIFProject.Text) Then
                        If Not Len(Trim(frm2.TxtIFProject.Text)) = Nothing Then


                            If Not Len(Trim(strAryLine(frm2.TxtIFProject.Text))) = Nothing Then
                                If Len(strAryLine(frm2.TxtIFProject.Text)) > 12 Then
                                    SubWriteImportError("Project reference cannot be more than 12 characters ", ln, frm2.TxtIFProject.Text)
                                    SubWriteError("Project reference cannot be more than 12 characters ", ln, frm2.TxtIFProject.Text)

                                Else


                                    ' oProject.Load takes the untrimmed reference. A found project
                                    ' whose postings status is False is reported, but its
                                    ' PROJECT_ID is still set on the header.
                                    If oProject.Load(strAryLine(frm2.TxtIFProject.Text)) = False Then
                                        SubWriteImportError("Project reference does not exist in Sage 50 ", ln, frm2.TxtIFProject.Text)
                                        SubWriteError("Project reference does not exist in Sage 50 ", ln, frm2.TxtIFProject.Text)

                                    Else
                                        blnProjFound = True
                                        If oProject.status.postings = False Then
                                            SubWriteImportError("Line Project not set to allow postings ", ln, frm2.TxtIFProject.Text)
                                            SubWriteError("Line Project not set to allow postings ", ln, frm2.TxtIFProject.Text)
                                        End If
                                        oPOPPost.Header("PROJECT_ID").value = oProject.projectid

                                    End If

                                End If
                            End If
                        End If
                    End If
                    '''''
                    'cost code
                    '''''
                    If IsDBNull(frm2.TxtIFCostCode.Text) Then


                        ' A found project with no cost code column mapped is reported. A mapped
                        ' cost code column with an empty value is not reported.
                        If blnProjFound = True Then
                            SubWriteImportError("Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFCostCode.Text)
                            SubWriteError("Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFCostCode.Text)
                        End If


                    Else
                        If frm2.TxtIFCostCode.Text = Nothing Then


                            If blnProjFound = True Then
                                SubWriteImportError("Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFCostCode.Text)
                                SubWriteError("Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFCostCode.Text)
                            End If

                        Else

                            If Len(frm2.TxtIFCostCode.Text) = Nothing Then

                                If blnProjFound = True Then
                                    SubWriteImportError("Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFCostCode.Text)
                                    SubWriteError("Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFCostCode.Text)
                                End If

                            Else
                                If Len(Trim(strAryLine(frm2.TxtIFCostCode.Text))) = Nothing Then

                                Else

                                    If Len(strAryLine(frm2.TxtIFCostCode.Text)) > 8 Then
                                        SubWriteImportError("Project cost code reference cannot be more than 8 characters ", ln, frm2.TxtIFCostCode.Text)
                                        SubWriteError("Project cost code reference cannot be more than 8 characters ", ln, frm2.TxtIFCostCode.Text)

                                    Else


                                        ' The cost code is loaded by its own untrimmed reference,
                                        ' and COST_CODE_ID on the header takes its id.
                                        If oCostCode.Load(strAryLine(frm2.TxtIFCostCode.Text)) = False Then
                                            SubWriteImportError("Project cost code reference does not exist in Sage 50 ", ln, frm2.TxtIFCostCode.Text)
                                            SubWriteError("Project cost code reference does not exist in Sage 50 ", ln, frm2.TxtIFCostCode.Text)

                                        Else
                                            oPOPPost.header("COST_CODE_ID").value = oCostCode.costcodeid

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


' Both new orders and continuing lines arrive here, so everything below runs once per item. Header
' values come only from the first line of each group.
AddLines:
                    ' Items.Add adds an item to the current oPOPPost and returns it; every field
                    ' set below belongs to that item.
                    oPOPItem = oPOPPost.Items.Add


                    ' From here the order has an item, so a later key change or the end of the
                    ' file will update it.
                    blnLineFields = True


                    blnStockItem = False
                    blnMessageItem = False

                    'defalut stock code
                    oPOPItem.fields.item("STOCK_CODE").value = "S3"

                    ' Per-item flags are reset so the product section below can set them for this
                    ' line only.
                    blnCreditItem = False
                    blnFreeText = False
                    blnCharge = False
                    blnStockFound = False

                    '''''
                    'product code
                    '''''
                    If IsDBNull(frm2.TxtIFLineProductCode.Text) Then


                        ' An unmapped product column is reported on the item, and the item keeps
                        ' the default stock code S3.
                        If blnOrderAccountFound = False Then
                            SubWriteImportError("Must specify location of product code in file  ", ln, "")
                            SubWriteError("Must specify location of product code in file  ", ln, "")

                        End If

                    Else
                        If frm2.TxtIFLineProductCode.Text = Nothing Then


                            If blnOrderAccountFound = False Then
                                SubWriteImportError("Must specify location of product code in file   ", ln, "")
                                SubWriteError("Must specify location of product code in file   ", ln, "")

                            End If

                        Else
                            If Len(frm2.TxtIFLineProductCode.Text) = Nothing Then

                                If blnOrderAccountFound = False Then
                                    SubWriteImportError("Must specify location of product code in file   ", ln, "")
                                    SubWriteError("Must specify location of product code in file   ", ln, "")

                                End If
                            Else
                                ' An empty product code is reported too, and the item again keeps
                                ' S3.
                                If Len(Trim(strAryLine(frm2.TxtIFLineProductCode.Text))) = Nothing Then

                                    If blnOrderAccountFound = False Then
                                        SubWriteImportError("Line product code not supplied  ", ln, frm2.TxtIFLineProductCode.Text)
                                        SubWriteError("Line product code not supplied  ", ln, frm2.TxtIFLineProductCode.Text)

                                    End If
                                Else

                                    ' Product codes over 30 characters are reported, and the item
                                    ' keeps the default S3.
                                    If Len(strAryLine(frm2.TxtIFLineProductCode.Text)) > 30 Then
                                        SubWriteImportError("Product Code cannot be larger than 30 characters   ", ln, frm2.TxtIFLineProductCode.Text)
                                        SubWriteError("Product Code cannot be larger than 30 characters   ", ln, frm2.TxtIFLineProductCode.Text)

                                    Else

                                        ' The code is compared upper-cased and trimmed but stored
                                        ' trimmed as given, so "s1" matches S1 and is stored as
                                        ' "s1".
                                        Select Case UCase(Trim(strAryLine(frm2.TxtIFLineProductCode.Text)))
                                            'special case S1 and S2 and S3
                                            'all others set by user
                                            ''''
                                            'special product type S1
                                            ''''
                                        Case "S1"

                                            ' An S1 line later takes tax code 1 and an S2 line tax
                                            ' code 0. If special codes are disabled, the error is
                                            ' written but the flag is still set, and the flag
                                            ' drives that later tax choice.
                                            blnCreditItem = True

                                            If blnProductFound = False Then
                                                SubWriteImportError("Product Code cannot be S1 - settings not set for speical codes   ", ln, frm2.TxtIFLineProductCode.Text)
                                                SubWriteError("Product Code cannot be S1 - settings not set for speical codes   ", ln, frm2.TxtIFLineProductCode.Text)

                                            Else

                                                oPOPItem.fields.item("STOCK_CODE").value = Trim(strAryLine(frm2.TxtIFLineProductCode.Text))

                                                dblVatRate = 1

                                            End If

                                            ''''
                                            'special product type 2
                                            ''''
                                        Case "S2"

                                            blnFreeText = True

                                            If blnProductFound = False Then
                                                SubWriteImportError("Product Code cannot be S2 - settings not set for speical codes   ", ln, frm2.TxtIFLineProductCode.Text)
                                                SubWriteError("Product Code cannot be S2 - settings not set for speical codes   ", ln, frm2.TxtIFLineProductCode.Text)

                                            Else
                                                oPOPItem.fields.item("STOCK_CODE").value = Trim(strAryLine(frm2.TxtIFLineProductCode.Text))
                                                dblVatRate = 0

                                            End If
                                            ''''
                                            'special product type 3
                                            ''''
                                        Case "S3"

                                            blnCharge = True

                                            If blnProductFound = False Then
                                                SubWriteImportError("Product Code cannot be S3 - settings not set for speical codes   ", ln, frm2.TxtIFLineProductCode.Text)
                                                SubWriteError("Product Code cannot be S3 - settings not set for speical codes   ", ln, frm2.TxtIFLineProductCode.Text)

                                            Else

                                                oPOPItem.fields.item("STOCK_CODE").value = Trim(strAryLine(frm2.TxtIFLineProductCode.Text))
                                                dblVatRate = 1
                                            End If

                                            ' S3 counts as a stock item even when special codes
                                            ' are disabled, which makes a description and a unit
                                            ' price required for the line.
                                            blnStockItem = True

                                        Case "M"

                                            blnMessageItem = True
                                            oPOPItem.fields.item("STOCK_CODE").value = Trim(strAryLine(frm2.TxtIFLineProductCode.Text))
                                            ' A message line skips the stock lookup and jumps to
                                            ' the end of the Select.
                                            GoTo NominalCode
                                        Case Else

                                            ' Any other code must exist as a stock record and is
                                            ' looked up by its trimmed value.
                                            oStockRecord.Fields.Item("STOCK_CODE").Value = Trim(strAryLine(frm2.TxtIFLineProductCode.Text))
                                            If oStockRecord.Find(False) = True Then
                                                oPOPItem.fields.item("STOCK_CODE").value = Trim(strAryLine(frm2.TxtIFLineProductCode.Text))
                                                blnSupplierFound = True
                                                ' ITEM_TYPE 2 marks the line as a stock item, so
                                                ' description and unit price become required.
                                                If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then
                                                    blnStockItem = True
                                                End If
                                                ' The product's tax code replaces the current index
                                                ' only when the supplier's OVERRIDE_PRODUCT_TAX is
                                                ' 0.
                                                If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_TAX").value = 0 Then
                                                    dblVatRate = oStockRecord.FIELDS.ITEM("TAX_CODE").VALUE
                                                End If
                                                blnStockFound = True

                                            Else
                                                ' An unknown product leaves S3 on the item and
                                                ' blnStockFound False, so the defaults below come
                                                ' from the supplier.
                                                SubWriteImportError("Product Code does not exist in Sage 50   ", ln, frm2.TxtIFLineProductCode.Text)
                                                SubWriteError("Product Code does not exist in Sage 50   ", ln, frm2.TxtIFLineProductCode.Text)
                                                blnSupplierFound = False

                                            End If


NominalCode:

                                    End Select


                                End If
                            End If

                        End If

                    End If
                    End If

                    '''''
                    'line quantity
                    '''''
                    If IsDBNull(frm2.TxtIFLineQuantity.Text) Then

                        ' An unmapped quantity column is reported on every item. dblQty stays 0,
                        ' so the line's net is 0.
                        SubWriteImportError("Must specify location of Line quantity in file   ", ln, "")
                        SubWriteError("Must specify location of Line quantity in file   ", ln, "")

                    Else
                        If frm2.TxtIFLineQuantity.Text = Nothing Then

                            SubWriteImportError("Must specify location of line quantity in file   ", ln, "")
                            SubWriteError("Must specify location of line quantity in file   ", ln, "")

                        Else
                            If Len(frm2.TxtIFLineQuantity.Text) = Nothing Then

                                SubWriteImportError("Must specify location of line quantity in file   ", ln, "")
                                SubWriteError("Must specify location of line quantity in file   ", ln, "")

                            Else


                                If Len(Trim(strAryLine(frm2.TxtIFLineQuantity.Text))) = Nothing Then

                                    ' An empty quantity is accepted only on a message line.
                                    If blnMessageItem <> True Then
                                        SubWriteImportError("Line quantity not supplied  ", ln, frm2.TxtIFLineQuantity.Text)
                                        SubWriteError("Line quantity not supplied  ", ln, frm2.TxtIFLineQuantity.Text)

                                    End If

                                Else

                                    If Not IsNumeric(strAryLine(frm2.TxtIFLineQuantity.Text)) Then
                                        SubWriteImportError("Line quantity must be numeric  ", ln, frm2.TxtIFLineQuantity.Text)
                                        SubWriteError("Line quantity must be numeric  ", ln, frm2.TxtIFLineQuantity.Text)

                                    Else

                                        ' QTY_ORDER gets the value as Decimal, and dblQty is read
                                        ' back from the field, so the net sums use what the item
                                        ' stores.
                                        oPOPItem.fields.item("QTY_ORDER").Value = CDec(strAryLine(frm2.TxtIFLineQuantity.Text))
                                        dblQty = oPOPItem.fields.item("QTY_ORDER").Value

                                    End If

                                End If
                            End If
                        End If
                    End If


                    '''''
                    'line COMMENT 1
                    '''''
                    If IsDBNull(frm2.TxtIFLineComment1.Text) Then


                    Else
                        If frm2.TxtIFLineComment1.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineComment1.Text) = Nothing Then


                            Else
                                If Len(strAryLine(frm2.TxtIFLineComment1.Text)) = Nothing Then

                                Else

                                    ' Comments 1 and 2 take up to 60 characters each, stored
                                    ' untrimmed.
                                    If Len(strAryLine(frm2.TxtIFLineComment1.Text)) > 60 Then
                                        SubWriteImportError("Line comment 1 cannot be greater than 60 characters   ", ln, frm2.TxtIFLineComment1.Text)
                                        SubWriteError("Line comment 1 cannot be greater than 60 characters   ", ln, frm2.TxtIFLineComment1.Text)

                                    Else

                                        oPOPItem.fields.item("COMMENT_1").Value = strAryLine(frm2.TxtIFLineComment1.Text)

                                    End If

                                End If
                            End If
                        End If
                    End If

                    '''''
                    'line COMMENT 2
                    '''''
                    If IsDBNull(frm2.TxtIFLineComment2.Text) Then


                    Else
                        If frm2.TxtIFLineComment2.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineComment2.Text) = Nothing Then


                            Else
                                If Len(strAryLine(frm2.TxtIFLineComment2.Text)) = Nothing Then

                                Else

                                    If Len(strAryLine(frm2.TxtIFLineComment2.Text)) > 60 Then
                                        SubWriteImportError("Line comment2 cannot be greater than 60 characters   ", ln, frm2.TxtIFLineComment2.Text)
                                        SubWriteError("Line comment2 cannot be greater than 60 characters   ", ln, frm2.TxtIFLineComment2.Text)

                                    Else

                                        oPOPItem.fields.item("COMMENT_2").Value = strAryLine(frm2.TxtIFLineComment2.Text)

                                    End If

                                End If
                            End If
                        End If
                    End If


                    '''''
                    'line description
                    '''''
                    If IsDBNull(frm2.TxtIFLineDescription.Text) Then

                        ' A missing description column or value is reported only when one of the
                        ' three flags is set, which here means message lines and stock items.
                        If blnOrderAccountFound = True Or blnMessageItem = True Or blnStockItem = True Then
                            SubWriteImportError("Must specify location of line description in file  ", ln, "")
                            SubWriteError("Must specify location of line description in file  ", ln, "")

                        End If

                    Else
                        If frm2.TxtIFLineDescription.Text = Nothing Then

                            If blnOrderAccountFound = True Or blnMessageItem = True Or blnStockItem = True Then
                                SubWriteImportError("Must specify location of line description in file  ", ln, "")
                                SubWriteError("Must specify location of line description in file  ", ln, "")

                            End If
                        Else
                            If Len(frm2.TxtIFLineDescription.Text) = Nothing Then

                                If blnOrderAccountFound = True Or blnMessageItem = True Or blnStockItem = True Then
                                    SubWriteImportError("Must specify location of line description in file  ", ln, "")
                                    SubWriteError("Must specify location of line description in file  ", ln, "")

                                End If


                            Else

                                If Len(strAryLine(frm2.TxtIFLineDescription.Text)) = Nothing Then

                                    If blnOrderAccountFound = True Or blnMessageItem = True Or blnStockItem = True Then
                                        SubWriteImportError("Must specify location of line description in file  ", ln, "")
                                        SubWriteError("Must specify location of line description in file  ", ln, "")

                                    End If
                                Else
                                    ' Descriptions may have up to 60 characters; a longer one is
                                    ' reported and the item keeps no description from the file.
                                    If Len(strAryLine(frm2.TxtIFLineDescription.Text)) > 60 Then
                                        SubWriteImportError("Line Description cannot be larger than 60 characters   ", ln, frm2.TxtIFLineDescription.Text)
                                        SubWriteError("Line Description cannot be larger than 60 characters   ", ln, frm2.TxtIFLineDescription.Text)

                                    Else
                                        oPOPItem.fields.item("DESCRIPTION").Value = strAryLine(frm2.TxtIFLineDescription.Text)
                                    End If

                                End If
                            End If

                        End If
                    End If
                    '''''
                    'line unit price
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFLineUnitPrice.Text) Then


                        ' With no price column, a stock item is reported and gets no price, while
                        ' any other line takes a supplier price.
                        If blnOrderAccountFound = True Or blnStockItem = True Then
                            SubWriteImportError("Must specify location of line unit price in file  ", ln, "")
                            SubWriteError("Must specify location of line unit price in file  ", ln, "")

                        Else
                            ' With no price column, a non-stock line is priced from supplier
                            ' pricing for this supplier and oStockRecord's code. The price is
                            ' rounded to STOCK_UNitDP places with banker's rounding: 1.125 at 2
                            ' places gives 1.12. oStockRecord changes only in the product lookup
                            ' above, so S1, S2 and M lines, which find no product, get 0.
                            oPOPItem.fields.item("UNIT_PRICE").Value = If(blnStockFound, oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value)), 0)
                            dblUnitPrice = Math.Round(oPOPItem.fields.item("UNIT_PRICE").Value, intUnitDP)
                        End If

                    Else
                        ' A mapped price column with an empty value follows the same rules as an
                        ' unmapped column.
                        If Len(Trim(strAryLine(frm2.TxtIFLineUnitPrice.Text))) = Nothing Then

                            If blnOrderAccountFound = True Or blnStockItem = True Then
                                SubWriteImportError("Must specify location of line unit price in file  ", ln, "")
                                SubWriteError("Must specify location of line unit price in file  ", ln, "")

                            Else

                                oPOPItem.fields.item("UNIT_PRICE").Value = If(blnStockFound, oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value)), 0)
                                dblUnitPrice = Math.Round(oPOPItem.fields.item("UNIT_PRICE").Value, intUnitDP)
                            End If

                        Else
                            ' A non-numeric price is reported except on message lines. Either way
                            ' dblUnitPrice stays 0 and the line's net is 0.
                            If Not IsNumeric(Trim(strAryLine(frm2.TxtIFLineUnitPrice.Text))) Then
                                If blnMessageItem <> True Then
                                    SubWriteImportError("Line unit price must be numeric  ", ln, frm2.TxtIFLineUnitPrice.Text)
                                    SubWriteError("Line unit price must be numeric  ", ln, frm2.TxtIFLineUnitPrice.Text)

                                End If

                            Else

                                ' The file's price is stored as given, and dblUnitPrice is read
                                ' back from the field without rounding to intUnitDP.
                                oPOPItem.fields.item("UNIT_PRICE").Value = strAryLine(frm2.TxtIFLineUnitPrice.Text)
                                dblUnitPrice = oPOPItem.fields.item("UNIT_PRICE").Value

                            End If

                        End If

                    End If
                    ' Each item inherits the header's project, and a line project column below can
                    ' replace it.
                    oPOPItem.fields.item("Project_ID").value = oPOPPost.Header("PROJECT_ID").value


                    '''''
                    'Line Project
                    '''''
                    Dim blnLineProjFound As Boolean = False
                    If IsDBNull(frm2.TxtIFLineProject.Text) Then


                    Else

                        If frm2.TxtIFLineProject.Text = Nothing Then

                        Else

                            If Len(Trim(frm2.TxtIFLineProject.Text)) = Nothing Then

                            Else
                                If Len(Trim(strAryLine(frm2.TxtIFLineProject.Text))) = Nothing Then

                                Else

                                    If Len(strAryLine(frm2.TxtIFLineProject.Text)) > 12 Then
                                        SubWriteImportError("Line Project reference cannot be more than 12 characters ", ln, frm2.TxtIFLineProject.Text)
                                        SubWriteError("Line Project reference cannot be more than 12 characters ", ln, frm2.TxtIFLineProject.Text)

                                    Else


                                        ' The shared oProject is reused for the line project. The
                                        ' header PROJECT_ID was copied earlier, so loading another
                                        ' project does not change the header.
                                        If oProject.Load(strAryLine(frm2.TxtIFLineProject.Text)) = False Then
                                            SubWriteImportError("Line Project reference does not exist in Sage 50 ", ln, frm2.TxtIFLineProject.Text)
                                            SubWriteError("Line Project reference does not exist in Sage 50 ", ln, frm2.TxtIFLineProject.Text)

                                        Else
                                            blnLineProjFound = True
                                            If oProject.status.postings = False Then
                                                SubWriteImportError("Line Project not set to allow postings ", ln, frm2.TxtIFLineProject.Text)
                                                SubWriteError("Line Project not set to allow postings ", ln, frm2.TxtIFLineProject.Text)
                                            End If
                                            ' A line project with postings disabled is reported
                                            ' but is still set on the item.
                                            oPOPItem.fields.item("Project_ID").value = oProject.projectid

                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                    '''''
                    'Line Costcode
                    '''''

                    oPOPItem.fields.item("COST_CODE_ID").value = oPOPPost.Header("COST_CODE_ID").value

                    ' Items inherit the header cost code just above, and a line cost code column
                    ' replaces it. A found line project without a mapped cost code column is
                    ' reported.
                    If IsDBNull(frm2.TxtIFLineCostCode.Text) Then

                        If blnLineProjFound = True Then
                            SubWriteImportError("Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFLineCostCode.Text)

                            SubWriteError("Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFLineCostCode.Text)
                        End If

                    Else
                        If frm2.TxtIFLineCostCode.Text = Nothing Then


                            If blnLineProjFound = True Then
                                SubWriteImportError("Line Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFLineCostCode.Text)
                                SubWriteError("Line Project cost code cannot be blank if project supplied ", ln, frm2.TxtIFLineCostCode.Text)

                            End If


                        Else


                            If Len(frm2.TxtIFLineCostCode.Text) = Nothing Then

                                If blnLineProjFound = True Then
                                    SubWriteImportError("Line Project  cost code cannot be blank if project supplied ", ln, frm2.TxtIFLineCostCode.Text)
                                    SubWriteError("Line Project  cost code cannot be blank if project supplied ", ln, frm2.TxtIFLineCostCode.Text)
                                End If

                            Else

                                If Len(Trim(strAryLine(frm2.TxtIFLineCostCode.Text))) = Nothing Then


                                Else

                                    If Len(strAryLine(frm2.TxtIFLineCostCode.Text)) > 8 Then
                                        SubWriteImportError("Line Project cost code reference cannot be more than 8 characters ", ln, frm2.TxtIFLineCostCode.Text)
                                        SubWriteError("Line Project cost code reference cannot be more than 8 characters ", ln, frm2.TxtIFLineCostCode.Text)

                                    Else


                                        ' The line cost code is loaded by its untrimmed reference,
                                        ' like the header cost code.
                                        If oCostCode.Load(strAryLine(frm2.TxtIFLineCostCode.Text)) = False Then
                                            SubWriteImportError("Line Project cost code reference does not exist in Sage 50 ", ln, frm2.TxtIFLineCostCode.Text)
                                            SubWriteError("Line Project cost code reference does not exist in Sage 50 ", ln, frm2.TxtIFLineCostCode.Text)

                                        Else

                                            oPOPItem.fields.item("COST_cODE_ID").value = oCostCode.costcodeid
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    '''''
                    'line dept
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFLineDepartment.Text) Then


                        ' The department falls back from the product's department (when this
                        ' line found one) to the supplier's, and then to 0.
                        If blnStockFound = False Or String.IsNullOrEmpty(oStockRecord.fields.item("DEPT_NUMBER").value) Then
                            If String.IsNullOrEmpty(oPurchaseRecord.fields.item("DEPT_NUMBER").value) Then
                                oPOPItem.fields.item("DEPT_NUMBER").Value = 0
                            Else
                                oPOPItem.fields.item("DEPT_NUMBER").Value = oPurchaseRecord.fields.item("DEPT_NUMBER").value
                            End If
                        Else
                            oPOPItem.fields.item("DEPT_NUMBER").Value = oStockRecord.fields.item("DEPT_NUMBER").value
                        End If

                    Else
                        If String.IsNullOrEmpty(Trim(strAryLine(frm2.TxtIFLineDepartment.Text))) Then


                            ' A mapped department column with an empty value uses the same
                            ' fallback as an unmapped one.
                            If blnStockFound = False Or String.IsNullOrEmpty(oStockRecord.fields.item("DEPT_NUMBER").value) Then
                                If String.IsNullOrEmpty(oPurchaseRecord.fields.item("DEPT_NUMBER").value) Then
                                    oPOPItem.fields.item("DEPT_NUMBER").Value = 0
                                Else
                                    oPOPItem.fields.item("DEPT_NUMBER").Value = oPurchaseRecord.fields.item("DEPT_NUMBER").value
                                End If
                            Else
                                oPOPItem.fields.item("DEPT_NUMBER").Value = oStockRecord.fields.item("DEPT_NUMBER").value
                            End If


                        Else

                            ' A line department value must be numeric and at most 999, and CInt
                            ' rounds any fraction.
                            If Not IsNumeric(strAryLine(frm2.TxtIFLineDepartment.Text)) Then


                                SubWriteImportError("Line Department must be numeric   ", ln, frm2.TxtIFLineDepartment.Text)
                                SubWriteError("Line Department must be numeric   ", ln, frm2.TxtIFLineDepartment.Text)

                            Else

                                If CInt(strAryLine(frm2.TxtIFLineDepartment.Text)) > 999 Then


                                    SubWriteImportError("Line Department must in range 0 to 999   ", ln, frm2.TxtIFLineDepartment.Text)
                                    SubWriteError("Line Department must in range 0 to 999   ", ln, frm2.TxtIFLineDepartment.Text)

                                Else

                                    oPOPItem.fields.item("DEPT_NUMBER").Value = CInt(strAryLine(frm2.TxtIFLineDepartment.Text))

                                End If
                            End If
                        End If
                    End If

                    '''''
                    'Line details
                    '''''
                    If IsDBNull(frm2.TxtIFLineDetails.Text) Then


                    Else
                        If frm2.TxtIFLineDetails.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineDetails.Text) = Nothing Then


                            Else
                                If Len(strAryLine(frm2.TxtIFLineDetails.Text)) = Nothing Then

                                Else

                                    If Len(strAryLine(frm2.TxtIFLineDetails.Text)) > 255 Then
                                        SubWriteImportError("Line details cannot be greater than 255 characters   ", ln, frm2.TxtIFLineDetails.Text)
                                        SubWriteError("Line details cannot be greater than 255 characters   ", ln, frm2.TxtIFLineDetails.Text)

                                    Else

                                        ' Details of up to 255 characters go to the item's text
                                        ' rather than to a named field.
                                        oPOPItem.text = strAryLine(frm2.TxtIFLineDetails.Text)
                                    End If

                                End If
                            End If
                        End If
                    End If


                    '''''
                    'line discount percent
                    '''''
                    If IsDBNull(frm2.TxtIFLineDiscountPercentage.Text) Then


                    Else
                        If frm2.TxtIFLineDiscountPercentage.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineDiscountPercentage.Text) = Nothing Then


                            Else
                                If Len(strAryLine(frm2.TxtIFLineDiscountPercentage.Text)) = Nothing Then

                                Else

                                    If Not IsNumeric(strAryLine(frm2.TxtIFLineDiscountPercentage.Text)) Then
                                        SubWriteImportError("Line Discount percentage must be numeric   ", ln, frm2.TxtIFLineDiscountPercentage.Text)
                                        SubWriteError("Line Discount percentage must be numeric   ", ln, frm2.TxtIFLineDiscountPercentage.Text)

                                    Else

                                        ' The percentage is stored and turned into a money
                                        ' discount: price 12.50, quantity 4 and 10 percent give
                                        ' 12.50 × 4 × 10 / 100 = 5.00. Quantity and price are read
                                        ' earlier in the item, so this section must stay after
                                        ' them.
                                        oPOPItem.fields.item("DISCOUNT_RATE").Value = CDec(strAryLine(frm2.TxtIFLineDiscountPercentage.Text))
                                        dblNetAmount = dblUnitPrice * dblQty * oPOPItem.fields.item("DISCOUNT_RATE").Value / 100

                                    End If


                                End If


                            End If

                        End If


                    End If


                    '''''
                    'line discount amount
                    '''''
                    If IsDBNull(frm2.TxtIFLineDiscountValue.Text) Then


                    Else
                        If frm2.TxtIFLineDiscountValue.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineDiscountValue.Text) = Nothing Then


                            Else
                                If Len(strAryLine(frm2.TxtIFLineDiscountValue.Text)) = Nothing Then

                                Else
                                    If Not IsNumeric(strAryLine(frm2.TxtIFLineDiscountValue.Text)) Then
                                        SubWriteImportError("Line Discount value must be numeric   ", ln, frm2.TxtIFLineDiscountValue.Text)
                                        SubWriteError("Line Discount value must be numeric   ", ln, frm2.TxtIFLineDiscountValue.Text)

                                    Else

                                        ' A discount value replaces any amount worked out from the
                                        ' percentage. When both columns are mapped, the value
                                        ' column wins for the net sums.
                                        oPOPItem.fields.item("DISCOUNT_AMOUNT").Value = strAryLine(frm2.TxtIFLineDiscountValue.Text)
                                        dblNetAmount = oPOPItem.fields.item("DISCOUNT_AMOUNT").Value


                                    End If

                                End If


                            End If

                        End If


                    End If
                    '''''
                    'line due date
                    '''''
                    If IsDBNull(frm2.TxtIFLineDueDate.Text) Then

                    Else
                        If frm2.TxtIFLineDueDate.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineDueDate.Text) = Nothing Then

                            Else
                                If Len(strAryLine(frm2.TxtIFLineDueDate.Text)) = Nothing Then

                                Else

                                    ' The line due date gets the same ddmmyyyy retry as the order
                                    ' date, but here the value is not trimmed before conversion.
                                    If Not IsDate(strAryLine(frm2.TxtIFLineDueDate.Text)) Then

                                        If IsDate(Mid(strAryLine(frm2.TxtIFLineDueDate.Text), 1, 2) & "/" & Mid(strAryLine(frm2.TxtIFLineDueDate.Text), 3, 2) & "/" & Mid(strAryLine(frm2.TxtIFLineDueDate.Text), 5, 4)) Then

                                            oPOPItem.fields.item("DUE_DATE").Value = CDate(Mid(strAryLine(frm2.TxtIFLineDueDate.Text), 1, 2) & "/" & Mid(strAryLine(frm2.TxtIFLineDueDate.Text), 3, 2) & "/" & Mid(strAryLine(frm2.TxtIFLineDueDate.Text), 5, 4))
                                        Else
                                            SubWriteImportError("Line Due date must be a valid date   ", ln, frm2.TxtIFLineDueDate.Text)
                                            SubWriteError("Line Due date must be a valid date   ", ln, frm2.TxtIFLineDueDate.Text)
                                        End If

                                    Else
                                        oPOPItem.fields.item("DUE_DATE").Value = CDate(strAryLine(frm2.TxtIFLineDueDate.Text))

                                    End If

                                End If

                            End If

                        End If

                    End If
                    '''''
                    'line job refline info
                    '''''

                    If IsDBNull(frm2.TxtIFLineJobRefLineInfo.Text) Then


                    Else
                        If frm2.TxtIFLineJobRefLineInfo.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineJobRefLineInfo.Text) = Nothing Then

                            Else
                                If Len(strAryLine(frm2.TxtIFLineJobRefLineInfo.Text)) = Nothing Then

                                Else

                                    ' The job reference may have up to 60 characters and goes to
                                    ' JOB_REFERENCE.
                                    If Len(strAryLine(frm2.TxtIFLineJobRefLineInfo.Text)) > 60 Then
                                        SubWriteImportError("Line job ref /line info cannot be more than 60 characters   ", ln, frm2.TxtIFLineJobRefLineInfo.Text)
                                        SubWriteError("Line job ref /line info cannot be more than 60 characters   ", ln, frm2.TxtIFLineJobRefLineInfo.Text)

                                    Else


                                        oPOPItem.fields.item("JOB_REFERENCE").Value = strAryLine(frm2.TxtIFLineJobRefLineInfo.Text)


                                    End If


                                End If

                            End If

                        End If

                    End If

                    '''''
                    'line order reference
                    '''''
                    If IsDBNull(frm2.TxtIFLineOrderReference) Then


                    Else
                        If frm2.TxtIFLineOrderReference.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineOrderReference.Text) = Nothing Then

                            Else
                                If Len(strAryLine(frm2.TxtIFLineOrderReference.Text)) = Nothing Then

                                Else

                                    ' The line order reference may have up to 30 characters and
                                    ' goes to EXT_ORDER_REF.
                                    If Len(strAryLine(frm2.TxtIFLineOrderReference.Text)) > 30 Then
                                        SubWriteImportError("Line order reference cannot be more than 30 characters  ", ln, frm2.TxtIFLineOrderReference.Text)
                                        SubWriteError("Line order reference cannot be more than 30 characters  ", ln, frm2.TxtIFLineOrderReference.Text)

                                    Else


                                        oPOPItem.fields.item("EXT_ORDER_REF").Value = strAryLine(frm2.TxtIFLineOrderReference.Text)


                                    End If

                                End If

                            End If

                        End If

                    End If

                    '''''
                    'line units of sale
                    '''''
                    If IsDBNull(frm2.TxtIFLineUnits.Text) Then


                    Else
                        If frm2.TxtIFLineUnits.Text = Nothing Then


                        Else
                            If Len(frm2.TxtIFLineUnits.Text) = Nothing Then

                            Else
                                If Len(strAryLine(frm2.TxtIFLineUnits.Text)) = Nothing Then

                                Else

                                    ' Units of sale may have up to 8 characters.
                                    If Len(strAryLine(frm2.TxtIFLineUnits.Text)) > 8 Then
                                        SubWriteImportError("Line units of sale cannot be more than 8 characters   ", ln, frm2.TxtIFLineUnits.Text)
                                        SubWriteError("Line units of sale cannot be more than 8 characters   ", ln, frm2.TxtIFLineUnits.Text)

                                    Else

                                        oPOPItem.fields.item("UNIT_OF_SALE").Value = strAryLine(frm2.TxtIFLineUnits.Text)
                                    End If

                                End If

                            End If

                        End If

                    End If


                    ''''
                    'line nominal code
                    If String.IsNullOrEmpty(frm2.TxtIFLineNominalCode.Text) Then
                        ' With no nominal column, the supplier's default nominal applies when the
                        ' supplier overrides product nominals or the line found no product.
                        ' Otherwise the product's nominal code from oStockRecord is used.
                        If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_NOMINAL").value = 1 Or blnStockFound = False Then
                            oPOPItem.fields.item("NOMINAL_CODE").value = oPurchaseRecord.fields.item("DEF_NOM_CODE").value
                        Else
                            oPOPItem.fields.item("NOMINAL_CODE").value = oStockRecord.fields.item("NOMINAL_CODE").value
                        End If

                    Else

                        ' An empty nominal value uses the same supplier-or-product choice as an
                        ' unmapped column.
                        If String.IsNullOrEmpty(Trim(strAryLine(frm2.TxtIFLineNominalCode.Text))) Then

                            If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_NOMINAL").value = 1 Or blnStockFound = False Then

                                oPOPItem.fields.item("NOMINAL_CODE").value = oPurchaseRecord.fields.item("DEF_NOM_CODE").value

                            Else

                                oPOPItem.fields.item("NOMINAL_CODE").value = oStockRecord.fields.item("NOMINAL_CODE").value

                            End If
                        Else


                            ' A line nominal code must be at most 8 characters after trimming,
                            ' must exist, and must pass the same account type test as the carriage
                            ' nominal. It is stored as trimmed text.
                            If Len(Trim(strAryLine(frm2.TxtIFLineNominalCode.Text))) > 8 Then
                                SubWriteImportError("Line nominal code cannot be larger than 8 characters   ", ln, frm2.TxtIFLineNominalCode.Text)
                                SubWriteError("Line nominal code cannot be larger than 8 characters   ", ln, frm2.TxtIFLineNominalCode.Text)
                            Else

                                oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strAryLine(frm2.TxtIFLineNominalCode.Text))
                                If oNominalRecord.Find(False) = True Then


                                    If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10 Then

                                        oPOPItem.fields.item("NOMINAL_CODE").Value = Trim(strAryLine(frm2.TxtIFLineNominalCode.Text))

                                    Else

                                        SubWriteImportError("Line Nominal Code cannot be a control account or bank account   ", ln, frm2.TxtIFLineNominalCode.Text)
                                        SubWriteError("Line Nominal Code cannot be a control account or bank account   ", ln, frm2.TxtIFLineNominalCode.Text)

                                    End If


                                Else
                                    SubWriteImportError("Line Nominal Code does not exist in Sage 50   ", ln, frm2.TxtIFLineNominalCode.Text)
                                    SubWriteError("Line Nominal Code does not exist in Sage 50   ", ln, frm2.TxtIFLineNominalCode.Text)

                                End If
                            End If
                        End If
                    End If

                    ' With no tax code column, the item's tax code is chosen in this order: the
                    ' supplier default when OVERRIDE_PRODUCT_TAX is 1, then 1 for S1 lines and 0
                    ' for S2 lines, then the product's code when one was found.
                    If String.IsNullOrEmpty(frm2.TxtIFLineVATCode.Text) Then


                        If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_TAX").value = 1 Then
                            oPOPItem.fields.item("TAX_CODE").Value = oPurchaseRecord.fields.item("DEF_TAX_CODE").value
                            dblVatRate = oPurchaseRecord.fields.item("DEF_TAX_CODE").value

                        Else

                            If blnCreditItem = True Then
                                dblVatRate = 1
                                oPOPItem.fields.item("TAX_CODE").value = 1


                            Else

                                If blnFreeText = True Then

                                    dblVatRate = 0
                                    oPOPItem.fields.item("TAX_CODE").value = 0

                                Else

                                    ' When no rule applies, such as on a message line or with an
                                    ' unknown product, TAX_CODE is not set on the item and
                                    ' dblVatRate keeps the value it already had.
                                    If blnStockFound = True Then

                                        oPOPItem.fields.item("TAX_CODE").Value = oStockRecord.fields.item("TAX_CODE").value
                                        dblVatRate = oStockRecord.fields.item("TAX_CODE").value

                                    End If
                                End If
                            End If
                        End If
                        ' TAX_RATE is the rate for the chosen code; if T1_RATE was 20.00, code 1
                        ' gives 20.
                        oPOPItem.FIELDS.ITEM("TAX_RATE").VALUE = dblVatArray(dblVatRate)

                    Else

                        '''''
                        'line vat code
                        '''''

                        If String.IsNullOrEmpty(strAryLine(frm2.TxtIFLineVATCode.Text)) Then


                            ' An empty tax code value falls back to the supplier default when
                            ' OVERRIDE_PRODUCT_TAX is 1. Otherwise it falls back to the code held
                            ' in oStockRecord.
                            If oPurchaseRecord.fields.item("OVERRIDE_PRODUCT_TAX").value = 1 Then

                                oPOPItem.fields.item("TAX_CODE").Value = oPurchaseRecord.fields.item("DEF_TAX_CODE").value
                                dblVatRate = oPurchaseRecord.fields.item("DEF_TAX_CODE").value


                            Else
                                oPOPItem.fields.item("TAX_CODE").Value = oStockRecord.fields.item("TAX_CODE").value
                                dblVatRate = oStockRecord.fields.item("TAX_CODE").value

                            End If
                            oPOPItem.FIELDS.ITEM("TAX_RATE").VALUE = dblVatArray(dblVatRate)
                        Else
                            ' A tax code longer than 3 characters is skipped without a message,
                            ' and TAX_CODE and TAX_RATE are left unset on the item.
                            If Len(strAryLine(frm2.TxtIFLineVATCode.Text)) > 3 Then

                            Else

                                If Mid(strAryLine(frm2.TxtIFLineVATCode.Text), 1, 1).ToUpper <> "T" Then

                                    SubWriteImportError("Tax code must be valid Sage tax code T0-T99   ", ln, frm2.TxtIFLineVATCode.Text)
                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", ln, frm2.TxtIFLineVATCode.Text)

                                Else

                                    If Not IsNumeric(Mid(strAryLine(frm2.TxtIFLineVATCode.Text), 2, 3)) Then

                                        SubWriteImportError("Tax Code must be a valid Sage tax code T0-T99   ", ln, frm2.TxtIFLineVATCode.Text)
                                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", ln, frm2.TxtIFLineVATCode.Text)

                                    Else

                                        ' The digits after T become both the tax code and the
                                        ' index, so "T20" stores 20 and looks up dblVatArray(20).
                                        oPOPItem.fields.item("TAX_CODE").Value = CInt(Mid(strAryLine(frm2.TxtIFLineVATCode.Text), 2, 3))
                                        dblVatRate = oPOPItem.FIELDS.ITEM("TAX_CODE").VALUE
                                        oPOPItem.FIELDS.ITEM("TAX_RATE").VALUE = dblVatArray(dblVatRate)
                                    End If

                                End If
                            End If

                        End If
                    End If

                    '''''
                    'line vat line value
                    '''''
                    If String.IsNullOrEmpty(frm2.TxtIFLineVATValue.Text) Then


                        ' The tax amount is worked out here only when StrSageVersion converts to a
                        ' number below 20; otherwise this branch sets no TAX_AMOUNT. A non-numeric
                        ' StrSageVersion throws and ends the import.
                        If CInt(StrSageVersion) < 20 Then
                            ' Quantity 4 at 12.50 with a 5.00 discount gives a net of 45, and at a
                            ' rate of 20 the tax is 45 × 20 / 100 = 9. The zero test only skips
                            ' dividing a zero amount.
                            dblLineNet = (dblQty * dblUnitPrice) - dblNetAmount
                            dblVatAmount = dblLineNet * dblVatArray(dblVatRate)

                            If dblVatAmount <> 0 Then
                                dblVatAmount = dblVatAmount / 100
                            End If

                            oPOPItem.FIELDS.ITEM("TAX_RATE").VALUE = dblVatArray(dblVatRate)
                            oPOPItem.fields.item("TAX_AMOUNT").Value = dblVatAmount

                        End If


                    Else

                        If Len(strAryLine(frm2.TxtIFLineVATValue.Text)) = Nothing Then

                        Else

                            If Not IsNumeric(strAryLine(frm2.TxtIFLineVATValue.Text)) Then
                                SubWriteImportError("Line VAT value must be numeric   ", ln, frm2.TxtIFLineVATValue.Text)
                                SubWriteError("Line VAT value must be numeric   ", ln, frm2.TxtIFLineVATValue.Text)

                            Else
                                ' A numeric tax value from the file is stored as given, and
                                ' TAX_FLAG is set to 1 with it.
                                oPOPItem.fields.item("TAX_AMOUNT").Value = strAryLine(frm2.TxtIFLineVATValue.Text)
                                oPOPItem.Fields.Item("TAX_FLAG").Value = CByte(1)

                            End If

                        End If

                    End If
                    ' NET_AMOUNT and FULL_NET_AMOUNT both get quantity times price less the
                    ' discount, which is 45 in the example above.
                    oPOPItem.fields.item("NET_AMOUNT").value = dblQty * dblUnitPrice - dblNetAmount


                    oPOPItem.fields.item("FULL_NET_AMOUNT").value = dblQty * dblUnitPrice - dblNetAmount

                End If

                ' Progress is shown again after the item is built, with the same ln that was set
                ' at the top of the loop.
                PrgBar.Refresh()
                Application.DoEvents()
                PrgBar.Value = ln

            End While

            ' The reader is closed before the last update, so a posting failure does not leave the
            ' file open.
            Try
                InLine.Close()
            Catch ex As Exception

            End Try

            ' The loop updates an order only when a new key appears, so the last order is updated
            ' here. Its success message ends in "Posted" rather than "Posted To".
            If blnLineFields = True Then

                Try
                    If oPOPPost.update = True Then
                        intPostedCount = intPostedCount + 1
                        SubWriteImport("Order  " & oPOPPost.header("ORDER_NUMBER").value & " Posted   ", oPOPPost.header("NAME").value, strLastAccRef)

                    Else

                        SubWriteImportError("Post of Order failed " & oSDO.lasterror.text, ln, "")
                        SubWriteError("Post of Order failed " & oSDO.lasterror.text, ln, "")
                        intFailedCount = intFailedCount + 1
                    End If
                Catch ex As Exception
                    SubWriteImportError("Post of Order failed " & ex.Message, ln, "")
                    SubWriteError("Post of Order failed " & ex.Message, ln, "")
                    intFailedCount = intFailedCount + 1
                End Try
            End If
        Catch ex As Exception
            SubWriteImportError(ex.Message & oSDO.lasterror.text, "", "")
            SubWriteError(ex.Message & oSDO.lasterror.text, "", "")

        End Try

        ' Closing again covers the path through the outer Catch, and closing a reader that is
        ' already closed does nothing.
        Try
            InLine.Close()
        Catch ex As Exception

        End Try
' Reached after a normal run, after the outer Catch, and when the file could not be opened. In
' each of these cases the counts are written from here.
ExitLoop:

        SubWriteImport("Orders Posted   " & intPostedCount, "", "")
        SubWriteImport("Orders Failed  " & intFailedCount, "", "")
        ' frm2 was used only for column numbers and is closed now.
        frm2.Close()
        ' The shared data objects are dropped, so the next import works with new ones created at
        ' the top of this method.
        oCostCode = Nothing
        oPurchaseRecord = Nothing
        oPurchaseRecord = Nothing

        oProject = Nothing
        oNominalRecord = Nothing
        oDepartment = Nothing
        oSplitData = Nothing
        oTransactionPost = Nothing
        oBankRecord = Nothing
        oPurchaseRecord = Nothing
        oControlData = Nothing
        oStockRecord = Nothing
        oPOPItem = Nothing
        oPOPPost = Nothing
        oCourierWWWData = Nothing
        oCustPricing = Nothing

        InLine = Nothing

        ' Hides the progress bar once the summary is written.
        PrgBar.Visible = False

    End Sub

End Class
