' Checks a comma-separated bill-of-materials file against the Sage 50 stock records and reports
' each problem through SubWriteError without importing anything. fValidateBOMFile first creates
' the record objects through oWS. It then reads the file named in TxtFileToImport twice: once to
' count lines for the progress bar, and once to check the data. Column positions come from the
' text boxes of a new frmBOMStructure instance: an unnumbered stock code, a required stock code 1
' and quantity 1, and optional code and quantity pairs numbered 2 to 50. Each data line is split
' on commas into a 1-based array, every configured code is looked up with Find, and every
' configured quantity is checked for length and numeric form.
Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. Every input comes from controls: the file path in
    ''' TxtFileToImport, the failure folder in TxtBoxFailedPath, the progress bar and summary label,
    ''' and the column settings on the frmBOMStructure instance. Its only outputs are the messages
    ''' passed to SubWriteError and SubWriteImportError, and in batch mode a failure file. A data
    ''' error never stops the run. Only an exception in the second pass, or the batch-mode
    ''' connection failure, ends it early.
    ''' </summary>
    Public Sub fValidateBOMFile()
        ' Counts physical lines of the file, including heading lines and blank lines. Each value
        ' passed to SubWriteError therefore matches the line number a user sees in an editor. The
        ' same counter drives PrgBar.Value.
        Dim lngImportLineNumber As Integer
        ' The upper bound of 400 gives elements 0 to 400. The split below writes fields from index
        ' 1 upward and never touches index 0, so a column setting of 1 means the first field. A
        ' line may hold at most 400 fields; a 401st field raises an exception that ends validation
        ' of the file.
        Dim strDataArray(400) As String
        ' Serves first as the counter for skipping heading lines. It is then reset for each data
        ' line and used as the index of the last field written into strDataArray.
        Dim lngColCount As Integer
        Dim strRecordIn As String
        Dim stReadCSVFile As StreamReader
        Dim blnOK As Boolean
        Dim strdataitem As String
        Dim blnImportNomHeader As Boolean, blnImportNomDetail As Boolean
        Dim strCSVFileName As String = ""
        Dim blnfirstrecord As Boolean = False
        Dim blnrowwritten As Boolean = False
        Dim strBFAcctref As String
        Dim intNLcount As Integer = 0
        Dim intlinecount As Integer = 0
        Dim dblPartPaymentNo As Double
        Dim lngstocknumber As Integer = 0
        Dim blnImportStockHeader As Boolean, blnImportStockDetail As Boolean
        ' A new instance is created here. Every column setting read below comes from this
        ' instance's text boxes, and the instance is closed at EndOfFile.
        Dim frmBOMStructure As New frmBOMStructure
        Dim xQty As Integer
        Dim blnErrors As Boolean = False
        Dim blnheaderout As Boolean = False
        Dim blnBOMErrors As Boolean = False
        Dim blnDetailout As Boolean = False
        ' Holds the number of lines found by the first pass, headings and blank lines included. It
        ' becomes the progress bar maximum.
        Dim lngrowcount As Long = 0
        Dim strlocation As String = ""
        Dim strTaxTypeHeader As String = ""
        Dim dblTNR As Decimal = 0
        Dim decPayAmount As Decimal = 0
        Dim blnFirstHeader As Boolean = False
        Dim blnFirstDetail As Boolean = False

        Dim sngNominalFreightToUse As Single
        Dim sngNominalInvoiceDiscount As Single
        Dim sngNominalInvoiceCharges As Single
        Dim sngDetailLineAmount As Single
        Dim sngFreightGoodsVatAmount As Single
        Dim sngFreightGoodsAmountExVAT As Single
        Dim sngHeaderNetValue As Single
        Dim strCurrencyCode As String
        Dim strHomeCurrencyCode As String

        '** Zero out invoice totals

        decTotalPaidAllocated = 0
        ' These totals are declared outside this method. Resetting them here changes what any
        ' other code in the class reads from them after a validation run, even though the checks
        ' below never add to them.
        decTotalPaidUnAllocated = 0
        decTotalUnPaidAllocated = 0
        decTotalUnPaidUnAllocated = 0
        decTotalRepresentedAllocated = 0
        decTotalRepresentedUnAllocated = 0
        decTotalRepresentedUnPaidAllocated = 0
        decTotalRepresentedUnPaidUnAllocated = 0
        decTotalIndemnityClaimedAllocated = 0
        decTotalIndemnityClaimedUnAllocated = 0

        Dim strARAccount As String = ""
        Dim strPostAmount As String = ""
        Dim strARLedger As String = ""

        Dim lngTransnumber As Long

        blnImportNomHeader = False
        blnImportStockHeader = False
        Dim strReference5 As String

        ' do this to set up oSalesrecord object
        Try


            ' Both objects come from oWS and are kept in fields outside this method. The stock
            ' record is the one every lookup below reuses, and each lookup overwrites its
            ' STOCK_CODE field. Both are set to Nothing at EndOfFile, so they must be created
            ' again before any later use.
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oStockRecord = oWS.CreateObject("StockRecord")

        Catch excep As Exception
            ' In batch mode, failing to create the objects ends the method. The failure goes to
            ' SubWriteImportError, a failure file is written, and Exit Sub leaves at once. That
            ' exit also skips the EndOfFile cleanup, so the frmBOMStructure instance created above
            ' is not closed on this path.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim writer1 As StreamWriter
                Dim strerrorFile As String = ""
                Dim strOutputline1 As String = ""
                ' Builds the failure file path inside a Logon Failures folder under
                ' TxtBoxFailedPath. Year, month, day, hour, minute and second are joined with no
                ' padding or separators, so month 1 day 12 and month 11 day 2 both produce 112 in
                ' the name. The folder has to exist already, or the StreamWriter constructor
                ' throws from inside this Catch.
                strerrorFile = TxtBoxFailedPath.Text & "\Logon Failures\" & "Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                writer1 = New StreamWriter(strerrorFile)
                strOutputline1 = "Unable to connect to Sage 50"
                writer1.WriteLine(strOutputline1)
                ' The second line of the failure file copies the last error text held by oSDO,
                ' after a fixed first line.
                writer1.WriteLine(oSDO.LastError.text)

                ' Close, Dispose and the Nothing assignment release the file handle before the
                ' early exit below.
                writer1.Close()
                writer1.Dispose()
                writer1 = Nothing
                Exit Sub
            Else
                ' Outside batch mode the failure is only logged. The line number is 0 because no
                ' line has been read yet. The method then goes on to open and read the file
                ' anyway.
                SubWriteError("Cannot set data objects - connection to Sage failed", lngImportLineNumber, "")
            End If
        End Try

        Try
            ' Opens the file with Encoding.Default, the system ANSI code page, so non-ASCII
            ' characters are decoded in that encoding. If the open fails, the jump to EndOfFile
            ' skips counting, validation and the progress bar and goes straight to cleanup.
            stReadCSVFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
        Catch excep As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo EndOfFile
        End Try
        ' Do initial read to find out the size of the file so that we can create a progress bar
        Try
            ' First pass: counts every line, blank ones included, only to size the progress bar,
            ' and discards what it reads. Any read error is swallowed by the empty Catch, which
            ' leaves the count at whatever it had reached.
            Do While stReadCSVFile.EndOfStream = False
                lngrowcount = lngrowcount + 1
                strRecordIn = stReadCSVFile.ReadLine
            Loop
            stReadCSVFile.Close()
        Catch excep As Exception

        End Try
        ' An empty file is reported but is not fatal. The progress bar gets a maximum of 0, and
        ' the second pass finds EndOfStream already true, so no data lines are checked.
        If lngrowcount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If
        ' The Long count is narrowed to the Integer Maximum. The second pass raises
        ' lngImportLineNumber once per line read, so PrgBar.Value stays within this maximum as
        ' long as the file does not grow between the two passes.
        PrgBar.Maximum = lngrowcount
        PrgBar.Visible = True
        Try
            ' now open the file again -
            stReadCSVFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)


            ' Counting restarts at 0. After skipping, say, 2 heading lines, the first data line is
            ' numbered 3.
            lngImportLineNumber = 0


            '**Set counter to loop round 400 elements to read the columns
            lngColCount = 0
            ' THIS PART SKIPS PAST THE IBRIS HEADINGS, THE PURPOSE OF CONVERTING
            ' TO STREAM READER WAS ALLOW FOR FINDING EMPTY LINES AT END OF FILE
            ' THE DOWNSIDE IS YOU CANNOT GO BACKWARDS AND FORWARDS AS WITH READ
            ' HOWEVER MAY BE POSSIBLE TO USE SEEK FUNCTION TO ADJUST POSITION


            If IsNumeric(frmBOMStructure.TxtNoOfHeadingLines.Text) = True Then
                ' Only a numeric, non-zero heading count triggers the skip. An empty or
                ' non-numeric setting skips nothing, and the first line of the file is then
                ' validated as data.
                If frmBOMStructure.TxtNoOfHeadingLines.Text <> "0" Then

                    ' Converted implicitly from the text box. A fractional setting is rounded to
                    ' even, so 2.5 becomes 2 and 3.5 becomes 4. A negative setting makes the loop
                    ' below run zero times.
                    Dim startcount0 As Integer = frmBOMStructure.TxtNoOfHeadingLines.Text
                    lngColCount = 1


                    Do While lngColCount <= startcount0
                        strRecordIn = stReadCSVFile.ReadLine
                        lngImportLineNumber = lngImportLineNumber + 1
                        lngColCount = lngColCount + 1

                    Loop


                End If
            End If

            ' read the data lines that follow the headings
            Do While stReadCSVFile.EndOfStream = False

                ' Incremented before the read, so it equals the number of the line about to be
                ' read. Blank lines still use up a number.
                lngImportLineNumber = lngImportLineNumber + 1


                strRecordIn = ""
                strdataitem = ""
                lngColCount = 0
                ' Clearing puts every element back to Nothing. A column that a shorter line does
                ' not reach then reads as Nothing with Len 0, not as the value left from the
                ' previous line.
                Array.Clear(strDataArray, 0, strDataArray.Length)


                LblSummary.Text = "Summary : Validating Record " & Str(lngImportLineNumber)
                ' The loop runs on the form's own thread. DoEvents lets the label and bar repaint
                ' and lets the form handle input between lines.
                Application.DoEvents()
                ' Set before the line is read. With Maximum taken from the first pass, the last
                ' line sets Value equal to Maximum.
                PrgBar.Value = lngImportLineNumber
                PrgBar.Refresh()
                Application.DoEvents()

                strRecordIn = stReadCSVFile.ReadLine


                ' Empty lines skip every check, though they were already counted and moved the
                ' progress bar. A line of only spaces is not empty and goes through all the
                ' checks.
                If Len(strRecordIn) > 0 Then


                    If Len(strRecordIn) > 0 Then
                        ' Runs before the comma split. The loop below treats every comma in the
                        ' returned string as a field separator, so the string ParseCommasInQuotes
                        ' returns decides where fields begin and end.
                        strRecordIn = ParseCommasInQuotes(strRecordIn)


                    End If


                    ' Splits on every comma, one character at a time, and keeps quote characters
                    ' as part of the field text. Example: P100,C1,2,,C2 gives element 1 P100, 2
                    ' C1, 3 the digit 2, 4 an empty string, and 5 C2, the last one stored by the
                    ' step after the loop.
                    For looper1 As Integer = 1 To Len(strRecordIn)
                        If Mid(strRecordIn, looper1, 1) = "," Then
                            lngColCount = lngColCount + 1
                            strDataArray(lngColCount) = strdataitem
                            strdataitem = ""
                        Else
                            strdataitem = strdataitem & Mid(strRecordIn, looper1, 1)
                        End If
                    Next
                    ' Stores the text after the last comma as one more field. A line ending in a
                    ' comma gets a final empty field, and a line with no comma at all becomes
                    ' field 1.
                    lngColCount = lngColCount + 1
                    strDataArray(lngColCount) = strdataitem


                    dblTNR = 0
                    blnOK = True


                    ' Checks the unnumbered stock code. This field is required: a missing column
                    ' setting is logged again on every data line. The nested tests stop at the
                    ' first failure for this field. Each failure writes one error and moves on to
                    ' the next field, so one line can produce many errors.
                    If IsDBNull(frmBOMStructure.TxtBFProductCode.Text) = True Then
                        SubWriteError("Must specify location of product code in file   ", lngImportLineNumber, "")
                    Else
                        ' In VB a string compared with Nothing is equal when it is empty. An empty
                        ' setting is therefore caught here, and the Len test below is reached only
                        ' with non-empty text.
                        If frmBOMStructure.TxtBFProductCode.Text = Nothing Then
                            SubWriteError("Must specify location of product in file   ", lngImportLineNumber, "")
                        Else
                            If Len(frmBOMStructure.TxtBFProductCode.Text) = 0 Then
                                SubWriteError("Must specify location of sage product code in file   ", lngImportLineNumber, "")
                            Else
                                ' CInt turns the setting text into a column index. A non-numeric
                                ' setting, or an index below 0 or above 400, raises an exception.
                                ' The outer handler catches it, logs its message, and no further
                                ' lines are checked. A setting of 0 reads element 0, which is
                                ' always Nothing, so it is reported as not supplied.
                                If Len(strDataArray(CInt(frmBOMStructure.TxtBFProductCode.Text))) = 0 Then
                                    ' The third argument here, and in every field error below, is
                                    ' the column setting text, not the field value.
                                    SubWriteError("Stock code not supplied  ", lngImportLineNumber, frmBOMStructure.TxtBFProductCode.Text)
                                Else
                                    ' Length is checked after trimming: 30 characters pass and 31
                                    ' fail. The empty test above uses the untrimmed value, so a
                                    ' field of only spaces gets this far and is looked up as an
                                    ' empty code.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TxtBFProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code  cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TxtBFProductCode.Text)
                                    Else
                                        ' Writes the trimmed code into the key field of the shared
                                        ' stock record. Every later lookup on the same line
                                        ' overwrites it.
                                        oStockRecord.Fields.Item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TxtBFProductCode.Text)))
                                        ' Find(False) does the lookup. Only a False result is
                                        ' acted on, by logging the missing code; a found record is
                                        ' not read further here.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TxtBFProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 1 is required in the same way as the unnumbered code, so a
                    ' missing setting is logged on every data line. Codes 2 to 50 differ: their
                    ' blocks stay silent when unset.
                    If IsDBNull(frmBOMStructure.TxtBF1ProductCode.Text) = True Then
                        SubWriteError("Must specify location of product code 1 in file   ", lngImportLineNumber, "")
                    Else
                        If frmBOMStructure.TxtBF1ProductCode.Text = Nothing Then
                            SubWriteError("Must specify location of product 1 in file   ", lngImportLineNumber, "")
                        Else
                            If Len(frmBOMStructure.TxtBF1ProductCode.Text) = 0 Then
                                SubWriteError("Must specify location of sage product code 1 in file   ", lngImportLineNumber, "")
                            Else
                                ' An empty field in this column reports that stock code 1 was not
                                ' supplied. For codes 2 to 50 the same situation is skipped with
                                ' no error.
                                If Len(strDataArray(CInt(frmBOMStructure.TxtBF1ProductCode.Text))) = 0 Then
                                    SubWriteError("Stock code 1 not supplied  ", lngImportLineNumber, frmBOMStructure.TxtBF1ProductCode.Text)
                                Else
                                    ' Uses the same 30-character limit, measured after trimming,
                                    ' as the unnumbered code.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TxtBF1ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 1 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TxtBF1ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TxtBF1ProductCode.Text)))
                                        ' A code that passes the length test but is not found is
                                        ' logged with the number 1 in the message, so the log
                                        ' tells which column failed.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 1 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TxtBF1ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Quantity 1 is required: a missing setting and an empty field are both
                    ' logged. The value is only checked here; it is never converted or stored.
                    If IsDBNull(frmBOMStructure.TxtBF1Qty.Text) = True Then
                        SubWriteError("Must specify location of qty 1  ", lngImportLineNumber, "")
                    Else
                        If frmBOMStructure.TxtBF1Qty.Text = Nothing Then
                            SubWriteError("Must specify location of qty 1 in file   ", lngImportLineNumber, "")
                        Else
                            If Len(frmBOMStructure.TxtBF1Qty.Text) = 0 Then
                                SubWriteError("Must specify location of sage product code in file   ", lngImportLineNumber, "")
                            Else
                                ' An empty field, or a column past the end of the line, gives the
                                ' not-supplied error for this quantity.
                                If Len(strDataArray(CInt(frmBOMStructure.TxtBF1Qty.Text))) = 0 Then
                                    SubWriteError("Qty not supplied  ", lngImportLineNumber, frmBOMStructure.TxtBF1Qty.Text)
                                Else
                                    ' Up to 12 characters after trimming pass. 1234567890123,
                                    ' which has 13 characters, fails here and skips the numeric
                                    ' test.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TxtBF1Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 1 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TxtBF1Qty.Text)
                                    Else
                                        ' IsNumeric accepts any text VB can convert to a number,
                                        ' so 3, 2.5, -4 and 0 all pass while 3kg fails. No range
                                        ' or whole-number check is made. A field of only spaces
                                        ' trims to an empty string and fails here.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TxtBF1Qty.Text)))) = False Then
                                            SubWriteError("Qty 1 must be numeric   ", lngImportLineNumber, frmBOMStructure.TxtBF1Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 2 is the first optional field. Every block from here to quantity
                    ' 50 does nothing when its column setting is empty or when the line's field in
                    ' that column is empty, so a file with fewer codes needs no extra columns
                    ' filled.
                    If IsDBNull(frmBOMStructure.TxtBF2PRoductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TxtBF2PRoductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TxtBF2PRoductCode.Text) = 0 Then
                            Else
                                ' An empty field ends this block with no error, whether it comes
                                ' from two adjacent commas or from a column past the end of the
                                ' line. Example: with TXTBF2PRoductCode at 6 and a line of 4
                                ' fields, element 6 is Nothing and code 2 is skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TxtBF2PRoductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TxtBF2PRoductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 2 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TxtBF2PRoductCode.Text)
                                    Else
                                        ' Overwrites the stock record key left by the previous
                                        ' lookup on this line; no code from an earlier field is
                                        ' kept.
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TxtBF2PRoductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 2 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TxtBF2PRoductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The quantity block is independent of the code block above. A quantity is
                    ' checked even when code 2 is absent, and a code is accepted even when its
                    ' quantity field is empty.
                    If IsDBNull(frmBOMStructure.TxtBF2Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TxtBF2Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TxtBF2Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TxtBF2Qty.Text))) = 0 Then
                                Else
                                    ' Limit of 12 characters after trimming, as for quantity 1. A
                                    ' value of 12.5 with a space on each side trims to 4
                                    ' characters and goes on to the numeric test.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TxtBF2Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 2 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TxtBF2Qty.Text)
                                    Else
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TxtBF2Qty.Text)))) = False Then
                                            SubWriteError("Qty 2 must be numeric   ", lngImportLineNumber, frmBOMStructure.TxtBF2Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 3 follows the same optional rules as code 2. Duplicates are not
                    ' looked for, so the same code given for code 2 and code 3, or matching the
                    ' unnumbered code, is looked up and accepted each time.
                    If IsDBNull(frmBOMStructure.TxtBF3ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TxtBF3ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TxtBF3ProductCode.Text) = 0 Then
                            Else
                                ' A column setting of 0 lands on element 0. The split never writes
                                ' that element and Array.Clear leaves it as Nothing, so this block
                                ' ends without error on every line.
                                If Len(strDataArray(CInt(frmBOMStructure.TxtBF3ProductCode.Text))) = 0 Then
                                Else
                                    ' At the boundary, a 30-character code such as
                                    ' ABCDEFGHIJKLMNOPQRSTUVWXYZ1234 passes. One more character
                                    ' logs the length error and skips the lookup.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TxtBF3ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 3 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TxtBF3ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TxtBF3ProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 3 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TxtBF3ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 3 is checked the same way as quantity 2. Zero and negative values
                    ' such as 0 and -1 pass, because only the numeric form is tested.
                    If IsDBNull(frmBOMStructure.TxtBF3Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TxtBF3Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TxtBF3Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TxtBF3Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TxtBF3Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 3 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TxtBF3Qty.Text)
                                    Else
                                        ' Leading and trailing spaces are trimmed before
                                        ' IsNumeric, so 7 with surrounding spaces passes while 7
                                        ' pcs fails.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TxtBF3Qty.Text)))) = False Then
                                            SubWriteError("Qty 3 must be numeric   ", lngImportLineNumber, frmBOMStructure.TxtBF3Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' The stock code 4 setting text is converted with CInt at each use. A setting
                    ' of 8.5 becomes column 8 and 9.5 becomes column 10, because halves round to
                    ' the even integer.
                    If IsDBNull(frmBOMStructure.TXTBF4ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF4ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF4ProductCode.Text) = 0 Then
                            Else
                                ' A non-numeric setting such as D makes CInt throw here. The outer
                                ' handler logs the exception message and no later lines are
                                ' checked.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF4ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF4ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 4 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF4ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF4ProductCode.Text)))
                                        ' Lookups run in a fixed order: the unnumbered code, code
                                        ' 1, then codes 2 to 50. On a line with several missing
                                        ' codes, the log lists them in that order.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 4 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF4ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' For quantity 4, a column past the line's last field reads as Nothing and the
                    ' block ends silently.
                    If IsDBNull(frmBOMStructure.TXTBF4Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF4Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF4Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF4Qty.Text))) = 0 Then
                                Else
                                    ' Quantities are never turned into numbers here. A value such
                                    ' as 1E3 passes IsNumeric without being read as 1000 anywhere
                                    ' in this method.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF4Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 4 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF4Qty.Text)
                                    Else
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF4Qty.Text)))) = False Then
                                            SubWriteError("Qty 4 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF4Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 5 block. Every data line goes through the unnumbered code and all
                    ' fifty code and quantity pairs. Each non-empty code within the length limit
                    ' costs one stock lookup.
                    If IsDBNull(frmBOMStructure.TXTBF5ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF5ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF5ProductCode.Text) = 0 Then
                            Else
                                ' A setting above 400 indexes past the end of strDataArray and
                                ' throws. The outer handler turns that into one logged message and
                                ' the end of validation.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF5ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF5ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 5 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF5ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF5ProductCode.Text)))
                                        ' Only existence is tested; the record that Find locates
                                        ' is not compared with anything else on the line.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 5 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF5ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' A quantity 5 field of only spaces passes the empty test below on its
                    ' untrimmed length. It then trims to an empty string and is reported as not
                    ' numeric.
                    If IsDBNull(frmBOMStructure.TXTBF5Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF5Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF5Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF5Qty.Text))) = 0 Then
                                Else
                                    ' The 12-character test and the numeric test exclude each
                                    ' other: a value over 12 characters gets only the length
                                    ' error, never both.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF5Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 5 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF5Qty.Text)
                                    Else
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF5Qty.Text)))) = False Then
                                            SubWriteError("Qty 5 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF5Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 6 block. Its messages carry the number 6 alongside the TXTBF6
                    ' control names, so any new pair needs both the control names and the message
                    ' numbers set to match.
                    If IsDBNull(frmBOMStructure.TXTBF6ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF6ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF6ProductCode.Text) = 0 Then
                            Else
                                ' Example: the line P1,C1,2,C2,1,C3,4,C4,1,C5,2,C6,3 with
                                ' TXTBF6ProductCode at 12 gives field 12, C6, which is then
                                ' trimmed, length-checked and looked up.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF6ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF6ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 6 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF6ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF6ProductCode.Text)))
                                        ' A code that passes the length test but is not in the
                                        ' stock records logs the does-not-exist error, with the
                                        ' column setting as the third argument.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 6 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF6ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 6 follows the same steps. With TXTBF6Qty at 13 in the example line
                    ' above, field 13 is the digit 3 and passes both tests.
                    If IsDBNull(frmBOMStructure.TXTBF6Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF6Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF6Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF6Qty.Text))) = 0 Then
                                Else
                                    ' A 12-character quantity such as 123456789012 passes the
                                    ' length test and reaches IsNumeric.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF6Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 6 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF6Qty.Text)
                                    Else
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF6Qty.Text)))) = False Then
                                            SubWriteError("Qty 6 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF6Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 7 block. When two settings name the same column, that field is
                    ' checked under both, possibly once as a code and once as a quantity.
                    If IsDBNull(frmBOMStructure.TXTBF7ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF7ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF7ProductCode.Text) = 0 Then
                            Else
                                ' Two adjacent commas give this field an empty string rather than
                                ' Nothing. Both have Len 0, so either way code 7 is skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF7ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF7ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 7 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF7ProductCode.Text)
                                    Else
                                        ' Trim removes only leading and trailing spaces. Spaces
                                        ' inside a code are kept and become part of the lookup.
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF7ProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 7 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF7ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Nothing ties quantity 7 to the code above. A line may give a quantity with
                    ' no code, and then only the quantity is validated.
                    If IsDBNull(frmBOMStructure.TXTBF7Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF7Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF7Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF7Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF7Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 7 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF7Qty.Text)
                                    Else
                                        ' A decimal such as 0.25 passes, since there is no
                                        ' whole-number rule.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF7Qty.Text)))) = False Then
                                            SubWriteError("Qty 7 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF7Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 8 block. Each block reads only its own two settings and its own
                    ' field, plus the shared stock record whose key it overwrites before each
                    ' lookup.
                    If IsDBNull(frmBOMStructure.TXTBF8ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF8ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF8ProductCode.Text) = 0 Then
                            Else
                                ' When the line is shorter than the column in TXTBF8ProductCode,
                                ' Array.Clear has left the element as Nothing and the block ends
                                ' here.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF8ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF8ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 8 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF8ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF8ProductCode.Text)))
                                        ' Find is given the trimmed field exactly as split. Any
                                        ' quote characters still in the field are part of the code
                                        ' it searches for.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 8 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF8ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' When TXTBF8Qty is unset, this whole block does nothing for every line.
                    If IsDBNull(frmBOMStructure.TXTBF8Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF8Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF8Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF8Qty.Text))) = 0 Then
                                Else
                                    ' The length test counts characters, not value. 0000000000001
                                    ' has 13 characters and fails even though its value is 1.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF8Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 8 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF8Qty.Text)
                                    Else
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF8Qty.Text)))) = False Then
                                            SubWriteError("Qty 8 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF8Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' For stock code 9, a setting of only spaces is not empty. It goes on to CInt,
                    ' which cannot convert it and throws, ending validation.
                    If IsDBNull(frmBOMStructure.TXTBF9ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF9ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF9ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF9ProductCode at 20 and a line of 18 fields,
                                ' element 20 is Nothing and code 9 is skipped with no message.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF9ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF9ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 9 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF9ProductCode.Text)
                                    Else
                                        ' Letter case is passed through unchanged. Whether
                                        ' lower-case input matches an upper-case stock code
                                        ' depends on Find, not on this method.
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF9ProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 9 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF9ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 9 is checked after code 9 whether or not code 9 passed its own
                    ' checks.
                    If IsDBNull(frmBOMStructure.TXTBF9Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF9Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF9Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF9Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF9Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 9 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF9Qty.Text)
                                    Else
                                        ' Errors are logged once per field per line. The same bad
                                        ' column across 100 data lines therefore logs 100 errors.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF9Qty.Text)))) = False Then
                                            SubWriteError("Qty 9 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF9Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 10 block. A data error never ends the loop; only an exception,
                    ' such as one from a bad column setting, ends it early.
                    If IsDBNull(frmBOMStructure.TXTBF10ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF10ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF10ProductCode.Text) = 0 Then
                            Else
                                ' The empty test is on the raw field. Only a non-empty field
                                ' reaches the length and existence checks.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF10ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF10ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code 10 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF10ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF10ProductCode.Text)))
                                        ' Find runs once per non-empty code within the length
                                        ' limit. A line filling the unnumbered code and codes 1 to
                                        ' 10 makes eleven lookups.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock code 10 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF10ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' A quantity setting that is never filled in costs only the string tests on
                    ' each line.
                    If IsDBNull(frmBOMStructure.TXTBF10Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF10Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF10Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF10Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF10Qty.Text)))) > 12 Then
                                        SubWriteError("Qty 10 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF10Qty.Text)
                                    Else
                                        ' Example: 10 passes, while 10x fails with the
                                        ' must-be-numeric error for quantity 10.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF10Qty.Text)))) = False Then
                                            SubWriteError("Qty 10 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF10Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Stock code 11 block. From here on the messages spell CODE and QTY in
                    ' capitals, which matters only to something that matches the message text.
                    If IsDBNull(frmBOMStructure.TXTBF11ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF11ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF11ProductCode.Text) = 0 Then
                            Else
                                ' Fields come only from the array built for this line. Nothing
                                ' from earlier lines survives, because Array.Clear runs at the top
                                ' of the loop.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF11ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF11ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 11 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF11ProductCode.Text)
                                    Else
                                        ' As in the earlier blocks, the trimmed value, not the raw
                                        ' field, is written to STOCK_CODE.
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF11ProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 11 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF11ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 11 is validated from TXTBF11Qty alone. It does not look at whether
                    ' code 11 was found.
                    If IsDBNull(frmBOMStructure.TXTBF11Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF11Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF11Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF11Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF11Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 11 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF11Qty.Text)
                                    Else
                                        ' IsNumeric allows a leading sign, so +2 and -2 both pass.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF11Qty.Text)))) = False Then
                                            SubWriteError("QTY 11 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF11Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 12 is checked after quantity 11 and before quantity 12, so its
                    ' errors appear between theirs in the log.
                    If IsDBNull(frmBOMStructure.TXTBF12ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        ' An empty string equals Nothing in VB, so an empty TXTBF12ProductCode
                        ' stops here.
                        If frmBOMStructure.TXTBF12ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF12ProductCode.Text) = 0 Then
                            Else
                                ' Example: settings of 24 for code 12 and 25 for quantity 12 read
                                ' the 24th and 25th fields. A line of 23 fields skips both blocks
                                ' silently.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF12ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF12ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 12 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF12ProductCode.Text)
                                    Else
                                        ' Every error raised on one line, here included, is logged
                                        ' with the same lngImportLineNumber.
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF12ProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 12 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF12ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The quantity 12 block runs even when the code 12 block above logged an
                    ' error.
                    If IsDBNull(frmBOMStructure.TXTBF12Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF12Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF12Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF12Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF12Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 12 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF12Qty.Text)
                                    Else
                                        ' Example: 6 passes, while 6/2 fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF12Qty.Text)))) = False Then
                                            SubWriteError("QTY 12 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF12Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 13 block, optional like every numbered block after 1. Unset or
                    ' empty means no check and no message.
                    If IsDBNull(frmBOMStructure.TXTBF13ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF13ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF13ProductCode.Text) = 0 Then
                            Else
                                ' An empty field here is not flagged even when quantity 13 on the
                                ' same line holds a value.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF13ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF13ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 13 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF13ProductCode.Text)
                                    Else
                                        ' The lookup for code 13 replaces whatever code 12 or an
                                        ' earlier block left in STOCK_CODE.
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF13ProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 13 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF13ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The quantity 13 setting is converted with CInt up to four times in this
                    ' block, each time yielding the same column.
                    If IsDBNull(frmBOMStructure.TXTBF13Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF13Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF13Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF13Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF13Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 13 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF13Qty.Text)
                                    Else
                                        ' A quantity of 1.5 with spaces around it trims to 1.5 and
                                        ' passes.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF13Qty.Text)))) = False Then
                                            SubWriteError("QTY 13 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF13Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 14 block. Because the setting is read inside the loop, every data
                    ' line repeats the same setting tests.
                    If IsDBNull(frmBOMStructure.TXTBF14ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF14ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF14ProductCode.Text) = 0 Then
                            Else
                                ' Example: a line ending in a comma has a last empty field. If
                                ' TXTBF14ProductCode points at that field, code 14 is skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF14ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF14ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 14 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF14ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF14ProductCode.Text)))
                                        ' A missing code 14 is logged and the checks go on with
                                        ' quantity 14 on the same line.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 14 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF14ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 14 block, with the same 12-character and numeric rules as the other
                    ' quantities.
                    If IsDBNull(frmBOMStructure.TXTBF14Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF14Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF14Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF14Qty.Text))) = 0 Then
                                Else
                                    ' A value of only spaces has a trimmed length of 0, so it
                                    ' passes this test and then fails the numeric one.
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF14Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 14 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF14Qty.Text)
                                    Else
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF14Qty.Text)))) = False Then
                                            SubWriteError("QTY 14 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF14Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 15 block. Checks run in pairs down to quantity 50, always code
                    ' first and then quantity.
                    If IsDBNull(frmBOMStructure.TXTBF15ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF15ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF15ProductCode.Text) = 0 Then
                            Else
                                ' A column past the end of the line, or past the 400 fields the
                                ' array holds, behaves differently. Within 400 it reads Nothing
                                ' and skips; above 400 it throws.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF15ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF15ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 15 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF15ProductCode.Text)
                                    Else
                                        ' Only one record object is used for all lookups, so
                                        ' lookups on a line happen one after another, never side
                                        ' by side.
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF15ProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 15 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF15ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 15 is checked with no reference to the unit or the stock item of
                    ' code 15.
                    If IsDBNull(frmBOMStructure.TXTBF15Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF15Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF15Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF15Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF15Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 15 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF15Qty.Text)
                                    Else
                                        ' A value like 3.0.1 is not a number and is reported as
                                        ' not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF15Qty.Text)))) = False Then
                                            SubWriteError("QTY 15 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF15Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Stock code 16 block, with the same rules as the other optional codes.
                    If IsDBNull(frmBOMStructure.TXTBF16ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF16ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF16ProductCode.Text) = 0 Then
                            Else
                                ' Example: the field 'C16' with its quote marks still in it is not
                                ' empty. It is looked up with the quote marks included.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF16ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF16ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 16 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF16ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF16ProductCode.Text)))
                                        ' A False result from Find is the only thing that produces
                                        ' the does-not-exist error for code 16.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 16 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF16ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 16 block; an unset TXTBF16Qty skips it entirely.
                    If IsDBNull(frmBOMStructure.TXTBF16Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF16Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF16Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF16Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF16Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 16 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF16Qty.Text)
                                    Else
                                        ' Example: 24 passes, while twenty-four fails as not
                                        ' numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF16Qty.Text)))) = False Then
                                            SubWriteError("QTY 16 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF16Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 17 block. Each optional block adds one setting check, one field
                    ' check and at most one lookup per line.
                    If IsDBNull(frmBOMStructure.TXTBF17ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF17ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF17ProductCode.Text) = 0 Then
                            Else
                                ' An empty field from adjacent commas skips code 17 with no error.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF17ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF17ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 17 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF17ProductCode.Text)
                                    Else
                                        ' The trimmed text is what Find searches for. A field of
                                        ' 30 letters with a trailing space trims to 30 and is
                                        ' accepted for lookup.
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF17ProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 17 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF17ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 17 block; its column may be any field from 1 to 400, not
                    ' necessarily next to code 17.
                    If IsDBNull(frmBOMStructure.TXTBF17Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF17Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF17Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF17Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF17Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 17 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF17Qty.Text)
                                    Else
                                        ' Negative quantities such as -5 pass; only a non-numeric
                                        ' form is reported.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF17Qty.Text)))) = False Then
                                            SubWriteError("QTY 17 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF17Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Stock code 18 block, checked in the same order as every numbered code before
                    ' it.
                    If IsDBNull(frmBOMStructure.TXTBF18ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF18ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF18ProductCode.Text) = 0 Then
                            Else
                                ' A setting of 0 makes this read element 0, always Nothing, so
                                ' code 18 is silently skipped on every line.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF18ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF18ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 18 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF18ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF18ProductCode.Text)))
                                        ' Lookup for code 18, reusing the shared record key
                                        ' written by the blocks before it.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 18 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF18ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 18 is checked only when both its setting and its field are
                    ' non-empty.
                    If IsDBNull(frmBOMStructure.TXTBF18Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF18Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF18Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF18Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF18Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 18 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF18Qty.Text)
                                    Else
                                        ' Example: 100 passes, while 1O0 with a letter O fails as
                                        ' not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF18Qty.Text)))) = False Then
                                            SubWriteError("QTY 18 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF18Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 19 block. Its errors are logged under the current line number
                    ' together with any errors from codes 1 to 18.
                    If IsDBNull(frmBOMStructure.TXTBF19ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF19ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF19ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF19ProductCode at 38 on a 40-field line, field
                                ' 38 is checked; on a 37-field line it is Nothing and skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF19ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF19ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 19 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF19ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF19ProductCode.Text)))
                                        ' A code that is not found produces one error; there is no
                                        ' retry or partial match, because Find is called with
                                        ' False.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 19 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF19ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The quantity 19 block is independent of code 19, as with every other pair.
                    If IsDBNull(frmBOMStructure.TXTBF19Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF19Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF19Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF19Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF19Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 19 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF19Qty.Text)
                                    Else
                                        ' Text such as N/A fails the numeric test and is logged
                                        ' for quantity 19.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF19Qty.Text)))) = False Then
                                            SubWriteError("QTY 19 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF19Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 20 block. The fixed 30-character limit applies to every code from
                    ' the unnumbered one through code 50.
                    If IsDBNull(frmBOMStructure.TXTBF20ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF20ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF20ProductCode.Text) = 0 Then
                            Else
                                ' A field of only spaces is not empty at this test. It goes on and
                                ' is looked up as an empty code after trimming.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF20ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF20ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 20 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF20ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF20ProductCode.Text)))
                                        ' For an empty trimmed code, Find's result decides whether
                                        ' an error is logged; this method adds no test of its own.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 20 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF20ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 20 block, checked after code 20 on every non-empty line.
                    If IsDBNull(frmBOMStructure.TXTBF20Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF20Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF20Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF20Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF20Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 20 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF20Qty.Text)
                                    Else
                                        ' Example: 0 passes, so a zero quantity is accepted here.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF20Qty.Text)))) = False Then
                                            SubWriteError("QTY 20 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF20Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 21 block, optional and silent when unset.
                    If IsDBNull(frmBOMStructure.TXTBF21ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF21ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF21ProductCode.Text) = 0 Then
                            Else
                                ' A field that is present but empty skips code 21 without error,
                                ' even though a quantity may follow.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF21ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF21ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 21 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF21ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF21ProductCode.Text)))
                                        ' Finding code 21 only confirms that it exists; the
                                        ' quantity on the same line is not compared with it.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 21 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF21ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 21 block, under the same two rules as every quantity.
                    If IsDBNull(frmBOMStructure.TXTBF21Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF21Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF21Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF21Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF21Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 21 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF21Qty.Text)
                                    Else
                                        ' A value with a trailing space, such as 4 followed by a
                                        ' space, trims to 4 and passes.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF21Qty.Text)))) = False Then
                                            SubWriteError("QTY 21 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF21Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 22 block. Each line's checks finish before the next line is read,
                    ' so errors appear in file order.
                    If IsDBNull(frmBOMStructure.TXTBF22ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF22ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF22ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF22ProductCode at 44 on a 50-field line, field
                                ' 44 is checked.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF22ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF22ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 22 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF22ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF22ProductCode.Text)))
                                        ' Lookup for code 22 in the shared stock record.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 22 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF22ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 22 block; an empty field from adjacent commas ends it silently.
                    If IsDBNull(frmBOMStructure.TXTBF22Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF22Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF22Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF22Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF22Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 22 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF22Qty.Text)
                                    Else
                                        ' A value of 13 characters never reaches this test,
                                        ' because the length check above handles it first.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF22Qty.Text)))) = False Then
                                            SubWriteError("QTY 22 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF22Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 23 block, handled exactly like codes 2 to 22.
                    If IsDBNull(frmBOMStructure.TXTBF23ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF23ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF23ProductCode.Text) = 0 Then
                            Else
                                ' An unset or empty column for code 23 produces no message, so a
                                ' wrong setting can leave the code unchecked without any log
                                ' entry.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF23ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF23ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 23 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF23ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF23ProductCode.Text)))
                                        ' A found code 23 produces no output at all; only failures
                                        ' are logged.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 23 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF23ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The quantity 23 block runs even if code 23 was too long or not found.
                    If IsDBNull(frmBOMStructure.TXTBF23Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF23Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF23Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF23Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF23Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 23 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF23Qty.Text)
                                    Else
                                        ' Example: 2.75 passes, while 2,75 never reaches here as
                                        ' one field, because the split breaks it at the comma.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF23Qty.Text)))) = False Then
                                            SubWriteError("QTY 23 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF23Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 24 block. Errors from this block and all others go to
                    ' SubWriteError, which is also where the outer handler sends exception text.
                    If IsDBNull(frmBOMStructure.TXTBF24ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF24ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF24ProductCode.Text) = 0 Then
                            Else
                                ' A column setting above the number of fields on this line reads
                                ' Nothing and skips code 24.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF24ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF24ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 24 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF24ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF24ProductCode.Text)))
                                        ' The trimmed code 24 is looked up; the untrimmed field is
                                        ' never used for the lookup.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 24 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF24ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 24 block, optional like every quantity after 1.
                    If IsDBNull(frmBOMStructure.TXTBF24Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF24Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF24Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF24Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF24Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 24 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF24Qty.Text)
                                    Else
                                        ' Example: 48 passes, while 48- may be accepted or refused
                                        ' depending on IsNumeric; this method adds no rule of its
                                        ' own.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF24Qty.Text)))) = False Then
                                            SubWriteError("QTY 24 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF24Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 25 block, at the midpoint of the numbered pairs. The checks per
                    ' line stay the same all the way to 50.
                    If IsDBNull(frmBOMStructure.TXTBF25ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF25ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF25ProductCode.Text) = 0 Then
                            Else
                                ' A setting of 25 with a line of 25 fields reads the last field.
                                ' That field is empty if the line ends in a comma.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF25ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF25ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 25 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF25ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF25ProductCode.Text)))
                                        ' Lookup for code 25; the key field now holds this code
                                        ' until the next block overwrites it.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 25 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF25ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 25 block, unaffected by whether code 25 exists.
                    If IsDBNull(frmBOMStructure.TXTBF25Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF25Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF25Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF25Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF25Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 25 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF25Qty.Text)
                                    Else
                                        ' Example: 1 passes, while one fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF25Qty.Text)))) = False Then
                                            SubWriteError("QTY 25 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF25Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Stock code 26 block, optional; an empty field means no checks.
                    If IsDBNull(frmBOMStructure.TXTBF26ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF26ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF26ProductCode.Text) = 0 Then
                            Else
                                ' A setting of 401 or more indexes outside strDataArray and
                                ' throws. The whole validation ends with that exception message.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF26ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF26ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 26 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF26ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF26ProductCode.Text)))
                                        ' A code that passes the length test but is not found is
                                        ' logged for code 26.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 26 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF26ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 26 block; a missing setting skips it on every line.
                    If IsDBNull(frmBOMStructure.TXTBF26Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF26Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF26Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF26Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF26Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 26 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF26Qty.Text)
                                    Else
                                        ' Leading zeros are allowed, so 007 passes.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF26Qty.Text)))) = False Then
                                            SubWriteError("QTY 26 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF26Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Stock code 27 block. No total or count of errors is kept in this method, so
                    ' each failure is visible only through SubWriteError.
                    If IsDBNull(frmBOMStructure.TXTBF27ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF27ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF27ProductCode.Text) = 0 Then
                            Else
                                ' Example: a line of 60 fields with TXTBF27ProductCode at 54
                                ' checks field 54.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF27ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF27ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 27 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF27ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF27ProductCode.Text)))
                                        ' Lookup for code 27; quote characters still in the field
                                        ' are part of the searched code.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 27 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF27ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 27 block, checked independently of code 27.
                    If IsDBNull(frmBOMStructure.TXTBF27Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF27Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF27Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF27Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF27Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 27 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF27Qty.Text)
                                    Else
                                        ' A value such as 3 1/2 is not numeric and is logged for
                                        ' quantity 27.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF27Qty.Text)))) = False Then
                                            SubWriteError("QTY 27 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF27Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Stock code 28 block, with the same optional rules.
                    If IsDBNull(frmBOMStructure.TXTBF28ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF28ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF28ProductCode.Text) = 0 Then
                            Else
                                ' Empty and missing fields are treated alike for code 28: both
                                ' skip the block without error.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF28ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF28ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 28 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF28ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF28ProductCode.Text)))
                                        ' Lookup for code 28 in the shared stock record.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 28 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF28ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 28 block; its field may hold up to 12 characters after trimming.
                    If IsDBNull(frmBOMStructure.TXTBF28Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF28Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF28Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF28Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF28Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 28 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF28Qty.Text)
                                    Else
                                        ' Example: 999999999999, twelve nines, passes both tests.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF28Qty.Text)))) = False Then
                                            SubWriteError("QTY 28 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF28Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 29 block, handled like the others.
                    If IsDBNull(frmBOMStructure.TXTBF29ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF29ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF29ProductCode.Text) = 0 Then
                            Else
                                ' If TXTBF29ProductCode repeats the column of another code
                                ' setting, that field is looked up twice on each line.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF29ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF29ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 29 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF29ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF29ProductCode.Text)))
                                        ' A missing code 29 is logged; the line is still checked
                                        ' to the end.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 29 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF29ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The quantity 29 block runs on its own settings whether or not code 29 was
                    ' configured.
                    If IsDBNull(frmBOMStructure.TXTBF29Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF29Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF29Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF29Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF29Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 29 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF29Qty.Text)
                                    Else
                                        ' Example: 5 passes, while 5.5.5 fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF29Qty.Text)))) = False Then
                                            SubWriteError("QTY 29 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF29Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 30 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF30ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF30ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF30ProductCode.Text) = 0 Then
                            Else
                                ' Example: for a line with 29 fields, a setting of 30 reads
                                ' Nothing and code 30 is skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF30ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF30ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 30 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF30ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF30ProductCode.Text)))
                                        ' Only a not-found result from Find adds a message for
                                        ' code 30.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 30 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF30ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 30 block.
                    If IsDBNull(frmBOMStructure.TXTBF30Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF30Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF30Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF30Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF30Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 30 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF30Qty.Text)
                                    Else
                                        ' Example: -0.5 passes, as no sign or range rule is
                                        ' applied.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF30Qty.Text)))) = False Then
                                            SubWriteError("QTY 30 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF30Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 31 block; numbering continues with the same pattern to 50.
                    If IsDBNull(frmBOMStructure.TXTBF31ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF31ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF31ProductCode.Text) = 0 Then
                            Else
                                ' An empty field for code 31 means no length check and no lookup.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF31ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF31ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 31 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF31ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF31ProductCode.Text)))
                                        ' Lookup for code 31, overwriting the key from code 30.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 31 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF31ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 31 block, optional and independent of code 31.
                    If IsDBNull(frmBOMStructure.TXTBF31Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF31Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF31Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF31Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF31Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 31 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF31Qty.Text)
                                    Else
                                        ' Example: 31 passes, while 3 1 with an inner space fails
                                        ' as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF31Qty.Text)))) = False Then
                                            SubWriteError("QTY 31 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF31Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 32 block.
                    If IsDBNull(frmBOMStructure.TXTBF32ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF32ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF32ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF32ProductCode at 64, a line must have at
                                ' least 64 fields for code 32 to be checked.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF32ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF32ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 32 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF32ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF32ProductCode.Text)))
                                        ' A not-found code 32 is logged with the column setting as
                                        ' its third argument.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 32 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF32ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 32 block; only its own setting and field decide whether it runs.
                    If IsDBNull(frmBOMStructure.TXTBF32Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF32Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF32Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF32Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF32Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 32 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF32Qty.Text)
                                    Else
                                        ' A value of a single point, ., is not numeric and is
                                        ' logged.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF32Qty.Text)))) = False Then
                                            SubWriteError("QTY 32 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF32Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 33 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF33ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF33ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF33ProductCode.Text) = 0 Then
                            Else
                                ' An empty field skips code 33 silently.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF33ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF33ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 33 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF33ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF33ProductCode.Text)))
                                        ' Lookup for code 33.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 33 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF33ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 33 block.
                    If IsDBNull(frmBOMStructure.TXTBF33Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF33Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF33Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF33Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF33Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 33 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF33Qty.Text)
                                    Else
                                        ' Example: 33 passes, while 33% may pass or fail according
                                        ' to IsNumeric alone; no rule of this method is involved.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF33Qty.Text)))) = False Then
                                            SubWriteError("QTY 33 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF33Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 34 block.
                    If IsDBNull(frmBOMStructure.TXTBF34ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF34ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF34ProductCode.Text) = 0 Then
                            Else
                                ' A column setting that is a fraction, such as 67.5, rounds to 68
                                ' when CInt converts it here.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF34ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF34ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 34 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF34ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF34ProductCode.Text)))
                                        ' Lookup for code 34; a found code produces no message.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 34 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF34ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 34 block.
                    If IsDBNull(frmBOMStructure.TXTBF34Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF34Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF34Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF34Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF34Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 34 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF34Qty.Text)
                                    Else
                                        ' Example: 0.001 passes, since precision is not limited.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF34Qty.Text)))) = False Then
                                            SubWriteError("QTY 34 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF34Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 35 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF35ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF35ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF35ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF35ProductCode at 70 and a line of 70 fields,
                                ' field 70 is read; it is empty if the line ends in a comma.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF35ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF35ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 35 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF35ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF35ProductCode.Text)))
                                        ' Lookup for code 35 in the same record object as every
                                        ' other code.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 35 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF35ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 35 block.
                    If IsDBNull(frmBOMStructure.TXTBF35Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF35Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF35Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF35Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF35Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 35 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF35Qty.Text)
                                    Else
                                        ' Example: 12 passes, while twelve fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF35Qty.Text)))) = False Then
                                            SubWriteError("QTY 35 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF35Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 36 block.
                    If IsDBNull(frmBOMStructure.TXTBF36ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF36ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF36ProductCode.Text) = 0 Then
                            Else
                                ' A line that stops before this column leaves the element as
                                ' Nothing, and code 36 is skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF36ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF36ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 36 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF36ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF36ProductCode.Text)))
                                        ' A code 36 that is not found is logged; the checks
                                        ' continue with quantity 36.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 36 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF36ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 36 block, independent of code 36.
                    If IsDBNull(frmBOMStructure.TXTBF36Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF36Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF36Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF36Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF36Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 36 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF36Qty.Text)
                                    Else
                                        ' Example: 36 passes; an empty trimmed value fails as not
                                        ' numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF36Qty.Text)))) = False Then
                                            SubWriteError("QTY 36 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF36Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 37 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF37ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF37ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF37ProductCode.Text) = 0 Then
                            Else
                                ' An empty field from a trailing comma or adjacent commas skips
                                ' code 37.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF37ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF37ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 37 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF37ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF37ProductCode.Text)))
                                        ' Lookup for code 37.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 37 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF37ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 37 block.
                    If IsDBNull(frmBOMStructure.TXTBF37Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF37Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF37Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF37Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF37Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 37 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF37Qty.Text)
                                    Else
                                        ' Example: 7.0 passes, while 7,0 arrives here split into
                                        ' two fields.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF37Qty.Text)))) = False Then
                                            SubWriteError("QTY 37 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF37Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 38 block.
                    If IsDBNull(frmBOMStructure.TXTBF38ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF38ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF38ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF38ProductCode at 76 and a 75-field line,
                                ' element 76 is Nothing and code 38 is skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF38ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF38ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 38 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF38ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF38ProductCode.Text)))
                                        ' Lookup for code 38, reusing the shared key field.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 38 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF38ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 38 block.
                    If IsDBNull(frmBOMStructure.TXTBF38Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF38Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF38Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF38Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF38Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 38 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF38Qty.Text)
                                    Else
                                        ' Example: 38 passes, while 3B fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF38Qty.Text)))) = False Then
                                            SubWriteError("QTY 38 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF38Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 39 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF39ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF39ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF39ProductCode.Text) = 0 Then
                            Else
                                ' An empty field here is accepted silently even if the line's
                                ' quantity 39 holds a value.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF39ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF39ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 39 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF39ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF39ProductCode.Text)))
                                        ' A not-found code 39 is logged under the current line
                                        ' number.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 39 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF39ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 39 block.
                    If IsDBNull(frmBOMStructure.TXTBF39Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF39Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF39Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF39Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF39Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 39 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF39Qty.Text)
                                    Else
                                        ' Example: 39 passes, and so does the zero-padded 00039.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF39Qty.Text)))) = False Then
                                            SubWriteError("QTY 39 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF39Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 40 block.
                    If IsDBNull(frmBOMStructure.TXTBF40ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF40ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF40ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF40ProductCode at 80 on a line of 100 fields,
                                ' field 80 is checked.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF40ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF40ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 40 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF40ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF40ProductCode.Text)))
                                        ' Lookup for code 40.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 40 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF40ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 40 block.
                    If IsDBNull(frmBOMStructure.TXTBF40Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF40Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF40Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF40Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF40Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 40 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF40Qty.Text)
                                    Else
                                        ' Example: 40 passes, while 40 units fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF40Qty.Text)))) = False Then
                                            SubWriteError("QTY 40 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF40Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 41 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF41ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF41ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF41ProductCode.Text) = 0 Then
                            Else
                                ' An empty field for code 41 skips the length test and the lookup.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF41ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF41ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 41 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF41ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF41ProductCode.Text)))
                                        ' Lookup for code 41 in the shared stock record.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 41 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF41ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 41 block.
                    If IsDBNull(frmBOMStructure.TXTBF41Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF41Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF41Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF41Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF41Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 41 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF41Qty.Text)
                                    Else
                                        ' Example: 4.1 passes; no whole-number or range rule
                                        ' applies.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF41Qty.Text)))) = False Then
                                            SubWriteError("QTY 41 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF41Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 42 block.
                    If IsDBNull(frmBOMStructure.TXTBF42ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF42ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF42ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF42ProductCode at 84 on an 83-field line, code
                                ' 42 is skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF42ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF42ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 42 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF42ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF42ProductCode.Text)))
                                        ' A not-found code 42 is logged; the line's remaining
                                        ' blocks still run.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 42 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF42ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 42 block.
                    If IsDBNull(frmBOMStructure.TXTBF42Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF42Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF42Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF42Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF42Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 42 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF42Qty.Text)
                                    Else
                                        ' Example: 42 passes, while a lone minus sign fails as not
                                        ' numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF42Qty.Text)))) = False Then
                                            SubWriteError("QTY 42 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF42Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 43 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF43ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF43ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF43ProductCode.Text) = 0 Then
                            Else
                                ' An empty field for code 43 produces no error.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF43ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF43ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 43 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF43ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF43ProductCode.Text)))
                                        ' Lookup for code 43.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 43 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF43ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 43 block.
                    If IsDBNull(frmBOMStructure.TXTBF43Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF43Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF43Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF43Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF43Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 43 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF43Qty.Text)
                                    Else
                                        ' Example: 43 passes, while 4 3 with an inner space fails.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF43Qty.Text)))) = False Then
                                            SubWriteError("QTY 43 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF43Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 44 block.
                    If IsDBNull(frmBOMStructure.TXTBF44ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF44ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF44ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF44ProductCode at 88 on a line of 90 fields,
                                ' field 88 is checked.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF44ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF44ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 44 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF44ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF44ProductCode.Text)))
                                        ' Lookup for code 44, overwriting the key from code 43.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 44 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF44ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 44 block.
                    If IsDBNull(frmBOMStructure.TXTBF44Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF44Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF44Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF44Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF44Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 44 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF44Qty.Text)
                                    Else
                                        ' Example: 0.44 passes.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF44Qty.Text)))) = False Then
                                            SubWriteError("QTY 44 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF44Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 45 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF45ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF45ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF45ProductCode.Text) = 0 Then
                            Else
                                ' A line too short to reach this column leaves code 45 unchecked
                                ' without a message.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF45ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF45ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 45 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF45ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF45ProductCode.Text)))
                                        ' A not-found code 45 is logged with its own number in the
                                        ' message.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 45 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF45ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 45 block.
                    If IsDBNull(frmBOMStructure.TXTBF45Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF45Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF45Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF45Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF45Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 45 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF45Qty.Text)
                                    Else
                                        ' Example: 45 passes, while 4five fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF45Qty.Text)))) = False Then
                                            SubWriteError("QTY 45 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF45Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 46 block.
                    If IsDBNull(frmBOMStructure.TXTBF46ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF46ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF46ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF46ProductCode at 92 on a 92-field line, field
                                ' 92 is the last one read.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF46ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF46ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 46 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF46ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF46ProductCode.Text)))
                                        ' Lookup for code 46.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 46 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF46ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 46 block.
                    If IsDBNull(frmBOMStructure.TXTBF46Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF46Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF46Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF46Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF46Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 46 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF46Qty.Text)
                                    Else
                                        ' Example: 46 passes, and so does -46, since sign is not
                                        ' checked.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF46Qty.Text)))) = False Then
                                            SubWriteError("QTY 46 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF46Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 47 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF47ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF47ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF47ProductCode.Text) = 0 Then
                            Else
                                ' An empty field for code 47 ends the block without a lookup.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF47ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF47ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 47 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF47ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF47ProductCode.Text)))
                                        ' Lookup for code 47 in the shared record.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 47 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF47ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 47 block.
                    If IsDBNull(frmBOMStructure.TXTBF47Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF47Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF47Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF47Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF47Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 47 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF47Qty.Text)
                                    Else
                                        ' Example: 47 passes, while 47kg fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF47Qty.Text)))) = False Then
                                            SubWriteError("QTY 47 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF47Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Stock code 48 block.
                    If IsDBNull(frmBOMStructure.TXTBF48ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF48ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF48ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF48ProductCode at 96 on a 95-field line,
                                ' element 96 is Nothing and code 48 is skipped.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF48ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF48ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 48 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF48ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF48ProductCode.Text)))
                                        ' A not-found code 48 is logged; checking continues with
                                        ' quantity 48.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 48 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF48ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 48 block.
                    If IsDBNull(frmBOMStructure.TXTBF48Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF48Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF48Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF48Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF48Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 48 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF48Qty.Text)
                                    Else
                                        ' Example: 48 passes, and so does 4.8.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF48Qty.Text)))) = False Then
                                            SubWriteError("QTY 48 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF48Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 49 block, optional.
                    If IsDBNull(frmBOMStructure.TXTBF49ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF49ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF49ProductCode.Text) = 0 Then
                            Else
                                ' An empty field for code 49 is skipped silently.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF49ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF49ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 49 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF49ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF49ProductCode.Text)))
                                        ' Lookup for code 49.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 49 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF49ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 49 block.
                    If IsDBNull(frmBOMStructure.TXTBF49Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF49Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF49Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF49Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF49Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 49 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF49Qty.Text)
                                    Else
                                        ' Example: 49 passes, while 49? fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF49Qty.Text)))) = False Then
                                            SubWriteError("QTY 49 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF49Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Stock code 50 block, the last code checked on each line.
                    If IsDBNull(frmBOMStructure.TXTBF50ProductCode.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF50ProductCode.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF50ProductCode.Text) = 0 Then
                            Else
                                ' Example: with TXTBF50ProductCode at 100 on a line of 100 fields,
                                ' field 100 is read; beyond 400 the index would throw.
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF50ProductCode.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF50ProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock CODE 50 cannot be larger than 30 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF50ProductCode.Text)
                                    Else
                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strDataArray(CInt(frmBOMStructure.TXTBF50ProductCode.Text)))
                                        ' Lookup for code 50, the last to use the shared stock
                                        ' record on this line.
                                        If oStockRecord.Find(False) Then
                                            ' do nothing
                                        Else
                                            SubWriteError("Stock CODE 50 does not exist in Sage 50   ", lngImportLineNumber, frmBOMStructure.TXTBF50ProductCode.Text)
                                            blnBOMErrors = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Quantity 50 block, the last check on each line.
                    If IsDBNull(frmBOMStructure.TXTBF50Qty.Text) = True Then
                        ' do nothing
                    Else
                        If frmBOMStructure.TXTBF50Qty.Text = Nothing Then
                        Else
                            If Len(frmBOMStructure.TXTBF50Qty.Text) = 0 Then
                            Else
                                If Len(strDataArray(CInt(frmBOMStructure.TXTBF50Qty.Text))) = 0 Then
                                Else
                                    If Len(Trim(strDataArray(CInt(frmBOMStructure.TXTBF50Qty.Text)))) > 12 Then
                                        SubWriteError("QTY 50 cannot be larger than 12 characters   ", lngImportLineNumber, frmBOMStructure.TXTBF50Qty.Text)
                                    Else
                                        ' Example: 50 passes, while L50 fails as not numeric.
                                        If IsNumeric(Trim(strDataArray(CInt(frmBOMStructure.TXTBF50Qty.Text)))) = False Then
                                            SubWriteError("QTY 50 must be numeric   ", lngImportLineNumber, frmBOMStructure.TXTBF50Qty.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Gives the form another chance to repaint after up to 101 field checks on a
                    ' long line.
                    Application.DoEvents()


                End If


                ' Also runs for blank lines, so the bar moves on every line read.
                PrgBar.Refresh()
                Application.DoEvents()
                ' Value is set both before and after the checks, with the same number both times
                ' for a given line.
                PrgBar.Value = lngImportLineNumber
            Loop
            Try
                ' Normal close at the end of the second pass; any error on close is ignored.
                stReadCSVFile.Close()

            Catch excep As Exception

            End Try
        Catch excep As Exception
            ' Any exception in the second pass ends up here: a bad column setting, more than 400
            ' fields on a line, or a read error. Its message is logged with no line number, and
            ' the remaining lines are not checked.
            SubWriteError(excep.Message, "", "")
        End Try

        Try
            ' This second close covers the exception path, which skips the close inside the Try.
            ' On the normal path the reader is already closed, and any error is ignored.
            stReadCSVFile.Close()

        Catch excep As Exception

        End Try
        ' Reached on the normal path and the exception path, but not by the jump after a failed
        ' first open, which never showed the bar.
        PrgBar.Visible = False


EndOfFile:
        ' Cleanup shared by every path except the batch-mode Exit Sub near the top; it closes the
        ' frmBOMStructure instance created at the start.
        frmBOMStructure.Close()

        ' The record objects live outside this method. After this, any later code in the class
        ' must create them again before using them.
        oStockRecord = Nothing
        oSalesRecord = Nothing
        ' Only the reference is cleared here. The reader itself was closed above or, after a
        ' failed first open, was never created.
        stReadCSVFile = Nothing


    End Sub

End Class
