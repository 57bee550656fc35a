' Imports or updates supplier records from a comma-separated file, using column positions typed
' into a new frmSupplierStructure instance. fImportSupplierFile first prepares the results grid
' and creates the form-level record objects through oWS. It then reads the file once only to count
' lines for the progress bar, reopens it, skips the configured heading lines and splits each
' non-blank line into the 1-based array LineFromFile. For each row, find on the trimmed account
' reference decides between AddNew and edit. Every mapped, non-empty and valid cell is then
' written to its field, and update commits the record. Results go through SubWriteImport,
' SubWriteImportError and SubWriteError, and at the end the form-level record objects are set to
' Nothing, so later code must create them again.
Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole import on the UI thread in one call and returns nothing. The outcome is
    ''' visible only through the logging subs and the two totals written after the last row. The
    ''' file path comes from TxtFileToImport and the batch failure folder from TxtBoxFailedPath.
    ''' </summary>
    Sub fImportSupplierFile()

        ' LineCount is the 1-based physical line number in the file, heading and blank lines
        ' included. It is both the line number passed to the logs and the progress bar value.
        Dim LineCount As Integer
        Dim LineArrayIndex As Integer
        ' Cells are stored from index 1 upward, so slot 0 is never filled and a row can hold at
        ' most 400 cells. A 401st cell raises an index error, which the outer Catch logs before
        ' ending the import.
        Dim LineFromFile(400) As String
        ' dtImport must already have at least three columns. They are renamed for the results
        ' view, and the grid shows dtImport's rows through its DefaultView.
        dtImport.Columns(0).ColumnName = "Added Or Updated"
        dtImport.Columns(1).ColumnName = "Account Ref"
        dtImport.Columns(2).ColumnName = "Supplier Name"
        Me.DataGridImport.DataSource = dtImport.DefaultView

        Try

            ' Column sizing sits in a Try with an empty Catch so that a grid with fewer than four
            ' columns does not stop the import. The fourth column, index 3, is hidden.
            DataGridImport.Columns(0).Width = 200
            DataGridImport.Columns(1).Width = 200
            DataGridImport.Columns(2).Width = 450
            DataGridImport.Columns(3).Visible = False

        Catch ex As Exception

        End Try

        ' A fresh mapping form instance supplies every column position used below and is closed
        ' near the end of the sub. Each mapping box holds a 1-based column number as text, which
        ' is converted implicitly to an array index inside LineFromFile(...).
        Dim frmSupplierStructure As New frmSupplierStructure
        Dim RawFileLine As String
        Dim ImportFile As StreamReader
        Dim SupplierAdded, SupplierUpdated, RecordCount As Integer
        Dim x As Integer
        Dim Found As Boolean
        ' AddingRecords holds the find outcome for the current row, so that after update the right
        ' message and counter, added or updated, are chosen.
        Dim AddingRecords As Boolean = True

        RecordCount = 0
        SupplierAdded = 0
        SupplierUpdated = 0

        ' Both flags are reset to False immediately before each lookup, so no result carries over
        ' from one row to the next.
        Dim FoundCurrency As Boolean = False
        Dim FoundCountry As Boolean = False
        Try
            ' These form-level record objects are created fresh through oWS.CreateObject on every
            ' call and are set to Nothing at the end of the sub.
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oNominalRecord = oWS.CreateObject("NominalRecord")

        Catch expercentage As Exception
            ' In a batch run the failure goes to the import error log and to a timestamped CSV,
            ' and the sub exits before the file is touched. In an interactive run the error is
            ' logged and execution carries on to open the file.
            If bBatchInProgress = True Then

                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")

                Dim logfailWriter As StreamWriter
                Dim logfailFile As String = ""
                Dim logfailstring As String = ""

                ' The name joins year, month, day, hour, minute and second with no separators or
                ' zero padding. The Logon Failures subfolder under TxtBoxFailedPath must already
                ' exist; otherwise the StreamWriter constructor throws, and since this is inside a
                ' Catch block the exception leaves the sub.
                logfailFile = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                logfailWriter = New StreamWriter(logfailFile)
                logfailstring = "Unable to connect to Sage 50"
                logfailWriter.WriteLine(logfailstring)
                ' The second line of the failure file carries the text of oSDO.LastError, below
                ' the fixed message.
                logfailWriter.WriteLine(oSDO.LastError.text)
                logfailWriter.Close()
                logfailWriter.Dispose()
                logfailWriter = Nothing
                Exit Sub
            Else
                ' LineCount has not been set yet, so the line number logged here is always 0.
                SubWriteError("Cannot set data objects - connection to Sage failed", LineCount, "")
            End If
        End Try

        ' Opened outside any Try, so a missing or locked file raises its exception out of this sub
        ' before any row is read. Encoding.Default is used for both passes, so the counted lines
        ' match the lines read later.
        ImportFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

        'Validity Check Import File

        Try

            ' This first pass only counts lines, blank lines and headings included, to size the
            ' progress bar. The reader is then closed and a new one is opened for the import pass.
            ' If reading fails partway, the reader is closed and the partial count is kept.
            Do While ImportFile.EndOfStream = False
                RawFileLine = ImportFile.ReadLine
                RecordCount = RecordCount + 1
            Loop
            ImportFile.Close()

        Catch exCount As Exception
            Try
                ImportFile.Close()
            Catch exClose As Exception

            End Try
        End Try

        'Check that we have at least one line in the import file

        If RecordCount = 0 Then
            ' An empty file is reported through both logging subs, but the sub continues. The
            ' second reader is at end of stream at once, so no row is processed and the summary
            ' lines report zero added and zero updated.
            SubWriteImportError("File is empty ", "", "")
            SubWriteError("File is empty ", "", "")
        End If

        ' Maximum is the total line count, and the bar's value is later set to LineCount, which
        ' counts the same lines. The bar therefore reaches its end on the last line.
        PrgBar.Maximum = RecordCount
        PrgBar.Visible = True

        ' Everything from reopening the file to the summary lines sits in one Try. An unexpected
        ' error on any row ends the whole import rather than just that row; only update failures
        ' are caught per row.
        Try

            'Open Import File

            ImportFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

            ' LokTest collects the characters of the cell currently being read until a comma
            ' closes it.
            Dim LokTest As String
            LineCount = 0

            Dim line_number As Integer = 0
            'Skip ahead to start of data
            If IsNumeric(frmSupplierStructure.TxtNoOfHeadingLines.Text) Then
                If frmSupplierStructure.TxtNoOfHeadingLines.Text = "0" Then
                Else
                    Dim lineOffset As Integer = frmSupplierStructure.TxtNoOfHeadingLines.Text
                    line_number = 1
                    While line_number <= lineOffset
                        RawFileLine = ImportFile.ReadLine
                        LineCount = LineCount + 1

                        line_number += 1
                    End While
                End If
            End If
            'Manage Import File
            Do While ImportFile.EndOfStream = False

                ' LineCount is advanced before the read, so it already equals the 1-based line
                ' number of the row about to be read.
                LineCount = LineCount + 1
                RawFileLine = ""
                LokTest = ""
                LineArrayIndex = 0
                ' Clearing every slot to Nothing stops a short row from inheriting cells left by a
                ' longer previous row. Len, Trim and IsNumeric treat a Nothing string as empty or
                ' non-numeric, so a missing cell is skipped exactly like a blank one.
                Array.Clear(LineFromFile, 0, LineFromFile.Length)

                'move through the raw file line 
                'while filling the line array with raw file line
                'each time a comma is encountered.

                PrgBar.Value = LineCount
                PrgBar.Refresh()
                ' DoEvents lets the window repaint and handle input between rows, so other UI
                ' events can run while the import is in progress.
                Application.DoEvents()
                RawFileLine = ImportFile.ReadLine


                ' Blank lines are skipped but still counted in LineCount and on the progress bar.
                If Len(RawFileLine) > 0 Then

                    ' ParseCommasInQuotes runs before splitting, and every comma left in its
                    ' result is treated as a cell separator.
                    If Len(RawFileLine) > 0 Then RawFileLine = ParseCommasInQuotes(RawFileLine)

                    ' Walks the line one character at a time: each comma moves the collected text
                    ' into the next slot, and any other character is appended to LokTest. Example:
                    ' "A100,Acme Ltd,,30" puts "A100" in slot 1, "Acme Ltd" in slot 2 and "" in
                    ' slot 3; "30" goes into slot 4 after the loop.
                    For x = 1 To Len(RawFileLine)

                        If Mid(RawFileLine, x, 1) = "," Then
                            LineArrayIndex = LineArrayIndex + 1
                            LineFromFile(LineArrayIndex) = LokTest
                            LokTest = ""
                        Else
                            LokTest = LokTest & Mid(RawFileLine, x, 1)

                        End If
                    Next x

                    'The above strips out commas except for the last cell in the row

                    LineArrayIndex = LineArrayIndex + 1
                    ' The text after the last comma is stored here. A line ending in a comma
                    ' therefore gets an empty final cell, and a line with no commas becomes a
                    ' single cell in slot 1.
                    LineFromFile(LineArrayIndex) = LokTest

                    'Find Purchase Account
                    oPurchaseRecord.fields.item("account_ref").value = Trim(LineFromFile(frmSupplierStructure.TxtSFSageAccountREf.Text))
                    Found = oPurchaseRecord.find(False)

                    If Found = False Then
                        AddingRecords = True

                        ' After AddNew the reference is written again, so the record being added
                        ' carries the same key that was searched for.
                        oPurchaseRecord.AddNew()
                        oPurchaseRecord.fields.item("account_ref").value = Trim(LineFromFile(frmSupplierStructure.TxtSFSageAccountREf.Text))
                    Else
                        AddingRecords = False
                        oPurchaseRecord.edit()
                    End If

                    ' The name is written on every row, with no length check or trimming, even
                    ' when its cell is empty or missing.
                    oPurchaseRecord.Fields.Item("NAME").Value = LineFromFile(frmSupplierStructure.TxtSFAccountName.Text)

                    ' Every optional field follows the same chain. The first three tests all mean
                    ' no column is mapped, since comparing a String with Nothing is also true for
                    ' an empty string. The next test skips an empty or missing cell, and length or
                    ' format tests skip bad values without logging. Only the final Else writes, so
                    ' a skipped field is left untouched. Flag fields like this one accept exactly
                    ' "0" or "1", stored as the integer 0 or 1.
                    If IsDBNull(frmSupplierStructure.TxtSFTermsAgreed.Text) Then
                    ElseIf frmSupplierStructure.TxtSFTermsAgreed.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFTermsAgreed.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFTermsAgreed.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFTermsAgreed.Text)) > 1 Then

                    ElseIf LineFromFile(frmSupplierStructure.TxtSFTermsAgreed.Text) <> "0" And LineFromFile(frmSupplierStructure.TxtSFTermsAgreed.Text) <> "1" Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("TERMS_AGREED_FLAG").VALUE = CInt(LineFromFile(frmSupplierStructure.TxtSFTermsAgreed.Text))

                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFSendRemittances.Text) Then
                    ElseIf frmSupplierStructure.TxtSFSendRemittances.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFSendRemittances.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFSendRemittances.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFSendRemittances.Text)) > 1 Then

                    ElseIf LineFromFile(frmSupplierStructure.TxtSFSendRemittances.Text) <> "0" And LineFromFile(frmSupplierStructure.TxtSFSendRemittances.Text) <> "1" Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("SEND_LETTERS_ELECTRONICALLY").VALUE = CInt(LineFromFile(frmSupplierStructure.TxtSFSendRemittances.Text))

                    End If

                    ' Flag cells such as "yes" or "1 " fail the length or 0/1 test and are skipped
                    ' without any log entry.
                    If IsDBNull(frmSupplierStructure.TxtSFUseDefaultNominalCode.Text) Then
                    ElseIf frmSupplierStructure.TxtSFUseDefaultNominalCode.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFUseDefaultNominalCode.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFUseDefaultNominalCode.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFUseDefaultNominalCode.Text)) > 1 Then

                    ElseIf LineFromFile(frmSupplierStructure.TxtSFUseDefaultNominalCode.Text) <> "0" And LineFromFile(frmSupplierStructure.TxtSFUseDefaultNominalCode.Text) <> "1" Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("OVERRIDE_PRODUCT_NOMINAL").VALUE = CInt(LineFromFile(frmSupplierStructure.TxtSFUseDefaultNominalCode.Text))
                    End If


                    ' Payment days accept up to three numeric characters. For example, "30" sets
                    ' PAYMENT_DUE_DAYS to 30 and TERMS to "30 Days Strictly Net".
                    If IsDBNull(frmSupplierStructure.TxtSFPaymentDue.Text) Then
                    ElseIf frmSupplierStructure.TxtSFPaymentDue.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFPaymentDue.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFPaymentDue.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFPaymentDue.Text)) > 3 Then

                    ElseIf IsNumeric(LineFromFile(frmSupplierStructure.TxtSFPaymentDue.Text)) = False Then
                    Else
                        If LineFromFile(frmSupplierStructure.TxtSFPaymentDue.Text) = "0" Then
                            oPurchaseRecord.FIELDS.item("PAYMENT_DUE_DAYS").value = 0
                        Else
                            oPurchaseRecord.FIELDS.item("PAYMENT_DUE_DAYS").value = CInt(LineFromFile(frmSupplierStructure.TxtSFPaymentDue.Text))
                        End If
                        ' Only the TERMS text is trimmed, and the length test above counts spaces.
                        ' So " 30" (three characters) passes, stores 30 and still gives "30 Days
                        ' Strictly Net".
                        oPurchaseRecord.fields.item("TERMS").value = Trim(LineFromFile(frmSupplierStructure.TxtSFPaymentDue.Text)) & " Days Strictly Net"
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text) Then
                    ElseIf frmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text)) > 1 Then

                    ElseIf LineFromFile(frmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text) <> "0" And LineFromFile(frmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text) <> "1" Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("OVERRIDE_PRODUCT_TAX").VALUE = CInt(LineFromFile(frmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text))
                    End If


                    ' The default tax code accepts at most three characters, in two forms. Without
                    ' a leading T or t, the whole cell must be a number from 0 to 99, so "20"
                    ' stores 20. With the prefix, the characters after it must be numeric, so "T1"
                    ' stores 1 and "t20" stores 20; a bare "T" leaves an empty remainder, fails
                    ' IsNumeric and is logged.
                    If IsDBNull(frmSupplierStructure.TxtSFDefaultTaxCode.Text) Then
                    ElseIf frmSupplierStructure.TxtSFDefaultTaxCode.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFDefaultTaxCode.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text)) > 3 Then

                    ElseIf Mid(LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text), 1, 1).ToUpper <> "T" Then

                        If IsNumeric(LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text)) Then
                            ' The cell string is compared with 0 and 99 through implicit numeric
                            ' conversion, so "-1" passes the length test but is logged. Errors in
                            ' this unprefixed form go only through SubWriteError.
                            If LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text) < 0 Or LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text) > 99 Then
                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", LineCount, frmSupplierStructure.TxtSFDefaultTaxCode.Text)
                            Else
                                oPurchaseRecord.FIELDS.item("DEF_TAX_CODE").value = CInt(LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text))
                            End If
                        Else
                            SubWriteError("Tax code must be valid Sage tax code T0-T99   ", LineCount, frmSupplierStructure.TxtSFDefaultTaxCode.Text)
                        End If
                    Else
                        If IsNumeric(Mid(LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text), 2, 3)) = True Then
                            oPurchaseRecord.FIELDS.item("DEF_TAX_CODE").value = CInt(Mid(LineFromFile(frmSupplierStructure.TxtSFDefaultTaxCode.Text), 2, 3))
                        Else
                            ' Errors in the prefixed form go to both SubWriteError and
                            ' SubWriteImportError. In every tax-code error case DEF_TAX_CODE is
                            ' left untouched and the row is still saved.
                            SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", LineCount, frmSupplierStructure.TxtSFDefaultTaxCode.Text)

                            SubWriteImportError("Tax Code must be a valid Sage tax code T0-T99   ", LineCount, frmSupplierStructure.TxtSFDefaultTaxCode.Text)

                        End If
                    End If

                    ' The department emptiness test trims first, so a cell of spaces is skipped. A
                    ' value of up to three numeric characters is stored as an integer.
                    If IsDBNull(frmSupplierStructure.TxtSFDepartment.Text) Then
                    ElseIf frmSupplierStructure.TxtSFDepartment.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFDepartment.Text) = 0 Then
                    ElseIf Len(Trim(LineFromFile(frmSupplierStructure.TxtSFDepartment.Text))) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFDepartment.Text)) > 3 Then

                    ElseIf IsNumeric(LineFromFile(frmSupplierStructure.TxtSFDepartment.Text)) = False Then
                    Else
                        oPurchaseRecord.FIELDS.ITEM("DEPT_NUMBER").VALUE = CInt(LineFromFile(frmSupplierStructure.TxtSFDepartment.Text))

                    End If


                    ' The nominal code allows up to eight characters and is trimmed before CInt.
                    ' So " 5000", which is five characters and numeric, stores 5000.
                    If IsDBNull(frmSupplierStructure.TxtSFDefaultNominal.Text) Then
                    ElseIf frmSupplierStructure.TxtSFDefaultNominal.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFDefaultNominal.Text) = 0 Then
                    ElseIf Len(Trim(LineFromFile(frmSupplierStructure.TxtSFDefaultNominal.Text))) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFDefaultNominal.Text)) > 8 Then

                    ElseIf IsNumeric(LineFromFile(frmSupplierStructure.TxtSFDefaultNominal.Text)) = False Then
                    Else
                        oPurchaseRecord.FIELDS.ITEM("DEF_NOM_CODE").VALUE = CInt(Trim(LineFromFile(frmSupplierStructure.TxtSFDefaultNominal.Text)))

                    End If

                    ' The plain text fields from here on are written unchanged, without trimming,
                    ' when the cell is non-empty and no longer than the limit in their own chain.
                    ' A longer cell is skipped with no log entry.
                    If IsDBNull(frmSupplierStructure.TxtSFContactName.Text) Then
                    ElseIf frmSupplierStructure.TxtSFContactName.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFContactName.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFContactName.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFContactName.Text)) > 30 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("CONTACT_NAME").VALUE = LineFromFile(frmSupplierStructure.TxtSFContactName.Text)
                    End If

                    ' Address lines, website and postcode share a 60-character limit.
                    If IsDBNull(frmSupplierStructure.TxtSFStreet1.Text) Then
                    ElseIf frmSupplierStructure.TxtSFStreet1.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFStreet1.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFStreet1.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFStreet1.Text)) > 60 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("ADDRESS_1").VALUE = LineFromFile(frmSupplierStructure.TxtSFStreet1.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFStreet2.Text) Then
                    ElseIf frmSupplierStructure.TxtSFStreet2.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFStreet2.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFStreet2.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFStreet2.Text)) > 60 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("ADDRESS_2").VALUE = LineFromFile(frmSupplierStructure.TxtSFStreet2.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFTown.Text) Then
                    ElseIf frmSupplierStructure.TxtSFTown.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFTown.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFTown.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFTown.Text)) > 60 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("ADDRESS_3").VALUE = LineFromFile(frmSupplierStructure.TxtSFTown.Text)
                    End If


                    If IsDBNull(frmSupplierStructure.TxtSFWebsite.Text) Then
                    ElseIf frmSupplierStructure.TxtSFWebsite.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFWebsite.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFWebsite.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFWebsite.Text)) > 60 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("WWW").VALUE = LineFromFile(frmSupplierStructure.TxtSFWebsite.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFCounty.Text) Then
                    ElseIf frmSupplierStructure.TxtSFCounty.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFCounty.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFCounty.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFCounty.Text)) > 60 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("ADDRESS_4").VALUE = LineFromFile(frmSupplierStructure.TxtSFCounty.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFPostCode.Text) Then
                    ElseIf frmSupplierStructure.TxtSFPostCode.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFPostCode.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFPostCode.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFPostCode.Text)) > 60 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("ADDRESS_5").VALUE = LineFromFile(frmSupplierStructure.TxtSFPostCode.Text)
                    End If

                    ' Email fields allow up to 255 characters.
                    If IsDBNull(frmSupplierStructure.TxtSFEmail.Text) Then
                    ElseIf frmSupplierStructure.TxtSFEmail.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFEmail.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFEmail.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFEmail.Text)) > 255 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("E_MAIL").VALUE = LineFromFile(frmSupplierStructure.TxtSFEmail.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFEmail.Text) Then
                    ElseIf frmSupplierStructure.TxtSFEmail.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFEmail.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFEmail.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFEmail.Text)) > 255 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("E_MAIL").VALUE = LineFromFile(frmSupplierStructure.TxtSFEmail.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFEmail2.Text) Then
                    ElseIf frmSupplierStructure.TxtSFEmail2.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFEmail2.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFEmail2.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFEmail2.Text)) > 255 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("E_MAIL2").VALUE = LineFromFile(frmSupplierStructure.TxtSFEmail2.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFEmail3.Text) Then
                    ElseIf frmSupplierStructure.TxtSFEmail3.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFEmail3.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFEmail3.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFEmail3.Text)) > 255 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("E_MAIL3").VALUE = LineFromFile(frmSupplierStructure.TxtSFEmail3.Text)
                    End If


                    ' Phone, fax, trade contact, VAT number and analysis fields allow up to 30
                    ' characters.
                    If IsDBNull(frmSupplierStructure.TxtSFPhone1.Text) Then
                    ElseIf frmSupplierStructure.TxtSFPhone1.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFPhone1.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFPhone1.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFPhone1.Text)) > 30 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("TELEPHONE").VALUE = LineFromFile(frmSupplierStructure.TxtSFPhone1.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFPhone2.Text) Then
                    ElseIf frmSupplierStructure.TxtSFPhone2.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFPhone2.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFPhone2.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFPhone2.Text)) > 30 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("TELEPHONE_2").VALUE = LineFromFile(frmSupplierStructure.TxtSFPhone2.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFFax.Text) Then
                    ElseIf frmSupplierStructure.TxtSFFax.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFFax.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFFax.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFFax.Text)) > 30 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("FAX").VALUE = LineFromFile(frmSupplierStructure.TxtSFFax.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFTradeContact.Text) Then
                    ElseIf frmSupplierStructure.TxtSFTradeContact.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFTradeContact.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFTradeContact.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFTradeContact.Text)) > 30 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("TRADE_CONTACT").VALUE = LineFromFile(frmSupplierStructure.TxtSFTradeContact.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFVatREgistration.Text) Then
                    ElseIf frmSupplierStructure.TxtSFVatREgistration.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFVatREgistration.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFVatREgistration.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFVatREgistration.Text)) > 30 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("VAT_REG_NUMBER").VALUE = LineFromFile(frmSupplierStructure.TxtSFVatREgistration.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFAnalysis1.Text) Then
                    ElseIf frmSupplierStructure.TxtSFAnalysis1.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFAnalysis1.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFAnalysis1.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFAnalysis1.Text)) > 30 Then


                    Else
                        oPurchaseRecord.FIELDS.ITEM("ANALYSIS_1").VALUE = LineFromFile(frmSupplierStructure.TxtSFAnalysis1.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFAnalysis2) Then
                    ElseIf frmSupplierStructure.TxtSFAnalysis2.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFAnalysis2.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFAnalysis2.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFAnalysis2.Text)) > 30 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("ANALYSIS_2").VALUE = LineFromFile(frmSupplierStructure.TxtSFAnalysis2.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFAnalysis3.Text) Then
                    ElseIf frmSupplierStructure.TxtSFAnalysis3.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFAnalysis3.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFAnalysis3.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFAnalysis3.Text)) > 30 Then

                    Else
                        oPurchaseRecord.FIELDS.ITEM("ANALYSIS_3").VALUE = LineFromFile(frmSupplierStructure.TxtSFAnalysis3.Text)
                    End If


                    ' Country codes longer than five characters are logged to both logs and not
                    ' written. Any other non-empty code must match a country record before it is
                    ' stored.
                    If IsDBNull(frmSupplierStructure.TxtSFCountryCode.Text) Then
                    ElseIf frmSupplierStructure.TxtSFCountryCode.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFCountryCode.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFCountryCode.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFCountryCode.Text)) > 5 Then
                        SubWriteImportError("Country cannot be more than 5 characters ", LineCount, frmSupplierStructure.TxtSFCountryCode.Text)
                        SubWriteError("Country cannot be more than 5 characters ", LineCount, frmSupplierStructure.TxtSFCountryCode.Text)
                    Else
                        FoundCountry = False
                        ' The scan starts at MoveFirst and compares trimmed codes on both sides,
                        ' stopping at the first match. On a match, the untrimmed cell value is
                        ' what gets written.
                        oCountryCodeRecord.MoveFirst()
                        Dim ind As Integer = oCountryCodeRecord.count

                        For cntry As Integer = 0 To ind
                            If Trim(oCountryCodeRecord.Fields.Item("COUNTRY_CODE").value) = Trim(LineFromFile(frmSupplierStructure.TxtSFCountryCode.Text)) Then
                                FoundCountry = True
                                Exit For
                            End If
                            oCountryCodeRecord.movenext()
                        Next cntry

                        ' With no match, the error is logged and COUNTRY_CODE is left untouched;
                        ' the row is still saved.
                        If FoundCountry = False Then
                            SubWriteImportError("Country not found in Sage ", LineCount, frmSupplierStructure.TxtSFCountryCode.Text)
                            SubWriteError("Country not found in Sage ", LineCount, frmSupplierStructure.TxtSFCountryCode.Text)
                        Else
                            oPurchaseRecord.fields.item("COUNTRY_CODE").value = LineFromFile(frmSupplierStructure.TxtSFCountryCode.Text)
                        End If

                    End If


                    ' Currency is skipped only when no column is mapped or the cell is empty. A
                    ' value over five characters is logged, a numeric value is treated as a
                    ' number, and anything else is treated as a currency code.
                    If String.IsNullOrEmpty(frmSupplierStructure.TxtSFCurrencyCode.Text) Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFCurrencyCode.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFCurrencyCode.Text)) > 5 Then
                        SubWriteImportError("Currency cannot be more than 5 characters ", LineCount, frmSupplierStructure.TxtSFCurrencyCode.Text)
                        SubWriteError("Currency cannot be more than 5 characters ", LineCount, frmSupplierStructure.TxtSFCurrencyCode.Text)
                    ElseIf IsNumeric(LineFromFile(frmSupplierStructure.TxtSFCurrencyCode.Text)) Then

                        ' Numeric values are shifted down by one through implicit conversion, so
                        ' "1" stores 0 and "3" stores 2, while "0" also stores 0.
                        Select Case LineFromFile(frmSupplierStructure.TxtSFCurrencyCode.Text)
                            Case Is = "0"

                                oPurchaseRecord.Fields.Item("Currency").Value = 0
                            Case Else

                                oPurchaseRecord.Fields.Item("Currency").Value = LineFromFile(frmSupplierStructure.TxtSFCurrencyCode.Text) - 1
                        End Select


                    Else

                        ' The cell is matched against the trimmed CODE field, walking from the
                        ' first currency record. The 0-based position crcy of the match becomes
                        ' CURRENCY, so a match on the third record stores 2.
                        FoundCurrency = False

                        oCurrencyCodeData.MoveFirst()
                        Dim ind As Integer = oCurrencyCodeData.count


                        For crcy As Integer = 0 To ind

                            If Trim(oCurrencyCodeData.Fields.Item("CODE").value) = Trim(LineFromFile(frmSupplierStructure.TxtSFCurrencyCode.Text)) Then
                                FoundCurrency = True
                                oPurchaseRecord.FIELDS.ITEM("CURRENCY").VALUE = crcy
                                Exit For
                            End If
                            oCurrencyCodeData.movenext()
                        Next crcy

                        ' An unknown code is logged to both logs and CURRENCY is left untouched.
                        If FoundCurrency = False Then
                            SubWriteImportError("Currency not found in Sage ", LineCount, frmSupplierStructure.TxtSFCurrencyCode.Text)
                            SubWriteError("Currency not found in Sage ", LineCount, frmSupplierStructure.TxtSFCurrencyCode.Text)

                        End If

                    End If

                    'Credit Limit

                    If IsDBNull(frmSupplierStructure.TxtSFCreditLimit.Text) Then
                    ElseIf frmSupplierStructure.TxtSFCreditLimit.Text = Nothing Then
                    ElseIf Len(Trim(frmSupplierStructure.TxtSFCreditLimit.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFCreditLimit.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFCreditLimit.Text)) > 10 Then
                        ' Credit limits over ten characters are logged to both logs, and a
                        ' non-numeric cell is skipped silently. Otherwise CDbl converts the cell
                        ' using the current culture's number format, so "1500.50" stores 1500.5
                        ' under a culture that uses a decimal point.
                        SubWriteImportError("credit limit cannot be more than 10 characters ", LineCount, frmSupplierStructure.TxtSFCreditLimit.Text)
                        SubWriteError("Credit limit cannot be more than 10 characters ", LineCount, frmSupplierStructure.TxtSFCreditLimit.Text)
                    ElseIf IsNumeric(LineFromFile(frmSupplierStructure.TxtSFCreditLimit.Text)) = False Then
                    Else
                        oPurchaseRecord.fields.item("CREDIT_LIMIT").value = CDbl(LineFromFile(frmSupplierStructure.TxtSFCreditLimit.Text))
                    End If

                    ' Bank details allow up to 60 characters, except the sort code below, which
                    ' allows 10.
                    If IsDBNull(frmSupplierStructure.TxtSFBankAccountNumber.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAccountNumber.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAccountNumber.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAccountNumber.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAccountNumber.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ACCOUNT_NUMBER").value = LineFromFile(frmSupplierStructure.TxtSFBankAccountNumber.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankSortCode.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankSortCode.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankSortCode.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankSortCode.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankSortCode.Text)) > 10 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_SORT_CODE").value = LineFromFile(frmSupplierStructure.TxtSFBankSortCode.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankName.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankName.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankName.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankName.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankName.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_NAME").value = LineFromFile(frmSupplierStructure.TxtSFBankName.Text)
                    End If


                    If IsDBNull(frmSupplierStructure.TxtSFBankAccountName.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAccountName.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAccountName.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAccountName.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAccountName.Text)) > 60 Then

                    Else
                        oPurchaseRecord("BANK_ACCOUNT_NAME").value = LineFromFile(frmSupplierStructure.TxtSFBankAccountName.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankAddress1.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAddress1.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAddress1.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress1.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress1.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ADDRESS_1").value = LineFromFile(frmSupplierStructure.TxtSFBankAddress1.Text)
                    End If
                    If IsDBNull(frmSupplierStructure.TxtSFBankAddress2.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAddress2.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAddress2.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress2.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress2.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ADDRESS_2").value = LineFromFile(frmSupplierStructure.TxtSFBankAddress2.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankAddress3.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAddress3.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAddress3.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress3.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress3.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ADDRESS_3").value = LineFromFile(frmSupplierStructure.TxtSFBankAddress3.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankAddress4.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAddress4.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAddress4.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress4.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress4.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ADDRESS_4").value = LineFromFile(frmSupplierStructure.TxtSFBankAddress4.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankAddress5.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAddress5.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAddress5.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress5.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddress5.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ADDRESS_5").value = LineFromFile(frmSupplierStructure.TxtSFBankAddress5.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankAddRef1.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAddRef1.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAddRef1.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddRef1.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddRef1.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ADDITIONAL_REF1").value = LineFromFile(frmSupplierStructure.TxtSFBankAddRef1.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankAddRef2.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankAddRef2.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankAddRef2.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddRef2.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankAddRef2.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ADDITIONAL_REF2").value = LineFromFile(frmSupplierStructure.TxtSFBankAddRef2.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.txtSFBankRef3.Text) Then
                    ElseIf frmSupplierStructure.txtSFBankRef3.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.txtSFBankRef3.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.txtSFBankRef3.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.txtSFBankRef3.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ADDITIONAL_REF3").value = LineFromFile(frmSupplierStructure.txtSFBankRef3.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankRollNumber.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankRollNumber.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankRollNumber.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankRollNumber.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankRollNumber.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_ROLL_NUMBER").value = LineFromFile(frmSupplierStructure.TxtSFBankRollNumber.Text)
                    End If


                    If IsDBNull(frmSupplierStructure.TxtSFIBAN.Text) Then
                    ElseIf frmSupplierStructure.TxtSFIBAN.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFIBAN.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFIBAN.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFIBAN.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_IBAN").value = LineFromFile(frmSupplierStructure.TxtSFIBAN.Text)
                    End If

                    If IsDBNull(frmSupplierStructure.TxtSFBankBicSwift.Text) Then
                    ElseIf frmSupplierStructure.TxtSFBankBicSwift.Text = Nothing Then
                    ElseIf Len(frmSupplierStructure.TxtSFBankBicSwift.Text) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankBicSwift.Text)) = 0 Then
                    ElseIf Len(LineFromFile(frmSupplierStructure.TxtSFBankBicSwift.Text)) > 60 Then

                    Else
                        oPurchaseRecord.fields.item("BANK_BICSWIFT").value = LineFromFile(frmSupplierStructure.TxtSFBankBicSwift.Text)
                    End If

                    ' update commits the added or edited record. Only a successful update is
                    ' reported and counted, as added or updated according to AddingRecords.
                    Try

                        oPurchaseRecord.update()

                        If AddingRecords = True Then
                            ' The reported reference is the raw cell, not the trimmed key that was
                            ' passed to find.
                            SubWriteImport("Supplier Added", LineFromFile(frmSupplierStructure.TxtSFSageAccountREf.Text), LineFromFile(frmSupplierStructure.TxtSFAccountName.Text))
                            SupplierAdded = SupplierAdded + 1
                        Else
                            SubWriteImport("Supplier Updated", LineFromFile(frmSupplierStructure.TxtSFSageAccountREf.Text), LineFromFile(frmSupplierStructure.TxtSFAccountName.Text))
                            SupplierUpdated = SupplierUpdated + 1
                        End If

                        AddingRecords = True
                    Catch x4 As Exception
                        ' A failed update is logged to both logs with the exception message and
                        ' the line number, and Str puts a leading space before a positive number.
                        ' The loop then moves on to the next line.
                        SubWriteImportError("Update Failed " + x4.Message, Str(LineCount), "")
                        SubWriteError("Update Failed " + x4.Message, Str(LineCount), "")
                        AddingRecords = False
                    End Try

                End If

                ' The bar is refreshed again after the row so that its position is painted before
                ' the next read.
                PrgBar.Refresh()
                Application.DoEvents()
                PrgBar.Value = LineCount
            Loop

            ' These totals count only rows whose update succeeded. Headings, blank lines and
            ' failed rows appear in neither total.
            SubWriteImport("Suppliers Added  " + CStr(SupplierAdded), "", "")
            SubWriteImport("Suppliers Updated   " + CStr(SupplierUpdated), "", "")
            Try
                ImportFile.Close()
            Catch ex As Exception

            End Try

        Catch expercentage As Exception
            ' An error not handled inside the row loop ends the import here, after being logged to
            ' both logs. Examples are a non-numeric mapping box used as an index or a line with
            ' more than 400 cells. Rows already committed by update are not undone, and the
            ' summary lines are not written.
            SubWriteImportError(expercentage.Message, "", "")
            SubWriteError(expercentage.Message, "", "")
            ImportFile.Close()
        End Try

        ' The mapping form instance is closed on both the normal path and the error path.
        frmSupplierStructure.Close()
        PrgBar.Visible = False

        ' Closing and disposing a StreamReader that is already closed does not throw, and the
        ' empty Catch keeps this cleanup from raising in any case.
        Try
            ImportFile.Close()
            ImportFile.Dispose()
        Catch ex As Exception

        End Try

        ImportFile = Nothing

        ' The form-level record objects are released here, including oHeaderData and oSplitData,
        ' which this sub does not create. Any code that uses them afterwards must create them
        ' again first.
        oCountryCodeRecord = Nothing
        oCurrencyCodeData = Nothing
        oPurchaseRecord = Nothing
        oNominalRecord = Nothing
        oHeaderData = Nothing
        oSplitData = Nothing

        ImportFile = Nothing

    End Sub

End Class
