' Validates a comma-separated invoice import file against the accounts data objects and reports
' each problem through SubWriteError, passing the file line number and the configured column.
' Column positions come from the text boxes of a new FrmInvoiceStructure, and each row is split
' into VarArray so that those positions index it directly. A first pass over the file counts lines
' for the progress bar. A second pass skips heading lines and checks every field. Rows that share
' a grouping key form one invoice, which must keep one customer, date, order number and invoice
' number and must not mix product and service formats.
Imports System.IO
Imports System.Runtime.InteropServices
Imports LANVEZO

Partial Public Class FrmObteTra
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. The file path comes from TxtFileToImport, the column
    ''' map from FrmInvoiceStructure, and every finding goes to SubWriteError or
    ''' SubWriteImportError. A finding does not stop the loop, so one run reports every problem it
    ''' meets in the file rather than only the first. The method leaves early in one case only: the
    ''' data objects cannot be created while bBatchInProgress is True.
    ''' </summary>
    Public Sub fValidateInvoiceFile()

        ' Physical line number in the file, heading lines included, so a reported number matches
        ' the line a user sees in an editor. It also drives the progress bar value.
        Dim dline As Integer
        ' Number of fields found in the current row. It is also the last VarArray index filled,
        ' and it is reset to 0 before each row is split.
        Dim TotalLines As Integer
        ' Fields of the current row, stored from index 1 so that a configured column number of 1
        ' means the first field. Index 0 is never filled, and upper bound 400 leaves slots for 400
        ' fields.
        Dim VarArray(400) As String
        Dim Itm As String
        Dim NextLine As IO.StreamReader
        Dim Valid As Boolean
        ' Price, quantity and discount amount of the current row. All three are reset at the start
        ' of each row and compared at its end, so that the discount does not exceed quantity times
        ' price.
        Dim VarPrice As Decimal = 0
        Dim VarQuantity As Decimal = 0
        Dim LineDisc As Decimal = 0
        ' Set when the product code is one of the special codes S1, S2 or S3. S3 also makes the
        ' line VAT value and the line tax code required.
        Dim Kit1Set As Boolean = False
        Dim Kit2Set As Boolean = False
        Dim S3 As Boolean = False
        Dim VarStringSoFar As String
        Dim Endpoint As Integer
        Dim StartPoint As Integer = 0
        ' Currency numbers taken from the customer record, the payment bank record and the company
        ' setup. CustomerCurr is not reset between rows, so it holds the currency of the last
        ' customer that was found.
        Dim CustomerCurr As Integer = 0
        Dim BankCurr As Integer = 0
        Dim BaseCurr As Integer = 0
        Dim ServiceFormat As Boolean = False
        ' Document-type flags of the current row. Each row starts as an invoice, and only
        ' CreditNote changes which payment checks run.
        Dim InvoiceNote As Boolean = True
        Dim CreditNote As Boolean = False
        Dim ProformaNote As Boolean = False
        ' Grouping key of the current row: the trimmed values of the configured grouping columns,
        ' joined with no separator.
        Dim VarGrouping As String = ""
        ' Snapshots of the running format counts, taken before the current row is counted. When
        ' the key changes, the finished group can then be judged without the row that opens the
        ' new group.
        Dim PrevProductFormatCount As Long = 0
        Dim PrevServiceFormatCount As Long = 0
        ' New form instance whose text boxes give, for each field, the 1-based column number in
        ' the file. A blank box means the field is not mapped. The instance is closed at the end
        ' of the method.
        Dim ImportFrom As New FrmInvoiceStructure
        Dim GetImportFolderName As Boolean = False
        ' True only while the current row's customer account was found. Together with ProductCode
        ' it decides whether a missing unit price can be taken from customer pricing.
        Dim ALSoFar As Boolean = False
        ' True when the row's product code was found as a stock record. It lets a row without a
        ' description or price fall back on stock and pricing data.
        Dim ProductCode As Boolean = False
        ' Running counts of S and P format rows in the current group. At each key change the
        ' finished group's counts are subtracted, which leaves only the row that opened the new
        ' group.
        Dim ServiceFormatCount As Long = 0
        Dim ProductFormatCount As Long = 0
        ' Values carried from earlier rows of the current group: its key, customer account, date,
        ' order number and invoice number. An empty tracker is seeded from the current row before
        ' the comparison.
        Dim ARSoFar As String = ""
        Dim ARaccrefSoFar As String = ""
        Dim ARDateSoFar As String = ""
        ' ARLineDate, VarAccountRef, ARLineNumber and VarInvoiceNo are never cleared per row. Each
        ' is set only when its cell is present, and the account and invoice number must also pass
        ' their first checks. A row that skips the assignment keeps the previous row's value for
        ' the group comparison.
        Dim ARLineDate As String = ""
        Dim VarAccountRef As String = ""
        Dim ARLineNumber As String = ""
        Dim ARNumberSoFar As String = ""
        Dim ARInvoiceNoSoFar As String = ""
        Dim VarInvoiceNo As String = ""
        Dim VarCCDept As String = ""
        Dim VarMemories As String = ""
        ' Line count from the first pass, used as the progress bar maximum. It counts heading
        ' lines too, the same way dline does.
        Dim VarLineNo As Long = 0
        Dim VatLineValue As Decimal = 0
        ' Copy of the setup flag INV_SHOW_SPECIAL_CODES. When that flag is not 1, the codes S1, S2
        ' and S3 are reported as errors.
        Dim CheckSpecialCodes As Boolean = False
        ' True for an S3 line, or for a stock record whose ITEM_TYPE is 2. Such a line must have a
        ' description location and a unit price, and it may carry a project.
        Dim NonStockItem As Boolean = False
        ' True for the product code M. Such a line may leave the quantity blank, and a non-numeric
        ' unit price on it is not reported. It still needs a description location.
        Dim BatchBank As Boolean = False

        'set process objects
        Try

            ' Every data object is created from oWS before any file access. These are declared
            ' outside this method, and the lookups below position them so that later checks can
            ' read their fields.
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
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
            ' Setup is read from record 1 only, to get the base currency and the special-codes
            ' flag. It is then closed and released at once, and the rest of the method uses the
            ' two local copies.
            oSetupData = oWS.CreateObject("SetupData")
            oSetupData.open(0)
            oSetupData.Read(1)
            BaseCurr = oSetupData("BASE_CURRENCY").value
            If oSetupData("INV_SHOW_SPECIAL_CODES").value = 1 Then
                CheckSpecialCodes = True
            End If
            oSetupData.close()
            oSetupData = Nothing
            oHeaderData = oWS.CreateObject("HeaderData")
            ' Invoice posting, pricing, invoice record and courier objects are created last.
            ' Pricing, the invoice record and the courier data are all read during the row checks.
            oINVPost = oWS.CreateObject("INVOICEPOST")
            oCustPricing = oWS.CreateObject("Pricing")
            oInvoiceRecord = oWS.CreateObject("INVOICERECORD")
            oCourierWWWData = oWS.createobject("CourierWWWData")


        Catch ex As Exception
            ' In a batch run the failure is written to its own CSV under the failed-files path,
            ' and the method returns. Outside a batch it is reported through SubWriteError, and
            ' validation carries on with whatever objects were created.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim ErrorFile As String = ""
                Dim ErrorLine As String = ""

                ' The name joins the failed path, a Logon Failures subfolder and the current year,
                ' month, day, hour, minute and second, with no separators or zero padding. That
                ' subfolder must already exist, or the StreamWriter constructor throws.
                ErrorFile = TxtBoxFailedPath.Text & "\" & "Logon Failures" & "\" & "Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                Dim oWrite As System.IO.StreamWriter
                oWrite = New System.IO.StreamWriter(ErrorFile)
                ErrorLine = "Unable to connect to Sage 50"
                oWrite.WriteLine(ErrorLine)
                ' The data-object error text is written on the line after the fixed message, so
                ' the file records why the connection step failed.
                oWrite.WriteLine(oSDO.LastError.text)
                oWrite.Close()
                oWrite.Dispose()
                oWrite = Nothing
                Exit Sub
            Else
                ' dline is still 0 at this point, so this report carries no file line.
                SubWriteError("Cannot set data objects - connection to Sage failed", dline, "")
            End If

        End Try


        'open file for import
        Try
            ' Both passes open the file with Encoding.Default, so the counting pass and the
            ' checking pass read the same lines.
            NextLine = New IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
        Catch exOIF As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            ' When the file cannot be opened, every per-row check is skipped. Only the end-of-file
            ' group checks run, and they run on the initial empty values.
            GoTo CheckTotals
        End Try

        'set process to count lines in input file
        Try
            ' The first pass only counts lines, to give the progress bar a maximum. A read error
            ' is swallowed, and the count reached so far is kept.
            Do While NextLine.EndOfStream = False
                VarLineNo = VarLineNo + 1
                Itm = NextLine.ReadLine
            Loop

            NextLine.Close()
        Catch
            'do nothing
        End Try

        ' An empty file is reported but not abandoned. The second pass then reads no rows, and the
        ' end checks run on empty values.
        If VarLineNo = 0 Then

            SubWriteError("File is empty ", "", "")

        End If

        'set progress bar to max no of lines
        PrgBar.Maximum = VarLineNo
        PrgBar.Visible = True

        'validate file for potential import errors
        Try

            'set loop
            NextLine = New IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

            dline = 0
            TotalLines = 0

            'skip heading line(s)
            If IsNumeric(ImportFrom.TxtNoOfHeadingLines.Text) = True Then
                If ImportFrom.TxtNoOfHeadingLines.Text <> "0" Then
                    For StartPoint = 1 To ImportFrom.TxtNoOfHeadingLines.Text
                        Itm = NextLine.ReadLine
                        dline = dline + 1
                    Next
                End If
            End If

            ' Second pass, one iteration per physical line. A blank line advances dline and the
            ' progress bar but gets no checks at all, not even the grouping comparison.
            Do While NextLine.EndOfStream = False
                dline = dline + 1  'which row of data is being processed
                Itm = ""
                VarStringSoFar = ""
                ' TotalLines restarts at 0 so that the split below fills VarArray from index 1.
                TotalLines = 0

                ' The label, the progress bar and DoEvents are updated before each row so the form
                ' repaints during a long file. DoEvents also lets other form events run while
                ' validation is still in progress.
                LblSummary.Text = "Summary : Validating Record " & Str(dline)
                Application.DoEvents()

                PrgBar.Value = dline
                PrgBar.Refresh()
                Application.DoEvents()

                'set next line
                Itm = NextLine.ReadLine
                If Len(Itm) > 0 Then
                    If Len(Itm) > 0 Then
                        ' ParseCommasInQuotes is applied before splitting. The split loop itself
                        ' treats every comma it sees as a separator and does not look at quote
                        ' characters.
                        Itm = ParseCommasInQuotes(Itm)
                    End If

                    'seperate lines into array
                    Endpoint = Len(Itm)
                    ' Clearing first means that a column number beyond this row's field count
                    ' reads Nothing. Len gives 0 for Nothing, so the field counts as not supplied
                    ' instead of showing a value from an earlier row.
                    Array.Clear(VarArray, 0, VarArray.Length)
                    ' Character-by-character split, in which each comma closes the current field.
                    ' For the text A,B,,C the loop stores A, B and an empty string at indexes 1 to
                    ' 3. The two lines after the loop store C at 4, which gives TotalLines 4.
                    For StartPoint = 1 To Endpoint
                        If Mid$(Itm, StartPoint, 1) = "," Then
                            TotalLines = TotalLines + 1
                            VarArray(TotalLines) = VarStringSoFar
                            VarStringSoFar = ""
                        Else
                            VarStringSoFar = VarStringSoFar & Mid$(Itm, StartPoint, 1)
                        End If
                    Next
                    ' The text after the last comma is stored as the final field. A row with no
                    ' commas therefore yields one field, and a trailing comma yields an empty last
                    ' field.
                    TotalLines = TotalLines + 1
                    VarArray(TotalLines) = VarStringSoFar

                    'set record variables
                    Valid = True

                    'populate variables
                    VatLineValue = 0
                    ' Per-row reset of the document flags and amounts. A row with no document-type
                    ' column, or with a blank cell in it, is therefore treated as an invoice.
                    InvoiceNote = True
                    CreditNote = False
                    ProformaNote = False
                    LineDisc = 0
                    VarPrice = 0
                    VarQuantity = 0


                    'check invoice, credit or proforma
                    If IsDBNull(ImportFrom.TxtIFInvoiceOrCredit.Text) Then
                        InvoiceNote = True
                    ElseIf ImportFrom.TxtIFInvoiceOrCredit.Text = Nothing Then
                        InvoiceNote = True
                    ElseIf Len(ImportFrom.TxtIFInvoiceOrCredit.Text) = 0 Then
                        InvoiceNote = True
                    ElseIf Len(VarArray(ImportFrom.TxtIFInvoiceOrCredit.Text)) = 0 Then
                        InvoiceNote = True
                    Else
                        VarCCDept = UCase(VarArray(ImportFrom.TxtIFInvoiceOrCredit.Text))
                        ' Only a single letter is accepted. I, P and C, in either case, choose the
                        ' document type, and any other letter clears Valid.
                        If Len(VarArray(ImportFrom.TxtIFInvoiceOrCredit.Text)) > 1 Then
                            SubWriteError("Must be I invoice, C credit, or P Proforma ", dline, ImportFrom.TxtIFInvoiceOrCredit.Text)
                            Valid = False
                        Else
                            Select Case UCase(VarArray(ImportFrom.TxtIFInvoiceOrCredit.Text))
                                Case "I"
                                    InvoiceNote = True
                                    CreditNote = False
                                    ProformaNote = False
                                Case "P"
                                    ProformaNote = True
                                    InvoiceNote = False
                                    CreditNote = False
                                Case "C"
                                    CreditNote = True
                                    InvoiceNote = False
                                    ProformaNote = False
                                Case Else
                                    Valid = False
                                    SubWriteError("Must be I invoice, C credit, or P Proforma   ", dline, ImportFrom.TxtIFInvoiceOrCredit.Text)
                            End Select
                        End If
                    End If

                    'check format and return status
                    PrevProductFormatCount = ProductFormatCount
                    PrevServiceFormatCount = ServiceFormatCount
                    ' ServiceFormat defaults to False. A row without a format cell therefore
                    ' follows the product-line rules below and adds to neither count.
                    ServiceFormat = False
                    If IsDBNull(ImportFrom.TxtIFFormat.Text) Then
                        'do nothing all formats accepted
                    ElseIf ImportFrom.TxtIFFormat.Text = Nothing Then
                        'do nothing all formats accepted
                    ElseIf Len(ImportFrom.TxtIFFormat.Text) = 0 Then
                        'do nothing all formats accepted
                    ElseIf Len(VarArray(ImportFrom.TxtIFFormat.Text)) = 0 Then
                        'do nothing all formats accepted
                    Else
                        ' A format value longer than one letter is reported here. An accepted S or
                        ' P adds one to its running count for the current group.
                        If Len(VarArray(ImportFrom.TxtIFFormat.Text)) > 1 Then
                            SubWriteError("Format must be S for Service or P for Product", dline, ImportFrom.TxtIFFormat.Text)
                        Else
                            Select Case UCase(VarArray(ImportFrom.TxtIFFormat.Text))
                                Case "S"
                                    ServiceFormat = True
                                    ServiceFormatCount = ServiceFormatCount + 1
                                Case "P"
                                    ServiceFormat = False
                                    ProductFormatCount = ProductFormatCount + 1
                                Case Else
                                    Valid = False
                                    SubWriteError("Format must be S for Service or P for Product", dline, ImportFrom.TxtIFFormat.Text)

                            End Select
                        End If
                    End If


                    'check account ref
                    ALSoFar = False
                    If IsDBNull(ImportFrom.TxtIFAccountReference.Text) Then
                        SubWriteError("Must specify location of  customer account ref in file   ", dline, "")
                    ElseIf ImportFrom.TxtIFAccountReference.Text = Nothing Then
                        SubWriteError("Must specify location of customer account ref in file   ", dline, "")
                    ElseIf Len(ImportFrom.TxtIFAccountReference.Text) = 0 Then
                        SubWriteError("Must specify location of customer account ref in file   ", dline, "")
                    ElseIf Len(VarArray(ImportFrom.TxtIFAccountReference.Text)) = 0 Then
                        SubWriteError("Customer Account Ref not supplied  ", dline, ImportFrom.TxtIFAccountReference.Text)
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFAccountReference.Text))) > 8 Then
                        SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", dline, ImportFrom.TxtIFAccountReference.Text)
                    Else
                        'check if account ref exists in Sage
                        oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(VarArray(ImportFrom.TxtIFAccountReference.Text))
                        ' VarAccountRef is set before the lookup, so an account that does not
                        ' exist still takes part in the same-invoice comparison.
                        VarAccountRef = Trim(VarArray(ImportFrom.TxtIFAccountReference.Text))
                        If oSalesRecord.Find(False) Then
                            ALSoFar = True
                            GetImportFolderName = True
                            CustomerCurr = oSalesRecord.fields.item("CURRENCY").value
                            ' Only a customer whose currency differs from the base currency needs
                            ' a rate. The currency record read is one past the customer's CURRENCY
                            ' value, so a CURRENCY of 2 reads record 3. Convert.ToByte throws
                            ' outside 0 to 255, and that exception lands in the outer Catch and
                            ' ends the row loop.
                            If CustomerCurr <> BaseCurr Then
                                oCurrencyCodeData.Read(Convert.ToByte(oSalesRecord.Fields.Item("CURRENCY").Value) + 1)
                                If oCurrencyCodeData.fields.item("EXCHANGE_RATE").value = 0 Then
                                    SubWriteError("Exchange rate must be set", dline, ImportFrom.TxtIFAccountReference.Text)
                                End If
                            End If
                        Else
                            SubWriteError("Customer Account Ref does not exist in Sage 50   ", dline, ImportFrom.TxtIFAccountReference.Text)
                            GetImportFolderName = False
                        End If
                    End If

                    'check line product code
                    NonStockItem = False
                    BatchBank = False
                    ProductCode = False
                    Kit1Set = False
                    Kit2Set = False
                    S3 = False
                    VarMemories = ""
                    ' A missing product-code setting or cell is reported only on product-format
                    ' rows. Service rows may have no product code at all.
                    If IsDBNull(ImportFrom.TxtIFLineProductCode.Text) Then
                        If ServiceFormat = False Then
                            SubWriteError("Must specify location of product code in file  ", dline, "")
                        End If

                    ElseIf ImportFrom.TxtIFLineProductCode.Text = Nothing Then
                        If ServiceFormat = False Then
                            SubWriteError("Must specify location of product code in file   ", dline, "")
                        End If
                    ElseIf Len(ImportFrom.TxtIFLineProductCode.Text) = 0 Then
                        If ServiceFormat = False Then
                            SubWriteError("Must specify location of product code in file   ", dline, "")
                        End If
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineProductCode.Text))) = 0 Then
                        If ServiceFormat = False Then
                            SubWriteError("Line product code not supplied  ", dline, ImportFrom.TxtIFLineProductCode.Text)
                        End If
                    ElseIf Len(VarArray(ImportFrom.TxtIFLineProductCode.Text)) > 30 Then
                        SubWriteError("Product Code cannot be larger than 30 characters   ", dline, ImportFrom.TxtIFLineProductCode.Text)
                    Else
                        ' The code is trimmed and upper-cased before being matched against the
                        ' special codes, so s1 with surrounding spaces also counts as S1. Any
                        ' other code must exist as a stock record.
                        Select Case UCase(Trim(VarArray(ImportFrom.TxtIFLineProductCode.Text)))
                            Case "S1"
                                Kit1Set = True
                                If CheckSpecialCodes = False Then
                                    SubWriteError("Product Code cannot be S1 - settings not set for speical codes   ", dline, ImportFrom.TxtIFLineProductCode.Text)
                                End If

                            Case "S2"
                                Kit2Set = True
                                If CheckSpecialCodes = False Then
                                    SubWriteError("Product Code cannot be S2 - settings not set for speical codes   ", dline, ImportFrom.TxtIFLineProductCode.Text)
                                End If

                            Case "S3"
                                S3 = True
                                If CheckSpecialCodes = False Then
                                    SubWriteError("Product Code cannot be S3 - settings not set for speical codes   ", dline, ImportFrom.TxtIFLineProductCode.Text)
                                End If

                                ' S3 is handled like a non-stock item: it needs a description
                                ' location and a price, it may carry a project, and it later needs
                                ' a line VAT value and a tax code.
                                NonStockItem = True

                            Case "M"
                                ' M skips no lookup of its own, but it relaxes the quantity and
                                ' price checks and makes the description location required.
                                BatchBank = True

                            Case Else
                                'check if product code exists in Sage
                                oStockRecord.Fields.Item("STOCK_CODE").value = Trim(Trim(VarArray(ImportFrom.TxtIFLineProductCode.Text)))

                                ' A found stock record supplies the default line description. An
                                ' ITEM_TYPE of 2 sets NonStockItem, which changes the description,
                                ' price and project rules for this row.
                                If oStockRecord.Find(False) Then
                                    ProductCode = True
                                    GetImportFolderName = True
                                    If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then
                                        NonStockItem = True
                                    End If
                                    VarMemories = oStockRecord.fields.item("Description").Value
                                Else
                                    SubWriteError("Product Code does not exist in Sage 50   ", dline, ImportFrom.TxtIFLineProductCode.Text)
                                    GetImportFolderName = False
                                End If
                        End Select
                    End If

                    'check line quantity
                    If IsDBNull(ImportFrom.TxtIFLineQuantity.Text) Then
                        SubWriteError("Must specify location of Line quantity in file   ", dline, "")
                    ElseIf ImportFrom.TxtIFLineQuantity.Text = Nothing Then
                        SubWriteError("Must specify location of line quantity in file   ", dline, "")
                    ElseIf Len(ImportFrom.TxtIFLineQuantity.Text) = 0 Then
                        SubWriteError("Must specify location of line quantity in file   ", dline, "")
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineQuantity.Text))) = 0 Then
                        If BatchBank = False Then
                            SubWriteError("Line quantity not supplied  ", dline, ImportFrom.TxtIFLineQuantity.Text)
                        End If
                    ElseIf IsNumeric(Trim(VarArray(ImportFrom.TxtIFLineQuantity.Text))) = False Then
                        SubWriteError("Line quantity must be numeric  ", dline, ImportFrom.TxtIFLineQuantity.Text)
                    Else
                        VarQuantity = VarArray(ImportFrom.TxtIFLineQuantity.Text)

                    End If

                    'check line description
                    If IsDBNull(ImportFrom.TxtIFLineDescription.Text) Then
                        If ServiceFormat = True Or BatchBank = True Or NonStockItem = True Then
                            SubWriteError("Must specify location of line description in file  ", dline, "")
                        End If
                    ElseIf ImportFrom.TxtIFLineDescription.Text = Nothing Then
                        If ServiceFormat = True Or BatchBank = True Or NonStockItem = True Then
                            SubWriteError("Must specify location of line description in file  ", dline, "")
                        End If
                    ElseIf Len(ImportFrom.TxtIFLineDescription.Text) = 0 Then
                        If ServiceFormat = True Or BatchBank = True Or NonStockItem = True Then
                            SubWriteError("Must specify location of line description in file  ", dline, "")
                        End If
                    ElseIf Len(VarArray(ImportFrom.TxtIFLineDescription.Text)) = 0 Then
                        If ServiceFormat = True Or BatchBank = True Or NonStockItem = True Then
                            SubWriteError("Must specify location of line description in file  ", dline, "")
                        End If
                    ElseIf Len(VarArray(ImportFrom.TxtIFLineDescription.Text)) > 60 Then
                        SubWriteError("Line Description cannot be larger than 60 characters   ", dline, ImportFrom.TxtIFLineDescription.Text)
                    Else
                        VarMemories = VarArray(ImportFrom.TxtIFLineDescription.Text)
                    End If
                    ' Final description rule: a line is reported only when it has neither
                    ' description text nor a found stock code. For example, a product row whose
                    ' code was found and whose description cell is blank keeps the stock
                    ' description and passes. The same row with an unknown code is reported here
                    ' as well as at the lookup.
                    If VarMemories = "" Then

                        If ProductCode = True Then

                        Else
                            SubWriteError("Must provide line description   ", dline, "")
                        End If
                    End If

                    'check line unit price
                    If IsDBNull(ImportFrom.TxtIFLineUnitPrice.Text) Then
                        If ServiceFormat = True Or NonStockItem = True Then
                            SubWriteError("Must specify location of line unit price in file  ", dline, "")
                        ElseIf ALSoFar = True And ProductCode = True Then
                            ' With no price column on a product row whose customer and product
                            ' were found, the customer's price for the stock code comes from the
                            ' Pricing object. It uses the customer and stock records positioned by
                            ' the lookups above.
                            VarPrice = oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").Value), CStr(oStockRecord("STOCK_CODE").Value))
                        End If
                    ElseIf ImportFrom.TxtIFLineUnitPrice.Text = Nothing Then
                        If ServiceFormat = True Or NonStockItem = True Then
                            SubWriteError("Must specify location of line unit price in file  ", dline, "")
                        ElseIf ALSoFar = True And ProductCode = True Then
                            VarPrice = oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").Value), CStr(oStockRecord("STOCK_CODE").Value))
                        End If
                    ElseIf Len(ImportFrom.TxtIFLineUnitPrice.Text) = 0 Then
                        If ServiceFormat = True Or NonStockItem = True Then
                            SubWriteError("Must specify location of line unit price in file  ", dline, "")
                        ElseIf ALSoFar = True And ProductCode = True Then
                            VarPrice = oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").Value), CStr(oStockRecord("STOCK_CODE").Value))
                        End If
                    ElseIf Len(VarArray(ImportFrom.TxtIFLineUnitPrice.Text)) = 0 Then
                        ' A mapped but blank price cell is reported on service and non-stock
                        ' lines. On other lines it is filled from customer pricing when both the
                        ' customer and the stock code were found, and reported otherwise.
                        If ServiceFormat = True Or NonStockItem = True Then
                            SubWriteError("Must specify line unit price in file  ", dline, "")
                        Else
                            If ALSoFar = True And ProductCode = True Then
                                VarPrice = oCustPricing.customerunitprice(CStr(oSalesRecord("Account_Ref").Value), CStr(oStockRecord("STOCK_CODE").Value))
                            Else
                                SubWriteError("Line unit price must be supplied  ", dline, ImportFrom.TxtIFLineUnitPrice.Text)
                            End If
                        End If
                    Else
                        ' A non-numeric price is not reported on an M line. VarPrice then stays 0
                        ' for the discount check.
                        If IsNumeric(VarArray(ImportFrom.TxtIFLineUnitPrice.Text)) = False Then
                            If BatchBank = False Then
                                SubWriteError("Line unit price must be numeric  ", dline, ImportFrom.TxtIFLineUnitPrice.Text)
                            End If
                        Else
                            VarPrice = VarArray(ImportFrom.TxtIFLineUnitPrice.Text)
                        End If
                    End If

                    ' Lets the form process pending messages between the lookups above and those
                    ' below.
                    Application.DoEvents()

                    'check line project
                    Dim ProjectSet As Boolean = False
                    If IsDBNull(ImportFrom.TxtIFLineProject.Text) Then

                    ElseIf ImportFrom.TxtIFLineProject.Text = Nothing Then

                    ElseIf Len(Trim(ImportFrom.TxtIFLineProject.Text)) = 0 Then

                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineProject.Text))) = 0 Then

                    Else
                        ' Projects are optional, so a blank setting or cell skips every check. A
                        ' code over 12 characters is reported before any load is tried. A loaded
                        ' project is allowed only on service or non-stock lines.
                        If Len(VarArray(ImportFrom.TxtIFLineProject.Text)) > 12 Then
                            SubWriteError("Project reference cannot be more than 12 characters ", dline, ImportFrom.TxtIFLineProject.Text)
                        Else
                            If oProject.Load(VarArray(ImportFrom.TxtIFLineProject.Text)) = False Then
                                SubWriteError("Project reference does not exist in Sage 50 ", dline, ImportFrom.TxtIFLineProject.Text)
                            Else
                                ProjectSet = True
                                If ServiceFormat = False And NonStockItem = False Then
                                    SubWriteError("Project can only be specified on a service line ", dline, ImportFrom.TxtIFLineProject.Text)

                                End If
                            End If
                        End If
                    End If

                    'carriage business

                    'check carriage dept
                    If IsDBNull(ImportFrom.TxtIFCarriageDepartment.Text) Then
                    ElseIf ImportFrom.TxtIFCarriageDepartment.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCarriageDepartment.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCarriageDepartment.Text)) = 0 Then
                    Else
                        ' The carriage department must be numeric and no greater than 999. CInt
                        ' rounds before the comparison, so 999.4 passes and 999.6 becomes 1000 and
                        ' is reported.
                        If IsNumeric(VarArray(ImportFrom.TxtIFCarriageDepartment.Text)) = False Then
                            SubWriteError("Carriage Department must be numeric   ", dline, ImportFrom.TxtIFCarriageDepartment.Text)
                        Else
                            If CInt(VarArray(ImportFrom.TxtIFCarriageDepartment.Text)) > 999 Then
                                SubWriteError("Carriage Department must in range 0 to 999   ", dline, ImportFrom.TxtIFCarriageDepartment.Text)
                            End If
                        End If
                    End If

                    'check carriage net
                    If IsDBNull(ImportFrom.TxtIFCarriageNet.Text) Then
                    ElseIf ImportFrom.TxtIFCarriageNet.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCarriageNet.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCarriageNet.Text)) = 0 Then
                    Else
                        ' Carriage net is checked only for being numeric. Its size and sign are
                        ' not tested.
                        If IsNumeric(VarArray(ImportFrom.TxtIFCarriageNet.Text)) = False Then
                            SubWriteError("Carriage Net must be numeric   ", dline, ImportFrom.TxtIFCarriageNet.Text)
                        End If
                    End If

                    'check carriage vat value
                    If IsDBNull(ImportFrom.TxtIFCarriageVATValue.Text) Then
                    ElseIf ImportFrom.TxtIFCarriageVATValue.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCarriageVATValue.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCarriageVATValue.Text)) = 0 Then
                    Else
                        If IsNumeric(VarArray(ImportFrom.TxtIFCarriageVATValue.Text)) = False Then
                            SubWriteError("Carriage VAT value must be numeric   ", dline, ImportFrom.TxtIFCarriageVATValue.Text)
                        End If
                    End If

                    'check nominal code
                    If IsDBNull(ImportFrom.TxtIFCarriageNominalCode.Text) Then
                    ElseIf ImportFrom.TxtIFCarriageNominalCode.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCarriageNominalCode.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCarriageNominalCode.Text)) = 0 Then
                    Else
                        ' Nominal codes follow one rule here and for the global and line codes
                        ' below: trimmed, at most 8 characters, then looked up. A found code
                        ' passes only when its ACCOUNT_TYPE is 1, or is 4 with controltype 10. Any
                        ' other found code is reported.
                        If Len(Trim(VarArray(ImportFrom.TxtIFCarriageNominalCode.Text))) > 8 Then
                            SubWriteError("Carriage nominal code cannot be larger than 8 characters   ", dline, ImportFrom.TxtIFCarriageNominalCode.Text)
                        Else
                            oNominalRecord.Fields.Item("account_ref").value = Trim(VarArray(ImportFrom.TxtIFCarriageNominalCode.Text))

                            If oNominalRecord.Find(False) Then
                                If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10) Then
                                Else
                                    SubWriteError("Carriage Nominal Code cannot be a control account or bank account   ", dline, ImportFrom.TxtIFCarriageNominalCode.Text)
                                End If
                            Else
                                SubWriteError("Carriage Nominal Code does not exist in Sage 50   ", dline, ImportFrom.TxtIFCarriageNominalCode.Text)
                            End If

                        End If
                    End If

                    'check carriage vat code
                    If IsDBNull(ImportFrom.TxtIFCarriageVATCode.Text) Then
                    ElseIf ImportFrom.TxtIFCarriageVATCode.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCarriageVATCode.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCarriageVATCode.Text)) = 0 Then
                    Else
                        ' Tax codes follow one rule here and for the global and line codes: at
                        ' most three characters, then either a number up to 99 or T followed by a
                        ' number. For example, 20 passes and 100 fails the range test. T9 passes
                        ' because Mid from position 2 gives 9, while T alone fails because Mid
                        ' gives an empty string, which IsNumeric rejects.
                        If Len(VarArray(ImportFrom.TxtIFCarriageVATCode.Text)) > 3 Then
                            SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFCarriageVATCode.Text)
                        Else
                            If Mid$(VarArray(ImportFrom.TxtIFCarriageVATCode.Text), 1, 1).ToUpper <> "T" Then
                                If IsNumeric(VarArray(ImportFrom.TxtIFCarriageVATCode.Text)) = False Then
                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFCarriageVATCode.Text)
                                Else
                                    If CDec(VarArray(ImportFrom.TxtIFCarriageVATCode.Text)) > 99 Then
                                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFCarriageVATCode.Text)
                                    End If
                                End If
                            Else
                                ' Mid$ from position 2 with length 3 takes at most two characters
                                ' here, because the whole code is at most three characters long.
                                If IsNumeric(Mid$(VarArray(ImportFrom.TxtIFCarriageVATCode.Text), 2, 3)) = False Then
                                    SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFCarriageVATCode.Text)
                                End If
                            End If

                        End If
                    End If

                    'check consignment Number
                    If IsDBNull(ImportFrom.TxtIFConsignmentNo) Then
                    ElseIf ImportFrom.TxtIFConsignmentNo.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFConsignmentNo.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFConsignmentNo.Text)) = 0 Then
                    Else
                        ' Consignment number is only length-checked, at 30 characters.
                        If Len(VarArray(ImportFrom.TxtIFConsignmentNo.Text)) > 30 Then
                            SubWriteError("Consignment Number cannot be more than 30 characters   ", dline, ImportFrom.TxtIFConsignmentNo.Text)
                        End If
                    End If

                    'check invoice Number
                    If IsDBNull(ImportFrom.TxtIFInvoiceNumber) Then
                    ElseIf ImportFrom.TxtIFInvoiceNumber.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFInvoiceNumber.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFInvoiceNumber.Text)) = 0 Then
                    Else
                        ' The checks run in order: length up to 7, numeric, at most 9999999,
                        ' whole, non-zero, and finally not already present as an invoice record.
                        ' The record lookup runs only when all the earlier checks pass.
                        If Len(VarArray(ImportFrom.TxtIFInvoiceNumber.Text)) > 7 Then
                            SubWriteError("Invoice number cannot be more than 7 characters, range 1-9999999   ", dline, ImportFrom.TxtIFInvoiceNumber.Text)
                        Else
                            If IsNumeric(VarArray(ImportFrom.TxtIFInvoiceNumber.Text)) = False Then
                                SubWriteError("Invoice number must be numeric, range 1-9999999   ", dline, ImportFrom.TxtIFInvoiceNumber.Text)
                            Else
                                ' VarInvoiceNo is taken as soon as the cell is numeric. An
                                ' out-of-range or fractional number therefore still takes part in
                                ' the same-invoice comparison.
                                VarInvoiceNo = VarArray(ImportFrom.TxtIFInvoiceNumber.Text)
                                If CDec(VarArray(ImportFrom.TxtIFInvoiceNumber.Text)) > 9999999 Then
                                    SubWriteError("Invoice number must be in the range 1-9999999   ", dline, ImportFrom.TxtIFInvoiceNumber.Text)
                                Else
                                    ' Whole-number test: CDec keeps the fraction while CInt rounds
                                    ' it away. For 12.5, CInt gives 12 under round-half-to-even,
                                    ' and 12.5 minus 12 is 0.5, so the row is reported.
                                    If CDec(VarArray(ImportFrom.TxtIFInvoiceNumber.Text)) - CInt(VarArray(ImportFrom.TxtIFInvoiceNumber.Text)) <> 0 Then
                                        SubWriteError("Invoice number must be an integer  ", dline, ImportFrom.TxtIFInvoiceNumber.Text)
                                    Else
                                        If CDec(VarArray(ImportFrom.TxtIFInvoiceNumber.Text)) = 0 Then
                                            SubWriteError("Invoice number is 0, must be in range 1 to 9999999 ", dline, ImportFrom.TxtIFInvoiceNumber.Text)
                                        Else
                                            ' Positions oInvoiceRecord by INVOICE_NUMBER. A hit
                                            ' means the number is already in use, and the row is
                                            ' reported.
                                            oInvoiceRecord.Fields.Item("INvoice_NUMBER").Value = CInt(VarArray(ImportFrom.TxtIFInvoiceNumber.Text))
                                            If oInvoiceRecord.Find(False) = True Then
                                                SubWriteError("Invoice Number aready exists  ", dline, ImportFrom.TxtIFInvoiceNumber.Text)
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If

                    'check courier
                    If IsDBNull(ImportFrom.TxtIFCourier) Then
                    ElseIf ImportFrom.TxtIFCourier.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCourier.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCourier.Text)) = 0 Then
                    Else
                        ' Courier names are trimmed and compared case-insensitively against each
                        ' courier record, read from 1 to Count. The scan stops at the first match,
                        ' and the data object is closed afterwards whether or not a match was
                        ' found.
                        oCourierWWWData.Open(0)
                        Dim CourierOK As Boolean = False
                        For CC As Integer = 1 To oCourierWWWData.Count
                            oCourierWWWData.Read(CC)
                            If UCase(Trim(oCourierWWWData.Fields.Item("NAME").Value)) = UCase(Trim(VarArray(ImportFrom.TxtIFCourier.Text))) Then
                                CourierOK = True
                                Exit For
                            End If
                        Next
                        oCourierWWWData.close()
                        If CourierOK = False Then
                            SubWriteError("Courier not found in Sage   ", dline, ImportFrom.TxtIFCourier.Text)
                        End If
                    End If

                    'Check Customer Contact
                    If IsDBNull(ImportFrom.TxtIFCustomerContact) Then
                    ElseIf ImportFrom.TxtIFCustomerContact.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCustomerContact.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCustomerContact.Text)) = 0 Then
                    Else
                        ' Customer contact, customer order number and telephone are only
                        ' length-checked, at 30, 60 and 30 characters. Their content is not
                        ' otherwise tested.
                        If Len(VarArray(ImportFrom.TxtIFCustomerContact.Text)) > 30 Then
                            SubWriteError("Customer contact cannot be more than 30 characters   ", dline, ImportFrom.TxtIFCustomerContact.Text)
                        End If
                    End If

                    'check customer order Number
                    If IsDBNull(ImportFrom.TxtIFCustomerOrderNo) Then
                    ElseIf ImportFrom.TxtIFCustomerOrderNo.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCustomerOrderNo.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCustomerOrderNo.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFCustomerOrderNo.Text)) > 60 Then
                            SubWriteError("Customer ordernumber cannot be more than 60 characters   ", dline, ImportFrom.TxtIFCustomerOrderNo.Text)
                        End If
                    End If

                    'check customer telephone number
                    If IsDBNull(ImportFrom.TxtIFCustomerTelephoneNo) Then
                    ElseIf ImportFrom.TxtIFCustomerTelephoneNo.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFCustomerTelephoneNo.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFCustomerTelephoneNo.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFCustomerTelephoneNo.Text)) > 30 Then
                            SubWriteError("Customer telephone cannot be more than 30 characters   ", dline, ImportFrom.TxtIFCustomerTelephoneNo.Text)
                        End If
                    End If

                    'check date
                    If IsDBNull(ImportFrom.TxtIFDate) Then
                    ElseIf ImportFrom.TxtIFDate.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFDate.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFDate.Text)) = 0 Then
                    Else
                        ' ARLineDate takes the raw cell before the date test. An invalid date
                        ' still takes part in the same-invoice comparison, which compares the
                        ' text, not the parsed date.
                        ARLineDate = VarArray(ImportFrom.TxtIFDate.Text)

                        If IsDate(VarArray(ImportFrom.TxtIFDate.Text)) = False Then
                            ' A value that IsDate rejects gets a second try as a run of digits:
                            ' slashes are inserted after characters 2 and 4, and the result is
                            ' tested again. IsDate follows the current culture, so whether the
                            ' first pair is read as the day depends on the machine's settings.
                            If IsDate(Mid$(VarArray(ImportFrom.TxtIFDate.Text), 1, 2) & "/" & Mid$(VarArray(ImportFrom.TxtIFDate.Text), 3, 2) & "/" & Mid$(VarArray(ImportFrom.TxtIFDate.Text), 5, 4)) = False Then
                                SubWriteError("Invoice Date must be  a valid date", dline, ImportFrom.TxtIFDate.Text)
                            End If
                        End If
                    End If

                    'check Delivery Address1
                    If IsDBNull(ImportFrom.TxtIFDeliveryAddress1) Then
                    ElseIf ImportFrom.TxtIFDeliveryAddress1.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFDeliveryAddress1.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFDeliveryAddress1.Text)) = 0 Then
                    Else
                        ' Delivery and invoice address lines one to six each allow at most 60
                        ' characters and are otherwise accepted as given.
                        If Len(VarArray(ImportFrom.TxtIFDeliveryAddress1.Text)) > 60 Then
                            SubWriteError("Delivery Address1 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFDeliveryAddress1.Text)
                        End If
                    End If

                    'check Delivery Address2
                    If IsDBNull(ImportFrom.TxtIFDeliveryAddress2) Then
                    ElseIf ImportFrom.TxtIFDeliveryAddress2.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFDeliveryAddress2.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFDeliveryAddress2.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFDeliveryAddress2.Text)) > 60 Then
                            SubWriteError("Delivery Address2 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFDeliveryAddress2.Text)
                        End If
                    End If

                    'check Delivery Address3
                    If IsDBNull(ImportFrom.TxtIFDeliveryAddress3) Then
                    ElseIf ImportFrom.TxtIFDeliveryAddress3.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFDeliveryAddress3.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFDeliveryAddress3.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFDeliveryAddress3.Text)) > 60 Then
                            SubWriteError("Delivery Address3 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFDeliveryAddress3.Text)
                        End If
                    End If

                    'check Delivery Address4
                    If IsDBNull(ImportFrom.TxtIFDeliveryAddress4) Then
                    ElseIf ImportFrom.TxtIFDeliveryAddress4.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFDeliveryAddress4.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFDeliveryAddress4.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFDeliveryAddress4.Text)) > 60 Then
                            SubWriteError("Delivery Address4 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFDeliveryAddress4.Text)
                        End If
                    End If

                    'check Delivery Address5
                    If IsDBNull(ImportFrom.TxtIFDeliveryAddress5) Then
                    ElseIf ImportFrom.TxtIFDeliveryAddress5.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFDeliveryAddress5.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFDeliveryAddress5.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFDeliveryAddress5.Text)) > 60 Then
                            SubWriteError("Delivery Address5 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFDeliveryAddress5.Text)
                        End If
                    End If

                    'check Delivery Address6
                    If IsDBNull(ImportFrom.TxtIFDeliveryAddress6) Then
                    ElseIf ImportFrom.TxtIFDeliveryAddress6.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFDeliveryAddress6.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFDeliveryAddress6.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFDeliveryAddress6.Text)) > 60 Then
                            SubWriteError("Delivery Address6 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFDeliveryAddress6.Text)
                        End If
                    End If

                    'Check Invoice Address1
                    If IsDBNull(ImportFrom.TxtIFInvoiceAddress1) Then
                    ElseIf ImportFrom.TxtIFInvoiceAddress1.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFInvoiceAddress1.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFInvoiceAddress1.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFInvoiceAddress1.Text)) > 60 Then
                            SubWriteError("Invoice Address1 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFInvoiceAddress1.Text)
                        End If
                    End If

                    'Check Invoice Address2
                    If IsDBNull(ImportFrom.TxtIFInvoiceAddress2) Then
                    ElseIf ImportFrom.TxtIFInvoiceAddress2.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFInvoiceAddress2.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFInvoiceAddress2.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFInvoiceAddress2.Text)) > 60 Then
                            SubWriteError("Invoice Address2 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFInvoiceAddress2.Text)
                        End If
                    End If

                    'Check Invoice Address3
                    If IsDBNull(ImportFrom.TxtIFInvoiceAddress3) Then
                    ElseIf ImportFrom.TxtIFInvoiceAddress3.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFInvoiceAddress3.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFInvoiceAddress3.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFInvoiceAddress3.Text)) > 60 Then
                            SubWriteError("Invoice Address3 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFInvoiceAddress3.Text)
                        End If
                    End If

                    'check Invoice Address4
                    If IsDBNull(ImportFrom.TxtIFInvoiceAddress4) Then
                    ElseIf ImportFrom.TxtIFInvoiceAddress4.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFInvoiceAddress4.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFInvoiceAddress4.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFInvoiceAddress4.Text)) > 60 Then
                            SubWriteError("Invoice Address4 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFInvoiceAddress4.Text)
                        End If
                    End If

                    'check Invoice Address5
                    If IsDBNull(ImportFrom.TxtIFInvoiceAddress5) Then
                    ElseIf ImportFrom.TxtIFInvoiceAddress5.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFInvoiceAddress5.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFInvoiceAddress5.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFInvoiceAddress5.Text)) > 60 Then
                            SubWriteError("Invoice Address5 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFInvoiceAddress5.Text)
                        End If
                    End If

                    'check Invoice Address6
                    If IsDBNull(ImportFrom.TxtIFInvoiceAddress6) Then
                    ElseIf ImportFrom.TxtIFInvoiceAddress6.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFInvoiceAddress6.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFInvoiceAddress6.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFInvoiceAddress6.Text)) > 60 Then
                            SubWriteError("Invoice Address6 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFInvoiceAddress6.Text)
                        End If
                    End If

                    'check DUNS Number
                    If IsDBNull(ImportFrom.TxtIFDUNSNumber) Then
                    ElseIf ImportFrom.TxtIFDUNSNumber.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFDUNSNumber.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFDUNSNumber.Text)) = 0 Then
                    Else
                        ' The DUNS value must be exactly 9 characters long. Its characters are not
                        ' required to be digits.
                        If Len(VarArray(ImportFrom.TxtIFDUNSNumber.Text)) <> 9 Then
                            SubWriteError("DUNS Ref must be 9 characters   ", dline, ImportFrom.TxtIFDUNSNumber.Text)
                        End If
                    End If

                    'check global details
                    If IsDBNull(ImportFrom.TxtIFGlobalDetails) Then
                    ElseIf ImportFrom.TxtIFGlobalDetails.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGlobalDetails.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGlobalDetails.Text)) = 0 Then
                    Else
                        ' Global details allow at most 60 characters.
                        If Len(VarArray(ImportFrom.TxtIFGlobalDetails.Text)) > 60 Then
                            SubWriteError("Global details cannot be more than 60 characters   ", dline, ImportFrom.TxtIFGlobalDetails.Text)
                        End If
                    End If

                    'check global dept
                    If IsDBNull(ImportFrom.TxtIFGlobalDepartment.Text) Then
                    ElseIf ImportFrom.TxtIFGlobalDepartment.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGlobalDepartment.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGlobalDepartment.Text)) = 0 Then
                    Else
                        ' The global department follows the same rule as the carriage department:
                        ' numeric, with CInt rounding, and no greater than 999.
                        If IsNumeric(VarArray(ImportFrom.TxtIFGlobalDepartment.Text)) = False Then
                            SubWriteError("Global Department must be numeric   ", dline, ImportFrom.TxtIFGlobalDepartment.Text)
                        Else
                            If CInt(VarArray(ImportFrom.TxtIFGlobalDepartment.Text)) > 999 Then
                                SubWriteError("Global Department must in range 0 to 999   ", dline, ImportFrom.TxtIFGlobalDepartment.Text)
                            End If
                        End If
                    End If

                    'check global nominal code
                    If IsDBNull(ImportFrom.TxtIFGlobalNLCode.Text) Then
                    ElseIf ImportFrom.TxtIFGlobalNLCode.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGlobalNLCode.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGlobalNLCode.Text)) = 0 Then
                    Else
                        If Len(Trim(VarArray(ImportFrom.TxtIFGlobalNLCode.Text))) > 8 Then
                            SubWriteError("Global nominal code cannot be larger than 8 characters   ", dline, ImportFrom.TxtIFGlobalNLCode.Text)
                        Else
                            oNominalRecord.Fields.Item("account_ref").value = Trim(VarArray(ImportFrom.TxtIFGlobalNLCode.Text))

                            If oNominalRecord.Find(False) Then
                                If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10) Then
                                Else
                                    SubWriteError("Global nominal Code cannot be a control account or bank account   ", dline, ImportFrom.TxtIFGlobalNLCode.Text)
                                End If
                            Else
                                SubWriteError("Global Nominal Code does not exist in Sage 50   ", dline, ImportFrom.TxtIFGlobalNLCode.Text)
                            End If

                        End If
                    End If

                    'check global tax code
                    If IsDBNull(ImportFrom.TxtIFGlobalTaxCode.Text) Then
                    ElseIf ImportFrom.TxtIFGlobalTaxCode.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGlobalTaxCode.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGlobalTaxCode.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFGlobalTaxCode.Text)) > 3 Then
                            SubWriteError("Tax code must be valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFGlobalTaxCode.Text)
                        Else
                            If Mid$(VarArray(ImportFrom.TxtIFGlobalTaxCode.Text), 1, 1).ToUpper <> "T" Then
                                If IsNumeric(VarArray(ImportFrom.TxtIFGlobalTaxCode.Text)) = False Then
                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFGlobalTaxCode.Text)
                                Else
                                    If CDec(VarArray(ImportFrom.TxtIFGlobalTaxCode.Text)) > 99 Then
                                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFGlobalTaxCode.Text)
                                    End If
                                End If
                            Else
                                If IsNumeric(Mid$(VarArray(ImportFrom.TxtIFGlobalTaxCode.Text), 2, 3)) = False Then
                                    SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFGlobalTaxCode.Text)
                                End If
                            End If

                        End If
                    End If

                    'check  order Number
                    If IsDBNull(ImportFrom.TxtIFOrderNumber) Then
                    ElseIf ImportFrom.TxtIFOrderNumber.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFOrderNumber.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFOrderNumber.Text)) = 0 Then
                    Else
                        ' ARLineNumber is taken before its length test. Only this order number,
                        ' not the line order reference, takes part in the same-invoice comparison.
                        ARLineNumber = VarArray(ImportFrom.TxtIFOrderNumber.Text)

                        If Len(VarArray(ImportFrom.TxtIFOrderNumber.Text)) > 7 Then
                            SubWriteError("Order Ref cannot be more than 7 characters   ", dline, ImportFrom.TxtIFOrderNumber.Text)
                        End If
                    End If

                    'check Notes1
                    If IsDBNull(ImportFrom.TxtIFNotes1) Then
                    ElseIf ImportFrom.TxtIFNotes1.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFNotes1.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFNotes1.Text)) = 0 Then
                    Else
                        ' Notes one to three each allow at most 60 characters.
                        If Len(VarArray(ImportFrom.TxtIFNotes1.Text)) > 60 Then
                            SubWriteError("Notes1 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFNotes1.Text)
                        End If
                    End If

                    'check Notes2
                    If IsDBNull(ImportFrom.TxtIFNotes2) Then
                    ElseIf ImportFrom.TxtIFNotes2.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFNotes2.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFNotes2.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFNotes2.Text)) > 60 Then
                            SubWriteError("Notes2 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFNotes2.Text)
                        End If
                    End If

                    'check Notes3
                    If IsDBNull(ImportFrom.TxtIFNotes3) Then
                    ElseIf ImportFrom.TxtIFNotes3.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFNotes3.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFNotes3.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFNotes3.Text)) > 60 Then
                            SubWriteError("Notes3 cannot be more than 60 characters   ", dline, ImportFrom.TxtIFNotes3.Text)
                        End If
                    End If

                    'check payment type, date, amount and bank account
                    If CreditNote = False Then
                        ' Payment fields are checked on invoices and proformas only. On a credit
                        ' note, any payment-type cell is reported instead.
                        If IsDBNull(ImportFrom.TxtIFPaymentType) Then
                        ElseIf ImportFrom.TxtIFPaymentType.Text = Nothing Then
                        ElseIf Len(ImportFrom.TxtIFPaymentType.Text) = 0 Then
                        ElseIf Len(VarArray(ImportFrom.TxtIFPaymentType.Text)) = 0 Then
                        Else
                            ' The payment type must equal SA exactly. The comparison is
                            ' case-sensitive and untrimmed, so a lower-case or space-padded SA is
                            ' reported.
                            If VarArray(ImportFrom.TxtIFPaymentType.Text) <> "SA" Then
                                SubWriteError("Only payment type SA or SR can be imported  ", dline, ImportFrom.TxtIFPaymentType.Text)
                            End If
                        End If

                        'check payment amount
                        If IsDBNull(ImportFrom.TxtIFPaymentAmount) Then
                        ElseIf ImportFrom.TxtIFPaymentAmount.Text = Nothing Then
                        ElseIf Len(ImportFrom.TxtIFPaymentAmount.Text) = 0 Then
                        ElseIf Len(VarArray(ImportFrom.TxtIFPaymentAmount.Text)) = 0 Then
                        Else
                            ' The payment amount is checked only for being numeric.
                            If IsNumeric(VarArray(ImportFrom.TxtIFPaymentAmount.Text)) = False Then
                                SubWriteError("Payment Amount must be numeric   ", dline, ImportFrom.TxtIFPaymentAmount.Text)
                            End If
                        End If

                        'check payment ref
                        If IsDBNull(ImportFrom.TxtIFPaymentReference) Then
                        ElseIf ImportFrom.TxtIFPaymentReference.Text = Nothing Then
                        ElseIf Len(ImportFrom.TxtIFPaymentReference.Text) = 0 Then
                        ElseIf Len(VarArray(ImportFrom.TxtIFPaymentReference.Text)) = 0 Then
                        Else
                            ' The payment reference allows at most 30 characters.
                            If Len(VarArray(ImportFrom.TxtIFPaymentReference.Text)) > 30 Then
                                SubWriteError("Payment Ref Cannot be more than 30 characters  ", dline, ImportFrom.TxtIFPaymentReference.Text)
                            End If

                        End If


                        'check payment bank Code
                        If IsDBNull(ImportFrom.TxtIFPaymentBankAccount.Text) Then
                        ElseIf ImportFrom.TxtIFPaymentBankAccount.Text = Nothing Then
                        ElseIf Len(ImportFrom.TxtIFPaymentBankAccount.Text) = 0 Then
                        ElseIf Len(VarArray(ImportFrom.TxtIFPaymentBankAccount.Text)) = 0 Then
                        Else
                            ' The bank code is trimmed, limited to 8 characters and looked up in
                            ' the bank records. A found bank whose CURRENCY differs from
                            ' CustomerCurr is reported. CustomerCurr belongs to the last customer
                            ' found, which is this row's customer unless this row's account lookup
                            ' failed.
                            If Len(Trim(VarArray(ImportFrom.TxtIFPaymentBankAccount.Text))) > 8 Then
                                SubWriteError("Payment bank  code cannot be larger than 8 characters   ", dline, ImportFrom.TxtIFPaymentBankAccount.Text)
                            Else
                                oBankRecord.Fields.Item("account_ref").value = Trim(VarArray(ImportFrom.TxtIFPaymentBankAccount.Text))

                                If oBankRecord.Find(False) Then
                                    BankCurr = oBankRecord.fields.item("CURRENCY").value
                                    If BankCurr <> CustomerCurr Then
                                        SubWriteError("Payment bank Code currency is not the same as account currency   ", dline, ImportFrom.TxtIFPaymentBankAccount.Text)
                                    End If
                                Else
                                    SubWriteError("Payment bank Code does not exist in Sage 50   ", dline, ImportFrom.TxtIFPaymentBankAccount.Text)
                                End If

                            End If
                        End If
                    Else
                        ' Credit rows test the setting with String.IsNullOrEmpty. When the column
                        ' is mapped, any non-empty cell in it is reported.
                        If String.IsNullOrEmpty(ImportFrom.TxtIFPaymentType.Text) Then
                        ElseIf Len(VarArray(ImportFrom.TxtIFPaymentType.Text)) = 0 Then
                        Else
                            SubWriteError("No payment type should be included for Credits  ", dline, ImportFrom.TxtIFPaymentType.Text)

                        End If

                    End If

                    'check Settlement days
                    If IsDBNull(ImportFrom.TxtIFSettlementDays) Then
                    ElseIf ImportFrom.TxtIFSettlementDays.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFSettlementDays.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFSettlementDays.Text)) = 0 Then
                    Else
                        ' Settlement days and settlement discount percentage are checked only for
                        ' being numeric.
                        If IsNumeric(VarArray(ImportFrom.TxtIFSettlementDays.Text)) = False Then
                            SubWriteError("Settlement days must be numeric   ", dline, ImportFrom.TxtIFSettlementDays.Text)
                        End If

                    End If

                    'check Settlement discount %
                    If IsDBNull(ImportFrom.TxtIFSettlementDiscPercentage) Then
                    ElseIf ImportFrom.TxtIFSettlementDiscPercentage.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFSettlementDiscPercentage.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFSettlementDiscPercentage.Text)) = 0 Then
                    Else
                        If IsNumeric(VarArray(ImportFrom.TxtIFSettlementDiscPercentage.Text)) = False Then
                            SubWriteError("Settlement discount % must be numeric   ", dline, ImportFrom.TxtIFSettlementDiscPercentage.Text)
                        End If
                    End If

                    'check Analysis 1
                    If IsDBNull(ImportFrom.TxtIFAnalysis1) Then
                    ElseIf ImportFrom.TxtIFAnalysis1.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFAnalysis1.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFAnalysis1.Text)) = 0 Then
                    Else
                        ' Analysis fields one to three each allow at most 30 characters.
                        If Len(VarArray(ImportFrom.TxtIFAnalysis1.Text)) > 30 Then
                            SubWriteError("Analysis 1 cannot be more than 30 characters   ", dline, ImportFrom.TxtIFAnalysis1.Text)
                        End If
                    End If


                    'check Analysis 2
                    If IsDBNull(ImportFrom.TxtIFAnalysis2) Then
                    ElseIf ImportFrom.TxtIFAnalysis2.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFAnalysis2.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFAnalysis2.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFAnalysis2.Text)) > 30 Then
                            SubWriteError("Analysis 2 cannot be more than 30 characters   ", dline, ImportFrom.TxtIFAnalysis2.Text)
                        End If
                    End If

                    'check Analysis 3
                    If IsDBNull(ImportFrom.TxtIFAnalysis3) Then
                    ElseIf ImportFrom.TxtIFAnalysis3.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFAnalysis3.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFAnalysis3.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFAnalysis3.Text)) > 30 Then
                            SubWriteError("Analysis 3 cannot be more than 30 characters   ", dline, ImportFrom.TxtIFAnalysis3.Text)
                        End If
                    End If

                    'build the grouping key of this line
                    VarGrouping = ""

                    'check Global Grouping 1
                    If IsDBNull(ImportFrom.TxtIFGrouping1) Then
                    ElseIf ImportFrom.TxtIFGrouping1.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGrouping1.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGrouping1.Text)) = 0 Then
                    Else
                        ' Grouping values are trimmed and appended in column order 1 to 5, with no
                        ' separator. The key ABC therefore comes both from cells A and BC and from
                        ' cells AB and C.
                        VarGrouping = VarGrouping & Trim(VarArray(ImportFrom.TxtIFGrouping1.Text))
                    End If

                    'check Global Grouping 2
                    If IsDBNull(ImportFrom.TxtIFGrouping2) Then
                    ElseIf ImportFrom.TxtIFGrouping2.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGrouping2.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGrouping2.Text)) = 0 Then
                    Else
                        VarGrouping = VarGrouping & Trim(VarArray(ImportFrom.TxtIFGrouping2.Text))
                    End If

                    'check Global Grouping 3
                    If IsDBNull(ImportFrom.TxtIFGrouping3) Then
                    ElseIf ImportFrom.TxtIFGrouping3.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGrouping3.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGrouping3.Text)) = 0 Then
                    Else
                        VarGrouping = VarGrouping & Trim(VarArray(ImportFrom.TxtIFGrouping3.Text))
                    End If

                    'Check Global Grouping 4
                    If IsDBNull(ImportFrom.TxtIFGrouping4) Then
                    ElseIf ImportFrom.TxtIFGrouping4.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGrouping4.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGrouping4.Text)) = 0 Then
                    Else
                        VarGrouping = VarGrouping & Trim(VarArray(ImportFrom.TxtIFGrouping4.Text))
                    End If

                    'Check Global Grouping 5
                    If IsDBNull(ImportFrom.TxtIFGrouping5) Then
                    ElseIf ImportFrom.TxtIFGrouping5.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFGrouping5.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFGrouping5.Text)) = 0 Then
                    Else
                        VarGrouping = VarGrouping & Trim(VarArray(ImportFrom.TxtIFGrouping5.Text))
                    End If
                    ' While ARSoFar is empty, which holds before the first non-empty key and
                    ' whenever the key itself is empty, the key and the account, date and order
                    ' trackers are reseeded from the current row. Those three are then compared
                    ' with this row's own values. The invoice-number tracker is not part of this
                    ' block.
                    If ARSoFar = "" Then
                        ARSoFar = VarGrouping
                        ARaccrefSoFar = VarAccountRef
                        ARDateSoFar = ARLineDate
                        ARNumberSoFar = ARLineNumber

                    End If

                    ' After a key change the trackers are blank, so these lines seed them from the
                    ' current row before the comparison below.
                    If ARaccrefSoFar = "" Then
                        ARaccrefSoFar = VarAccountRef
                    End If

                    If ARDateSoFar = "" Then
                        ARDateSoFar = ARLineDate
                    End If

                    If ARNumberSoFar = "" Then
                        ARNumberSoFar = ARLineNumber
                    End If

                    If ARInvoiceNoSoFar = "" Then
                        ARInvoiceNoSoFar = VarInvoiceNo

                    End If
                    ' A change of key closes the previous group. Its format counts, taken before
                    ' this row, are tested first. A group is reported when it has both product
                    ' and service rows.
                    If VarGrouping <> ARSoFar Then
                        'first check order format valid
                        If PrevProductFormatCount = 0 Or PrevServiceFormatCount = 0 Then
                            'do nothing
                        Else
                            ' The report carries the dline of the row that opens the next group,
                            ' not a row of the mixed group. For example, a group of two P rows and
                            ' one S row has snapshots 2 and 1 when the next key arrives, so it is
                            ' reported there.
                            SubWriteError("Order cannot be both product and service format  ", dline, ImportFrom.TxtIFFormat.Text)
                        End If
                        ' The trackers are cleared here rather than set from this row. The next
                        ' row's values then seed them just before that row's comparison.
                        ARaccrefSoFar = ""
                        ARDateSoFar = ""
                        ARInvoiceNoSoFar = ""
                        ARNumberSoFar = ""
                        ARSoFar = VarGrouping
                        ' Subtracting the snapshots leaves only this row's own contribution. For
                        ' example, a group of 3 P rows followed by an S row gives snapshots 3 and
                        ' 0, then counts 3 and 1 after the S row is counted, and 0 and 1 after
                        ' this step.
                        ProductFormatCount = ProductFormatCount - PrevProductFormatCount
                        ServiceFormatCount = ServiceFormatCount - PrevServiceFormatCount
                    Else
                        ' Same key: each value is compared with the previous row of the group, and
                        ' then the trackers move on to this row. For accounts A, A, B, B in one
                        ' group, only the third row is reported, and the fourth is checked against
                        ' B.
                        If ARaccrefSoFar <> VarAccountRef Then
                            SubWriteError("Cannot have different customer accounts on the same invoice  ", dline, ImportFrom.TxtIFFormat.Text)
                        End If
                        If ARDateSoFar <> ARLineDate Then
                            SubWriteError("Cannot have different invoice dates on the same invoice  ", dline, ImportFrom.TxtIFFormat.Text)
                        End If
                        If ARNumberSoFar <> ARLineNumber Then
                            SubWriteError("Cannot have different order numbers on the same invoice  ", dline, ImportFrom.TxtIFFormat.Text)
                        End If
                        If ARInvoiceNoSoFar <> VarInvoiceNo Then
                            SubWriteError("Cannot have different invoice numbers on the same invoice  ", dline, ImportFrom.TxtIFFormat.Text)
                        End If
                        ARDateSoFar = ARLineDate
                        ARaccrefSoFar = VarAccountRef
                        ARNumberSoFar = ARLineNumber
                        ARInvoiceNoSoFar = VarInvoiceNo

                    End If

                    'check Line Department
                    If IsDBNull(ImportFrom.TxtIFLineDepartment.Text) Then
                    ElseIf ImportFrom.TxtIFLineDepartment.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineDepartment.Text) = 0 Then
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineDepartment.Text))) = 0 Then
                    Else
                        ' The line department is numeric and no greater than 999, with CInt
                        ' rounding, as for the carriage department.
                        If IsNumeric(VarArray(ImportFrom.TxtIFLineDepartment.Text)) = False Then
                            SubWriteError("Line Department must be numeric   ", dline, ImportFrom.TxtIFLineDepartment.Text)
                        Else
                            If CInt(VarArray(ImportFrom.TxtIFLineDepartment.Text)) > 999 Then
                                SubWriteError("Line Department must in range 0 to 999   ", dline, ImportFrom.TxtIFLineDepartment.Text)
                            End If

                        End If
                    End If

                    'check Line VAT value
                    If IsDBNull(ImportFrom.TxtIFLineVATValue.Text) Then
                        ' A line VAT value is required only on S3 lines. Elsewhere an absent cell
                        ' is accepted, and a supplied one must be numeric.
                        If S3 = True Then
                            SubWriteError("Line VAT value must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATValue.Text)
                        End If
                    ElseIf ImportFrom.TxtIFLineVATValue.Text = Nothing Then
                        If S3 = True Then
                            SubWriteError("Line VAT value must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATValue.Text)
                        End If
                    ElseIf Len(ImportFrom.TxtIFLineVATValue.Text) = 0 Then
                        If S3 = True Then
                            SubWriteError("Line VAT value must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATValue.Text)
                        End If
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineVATValue.Text))) = 0 Then
                        If S3 = True Then
                            SubWriteError("Line VAT value must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATValue.Text)
                        End If
                    Else
                        If IsNumeric(VarArray(ImportFrom.TxtIFLineVATValue.Text)) = False Then
                            SubWriteError("Line VAT value must be numeric   ", dline, ImportFrom.TxtIFLineVATValue.Text)
                        End If
                    End If

                    'check Line details
                    If IsDBNull(ImportFrom.TxtIFLineDetails.Text) Then
                    ElseIf ImportFrom.TxtIFLineDetails.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineDetails.Text) = 0 Then
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineDetails.Text))) = 0 Then
                    Else
                        ' Line details allow up to 255 characters, more than any other field here.
                        If Len(VarArray(ImportFrom.TxtIFLineDetails.Text)) > 255 Then
                            SubWriteError("Line details cannot be greater than 255 characters   ", dline, ImportFrom.TxtIFLineDetails.Text)
                        End If
                    End If

                    'check Line comment1
                    If IsDBNull(ImportFrom.TxtIFLineComment1.Text) Then
                    ElseIf ImportFrom.TxtIFLineComment1.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineComment1.Text) = 0 Then
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineComment1.Text))) = 0 Then
                    Else
                        ' Line comments one and two each allow at most 60 characters.
                        If Len(VarArray(ImportFrom.TxtIFLineComment1.Text)) > 60 Then
                            SubWriteError("Line comment 1 cannot be greater than 60 characters   ", dline, ImportFrom.TxtIFLineComment1.Text)
                        End If
                    End If

                    'check Line comment2
                    If IsDBNull(ImportFrom.TxtIFLineComment2.Text) Then
                    ElseIf ImportFrom.TxtIFLineComment2.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineComment2.Text) = 0 Then
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineComment2.Text))) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFLineComment2.Text)) > 60 Then
                            SubWriteError("Line comment2 cannot be greater than 60 characters   ", dline, ImportFrom.TxtIFLineComment2.Text)
                        End If
                    End If

                    'check Line Discount
                    If IsDBNull(ImportFrom.TxtIFLineDiscountPercentage.Text) Then
                    ElseIf ImportFrom.TxtIFLineDiscountPercentage.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineDiscountPercentage.Text) = 0 Then
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineDiscountPercentage.Text))) = 0 Then
                    Else
                        ' The percentage is turned into an amount using the quantity and price
                        ' already read. For example, quantity 4, price 2.50 and 10 percent give 4
                        ' times 2.50 times 10 over 100, which is 1.00. A quantity or price that
                        ' failed its checks is 0, so the amount is 0.
                        If IsNumeric(VarArray(ImportFrom.TxtIFLineDiscountPercentage.Text)) = False Then
                            SubWriteError("Line Discount percentage must be numeric   ", dline, ImportFrom.TxtIFLineDiscountPercentage.Text)
                        Else
                            LineDisc = (VarQuantity * VarPrice) * CDec(VarArray(ImportFrom.TxtIFLineDiscountPercentage.Text)) / 100
                        End If
                    End If

                    'check Line discount value
                    If IsDBNull(ImportFrom.TxtIFLineDiscountValue.Text) Then
                    ElseIf ImportFrom.TxtIFLineDiscountValue.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineDiscountValue.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFLineDiscountValue.Text)) = 0 Then
                    Else
                        ' A discount value cell replaces the percentage amount, because it is
                        ' assigned afterwards. Whichever value is left feeds the single limit
                        ' check at the end of the row.
                        If IsNumeric(VarArray(ImportFrom.TxtIFLineDiscountValue.Text)) = False Then
                            SubWriteError("Line Discount value must be numeric   ", dline, ImportFrom.TxtIFLineDiscountValue.Text)
                        Else
                            LineDisc = VarArray(ImportFrom.TxtIFLineDiscountValue.Text)
                        End If
                    End If

                    'check Line job ref /line info
                    If IsDBNull(ImportFrom.TxtIFLineJobRefLineInfo.Text) Then
                    ElseIf ImportFrom.TxtIFLineJobRefLineInfo.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineJobRefLineInfo.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFLineJobRefLineInfo.Text)) = 0 Then
                    Else
                        ' Line job reference, line order reference and units of sale allow 60, 30
                        ' and 8 characters respectively.
                        If Len(VarArray(ImportFrom.TxtIFLineJobRefLineInfo.Text)) > 60 Then
                            SubWriteError("Line job ref /line info cannot be more than 60 characters   ", dline, ImportFrom.TxtIFLineJobRefLineInfo.Text)
                        End If
                    End If

                    'check Line order reference
                    If IsDBNull(ImportFrom.TxtIFLineOrderReference) Then
                    ElseIf ImportFrom.TxtIFLineOrderReference.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineOrderReference.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFLineOrderReference.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFLineOrderReference.Text)) > 30 Then
                            SubWriteError("Line order reference cannot be more than 30 characters  ", dline, ImportFrom.TxtIFLineOrderReference.Text)
                        End If
                    End If

                    'check Line units of sale
                    If IsDBNull(ImportFrom.TxtIFLineUnits.Text) Then
                    ElseIf ImportFrom.TxtIFLineUnits.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineUnits.Text) = 0 Then
                    ElseIf Len(VarArray(ImportFrom.TxtIFLineUnits.Text)) = 0 Then
                    Else
                        If Len(VarArray(ImportFrom.TxtIFLineUnits.Text)) > 8 Then
                            SubWriteError("Line units of sale cannot be more than 8 characters   ", dline, ImportFrom.TxtIFLineUnits.Text)
                        End If
                    End If


                    'check line nominal code
                    If IsDBNull(ImportFrom.TxtIFLineNominalCode.Text) Then
                    ElseIf ImportFrom.TxtIFLineNominalCode.Text = Nothing Then
                    ElseIf Len(ImportFrom.TxtIFLineNominalCode.Text) = 0 Then
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineNominalCode.Text))) = 0 Then

                    Else

                        ' The line nominal code follows the same trimmed, 8-character,
                        ' ACCOUNT_TYPE rule as the carriage and global codes.
                        If Len(Trim(VarArray(ImportFrom.TxtIFLineNominalCode.Text))) > 8 Then
                            SubWriteError("Line nominal code cannot be larger than 8 characters   ", dline, ImportFrom.TxtIFLineNominalCode.Text)
                        Else
                            oNominalRecord.Fields.Item("account_ref").value = Trim(VarArray(ImportFrom.TxtIFLineNominalCode.Text))
                            If oNominalRecord.Find(False) Then
                                If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10) Then
                                Else
                                    SubWriteError("Line Nominal Code cannot be a control account or bank account   ", dline, ImportFrom.TxtIFLineNominalCode.Text)
                                End If
                            Else
                                SubWriteError("Line Nominal Code does not exist in Sage 50   ", dline, ImportFrom.TxtIFLineNominalCode.Text)
                            End If

                        End If
                    End If

                    'check line vat code
                    If IsDBNull(ImportFrom.TxtIFLineVATCode.Text) Then
                        ' A tax code is required only on S3 lines.
                        If S3 = True Then
                            SubWriteError("Tax Code must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                        End If
                    ElseIf ImportFrom.TxtIFLineVATCode.Text = Nothing Then
                        If S3 = True Then
                            SubWriteError("Tax Code must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                        End If
                    ElseIf Len(ImportFrom.TxtIFLineVATCode.Text) = 0 Then
                        If S3 = True Then
                            SubWriteError("Tax Code must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                        End If
                    ElseIf Len(Trim(VarArray(ImportFrom.TxtIFLineVATCode.Text))) = 0 Then
                        If S3 = True Then
                            SubWriteError("Tax Code must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                        End If
                    Else
                        ' Codes longer than three characters produce a finding only on S3 lines,
                        ' and then with the required-code message.
                        If Len(VarArray(ImportFrom.TxtIFLineVATCode.Text)) > 3 Then
                            If S3 = True Then
                                SubWriteError("Tax Code must be supplied for a S3 line   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                            End If
                        Else
                            If Mid$(VarArray(ImportFrom.TxtIFLineVATCode.Text), 1, 1).ToUpper <> "T" Then
                                If IsNumeric(VarArray(ImportFrom.TxtIFLineVATCode.Text)) = False Then
                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                                Else
                                    If CDec(VarArray(ImportFrom.TxtIFLineVATCode.Text)) > 99 Then
                                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                                    End If
                                End If
                            Else
                                If IsNumeric(Mid$(VarArray(ImportFrom.TxtIFLineVATCode.Text), 2, 3)) = False Then
                                    SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                                End If
                            End If

                        End If
                    End If

                    ' Limit check on the final discount. For example, quantity 2, price 5 and a
                    ' discount value of 12 give 12 against 10, so the row is reported. A discount
                    ' equal to the line value passes.
                    If LineDisc > (VarPrice * VarQuantity) Then
                        SubWriteError("Discount cannot be greater than line value   ", dline, ImportFrom.TxtIFLineVATCode.Text)
                    End If
                End If
                ' The progress bar and messages are refreshed again after every line, including
                ' skipped blank lines.
                PrgBar.Refresh()
                Application.DoEvents()
                PrgBar.Value = dline
            Loop


            ' Closing inside the Try releases the file after a normal run. The Close after the
            ' Catch covers the case where an exception ended the loop early.
            Try
                NextLine.Close()
            Catch exCLF As Exception
            End Try

        Catch ex As Exception
            ' Any unexpected exception ends the row loop, for example a failed conversion of a
            ' cell, a setting or a data-object value. Its message is reported together with the
            ' data-object error text and without a line number, and the end checks still run.
            SubWriteError(ex.Message & oSDO.lasterror.text, "", "")

        End Try

        Try
            NextLine.Close()
        Catch
        End Try
        PrgBar.Visible = False

' The end-of-file checks are also reached directly when the file cannot be opened. The last group
' never meets a key change inside the loop, so its format mix is tested here on the running
' counts.
CheckTotals:
        ' After the last key change the counts hold only the last group's rows. A final group of
        ' one P row and two S rows gives counts 1 and 2 and is reported with the final dline.
        If ProductFormatCount = 0 Or ServiceFormatCount = 0 Then
            'do nothing
        Else
            SubWriteError("Invoice cannot be both product and service format  ", dline, ARLineNumber)
        End If
        ' Blank trackers are seeded from the values of the last row read and then compared with
        ' those same values.
        If ARaccrefSoFar = "" Then
            ARaccrefSoFar = VarAccountRef
        End If
        If ARDateSoFar = "" Then
            ARDateSoFar = ARLineDate
        End If
        If ARNumberSoFar = "" Then
            ARNumberSoFar = ARLineNumber
        End If
        If ARInvoiceNoSoFar = "" Then
            ARInvoiceNoSoFar = VarInvoiceNo
        End If

        If ARaccrefSoFar <> VarAccountRef Then
            SubWriteError("Cannot have different customer accounts on the same invoice  ", dline, VarAccountRef)
        End If
        If ARDateSoFar <> ARLineDate Then
            SubWriteError("Cannot have different invoice dates on the same invoice  ", dline, ARLineDate)
        End If
        If ARNumberSoFar <> ARLineNumber Then
            SubWriteError("Cannot have different order numbers on the same invoice  ", dline, ARLineNumber)
        End If
        If ARInvoiceNoSoFar <> VarInvoiceNo Then
            SubWriteError("Cannot have different invoice numbers on the same invoice  ", dline, VarInvoiceNo)
        End If

        ARSoFar = VarGrouping
        ProductFormatCount = 0
        ServiceFormatCount = 0



        'close and dispose variables
        ImportFrom.Close()

        ' Drops the references to the data objects created at the start of the method. The next
        ' call creates new ones before it reads the file.
        oCostCode = Nothing
        oPurchaseRecord = Nothing
        oSalesRecord = Nothing
        oProject = Nothing
        oNominalRecord = Nothing
        oDepartment = Nothing
        oSplitData = Nothing
        oTransactionPost = Nothing
        oBankRecord = Nothing
        oInvoiceRecord = Nothing
        oSalesRecord = Nothing
        oStockRecord = Nothing
        oINVPost = Nothing
        oINVItem = Nothing
        oCustPricing = Nothing
        oCourierWWWData = Nothing
        NextLine = Nothing

    End Sub
End Class
