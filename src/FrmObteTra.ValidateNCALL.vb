' Checks a comma-separated call-billing import against the Sage 50 company it would be posted
' into, without posting anything. Form-level data objects are created first and released at the
' end. The setup record supplies the base currency and the special-codes switch, and every field's
' column position comes from a new frmNCALLStructure instance. Strfeatures picks the scheme rules:
' when either of its first two two-character slots is "01", codes go through dtnCallMapping and
' dtSchemeSageMapping and rows are collected for a final scan; otherwise the scheme field is
' looked up directly as a stock code.
Imports System.IO


Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' This reads the import file twice: once to count lines for the progress bar, then once to
    ''' validate each line against the column positions held on frmNCALLStructure. Every problem
    ''' goes to SubWriteError with the line number and the position involved, and validation carries
    ''' on, so one run lists all errors. In the mapping branch each line is also copied to
    ''' dtJalmeTorImport for the blank-scheme check at the end.
    ''' </summary>
    Public Sub fvalidateNCALLFile()

        ' Rows left from an earlier run are dropped, so the blank-scheme scan after the loop sees
        ' only this file's lines. That scan also runs when the file cannot be opened, and then it
        ' finds an empty table.
        dtJalmeTorImport.Rows.Clear()
        Dim ientry As Integer
        Dim iLineNo As Integer
        ' Holds the fields of the current line at indexes 1 to 400. Index 0 is never written,
        ' because the splitter increments before it stores, so the column positions typed on
        ' frmNCALLStructure are 1-based. A line with more than 400 fields raises an index error,
        ' which the outer Catch turns into a message box, and that ends the pass.
        Dim aTextArray(400) As String
        Dim sSourceData As String
        Dim strV5Shortname As String
        Dim sr As StreamReader
        Dim blnUpdateDetailLine As Boolean
        Dim dec4DPFrom As Decimal = 0
        Dim dec4DPTo As Decimal = 0
        Dim decNetValue As Decimal
        Dim sData As String
        Dim blnLogonFailsHeadings As Boolean = False
        ' Reused after the loop to hold the account ref of the row just visited in the sorted
        ' blank-scheme scan.
        Dim strPrevPONumber As String = ""
        Dim blnClearHeader As Boolean = False
        Dim blnCreateFirstPurchase As Boolean = False
        Dim lngLineNumber As Long = 0
        Dim intPrevCurrency As Integer = 0
        Dim intHeaderCurrency As Integer = 0
        Dim intLineCurrency As Integer = 0
        Dim blnLineError As Boolean = False
        Dim blnFindFilter As Boolean = True
        Dim blnIsLineVat As Boolean = False
        Dim blnUnableGetRate As Boolean = False
        Dim strCreateProjectWithCostCode As String = ""
        ' Paired with strPrevPONumber in the final scan: it keeps the start date of the row just
        ' visited, so each blank-scheme row is compared with its predecessor.
        Dim strRRP As String = ""

        Dim strAccountCode As String = ""
        Dim strDate As String = ""
        Dim intIncluded As Integer = 0
        Dim intUserDefined1 As Integer = 0
        Dim intUserDefined2 As Integer = 0
        Dim intUserDefined3 As Integer = 0
        Dim intMonthlyFee As Integer = 0
        Dim decCallsAnswered As Decimal = 0
        Dim intCallsAnsweredIncluded As Integer = 0
        Dim intCallsAnsweredCharged As Integer = 0
        Dim decCallsAnsweredCostPerCall As Decimal = 0
        Dim decCallsAnsweredTotalCostCharged As Decimal = 0
        Dim intCallsPatched As Integer = 0
        Dim intCallsPatchedIncluded As Integer = 0
        Dim intCallsPatchedCharged As Integer = 0
        Dim decCallsPatchedCostPerCall As Decimal = 0
        Dim decCallsPatchedTotalCharged As Decimal = 0
        Dim intMessagesEmailed As Integer = 0
        Dim intMessagesEmailedIncluded As Integer = 0
        Dim intMessagesEmailedcharged As Integer = 0
        Dim decMessagesEmailedCostPerMessageEmailed As Decimal = 0
        Dim decMessagesEmailedTotalCostCharged As Decimal = 0
        Dim intMessagesFaxed As Integer = 0
        Dim intMessagesFaxedIncluded As Integer = 0
        Dim intMessagesFaxedCharged As Integer = 0
        Dim decMessagesFaxedCostPerMessageEmailed As Decimal = 0
        Dim decMessagesFaxedTotalCostCharged As Decimal = 0

        Dim intMessagesTexted As Integer = 0
        Dim intMessagesTextedIncluded As Integer = 0
        Dim intMessagesTextedCharged As Integer = 0
        Dim decMessagesTextedCostPerMessageEmailed As Decimal = 0
        Dim decMessagesTextedTotalCostCharged As Decimal = 0
        Dim intMessagesRelayed As Integer = 0
        Dim intMessagesRelayedIncluded As Integer = 0
        Dim intMessagesRelayedCharged As Integer = 0
        Dim decMessagesRelayedCostPerMessageEmailed As Decimal = 0
        Dim decMessagesRelayedTotalCostCharged As Decimal = 0

        Dim intOOH As Integer = 0
        Dim intOOHCharged As Integer = 0
        Dim intOOHIncluded As Integer = 0
        Dim decOOHCostPerCost As Decimal = 0
        Dim decOOHTotalCharged As Decimal = 0

        Dim intOutgoing As Integer = 0
        Dim intOutgoingCharged As Integer = 0
        Dim intOutgoingIncluded As Integer = 0
        Dim decOutgoingCostPerCost As Decimal = 0
        Dim decOutgoingTotalCharged As Decimal = 0

        Dim intBillingExtras As Integer = 0
        Dim intMultiCol2 As Integer = 0
        Dim decMultiCol3 As Decimal = 0
        Dim blnFieldError As Boolean = False
        Dim lngBillingExtrasPos1 As Long = 0
        Dim lngBillingExtrasPos2 As Long = 0
        Dim decBillingExtrasTotal As Decimal = 0

        Dim blnErrorFound As Boolean = False
        Dim pctComplete As Integer
        Dim decWarrantyExtendMonths As Decimal = 0
        Dim blnIsLineMultiComp As Boolean = False
        Dim iPos As Integer = 0
        Dim iSpaces As Integer = 0
        Dim decTransTotalExclVAT As Decimal = 0
        Dim blnIsDefaultScheme As Boolean = False
        Dim strFieldName As String = ""
        Dim strNCallCodeorDesc As String = ""
        Dim strStatusReason As String = ""
        Dim sSplitValue(400) As String
        Dim strSplitValue As String = ""
        Dim strString1 As String = ""
        Dim strString2 As String = ""
        Dim blnIsLineCopyLine As Boolean = False
        Dim blnNewPABilingExtras As Boolean = False
        Dim blnNewPATotal As Boolean = False
        Dim blnLineMisMatchError As Boolean = False
        Dim strBillingExtras As String = ""
        Dim strMultiTotCol As String = ""
        Dim strRxonnexRedist As String = ""
        Dim strStatusDescription As String = ""
        Dim strDiscountCode As String = ""
        Dim strLinePosValueNoNec As String = ""
        Dim strValue As String = ""
        Dim blnFoundBPAccount As Boolean = False
        Dim lngTotalNoOfRecords As Long = 0
        Dim strSQLText As String = ""
        Dim strEntireLine As String = ""
        Dim blnCopyNonStockValues As Boolean = False
        Dim strCommentLine As String = ""

        ' Becomes True only when the setup field INV_SHOW_SPECIAL_CODES equals 1. It decides
        ' whether the codes S1, S2 and S3 are accepted on a line outside the mapping branch.
        Dim blnSpecialCodesOn As Boolean = False
        Dim blnGotStockCode As Boolean = False
        Dim blnIsCommentLine As Boolean = False
        Dim strAccountRef As String = ""
        Dim blnDoNotCheckScheme As Boolean = False
        Dim decBaseCurrency As Decimal = 0
        Dim strDateFrom As String = ""
        Const strFromDate = "Start Date"

        ' A fresh frmNCALLStructure whose text boxes supply every column position used below. Each
        ' box holds a field number as text and is converted with CInt at each use. A blank box
        ' makes its field optional, except for the account ref and scheme positions, whose absence
        ' is reported on every non-empty line. The form is closed at exittheend.
        Dim oSourceFile As New frmNCALLStructure
        Dim strSchemeSTockCode As String = ""
        Dim blnIsSchemCode As Boolean = False
        Dim decPrevForeign As Decimal = 0
        Dim decPrevUnitGross As Decimal = 0
        Dim dec4DPNewPAUnit As Decimal = 0
        Dim decPABilingEx As Decimal = 0
        Dim dec4DPNewPA As Decimal = 0
        Dim decNewPATotal As Decimal = 0
        Dim blnCheckSTockCodeExists As Boolean = False

        Try
            ' Each CreateObject call binds one form-level data object through oWS. If one of them
            ' throws, control jumps to the Catch, so the objects after it keep whatever they held
            ' before this method ran.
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
            oSetupData = oWS.CreateObject("SetupData")
            ' Record 1 of the setup data is read, and both values needed later are copied out
            ' before the object is closed and released; nothing reads setup again during the pass.
            oSetupData.open(0)
            oSetupData.Read(1)
            intHeaderCurrency = oSetupData("BASE_CURRENCY").value

            ' The switch must equal exactly 1; any other value leaves special codes off for the
            ' whole file.
            If oSetupData("INV_SHOW_SPECIAL_CODES").value = 1 Then
                blnSpecialCodesOn = True
            End If
            oSetupData.close()
            oSetupData = Nothing


            oHeaderData = oWS.CreateObject("HeaderData")
            oINVPost = oWS.CreateObject("INVOICEPOST")
            oCustPricing = oWS.CreateObject("Pricing")
            oCourierWWWData = oWS.createobject("CourierWWWData")

        Catch objException As Exception
            ' In a batch run the failure goes to a separate CSV log under the failed-files folder,
            ' and the method returns at once without reading the import file. Interactive runs
            ' take the Else path and carry on.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim sw As StreamWriter
                Dim strFile As String = ""
                Dim strLogFile As String = ""
                ' The name ends with the current year, month, day, hour, minute and second
                ' appended as unpadded numbers, plus a .CSV extension. The Logon Failures folder
                ' must already exist; otherwise StreamWriter throws, and because it is inside this
                ' Catch the exception leaves the method.
                strFile = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                sw = New StreamWriter(strFile)
                strLogFile = "Unable to connect to Sage 50"
                sw.WriteLine(strLogFile)
                ' Under the fixed first line, the log gets the data-object library's own last
                ' error text from oSDO.
                sw.WriteLine(oSDO.LastError.text)
                sw.Close()
                sw.Dispose()
                sw = Nothing
                Exit Sub

            Else
                ' Interactively the failure is only recorded, with iLineNo still 0 since nothing
                ' has been read, and execution moves on to opening the file.
                SubWriteError("Cannot set data objects - connection to Sage failed", iLineNo, "")

            End If

        End Try
        Try
            ' This first open is only for counting. The reader is closed and reopened for the data
            ' pass so that reading starts again from the top. Text is decoded with the system
            ' default encoding.
            sr = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
        Catch e As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            ' An unreadable path skips counting and validation and goes straight to cleanup and
            ' the final scan.
            GoTo exittheend
        End Try
        Try
            ' Counts every physical line, headings included, so the progress-bar maximum matches
            ' iLineNo, which also counts headings. An error while counting is swallowed and leaves
            ' the count at the lines read so far.
            Do While sr.EndOfStream <> True
                lngTotalNoOfRecords = lngTotalNoOfRecords + 1
                sSourceData = sr.ReadLine()
            Loop
            sr.Close()
        Catch e As Exception


        End Try
        ' An empty file is reported but is not fatal: the data loop below finds no lines and the
        ' method runs on to cleanup.
        If lngTotalNoOfRecords = 0 Then
            SubWriteError("File is empty ", "", "")

        End If
        ' Example: a file of 2 heading lines and 10 data lines gives a maximum of 12, and the last
        ' data line sets Value to 12. A Value above the maximum would throw and end the pass in
        ' the outer Catch.
        PrgBar.Maximum = lngTotalNoOfRecords
        PrgBar.Visible = True
        Try
            sr = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            iLineNo = 0
            ientry = 0
            If IsNumeric(oSourceFile.TxtNoOfHeadingLines.Text) = True Then
                If oSourceFile.TxtNoOfHeadingLines.Text <> "0" Then
                    ' If more headings are configured than the file holds, ReadLine returns
                    ' Nothing for the extra reads, EndOfStream is already True, and the data loop
                    ' does not run.
                    For ientry = 1 To CInt(oSourceFile.TxtNoOfHeadingLines.Text)
                        sSourceData = sr.ReadLine
                        iLineNo = iLineNo + 1
                    Next

                End If

            End If

            ' Each pass handles one physical line. Empty lines still advance iLineNo and the
            ' progress bar, but they get no field checks, no billing-extras check and no collected
            ' row.
            Do While sr.EndOfStream <> True
                iLineNo = iLineNo + 1

                ' sData must start empty on each line, because the splitter appends characters to
                ' it and clears it only at a comma.
                sSourceData = ""
                sData = ""
                ientry = 0
                ' The label shows which record is being validated. DoEvents lets it and the
                ' progress bar repaint and keeps the window responding during long files; it also
                ' lets other queued form events run between lines.
                LblSummary.Text = "Summary : Validating Record " & Str(iLineNo)
                System.Windows.Forms.Application.DoEvents()
                PrgBar.Value = iLineNo
                PrgBar.Refresh()
                Application.DoEvents()
                sSourceData = sr.ReadLine


                ' Only the field checks sit inside this block. The billing-extras check and the
                ' row copy further down skip empty lines.
                If Len(sSourceData) > 0 Then

                    If Len(sSourceData) > 0 Then
                        ' The splitter below breaks on every comma without regard to quotes, so
                        ' the line is first passed through ParseCommasInQuotes. Any comma left
                        ' inside a field would shift every later field by one position and
                        ' misalign all the configured columns.
                        sSourceData = ParseCommasInQuotes(sSourceData)
                    End If
                    ' Clearing matters because a short line would otherwise inherit trailing
                    ' fields from a longer previous line. Cleared slots are Nothing, which Len
                    ' treats as 0 and IsNumeric rejects, so a configured numeric column missing
                    ' from a short line is reported as not numeric.
                    Array.Clear(aTextArray, 0, aTextArray.Length)

                    ' Worked example: "A,B,,C" stores "A" at 1, "B" at 2 and "" at 3 inside the
                    ' loop, and "C" at 4 after it. Characters are taken one at a time with Mid,
                    ' which is 1-based.
                    For iCharPos = 1 To Len(sSourceData)

                        If Mid(sSourceData, iCharPos, 1) = "," Then

                            ientry = ientry + 1
                            aTextArray(ientry) = sData

                            sData = ""
                        Else
                            sData = sData + Mid(sSourceData, iCharPos, 1)
                        End If


                    Next iCharPos
                    ' The last field has no comma after it, so it is stored here. A line ending in
                    ' a comma stores an empty last field; a line with no commas at all puts the
                    ' whole text at index 1.
                    ientry = ientry + 1
                    aTextArray(ientry) = sData

                    ' Per-line values are reset so nothing from the previous line leaks into this
                    ' line's checks.
                    blnUpdateDetailLine = True
                    decNewPATotal = 0
                    blnFindFilter = True
                    blnUnableGetRate = False
                    decNetValue = 0
                    dec4DPFrom = 0
                    dec4DPTo = 0

                    ' The account-ref position is mandatory: if its box is empty, every non-empty
                    ' line reports it. A box holding non-numeric text makes CInt throw, which ends
                    ' the whole pass through the outer Catch rather than producing a per-line
                    ' error.
                    If IsDBNull(oSourceFile.TxtNFAccountRef.Text) Then
                        SubWriteError("Must specify location of  customer account ref in file   ", iLineNo, "")
                    Else
                        If oSourceFile.TxtNFAccountRef.Text = Nothing Then
                            SubWriteError("Must specify location of customer account ref in file   ", iLineNo, "")
                        Else
                            If Len(oSourceFile.TxtNFAccountRef.Text) = 0 Then
                                SubWriteError("Must specify location of customer account ref in file   ", iLineNo, "")
                            Else
                                ' Len of an empty or missing slot is 0. From here on most errors
                                ' pass the configured column number as their third argument, so
                                ' the report points at the column; some append a code or value
                                ' after a colon.
                                If Len(aTextArray(CInt(oSourceFile.TxtNFAccountRef.Text))) = 0 Then
                                    'nothing in this account reference
                                    SubWriteError("Customer Account Ref not supplied  ", iLineNo, oSourceFile.TxtNFAccountRef.Text)

                                Else
                                    ' The 8-character limit is measured on the trimmed value, so
                                    ' surrounding spaces don't count. The same trimmed value is
                                    ' what is then stored in strAccountRef and looked up.
                                    If Len(Trim(aTextArray(CInt(oSourceFile.TxtNFAccountRef.Text)))) > 8 Then
                                        'Customer account cannot be more that 8 characters
                                        SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", iLineNo, oSourceFile.TxtNFAccountRef.Text)
                                    Else
                                        strAccountRef = ""
                                        strAccountRef = Trim(aTextArray(CInt(oSourceFile.TxtNFAccountRef.Text)))
                                        oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(aTextArray(CInt(oSourceFile.TxtNFAccountRef.Text)))

                                        ' Find(False) looks up the key just placed in ACCOUNT_REF.
                                        ' On a match, the CURRENCY read that follows comes from
                                        ' this customer's record; when there is no match,
                                        ' intLineCurrency keeps its previous value.
                                        If oSalesRecord.Find(False) = True Then

                                            blnFoundBPAccount = True

                                            intLineCurrency = oSalesRecord.fields.item("CURRENCY").value

                                        Else
                                            SubWriteError("Customer Account Ref does not exist in Sage 50   ", iLineNo, oSourceFile.TxtNFAccountRef.Text)
                                            blnFoundBPAccount = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'Now Get Stock info Scheme and non cal rates
                    blnIsSchemCode = False
                    ' Both flags are reset before the scheme checks so that a code type found on
                    ' the previous line does not carry over.
                    blnIsLineCopyLine = False
                    ' Like the account ref, the scheme position must be set. blnIsCommentLine is
                    ' tested before each report, and while it is False every missing or empty
                    ' scheme is reported.
                    If IsDBNull(oSourceFile.TxtNFScheme.Text) Then
                        If blnIsCommentLine = False Then
                            SubWriteError("Must specify location of scheme product code in file  ", iLineNo, "")
                        End If
                    Else
                        If oSourceFile.TxtNFScheme.Text = Nothing Then
                            If blnIsCommentLine = False Then
                                SubWriteError("Must specify location of scheme product code in file   ", iLineNo, "")
                            End If
                        Else
                            If Len(oSourceFile.TxtNFScheme.Text) = 0 Then
                                If blnIsCommentLine = False Then
                                    SubWriteError("Must specify location of scheme product code in file   ", iLineNo, "")

                                End If
                            Else
                                ' Emptiness is judged on the trimmed field, so a field of only
                                ' spaces counts as not supplied. The 30-character limit that
                                ' follows is measured on the field as read.
                                If Len(Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text)))) = 0 Then
                                    'nothing in this stock code field
                                    If blnIsCommentLine = False Then
                                        SubWriteError("Line scheme product code not supplied  ", iLineNo, oSourceFile.TxtNFScheme.Text)
                                    End If
                                Else
                                    If Len(aTextArray(CInt(oSourceFile.TxtNFScheme.Text))) > 30 Then
                                        'Code is more that 30 characters
                                        SubWriteError("Scheme Product Code cannot be larger than 30 characters   ", iLineNo, oSourceFile.TxtNFScheme.Text)
                                    Else

                                        '------------------------------------------------------------------
                                        ' Get the Stock Code
                                        ' Searches for the code or description in the nCall mapping
                                        ' table and uses the mapped Stock Code
                                        '------------------------------------------------------------------
                                        If Mid(Strfeatures, 1, 2) = "01" Or Mid(Strfeatures, 3, 2) = "01" Then
                                            ' The filter is cleared and then set on the field
                                            ' upper-cased and trimmed, with each single quote
                                            ' doubled because RowFilter takes quoted literals.
                                            ' Example: the field " ab'c " becomes the literal
                                            ' 'AB''C'.
                                            dtnCallMapping.DefaultView.RowFilter = Nothing

                                            dtnCallMapping.DefaultView.RowFilter = "nCallCodeOrDescription = '" & Replace(UCase(Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text)))), "'", "''") & "'"

                                            ' blnFoundBPAccount is reused here as the scheme-found
                                            ' flag. The reset stops the customer lookup's result
                                            ' from counting as a scheme match.
                                            blnFoundBPAccount = False
                                            ' The filter already selects matching rows, but column
                                            ' 4 is compared again and only the first equal row is
                                            ' used. Column 1 of that row supplies the stock code
                                            ' checked in Sage 50, and Exit For stops after that
                                            ' one lookup whether it succeeds or not.
                                            For Each drv As Object In dtnCallMapping.DefaultView

                                                If drv(4) = UCase(Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text)))) Then

                                                    oStockRecord.Fields.Item("STOCK_CODE").value = drv(1)

                                                    If oStockRecord.Find(False) = True Then

                                                        blnFoundBPAccount = True
                                                        ' An ITEM_TYPE of 2 sets blnIsSchemCode; a found
                                                        ' code of any other type leaves it False.
                                                        If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then

                                                            blnIsSchemCode = True

                                                        End If

                                                    Else
                                                        ' The third argument joins the column position with
                                                        ' column 0 of the matching mapping row, so the
                                                        ' report identifies the mapping entry whose stock
                                                        ' code was not found.
                                                        SubWriteError("Scheme Product Code does not exist in Sage 50   ", iLineNo, oSourceFile.TxtNFScheme.Text & ":" & drv(0))
                                                        blnFoundBPAccount = False

                                                    End If
                                                    Exit For
                                                End If


                                            Next
                                            ' The literal text "Blank" is exempt from the
                                            ' not-configured error. Such lines pass through here
                                            ' and are judged instead by the blank-scheme scan
                                            ' after the loop.
                                            If blnFoundBPAccount = False And Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text))) <> "Blank" Then
                                                SubWriteError("Scheme has not been configured   ", iLineNo, Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text))))


                                            End If


                                            ' The second stage runs only when the first stage
                                            ' found its stock code. strStatusReason keeps that
                                            ' code, because the lookup below moves oStockRecord to
                                            ' a different record.
                                            If Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text))) <> "Blank" And blnFoundBPAccount = True Then
                                                blnFoundBPAccount = False
                                                strStatusReason = ""
                                                strStatusReason = oStockRecord.FIELDS.ITEM("sTOCK_CODE").VALUE
                                                dtSchemeSageMapping.DefaultView.RowFilter = Nothing

                                                ' dtSchemeSageMapping is filtered on its Scheme
                                                ' column with the same upper-cased, quote-doubled
                                                ' value. Column 1 is checked for equality, and
                                                ' column 3 holds the stock code verified in Sage 50.
                                                dtSchemeSageMapping.DefaultView.RowFilter = "Scheme = '" & Replace(UCase(Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text)))), "'", "''") & "'"

                                                blnFoundBPAccount = False
                                                For Each drv As Object In dtSchemeSageMapping.DefaultView

                                                    If drv(1) = UCase(Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text)))) Then

                                                        oStockRecord.Fields.Item("STOCK_CODE").value = drv(3)

                                                        If oStockRecord.Find(False) = True Then

                                                            blnFoundBPAccount = True
                                                            If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then

                                                                blnIsSchemCode = True

                                                            End If

                                                        Else
                                                            SubWriteError("Scheme Calls answered Product Code does not exist in Sage 50   ", iLineNo, oSourceFile.TxtNFScheme.Text & ":" & drv(1))
                                                            blnFoundBPAccount = False

                                                        End If
                                                        Exit For
                                                    End If


                                                Next

                                                ' This is reported when no row matched, and also
                                                ' when a matched row's stock code was not found, so
                                                ' a missing code there gives the line two errors.
                                                If blnFoundBPAccount = False Then
                                                    SubWriteError("Scheme not setup on calls answered    ", iLineNo, oSourceFile.TxtNFScheme.Text & ":" & strStatusReason)
                                                    blnFoundBPAccount = False
                                                End If


                                                ' The first-stage stock code is searched again so
                                                ' that oStockRecord ends up on it rather than on the
                                                ' second-stage record. If this search fails, the
                                                ' line gets one more error.
                                                oStockRecord.Fields.Item("STOCK_CODE").value = strStatusReason
                                                If oStockRecord.Find(False) = True Then
                                                Else
                                                    SubWriteError("Scheme product code not seutp in sage 50    ", iLineNo, oSourceFile.TxtNFScheme.Text & ":" & strStatusReason)


                                                    blnFoundBPAccount = False

                                                End If

                                            End If
                                        End If

                                        ' Outside the mapping branch the field itself is the stock
                                        ' code. Cases are matched on the upper-cased value, so
                                        ' "s1" is treated like "S1".
                                        If Mid(Strfeatures, 1, 2) <> "01" And Mid(Strfeatures, 3, 2) <> "01" Then

                                            Select Case UCase(Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text))))

                                                ' S1, S2 and S3 are accepted only when special codes
                                                ' are switched on in setup, and none of them is
                                                ' looked up in the stock records.
                                                Case "S1"
                                                    If blnSpecialCodesOn = False Then

                                                        SubWriteError("Scheme Product Code cannot be S1 - settings not set for speical codes   ", iLineNo, oSourceFile.TxtNFScheme.Text)

                                                    End If
                                                Case "S2"
                                                    If blnSpecialCodesOn = False Then

                                                        SubWriteError("Scheme Product Code cannot be S2 - settings not set for speical codes   ", iLineNo, oSourceFile.TxtNFScheme.Text)
                                                    End If
                                                Case "S3"
                                                    If blnSpecialCodesOn = False Then

                                                        SubWriteError("Product Code cannot be S3 - settings not set for speical codes   ", iLineNo, oSourceFile.TxtNFScheme.Text)
                                                    End If

                                                    ' S3 sets blnIsSchemCode even when it was just
                                                    ' reported; S1 and S2 leave the flag False.
                                                    blnIsSchemCode = True

                                                Case "M" ' Do not process if the Stock Code on the Line is set to "M"

                                                    ' An M code is always reported here. The flag is
                                                    ' set, but the line's remaining field checks still
                                                    ' run.
                                                    blnIsLineCopyLine = True

                                                    SubWriteError("Product Code cannot be M - cannot be a comment line  ", iLineNo, oSourceFile.TxtNFScheme.Text)

                                                Case Else

                                                    ' The lookup uses the trimmed field as it appears in
                                                    ' the file, not the upper-cased value used to pick
                                                    ' the case.
                                                    oStockRecord.Fields.Item("STOCK_CODE").value = Trim(aTextArray(CInt(oSourceFile.TxtNFScheme.Text)))
                                                    If oStockRecord.Find(False) = True Then
                                                        blnFoundBPAccount = True
                                                        If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then

                                                            blnIsSchemCode = True

                                                        End If

                                                    Else
                                                        SubWriteError("Scheme Product Code does not exist in Sage 50   ", iLineNo, oSourceFile.TxtNFScheme.Text)
                                                        blnFoundBPAccount = False

                                                    End If

                                            End Select

                                        End If

                                    End If
                                End If
                            End If
                        End If

                    End If
                    ' Monthly fee is optional, and a blank position box skips it. When the box is
                    ' set, the field must pass IsNumeric, so an empty field in the file is
                    ' reported too.
                    If IsDBNull(oSourceFile.TxtNFMonthlyFee.Text) Then

                    Else
                        If oSourceFile.TxtNFMonthlyFee.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMonthlyFee.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMonthlyFee.Text))) = False Then
                                    SubWriteError("Monthly fee must be numeric   ", iLineNo, oSourceFile.TxtNFMonthlyFee.Text)
                                Else
                                    ' CInt rounds a fractional value to the nearest integer, with
                                    ' halves going to even, so "2.5" becomes 2. It throws for a
                                    ' value outside the Integer range, and that exception ends the
                                    ' whole pass through the outer Catch.
                                    intMonthlyFee = CInt(aTextArray(CInt(oSourceFile.TxtNFMonthlyFee.Text)))

                                End If

                            End If
                        End If

                    End If
                    System.Windows.Forms.Application.DoEvents()
                    ' Name and address fields are optional in two ways: a blank position box skips
                    ' the check, and an empty field passes. Only a value longer than 60
                    ' characters, counting spaces, is reported.
                    If IsDBNull(oSourceFile.TxtNFNAme.Text) Then

                    Else
                        If oSourceFile.TxtNFNAme.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFNAme.Text) = 0 Then

                            Else
                                If Len(aTextArray(CInt(oSourceFile.TxtNFNAme.Text))) = 0 Then

                                Else
                                    If Len(aTextArray(CInt(oSourceFile.TxtNFNAme.Text))) > 60 Then
                                        SubWriteError("Invoice Name cannot be more than 60 characters   ", iLineNo, oSourceFile.TxtNFNAme.Text)

                                    End If


                                End If

                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFAddress1.Text) Then

                    Else
                        If oSourceFile.TxtNFAddress1.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFAddress1.Text) = 0 Then

                            Else
                                If Len(aTextArray(CInt(oSourceFile.TxtNFAddress1.Text))) = 0 Then

                                Else
                                    If Len(aTextArray(CInt(oSourceFile.TxtNFAddress1.Text))) > 60 Then
                                        SubWriteError("Invoice Address 1 cannot be more than 60 characters   ", iLineNo, oSourceFile.TxtNFAddress1.Text)

                                    End If


                                End If
                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFAddress2.Text) Then

                    Else
                        If oSourceFile.TxtNFAddress2.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFAddress2.Text) = 0 Then

                            Else
                                If Len(aTextArray(CInt(oSourceFile.TxtNFAddress2.Text))) = 0 Then

                                Else
                                    If Len(aTextArray(CInt(oSourceFile.TxtNFAddress2.Text))) > 60 Then
                                        SubWriteError("Invoice Address 2 cannot be more than 60 characters   ", iLineNo, oSourceFile.TxtNFAddress2.Text)

                                    End If


                                End If
                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFAddress3.Text) Then

                    Else
                        If oSourceFile.TxtNFAddress3.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFAddress3.Text) = 0 Then

                            Else
                                If Len(aTextArray(CInt(oSourceFile.TxtNFAddress3.Text))) = 0 Then

                                Else
                                    If Len(aTextArray(CInt(oSourceFile.TxtNFAddress3.Text))) > 60 Then
                                        SubWriteError("Invoice Address 3 cannot be more than 60 characters   ", iLineNo, oSourceFile.TxtNFAddress3.Text)

                                    End If

                                End If
                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFAddress4.Text) Then

                    Else
                        If oSourceFile.TxtNFAddress4.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFAddress4.Text) = 0 Then

                            Else
                                If Len(aTextArray(CInt(oSourceFile.TxtNFAddress4.Text))) = 0 Then

                                Else
                                    If Len(aTextArray(CInt(oSourceFile.TxtNFAddress4.Text))) > 60 Then
                                        SubWriteError("Invoice Address 4 cannot be more than 60 characters   ", iLineNo, oSourceFile.TxtNFAddress4.Text)

                                    End If


                                End If
                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFPostCode.Text) Then

                    Else
                        If oSourceFile.TxtNFPostCode.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFPostCode.Text) = 0 Then

                            Else
                                If Len(aTextArray(CInt(oSourceFile.TxtNFPostCode.Text))) = 0 Then

                                Else
                                    If Len(aTextArray(CInt(oSourceFile.TxtNFPostCode.Text))) > 60 Then
                                        SubWriteError("Invoice Postcode cannot be more than 60 characters   ", iLineNo, oSourceFile.TxtNFPostCode.Text)

                                    End If


                                End If
                            End If
                        End If

                    End If
                    ' The calls-answered values are zeroed before parsing. A field that is not
                    ' configured, or fails its numeric check, then counts as 0 in the price checks
                    ' below instead of keeping the previous line's value.
                    intUserDefined1 = 0
                    intUserDefined2 = 0
                    intUserDefined3 = 0
                    intMonthlyFee = 0
                    decCallsAnswered = 0
                    intCallsAnsweredIncluded = 0
                    intCallsAnsweredCharged = 0
                    decCallsAnsweredCostPerCall = 0
                    decCallsAnsweredTotalCostCharged = 0


                    If IsDBNull(oSourceFile.TxtNFCallsAnswered.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsAnswered.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsAnswered.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsAnswered.Text))) = False Then
                                    SubWriteError("Calls Answered must be numeric   ", iLineNo, oSourceFile.TxtNFCallsAnswered.Text)
                                Else
                                    ' The calls-answered count is kept in intUserDefined1, which
                                    ' the included-minus-answered check further down reads.
                                    intUserDefined1 = CInt(aTextArray(CInt(oSourceFile.TxtNFCallsAnswered.Text)))

                                End If
                            End If
                        End If

                    End If


                    If IsDBNull(oSourceFile.TxtNFCallsAnsweredIncluded.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsAnsweredIncluded.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsAnsweredIncluded.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredIncluded.Text))) = False Then
                                    SubWriteError("Calls Answered Included must be numeric   ", iLineNo, oSourceFile.TxtNFCallsAnsweredIncluded.Text)

                                Else
                                    intCallsAnsweredIncluded = CInt(aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredIncluded.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFCallsAnsweredCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsAnsweredCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsAnsweredCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredCharged.Text))) = False Then
                                    SubWriteError("Calls Answered charged must be numeric   ", iLineNo, oSourceFile.TxtNFCallsAnsweredCharged.Text)

                                Else
                                    intCallsAnsweredCharged = CInt(aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredCharged.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFCallsAnsweredCostPerCall.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsAnsweredCostPerCall.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsAnsweredCostPerCall.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredCostPerCall.Text))) = False Then
                                    SubWriteError("Calls Answered cost per call must be numeric   ", iLineNo, oSourceFile.TxtNFCallsAnsweredCostPerCall.Text)
                                Else
                                    ' CDec keeps the price as given. A price that fails IsNumeric
                                    ' is reported and left at 0, which can also trigger the
                                    ' no-price errors below on the same line.
                                    decCallsAnsweredCostPerCall = CDec(aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredCostPerCall.Text)))
                                End If


                            End If
                        End If

                    End If

                    ' Calls Answered Total Cost
                    If IsDBNull(oSourceFile.TxtNFCallsAnsweredTotalCostCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsAnsweredTotalCostCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsAnsweredTotalCostCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredTotalCostCharged.Text))) = False Then
                                    SubWriteError("Calls Answered TotalCost must be numeric   ", iLineNo, oSourceFile.TxtNFCallsAnsweredTotalCostCharged.Text)
                                Else
                                    decCallsAnsweredTotalCostCharged = CDec(aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredTotalCostCharged.Text)))
                                End If

                            End If
                        End If

                    End If
                    ' The two calls-answered price checks run only outside the mapping branch. The
                    ' price checks of the other groups below run in both branches.
                    If Mid(Strfeatures, 1, 2) <> "01" And Mid(Strfeatures, 3, 2) <> "01" Then
                        ' Example: 5 calls charged with cost per call 0 and total 0 is reported.
                        ' The same line with cost per call 0.10, or any nonzero total, passes. A
                        ' negative price also counts as a price, since only zero is tested.
                        If intCallsAnsweredCharged <> 0 And decCallsAnsweredCostPerCall = 0 And decCallsAnsweredTotalCostCharged = 0 Then

                            If Mid(Strfeatures, 1, 2) <> "01" And Mid(Strfeatures, 3, 2) <> "01 " Then

                                SubWriteError("Calls answered charged supplied but no price found, cost Per call and total cost are both zero  ", iLineNo, "")

                            Else
                            End If
                        Else
                        End If
                        ' The test subtracts the answered count from the included count. Example:
                        ' 100 included and 40 answered gives 60, which is reported when both
                        ' prices are zero; 40 included and 100 answered gives -60 and passes.
                        If (intCallsAnsweredIncluded - intUserDefined1) > 0 And decCallsAnsweredCostPerCall = 0 And decCallsAnsweredTotalCostCharged = 0 Then
                            SubWriteError("Calls answered minus calls included is > 0, but no price found, cost Per call and total cost are both zero  ", iLineNo, "")

                        End If

                    End If

                    'CallsPatched
                    intCallsPatched = 0
                    ' Calls patched, messages emailed, faxed, texted and relayed, OOH and outgoing
                    ' each repeat one five-field pattern: count, included, charged, cost per unit
                    ' and total. Each group is zeroed, then parsed, then checked for a missing
                    ' price.
                    intCallsPatchedIncluded = 0
                    intCallsPatchedCharged = 0
                    decCallsPatchedCostPerCall = 0
                    decCallsPatchedTotalCharged = 0

                    If IsDBNull(oSourceFile.TxtNFCallsPatched.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsPatched.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsPatched.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsPatched.Text))) = False Then
                                    SubWriteError("Calls patched must be numeric   ", iLineNo, oSourceFile.TxtNFCallsPatched.Text)
                                Else
                                    ' The patched count feeds only the included-minus-patched
                                    ' check below; a non-numeric count is reported and stays 0.
                                    intCallsPatched = CInt(aTextArray(CInt(oSourceFile.TxtNFCallsPatched.Text)))

                                End If

                            End If
                        End If

                    End If

                    '---- Calls:Calls Patched Included

                    If IsDBNull(oSourceFile.TxtNFCallsPatchedIncluded.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsPatchedIncluded.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsPatchedIncluded.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsPatchedIncluded.Text))) = False Then
                                    SubWriteError("Calls patched Included must be numeric   ", iLineNo, oSourceFile.TxtNFCallsPatchedIncluded.Text)

                                Else
                                    intCallsPatchedIncluded = CInt(aTextArray(CInt(oSourceFile.TxtNFCallsPatchedIncluded.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFCallsPatchedCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsPatchedCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsPatchedCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsPatchedCharged.Text))) = False Then
                                    SubWriteError("Calls patched charged must be numeric   ", iLineNo, oSourceFile.TxtNFCallsPatchedCharged.Text)
                                Else
                                    intCallsPatchedCharged = CInt(aTextArray(CInt(oSourceFile.TxtNFCallsPatchedCharged.Text)))


                                End If
                            End If
                        End If

                    End If


                    If IsDBNull(oSourceFile.TxtNFCallsPatchedCostPerCall.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsPatchedCostPerCall.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsPatchedCostPerCall.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsPatchedCostPerCall.Text))) = False Then
                                    SubWriteError("Calls patched cost per call must be numeric   ", iLineNo, oSourceFile.TxtNFCallsPatchedCostPerCall.Text)
                                Else
                                    decCallsPatchedCostPerCall = CDec(aTextArray(CInt(oSourceFile.TxtNFCallsPatchedCostPerCall.Text)))
                                End If


                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFCallsPatchedTotalCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFCallsPatchedTotalCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFCallsPatchedTotalCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFCallsPatchedTotalCharged.Text))) = False Then
                                    SubWriteError("Calls patched Total Cost must be numeric   ", iLineNo, oSourceFile.TxtNFCallsPatchedTotalCharged.Text)
                                Else
                                    decCallsPatchedTotalCharged = CDec(aTextArray(CInt(oSourceFile.TxtNFCallsPatchedTotalCharged.Text)))
                                End If

                            End If
                        End If

                    End If
                    ' The same charged-without-price rule as calls answered, but here it applies
                    ' in both branches.
                    If intCallsPatchedCharged <> 0 And decCallsPatchedCostPerCall = 0 And decCallsPatchedTotalCharged = 0 Then
                        SubWriteError("Calls patched charged supplied but no price found, cost Per call and total cost are both zero  ", iLineNo, "")

                    End If
                    ' Included minus patched: 10 included and 3 patched gives 7, which is reported
                    ' when neither price is set; 3 included and 10 patched gives -7 and passes.
                    If (intCallsPatchedIncluded - intCallsPatched) > 0 And decCallsPatchedCostPerCall = 0 And decCallsPatchedTotalCharged = 0 Then
                        SubWriteError("Calls patched minus calls included is > 0, but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If

                    ' The email values are zeroed for the same reason as calls answered: a field
                    ' that is not configured or not numeric stays at 0 in the price checks.
                    intMessagesEmailed = 0
                    intMessagesEmailedIncluded = 0
                    intMessagesEmailedcharged = 0
                    decMessagesEmailedCostPerMessageEmailed = 0
                    decMessagesEmailedTotalCostCharged = 0

                    If IsDBNull(oSourceFile.TxtNFMessagesEmailed.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesEmailed.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesEmailed.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailed.Text))) = False Then
                                    SubWriteError("Messages Emailed must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesEmailed.Text)
                                Else
                                    intMessagesEmailed = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailed.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesEmailedIncluded.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesEmailedIncluded.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesEmailedIncluded.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailedIncluded.Text))) = False Then
                                    SubWriteError("Messages Emailed Included must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesEmailedIncluded.Text)

                                Else
                                    intMessagesEmailedIncluded = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailedIncluded.Text)))

                                End If

                            End If
                        End If

                    End If


                    If IsDBNull(oSourceFile.TxtNFMessagesEmailedCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesEmailedCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesEmailedCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailedCharged.Text))) = False Then
                                    SubWriteError("Messages Emailed charged must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesEmailedCharged.Text)

                                Else
                                    intMessagesEmailedcharged = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailedCharged.Text)))

                                End If

                            End If
                        End If


                    End If
                    If IsDBNull(oSourceFile.TxtNFMessagesEmailedFCostPerMessageEmailed.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesEmailedFCostPerMessageEmailed.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesEmailedFCostPerMessageEmailed.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailedFCostPerMessageEmailed.Text))) = False Then
                                    SubWriteError("Messages Emailed cost per call must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesEmailedFCostPerMessageEmailed.Text)
                                Else
                                    ' The cost per email is read from the column given by
                                    ' TxtNFMessagesEmailedFCostPerMessageEmailed.
                                    decMessagesEmailedCostPerMessageEmailed = CDec(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailedFCostPerMessageEmailed.Text)))
                                End If


                            End If
                        End If
                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesEmailedTotalCostCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesEmailedTotalCostCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesEmailedTotalCostCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailedTotalCostCharged.Text))) = False Then
                                    SubWriteError("Messages Emailed TotalCost must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesEmailedTotalCostCharged.Text)
                                Else
                                    decMessagesEmailedTotalCostCharged = CDec(aTextArray(CInt(oSourceFile.TxtNFMessagesEmailedTotalCostCharged.Text)))
                                End If

                            End If
                        End If

                    End If
                    ' Example: 3 emails charged with cost per message 0.05 and total 0 passes,
                    ' because the error needs both price fields to be zero.
                    If intMessagesEmailedcharged <> 0 And decMessagesEmailedCostPerMessageEmailed = 0 And decMessagesEmailedTotalCostCharged = 0 Then
                        SubWriteError("Messages Emailed charged supplied but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If

                    ' Included minus emailed: 50 included and 50 emailed gives 0 and passes
                    ' whatever the prices are.
                    If (intMessagesEmailedIncluded - intMessagesEmailed) > 0 And decMessagesEmailedCostPerMessageEmailed = 0 And decMessagesEmailedTotalCostCharged = 0 Then
                        SubWriteError("Messages Emailed minus calls included is > 0, but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If
                    ' The faxed group is zeroed, parsed and checked in the same order as the email
                    ' group; its cost per message is held in
                    ' decMessagesFaxedCostPerMessageEmailed.
                    intMessagesFaxed = 0
                    intMessagesFaxedIncluded = 0
                    intMessagesFaxedCharged = 0
                    decMessagesFaxedCostPerMessageEmailed = 0
                    decMessagesFaxedTotalCostCharged = 0

                    If IsDBNull(oSourceFile.TxtNFMessagesFaxed.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesFaxed.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesFaxed.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesFaxed.Text))) = False Then
                                    SubWriteError("Messages Faxed must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesFaxed.Text)
                                Else
                                    intMessagesFaxed = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesFaxed.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesFaxedIncluded.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesFaxedIncluded.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesFaxedIncluded.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesFaxedIncluded.Text))) = False Then
                                    SubWriteError("Messages Faxed Included must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesFaxedIncluded.Text)

                                Else
                                    intMessagesFaxedIncluded = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesFaxedIncluded.Text)))

                                End If
                            End If

                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFMessagesFaxedCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesFaxedCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesFaxedCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesFaxedCharged.Text))) = False Then
                                    SubWriteError("Messages Faxed charged must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesFaxedCharged.Text)
                                Else
                                    intMessagesFaxedCharged = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesFaxedCharged.Text)))

                                End If

                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtMessagesFaxedCostPerMsgFaxed.Text) Then

                    Else
                        If oSourceFile.TxtMessagesFaxedCostPerMsgFaxed.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtMessagesFaxedCostPerMsgFaxed.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtMessagesFaxedCostPerMsgFaxed.Text))) = False Then
                                    SubWriteError("Messages Faxed cost per call must be numeric   ", iLineNo, oSourceFile.TxtMessagesFaxedCostPerMsgFaxed.Text)
                                Else
                                    ' The faxed cost position comes from
                                    ' TxtMessagesFaxedCostPerMsgFaxed, and both faxed price checks
                                    ' below read this value.
                                    decMessagesFaxedCostPerMessageEmailed = CDec(aTextArray(CInt(oSourceFile.TxtMessagesFaxedCostPerMsgFaxed.Text)))
                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesFaxedTotalCharge.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesFaxedTotalCharge.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesFaxedTotalCharge.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesFaxedTotalCharge.Text))) = False Then
                                    SubWriteError("Messages Faxed TotalCost must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesFaxedTotalCharge.Text)
                                Else
                                    decMessagesFaxedTotalCostCharged = CDec(aTextArray(CInt(oSourceFile.TxtNFMessagesFaxedTotalCharge.Text)))
                                End If

                            End If
                        End If

                    End If
                    ' Example: 2 faxes charged, with both price fields 0 or both failing their
                    ' numeric check, gives this error.
                    If intMessagesFaxedCharged <> 0 And decMessagesFaxedCostPerMessageEmailed = 0 And decMessagesFaxedTotalCostCharged = 0 Then
                        SubWriteError("Messages Faxed charged supplied but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If

                    ' 20 included and 5 faxed gives 15, which is reported only when neither price
                    ' is set.
                    If (intMessagesFaxedIncluded - intMessagesFaxed) > 0 And decMessagesFaxedCostPerMessageEmailed = 0 And decMessagesFaxedTotalCostCharged = 0 Then
                        SubWriteError("Messages Faxed Minus calls included is > 0, but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If

                    'Texted
                    intMessagesTexted = 0
                    ' The texted group follows the same zero, parse and check order. Its price
                    ' variables carry "Emailed" in their names but hold texted values.
                    intMessagesTextedIncluded = 0
                    intMessagesTextedCharged = 0
                    decMessagesTextedCostPerMessageEmailed = 0
                    decMessagesTextedTotalCostCharged = 0

                    If IsDBNull(oSourceFile.TxtNFMessagesTexted.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesTexted.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesTexted.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesTexted.Text))) = False Then
                                    SubWriteError("Messages Texted must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesTexted.Text)
                                Else
                                    intMessagesTexted = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesTexted.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesTextedIncluded.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesTextedIncluded.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesTextedIncluded.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesTextedIncluded.Text))) = False Then
                                    SubWriteError("Messages Texted Included must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesTextedIncluded.Text)

                                Else

                                    intMessagesTextedIncluded = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesTextedIncluded.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesTextedCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesTextedCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesTextedCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesTextedCharged.Text))) = False Then
                                    SubWriteError("Messages Texted charged must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesTextedCharged.Text)
                                Else
                                    intMessagesTextedCharged = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesTextedCharged.Text)))

                                End If

                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFMessagesTexgtedCostPerMessageTexted.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesTexgtedCostPerMessageTexted.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesTexgtedCostPerMessageTexted.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesTexgtedCostPerMessageTexted.Text))) = False Then
                                    SubWriteError("Messages Texted cost per call must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesTexgtedCostPerMessageTexted.Text)
                                Else
                                    ' The texted cost position comes from
                                    ' TxtNFMessagesTexgtedCostPerMessageTexted.
                                    decMessagesTextedCostPerMessageEmailed = CDec(aTextArray(CInt(oSourceFile.TxtNFMessagesTexgtedCostPerMessageTexted.Text)))
                                End If


                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesTextedTotalCostMessageTexted.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesTextedTotalCostMessageTexted.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesTextedTotalCostMessageTexted.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesTextedTotalCostMessageTexted.Text))) = False Then
                                    SubWriteError("Messages Texted TotalCost must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesTextedTotalCostMessageTexted.Text)
                                Else
                                    decMessagesTextedTotalCostCharged = CDec(aTextArray(CInt(oSourceFile.TxtNFMessagesTextedTotalCostMessageTexted.Text)))
                                End If

                            End If
                        End If

                    End If

                    ' The charged count may be negative: -4 is nonzero and, with no price, is
                    ' reported just like a positive count.
                    If intMessagesTextedCharged <> 0 And decMessagesTextedCostPerMessageEmailed = 0 And decMessagesTextedTotalCostCharged = 0 Then
                        SubWriteError("Messages Texted charged supplied but no price found, cost Per call and total cost are both zero  ", iLineNo, "")

                    End If

                    ' Example: 0 included and 7 texted gives -7 and passes; only an included
                    ' figure above the texted count can trigger this error.
                    If (intMessagesTextedIncluded - intMessagesTexted) > 0 And decMessagesTextedCostPerMessageEmailed = 0 And decMessagesTextedTotalCostCharged = 0 Then
                        SubWriteError("Messages Texted minus calls included is > 0, but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If

                    'Relayed
                    intMessagesRelayed = 0
                    ' The relayed group is zeroed like the others, so its checks never see the
                    ' previous line's counts.
                    intMessagesRelayedIncluded = 0
                    intMessagesRelayedCharged = 0
                    decMessagesRelayedCostPerMessageEmailed = 0
                    decMessagesRelayedTotalCostCharged = 0

                    If IsDBNull(oSourceFile.TxtNFMessagesRelayed.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesRelayed.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesRelayed.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesRelayed.Text))) = False Then
                                    SubWriteError("Messages relayed must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesRelayed.Text)
                                Else
                                    intMessagesRelayed = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesRelayed.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesRelayedIncluded.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesRelayedIncluded.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesRelayedIncluded.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesRelayedIncluded.Text))) = False Then
                                    SubWriteError("Messages relayed Included must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesRelayedIncluded.Text)

                                Else
                                    intMessagesRelayedIncluded = CInt(aTextArray(CInt(oSourceFile.TxtNFMessagesRelayedIncluded.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtMessagesRelayedCharged.Text) Then

                    Else
                        If oSourceFile.TxtMessagesRelayedCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtMessagesRelayedCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtMessagesRelayedCharged.Text))) = False Then
                                    SubWriteError("Messages relayed charged must be numeric   ", iLineNo, oSourceFile.TxtMessagesRelayedCharged.Text)
                                Else
                                    ' The relayed charged count is read from the column given by
                                    ' TxtMessagesRelayedCharged.
                                    intMessagesRelayedCharged = CInt(aTextArray(CInt(oSourceFile.TxtMessagesRelayedCharged.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesRelayedCostPer.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesRelayedCostPer.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesRelayedCostPer.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesRelayedCostPer.Text))) = False Then
                                    SubWriteError("Messages relayed cost per call must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesRelayedCostPer.Text)
                                Else
                                    decMessagesRelayedCostPerMessageEmailed = CDec(aTextArray(CInt(oSourceFile.TxtNFMessagesRelayedCostPer.Text)))
                                End If


                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFMessagesRelayedTotalCost.Text) Then

                    Else
                        If oSourceFile.TxtNFMessagesRelayedTotalCost.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFMessagesRelayedTotalCost.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFMessagesRelayedTotalCost.Text))) = False Then
                                    SubWriteError("Messages relayed TotalCost must be numeric   ", iLineNo, oSourceFile.TxtNFMessagesRelayedTotalCost.Text)
                                Else
                                    decMessagesRelayedTotalCostCharged = CDec(aTextArray(CInt(oSourceFile.TxtNFMessagesRelayedTotalCost.Text)))
                                End If

                            End If
                        End If

                    End If

                    ' Example: 1 relayed message charged, with cost per message 0 and total 0, is
                    ' reported; a total of 0.50 alone is enough to pass.
                    If intMessagesRelayedCharged <> 0 And decMessagesRelayedCostPerMessageEmailed = 0 And decMessagesRelayedTotalCostCharged = 0 Then
                        SubWriteError("Messages relayed charged supplied but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If

                    ' 12 included and 12 relayed gives 0 and passes; 12 included and 4 relayed
                    ' gives 8 and needs a price.
                    If (intMessagesRelayedIncluded - intMessagesRelayed) > 0 And decMessagesRelayedCostPerMessageEmailed = 0 And decMessagesRelayedTotalCostCharged = 0 Then
                        SubWriteError("Messages relayed minus calls included is > 0, but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If

                    ' The OOH group is zeroed before parsing, like the other groups.
                    intOOH = 0
                    intOOHIncluded = 0
                    intOOHCharged = 0
                    decOOHCostPerCost = 0
                    decOOHTotalCharged = 0

                    If IsDBNull(oSourceFile.TxtNFOOH.Text) Then

                    Else
                        If oSourceFile.TxtNFOOH.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOOH.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOOH.Text))) = False Then
                                    SubWriteError("OOH taken must be numeric   ", iLineNo, oSourceFile.TxtNFOOH.Text)
                                Else
                                    intOOH = CInt(aTextArray(CInt(oSourceFile.TxtNFOOH.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFOOHIncluded.Text) Then

                    Else
                        If oSourceFile.TxtNFOOHIncluded.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOOHIncluded.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOOHIncluded.Text))) = False Then
                                    SubWriteError("OOH Included must be numeric   ", iLineNo, oSourceFile.TxtNFOOHIncluded.Text)
                                Else
                                    intOOHIncluded = CInt(aTextArray(CInt(oSourceFile.TxtNFOOHIncluded.Text)))

                                End If

                            End If
                        End If

                    End If


                    If IsDBNull(oSourceFile.TxtNFOOHCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFOOHCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOOHCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOOHCharged.Text))) = False Then
                                    SubWriteError("OOH charged must be numeric   ", iLineNo, oSourceFile.TxtNFOOHCharged.Text)
                                Else
                                    intOOHCharged = CInt(aTextArray(CInt(oSourceFile.TxtNFOOHCharged.Text)))

                                End If

                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFOOHCostPer.Text) Then

                    Else
                        If oSourceFile.TxtNFOOHCostPer.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOOHCostPer.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOOHCostPer.Text))) = False Then
                                    SubWriteError("OOH cost per call must be numeric   ", iLineNo, oSourceFile.TxtNFOOHCostPer.Text)
                                Else
                                    decOOHCostPerCost = CDec(aTextArray(CInt(oSourceFile.TxtNFOOHCostPer.Text)))
                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFOOHTotalCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFOOHTotalCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOOHTotalCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOOHTotalCharged.Text))) = False Then
                                    SubWriteError("OOH TotalCost must be numeric   ", iLineNo, oSourceFile.TxtNFOOHTotalCharged.Text)
                                Else
                                    decOOHTotalCharged = CDec(aTextArray(CInt(oSourceFile.TxtNFOOHTotalCharged.Text)))
                                End If

                            End If
                        End If

                    End If
                    ' Example: 6 OOH charged with both prices 0 is reported; adding a cost per
                    ' call of 1.25 clears it.
                    If intOOHCharged <> 0 And decOOHCostPerCost = 0 And decOOHTotalCharged = 0 Then
                        SubWriteError("OOH charged supplied but no price found, cost Per call and total cost are both zero  ", iLineNo, "")

                    End If
                    ' 5 included and 2 OOH gives 3, which is reported without a price; 2 included
                    ' and 5 OOH passes.
                    If (intOOHIncluded - intOOH) > 0 And decOOHCostPerCost = 0 And decOOHTotalCharged = 0 Then
                        SubWriteError("OOH minus calls included is > 0, but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If


                    ' The outgoing group is zeroed before parsing, like the other groups.
                    intOutgoing = 0
                    intOutgoingIncluded = 0
                    intOutgoingCharged = 0
                    decOutgoingCostPerCost = 0
                    decOutgoingTotalCharged = 0


                    'Outgoing Calls
                    If IsDBNull(oSourceFile.TxtNFOutgoingCalls.Text) Then

                    Else
                        If oSourceFile.TxtNFOutgoingCalls.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOutgoingCalls.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOutgoingCalls.Text))) = False Then
                                    SubWriteError("outgoing must be numeric   ", iLineNo, oSourceFile.TxtNFOutgoingCalls.Text)
                                Else
                                    intOutgoing = CInt(aTextArray(CInt(oSourceFile.TxtNFOutgoingCalls.Text)))

                                End If

                            End If
                        End If

                    End If

                    If IsDBNull(oSourceFile.TxtNFOutgoingIncluded.Text) Then

                    Else
                        If oSourceFile.TxtNFOutgoingIncluded.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOutgoingIncluded.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOutgoingIncluded.Text))) = False Then
                                    SubWriteError("outgoing Included must be numeric   ", iLineNo, oSourceFile.TxtNFOutgoingIncluded.Text)
                                Else
                                    intOutgoingIncluded = CInt(aTextArray(CInt(oSourceFile.TxtNFOutgoingIncluded.Text)))

                                End If

                            End If
                        End If

                    End If


                    If IsDBNull(oSourceFile.TxtNFOutgoingCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFOutgoingCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOutgoingCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOutgoingCharged.Text))) = False Then
                                    SubWriteError("outgoing charged must be numeric   ", iLineNo, oSourceFile.TxtNFOutgoingCharged.Text)
                                Else
                                    intOutgoingCharged = CInt(aTextArray(CInt(oSourceFile.TxtNFOutgoingCharged.Text)))

                                End If

                            End If
                        End If

                    End If
                    If IsDBNull(oSourceFile.TxtNFOutgoingCostPerCall.Text) Then

                    Else
                        If oSourceFile.TxtNFOutgoingCostPerCall.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOutgoingCostPerCall.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOutgoingCostPerCall.Text))) = False Then
                                    SubWriteError("outgoing cost per call must be numeric   ", iLineNo, oSourceFile.TxtNFOutgoingCostPerCall.Text)
                                Else
                                    decOutgoingCostPerCost = CDec(aTextArray(CInt(oSourceFile.TxtNFOutgoingCostPerCall.Text)))
                                End If

                            End If
                        End If

                    End If


                    If IsDBNull(oSourceFile.TxtNFOutgoingTotalCharged.Text) Then

                    Else
                        If oSourceFile.TxtNFOutgoingTotalCharged.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFOutgoingTotalCharged.Text) = 0 Then

                            Else
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFOutgoingTotalCharged.Text))) = False Then
                                    SubWriteError("outgoing TotalCost must be numeric   ", iLineNo, oSourceFile.TxtNFOutgoingTotalCharged.Text)
                                Else
                                    decOutgoingTotalCharged = CDec(aTextArray(CInt(oSourceFile.TxtNFOutgoingTotalCharged.Text)))
                                End If
                            End If
                        End If
                    End If
                    ' Example: 9 outgoing charged with both prices 0 is reported; a total of 4.00
                    ' with cost per call 0 passes.
                    If intOutgoingCharged <> 0 And decOutgoingCostPerCost = 0 And decOutgoingTotalCharged = 0 Then
                        SubWriteError("outgoing charged supplied but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If
                    ' 30 included and 10 outgoing gives 20 and needs a price; 10 included and 30
                    ' outgoing passes.
                    If (intOutgoingIncluded - intOutgoing) > 0 And decOutgoingCostPerCost = 0 And decOutgoingTotalCharged = 0 Then
                        SubWriteError("outgoing minus calls included is > 0, but no price found, cost Per call and total cost are both zero  ", iLineNo, "")
                    End If

                    'Billing Extras Total
                    If IsDBNull(oSourceFile.TxtNFBillingExtrasTotal.Text) Then

                    Else
                        If oSourceFile.TxtNFBillingExtrasTotal.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFBillingExtrasTotal.Text) = 0 Then

                            Else
                                ' When its position is set, the billing extras total must pass
                                ' IsNumeric. This runs in both branches, separately from the code
                                ' check on the billing extras field further down.
                                If IsNumeric(aTextArray(CInt(oSourceFile.TxtNFBillingExtrasTotal.Text))) = False Then
                                    SubWriteError("Billing extras total must be numeric   ", iLineNo, oSourceFile.TxtNFBillingExtrasTotal.Text)
                                Else
                                    decOutgoingCostPerCost = CDec(aTextArray(CInt(oSourceFile.TxtNFBillingExtrasTotal.Text)))
                                End If

                            End If
                        End If

                    End If

                End If

                ' This check runs in the mapping branch for non-empty lines, after the block
                ' above. The field is split on ";" and each code must exist in dtnCallMapping.
                ' For example, "A; b;C" checks "A", "B" and "C". An empty part, as in "A;;B" or a
                ' trailing ";", is looked up as "" and is reported unless the table holds an
                ' empty code.
                If (Mid(Strfeatures, 1, 2) = "01" Or Mid(Strfeatures, 3, 2) = "01") And Len(sSourceData) > 0 Then
                    If IsDBNull(oSourceFile.TxtNFBillingExtras.Text) Then


                    Else
                        If oSourceFile.TxtNFBillingExtras.Text = Nothing Then
                        Else
                            If Len(oSourceFile.TxtNFBillingExtras.Text) = 0 Then

                            Else
                                ' An empty or all-space billing extras field is accepted without
                                ' any lookup.
                                If Len(Trim(aTextArray(CInt(oSourceFile.TxtNFBillingExtras.Text)))) = 0 Then

                                Else
                                    strNCallCodeorDesc = ""
                                    ' The loop walks the trimmed field one character at a time.
                                    ' Each ";" closes the code gathered so far and triggers its
                                    ' lookup; the final code has no ";" after it and is checked
                                    ' after the loop.
                                    For lcount = 1 To Len(Trim(aTextArray(CInt(oSourceFile.TxtNFBillingExtras.Text))))
                                        If Mid(Trim(aTextArray(CInt(oSourceFile.TxtNFBillingExtras.Text))), lcount, 1) = ";" Then

                                            ' Each code starts unmatched, and the filter is
                                            ' replaced by one on the code gathered so far,
                                            ' upper-cased, trimmed and quote-doubled.
                                            blnIsLineVat = False
                                            dtnCallMapping.DefaultView.RowFilter = Nothing
                                            dtnCallMapping.DefaultView.RowFilter = "ncallCodeorDEscription= '" & Replace(UCase(Trim(strNCallCodeorDesc)), "'", "''") & "'"
                                            ' A filter with no rows reports the code at once.
                                            ' Otherwise the rows are compared on column 4 to
                                            ' confirm the match before the code is accepted.
                                            If dtnCallMapping.DefaultView.Count > 0 Then
                                                For Each obj As Object In dtnCallMapping.DefaultView


                                                    Try
                                                        If obj(4) = UCase(Trim(strNCallCodeorDesc)) Then
                                                            blnIsLineVat = True

                                                        End If
                                                    Catch e As Exception
                                                        ' An exception from the comparison is reported with
                                                        ' its message and the code, and the loop goes on to
                                                        ' the next row.
                                                        SubWriteError("Billing extras     " & e.Message, iLineNo, strNCallCodeorDesc)
                                                    End Try
                                                Next
                                                If blnIsLineVat = False Then
                                                    SubWriteError("Billing extras not setup   ", iLineNo, strNCallCodeorDesc)
                                                End If
                                            Else
                                                SubWriteError("Billing extras not setup   ", iLineNo, strNCallCodeorDesc)
                                            End If

                                            ' The gathered text is cleared after each ";" so the
                                            ' next code starts empty.
                                            strNCallCodeorDesc = ""
                                        Else
                                            strNCallCodeorDesc = strNCallCodeorDesc & Mid(Trim(aTextArray(CInt(oSourceFile.TxtNFBillingExtras.Text))), lcount, 1)

                                        End If
                                    Next

                                    'Now Check last cost code

                                    blnIsLineVat = False

                                    ' The filter is replaced directly, without first being set to
                                    ' Nothing; setting RowFilter replaces the earlier filter
                                    ' either way.
                                    dtnCallMapping.DefaultView.RowFilter = "ncallcodeordescription = '" & Replace(UCase(Trim(strNCallCodeorDesc)), "'", "''") & "'"
                                    If dtnCallMapping.DefaultView.Count > 0 Then
                                        For Each obj As Object In dtnCallMapping.DefaultView
                                            Try

                                                If obj(4) = UCase(Trim(strNCallCodeorDesc)) Then
                                                    blnIsLineVat = True

                                                End If
                                            Catch e As Exception

                                            End Try
                                        Next
                                        ' For the last code, an exception while comparing is not
                                        ' reported. An unmatched last code is still reported here
                                        ' because blnIsLineVat stays False.
                                        If blnIsLineVat = False Then
                                            SubWriteError("Billing extras not setup   ", iLineNo, strNCallCodeorDesc)

                                        End If
                                    Else
                                        SubWriteError("Billing extras not setup   ", iLineNo, strNCallCodeorDesc)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                ' The progress bar is refreshed and set again after the checks, so it also moves
                ' on empty lines, and DoEvents lets the window catch up after the slowest part of
                ' each line.
                PrgBar.Refresh()

                System.Windows.Forms.Application.DoEvents()
                PrgBar.Value = iLineNo
                ' Only the mapping branch collects rows, and only from non-empty lines. Every
                ' position used for the row must hold a number, including the start date, included
                ' and UD boxes that no check above reads. A CInt failure or an out-of-range index
                ' drops the row without any error.
                If (Mid(Strfeatures, 1, 2) = "01" Or Mid(Strfeatures, 3, 2) = "01") And Len(sSourceData) > 0 Then
                    Try
                        rowJalmeTorImport = dtJalmeTorImport.NewRow()
                        rowJalmeTorImport.Item(0) = aTextArray(CInt(oSourceFile.TxtNFAccountRef.Text))
                        ' An exact untrimmed "Blank" scheme is stored as "zzzBlank". The prefix
                        ' sorts such rows after the named schemes of the same account and start
                        ' date when the table is sorted at the end.
                        If aTextArray(CInt(oSourceFile.TxtNFScheme.Text)) = "Blank" Then
                            rowJalmeTorImport.Item(1) = "zzzBlank"
                        Else
                            rowJalmeTorImport.Item(1) = aTextArray(CInt(oSourceFile.TxtNFScheme.Text))
                        End If

                        ' The remaining columns take the raw field text as it was split,
                        ' untrimmed. Column 2 is the start date that the final scan compares.
                        rowJalmeTorImport.Item(2) = aTextArray(CInt(oSourceFile.TxtNFStartDate.Text))
                        rowJalmeTorImport.Item(3) = aTextArray(CInt(oSourceFile.txtIncluded.Text))
                        rowJalmeTorImport.Item(4) = aTextArray(CInt(oSourceFile.TxtUD1.Text))
                        rowJalmeTorImport.Item(5) = aTextArray(CInt(oSourceFile.txtUD2.Text))
                        rowJalmeTorImport.Item(6) = aTextArray(CInt(oSourceFile.TxtUD3.Text))

                        rowJalmeTorImport.Item(7) = aTextArray(CInt(oSourceFile.TxtNFMonthlyFee.Text))
                        rowJalmeTorImport.Item(8) = aTextArray(CInt(oSourceFile.TxtNFCallsAnswered.Text))

                        rowJalmeTorImport.Item(9) = aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredIncluded.Text))

                        rowJalmeTorImport.Item(10) = aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredCharged.Text))

                        rowJalmeTorImport.Item(11) = aTextArray(CInt(oSourceFile.TxtNFCallsAnsweredCostPerCall.Text))

                        rowJalmeTorImport.Item(12) = aTextArray(CInt(oSourceFile.TxtNFOutgoingCalls.Text))

                        rowJalmeTorImport.Item(13) = aTextArray(CInt(oSourceFile.TxtNFBillingExtras.Text))

                        rowJalmeTorImport.Item(14) = aTextArray(CInt(oSourceFile.TxtNFBillingExtrasTotal.Text))
                        rowJalmeTorImport.Item(15) = "0"
                        rowJalmeTorImport.Item(16) = aTextArray(CInt(oSourceFile.TxtNFNAme.Text))

                        ' Column 17 keeps the file line number as text, so the final scan can
                        ' report where a blank-scheme row came from.
                        rowJalmeTorImport.Item(17) = CStr(iLineNo)

                        dtJalmeTorImport.Rows.Add(rowJalmeTorImport)
                    Catch ex As Exception

                    End Try
                End If
            Loop
            ' On the normal path the reader is closed here. The Close after the outer Try repeats
            ' this for the path where an exception skipped it; calling Close twice does no harm.
            Try
                sr.Close()
            Catch ex As Exception

            End Try
        Catch e As Exception
            ' An exception not caught inside the loop ends the pass here. Examples are a CInt
            ' failure on a position box, an index above 400, or a progress value above the
            ' maximum. The user sees a message box, and the error log gets the message followed by
            ' the data-object library's last error text.
            MsgBox(e.Message, , "Unable to validate file ")

            SubWriteError(e.Message & oSDO.lasterror.text, "", "")
        End Try
        Try
            sr.Close()
        Catch ex As Exception

        End Try

' Reached normally, or by GoTo when the file cannot be opened. From here the form is closed, data
' objects are released and the collected rows are checked.
exittheend:
        oSourceFile.Close()

        ' The form-level data object references created at the start are released here, before the
        ' in-memory scan, which needs none of them.
        oCostCode = Nothing
        oPurchaseRecord = Nothing
        oSalesRecord = Nothing
        oProject = Nothing
        oNominalRecord = Nothing
        oDepartment = Nothing
        oSplitData = Nothing
        oTransactionPost = Nothing
        oBankRecord = Nothing
        oSalesRecord = Nothing
        oStockRecord = Nothing
        oINVPost = Nothing
        oINVItem = Nothing
        oCustPricing = Nothing

        oCourierWWWData = Nothing

        sr = Nothing

        ' Sorting by account, start date and scheme name brings the rows for one account and date
        ' together, with a "zzzBlank" row after the named schemes that share them.
        dtJalmeTorImport.DefaultView.Sort = "AccountRef ASC, StartDate ASC, SchemeName ASC"

        strPrevPONumber = ""
        strRRP = ""
        ' A blank-scheme row passes only when the row just before it in sort order has the same
        ' account ref and start date. Example: (C1, d, Gold) followed by (C1, d, zzzBlank) passes.
        ' A lone (C2, d, zzzBlank) is reported with its own file line and the previous row's
        ' account and date. The first row is compared with empty strings.
        For Each drv As DataRowView In dtJalmeTorImport.DefaultView
            If drv.Item(1) = "zzzBlank" Then
                If drv.Item(0) <> strPrevPONumber Or drv.Item(2) <> strRRP Then
                    ' Two blank rows for one account and date with no named row: the first is
                    ' reported and the second passes, since its predecessor matches.
                    SubWriteError("Blank scheme - client not found  ", drv.Item(17), strPrevPONumber & ":" & strRRP)
                End If
            End If
            ' The previous-row values are updated for every row, blank or not, so each comparison
            ' is against the row immediately before it.
            strPrevPONumber = drv.Item(0)
            strRRP = drv.Item(2)
        Next
        ' The bar is hidden only after the final scan has finished.
        PrgBar.Visible = False

    End Sub

End Class
