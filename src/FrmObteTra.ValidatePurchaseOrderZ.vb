' Checks a delimited purchase order import file row by row against the connected Sage 50 company,
' and reports each problem through SubWriteError with the physical line number and the mapped
' column. fValidatePurchaseOrderFileZ first creates its Sage data objects on oWS and reads the
' base currency and the special-code setting. It then counts the file's lines to size PrgBar,
' reopens the file, skips the heading lines and splits each remaining line into LineString. Column
' positions come from the TxtIF textboxes of a new frmPurchaseOrderStructureZ instance, and each
' header and line field is checked for length, type and existence in Sage. Projects and project
' cost codes may be created in Sage during this pass when the create option is ticked, and the
' shared Sage object references are cleared at LastStep.
Imports iO = System.IO
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Text
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.IO
Imports TalteVioEncryptions
Imports System.Math

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads TxtFileToImport.Text twice: the first pass only counts lines for the progress bar, and
    ''' the second validates. Nothing is returned. Validation findings go to SubWriteError, or to
    ''' SubWriteImportError when setup fails during a batch, while project progress notes go to
    ''' ListBoxBatchResults. A reported error never stops the remaining fields or rows, so one row
    ''' can report several problems. Only an exception ends the second pass early, and it is then
    ''' reported once.
    ''' </summary>
    Public Sub fValidatePurchaseOrderFileZ()

        '----------------------------------------------------------------------
        'opens the selected  purchase order csv file
        'and validates the header and line fields against sage
        '---------------------------------------------------------------------

        Dim LineIN As String
        ' Fields of the current row sit at indexes 1 to 400. Index 0 is never written and so stays
        ' empty, which makes a column mapping of 0 behave like a cell left blank in the file.
        Dim LineString(400) As String
        ' Physical line number of the line just read, counting heading lines and blank lines, so
        ' the row number passed to SubWriteError matches the line in the file. It also drives
        ' PrgBar.Value.
        Dim LinesIn As Integer
        Dim Fieldloop As Integer
        ' Characters of the field being built. It is reset after each comma and at the start of
        ' each row, so no text carries over between fields or rows.
        Dim DataString As String = ""
        ' Discount amount in currency, reset to 0 for each row and set from either the percentage
        ' column or the value column. It is compared with LineQuant * LineOnePr near the end of
        ' the row.
        Dim LineDiscount As Decimal = 0
        ' Quantity parsed from the file. It stays 0 when the column is missing or invalid, which
        ' makes the line value 0 in the discount checks.
        Dim LineQuant As Decimal = 0
        ' Unit price, taken from the file when the price column has a value, otherwise from
        ' supplier pricing in Sage for product lines.
        Dim LineOnePr As Decimal = 0
        Dim DocNum As Boolean = False
        Dim Comnt As Boolean = False
        Dim DCLink As Integer = 0
        Dim CurVal As Integer = 0
        ' Base currency number from the Sage setup record. A supplier whose CURRENCY differs from
        ' it must have a non-zero exchange rate.
        Dim BaseCurVal As Integer = 0
        Dim Linetax As Boolean = False
        Dim StatusTax As Boolean = True
        Dim StatusSrv As Boolean = False
        Dim Tax As Boolean = False
        Dim LineIsNumeris As Boolean = True
        ' Grouping values are appended here for every row, and the variable is declared once
        ' outside the loop. After two rows with grouping values A and B it holds AB.
        Dim Ordernum As String = ""
        ' A new instance of the column-mapping form. Each TxtIF textbox holds the 1-based column
        ' number of a field, and a blank textbox means that field is not in the file. The form is
        ' closed at LastStep.
        Dim frmMatchPOHeader1 As New frmPurchaseOrderStructureZ
        ' Set when this row's project exists or was just created. The cost code check reads it.
        Dim mProjExists As Boolean = False
        ' Written by both the supplier lookup and the stock lookup, so after a row it reflects
        ' whichever of them ran last.
        Dim mRecordFound As Boolean = False
        Dim mCourierFound As Boolean = False
        ' Line count from the first pass, used as PrgBar.Maximum.
        Dim mRecordsProcessed As Long = 0
        Dim mCurrentFIleName As String = ""
        Dim mDoneHeading As String = ""
        Dim mHeadertAx As Decimal = 0
        ' True when this row's format column holds S. Service rows need no product code but do
        ' need a description and a unit price.
        Dim mServiceFile As Boolean
        ' True when Sage setup allows the special product codes S1, S2 and S3.
        Dim mShowSpecialCodes As Boolean = False
        ' Set per row for S3, or for a stock item whose ITEM_TYPE is 2. Such lines must carry a
        ' description and a unit price.
        Dim mNonStockItem As Boolean = False
        ' Set per row for product code M. Such lines must carry a description.
        Dim mNoCostCode As Boolean = False


        ' Without a Sage connection the method returns at once, writing no error and touching
        ' neither the file nor the progress bar.
        If bConnectedToSage = False Then Exit Sub
        Try
            ' Each object created here is a shared reference used by the row checks below, and all
            ' of them are set to Nothing at LastStep. A failure in any CreateObject call or in the
            ' setup reads lands in the Catch below.
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oDepartment = oWS.CreateObject("Department")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oPOPRecord = oWS.CreateObject("POPRecord")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oProject = oWS.CreateObject("Project")
            oCostCode = oWS.CreateObject("ProjectCostCode")
            oProjectStatus = oWS.CreateObject("ProjectStatus")
            oTransactionPost = oWS.createobject("TransactionPost")
            oSplitData = oWS.createobject("SplitData")
            oBankRecord = oWS.createobject("BankRecord")
            oSetupData = oWS.CreateObject("SetupData")
            ' Opens the setup data and reads record 1 to pick up the base currency and the
            ' special-codes flag, then releases it, since nothing else from setup is used.
            oSetupData.open(0)
            oSetupData.Read(1)
            BaseCurVal = oSetupData("BASE_CURRENCY").value
            ' Only a stored value of 1 enables S1, S2 and S3 as product codes. Any other value
            ' leaves them rejected on every row.
            If oSetupData("INV_SHOW_SPECIAL_CODES").value = 1 Then mShowSpecialCodes = True
            oSetupData.close()
            oSetupData = Nothing
            oHeaderData = oWS.CreateObject("HeaderData")
            oPOPPost = oWS.CreateObject("POPPost")
            oCustPricing = oWS.CreateObject("Pricing")
            oCourierWWWData = oWS.createobject("CourierWWWData")

        Catch ex As Exception
            ' In a batch run the failure is written to a CSV in the Logon Failures subfolder of
            ' TxtBoxFailedPath, and the method returns without reaching LastStep. In an
            ' interactive run it is only reported and validation goes on.
            If bBatchInProgress Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim strFileName As String = ""
                Dim ErrRecord As String = ""
                ' The name joins year, month, day, hour, minute and second as plain numbers with
                ' no padding or separators. StreamWriter does not create folders, so the Logon
                ' Failures folder must already exist.
                strFileName = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                Dim sw As New System.IO.StreamWriter(strFileName)
                ErrRecord = "Unable to connect to Sage 50"
                sw.WriteLine(ErrRecord)
                ' Adds the Sage data objects' last error text as the second line of the log.
                sw.WriteLine(oSDO.LastError.text)
                sw.Close()
                sw.Dispose()
                sw = Nothing
                Exit Sub
            Else
                ' LinesIn is still 0 at this point, so the error carries row 0.
                SubWriteError("Cannot set data objects - connection to Sage failed", LinesIn, "")
            End If
        End Try

        Dim iFile As StreamReader
        Try
            ' If the file cannot be opened, the jump to LastStep happens before PrgBar is shown,
            ' so skipping PrgBar.Visible = False leaves nothing visible.
            iFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
        Catch ex As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo LastStep
        End Try
        Try
            ' The first pass only counts lines so that PrgBar.Maximum matches the second pass. Any
            ' read error is swallowed, leaving a partial count.
            While iFile.EndOfStream = False
                mRecordsProcessed = mRecordsProcessed + 1
                LineIN = iFile.ReadLine()
            End While
            iFile.Close()
        Catch ex As Exception
        End Try
        ' An empty file is reported but not abandoned. The second pass still opens it, and its
        ' loop simply never runs.
        If mRecordsProcessed = 0 Then SubWriteError("File is empty ", "", "")
        ' mRecordsProcessed is a Long and is narrowed to Integer here.
        PrgBar.Maximum = mRecordsProcessed

        PrgBar.Visible = True
        Try

            ' The file is reopened because the first reader was read to the end and closed.
            iFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            LinesIn = 0
            Fieldloop = 0
            If IsNumeric(frmMatchPOHeader1.TxtNoOfHeadingLines.Text) = True Then

                If frmMatchPOHeader1.TxtNoOfHeadingLines.Text <> "0" Then
                    For Fieldloop = 1 To CInt(frmMatchPOHeader1.TxtNoOfHeadingLines.Text)
                        LineIN = iFile.ReadLine()
                        LinesIn = LinesIn + 1
                    Next Fieldloop
                End If
            End If
            ' Second pass: each line is counted, split and checked, and an error on one field
            ' never skips the remaining fields of that row.
            While Not iFile.EndOfStream
                LinesIn = LinesIn + 1
                LineIN = ""
                DataString = ""
                Fieldloop = 0
                Array.Clear(LineString, 0, LineString.Length)
                ' LinesIn was already incremented, so the bar shows the number of the line about
                ' to be read.
                PrgBar.Value = LinesIn
                PrgBar.Refresh()
                ' DoEvents processes pending window messages, so the progress bar repaints and the
                ' form stays responsive during long files.
                System.Windows.Forms.Application.DoEvents()
                LineIN = iFile.ReadLine()
                ' Blank lines are skipped without any message, but they were already counted in
                ' LinesIn, so later row numbers still match the file.
                If Len(LineIN) > 0 Then

                    'parses the data fields into the LineString() array
                    'Experimental parsing routine for comma in names
                    '*******************************************************

                    If Len(LineIN) > 0 Then LineIN = ParseCommasInQuotes(LineIN)

                    '*******************************************************
                    For b As Integer = 1 To Len(LineIN)
                        ' Fields are 1-based: "A,,C" puts A in LineString(1), an empty string in
                        ' LineString(2) and C in LineString(3). LineString is cleared for each
                        ' row, so slots past this row's last field are empty.
                        ' A line with more than 400 commas runs past the array and ends the whole
                        ' run through the outer Catch.
                        If Mid(LineIN, b, 1) = "," Then
                            Fieldloop = Fieldloop + 1
                            LineString(Fieldloop) = DataString
                            DataString = ""
                        Else
                            DataString = DataString & Mid(LineIN, b, 1)
                        End If
                    Next b
                    ' Stores the text after the last comma, so n commas give n + 1 fields. A,B
                    ' fills indexes 1 and 2, and A, puts A at index 1 and an empty string at index
                    ' 2.
                    Fieldloop = Fieldloop + 1
                    LineString(Fieldloop) = DataString
                    ' Reset for each row; only a bad format letter sets it to False.
                    LineIsNumeris = True

                    'reset
                    mHeadertAx = 0
                    ' Per-row values are reset here so that a row which leaves a column out never
                    ' inherits the previous row's quantity, price, discount or format.
                    StatusTax = True
                    StatusSrv = False
                    LineDiscount = 0
                    LineOnePr = 0
                    LineQuant = 0
                    mServiceFile = False

                    ' Every mapped column below follows the same guard order: mapping textbox
                    ' unset, then field empty in this row, then the content rule. IsDBNull is only
                    ' true for DBNull.Value, and in VB a string compared with Nothing is equal
                    ' when it is empty, so an empty mapping textbox falls into the first Nothing
                    ' test. A mapping that is not a number makes CInt throw, which ends the whole
                    ' pass through the outer Catch.
                    If IsDBNull(frmMatchPOHeader1.TxtIFFormat.Text) Then

                    ElseIf frmMatchPOHeader1.TxtIFFormat.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFFormat.Text) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFFormat.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFFormat.Text))) > 1 Then
                        ' Any value longer than one character is rejected before the letter is
                        ' examined, so both SP and Service fail here.
                        SubWriteError("Format must be S for Service or P for Product", LinesIn, frmMatchPOHeader1.TxtIFFormat.Text)

                    Else

                        ' The comparison is upper-cased, so s and p are accepted as well.
                        Select Case UCase(LineString(CInt(frmMatchPOHeader1.TxtIFFormat.Text)))
                            Case "S"
                                mServiceFile = True
                            Case "P"
                                mServiceFile = False
                            Case Else

                                ' A single character other than S or P is reported, and
                                ' mServiceFile stays False, so the row is then checked as a
                                ' product line.
                                LineIsNumeris = False
                                SubWriteError("Format must be S for Service or P for Product", LinesIn, frmMatchPOHeader1.TxtIFFormat.Text)
                        End Select
                    End If

                    ' Optional field: a blank cell or an unmapped column passes silently, and only
                    ' a value of 31 characters or more is reported.
                    If IsDBNull(frmMatchPOHeader1.txtIFSupplierContact) Then

                    ElseIf frmMatchPOHeader1.txtIFSupplierContact.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.txtIFSupplierContact.Text) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.txtIFSupplierContact.Text))) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.txtIFSupplierContact.Text))) > 30 Then
                        SubWriteError("supplier contact cannot be more than 30 characters   ", LinesIn, frmMatchPOHeader1.txtIFSupplierContact.Text)
                    End If

                    ' Same pattern with a 60-character limit. This method checks the value for
                    ' nothing but length.
                    If IsDBNull(frmMatchPOHeader1.TxtIFSupplierOrderNo) Then

                    ElseIf frmMatchPOHeader1.TxtIFSupplierOrderNo.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFSupplierOrderNo.Text) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFSupplierOrderNo.Text))) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFSupplierOrderNo.Text))) > 60 Then
                        SubWriteError("supplier ordernumber cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFSupplierOrderNo.Text)

                    End If

                    ' Telephone number is optional and at most 30 characters. There is no check on
                    ' digits or format.
                    If IsDBNull(frmMatchPOHeader1.txtIFSupplierContact) Then

                    ElseIf frmMatchPOHeader1.TxtIFSupplierTelephoneNo.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFSupplierTelephoneNo.Text) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFSupplierTelephoneNo.Text))) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFSupplierTelephoneNo.Text))) > 30 Then
                        SubWriteError("supplier telephone cannot be more than 30 characters   ", LinesIn, frmMatchPOHeader1.TxtIFSupplierTelephoneNo.Text)

                    End If


                    ' Reference is limited to 7 characters, and this method makes no check that it
                    ' is unique in Sage.
                    If IsDBNull(frmMatchPOHeader1.TxtIFReference) Then

                    ElseIf frmMatchPOHeader1.TxtIFReference.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFReference.Text) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFReference.Text))) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFReference.Text))) > 7 Then
                        SubWriteError("Ref cannot be more than 7 characters   ", LinesIn, frmMatchPOHeader1.TxtIFReference.Text)

                    End If

                    ' Supplier account is one of two columns, along with line quantity, that must
                    ' be mapped. An unmapped column or an empty cell is reported on every row,
                    ' unlike optional fields.
                    If IsDBNull(frmMatchPOHeader1.TxtIFAccountReference.Text) Then
                        SubWriteError("Must specify location of  Supplier account ref in file   ", LinesIn, "")

                    ElseIf frmMatchPOHeader1.TxtIFAccountReference.Text = Nothing Then
                        SubWriteError("Must specify location of Supplier account ref in file   ", LinesIn, "")

                    ElseIf Len(frmMatchPOHeader1.TxtIFAccountReference.Text) = 0 Then
                        SubWriteError("Must specify location of Supplier account ref in file   ", LinesIn, "")

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFAccountReference.Text))) = 0 Then
                        SubWriteError("Supplier Account Ref not supplied  ", LinesIn, frmMatchPOHeader1.TxtIFAccountReference.Text)

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFAccountReference.Text))) > 8 Then
                        SubWriteError("Supplier Account Ref cannot be larger than 8 characters   ", LinesIn, frmMatchPOHeader1.TxtIFAccountReference.Text)
                    Else

                        'read supplier record
                        oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = LineString(CInt(frmMatchPOHeader1.TxtIFAccountReference.Text))
                        ' Looks up the supplier by the ACCOUNT_REF just set. That ACCOUNT_REF on
                        ' oPurchaseRecord is also what the supplier-pricing call further down
                        ' passes.
                        If oPurchaseRecord.Find(False) Then
                            mRecordFound = True
                            CurVal = oPurchaseRecord.fields.item("CURRENCY").value
                            ' Foreign-currency suppliers need a non-zero exchange rate. The
                            ' currency record is read at position CURRENCY + 1, so a supplier
                            ' currency of 2 reads record 3. Convert.ToByte throws for a CURRENCY
                            ' above 255, which ends the pass.
                            If CurVal <> BaseCurVal Then
                                oCurrencyCodeData.Read(Convert.ToByte(oPurchaseRecord.Fields.Item("CURRENCY").Value) + 1)
                                If oCurrencyCodeData.fields.item("EXCHANGE_RATE").value = 0 Then
                                    SubWriteError("Exchange rate must be set", LinesIn, frmMatchPOHeader1.TxtIFAccountReference.Text)
                                End If
                            End If
                        Else
                            SubWriteError("Supplier Account Ref does not exist in Sage 50   ", LinesIn, frmMatchPOHeader1.TxtIFAccountReference.Text)
                            mRecordFound = False

                        End If

                    End If

                    ' Line quantity must always be mapped and present, and it must pass IsNumeric.
                    ' IsNumeric accepts decimals such as 2.5 and negatives such as -1, so zero and
                    ' negative quantities pass.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineQuantity.Text) Then
                        SubWriteError("Must specify location of Line quantity in file   ", LinesIn, "")

                    ElseIf frmMatchPOHeader1.TxtIFLineQuantity.Text = Nothing Then
                        SubWriteError("Must specify location of line quantity in file   ", LinesIn, "")

                    ElseIf Len(frmMatchPOHeader1.TxtIFLineQuantity.Text) = 0 Then
                        SubWriteError("Must specify location of line quantity in file   ", LinesIn, "")

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineQuantity.Text))) = 0 Then
                        SubWriteError("Line quantity not supplied  ", LinesIn, frmMatchPOHeader1.TxtIFLineQuantity.Text)

                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFLineQuantity.Text))) Then
                        SubWriteError("Line quantity must be numeric  ", LinesIn, frmMatchPOHeader1.TxtIFLineQuantity.Text)
                    Else
                        ' The numeric text is converted implicitly to Decimal. LineQuant stays 0
                        ' on every error path above.
                        LineQuant = LineString(CInt(frmMatchPOHeader1.TxtIFLineQuantity.Text))
                    End If

                    ' Both flags are cleared before the product check because the description and
                    ' unit price rules below read them.
                    mNonStockItem = False
                    mNoCostCode = False

                    If IsDBNull(frmMatchPOHeader1.TxtIFLineProductCode.Text) Then
                        ' For service rows a product code is optional, so a missing mapping or an
                        ' empty cell is only reported for product rows.
                        If mServiceFile = False Then SubWriteError("Must specify location of product code in file  ", LinesIn, "")

                    ElseIf frmMatchPOHeader1.TxtIFLineProductCode.Text = Nothing Then
                        If mServiceFile = False Then SubWriteError("Must specify location of product code in file   ", LinesIn, "")

                    ElseIf Len(frmMatchPOHeader1.TxtIFLineProductCode.Text) = 0 Then
                        If mServiceFile = False Then SubWriteError("Must specify location of product code in file   ", LinesIn, "")

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineProductCode.Text))) = 0 Then
                        If mServiceFile = False Then SubWriteError("Line product code not supplied  ", LinesIn, frmMatchPOHeader1.TxtIFLineProductCode.Text)
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineProductCode.Text))) > 30 Then
                        ' The 30-character limit applies to service rows as well as product rows.
                        SubWriteError("Product Code cannot be larger than 30 characters   ", LinesIn, frmMatchPOHeader1.TxtIFLineProductCode.Text)

                    Else
                        ' S1, S2 and S3 bypass the stock lookup and are only allowed when the
                        ' setup flag enables special codes. Otherwise the message is written for
                        ' each row that uses them.
                        Select Case UCase(LineString(CInt(frmMatchPOHeader1.TxtIFLineProductCode.Text)))
                            Case "S1"
                                If mShowSpecialCodes = False Then
                                    SubWriteError("Product Code cannot be S1 - settings not set for speical codes   ", LinesIn, frmMatchPOHeader1.TxtIFLineProductCode.Text)
                                End If

                            Case "S2"
                                If mShowSpecialCodes = False Then
                                    SubWriteError("Product Code cannot be S2 - settings not set for speical codes   ", LinesIn, frmMatchPOHeader1.TxtIFLineProductCode.Text)
                                End If

                            Case "S3"
                                If mShowSpecialCodes = False Then
                                    SubWriteError("Product Code cannot be S3 - settings not set for speical codes   ", LinesIn, frmMatchPOHeader1.TxtIFLineProductCode.Text)
                                End If
                                ' S3 is also treated as non-stock, which makes the description and
                                ' unit price mandatory for this row.
                                mNonStockItem = True

                            Case "M"
                                ' M skips the stock lookup and only makes the description
                                ' mandatory.
                                mNoCostCode = True
                            Case Else
                                ' Any other code must exist as a stock record. The STOCK_CODE set
                                ' here is also what the supplier-pricing call below passes.
                                oStockRecord.Fields.Item("STOCK_CODE").Value = LineString(CInt(frmMatchPOHeader1.TxtIFLineProductCode.Text))
                                If oStockRecord.Find(False) Then
                                    mRecordFound = True
                                    ' ITEM_TYPE 2 is treated like S3: the description and unit
                                    ' price become mandatory.
                                    If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then mNonStockItem = True
                                Else
                                    SubWriteError("Product Code does not exist in Sage 50   ", LinesIn, frmMatchPOHeader1.TxtIFLineProductCode.Text)
                                    mRecordFound = False

                                End If
                        End Select
                    End If

                    ' Description is mandatory when the row is a service row, uses code M, or is
                    ' non-stock (S3 or ITEM_TYPE 2). Otherwise an empty description is allowed,
                    ' and any description is limited to 60 characters.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineDescription.Text) Then
                        If mServiceFile = True Or mNoCostCode = True Or mNonStockItem = True Then SubWriteError("Must specify location of line description in file  ", LinesIn, "")

                    ElseIf frmMatchPOHeader1.TxtIFLineDescription.Text = Nothing Then
                        If mServiceFile = True Or mNoCostCode = True Or mNonStockItem = True Then SubWriteError("Must specify location of line description in file  ", LinesIn, "")

                    ElseIf Len(frmMatchPOHeader1.TxtIFLineDescription.Text) = 0 Then
                        If mServiceFile = True Or mNoCostCode = True Or mNonStockItem = True Then SubWriteError("Must specify location of line description in file  ", LinesIn, "")

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineDescription.Text))) = 0 Then
                        If mServiceFile = True Or mNoCostCode = True Or mNonStockItem = True Then SubWriteError("Must specify location of line description in file  ", LinesIn, "")

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineDescription.Text))) > 60 Then
                        SubWriteError("Line Description cannot be larger than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFLineDescription.Text)

                    End If

                    'if a price has been supplied then use it
                    'else get the supplier price from sage

                    If IsDBNull(frmMatchPOHeader1.TxtIFLineUnitPrice.Text) Then
                        ' With no price in the file, service and non-stock rows are reported, and
                        ' other rows take the supplier's unit price from Sage pricing.
                        If mServiceFile = True Or mNonStockItem = True Then
                            SubWriteError("Must specify location of line unit price in file  ", LinesIn, "")
                        Else
                            ' supplierunitprice is given the ACCOUNT_REF and STOCK_CODE currently
                            ' set on oPurchaseRecord and oStockRecord. The result therefore
                            ' depends on the supplier and stock steps above having run for this
                            ' row.
                            LineOnePr = oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value))
                        End If

                    ElseIf frmMatchPOHeader1.TxtIFLineUnitPrice.Text = Nothing Then
                        If mServiceFile = True Or mNonStockItem = True Then
                            SubWriteError("Must specify location of line unit price in file  ", LinesIn, "")
                        Else
                            LineOnePr = oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value))
                        End If

                    ElseIf Len(frmMatchPOHeader1.TxtIFLineUnitPrice.Text) = 0 Then
                        If mServiceFile = True Or mNonStockItem = True Then
                            SubWriteError("Must specify location of line unit price in file  ", LinesIn, "")
                        Else
                            LineOnePr = oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref")), CStr(oStockRecord("STOCK_CODE")))
                        End If

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineUnitPrice.Text))) = 0 Then
                        If mServiceFile = True Or mNonStockItem = True Then
                            SubWriteError("Must specify location of line unit price in file  ", LinesIn, "")
                        Else
                            LineOnePr = oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref")), CStr(oStockRecord("STOCK_CODE")))
                        End If
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFLineUnitPrice.Text))) Then
                        ' A price that is present but not numeric is reported, and LineOnePr stays
                        ' 0, which makes the line value 0 in the discount check.
                        SubWriteError("Line unit price must be numeric  ", LinesIn, frmMatchPOHeader1.TxtIFLineUnitPrice.Text)
                    Else
                        ' A price from the file always takes precedence over Sage pricing,
                        ' including a price of 0.
                        LineOnePr = LineString(CInt(frmMatchPOHeader1.TxtIFLineUnitPrice.Text))
                    End If

                    ' Lets the UI process messages between the line checks and the project checks,
                    ' which may call Sage to create records.
                    System.Windows.Forms.Application.DoEvents()

                    ' Cleared for each row before the project check, because the cost code check
                    ' below relies on it.
                    mProjExists = False
                    ' Project is optional. Because of Trim, a cell of only spaces counts as no
                    ' project, but the length check uses the untrimmed text.
                    If String.IsNullOrEmpty(frmMatchPOHeader1.TxtIFProject.Text) Then

                    ElseIf String.IsNullOrEmpty(Trim(LineString(CInt(frmMatchPOHeader1.TxtIFProject.Text)))) Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFProject.Text))) > 12 Then
                        SubWriteError("Project reference cannot be more than 12 characters ", LinesIn, frmMatchPOHeader1.TxtIFProject.Text)
                    Else
                        'This means we need to check its existence in project file

                        If oProject.Load(LineString(CInt(frmMatchPOHeader1.TxtIFProject.Text))) = False Then

                            ' With the create box unticked, a missing project is an error and a
                            ' note is added to ListBoxBatchResults.
                            If frmMatchPOHeader1.ChkCreateProject.Checked = False Then
                                SubWriteError("Project reference does not exist in Sage 50 ", LinesIn, frmMatchPOHeader1.TxtIFProject.Text)
                                ListBoxBatchResults.Items.Add("Draroria - Project does not exist and not ticked to create " & LinesIn)

                            Else 'lets try and create the project

                                ' Creating the project writes to Sage during validation. Once
                                ' Update succeeds, nothing in this method removes the project,
                                ' even if this row or later rows fail other checks.
                                ListBoxBatchResults.Items.Add("Draroria - creating new project " & LinesIn)
                                ' Reference, name and description are all set to the same cell
                                ' value.
                                oProject.Reference = LineString(CInt(frmMatchPOHeader1.TxtIFProject.Text))
                                oProject.Name = LineString(CInt(frmMatchPOHeader1.TxtIFProject.Text))
                                oProject.Description = LineString(CInt(frmMatchPOHeader1.TxtIFProject.Text))
                                ' Status 1 is loaded and applied when Load succeeds. Otherwise
                                ' this code leaves Status unset.
                                If oProjectStatus.Load(1) Then
                                    oProject.Status = oProjectStatus
                                    ListBoxBatchResults.Items.Add("Draroria - Project load status set to 1 - row " & LinesIn)
                                End If
                                ' The new project runs from today for twelve months.
                                oProject.StartDate = Today
                                oProject.EndDate = Date.Today.AddMonths(12)

                                ' Only a successful Update marks the project as existing, and the
                                ' cost code check depends on that.
                                If oProject.Update Then
                                    mProjExists = True
                                    ListBoxBatchResults.Items.Add("Draroria - Project Added row " & LinesIn)

                                Else

                                    ListBoxBatchResults.Items.Add("Draroria - Project Addition failed row " & LinesIn)
                                    SubWriteError("Project reference does not exist in Sage 50, could not create ", LinesIn, frmMatchPOHeader1.TxtIFProject.Text)
                                End If

                            End If

                        Else
                            ' An existing project must also allow postings through its status, or
                            ' the row is reported. mProjExists is True either way.
                            ListBoxBatchResults.Items.Add("Draroria - Project Already exists row " & LinesIn)
                            mProjExists = True

                            If oProject.status.postings = False Then
                                SubWriteError("Line Project not set to allow postings ", LinesIn, frmMatchPOHeader1.TxtIFProject.Text)
                                ListBoxBatchResults.Items.Add("Draroria - Project does not allow postings " & LinesIn)
                            End If

                        End If

                    End If

                    ' When a project was found or created, the cost code column must be mapped. An
                    ' empty cost code cell in a mapped column is still accepted.
                    If String.IsNullOrEmpty(frmMatchPOHeader1.TxtIFCostCode.Text) Then
                        If mProjExists = True Then SubWriteError("Project cost code cannot be blank if project supplied ", LinesIn, frmMatchPOHeader1.TxtIFCostCode.Text)
                    ElseIf String.IsNullOrEmpty(Trim(LineString(CInt(frmMatchPOHeader1.TxtIFCostCode.Text)))) Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFCostCode.Text))) > 8 Then
                        SubWriteError("Project cost code reference cannot be more than 8 characters ", LinesIn, frmMatchPOHeader1.TxtIFCostCode.Text)

                    Else
                        ' A cost code without a usable project is an error, including when
                        ' creating the project failed or its reference was too long.
                        If mProjExists = False Then
                            SubWriteError("Cost code needs a valid project", LinesIn, frmMatchPOHeader1.TxtIFCostCode.Text)

                        ElseIf oCostCode.Load(LineString(CInt(frmMatchPOHeader1.TxtIFCostCode.Text))) = False Then
                            ' The same create-project box also controls creating a missing cost
                            ' code, with reference and description both set to the cell value. A
                            ' successful Update produces no message.
                            If frmMatchPOHeader1.ChkCreateProject.Checked = False Then
                                SubWriteError("Project cost code reference does not exist in Sage 50 ", LinesIn, frmMatchPOHeader1.TxtIFCostCode.Text)
                            Else
                                oCostCode.Reference = LineString(CInt(frmMatchPOHeader1.TxtIFCostCode.Text))
                                oCostCode.Description = LineString(CInt(frmMatchPOHeader1.TxtIFCostCode.Text))
                                If oCostCode.Update Then
                                Else
                                    SubWriteError("Project cost code reference does not exist in Sage 50, cannot create ", LinesIn, frmMatchPOHeader1.TxtIFCostCode.Text)
                                End If

                            End If

                        End If

                    End If

                    ' Carriage department is optional. When present it must be numeric and at most
                    ' 999. Negative values pass, and a value too large for Integer makes CInt
                    ' throw, ending the pass through the outer Catch.
                    If String.IsNullOrEmpty(frmMatchPOHeader1.TxtIFCarriageDepartment.Text) Then

                    ElseIf String.IsNullOrEmpty(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageDepartment.Text))) Then

                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageDepartment.Text))) Then
                        SubWriteError("Carriage Department must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageDepartment.Text)
                    ElseIf CInt(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageDepartment.Text))) > 999 Then
                        SubWriteError("Carriage Department must in range 0 to 999   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageDepartment.Text)
                    End If

                    ' Carriage net and carriage VAT are only checked for being numeric. Their sign
                    ' and their relation to each other are not checked.
                    If String.IsNullOrEmpty(frmMatchPOHeader1.TxtIFCarriageNet.Text) Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageNet.Text))) = 0 Then

                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageNet.Text))) Then
                        SubWriteError("Carriage Net must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageNet.Text)
                    End If


                    If String.IsNullOrEmpty(frmMatchPOHeader1.TxtIFCarriageVATValue.Text) Then

                    ElseIf String.IsNullOrEmpty(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageVATValue.Text))) Then
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageVATValue.Text))) Then
                        SubWriteError("Carriage VAT value must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageVATValue.Text)
                    End If

                    ' Carriage nominal code is optional. When given it must be at most 8
                    ' characters and must exist as a nominal record.
                    If IsDBNull(frmMatchPOHeader1.TxtIFCarriageNominalCode.Text) Then

                    ElseIf frmMatchPOHeader1.TxtIFCarriageNominalCode.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFCarriageNominalCode.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageNominalCode.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageNominalCode.Text))) > 8 Then
                        SubWriteError("Carriage nominal code cannot be larger than 8 characters   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageNominalCode.Text)
                    Else

                        'READ CARRAGE NOMINAL record
                        oNominalRecord.Fields.Item("ACCOUNT_REF").Value = LineString(CInt(frmMatchPOHeader1.TxtIFCarriageNominalCode.Text))
                        If oNominalRecord.Find(False) Then
                            ' Only ACCOUNT_TYPE 1, or ACCOUNT_TYPE 4 with controltype 10, is
                            ' accepted, and every other combination is reported. oNominalRecord is
                            ' reused by the line nominal check later in the row.
                            If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10) Then
                                'must be allowed
                            Else
                                SubWriteError("Carriage Nominal Code cannot be a control account or bank account   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageNominalCode.Text)
                            End If
                        Else
                            SubWriteError("Carriage Nominal Code does not exist in Sage 50   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageNominalCode.Text)

                        End If
                    End If

                    ' Tax code rule: at most 3 characters, first character T in either case, and
                    ' the rest numeric. T1 and t20 pass and X1 fails. A bare T fails because the
                    ' empty remainder is not numeric. A code longer than 3 characters, such as
                    ' T100, matches the empty length branch and passes without a message.
                    If IsDBNull(frmMatchPOHeader1.TxtIFCarriageVATCode.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFCarriageVATCode.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFCarriageVATCode.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageVATCode.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFCarriageVATCode.Text))) > 3 Then

                    ElseIf Mid((LineString(CInt(frmMatchPOHeader1.TxtIFCarriageVATCode.Text))), 1, 1).ToUpper <> "T" Then
                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageVATCode.Text)
                    ElseIf Not IsNumeric(Mid((LineString(CInt(frmMatchPOHeader1.TxtIFCarriageVATCode.Text))), 2, 3)) Then
                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", LinesIn, frmMatchPOHeader1.TxtIFCarriageVATCode.Text)

                    End If

                    ' Consignment number is optional, with a 30-character limit.
                    If IsDBNull(frmMatchPOHeader1.TxtIFConsignmentNo) Then
                    ElseIf frmMatchPOHeader1.TxtIFConsignmentNo.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFConsignmentNo.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFConsignmentNo.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFConsignmentNo.Text))) > 30 Then
                        SubWriteError("Consignment Number cannot be more than 30 characters   ", LinesIn, frmMatchPOHeader1.TxtIFConsignmentNo.Text)

                    End If

                    ' Courier is optional. When given, it must match the NAME of a courier record,
                    ' ignoring case and surrounding spaces.
                    If IsDBNull(frmMatchPOHeader1.TxtIFCourier) Then
                    ElseIf frmMatchPOHeader1.TxtIFCourier.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFCourier.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFCourier.Text))) = 0 Then
                    Else

                        'so get courier record from courier setup table

                        oCourierWWWData.Open(0)
                        ' For each row that names a courier, the courier table is opened, scanned
                        ' from record 1 to Count, stopping at the first match, and then closed.
                        mCourierFound = False
                        For x As Integer = 1 To oCourierWWWData.Count
                            oCourierWWWData.Read(x)
                            If UCase(Trim(oCourierWWWData.Fields.Item("NAME").Value)) = UCase(Trim(LineString(CInt(frmMatchPOHeader1.TxtIFCourier.Text)))) Then
                                mCourierFound = True
                                Exit For
                            End If
                        Next
                        oCourierWWWData.close()
                        If mCourierFound = False Then SubWriteError("Courier not found in Sage   ", LinesIn, frmMatchPOHeader1.TxtIFCourier.Text)
                    End If

                    ' IsDate follows the current culture's date rules, so the same text can pass
                    ' or fail depending on regional settings. The date is not otherwise
                    ' range-checked.
                    If IsDBNull(frmMatchPOHeader1.TxtIFDate) Then
                    ElseIf frmMatchPOHeader1.TxtIFDate.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDate.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDate.Text))) = 0 Then
                    ElseIf Not IsDate(LineString(CInt(frmMatchPOHeader1.TxtIFDate.Text))) Then
                        SubWriteError("Order Date must be  a valid date", LinesIn, frmMatchPOHeader1.TxtIFDate.Text)


                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFDeliveryAddress1) Then
                    ElseIf frmMatchPOHeader1.TxtIFDeliveryAddress1.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDeliveryAddress1.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress1.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress1.Text))) > 60 Then
                        SubWriteError("Delivery Address1 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFDeliveryAddress1.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFDeliveryAddress2) Then
                    ElseIf frmMatchPOHeader1.TxtIFDeliveryAddress2.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDeliveryAddress2.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress2.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress2.Text))) > 60 Then
                        SubWriteError("Delivery Address2 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFDeliveryAddress2.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFDeliveryAddress3) Then
                    ElseIf frmMatchPOHeader1.TxtIFDeliveryAddress3.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDeliveryAddress3.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress3.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress3.Text))) > 60 Then
                        SubWriteError("Delivery Address3 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFDeliveryAddress3.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFDeliveryAddress4) Then
                    ElseIf frmMatchPOHeader1.TxtIFDeliveryAddress4.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDeliveryAddress4.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress4.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress4.Text))) > 60 Then
                        SubWriteError("Delivery Address4 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFDeliveryAddress4.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFDeliveryAddress5) Then
                    ElseIf frmMatchPOHeader1.TxtIFDeliveryAddress5.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDeliveryAddress5.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress5.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress5.Text))) > 60 Then
                        SubWriteError("Delivery Address5 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFDeliveryAddress5.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFDeliveryAddress6) Then
                    ElseIf frmMatchPOHeader1.TxtIFDeliveryAddress6.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDeliveryAddress6.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress6.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDeliveryAddress6.Text))) > 60 Then
                        SubWriteError("Delivery Address6 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFDeliveryAddress6.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFInvoiceAddress1) Then
                    ElseIf frmMatchPOHeader1.TxtIFInvoiceAddress1.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFInvoiceAddress1.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress1.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress1.Text))) > 60 Then
                        SubWriteError("Invoice Address1 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFInvoiceAddress1.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFInvoiceAddress2) Then
                    ElseIf frmMatchPOHeader1.TxtIFInvoiceAddress2.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFInvoiceAddress2.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress2.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress2.Text))) > 60 Then
                        SubWriteError("Invoice Address2 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFInvoiceAddress2.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFInvoiceAddress3) Then
                    ElseIf frmMatchPOHeader1.TxtIFInvoiceAddress3.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFInvoiceAddress3.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress3.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress3.Text))) > 60 Then
                        SubWriteError("Invoice Address3 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFInvoiceAddress3.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFInvoiceAddress4) Then
                    ElseIf frmMatchPOHeader1.TxtIFInvoiceAddress4.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFInvoiceAddress4.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress4.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress4.Text))) > 60 Then
                        SubWriteError("Invoice Address4 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFInvoiceAddress4.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFInvoiceAddress5) Then
                    ElseIf frmMatchPOHeader1.TxtIFInvoiceAddress5.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFInvoiceAddress5.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress5.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress5.Text))) > 60 Then
                        SubWriteError("Invoice Address5 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFInvoiceAddress5.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFInvoiceAddress6) Then
                    ElseIf frmMatchPOHeader1.TxtIFInvoiceAddress6.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFInvoiceAddress6.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress6.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFInvoiceAddress6.Text))) > 60 Then
                        SubWriteError("Invoice Address6 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFInvoiceAddress6.Text)

                    End If

                    ' Due date is only checked for being a date. It is not compared with the order
                    ' date.
                    If IsDBNull(frmMatchPOHeader1.TxtIFDueDate) Then
                    ElseIf frmMatchPOHeader1.TxtIFDueDate.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDueDate.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDueDate.Text))) = 0 Then
                    ElseIf Not IsDate(LineString(CInt(frmMatchPOHeader1.TxtIFDueDate.Text))) Then
                        SubWriteError("Order due date must be a valid date", LinesIn, frmMatchPOHeader1.TxtIFDueDate.Text)

                    End If

                    ' DUNS number is checked only for length, at most 9 characters.
                    If IsDBNull(frmMatchPOHeader1.TxtIFDUNSNumber) Then
                    ElseIf frmMatchPOHeader1.TxtIFDUNSNumber.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFDUNSNumber.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDUNSNumber.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFDUNSNumber.Text))) > 9 Then
                        SubWriteError("DUNS Ref cannot be more than 9 characters   ", LinesIn, frmMatchPOHeader1.TxtIFDUNSNumber.Text)

                    End If

                    ' Notes 1 to 3 are each optional and at most 60 characters.
                    If IsDBNull(frmMatchPOHeader1.TxtIFNotes1) Then
                    ElseIf frmMatchPOHeader1.TxtIFNotes1.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFNotes1.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFNotes1.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFNotes1.Text))) > 60 Then
                        SubWriteError("Notes1 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFNotes1.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFNotes2) Then
                    ElseIf frmMatchPOHeader1.TxtIFNotes2.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFNotes2.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFNotes2.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFNotes2.Text))) > 60 Then
                        SubWriteError("Notes2 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFNotes2.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFNotes3) Then
                    ElseIf frmMatchPOHeader1.TxtIFNotes3.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFNotes3.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFNotes3.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFNotes3.Text))) > 60 Then
                        SubWriteError("Notes3 cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFNotes3.Text)

                    End If

                    ' Settlement days and settlement discount are only checked for being numeric,
                    ' so negative or fractional values pass.
                    If IsDBNull(frmMatchPOHeader1.TxtIFSettlementDays) Then
                    ElseIf frmMatchPOHeader1.TxtIFSettlementDays.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFSettlementDays.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFSettlementDays.Text))) = 0 Then
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFSettlementDays.Text))) Then
                        SubWriteError("Settlement days must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFSettlementDays.Text)
                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFSettlementDiscPercentage) Then
                    ElseIf frmMatchPOHeader1.TxtIFSettlementDiscPercentage.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFSettlementDiscPercentage.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFSettlementDiscPercentage.Text))) = 0 Then
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFSettlementDiscPercentage.Text))) Then
                        SubWriteError("Settlement discount % must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFSettlementDiscPercentage.Text)

                    Else

                    End If

                    ' Grouping columns 1 to 5 are not validated. Their trimmed values are appended
                    ' to Ordernum in that order.
                    If IsDBNull(frmMatchPOHeader1.TxtIFGrouping1) Then
                    ElseIf frmMatchPOHeader1.TxtIFGrouping1.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFGrouping1.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping1.Text))) = 0 Then
                    Else
                        Ordernum = Ordernum & Trim(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping1.Text)))
                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFGrouping2) Then
                    ElseIf frmMatchPOHeader1.TxtIFGrouping2.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFGrouping2.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping2.Text))) = 0 Then
                    Else
                        Ordernum = Ordernum & Trim(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping2.Text)))
                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFGrouping3) Then
                    ElseIf frmMatchPOHeader1.TxtIFGrouping3.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFGrouping3.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping3.Text))) = 0 Then
                    Else
                        Ordernum = Ordernum & Trim(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping3.Text)))
                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFGrouping4) Then
                    ElseIf frmMatchPOHeader1.TxtIFGrouping4.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFGrouping4.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping4.Text))) = 0 Then
                    Else
                        Ordernum = Ordernum & Trim(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping4.Text)))
                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFGrouping5) Then
                    ElseIf frmMatchPOHeader1.TxtIFGrouping5.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFGrouping5.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping5.Text))) = 0 Then
                    Else
                        Ordernum = Ordernum & Trim(LineString(CInt(frmMatchPOHeader1.TxtIFGrouping5.Text)))
                    End If


                    ' Line department follows the carriage department rule: numeric, at most 999,
                    ' negatives pass, and a value outside Integer range throws.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineDepartment.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineDepartment.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineDepartment.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineDepartment.Text))) = 0 Then
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFLineDepartment.Text))) Then
                        SubWriteError("Line Department must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFLineDepartment.Text)
                    ElseIf CInt(LineString(CInt(frmMatchPOHeader1.TxtIFLineDepartment.Text))) > 999 Then
                        SubWriteError("Line Department must in range 0 to 999   ", LinesIn, frmMatchPOHeader1.TxtIFLineDepartment.Text)
                    End If

                    ' Line VAT value is only checked for being numeric. It is not compared with
                    ' the line's net value or tax code.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineVATValue.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineVATValue.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineVATValue.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineVATValue.Text))) = 0 Then
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFLineVATValue.Text))) Then
                        SubWriteError("Line VAT value must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFLineVATValue.Text)
                    End If

                    ' Line details allow up to 255 characters, the longest limit in this method.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineDetails.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineDetails.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineDetails.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineDetails.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineDetails.Text))) > 255 Then
                        SubWriteError("Line details cannot be greater than 255 characters   ", LinesIn, frmMatchPOHeader1.TxtIFLineDetails.Text)

                    End If

                    ' Line comments 1 and 2 are each optional and limited to 60 characters.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineComment1.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineComment1.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineComment1.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineComment1.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineComment1.Text))) > 60 Then
                        SubWriteError("Line comment 1 cannot be greater than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFLineComment1.Text)

                    End If

                    If IsDBNull(frmMatchPOHeader1.TxtIFLineComment2.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineComment2.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineComment2.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineComment2.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineComment2.Text))) > 60 Then
                        SubWriteError("Line comment2 cannot be greater than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFLineComment2.Text)

                    End If


                    ' A discount percentage is turned into an amount using this row's price and
                    ' quantity, so this check must stay after both have been read.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineDiscountPercentage.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineDiscountPercentage.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineDiscountPercentage.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineDiscountPercentage.Text))) = 0 Then
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFLineDiscountPercentage.Text))) Then
                        SubWriteError("Line Discount percentage must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFLineDiscountPercentage.Text)
                    Else
                        ' Example: price 10, quantity 3 and 5 percent give 10 * 3 * 5 / 100 = 1.5.
                        ' CDec converts the cell text to Decimal for the product.
                        LineDiscount = (LineOnePr * LineQuant * CDec(LineString(CInt(frmMatchPOHeader1.TxtIFLineDiscountPercentage.Text)))) / 100
                    End If

                    ' When both the percentage and value columns hold numbers, the value read here
                    ' replaces the amount from the percentage.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineDiscountValue.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineDiscountValue.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineDiscountValue.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineDiscountValue.Text))) = 0 Then
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFLineDiscountValue.Text))) Then
                        SubWriteError("Line Discount value must be numeric   ", LinesIn, frmMatchPOHeader1.TxtIFLineDiscountValue.Text)
                    Else
                        'linediscount value or pecentage are mutually exclusive
                        LineDiscount = LineString(CInt(frmMatchPOHeader1.TxtIFLineDiscountValue.Text))
                    End If

                    ' Line due date is optional and only checked with IsDate.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineDueDate.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineDueDate.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineDueDate.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineDueDate.Text))) = 0 Then
                    ElseIf Not IsDate(LineString(CInt(frmMatchPOHeader1.TxtIFLineDueDate.Text))) Then
                        SubWriteError("Line Due date must be a valid date   ", LinesIn, frmMatchPOHeader1.TxtIFLineDueDate.Text)

                    End If

                    ' Job reference or line information is optional, at most 60 characters.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineJobRefLineInfo.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineJobRefLineInfo.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineJobRefLineInfo.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineJobRefLineInfo.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineJobRefLineInfo.Text))) > 60 Then
                        SubWriteError("Line job ref /line info cannot be more than 60 characters   ", LinesIn, frmMatchPOHeader1.TxtIFLineJobRefLineInfo.Text)

                    End If

                    ' Line order reference is optional, at most 30 characters.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineOrderReference) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineOrderReference.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineOrderReference.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineOrderReference.Text))) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineOrderReference.Text))) > 30 Then
                        SubWriteError("Line order reference cannot be more than 30 characters  ", LinesIn, frmMatchPOHeader1.TxtIFLineOrderReference.Text)

                    End If

                    ' Units of sale is optional text of at most 8 characters. It is not checked
                    ' against the stock record.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineUnits.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineUnits.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineUnits.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineUnits.Text))) = 0 Then

                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineUnits.Text))) > 8 Then
                        SubWriteError("Line units of sale cannot be more than 8 characters   ", LinesIn, frmMatchPOHeader1.TxtIFLineUnits.Text)

                    End If

                    ' Line nominal code uses the same length and account-type rules as the
                    ' carriage nominal code. It reuses oNominalRecord, overwriting the ACCOUNT_REF
                    ' set by the carriage lookup.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineNominalCode.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineNominalCode.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineNominalCode.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineNominalCode.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineNominalCode.Text))) > 8 Then
                        SubWriteError("Line nominal code cannot be larger than 8 characters   ", LinesIn, frmMatchPOHeader1.TxtIFLineNominalCode.Text)
                    Else

                        'READ LINE NOMINAL record
                        oNominalRecord.Fields.Item("ACCOUNT_REF").Value = LineString(CInt(frmMatchPOHeader1.TxtIFLineNominalCode.Text))
                        If oNominalRecord.Find(False) Then
                            If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 Or (oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 And oNominalRecord.controltype = 10) Then
                                'must be allowed
                            Else
                                SubWriteError("Line Nominal Code cannot be a control account or bank account   ", LinesIn, frmMatchPOHeader1.TxtIFLineNominalCode.Text)
                            End If
                        Else
                            SubWriteError("Line Nominal Code does not exist in Sage 50   ", LinesIn, frmMatchPOHeader1.TxtIFLineNominalCode.Text)
                        End If
                    End If

                    ' Line tax code uses the same rule as the carriage tax code, including the
                    ' silent pass for codes longer than 3 characters.
                    If IsDBNull(frmMatchPOHeader1.TxtIFLineVATCode.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFLineVATCode.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFLineVATCode.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineVATCode.Text))) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFLineVATCode.Text))) > 3 Then

                    ElseIf Mid((LineString(CInt(frmMatchPOHeader1.TxtIFLineVATCode.Text))), 1, 1).ToUpper <> "T" Then
                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", LinesIn, frmMatchPOHeader1.TxtIFLineVATCode.Text)
                    ElseIf Not IsNumeric(Mid((LineString(CInt(frmMatchPOHeader1.TxtIFLineVATCode.Text))), 2, 3)) Then
                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", LinesIn, frmMatchPOHeader1.TxtIFLineVATCode.Text)

                    End If

                    ' Compares the discount amount with quantity * price. For example, quantity 2
                    ' at price 5 is worth 10, so a discount of 12 is reported. When quantity or
                    ' price failed above they are 0, so any positive discount is reported too.
                    If LineDiscount > (LineQuant * LineOnePr) Then
                        SubWriteError("Discount cannot be greater than line value   ", LinesIn, "")
                    End If

                    ' PO number is optional. When given, it must be numeric and is looked up among
                    ' existing purchase orders.
                    If IsDBNull(frmMatchPOHeader1.TxtIFPONo.Text) Then
                    ElseIf frmMatchPOHeader1.TxtIFPONo.Text = Nothing Then
                    ElseIf Len(frmMatchPOHeader1.TxtIFPONo.Text) = 0 Then
                    ElseIf Len(LineString(CInt(frmMatchPOHeader1.TxtIFPONo.Text))) = 0 Then
                    ElseIf Not IsNumeric(LineString(CInt(frmMatchPOHeader1.TxtIFPONo.Text))) Then
                        SubWriteError("PO Number must be numeric  ", LinesIn, frmMatchPOHeader1.TxtIFPONo.Text)
                    Else
                        ' CInt rounds a fractional number, so 12.6 looks up order 13, and a number
                        ' beyond Integer range throws and ends the pass.
                        oPOPRecord.Fields.Item("ORDER_NUMBER").Value = CInt(LineString(CInt(frmMatchPOHeader1.TxtIFPONo.Text)))
                        If oPOPRecord.Find(False) = True Then
                            ' An existing order number is an error unless replacement is ticked.
                            ' With replacement ticked, the order is still rejected once its STATUS
                            ' is above 5.
                            If frmMatchPOHeader1.ChkReplacePO.Checked = False Then
                                SubWriteError("PO Number aready exists  ", LinesIn, frmMatchPOHeader1.TxtIFPONo.Text)
                            Else
                                If CInt(oPOPRecord.fields.item("STATUS").value) > 5 Then
                                    SubWriteError("PO Number aready exists and status has progressed beyond on order ", LinesIn, frmMatchPOHeader1.TxtIFPONo.Text)
                                End If
                            End If
                        End If
                    End If

                End If


                ' The progress refresh and DoEvents run for blank lines as well as data lines,
                ' because they sit outside the length test.
                PrgBar.Refresh()
                System.Windows.Forms.Application.DoEvents()

                PrgBar.Value = LinesIn

            End While
            ' Closes the reader on the normal path. The second Close below also runs, and closing
            ' an already closed StreamReader does not throw.
            Try
                iFile.Close()

            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Any unexpected exception skips the remaining rows and is reported once, with no row
            ' number, together with the Sage last-error text.
            SubWriteError(ex.Message & oSDO.lasterror.text, "", "")
        End Try

        ' Also runs after the outer Catch fires, so the reader is closed even when the loop
        ' stopped partway through the file.
        Try
            iFile.Close()
        Catch ex As Exception

        End Try
        ' Every path that showed the bar passes through here. The open-failure jump lands below
        ' this line, before the bar was ever shown.
        PrgBar.Visible = False

' Reached normally after validation, and directly when the file cannot be opened. The batch
' setup-failure path returns before it.
LastStep:

        ' Closes the mapping form instance created at the start of this method.
        frmMatchPOHeader1.Close()

        ' Releases the shared Sage references by setting them to Nothing. Some are cleared more
        ' than once, and oPOPItem is cleared although this method never assigns it.
        oCostCode = Nothing
        oPurchaseRecord = Nothing
        oPurchaseRecord = Nothing
        oProject = Nothing
        oNominalRecord = Nothing
        oDepartment = Nothing
        oSplitData = Nothing
        oTransactionPost = Nothing
        oBankRecord = Nothing
        oPOPRecord = Nothing
        oPurchaseRecord = Nothing
        oStockRecord = Nothing
        oPOPPost = Nothing
        oPOPItem = Nothing
        oCustPricing = Nothing
        oCourierWWWData = Nothing
        iFile = Nothing
        oCountryCodeRecord = Nothing
        oCurrencyCodeData = Nothing
        oStockRecord = Nothing
        oProjectStatus = Nothing
        oSetupData = Nothing
        oHeaderData = Nothing

    End Sub


End Class
