' Validates a comma-separated stock import file row by row, reporting each problem through
' SubWriteError with the file line number and the mapped column. Column positions come from the
' text boxes of a new frmStockStructure instance. Fallback values for the nominal codes, category,
' department and tax code come from the setup record read at the start. Each row is split into
' strFields, indexed from 1, and every mapped field is checked for presence, length, format,
' allowed values or existence in the account records created through oWS. The file is read twice,
' once to size the progress bar and once to validate, and StrWhereAt is updated before each
' section so the outer handler can say where an unexpected exception arose.
Option Explicit On

Imports System.IO
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CallType

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole validation pass and returns nothing. Its only outputs are the calls to
    ''' SubWriteError and SubWriteImportError, the progress bar and summary label, and the shared
    ''' record objects it assigns. It needs oWS to be usable and TxtFileToImport to hold a readable
    ''' path. A file that cannot be opened jumps straight to Finished, so no row is validated.
    ''' </summary>
    Public Sub fValidateStockFile()
        Dim i As Integer
        Dim iLineCount As Integer = 0
        Dim varCheck As Decimal = 0
        Dim iLoop As Integer
        ' Holds one row's cells at indexes 1 to 400. Index 0 is never filled, because the column
        ' counter is incremented before each store. A row with more than 400 separators raises an
        ' index exception, which the outer Catch reports, and validation of the rest of the file
        ' stops there.
        Dim strFields(400) As String
        Dim strLine As String
        Dim sr As StreamReader
        Dim strCell As String
        Dim blnHeading As Boolean
        Dim intCol As Integer
        Dim strCostCentre As String
        Dim strDepartment As String
        Dim strMessage As String = ""
        Dim blnFatalError As Boolean = False
        Dim blnWarningError As Boolean = False
        Dim intWarningCount As Integer = 0
        Dim intFatalCount As Integer = 0
        Dim intLineCount As Integer = 0
        Dim intErrCount As Integer = 0
        Dim blnErrors As Boolean
        ' A fresh instance whose text boxes supply the column number for each field: an entry of
        ' "3" makes the code read strFields(3). The text is converted to an index implicitly, so a
        ' non-numeric entry raises an exception, which the outer handler reports. The instance is
        ' closed at Finished.
        Dim frmX As New frmStockStructure
        Dim blnFound As Boolean = False
        Dim blnFoundSupplier As Boolean = False
        Dim blnUniqueRef As Boolean = False
        ' Line total from the first pass, used for the empty-file message and as the progress bar
        ' maximum.
        Dim lngReckCount As Long = 0
        Dim strLastCOdeFound As String = ""
        Dim strCurrency As String = ""
        Dim decVotvalue As Decimal = 0.0
        Dim decQtyValue As Decimal = 0.0
        Dim blnExists As Boolean = False
        Dim blnCountryFound As Boolean = False
        ' These shared totals are reset so that each run starts from zero. Nothing in this method
        ' adds to them.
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
        Dim strOrderNumber As String = ""
        Dim strOrderRef As String = ""
        Dim strLastOrderFound As String = ""
        Dim blnSupplierFound As Boolean = False
        Dim blnImportRecordsExists As Boolean = False
        Dim blnOrderFound As Boolean = False

        Dim strCategory As String = ""
        Dim strDepartmentCode As String = ""

        Dim strNominal As String = ""
        Dim strPurchaseNominal As String = ""
        Dim strTaxCode As String = ""
        ' Both are read from the setup record below. Each decimal-place check in the row loop
        ' scales by dblDefaultUnitDecimalPlaces.
        Dim dblDefaultQtyDecimalPlaces As Double = 0
        Dim dblDefaultUnitDecimalPlaces As Double = 0
        ' Holds what is left after a value's fraction is scaled by 10 to the power of the allowed
        ' decimal places and its whole part is removed. Any result above zero means more places
        ' were supplied than allowed.
        Dim dblNoDecimalPlacesReqdQty As Double
        Dim dblNoDecimalPlacesReqdUnit As Double
        Dim blnValidCountry As Boolean
        ' The record objects created here are shared with the rest of the class and are used for
        ' lookups in the row loop. Stock is used for the existing-code test, nominal for both
        ' nominal columns, purchase for the supplier account, stock category for name lookups and
        ' country codes for the origin check.
        Try
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oStockCategory = oWS.CreateObject("StockCategory")

            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oSetupData = oWS.CreateObject("SetupData")
            ' The setup data is opened and its first record read before any Item value is used.
            ' The values are copied into locals and the object is then closed and released, so
            ' later code relies only on those copies.
            oSetupData.open(0)
            oSetupData.Read(1)

            intLineCount = oSetupData.Item("BASE_CURRENCY").value

            ' An empty setting here means the matching column must be mapped and filled on every
            ' row. A non-empty setting lets a blank mapping or a blank cell pass without error.
            strCategory = oSetupData.Item("STOCK_CATEGORY").value
            strDepartmentCode = oSetupData.Item("STOCK_DEPARTMENT").value

            strNominal = oSetupData.Item("STOCK_NOMINAL").value
            strPurchaseNominal = oSetupData.Item("STOCK_PURCHASE_NOMINAL").value
            strTaxCode = oSetupData.Item("STOCK_TAXCODE").value
            dblDefaultQtyDecimalPlaces = oSetupData.Item("STOCK_QTYDP").value
            dblDefaultUnitDecimalPlaces = oSetupData.Item("STOCK_UNITDP").value

            ' StrWhereAt acts as a breadcrumb. Each section sets it first, so the outer Catch can
            ' append the section name to an unexpected exception message.
            StrWhereAt = "Validate Stock"
            oSetupData.close()
            oSetupData = Nothing
        Catch ex As Exception
            ' In a batch run a setup failure ends the method. It logs an import error, writes a
            ' failure file and exits. Outside a batch, the error is reported and execution carries
            ' on to open the import file.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                StrWhereAt = "Validate Stock -batch in progress "
                Dim swWriteAuto As StreamWriter
                Dim strErr As String = ""
                Dim strOutput As String = ""
                ' The file name joins year, month, day, hour, minute and second with no separators
                ' or padding, which tags it with the current time. It is written to the Logon
                ' Failures subfolder of TxtBoxFailedPath, and StreamWriter can create the file
                ' only if that folder already exists.
                strErr = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                swWriteAuto = New StreamWriter(strErr)
                strOutput = "Unable to connect to Sage 50"
                swWriteAuto.WriteLine(strOutput)
                ' The second line of the file is taken from oSDO.LastError.text, so the failure
                ' file records the accounts layer's own message beneath the fixed text.
                swWriteAuto.WriteLine(oSDO.LastError.text)
                swWriteAuto.Close()
                swWriteAuto.Dispose()
                swWriteAuto = Nothing
                Exit Sub
            Else
                ' Reported against iLineCount, which is still zero at this point.
                SubWriteError("Cannot set data objects - connection to Sage failed", iLineCount, "")
            End If
        End Try
        Try
            ' This first opening only counts lines. Both openings use Encoding.Default, so
            ' counting and validation decode the file the same way.
            sr = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
        Catch e As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            ' GoTo skips everything up to Finished. An unopenable file therefore produces only
            ' this one error, and the form and the record references are still released.
            GoTo Finished
        End Try
        Try
            ' Every physical line is counted, headings and blank lines included. This gives the
            ' same total that iLineCount reaches in the second pass, so for an unchanged file
            ' PrgBar.Value never passes PrgBar.Maximum.
            While sr.EndOfStream = False
                strLine = sr.ReadLine()
                lngReckCount += 1
            End While
            sr.Close()
        Catch ex As Exception

        End Try
        ' An empty file is reported here, but execution continues. The second pass then finds
        ' EndOfStream at once and validates nothing.
        If lngReckCount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If
        ' Example: a file of one heading line and 250 rows gives a Maximum of 251, and the last
        ' row sets Value to 251.
        PrgBar.Maximum = lngReckCount
        PrgBar.Visible = True

        Try

            ' The file is reopened from the start because the counting reader has been consumed
            ' and closed.
            sr = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

            iLineCount = 0
            i = 0
            If IsNumeric(frmX.TxtNoOfHeadingLines.Text) = True Then
                If frmX.TxtNoOfHeadingLines.Text <> "0" Then
                    ' The loop bound is the text converted to a number. These ReadLine calls do
                    ' not test EndOfStream, so a heading count larger than the file leaves nothing
                    ' for the While loop.
                    For i = 1 To frmX.TxtNoOfHeadingLines.Text
                        strLine = sr.ReadLine()
                        iLineCount = iLineCount + 1
                    Next
                End If
            End If
            ' Each pass of this loop handles exactly one physical line. All row state is reset
            ' first (the cell buffer, the column counter, blnFound and the field array), so
            ' nothing from the previous row carries over.
            While sr.EndOfStream = False
                iLineCount = iLineCount + 1
                strLine = ""
                strCell = ""
                intCol = 0
                blnFound = False
                ' Clearing is needed because rows can have different column counts. If one row
                ' fills 10 columns and the next only 5, strFields(8) would otherwise still hold
                ' the earlier row's value. Cleared entries become Nothing, which Len treats as
                ' length 0, so they read as empty cells.
                Array.Clear(strFields, 0, strFields.Length)
                ' The label and the progress bar are updated before the line is read, and DoEvents
                ' lets the form repaint during long files. Because DoEvents also processes user
                ' input, other event handlers on this form can run while a row is being validated.
                LblSummary.Text = "Summary : Validating Record " & Str(iLineCount)
                Application.DoEvents()
                PrgBar.Value = iLineCount
                PrgBar.Refresh()
                Application.DoEvents()

                strLine = sr.ReadLine()
                ' A blank line raises no error and is skipped, but it has already been counted and
                ' shown on the progress bar.
                If Len(strLine) > 0 Then

                    ' ParseCommasInQuotes runs first because the split below treats every
                    ' remaining comma as a separator. A comma left inside a value would shift all
                    ' later columns by one.
                    If Len(strLine) > 0 Then strLine = ParseCommasInQuotes(strLine)
                    ' Walks the line one character at a time, and each comma closes the current
                    ' cell and stores it at the next index. Example: "AB,,7" stores "AB" at 1 and
                    ' "" at 2, and the loop's tail stores "7" at 3. Cells keep any surrounding
                    ' spaces, and later checks call Trim where they need to.
                    For iLoop = 1 To Len(strLine)
                        If Mid(strLine, iLoop, 1) = "," Then

                            intCol = intCol + 1
                            strFields(intCol) = strCell

                            strCell = ""
                        Else
                            strCell = strCell & Mid(strLine, iLoop, 1)
                        End If
                    Next
                    ' The last cell has no trailing comma, so it is stored after the loop. A line
                    ' ending in a comma therefore stores an empty final cell.
                    intCol = intCol + 1
                    strFields(intCol) = strCell
                    varCheck = 0.0
                    blnHeading = True
                    StrWhereAt = "Validate Stock = product code "

                    ' Product code, description and item type must be mapped and filled on every
                    ' row. The other fields either fall back to a setting or are skipped when not
                    ' mapped. Each cascade stops at its first failing condition, so a row gets at
                    ' most one message per field.
                    If IsDBNull(frmX.TxtSFProductCode.Text) = True Then
                        SubWriteError("Must specify location of product code in file   ", iLineCount, "")
                    ElseIf frmX.TxtSFProductCode.Text = Nothing Then
                        SubWriteError("Must specify location of product in file   ", iLineCount, "")
                    ElseIf Len(frmX.TxtSFProductCode.Text) = 0 Then
                        SubWriteError("Must supply sage product code in file   ", iLineCount, "")
                    ElseIf Len(strFields(frmX.TxtSFProductCode.Text)) = 0 Then
                        SubWriteError("Stock code not supplied  ", iLineCount, frmX.TxtSFProductCode.Text)
                    ElseIf Len(Trim(strFields(frmX.TxtSFProductCode.Text))) > 30 Then
                        SubWriteError("Stock code  cannot be larger than 30 characters   ", iLineCount, frmX.TxtSFProductCode.Text)
                    Else
                        ' The lookup result is kept in blnFound for the opening stock check
                        ' further down. blnFound is cleared for each row and set here only when
                        ' the code is present and within 30 characters.
                        oStockRecord.Fields.Item("STOCK_CODE").Value = Trim(strFields(frmX.TxtSFProductCode.Text))
                        ' Find runs after the trimmed code has been placed in STOCK_CODE. Only its
                        ' True or False result is used, and nothing is read from the found record.
                        If oStockRecord.Find(False) Then
                            blnFound = True
                        Else
                            blnFound = False

                        End If
                    End If
                    StrWhereAt = "Validate Stock = description"
                    ' Description follows the product code pattern, with a 60-character limit on
                    ' the trimmed text. There is no lookup, so any text within the limit passes.
                    If IsDBNull(frmX.TxtSFDescription.Text) = True Then
                        SubWriteError("Must specify location of Description in file   ", iLineCount, "")
                    ElseIf frmX.TxtSFDescription.Text = Nothing Then
                        SubWriteError("Must specify location of Description in file   ", iLineCount, "")
                    ElseIf Len(frmX.TxtSFDescription.Text) = 0 Then
                        SubWriteError("Must supply sage Description in file   ", iLineCount, "")
                    ElseIf Len(strFields(frmX.TxtSFDescription.Text)) = 0 Then
                        SubWriteError("Stock code not supplied  ", iLineCount, frmX.TxtSFDescription.Text)
                    ElseIf Len(Trim(strFields(frmX.TxtSFDescription.Text))) > 60 Then
                        SubWriteError("Decription cannot be larger than 60 characters   ", iLineCount, frmX.TxtSFDescription.Text)
                    End If
                    StrWhereAt = "Validate Stock =sales nominal "
                    ' Sales nominal falls back to the STOCK_NOMINAL setting. An unmapped column is
                    ' an error only when that setting is empty.
                    If IsDBNull(frmX.txtSFSalesNominalCode.Text) = True And strNominal = "" Then
                        SubWriteError("Must specify location of Sales nominal in file - default not set in settings   ", iLineCount, "")
                    ElseIf frmX.txtSFSalesNominalCode.Text = Nothing And strNominal = "" Then
                        SubWriteError("Must specify location of Sales nominal in file - default not set in settings   ", iLineCount, "")
                    ElseIf Len(frmX.txtSFSalesNominalCode.Text) = 0 And strNominal = "" Then
                        SubWriteError("Must supply Sales nominal in file - default not set in settings  ", iLineCount, "")
                    ElseIf Len(frmX.txtSFSalesNominalCode.Text) = 0 Then

                    Else
                        ' With the column mapped, a blank cell is accepted only when a default
                        ' exists. A filled cell must be at most 8 trimmed characters, numeric, and
                        ' present as an ACCOUNT_REF in the nominal records. Example: "12345678" is
                        ' looked up, "123456789" fails on length and "SALES" fails as non-numeric.
                        If Len(strFields(frmX.txtSFSalesNominalCode.Text)) = 0 And strNominal = "" Then
                            SubWriteError("Sales nominal not supplied and default not set in settings ", iLineCount, frmX.txtSFSalesNominalCode.Text)
                        ElseIf Len(strFields(frmX.txtSFSalesNominalCode.Text)) = 0 Then

                        ElseIf Len(Trim(strFields(frmX.txtSFSalesNominalCode.Text))) > 8 Then
                            SubWriteError("Nominal code cannot be larger than 8 characters   ", iLineCount, frmX.txtSFSalesNominalCode.Text)
                        ElseIf IsNumeric(Trim(strFields(frmX.txtSFSalesNominalCode.Text))) = False Then
                            SubWriteError("Nominal code must be numeric   ", iLineCount, frmX.txtSFSalesNominalCode.Text)
                        Else
                            ' The same oNominalRecord object serves the purchase nominal lookup
                            ' below. Each lookup sets ACCOUNT_REF afresh before calling Find, so
                            ' the two do not interfere.
                            oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strFields(frmX.txtSFSalesNominalCode.Text))
                            If oNominalRecord.Find(False) Then

                            Else
                                SubWriteError("Sales Nominal code does not exist in Sage 50   ", iLineCount, frmX.txtSFSalesNominalCode.Text)
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = purchase nominal "
                    ' Purchase nominal repeats the sales nominal rules against the
                    ' STOCK_PURCHASE_NOMINAL setting. It uses the same 8-character numeric limit
                    ' and the same nominal record lookup, and it has the same empty branches when
                    ' a default covers an unmapped column or a blank cell.
                    If IsDBNull(frmX.TxtSFPurchaseNominalCode.Text) = True And strPurchaseNominal = "" Then
                        SubWriteError("Must specify location of Purchase nominal in file - default not set in settings   ", iLineCount, "")
                    ElseIf frmX.TxtSFPurchaseNominalCode.Text = Nothing And strPurchaseNominal = "" Then
                        SubWriteError("Must specify location of Purchase nominal in file - default not set in settings   ", iLineCount, "")
                    ElseIf Len(frmX.TxtSFPurchaseNominalCode.Text) = 0 And strPurchaseNominal = "" Then
                        SubWriteError("Must supply Purchase nominal in file - default not set in settings  ", iLineCount, "")
                    ElseIf Len(frmX.TxtSFPurchaseNominalCode.Text) = 0 Then

                    Else
                        If Len(strFields(frmX.TxtSFPurchaseNominalCode.Text)) = 0 And strPurchaseNominal = "" Then
                            SubWriteError("Purchase nominal not supplied and default not set in settings ", iLineCount, frmX.TxtSFPurchaseNominalCode.Text)
                        ElseIf Len(strFields(frmX.TxtSFPurchaseNominalCode.Text)) = 0 Then

                        ElseIf Len(Trim(strFields(frmX.TxtSFPurchaseNominalCode.Text))) > 8 Then
                            SubWriteError("Nominal code cannot be larger than 8 characters   ", iLineCount, frmX.TxtSFPurchaseNominalCode.Text)
                        ElseIf IsNumeric(Trim(strFields(frmX.TxtSFPurchaseNominalCode.Text))) = False Then
                            SubWriteError("Nominal code must be numeric   ", iLineCount, frmX.TxtSFPurchaseNominalCode.Text)
                        Else
                            oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strFields(frmX.TxtSFPurchaseNominalCode.Text))
                            If oNominalRecord.Find(False) Then

                            Else
                                SubWriteError("Purchase Nominal code does not exist in Sage 50   ", iLineCount, frmX.TxtSFPurchaseNominalCode.Text)
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = item type "
                    ' Item type is mandatory and has no default. A numeric value passes when it is
                    ' not greater than 2, so "0", "1" and "2" pass and "3" fails. Text must equal
                    ' one of the three names exactly, including case and hyphen, so "stock item"
                    ' or "Non Stock" fail. The 12-character limit is tested first, so a long value
                    ' gets only the length message.
                    If IsDBNull(frmX.TxtSFItemType.Text) = True Then
                        SubWriteError("Must specify location of Item type    ", iLineCount, "")
                    ElseIf frmX.TxtSFItemType.Text = Nothing Then
                        SubWriteError("Must specify location of Item Type  ", iLineCount, "")
                    ElseIf Len(frmX.TxtSFItemType.Text) = 0 Then
                        SubWriteError("Must specify location of Item Type in file ", iLineCount, "")
                    ElseIf Len(strFields(frmX.TxtSFItemType.Text)) = 0 Then
                        SubWriteError("Item Type not supplied  ", iLineCount, frmX.TxtSFItemType.Text)
                    ElseIf Len(Trim(strFields(frmX.TxtSFItemType.Text))) > 12 Then
                        SubWriteError("Item Type  cannot be larger than 12 characters   ", iLineCount, frmX.TxtSFItemType.Text)
                    Else
                        If (IsNumeric(Trim(strFields(frmX.TxtSFItemType.Text)))) Then

                            ' CDbl runs only after IsNumeric has accepted the text, so the
                            ' conversion never meets letters. A value such as "1.5" is numeric and
                            ' not above 2, so it passes this test.
                            If (CDbl(Trim(strFields(frmX.TxtSFItemType.Text))) > 2) Then
                                SubWriteError("Item type cannot be greater than 2   ", iLineCount, frmX.TxtSFItemType.Text)
                            End If
                        Else
                            If Trim(strFields(frmX.TxtSFItemType.Text)) <> "Stock Item" And Trim(strFields(frmX.TxtSFItemType.Text)) <> "Non-Stock" And Trim(strFields(frmX.TxtSFItemType.Text)) <> "Service Item" Then
                                SubWriteError("Item type must be 0,1,2 or Stock Item, Non-Stock, Service Item   ", iLineCount, frmX.TxtSFItemType.Text)
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = stock cat "
                    ' Stock category falls back to the STOCK_CATEGORY setting, in the same way as
                    ' the nominal codes. A numeric cell is taken as a category number and bounded
                    ' at 99. Any other text must match a category NAME.
                    If IsDBNull(frmX.TxtSFCategory.Text) = True And strCategory = "" Then
                        SubWriteError("Must specify location of stock category in file - default not set in settings   ", iLineCount, "")
                    ElseIf frmX.TxtSFCategory.Text = Nothing And strCategory = "" Then
                        SubWriteError("Must specify location of stock category in file - default not set in settings   ", iLineCount, "")
                    ElseIf Len(frmX.TxtSFCategory.Text) = 0 And strCategory = "" Then
                        SubWriteError("Must supply stock category in file - default not set in settings  ", iLineCount, "")
                    ElseIf Len(frmX.TxtSFCategory.Text) = 0 Then

                    Else
                        If Len(strFields(frmX.TxtSFCategory.Text)) = 0 And strCategory = "" Then
                            SubWriteError("Stock category not supplied and default not set in settings ", iLineCount, frmX.TxtSFCategory.Text)
                        ElseIf Len(strFields(frmX.TxtSFCategory.Text)) = 0 Then

                        ElseIf (IsNumeric(Trim(strFields(frmX.TxtSFCategory.Text)))) Then

                            ' Example: "99" passes and "100" fails. A numeric cell gets no lookup
                            ' against the category records.
                            If (CDbl(Trim(strFields(frmX.TxtSFCategory.Text))) > 99) Then
                                SubWriteError("Category cannot be greater than 99   ", iLineCount, frmX.TxtSFCategory.Text)
                            End If
                        Else
                            ' FindFirst searches the NAME field for the trimmed text, and only its
                            ' True or False result is used. A match needs no action, so the Then
                            ' branch is empty.
                            If oStockCategory.FindFirst("NAME", Trim(strFields(frmX.TxtSFCategory.Text))) = True Then
                            Else
                                SubWriteError("Stock Category does not exist in Sage 50   ", iLineCount, frmX.TxtSFCategory.Text)
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock =tax code "
                    ' Tax code falls back to the STOCK_TAXCODE setting. A filled cell passes when
                    ' it is a number up to 99, or a T followed by digits. "1" and "T9" pass, "120"
                    ' fails the bound, "TX" fails because its tail is not numeric, and "S1" fails
                    ' for not starting with T.
                    If IsDBNull(frmX.txtSFTaxCode.Text) = True And strTaxCode = "" Then
                        SubWriteError("Must specify location of stock tax code in file - default not set in settings   ", iLineCount, "")
                    ElseIf frmX.txtSFTaxCode.Text = Nothing And strTaxCode = "" Then
                        SubWriteError("Must specify location of tax code - default not set in settings   ", iLineCount, "")
                    ElseIf Len(frmX.txtSFTaxCode.Text) = 0 And strTaxCode = "" Then
                        SubWriteError("Must supply tax code in file - default not set in settings  ", iLineCount, "")
                    ElseIf Len(frmX.txtSFTaxCode.Text) = 0 Then

                    Else
                        If Len(strFields(frmX.txtSFTaxCode.Text)) = 0 And strTaxCode = "" Then
                            SubWriteError("Stock tax code not supplied and default not set in settings ", iLineCount, frmX.txtSFTaxCode.Text)
                        ElseIf Len(strFields(frmX.txtSFTaxCode.Text)) = 0 Then

                        ElseIf (IsNumeric(Trim(strFields(frmX.txtSFTaxCode.Text)))) Then

                            If (CDec(Trim(strFields(frmX.txtSFTaxCode.Text))) > 99) Then
                                SubWriteError("Tax code cannot be greater 99   ", iLineCount, frmX.txtSFTaxCode.Text)
                            End If
                        Else
                            ' The T test is case-sensitive, so "t1" is rejected. Substring(1,
                            ' Length - 1) takes everything after the T. For a cell holding just
                            ' "T" that is an empty string, which IsNumeric rejects.
                            If Mid(Trim(strFields(frmX.txtSFTaxCode.Text)), 1, 1) = "T" Then
                                If (IsNumeric(Trim(strFields(frmX.txtSFTaxCode.Text)).Substring(1, Trim(strFields(frmX.txtSFTaxCode.Text)).Length - 1)) = False) Then
                                    SubWriteError("Tax code must be numeric or start with a T followed by numeric  ", iLineCount, frmX.txtSFTaxCode.Text)
                                End If

                            Else
                                SubWriteError("Tax code must be numeric or start with a T   ", iLineCount, frmX.txtSFTaxCode.Text)
                            End If

                        End If
                    End If
                    StrWhereAt = "Validate Stock =department"
                    ' Department falls back to the STOCK_DEPARTMENT setting. A numeric cell must
                    ' not exceed 999, so "1000" fails. A non-numeric cell reaches no further test
                    ' in this section and produces no message.
                    If IsDBNull(frmX.txtSFDepartment.Text) = True And strDepartmentCode = "" Then
                        SubWriteError("Must specify location of department in file - default not set in settings   ", iLineCount, "")
                    ElseIf frmX.txtSFDepartment.Text = Nothing And strDepartmentCode = "" Then
                        SubWriteError("Must specify location of department - default not set in settings   ", iLineCount, "")
                    ElseIf Len(frmX.txtSFDepartment.Text) = 0 And strDepartmentCode = "" Then
                        SubWriteError("Must supply department in file - default not set in settings  ", iLineCount, "")
                    ElseIf Len(frmX.txtSFDepartment.Text) = 0 Then

                    Else
                        If Len(strFields(frmX.txtSFDepartment.Text)) = 0 And strDepartmentCode = "" Then
                            SubWriteError("Stock department not supplied and default not set in settings ", iLineCount, frmX.txtSFDepartment.Text)
                        ElseIf Len(strFields(frmX.txtSFDepartment.Text)) = 0 Then

                        ElseIf (IsNumeric(Trim(strFields(frmX.txtSFDepartment.Text)))) Then

                            If (CDbl(Trim(strFields(frmX.txtSFDepartment.Text))) > 999) Then
                                SubWriteError("department cannot be greater 999   ", iLineCount, frmX.txtSFDepartment.Text)
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock =purchase ref "
                    ' Supplier account is optional and has no setting fallback, so a blank mapping
                    ' or a blank cell skips it. A filled cell must be at most 8 trimmed characters
                    ' and must exist as an ACCOUNT_REF in the purchase records.
                    If IsDBNull(frmX.txtSFSupplierAccount.Text) = True Then

                    Else
                        If frmX.txtSFSupplierAccount.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFSupplierAccount.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFSupplierAccount.Text)) = 0 Then

                                Else
                                    If Len(Trim(strFields(frmX.txtSFSupplierAccount.Text))) > 8 Then
                                        SubWriteError("supplier code cannot be larger than 8 characters   ", iLineCount, frmX.txtSFSupplierAccount.Text)
                                    Else
                                        oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strFields(frmX.txtSFSupplierAccount.Text))
                                        ' The empty Then branch means a match needs no action.
                                        ' Only a failed Find writes an error.
                                        If oPurchaseRecord.Find(False) Then
                                        Else
                                            SubWriteError("Supplier account does not exist in Sage 50   ", iLineCount, frmX.txtSFSupplierAccount.Text)
                                        End If
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock =supplier part "
                    ' The optional text fields from here to the web categories share one shape:
                    ' the nested Ifs skip the field when the column is unmapped or the cell is
                    ' empty, and otherwise apply a single length limit. Supplier part number
                    ' allows up to 16 trimmed characters.
                    If IsDBNull(frmX.TxtSFPartNo.Text) = True Then

                    Else
                        If frmX.TxtSFPartNo.Text = Nothing Then

                        Else
                            If Len(frmX.TxtSFPartNo.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TxtSFPartNo.Text)) = 0 Then

                                Else
                                    If Len(Trim(strFields(frmX.TxtSFPartNo.Text))) > 16 Then
                                        SubWriteError("supplier part number cannot be larger than 16 characters   ", iLineCount, frmX.TxtSFPartNo.Text)
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock =unit of sale "
                    ' Unit of sale is optional, allows at most 8 trimmed characters and has no
                    ' lookup.
                    If IsDBNull(frmX.txtSFUnitOFSale.Text) = True Then

                    Else
                        If frmX.txtSFUnitOFSale.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFUnitOFSale.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFUnitOFSale.Text)) = 0 Then

                                Else
                                    If Len(Trim(strFields(frmX.txtSFUnitOFSale.Text))) > 8 Then
                                        SubWriteError("Unit of Sale cannot be larger than 8 characters   ", iLineCount, frmX.txtSFUnitOFSale.Text)
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = location "
                    ' Location is optional and allows at most 16 trimmed characters. The text is
                    ' not compared against any record.
                    If IsDBNull(frmX.txtSFLocation.Text) = True Then

                    Else
                        If frmX.txtSFLocation.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFLocation.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFLocation.Text)) = 0 Then

                                Else
                                    If Len(Trim(strFields(frmX.txtSFLocation.Text))) > 16 Then
                                        SubWriteError("Location cannot be larger than 16 characters   ", iLineCount, frmX.txtSFLocation.Text)
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = comm code"
                    ' Commodity code is optional and allows at most 30 trimmed characters.
                    If IsDBNull(frmX.TXTSFComCodeDesc.Text) = True Then

                    Else
                        If frmX.TXTSFComCodeDesc.Text = Nothing Then

                        Else
                            If Len(frmX.TXTSFComCodeDesc.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TXTSFComCodeDesc.Text)) = 0 Then

                                Else
                                    If Len(Trim(strFields(frmX.TXTSFComCodeDesc.Text))) > 30 Then
                                        SubWriteError("Commodity code cannot be larger than 30 characters   ", iLineCount, frmX.TXTSFComCodeDesc.Text)
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = barcode"
                    ' Barcode is optional and allows at most 60 trimmed characters. Its content is
                    ' not checked, so letters pass.
                    If IsDBNull(frmX.TXTSFBarCode.Text) = True Then

                    Else
                        If frmX.TXTSFBarCode.Text = Nothing Then

                        Else
                            If Len(frmX.TXTSFBarCode.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TXTSFBarCode.Text)) = 0 Then

                                Else
                                    If Len(Trim(strFields(frmX.TXTSFBarCode.Text))) > 60 Then
                                        SubWriteError("Barcode cannot be larger than 60 characters   ", iLineCount, frmX.TXTSFBarCode.Text)
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = instrastat "
                    ' Intrastat commodity code is optional and allows at most 8 trimmed
                    ' characters. Unlike the duty code below, it has no numeric test.
                    If IsDBNull(frmX.TxtSFIntraStatComCode.Text) = True Then

                    Else
                        If frmX.TxtSFIntraStatComCode.Text = Nothing Then

                        Else
                            If Len(frmX.TxtSFIntraStatComCode.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TxtSFIntraStatComCode.Text)) = 0 Then

                                Else
                                    If Len(Trim(strFields(frmX.TxtSFIntraStatComCode.Text))) > 8 Then
                                        SubWriteError("Intrastat comm code cannot be larger than 8 characters   ", iLineCount, frmX.TxtSFIntraStatComCode.Text)
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = duty code"
                    ' Duty code must be at most 2 trimmed characters and numeric. "05" passes,
                    ' "123" fails on length and "A1" fails as non-numeric. The length test comes
                    ' first, so a long value gets only the length message.
                    If IsDBNull(frmX.TxtSFIntrastatDutyCode.Text) = True Then

                    Else
                        If frmX.TxtSFIntrastatDutyCode.Text = Nothing Then

                        Else
                            If Len(frmX.TxtSFIntrastatDutyCode.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TxtSFIntrastatDutyCode.Text)) = 0 Then

                                Else
                                    If Len(Trim(strFields(frmX.TxtSFIntrastatDutyCode.Text))) > 2 Then
                                        SubWriteError("Intrastat duty code cannot be larger than 2 characters   ", iLineCount, frmX.TxtSFIntrastatDutyCode.Text)
                                    ElseIf IsNumeric(Trim(strFields(frmX.TxtSFIntrastatDutyCode.Text))) Then

                                    Else
                                        SubWriteError("Intrastat duty code must be 2 digit numeric   ", iLineCount, frmX.TxtSFIntrastatDutyCode.Text)
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = inactive flag "
                    ' The inactive flag accepts TRUE/FALSE, YES/NO or 1/0 after trimming and
                    ' upper-casing. So "yes", " True " and "0" pass, while "Y" and "2" fail.
                    ' Special offer and publish to web apply the same six-value rule below.
                    If IsDBNull(frmX.TXTSFInactive.Text) = True Then

                    Else
                        If frmX.TXTSFInactive.Text = Nothing Then

                        Else
                            If Len(frmX.TXTSFInactive.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TXTSFInactive.Text)) = 0 Then

                                Else
                                    If UCase(Trim(strFields(frmX.TXTSFInactive.Text))) <> "TRUE" And UCase(Trim(strFields(frmX.TXTSFInactive.Text))) <> "FALSE" And UCase(Trim(strFields(frmX.TXTSFInactive.Text))) <> "YES" And UCase(Trim(strFields(frmX.TXTSFInactive.Text))) <> "NO" And UCase(Trim(strFields(frmX.TXTSFInactive.Text))) <> "1" And UCase(Trim(strFields(frmX.TXTSFInactive.Text))) <> "0" Then
                                        SubWriteError("Inactive must be either - True/False, Yes/No or 0/1  ", iLineCount, frmX.TXTSFInactive.Text)
                                    End If


                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = country of origin "
                    ' Country of origin is optional. A cell over 5 characters is rejected with the
                    ' not-found message without any search. A shorter value is compared with each
                    ' trimmed COUNTRY_CODE.
                    If IsDBNull(frmX.TXTSFCountryOfOrigin.Text) = True Then

                    Else
                        If frmX.TXTSFCountryOfOrigin.Text = Nothing Then

                        Else
                            If Len(frmX.TXTSFCountryOfOrigin.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TXTSFCountryOfOrigin.Text)) = 0 Then

                                Else
                                    ' This length test uses the untrimmed cell, so surrounding
                                    ' spaces count toward the 5-character limit, even though the
                                    ' comparison below trims both sides.
                                    If Len(strFields(frmX.TXTSFCountryOfOrigin.Text)) > 5 Then
                                        SubWriteError("Country of origin not found in Sage ", iLineCount, frmX.TXTSFCountryOfOrigin.Text)
                                    Else
                                        blnValidCountry = False
                                        ' The search restarts at the first country record for
                                        ' every row and stops at the first match. blnValidCountry
                                        ' is reset just before it, so a match on an earlier row
                                        ' does not carry over. A value with no match gets the same
                                        ' message as an over-long one.
                                        oCountryCodeRecord.MoveFirst()
                                        For j As Integer = 0 To oCountryCodeRecord.count
                                            If Trim(oCountryCodeRecord.Fields.Item("COUNTRY_CODE").Value) = Trim(strFields(frmX.TXTSFCountryOfOrigin.Text)) Then
                                                blnValidCountry = True
                                                Exit For
                                            End If
                                            oCountryCodeRecord.movenext()
                                        Next
                                        If blnValidCountry = False Then
                                            SubWriteError("Country of origin not found in Sage ", iLineCount, frmX.TXTSFCountryOfOrigin.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    StrWhereAt = "Validate Stock = web desc"
                    ' Web description is capped at 255 characters, and web details, next, at 1023.
                    ' Both limits count any surrounding spaces, because these cells are not
                    ' trimmed.
                    If IsDBNull(frmX.txtSFWebDescription.Text) = True Then

                    Else
                        If frmX.txtSFWebDescription.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFWebDescription.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFWebDescription.Text)) = 0 Then

                                Else
                                    If Len(strFields(frmX.txtSFWebDescription.Text)) > 255 Then
                                        SubWriteError("web description cannot be greater than 255 ", iLineCount, frmX.txtSFWebDescription.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmX.txtSFDetails.Text) = True Then
                    Else
                        If frmX.txtSFDetails.Text = Nothing Then
                        Else
                            If Len(frmX.txtSFDetails.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDetails.Text)) = 0 Then

                                Else
                                    ' The 1023 limit counts the untrimmed cell. The web details
                                    ' block sets no StrWhereAt of its own, so an exception raised
                                    ' here is reported under the web description label.
                                    If Len(strFields(frmX.txtSFDetails.Text)) > 1023 Then
                                        SubWriteError("web details cannot be greater than 1023 ", iLineCount, frmX.txtSFDetails.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = categories "
                    ' Categories A, B and C each accept up to 60 untrimmed characters. They are
                    ' free text, with no lookup against the stock categories checked earlier.
                    If IsDBNull(frmX.txtSFCategoryA.Text) = True Then

                    Else
                        If frmX.txtSFCategoryA.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFCategoryA.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFCategoryA.Text)) = 0 Then

                                Else
                                    If Len(strFields(frmX.txtSFCategoryA.Text)) > 60 Then
                                        SubWriteError("category A  cannot be greater than 60 ", iLineCount, frmX.txtSFCategoryA.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmX.txtSFCAtegoryB.Text) = True Then
                    Else
                        If frmX.txtSFCAtegoryB.Text = Nothing Then
                        Else
                            If Len(frmX.txtSFCAtegoryB.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFCAtegoryB.Text)) = 0 Then

                                Else
                                    If Len(strFields(frmX.txtSFCAtegoryB.Text)) > 60 Then
                                        SubWriteError("category B  cannot be greater than 60 ", iLineCount, frmX.txtSFCAtegoryB.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmX.TxtSFCategoryC.Text) = True Then
                    Else
                        If frmX.TxtSFCategoryC.Text = Nothing Then
                        Else
                            If Len(frmX.TxtSFCategoryC.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TxtSFCategoryC.Text)) = 0 Then

                                Else
                                    If Len(strFields(frmX.TxtSFCategoryC.Text)) > 60 Then
                                        SubWriteError("category B  cannot be greater than 60 ", iLineCount, frmX.TxtSFCategoryC.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = special offer "
                    ' Special offer follows the inactive flag rule. A blank mapping or a blank
                    ' cell skips it, and any other value must be one of the six accepted words or
                    ' digits.
                    If IsDBNull(frmX.txtSFSpecialOffer.Text) = True Then

                    Else
                        If frmX.txtSFSpecialOffer.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFSpecialOffer.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFSpecialOffer.Text)) = 0 Then

                                Else
                                    If UCase(Trim(strFields(frmX.txtSFSpecialOffer.Text))) <> "TRUE" And UCase(Trim(strFields(frmX.txtSFSpecialOffer.Text))) <> "FALSE" And UCase(Trim(strFields(frmX.txtSFSpecialOffer.Text))) <> "YES" And UCase(Trim(strFields(frmX.txtSFSpecialOffer.Text))) <> "NO" And UCase(Trim(strFields(frmX.txtSFSpecialOffer.Text))) <> "1" And UCase(Trim(strFields(frmX.txtSFSpecialOffer.Text))) <> "0" Then
                                        SubWriteError("special offer must be either - True/False, Yes/No or 0/1  ", iLineCount, frmX.txtSFSpecialOffer.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Publish to web uses the same six accepted values. It has no StrWhereAt of
                    ' its own, so it is reported under the special offer label.
                    If IsDBNull(frmX.txtSFPublishToWeb.Text) = True Then

                    Else
                        If frmX.txtSFPublishToWeb.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFPublishToWeb.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFPublishToWeb.Text)) = 0 Then

                                Else
                                    If UCase(Trim(strFields(frmX.txtSFPublishToWeb.Text))) <> "TRUE" And UCase(Trim(strFields(frmX.txtSFPublishToWeb.Text))) <> "FALSE" And UCase(Trim(strFields(frmX.txtSFPublishToWeb.Text))) <> "YES" And UCase(Trim(strFields(frmX.txtSFPublishToWeb.Text))) <> "NO" And UCase(Trim(strFields(frmX.txtSFPublishToWeb.Text))) <> "1" And UCase(Trim(strFields(frmX.txtSFPublishToWeb.Text))) <> "0" Then
                                        SubWriteError("special offer must be either - True/False, Yes/No or 0/1  ", iLineCount, frmX.txtSFPublishToWeb.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Stock take date uses IsDate on the trimmed cell, so any text the current
                    ' culture can parse as a date passes. No single format is required.
                    If IsDBNull(frmX.txtSFStockTakeDate.Text) = True Then

                    Else
                        If frmX.txtSFStockTakeDate.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFStockTakeDate.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFStockTakeDate.Text)) = 0 Then

                                Else
                                    If IsDate(Trim(strFields(frmX.txtSFStockTakeDate.Text))) = False Then
                                        SubWriteError("stock take date must be a valid date  ", iLineCount, frmX.txtSFStockTakeDate.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Weight only has to be numeric. No decimal-place or range limit is applied
                    ' here.
                    If IsDBNull(frmX.TXTSFWeight.Text) = True Then

                    Else
                        If frmX.TXTSFWeight.Text = Nothing Then

                        Else
                            If Len(frmX.TXTSFWeight.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TXTSFWeight.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.TXTSFWeight.Text))) = False Then
                                        SubWriteError("weight must be numeric  ", iLineCount, frmX.TXTSFWeight.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    StrWhereAt = "Validate Stock = last cost price "
                    ' From here on, prices and quantities are checked first for numeric form and
                    ' then for decimal places. The fraction is the value minus Int(value), scaled
                    ' by 10 ^ dblDefaultUnitDecimalPlaces, and whatever remains after the whole
                    ' part is removed is the excess. With 2 places, 12.345 gives 0.345, which
                    ' scales to 34.5 and leaves 0.5, so it is reported. 12.34 gives 34 exactly and
                    ' passes.
                    If IsDBNull(frmX.TxtSFLastCostPriceStd.Text) = True Then

                    Else
                        If frmX.TxtSFLastCostPriceStd.Text = Nothing Then

                        Else
                            If Len(frmX.TxtSFLastCostPriceStd.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TxtSFLastCostPriceStd.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.TxtSFLastCostPriceStd.Text))) = False Then
                                        SubWriteError("Last cost price std must be numeric  ", iLineCount, frmX.TxtSFLastCostPriceStd.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        ' The fraction is taken in Decimal, so 12.34 - 12 is
                                        ' exactly 0.34 and the scaled result is exactly 34, with
                                        ' no stray binary remainder. Int rounds down, so a
                                        ' negative such as -1.25 gives -1.25 - (-2) = 0.75. With 2
                                        ' places that scales to 75 and passes.
                                        varCheck = CDec(Trim(strFields(frmX.TxtSFLastCostPriceStd.Text))) - Int(CDec(Trim(strFields(frmX.TxtSFLastCostPriceStd.Text))))
                                        ' intErrCount is reused as the scale factor, for example
                                        ' 100 for 2 places and 1 for 0 places. With 0 places any
                                        ' fraction survives unscaled and is reported, so only
                                        ' whole numbers pass.
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        ' Removing Int of the scaled value leaves only the digits
                                        ' beyond the allowed places. With 3 places, a fraction of
                                        ' 0.1234 scales to 123.4 and leaves 0.4.
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Last cost price std max decimal places exceeded  ", iLineCount, frmX.TxtSFLastCostPriceStd.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The discounted last cost price repeats the same test. With 2 places, "9.999"
                    ' scales 0.999 to 99.9 and leaves 0.9, so it is reported.
                    If IsDBNull(frmX.TxtSFLastCostPRiceDisc.Text) = True Then

                    Else
                        If frmX.TxtSFLastCostPRiceDisc.Text = Nothing Then

                        Else
                            If Len(frmX.TxtSFLastCostPRiceDisc.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TxtSFLastCostPRiceDisc.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.TxtSFLastCostPRiceDisc.Text))) = False Then
                                        SubWriteError("Last cost price disc must be numeric  ", iLineCount, frmX.TxtSFLastCostPRiceDisc.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.TxtSFLastCostPRiceDisc.Text))) - Int(CDec(Trim(strFields(frmX.TxtSFLastCostPRiceDisc.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Last cost price disc max decimal places exceeded  ", iLineCount, frmX.TxtSFLastCostPRiceDisc.Text)
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                    ' The sales price uses the unit decimal setting, like the prices above. With 4
                    ' places, "1.23456" scales 0.23456 to 2345.6 and is reported.
                    If IsDBNull(frmX.TxtSFSalesPrice.Text) = True Then

                    Else
                        If frmX.TxtSFSalesPrice.Text = Nothing Then

                        Else
                            If Len(frmX.TxtSFSalesPrice.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TxtSFSalesPrice.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.TxtSFSalesPrice.Text))) = False Then
                                        SubWriteError("Last cost price std must be numeric  ", iLineCount, frmX.TxtSFSalesPrice.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.TxtSFSalesPrice.Text))) - Int(CDec(Trim(strFields(frmX.TxtSFSalesPrice.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Last sales price max decimal places exceeded  ", iLineCount, frmX.TxtSFSalesPrice.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Stock take quantity is also scaled by dblDefaultUnitDecimalPlaces. With 0
                    ' places, "10" passes and "10.5" is reported.
                    If IsDBNull(frmX.txtSFSTockTakeQty.Text) = True Then

                    Else
                        If frmX.txtSFSTockTakeQty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFSTockTakeQty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFSTockTakeQty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFSTockTakeQty.Text))) = False Then
                                        SubWriteError("Stock take qty must be numeric  ", iLineCount, frmX.txtSFSTockTakeQty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFSTockTakeQty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFSTockTakeQty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Stock take qty max decimal places exceeded  ", iLineCount, frmX.txtSFSTockTakeQty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Supplier unit quantity must be numeric and within the decimal places. "6"
                    ' passes under any setting, because its fraction is 0.
                    If IsDBNull(frmX.TxtSFSuppUnitQty.Text) = True Then

                    Else
                        If frmX.TxtSFSuppUnitQty.Text = Nothing Then

                        Else
                            If Len(frmX.TxtSFSuppUnitQty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.TxtSFSuppUnitQty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.TxtSFSuppUnitQty.Text))) = False Then
                                        SubWriteError("Supp Unit qty must be numeric  ", iLineCount, frmX.TxtSFSuppUnitQty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.TxtSFSuppUnitQty.Text))) - Int(CDec(Trim(strFields(frmX.TxtSFSuppUnitQty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Supp Unit qty max decimal places exceeded  ", iLineCount, frmX.TxtSFSuppUnitQty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Each of the ten discount quantity columns gets the same numeric and
                    ' decimal-place test on its own. An unmapped column is skipped, and nothing
                    ' here compares one quantity with another.
                    If IsDBNull(frmX.txtSFDisc1Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc1Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc1Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc1Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc1Qty.Text))) = False Then
                                        SubWriteError("Discount 1 qty must be numeric  ", iLineCount, frmX.txtSFDisc1Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc1Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc1Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 1 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc1Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Discount 2 quantity: with 1 place, "2.5" scales to exactly 5 and passes,
                    ' while "2.55" scales to 5.5 and is reported.
                    If IsDBNull(frmX.txtSFDisc2Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc2Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc2Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc2Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc2Qty.Text))) = False Then
                                        SubWriteError("Discount 2 qty must be numeric  ", iLineCount, frmX.txtSFDisc2Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc2Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc2Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 2 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc2Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount 3 quantity: the test reads only the fractional part, so size is not
                    ' limited. "250000" passes as readily as "1".
                    If IsDBNull(frmX.txtSFDisc3Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc3Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc3Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc3Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc3Qty.Text))) = False Then
                                        SubWriteError("Discount 3 qty must be numeric  ", iLineCount, frmX.txtSFDisc3Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc3Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc3Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 3 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc3Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount 4 quantity: a negative whole number such as "-4" has a fraction of
                    ' 0 after Int and passes the decimal test.
                    If IsDBNull(frmX.txtSFDisc4Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc4Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc4Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc4Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc4Qty.Text))) = False Then
                                        SubWriteError("Discount 4 qty must be numeric  ", iLineCount, frmX.txtSFDisc4Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc4Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc4Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 4 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc4Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount 5 quantity: with 3 places, "0.125" scales to 125 with no remainder
                    ' and passes, while "0.1255" leaves 0.5 and is reported.
                    If IsDBNull(frmX.txtSFDisc5Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc5Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc5Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc5Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc5Qty.Text))) = False Then
                                        SubWriteError("Discount 5 qty must be numeric  ", iLineCount, frmX.txtSFDisc5Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc5Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc5Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 5 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc5Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount 6 quantity: a non-numeric cell such as "ten" gets the numeric
                    ' message and skips the decimal test, so a bad cell produces one message.
                    If IsDBNull(frmX.txtSFDisc6Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc6Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc6Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc6Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc6Qty.Text))) = False Then
                                        SubWriteError("Discount 6 qty must be numeric  ", iLineCount, frmX.txtSFDisc6Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc6Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc6Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 6 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc6Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount 7 quantity: the cell is trimmed before both IsNumeric and CDec, so
                    ' " 7 " is read as 7.
                    If IsDBNull(frmX.txtSFDisc7Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc7Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc7Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc7Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc7Qty.Text))) = False Then
                                        SubWriteError("Discount 7 qty must be numeric  ", iLineCount, frmX.txtSFDisc7Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc7Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc7Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 7 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc7Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount 8 quantity: the working variables are reset at the start of each
                    ' block, so a remainder left by discount 7 cannot leak into this result.
                    If IsDBNull(frmX.txtSfDisc8Qty.Text) = True Then

                    Else
                        If frmX.txtSfDisc8Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSfDisc8Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSfDisc8Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSfDisc8Qty.Text))) = False Then
                                        SubWriteError("Discount 8 qty must be numeric  ", iLineCount, frmX.txtSfDisc8Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSfDisc8Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSfDisc8Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 8 qty max decimal places exceeded  ", iLineCount, frmX.txtSfDisc8Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount 9 quantity: with 2 places, "3.10" scales 0.10 to 10 exactly and
                    ' passes, so trailing zeros do not count as extra places.
                    If IsDBNull(frmX.txtSFDisc9Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc9Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc9Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc9Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc9Qty.Text))) = False Then
                                        SubWriteError("Discount 9 qty must be numeric  ", iLineCount, frmX.txtSFDisc9Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc9Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc9Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 9 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc9Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount 10 is the last of the discount quantities. The opening quantity
                    ' that follows uses the same decimal test plus the existing-code rule.
                    If IsDBNull(frmX.txtSFDisc10Qty.Text) = True Then

                    Else
                        If frmX.txtSFDisc10Qty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc10Qty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc10Qty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc10Qty.Text))) = False Then
                                        SubWriteError("Discount 10 qty must be numeric  ", iLineCount, frmX.txtSFDisc10Qty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFDisc10Qty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFDisc10Qty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Discount 10 qty max decimal places exceeded  ", iLineCount, frmX.txtSFDisc10Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Opening quantity depends on blnFound from the stock code lookup at the top
                    ' of the row. A well-formed value is still reported when the code already
                    ' exists, so opening stock is accepted only for codes not yet in the stock
                    ' records. A blank cell skips both tests, so existing codes may appear in the
                    ' file without an opening quantity.
                    If IsDBNull(frmX.txtSFOpeningQty.Text) = True Then

                    Else
                        If frmX.txtSFOpeningQty.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFOpeningQty.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFOpeningQty.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFOpeningQty.Text))) = False Then
                                        SubWriteError("Opening stock qty must be numeric  ", iLineCount, frmX.txtSFOpeningQty.Text)
                                    Else
                                        dblNoDecimalPlacesReqdUnit = 0
                                        varCheck = 0
                                        intErrCount = 0
                                        varCheck = CDec(Trim(strFields(frmX.txtSFOpeningQty.Text))) - Int(CDec(Trim(strFields(frmX.txtSFOpeningQty.Text))))
                                        intErrCount = 10 ^ dblDefaultUnitDecimalPlaces
                                        dblNoDecimalPlacesReqdUnit = varCheck * intErrCount
                                        dblNoDecimalPlacesReqdUnit = dblNoDecimalPlacesReqdUnit - Int(dblNoDecimalPlacesReqdUnit)
                                        If dblNoDecimalPlacesReqdUnit > 0 Then
                                            SubWriteError("Opening stock qty max decimal places exceeded  ", iLineCount, frmX.txtSFOpeningQty.Text)
                                        Else
                                            ' blnFound is False both when the code was not found
                                            ' and when the code failed its own checks. A row with
                                            ' an invalid code therefore gets no opening-stock
                                            ' conflict message.
                                            If blnFound = True Then
                                                SubWriteError("Stock record already exists cannot update opening stock  ", iLineCount, frmX.txtSFOpeningQty.Text)

                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                    ' Discount percentages must be numeric and between 0 and 100 inclusive. "0"
                    ' and "100" pass, while "100.5" and "-1" fail. No decimal-place test is
                    ' applied to percentages.
                    If IsDBNull(frmX.txtSFDisc1Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc1Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc1Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc1Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc1Percent.Text))) = False Then
                                        SubWriteError("Discount % 2 must be numeric  ", iLineCount, frmX.txtSFDisc1Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc1Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc1Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 2 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc1Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 2: both ends of the range are included, so exactly "100"
                    ' passes and "100.01" fails.
                    If IsDBNull(frmX.txtSFDisc2Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc2Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc2Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc2Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc2Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 2 must be numeric  ", iLineCount, frmX.txtSFDisc2Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc2Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc2Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 2 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc2Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 3: fractions within the range are allowed, so "12.5"
                    ' passes.
                    If IsDBNull(frmX.txtSFDisc3Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc3Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc3Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc3Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc3Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 3 must be numeric  ", iLineCount, frmX.txtSFDisc3Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc3Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc3Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 3 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc3Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 4: a blank cell is skipped, so a row may supply only
                    ' some of the ten percentages.
                    If IsDBNull(frmX.txtSFDisc4Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc4Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc4Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc4Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc4Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 4 must be numeric  ", iLineCount, frmX.txtSFDisc4Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc4Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc4Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 4 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc4Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 5: the value is trimmed before both tests, so " 25 " is
                    ' read as 25 and passes.
                    If IsDBNull(frmX.txtSFDisc5Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc5Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc5Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc5Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc5Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 5 must be numeric  ", iLineCount, frmX.txtSFDisc5Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc5Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc5Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 5 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc5Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 6: "-5" is numeric, so it reaches the range test and
                    ' fails there with the 0 to 100 message.
                    If IsDBNull(frmX.txtSFDisc6Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc6Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc6Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc6Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc6Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 6 must be numeric  ", iLineCount, frmX.txtSFDisc6Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc6Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc6Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 6 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc6Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 7: each percentage column is checked on its own. Nothing
                    ' compares percentages with one another or with the discount quantities.
                    If IsDBNull(frmX.txtSFDisc7Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc7Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc7Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc7Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc7Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 7 must be numeric  ", iLineCount, frmX.txtSFDisc7Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc7Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc7Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 7 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc7Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 8: the bounds are compared in Decimal, so "99.999"
                    ' passes and "100.0001" fails.
                    If IsDBNull(frmX.txtSFDisc8Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc8Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc8Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc8Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc8Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 8 must be numeric  ", iLineCount, frmX.txtSFDisc8Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc8Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc8Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 8 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc8Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 9: the numeric test comes before the range test, and a
                    ' cell that fails it never reaches the range comparison.
                    If IsDBNull(frmX.txtSFDisc9Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc9Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc9Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc9Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc9Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 9 must be numeric  ", iLineCount, frmX.txtSFDisc9Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc9Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc9Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 9 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc9Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Discount percentage 10 is the last field check for the row. After it, the
                    ' loop moves on to the progress refresh.
                    If IsDBNull(frmX.txtSFDisc10Percent.Text) = True Then

                    Else
                        If frmX.txtSFDisc10Percent.Text = Nothing Then

                        Else
                            If Len(frmX.txtSFDisc10Percent.Text) = 0 Then

                            Else
                                If Len(strFields(frmX.txtSFDisc10Percent.Text)) = 0 Then

                                Else
                                    If IsNumeric(Trim(strFields(frmX.txtSFDisc10Percent.Text))) = False Then
                                        SubWriteError("Discoutnt % 10 must be numeric  ", iLineCount, frmX.txtSFDisc10Percent.Text)
                                    ElseIf CDec(Trim(strFields(frmX.txtSFDisc10Percent.Text))) < 0 Or CDec(Trim(strFields(frmX.txtSFDisc10Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 10 must be between 0 and 100  ", iLineCount, frmX.txtSFDisc10Percent.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' DoEvents after a full row keeps the form responsive between the many record
                    ' lookups. It runs only for lines that were not blank.
                    Application.DoEvents()

                End If

                ' These run for blank lines too, so the bar keeps moving through stretches of
                ' empty lines.
                PrgBar.Refresh()
                Application.DoEvents()

                ' Value is set again after the row. iLineCount has not changed since the top of
                ' the pass, so the bar stays on the current line.
                PrgBar.Value = iLineCount

            End While
            ' Closes the reader at the normal end of the file. Any error from Close is ignored.
            Try
                sr.Close()
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Any exception inside the read loop lands here and ends validation of the remaining
            ' rows. The message is joined with StrWhereAt: a bad column number in the tax code
            ' section, for example, reports the exception text followed by that section's label.
            ' No line number is passed.
            SubWriteError(ex.Message & " " & StrWhereAt, "", "")
        End Try
        Try

            ' This second close covers the path where an exception skipped the inner close.
            ' Closing an already closed reader has no effect, and any error is ignored.
            sr.Close()
        Catch ex As Exception

        End Try

        ' The progress bar is hidden on the paths that reach this line. The GoTo for an unopenable
        ' file jumps past it, but that path runs before the bar is shown.
        PrgBar.Visible = False
' Both the normal path and the GoTo after an unopenable file end here, so the column-mapping form
' is closed and the shared references are released.
Finished:
        frmX.Close()
        ' Only the stock and sales record references are cleared here. The nominal, purchase,
        ' category and country objects assigned at the start keep their references after the
        ' method returns.
        oStockRecord = Nothing
        oSalesRecord = Nothing
        sr = Nothing
    End Sub

End Class
