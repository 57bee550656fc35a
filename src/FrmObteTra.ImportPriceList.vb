' Imports a comma-separated price list file into Sage price lists and prices, using record objects
' created from the form's oWS workspace. After a confirmation prompt it reads the file once to
' count lines for the progress bar, then reopens it, skips the configured heading lines and splits
' each remaining line into numbered fields. Column positions come from text boxes on a new
' frmPriceListStructure instance. Each row finds or creates its price list, clears older prices
' for that list when the list code changes, adds one price record and, if a customer column is
' set, points that customer at the list. Results go through SubWriteImport and
' SubWriteImportError, and the form-level record objects are released at the end.
Imports System.IO
Imports System.Data.Sql
Imports System.Data.OleDb
Imports System.Text
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports VB = Microsoft.VisualBasic
Imports TalteVioEncryptions

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    Sub fimportPriceListFile()
        Dim ImportFileStreamReader As StreamReader
        ' Fields are stored from index 1, so index 0 stays unused and a line can hold up to 400
        ' fields. The array is cleared for each line, so a short line sees no fields left over
        ' from an earlier, longer line.
        Dim StrLineValues(400) As String
        Dim intValue As Integer
        Dim strInputLine As String
        Dim intFieldDelimiters As Integer
        Dim intLineCount As Integer
        Dim strTextFieldValue As String
        Dim bFirstLine As Boolean
        Dim intProcessLoop As Integer
        Dim intFieldLoop As Integer
        Dim strTrimValue As String
        Dim strErrorMessage As String = ""
        Dim strSQL As String
        Dim bFailedImport As Boolean = False
        Dim bFileExists As Boolean = False
        Dim intCurrentCurrency As Integer = 0
        Dim intNumberOfHeadingLines As Integer = 0
        Dim intLineLoop As Integer = 0

        Dim bFirstPriceList As Boolean
        Dim bFirstPrice As Boolean
        Dim frmPriceListStructure As New frmPriceListStructure
        Dim bAccountFound As Boolean = False
        Dim bNominalFound As Boolean = False
        Dim bStockFound As Boolean = False
        Dim bFoundRecord As Boolean = False
        Dim iRecordCount As Long = 0
        Dim bPriceListFound As Boolean = False
        Dim strPriceListCode As String = ""
        Dim strPriceListCodeDescription As String = ""
        Dim decCostPrice As Decimal = Nothing
        Dim decSellingPrice As Decimal = Nothing
        Dim bAccountFoundOK As Boolean = False
        Dim bPriceListFoundOK As Boolean = False
        Dim strCurrentPriceListCode As String = ""
        Dim strOriginalPriceListCode As String = ""
        Dim strOriginalPriceListDescription As String = ""

        ' Names the first three columns of the form-level dtImport table, which must already have
        ' at least three columns.
        dtImport.Columns(0).ColumnName = "Imported"
        dtImport.Columns(1).ColumnName = "Price List"
        dtImport.Columns(2).ColumnName = "Product"
        ' Form-level running totals are reset to zero at the start of every run; this import does
        ' not add to them.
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

        Dim strAccountReference As String = ""
        Dim strNominalCode As String = ""
        Dim strStockCode As String = ""
        bFailedImport = False
        bFirstLine = False

        Dim bFirstRecordWrite As Boolean
        ' Answering No leaves before any record object is created or the file is opened, so
        ' nothing changes.
        If MsgBox("This routine removes all price list records and add back the new list - continue", MsgBoxStyle.YesNo, "Confirm Import") = MsgBoxResult.No Then
            Exit Sub
        End If

        bFirstPriceList = True

        Try
            ' All four record objects are form-level fields created from oWS and released at the
            ' cleanup label.
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oPriceListRecord = oWS.CreateObject("PriceListRecord")
            oPriceRecord = oWS.CreateObject("PriceRecord")
        Catch ex As Exception

            ' In batch mode the failure is also written to a timestamped CSV under the Logon
            ' Failures folder of the failed-files path and the routine ends; interactively only an
            ' error is logged. The timestamp parts are not zero-padded, so a time of 9:05:07
            ' contributes 957 to the name.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim strImportFailedFileName As String = ""
                Dim strLineToWrite As String = ""
                strImportFailedFileName = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now()) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                Dim ImportFailedStream As New StreamWriter(strImportFailedFileName)
                strLineToWrite = "Unable to connect to Sage 50"
                ImportFailedStream.WriteLine(strLineToWrite)

                ImportFailedStream.WriteLine(oSDO.LastError.text)
                ImportFailedStream.Close()

                ImportFailedStream.Dispose()
                ImportFailedStream = Nothing
                Exit Sub
            Else
                SubWriteError("Cannot set data objects - connection to Sage failed", intLineCount, "")
            End If

        End Try
        Try
            ' Encoding.Default reads the file with the system's ANSI code page. A failed open
            ' jumps straight to the cleanup label, so the progress bar is never shown.
            ImportFileStreamReader = New StreamReader(TxtFileToImport.Text, Encoding.Default)


        Catch ex As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo ExitWithNoImport
        End Try

        'Count no of records
        Try
            ' First pass only counts lines, heading lines included, so the count matches
            ' intLineCount, which also counts headings, when it drives the progress bar.
            While Not ImportFileStreamReader.EndOfStream
                iRecordCount = iRecordCount + 1
                strInputLine = ImportFileStreamReader.ReadLine()
            End While
            ImportFileStreamReader.Close()
        Catch ex As Exception
            ImportFileStreamReader.Close()
            SubWriteError("Unable to read file   " & TxtFileToImport.Text & "   " & ex.Message, "", "")
            GoTo ExitWithNoImport
        End Try
        ' An empty file is reported but processing goes on; the second pass finds no lines and the
        ' loop body never runs.
        If iRecordCount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If
        PrgBar.Maximum = iRecordCount
        PrgBar.Visible = True
        Try
            ImportFileStreamReader = New StreamReader(TxtFileToImport.Text, Encoding.Default)
            intLineCount = 0
            intValue = 0
            ' Heading lines are skipped only when the setting is numeric and not "0", and each
            ' skipped line still advances intLineCount. If the setting exceeds the file's length,
            ' ReadLine returns Nothing past the end and no error is raised.
            If IsNumeric(frmPriceListStructure.TxtNoOfHeadingLines.Text) = True Then
                If frmPriceListStructure.TxtNoOfHeadingLines.Text <> "0" Then
                    intNumberOfHeadingLines = frmPriceListStructure.TxtNoOfHeadingLines.Text
                    intValue = 1
                    While intValue <= intNumberOfHeadingLines
                        strInputLine = ImportFileStreamReader.ReadLine()
                        intLineCount = intLineCount + 1
                        intValue = intValue + 1
                    End While
                End If
            End If
            While Not ImportFileStreamReader.EndOfStream
                intLineCount = intLineCount + 1
                strInputLine = ""
                strTextFieldValue = ""
                intValue = 0
                Array.Clear(StrLineValues, 0, StrLineValues.Length)
                LblSummary.Text = "Summary : Importing Record " & Str(intLineCount)
                Application.DoEvents()
                PrgBar.Value = intLineCount
                PrgBar.Refresh()
                Application.DoEvents()
                strInputLine = ImportFileStreamReader.ReadLine()
                ' Blank lines are counted for the progress bar but produce no price.
                If Len(strInputLine) > 0 Then
                    If Len(strInputLine) > 0 Then
                        strInputLine = ParseCommasInQuotes(strInputLine)
                    End If
                    ' Splits on every comma left after ParseCommasInQuotes, with no quote handling
                    ' of its own. For "A,B," fields 1 and 2 get "A" and "B", and the empty field 3
                    ' is stored after the loop.
                    For intFieldDelimiters = 1 To Len(strInputLine) Step 1
                        If Mid(strInputLine, intFieldDelimiters, 1) = "," Then
                            intValue = intValue + 1
                            StrLineValues(intValue) = strTextFieldValue
                            strTextFieldValue = ""
                        Else
                            strTextFieldValue = strTextFieldValue & Mid(strInputLine, intFieldDelimiters, 1)
                        End If
                    Next

                    ' The text after the last comma has no delimiter to trigger storing it, so it
                    ' is stored here as the final field. A line with more than 400 fields throws
                    ' outside the per-record Try blocks, ending the whole import through the outer
                    ' handler.
                    intValue = intValue + 1
                    StrLineValues(intValue) = strTextFieldValue

                    decCostPrice = 0
                    bFirstPrice = True
                    ' The text box holds a column number that VB converts to the array index. The
                    ' code is upper-cased, trimmed and padded to 8 characters, so " ab" becomes
                    ' "AB" followed by six spaces, the form used for the list reference, EXT_REF
                    ' and price references.
                    strOriginalPriceListCode = UCase(Trim(StrLineValues(frmPriceListStructure.TxtPLPriceListCode.Text)))
                    strOriginalPriceListCode = strOriginalPriceListCode.PadRight(8, " ")
                    strOriginalPriceListDescription = "Price Imported"
                    bPriceListFound = False
                    oPriceListRecord.fields.item("reference").value = strOriginalPriceListCode
                    If oPriceListRecord.find(False) = True Then
                        'found list
                        oPriceListRecord.edit()
                        bPriceListFound = True
                        ' Existing prices for a found list are removed only when its code differs
                        ' from the previous row's, so rows for one list should be contiguous: if
                        ' list A's rows are split by list B's, A's prices are cleared again when A
                        ' returns and only its last run survives.
                        If bFirstPriceList = True Then
                            If strCurrentPriceListCode <> strOriginalPriceListCode Then
                                'new list
                                oPriceRecord.movefirst()
                                For iListDelete As Integer = 0 To oPriceRecord.count - 1 Step 1
                                    LblSummary.Text = "Summary : Importing Record " & Str(intLineCount) & " Checking for previous price " & Str(iListDelete)
                                    Application.DoEvents()
                                    ' Matches on EXT_REF, which each imported price stores as the
                                    ' padded list code, comparing both sides trimmed.
                                    If Trim(oPriceRecord.fields.item("EXT_REF").value) = Trim(strOriginalPriceListCode) Then
                                        'remove price list
                                        oPriceRecord.remove()
                                    End If
                                    oPriceRecord.movenext()
                                Next
                            End If
                        Else
                            oPriceRecord.movefirst()
                            For intPriceLoop As Integer = 0 To oPriceRecord.count - 1 Step 1
                                LblSummary.Text = "Summary : Importing Record " & Str(intLineCount) & " Checking for previous price " & Str(intPriceLoop)
                                Application.DoEvents()
                                If oPriceRecord.fields.item("Stock_code").value = UCase(Trim(StrLineValues(frmPriceListStructure.TxtPLProductCode.Text))) And oPriceRecord.fields.item("ext_ref").value = strOriginalPriceListCode Then
                                    oPriceRecord.remove()
                                End If
                                oPriceRecord.movenext()
                            Next
                        End If


                    Else
                        ' A list that is not found is created with the padded code as both
                        ' reference and name before its first price is added.
                        bPriceListFound = True
                        oPriceListRecord.AddNew()
                        oPriceListRecord.Fields.Item("TYPE").Value = oPriceListType
                        oPriceListRecord.Fields.Item("REFERENCE").Value = strOriginalPriceListCode
                        oPriceListRecord.Fields.Item("NAME").Value = strOriginalPriceListCode
                        oPriceListRecord.fields.item("TYPE").value = CByte(oPriceListType)
                        If IsDBNull(frmPriceListStructure.TxtPLCurrency.Text) = True Then

                        Else
                            ' In VB a String compared with Nothing is also equal when empty, so an
                            ' empty currency column setting leaves the currency unset.
                            If frmPriceListStructure.TxtPLCurrency.Text = Nothing Then

                            Else
                                ' The file holds a 1-based currency number and the field is stored
                                ' 0-based, so a value of 2 is written as 1.
                                oPriceListRecord.Fields.Item("CURRENCY").Value = StrLineValues(frmPriceListStructure.TxtPLCurrency.Text) - 1
                            End If
                        End If
                        Try
                            ' A failed list update is logged, but the row still goes on to add its
                            ' price.
                            If oPriceListRecord.update() Then

                                SubWriteImport("Price list Updated", StrLineValues(frmPriceListStructure.TxtPLPriceListCode.Text), "")
                            Else
                                SubWriteImportError("Price list Update failed", strOriginalPriceListCode, "")
                            End If

                        Catch ex As Exception
                            SubWriteImportError("Price list Update failed " & ex.Message, strOriginalPriceListCode, "")
                        End Try
                    End If
                    ' Remembered so the next row can tell whether the list code has changed.
                    strCurrentPriceListCode = strOriginalPriceListCode
                    ' Every non-blank row adds a new price record rather than editing one, so
                    ' earlier prices for the list are only gone if they were removed above.
                    oPriceRecord.AddNew()
                    LblSummary.Text = "Summary : Importing Record " & Str(intLineCount) & " adding/updating price "
                    Application.DoEvents()


                    oPriceRecord.Fields.Item("DISCOUNT_TYPE").Value = oPriceListDiscountType
                    oPriceRecord.Fields.Item("TYPE").Value = CByte(oPriceListType)


                    ' CDbl throws on a non-numeric price; this sits outside the Try around Update,
                    ' so the outer handler catches it and the remaining lines are not imported.
                    oPriceRecord.Fields.Item("STORED_PRICE").Value = CDbl(Trim(StrLineValues(frmPriceListStructure.TxtPLPrice.Text)))


                    oPriceRecord.Fields.Item("VALUE").Value = CDbl(Trim(StrLineValues(frmPriceListStructure.TxtPLPrice.Text)))
                    ' The reference joins "P", the 8-character list code and the upper-cased
                    ' product code padded to 30; list "AB" and product "x1" give "P", "AB" plus
                    ' six spaces, then "X1" plus 28 spaces, 39 characters in all.
                    oPriceRecord.Fields.Item("REFERENCE").Value = "P" & strOriginalPriceListCode & UCase(Trim(StrLineValues(frmPriceListStructure.TxtPLProductCode.Text)).PadRight(30, " "))
                    oPriceRecord.Fields.Item("EXT_REF").Value = strOriginalPriceListCode
                    oPriceRecord.Fields.Item("STOCK_CODE").Value = UCase(Trim(StrLineValues(frmPriceListStructure.TxtPLProductCode.Text)).PadRight(30, " "))


                    Try
                        If oPriceRecord.Update() Then


                            SubWriteImport(strOriginalPriceListDescription, StrLineValues(frmPriceListStructure.TxtPLPriceListCode.Text), StrLineValues(frmPriceListStructure.TxtPLProductCode.Text))
                        Else
                            ' The error key is the padded list code plus the product padded to 30,
                            ' without the "P" prefix or the upper-casing used in the stored
                            ' reference.
                            SubWriteImportError("Price Update failed", strOriginalPriceListCode & Trim(StrLineValues(frmPriceListStructure.TxtPLProductCode.Text)).PadRight(30, " "), "")
                        End If
                    Catch ex As Exception
                        SubWriteImportError("Price Update failed " & ex.Message, strOriginalPriceListCode & Trim(StrLineValues(frmPriceListStructure.TxtPLProductCode.Text)).PadRight(30, " "), "")
                    End Try
                    If IsDBNull(frmPriceListStructure.TxtPLCustomerCode.Text) = True Then

                    Else
                        If frmPriceListStructure.TxtPLCustomerCode.Text = Nothing Then

                        Else
                            ' Optional customer link: the account is looked up by the upper-cased
                            ' code, and its PRICE_LIST_REF gets the trimmed, unpadded list code
                            ' rather than the 8-character reference.
                            oSalesRecord.Fields.Item("ACCOUNT_REF").Value = UCase(Trim(StrLineValues(frmPriceListStructure.TxtPLCustomerCode.Text)))
                            If oSalesRecord.Find(False) Then
                                bStockFound = True
                                intCurrentCurrency = oSalesRecord.fields.item("CURRENCY").value
                                oSalesRecord.Edit()
                                oSalesRecord.Fields.Item("PRICE_LIST_REF").Value = UCase(Trim(StrLineValues(frmPriceListStructure.TxtPLPriceListCode.Text)))
                                ' A failed or throwing customer update is ignored, with nothing
                                ' logged.
                                Try
                                    If oSalesRecord.Update() Then

                                    End If
                                Catch ex As Exception

                                End Try

                            End If
                        End If
                    End If

                End If
                Application.DoEvents()
                PrgBar.Refresh()
                Application.DoEvents()
                ' Set after the row's work so the bar reflects completed lines.
                PrgBar.Value = intLineCount
            End While
            Try
                ImportFileStreamReader.Close()
            Catch ex As Exception

            End Try

        Catch ex As Exception
            SubWriteError(ex.Message, "", "")
        End Try
        ' Closing again covers the path where the outer handler caught an exception before the
        ' reader was closed; closing an already closed StreamReader does not throw.
        Try
            ImportFileStreamReader.Close()
        Catch ex As Exception

        End Try
        PrgBar.Visible = False
' Also reached when the file cannot be opened or counted.
ExitWithNoImport:
        ' Cleanup runs on every exit except the batch-mode failure above, closing the settings
        ' form instance and dropping the form-level record object references.
        frmPriceListStructure.Close()
        oStockRecord = Nothing
        oSalesRecord = Nothing
        ImportFileStreamReader = Nothing
        oPriceListRecord = Nothing
        oPriceRecord = Nothing
        oSalesRecord = Nothing
    End Sub
End Class
