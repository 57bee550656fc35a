' Imports a comma-separated stock file into Sage 50 stock records through data objects created
' from the workspace oWS. The file is read twice: first only to count lines for the progress bar,
' then again with heading lines skipped, each line split on commas into strFields. Column numbers
' for each Sage field come from the text boxes of a frmStockStructure instance made for the run.
' Each supplied value is checked before it is written to the shared oStockRecord. A field that
' fails is reported and left unset, yet the record is still updated, then logged as added, with an
' optional opening stock posting, or as amended.
Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one whole import of the file named in TxtFileToImport. It takes no arguments and
    ''' returns nothing; every outcome is reported through SubWriteError, SubWriteImport and, in
    ''' batch mode, a file in the failed folder. It works on form-level state: oWS, oSDO, dtImport,
    ''' PrgBar, LblSummary and the record object fields. The method ends by clearing some of those
    ''' references at the close label, unless the setup read fails in batch mode, in which case it
    ''' exits early.
    ''' </summary>
    Sub fimportStockFile()

        ' Physical line number in the file, heading lines included, so error entries and the
        ' progress bar use the file's own numbering. It is also passed to SubWriteError when the
        ' setup read fails, before any line is read, and at that point it is still 0.
        Dim lngLineNo As Integer = 0
        Dim blnFileImport As Boolean
        Dim sngCheckvalue As Decimal = 0
        Dim intFieldCounter As Integer
        ' Holds the fields of the current line at indexes 1 upward; the split never fills index 0.
        ' The upper bound of 400 gives 401 slots, so a line can carry at most 400 fields. A line
        ' with more would index past the end and raise an exception, which only the outer Catch
        ' handles, ending the import. Column numbers typed into frmStockStructure are used
        ' directly as indexes into this array.
        Dim strFields(400) As String
        Dim strNextLine As String
        Dim sr As StreamReader
        Dim blnLineImported As Boolean
        Dim strField As String
        Dim blnOpened As Boolean
        Dim strValue As String = ""
        Dim blnpostingerror As Boolean = False
        Dim blnFirstAcc As Boolean = False
        Dim lngHoldPayMeth As Integer = 0
        Dim lnglasttextline As Integer = 0
        Dim intBaseCurrency As Integer = 0
        Dim blnFound As Boolean
        ' A fresh instance of the structure form is created for each run, and every column
        ' position below is read from its text boxes as they stand after construction. No copy of
        ' the positions is kept, so each check reads the text box again. The form is closed at the
        ' close label.
        Dim frmStockStructure As New frmStockStructure
        Dim blnRecordExists As Boolean = False
        Dim blnCode As Boolean = False
        Dim blnThousandSep As Boolean = False
        Dim blnDateMask As Boolean = False
        Dim lngRecordCount As Long = 0
        Dim strCurrentFile As String = ""
        Dim strStockCode As String = ""
        Dim sngOpeningStock As Decimal = 0
        Dim sngOpeningQty As Decimal = 0
        Dim BlnUpdated As Boolean = False
        Dim blnExcelImport As Boolean = False
        ' These form-level totals are zeroed at the start of every run; nothing else in this
        ' method reads or changes them.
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
        Dim strBaseCurrency As String = ""
        Dim strstockCategory As String = ""
        Dim strStockDepartment As String = ""
        Dim strStockNominal As String = ""
        Dim strStockPurchaseNominal As String = ""
        Dim strStockTaxcode As String = ""
        Dim dblstockQtyDP As Double = 0
        Dim dblStockUnitDp As Double = 0

        ' Scratch Double shared by every decimal-places check below. Each check resets it to 0 and
        ' leaves in it the fraction remaining after scaling, and that fraction decides whether the
        ' value has too many decimals.
        Dim sprice As Double

        blnFileImport = False
        ' blnRecordExists is set to False once here, not for each line. Inside the loop it changes
        ' only when a line's stock code passes its checks. It decides whether the line is logged
        ' as Added, with a possible opening stock posting, or as Amended.
        blnRecordExists = False

        ' Renames the first three columns of the form-level dtImport table, so the table must
        ' already have at least three columns when this runs. The loop below does not add rows to
        ' it.
        dtImport.Columns(0).ColumnName = "Updated"
        dtImport.Columns(1).ColumnName = "Stock Code"
        dtImport.Columns(2).ColumnName = "."

        ' The Sage objects are created and the company defaults read once, before any file work.
        ' The record objects are form-level fields, so every line of the file reuses the same
        ' instances for its lookups.
        Try
            ' PurchaseRecord backs the supplier check, NominalRecord both nominal checks,
            ' StockCategory the category name lookup and CountryCodeRecord the country scan.
            ' StockRecord receives every field of each line.
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oStockCategory = oWS.CreateObject("StockCategory")
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")

            oSetupData = oWS.CreateObject("SetupData")
            ' Setup data is opened and its first record read. The stock defaults are then copied
            ' into locals, so the rest of the method never touches SetupData again.
            oSetupData.open(0)

            oSetupData.Read(1)
            intBaseCurrency = oSetupData("BASE_CURRENCY").value
            strstockCategory = oSetupData("STOCK_CATEGORY").value
            strStockDepartment = oSetupData("STOCK_DEPARTMENT").value
            strStockNominal = oSetupData("STOCK_NOMINAL").value
            strStockPurchaseNominal = oSetupData("STOCK_PURCHASE_NOMINAL").value
            strStockTaxcode = oSetupData("STOCK_TAXCODE").value
            ' The decimal-place counts arrive as numbers and are kept as Double. Of the two,
            ' dblStockUnitDp is the one fed into the 10 ^ n scaling used by every decimal-places
            ' check further down.
            dblstockQtyDP = oSetupData("STOCK_QTYDP").value
            dblStockUnitDp = oSetupData("STOCK_UNITDP").value

            ' Because SetupData is closed and released straight after reading, later changes to
            ' the defaults are not seen during this run.
            oSetupData.close()
            oSetupData = Nothing
        Catch e As Exception
            ' In batch mode the failure is logged and also written as a small CSV under the Logon
            ' Failures folder of the failed-files path, and the method exits at once without
            ' reading the file. Outside batch mode only SubWriteError is called, and execution
            ' carries on to opening the file.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                'output the file to the logon failure folder
                Dim f As StreamWriter
                Dim strOutput As String = ""
                Dim strRecord As String = ""
                ' The name ends with year, month, day, hour, minute and second run together
                ' without padding, so one-digit parts give names of varying length. The Logon
                ' Failures folder must already exist, because StreamWriter does not create
                ' folders. An exception raised here is not caught inside this method.
                strOutput = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & System.DateTime.Now.Day & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & ".CSV"
                f = New StreamWriter(strOutput)
                strRecord = "Unable to connect to Sage 50"
                f.WriteLine(strRecord)
                ' The second line is the text of oSDO.LastError, written under the fixed first
                ' line.
                f.WriteLine(oSDO.LastError.text)
                f.Close()
                f.Dispose()
                f = Nothing
                Exit Sub
            Else
                SubWriteError("Cannot set data objects - connection to Sage failed", lngLineNo, "")
            End If

        End Try

        Try
            ' The file is decoded with Encoding.Default, the platform's default encoding. The
            ' second pass below opens it the same way, so both passes see the same lines.
            sr = New StreamReader((TxtFileToImport.Text), System.Text.Encoding.Default)
        Catch ex As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            ' On failure control jumps straight to the close label, skipping the count, the loop
            ' and the step that hides the progress bar. The bar has not yet been shown at this
            ' point.
            GoTo close
        End Try

        Try
            ' This first pass only counts lines so the progress bar has a maximum; the text is
            ' thrown away. An exception while reading is swallowed, leaving the count at whatever
            ' had been reached.
            While sr.EndOfStream = False
                lngRecordCount = lngRecordCount + 1
                strNextLine = sr.ReadLine()
            End While
            sr.Close()
        Catch ex As Exception
        End Try

        ' An empty file is reported, but the method carries on. The second pass finds EndOfStream
        ' at once, so no record is touched, and the bar's maximum is 0.
        If lngRecordCount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If

        ' The maximum is the total line count, heading lines included, which matches lngLineNo
        ' because it counts them too. For a file with one heading line and three data lines the
        ' count is 4, and the last data line sets Value to 4.
        PrgBar.Maximum = lngRecordCount
        PrgBar.Visible = True


        ' Everything from here to the end of the loop sits inside one Try. An exception that no
        ' inner handler catches ends the import for all remaining lines and is reported once, with
        ' its message only.
        Try

            'reset the file pointer
            sr = New StreamReader((TxtFileToImport.Text), System.Text.Encoding.Default)
            'Throw away any control lines as defined by control line input box

            lngLineNo = 0
            intFieldCounter = 0

            ' Heading lines are skipped only when the box holds a number and its text is not
            ' exactly 0. Each skipped line still advances lngLineNo, so later line numbers match
            ' the file. intFieldCounter serves as the loop counter here; it is reset for each data
            ' line below.
            If IsNumeric(frmStockStructure.TxtNoOfHeadingLines.Text) Then
                If frmStockStructure.TxtNoOfHeadingLines.Text <> "0" Then
                    ' CInt converts the box text, rounding any fraction to a whole count. ReadLine
                    ' past the end returns Nothing without an exception, so a count larger than
                    ' the file simply leaves the main loop with nothing to read.
                    For intFieldCounter = 1 To CInt(frmStockStructure.TxtNoOfHeadingLines.Text)
                        strNextLine = sr.ReadLine()
                        lngLineNo = lngLineNo + 1
                    Next
                End If
            End If

            ' Each pass of this loop handles one physical line: split it, validate it field by
            ' field into oStockRecord, update the record, then log the result.
            While Not sr.EndOfStream
                lngLineNo = lngLineNo + 1
                strNextLine = ""
                strField = ""
                intFieldCounter = 0
                ' Clearing the array is needed because otherwise a short line would keep fields
                ' from a longer previous line at the indexes it does not reach. After clearing,
                ' missing fields read as Nothing, which Len and Trim treat as empty.
                Array.Clear(strFields, 0, strFields.Length)
                ' Str puts a leading space before a positive number, so the label shows two spaces
                ' before the line number. DoEvents lets the window repaint and handle input while
                ' this long loop runs.
                LblSummary.Text = "Summary : " & "Validating Record " & Str(lngLineNo)
                Application.DoEvents()
                PrgBar.Value = lngLineNo
                PrgBar.Refresh()
                Application.DoEvents()
                strNextLine = sr.ReadLine()
                ' A blank line is not split, so every field stays empty. It still runs through all
                ' the checks and record steps below.
                If Len(strNextLine) > 0 Then
                    If Len(strNextLine) > 0 Then
                        ' ParseCommasInQuotes runs before the split. The split itself treats every
                        ' comma left in the line as a separator and does no quote handling of its
                        ' own.
                        strNextLine = ParseCommasInQuotes(strNextLine)
                    End If
                    Dim idx As Integer
                    ' The line is split character by character on commas. Each comma stores the
                    ' text gathered so far into the next slot, starting at 1. For example,
                    ' AB1,Widget,,4000 gives 1 = AB1, 2 = Widget, 3 = empty, 4 = 4000 and
                    ' intFieldCounter = 4. Spaces are kept, which is why later uses trim the
                    ' value.
                    For idx = 1 To Len(strNextLine)
                        If Mid(strNextLine, idx, 1) = Chr(44) Then
                            intFieldCounter = intFieldCounter + 1
                            strFields(intFieldCounter) = strField
                            strField = ""

                        Else
                            strField = strField & Mid(strNextLine, idx, 1)
                        End If
                    Next
                    ' The last field has no trailing comma, so it is stored after the loop. A line
                    ' ending in a comma therefore gets one extra empty field.
                    intFieldCounter = intFieldCounter + 1
                    strFields(intFieldCounter) = strField
                    sngCheckvalue = 0
                    blnLineImported = True

                End If


                ' The stock code is mandatory. A missing column position, a blank field, or a
                ' value over 30 characters after trimming is reported. Only a code that passes
                ' every test reaches the lookup that sets blnRecordExists.
                If IsDBNull(frmStockStructure.TxtSFProductCode.Text) Then
                    SubWriteError("Must specify location of product code in file   ", lngLineNo, "")
                Else
                    If (frmStockStructure.TxtSFProductCode.Text) = vbNullString Then
                        SubWriteError("Must specify location of product in file   ", lngLineNo, "")
                    Else
                        If Len(frmStockStructure.TxtSFProductCode.Text) = 0 Then
                            SubWriteError("Must supply sage product code in file   ", lngLineNo, "")
                        Else
                            ' strFields is indexed by the structure box's text, which Visual Basic
                            ' converts to an Integer here. A box that does not convert to a number
                            ' from 0 to 400 raises an exception that only the outer handler
                            ' catches, stopping the import. Column 0 always reads as empty because
                            ' the split fills slots from 1.
                            If Len(strFields(frmStockStructure.TxtSFProductCode.Text)) = 0 Then
                                SubWriteError("Stock code not supplied  ", lngLineNo, frmStockStructure.TxtSFProductCode.Text)
                            Else
                                ' The trimmed length is tested, so leading and trailing spaces do
                                ' not count toward the 30-character limit.
                                If Len(Trim(strFields(frmStockStructure.TxtSFProductCode.Text))) > 30 Then
                                    SubWriteError("Stock code  cannot be larger than 30 characters   ", lngLineNo, frmStockStructure.TxtSFProductCode.Text)
                                Else
                                    ' Codes are trimmed and upper-cased both when looked up and
                                    ' when stored, so ab1 and AB1 in the file address the same
                                    ' Sage record.
                                    oStockRecord.Fields.Item("STOCK_CODE").Value = (Trim(strFields(frmStockStructure.TxtSFProductCode.Text))).ToUpper
                                    ' This lookup uses the trimmed, upper-cased code, as the one
                                    ' below does. Its result sets blnRecordExists for the
                                    ' Added/Amended decision.
                                    If oStockRecord.Find(False) Then
                                        blnRecordExists = True
                                    Else
                                        blnRecordExists = False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The record is positioned for every line, after the checks above and whatever
                ' they reported. An existing code is opened with edit; otherwise AddNew starts a
                ' new record and the code is written into it. Every field assignment below lands
                ' on this record until update is called.
                oStockRecord.Fields.Item("STOCK_CODE").Value = (Trim(strFields(frmStockStructure.TxtSFProductCode.Text))).ToUpper
                blnFound = oStockRecord.find(False)
                If blnFound = False Then
                    oStockRecord.AddNew()
                    oStockRecord.fields.item("STOCK_CODE").value = (Trim(strFields(frmStockStructure.TxtSFProductCode.Text))).ToUpper
                Else
                    oStockRecord.edit()
                End If

                ' The description is mandatory like the stock code. A value over 60 characters
                ' after trimming is reported and not written.
                If IsDBNull(frmStockStructure.TxtSFDescription.Text) Then
                    SubWriteError("Must specify location of Description in file   ", lngLineNo, "")
                Else
                    If (frmStockStructure.TxtSFDescription.Text) = vbNullString Then
                        SubWriteError("Must specify location of Description in file   ", lngLineNo, "")
                    Else
                        If Len(frmStockStructure.TxtSFDescription.Text) = 0 Then
                            SubWriteError("Must supply sage Description in file   ", lngLineNo, "")
                        Else
                            If Len(strFields(frmStockStructure.TxtSFDescription.Text)) = 0 Then
                                SubWriteError("Stock code not supplied  ", lngLineNo, frmStockStructure.TxtSFDescription.Text)
                            Else
                                If Len(Trim(strFields(frmStockStructure.TxtSFDescription.Text))) > 60 Then
                                    SubWriteError("Decription cannot be larger than 60 characters   ", lngLineNo, frmStockStructure.TxtSFDescription.Text)
                                Else
                                    ' The description is stored trimmed but, unlike the stock
                                    ' code, keeps its letter case.
                                    oStockRecord.fields.item("DESCRIPTION").value = Trim(strFields(frmStockStructure.TxtSFDescription.Text))
                                End If
                            End If
                        End If
                    End If
                End If

                ' For the sales nominal, the setup default decides whether a gap is an error. With
                ' no default, a missing column or a blank field is reported. With a default, both
                ' are passed over without writing anything. The default is only tested for
                ' emptiness; this method never writes its value into the record.
                If IsDBNull(frmStockStructure.txtSFSalesNominalCode.Text) And strStockNominal = "" Then
                    SubWriteError("Must specify location of Sales nominal in file - default not set in settings   ", lngLineNo, "")
                Else
                    If (frmStockStructure.txtSFSalesNominalCode.Text) = vbNullString And strStockNominal = "" Then
                        SubWriteError("Must specify location of Sales nominal in file - default not set in settings   ", lngLineNo, "")
                    Else
                        If Len(frmStockStructure.txtSFSalesNominalCode.Text) = 0 And strStockNominal = "" Then
                            SubWriteError("Must supply Sales nominal in file - default not set in settings  ", lngLineNo, "")
                        ElseIf Len(frmStockStructure.txtSFSalesNominalCode.Text) = 0 Then

                        Else
                            If Len(strFields(frmStockStructure.txtSFSalesNominalCode.Text)) = 0 And strStockNominal = "" Then
                                SubWriteError("Sales nominal not supplied and default not set in settings ", lngLineNo, frmStockStructure.txtSFSalesNominalCode.Text)
                            Else
                                ' A blank field here means a setup default exists, since the test
                                ' above has already reported the case without one. Nothing is
                                ' written.
                                If Len(strFields(frmStockStructure.txtSFSalesNominalCode.Text)) = 0 Then

                                Else
                                    ' A supplied code must be at most 8 characters, numeric, and
                                    ' present in Sage. It is written to ACCOUNT_REF of the shared
                                    ' nominal record and found before NOMINAL_CODE is set. The
                                    ' same oNominalRecord is reused for the purchase nominal
                                    ' below, which overwrites its key.
                                    If Len(Trim(strFields(frmStockStructure.txtSFSalesNominalCode.Text))) > 8 Then
                                        SubWriteError("Nominal code cannot be larger than 8 characters   ", lngLineNo, frmStockStructure.txtSFSalesNominalCode.Text)
                                    Else
                                        If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFSalesNominalCode.Text))) Then
                                            SubWriteError("Nominal code must be numeric   ", lngLineNo, frmStockStructure.txtSFSalesNominalCode.Text)
                                        Else
                                            oNominalRecord.Fields.Item("ACCOUNT_REF").Value = (Trim(strFields(frmStockStructure.txtSFSalesNominalCode.Text)))
                                            If oNominalRecord.Find(False) Then
                                                oStockRecord.fields.item("NOMINAL_CODE").value = Trim(strFields(frmStockStructure.txtSFSalesNominalCode.Text))
                                            Else
                                                SubWriteError("Sales Nominal code does not exist in Sage 50   ", lngLineNo, frmStockStructure.txtSFSalesNominalCode.Text)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The purchase nominal uses the same length, numeric and existence checks against
                ' oNominalRecord, setting PURCHASE_NOMINAL_CODE when the code is found. A missing
                ' column is passed over when the setup has a default purchase nominal.
                If IsDBNull(frmStockStructure.TxtSFPurchaseNominalCode.Text) And strStockPurchaseNominal = "" Then
                    SubWriteError("Must specify location of Purchase nominal in file - default not set in settings   ", lngLineNo, "")
                Else
                    If (frmStockStructure.TxtSFPurchaseNominalCode.Text) = vbNullString And strStockPurchaseNominal = "" Then
                        SubWriteError("Must specify location of Purchase nominal in file - default not set in settings   ", lngLineNo, "")
                    Else
                        If Len(frmStockStructure.TxtSFPurchaseNominalCode.Text) = 0 And strStockPurchaseNominal = "" Then
                            SubWriteError("Must supply Purchase nominal in file - default not set in settings  ", lngLineNo, "")
                        Else
                            If Len(frmStockStructure.TxtSFPurchaseNominalCode.Text) = 0 Then

                            Else
                                If Len(strFields(frmStockStructure.TxtSFPurchaseNominalCode.Text)) = 0 And strStockPurchaseNominal = "" Then
                                    SubWriteError("Purchase nominal not supplied and default not set in settings ", lngLineNo, frmStockStructure.TxtSFPurchaseNominalCode.Text)
                                Else
                                    If Len(Trim(strFields(frmStockStructure.TxtSFPurchaseNominalCode.Text))) > 8 Then
                                        SubWriteError("Nominal code cannot be larger than 8 characters   ", lngLineNo, frmStockStructure.TxtSFPurchaseNominalCode.Text)
                                    Else
                                        If Not IsNumeric(Trim(strFields(frmStockStructure.TxtSFPurchaseNominalCode.Text))) Then
                                            SubWriteError("Nominal code must be numeric   ", lngLineNo, frmStockStructure.TxtSFPurchaseNominalCode.Text)

                                        Else
                                            oNominalRecord.Fields.Item("ACCOUNT_REF").Value = (Trim(strFields(frmStockStructure.TxtSFPurchaseNominalCode.Text)))
                                            If oNominalRecord.Find(False) Then
                                                oStockRecord.fields.item("PURCHASE_NOMINAL_CODE").value = Trim(strFields(frmStockStructure.TxtSFPurchaseNominalCode.Text))
                                            Else
                                                SubWriteError("Purchase Nominal code does not exist in Sage 50   ", lngLineNo, frmStockStructure.TxtSFPurchaseNominalCode.Text)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The item type is mandatory. It is accepted either as a number or as one of three
                ' fixed names, each compared after trimming.
                If IsDBNull(frmStockStructure.TxtSFItemType.Text) Then
                    SubWriteError("Must specify location of Item type    ", lngLineNo, "")
                Else
                    If (frmStockStructure.TxtSFItemType.Text) = vbNullString Then
                        SubWriteError("Must specify location of Item Type  ", lngLineNo, "")
                    Else
                        If Len(frmStockStructure.TxtSFItemType.Text) = 0 Then
                            SubWriteError("Must specify location of Item Type in file ", lngLineNo, "")
                        Else
                            If Len(strFields(frmStockStructure.TxtSFItemType.Text)) = 0 Then
                                SubWriteError("Item Type not supplied  ", lngLineNo, frmStockStructure.TxtSFItemType.Text)
                            Else
                                ' The 12-character limit is the length of the longest accepted
                                ' name, Service Item.
                                If Len(Trim(strFields(frmStockStructure.TxtSFItemType.Text))) > 12 Then
                                    SubWriteError("Item Type  cannot be larger than 1 characters   ", lngLineNo, frmStockStructure.TxtSFItemType.Text)
                                Else
                                    If IsNumeric(Trim(strFields(frmStockStructure.TxtSFItemType.Text))) Then
                                        ' A numeric value is converted with CDbl, and anything
                                        ' above 2 is reported.
                                        If CDbl(Trim(strFields(frmStockStructure.TxtSFItemType.Text))) > 2 Then
                                            SubWriteError("Item type cannot be greater than 2   ", lngLineNo, frmStockStructure.TxtSFItemType.Text)
                                        End If
                                    Else
                                        ' A non-numeric value must match one of the three names
                                        ' exactly after trimming; any other text is reported.
                                        If Trim(strFields(frmStockStructure.TxtSFItemType.Text)) <> "Stock Item" And Trim(strFields(frmStockStructure.TxtSFItemType.Text)) <> "Non-Stock" And Trim(strFields(frmStockStructure.TxtSFItemType.Text)) <> "Service Item" Then
                                            SubWriteError("Item type must be 0,1,2 or Stock Item, Non-Stock, Service Item   ", lngLineNo, frmStockStructure.TxtSFItemType.Text)
                                        End If
                                    End If
                                    ' A number sets ITEM_TYPE as its name does; a value reported above matches no case.
                                    Select Case Trim(strFields(frmStockStructure.TxtSFItemType.Text))
                                        Case 0
                                            oStockRecord.fields.item("ITEM_TYPE").value = 0
                                        Case "Stock Item"
                                            oStockRecord.fields.item("ITEM_TYPE").value = 0
                                        Case 1
                                            oStockRecord.fields.item("ITEM_TYPE").value = 1
                                        Case "Non-Stock"
                                            oStockRecord.fields.item("ITEM_TYPE").value = 1
                                        Case 2
                                            oStockRecord.fields.item("ITEM_TYPE").value = 2
                                        Case "Service Item"
                                            oStockRecord.fields.item("ITEM_TYPE").value = 2
                                    End Select
                                End If
                            End If
                        End If
                    End If
                End If
                'after we have got the location the sage field needs populating with the data 

                If IsDBNull(frmStockStructure.TxtSFCategory.Text) And strstockCategory = "" Then
                    SubWriteError("Must specify location of stock category in file - default not set in settings   ", lngLineNo, "")
                Else
                    If (frmStockStructure.TxtSFCategory.Text) = vbNullString And strstockCategory = "" Then
                        SubWriteError("Must specify location of stock category in file - default not set in settings   ", lngLineNo, "")
                    Else
                        If Len(frmStockStructure.TxtSFCategory.Text) = 0 And strstockCategory = "" Then
                            SubWriteError("Must supply stock category in file - default not set in settings  ", lngLineNo, "")
                        Else
                            If Len(frmStockStructure.TxtSFCategory.Text) = 0 Then

                            Else
                                If Len(strFields(frmStockStructure.TxtSFCategory.Text)) = 0 And strstockCategory = "" Then
                                    SubWriteError("Stock category not supplied and default not set in settings ", lngLineNo, frmStockStructure.TxtSFCategory.Text)
                                Else
                                    ' A category may be given as a number up to 99, written to
                                    ' STOCK_CAT as text, or as a name. For example, 5 stores 5,
                                    ' while 150 is reported.
                                    If IsNumeric(Trim(strFields(frmStockStructure.TxtSFCategory.Text))) Then
                                        If CDbl(Trim(strFields(frmStockStructure.TxtSFCategory.Text))) > 99 Then
                                            SubWriteError("Category cannot be greater than 99   ", lngLineNo, frmStockStructure.TxtSFCategory.Text)
                                        Else
                                            oStockRecord.fields.item("STOCK_CAT").value = Trim(strFields(frmStockStructure.TxtSFCategory.Text))
                                        End If
                                    Else
                                        ' A name is searched with FindFirst on the NAME field of
                                        ' the category table, and a match stores that category's
                                        ' record number in STOCK_CAT.
                                        If oStockCategory.FindFirst("NAME", Trim(strFields(frmStockStructure.TxtSFCategory.Text))) = True Then
                                            oStockRecord.fields.item("STOCK_CAT").value = oStockCategory.recordnumber
                                        Else
                                            SubWriteError("Stock Category does not exist in Sage 50   ", lngLineNo, frmStockStructure.TxtSFCategory.Text)
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                'after we have got the location the sage field needs populating with the data 


                If IsDBNull(frmStockStructure.txtSFTaxCode.Text) And strStockTaxcode = "" Then
                    SubWriteError("Must specify location of stock tax code in file - default not set in settings   ", lngLineNo, "")
                Else
                    If (frmStockStructure.txtSFTaxCode.Text) = vbNullString And strStockTaxcode = "" Then
                        SubWriteError("Must specify location of tax code - default not set in settings   ", lngLineNo, "")
                    Else
                        If Len(frmStockStructure.txtSFTaxCode.Text) = 0 And strStockTaxcode = "" Then
                            SubWriteError("Must supply tax code in file - default not set in settings  ", lngLineNo, "")
                        Else
                            If Len(frmStockStructure.txtSFTaxCode.Text) = 0 Then

                            Else

                                ' Unlike the sales nominal and category blocks, a blank field here
                                ' is skipped whenever a setup default exists, because the ElseIf
                                ' only acts on a non-blank value.
                                If Len(strFields(frmStockStructure.txtSFTaxCode.Text)) = 0 And strStockTaxcode = "" Then
                                    SubWriteError("Stock tax code not supplied and default not set in settings ", lngLineNo, frmStockStructure.txtSFTaxCode.Text)
                                ElseIf Len(Trim(strFields(frmStockStructure.txtSFTaxCode.Text))) > 0 Then
                                    ' A numeric tax code up to 99 is stored as given after
                                    ' trimming, so 1 stores 1 and 100 is reported.
                                    If IsNumeric(Trim(strFields(frmStockStructure.txtSFTaxCode.Text))) Then
                                        If CDbl(Trim(strFields(frmStockStructure.txtSFTaxCode.Text))) > 99 Then
                                            SubWriteError("Tax code cannot be greater 99   ", lngLineNo, frmStockStructure.txtSFTaxCode.Text)
                                        Else
                                            oStockRecord.fields.item("TAX_CODE").value = Trim(strFields(frmStockStructure.txtSFTaxCode.Text))
                                        End If
                                    Else
                                        ' A code starting with T must have a numeric remainder,
                                        ' and only that remainder is stored: T1 stores 1 and T20
                                        ' stores 20. A lone T leaves an empty remainder that
                                        ' IsNumeric rejects, so it is reported.
                                        If Trim(strFields(frmStockStructure.txtSFTaxCode.Text)).Substring(0, 1) = "T" Then
                                            If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFTaxCode.Text)).Substring(1, Trim(strFields(frmStockStructure.txtSFTaxCode.Text)).Length - 1)) Then
                                                SubWriteError("Tax code must be numeric or start with a T followed by numeric  ", lngLineNo, frmStockStructure.txtSFTaxCode.Text)
                                            Else
                                                oStockRecord.fields.item("TAX_CODE").value = Trim(strFields(frmStockStructure.txtSFTaxCode.Text)).Substring(1, Trim(strFields(frmStockStructure.txtSFTaxCode.Text)).Length - 1)
                                            End If
                                        Else
                                            SubWriteError("Tax code must be numeric or start with a T   ", lngLineNo, frmStockStructure.txtSFTaxCode.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDepartment.Text) And strStockDepartment = "" Then
                    SubWriteError("Must specify location of department in file - default not set in settings   ", lngLineNo, "")
                Else
                    If (frmStockStructure.txtSFDepartment.Text) = vbNullString And strStockDepartment = "" Then
                        SubWriteError("Must specify location of department - default not set in settings   ", lngLineNo, "")
                    Else
                        If Len(frmStockStructure.txtSFDepartment.Text) = 0 And strStockDepartment = "" Then
                            SubWriteError("Must supply department in file - default not set in settings  ", lngLineNo, "")
                        Else
                            If Len(frmStockStructure.txtSFDepartment.Text) = 0 Then

                            Else

                                If Len(strFields(frmStockStructure.txtSFDepartment.Text)) = 0 And strStockDepartment = "" Then
                                    SubWriteError("Stock department not supplied and default not set in settings ", lngLineNo, frmStockStructure.txtSFDepartment.Text)
                                Else
                                    ' The department is written only when it is numeric and at
                                    ' most 999. A non-numeric value is passed over with no error
                                    ' entry, leaving DEPT_NUMBER as it was on the record.
                                    If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDepartment.Text))) Then

                                    Else
                                        If CDbl(Trim(strFields(frmStockStructure.txtSFDepartment.Text))) > 999 Then
                                            SubWriteError("department cannot be greater 999   ", lngLineNo, frmStockStructure.txtSFDepartment.Text)
                                        Else
                                            oStockRecord.fields.item("DEPT_NUMBER").value = Trim(strFields(frmStockStructure.txtSFDepartment.Text))

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The supplier and the fields after it are optional. An empty column box or a
                ' blank field leaves the Sage field untouched, and only a supplied value is
                ' checked.
                If IsDBNull(frmStockStructure.txtSFSupplierAccount.Text) Then

                Else
                    If (frmStockStructure.txtSFSupplierAccount.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFSupplierAccount.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFSupplierAccount.Text)) = 0 Then
                            Else

                                If Len(Trim(strFields(frmStockStructure.txtSFSupplierAccount.Text))) > 8 Then
                                    SubWriteError("supplier code cannot be larger than 8 characters   ", lngLineNo, frmStockStructure.txtSFSupplierAccount.Text)
                                Else
                                    ' The supplier must exist. The trimmed code is set as
                                    ' ACCOUNT_REF on the shared purchase record and found before
                                    ' PURCHASE_REF is written. It is not upper-cased, unlike the
                                    ' stock code.
                                    oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = (Trim(strFields(frmStockStructure.txtSFSupplierAccount.Text)))
                                    If oPurchaseRecord.Find(False) Then
                                        oStockRecord.fields.item("PURCHASE_REF").value = Trim(strFields(frmStockStructure.txtSFSupplierAccount.Text))
                                    Else
                                        SubWriteError("Supplier account does not exist in Sage 50   ", lngLineNo, frmStockStructure.txtSFSupplierAccount.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.TxtSFPartNo.Text) Then

                Else
                    If (frmStockStructure.TxtSFPartNo.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TxtSFPartNo.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TxtSFPartNo.Text)) = 0 Then
                            Else
                                ' Length limits in these optional text blocks apply to the trimmed
                                ' value: 16 for part number, 8 for unit of sale, 16 for location,
                                ' 30 for commodity code, 60 for barcode and 8 for each Intrastat
                                ' code.
                                If Len(Trim(strFields(frmStockStructure.TxtSFPartNo.Text))) > 16 Then
                                    SubWriteError("supplier part number cannot be larger than 16 characters   ", lngLineNo, frmStockStructure.TxtSFPartNo.Text)
                                Else
                                    oStockRecord.fields.item("SUPPLIER_PART_NUMBER").value = Trim(strFields(frmStockStructure.TxtSFPartNo.Text))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFUnitOFSale.Text) Then

                Else
                    If (frmStockStructure.txtSFUnitOFSale.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFUnitOFSale.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFUnitOFSale.Text)) = 0 Then
                            Else
                                If Len(Trim(strFields(frmStockStructure.txtSFUnitOFSale.Text))) > 8 Then
                                    SubWriteError("Unit of Sale cannot be larger than 8 characters   ", lngLineNo, frmStockStructure.txtSFUnitOFSale.Text)
                                Else
                                    oStockRecord.fields.item("UNIT_OF_SALE").value = Trim(strFields(frmStockStructure.txtSFUnitOFSale.Text))


                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFLocation.Text) Then

                Else
                    If (frmStockStructure.txtSFLocation.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFLocation.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFLocation.Text)) = 0 Then
                            Else

                                If Len(Trim(strFields(frmStockStructure.txtSFLocation.Text))) > 16 Then
                                    SubWriteError("Location cannot be larger than 16 characters   ", lngLineNo, frmStockStructure.txtSFLocation.Text)
                                Else
                                    oStockRecord.fields.item("LOCATION").value = Trim(strFields(frmStockStructure.txtSFLocation.Text))


                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.TXTSFComCodeDesc.Text) Then

                Else
                    If (frmStockStructure.TXTSFComCodeDesc.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TXTSFComCodeDesc.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TXTSFComCodeDesc.Text)) = 0 Then
                            Else

                                If Len(Trim(strFields(frmStockStructure.TXTSFComCodeDesc.Text))) > 30 Then
                                    SubWriteError("Commodity code cannot be larger than 30 characters   ", lngLineNo, frmStockStructure.TXTSFComCodeDesc.Text)
                                Else
                                    oStockRecord.fields.item("COMMODITY_CODE").value = Trim(strFields(frmStockStructure.TXTSFComCodeDesc.Text))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.TXTSFBarCode.Text) Then

                Else
                    If (frmStockStructure.TXTSFBarCode.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TXTSFBarCode.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TXTSFBarCode.Text)) = 0 Then
                            Else

                                If Len(Trim(strFields(frmStockStructure.TXTSFBarCode.Text))) > 60 Then
                                    SubWriteError("Barcode cannot be larger than 60 characters   ", lngLineNo, frmStockStructure.TXTSFBarCode.Text)
                                Else
                                    oStockRecord.fields.item("PRODUCT_BARCODE").value = Trim(strFields(frmStockStructure.TXTSFBarCode.Text))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.TxtSFIntraStatComCode.Text) Then

                Else
                    If (frmStockStructure.TxtSFIntraStatComCode.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TxtSFIntraStatComCode.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TxtSFIntraStatComCode.Text)) = 0 Then
                            Else

                                If Len(Trim(strFields(frmStockStructure.TxtSFIntraStatComCode.Text))) > 8 Then
                                    SubWriteError("Intrastat comm code cannot be larger than 8 characters   ", lngLineNo, frmStockStructure.TxtSFIntraStatComCode.Text)
                                Else
                                    oStockRecord.fields.item("INTRASTAT_COMMODITY_CODE").value = Trim(strFields(frmStockStructure.TxtSFIntraStatComCode.Text))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.TxtSFIntrastatDutyCode.Text) Then

                Else
                    If (frmStockStructure.TxtSFIntrastatDutyCode.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TxtSFIntrastatDutyCode.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TxtSFIntrastatDutyCode.Text)) = 0 Then
                            Else

                                If Len(Trim(strFields(frmStockStructure.TxtSFIntrastatDutyCode.Text))) > 8 Then
                                    SubWriteError("Intrastat duty code cannot be larger than 8 characters   ", lngLineNo, frmStockStructure.TxtSFIntrastatDutyCode.Text)
                                Else
                                    ' Any exception from writing the duty code is discarded. The
                                    ' line continues with no error entry, and the field keeps its
                                    ' previous value.
                                    Try
                                        oStockRecord.fields.item("INTRASTAT_IMPORT_DUTY_CODE").value = Trim(strFields(frmStockStructure.TxtSFIntrastatDutyCode.Text))
                                    Catch x As Exception

                                    End Try


                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.TXTSFInactive.Text) Then

                Else
                    If (frmStockStructure.TXTSFInactive.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TXTSFInactive.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TXTSFInactive.Text)) = 0 Then
                            Else

                                ' Accepts True/False, Yes/No or 1/0 in any letter case after
                                ' trimming and stores 1 or 0 in INACTIVE_FLAG. Anything else is
                                ' reported and not written. The special offer and publish blocks
                                ' below accept the same six values.
                                If UCase(Trim(strFields(frmStockStructure.TXTSFInactive.Text))) <> "TRUE" And UCase(Trim(strFields(frmStockStructure.TXTSFInactive.Text))) <> "FALSE" And UCase(Trim(strFields(frmStockStructure.TXTSFInactive.Text))) <> "YES" And UCase(Trim(strFields(frmStockStructure.TXTSFInactive.Text))) <> "NO" And UCase(Trim(strFields(frmStockStructure.TXTSFInactive.Text))) <> "1" And UCase(Trim(strFields(frmStockStructure.TXTSFInactive.Text))) <> "0" Then
                                    SubWriteError("Inactive must be either - True/False, Yes/No or 0/1  ", lngLineNo, frmStockStructure.TXTSFInactive.Text)
                                Else
                                    Select Case UCase(Trim(strFields(frmStockStructure.TXTSFInactive.Text)))
                                        Case "TRUE"
                                            oStockRecord.fields.item("INACTIVE_FLAG").value = 1
                                        Case "YES"
                                            oStockRecord.fields.item("INACTIVE_FLAG").value = 1
                                        Case "1"
                                            oStockRecord.fields.item("INACTIVE_FLAG").value = 1
                                        Case "FALSE"
                                            oStockRecord.fields.item("INACTIVE_FLAG").value = 0
                                        Case "NO"
                                            oStockRecord.fields.item("INACTIVE_FLAG").value = 0
                                        Case "0"
                                            oStockRecord.fields.item("INACTIVE_FLAG").value = 0
                                    End Select
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.TXTSFCountryOfOrigin.Text) Then

                Else
                    If (frmStockStructure.TXTSFCountryOfOrigin.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TXTSFCountryOfOrigin.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TXTSFCountryOfOrigin.Text)) = 0 Then
                            Else
                                ' The length test uses the untrimmed field, so padding counts
                                ' toward the limit of 5. A value that is too long gets the same
                                ' not-found message as an unknown code.
                                If Len(strFields(frmStockStructure.TXTSFCountryOfOrigin.Text)) > 5 Then
                                    SubWriteError("Country of origin not found in Sage ", lngLineNo, frmStockStructure.TXTSFCountryOfOrigin.Text)
                                Else
                                    ' blnFound is reset here because it still holds the stock
                                    ' lookup result from earlier in the line.
                                    blnFound = False
                                    ' Starting from MoveFirst means each line's scan begins at the
                                    ' top of the country table, whatever position the previous
                                    ' line's scan ended at.
                                    oCountryCodeRecord.MoveFirst()
                                    For intCountry As Integer = 0 To oCountryCodeRecord.count

                                        ' Both sides are trimmed before comparing, and the scan
                                        ' stops at the first match. Otherwise it calls movenext
                                        ' until the loop bound taken from count is reached.
                                        If Trim(oCountryCodeRecord.Fields.Item("COUNTRY_CODE").Value) = Trim(strFields(frmStockStructure.TXTSFCountryOfOrigin.Text)) Then
                                            blnFound = True
                                            Exit For
                                        End If
                                        oCountryCodeRecord.movenext()
                                    Next
                                    If blnFound = False Then
                                        SubWriteError("Country of origin not found in Sage ", lngLineNo, frmStockStructure.TXTSFCountryOfOrigin.Text)
                                    Else
                                        ' The stored value is the trimmed text from the file,
                                        ' which is the same text that matched the table.
                                        oStockRecord.fields.item("COUNTRY_CODE_OF_ORIGIN").value = Trim(strFields(frmStockStructure.TXTSFCountryOfOrigin.Text))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFWebDescription.Text) Then

                Else
                    If (frmStockStructure.txtSFWebDescription.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFWebDescription.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFWebDescription.Text)) = 0 Then
                            Else

                                ' The web description, details and three custom fields check the
                                ' untrimmed length but store the trimmed value. Their limits are
                                ' 255, 1023 and 60 each.
                                If Len(strFields(frmStockStructure.txtSFWebDescription.Text)) > 255 Then
                                    SubWriteError("web description cannot be greater than 255 ", lngLineNo, frmStockStructure.txtSFWebDescription.Text)
                                Else
                                    oStockRecord.fields.item("WEB_DESCRIPTION").value = Trim(strFields(frmStockStructure.txtSFWebDescription.Text))

                                End If
                            End If
                        End If
                    End If
                End If
                If IsDBNull(frmStockStructure.txtSFDetails.Text) Then

                Else
                    If (frmStockStructure.txtSFDetails.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDetails.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDetails.Text)) = 0 Then
                            Else

                                If Len(strFields(frmStockStructure.txtSFDetails.Text)) > 1023 Then
                                    SubWriteError("web details cannot be greater than 1023 ", lngLineNo, frmStockStructure.txtSFDetails.Text)
                                Else
                                    oStockRecord.fields.item("WEB_LONGDESCRIPTION").value = Trim(strFields(frmStockStructure.txtSFDetails.Text))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFCategoryA.Text) Then

                Else
                    If (frmStockStructure.txtSFCategoryA.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFCategoryA.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFCategoryA.Text)) = 0 Then
                            Else

                                If Len(strFields(frmStockStructure.txtSFCategoryA.Text)) > 60 Then
                                    SubWriteError("category A  cannot be greater than 60 ", lngLineNo, frmStockStructure.txtSFCategoryA.Text)
                                Else
                                    oStockRecord.fields.item("CUSTOM_1").value = Trim(strFields(frmStockStructure.txtSFCategoryA.Text))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFCAtegoryB.Text) Then

                Else
                    If (frmStockStructure.txtSFCAtegoryB.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFCAtegoryB.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFCAtegoryB.Text)) = 0 Then
                            Else

                                If Len(strFields(frmStockStructure.txtSFCAtegoryB.Text)) > 60 Then
                                    SubWriteError("category B  cannot be greater than 60 ", lngLineNo, frmStockStructure.txtSFCAtegoryB.Text)
                                Else
                                    oStockRecord.fields.item("CUSTOM_2").value = Trim(strFields(frmStockStructure.txtSFCAtegoryB.Text))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.TxtSFCategoryC.Text) Then

                Else
                    If (frmStockStructure.TxtSFCategoryC.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TxtSFCategoryC.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TxtSFCategoryC.Text)) = 0 Then
                            Else

                                If Len(strFields(frmStockStructure.TxtSFCategoryC.Text)) > 60 Then
                                    SubWriteError("category B  cannot be greater than 60 ", lngLineNo, frmStockStructure.TxtSFCategoryC.Text)
                                Else
                                    oStockRecord.fields.item("CUSTOM_3").value = Trim(strFields(frmStockStructure.TxtSFCategoryC.Text))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFSpecialOffer.Text) Then

                Else
                    If (frmStockStructure.txtSFSpecialOffer.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFSpecialOffer.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFSpecialOffer.Text)) = 0 Then
                            Else

                                If UCase(Trim(strFields(frmStockStructure.txtSFSpecialOffer.Text))) <> "TRUE" And UCase(Trim(strFields(frmStockStructure.txtSFSpecialOffer.Text))) <> "FALSE" And UCase(Trim(strFields(frmStockStructure.txtSFSpecialOffer.Text))) <> "YES" And UCase(Trim(strFields(frmStockStructure.txtSFSpecialOffer.Text))) <> "NO" And UCase(Trim(strFields(frmStockStructure.txtSFSpecialOffer.Text))) <> "1" And UCase(Trim(strFields(frmStockStructure.txtSFSpecialOffer.Text))) <> "0" Then
                                    SubWriteError("special offer must be either - True/False, Yes/No or 0/1  ", lngLineNo, frmStockStructure.txtSFSpecialOffer.Text)
                                Else
                                    ' The special offer uses the same accepted values and mapping
                                    ' as the inactive flag, writing WEB_SPECIAL_OFFER.
                                    Select Case UCase(Trim(strFields(frmStockStructure.txtSFSpecialOffer.Text)))
                                        Case "TRUE"
                                            oStockRecord.fields.item("WEB_SPECIAL_OFFER").value = 1
                                        Case "YES"
                                            oStockRecord.fields.item("WEB_SPECIAL_OFFER").value = 1
                                        Case "1"
                                            oStockRecord.fields.item("WEB_SPECIAL_OFFER").value = 1
                                        Case "FALSE"
                                            oStockRecord.fields.item("WEB_SPECIAL_OFFER").value = 0
                                        Case "NO"
                                            oStockRecord.fields.item("WEB_SPECIAL_OFFER").value = 0
                                        Case "0"
                                            oStockRecord.fields.item("WEB_SPECIAL_OFFER").value = 0
                                    End Select
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFPublishToWeb.Text) Then

                Else
                    If (frmStockStructure.txtSFPublishToWeb.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFPublishToWeb.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFPublishToWeb.Text)) = 0 Then
                            Else

                                If UCase(Trim(strFields(frmStockStructure.txtSFPublishToWeb.Text))) <> "TRUE" And UCase(Trim(strFields(frmStockStructure.txtSFPublishToWeb.Text))) <> "FALSE" And UCase(Trim(strFields(frmStockStructure.txtSFPublishToWeb.Text))) <> "YES" And UCase(Trim(strFields(frmStockStructure.txtSFPublishToWeb.Text))) <> "NO" And UCase(Trim(strFields(frmStockStructure.txtSFPublishToWeb.Text))) <> "1" And UCase(Trim(strFields(frmStockStructure.txtSFPublishToWeb.Text))) <> "0" Then
                                    SubWriteError("special offer must be either - True/False, Yes/No or 0/1  ", lngLineNo, frmStockStructure.txtSFPublishToWeb.Text)
                                Else
                                    ' The publish flag uses the same accepted values and mapping
                                    ' as the inactive flag, writing WEB_PUBLISH.
                                    Select Case UCase(Trim(strFields(frmStockStructure.txtSFPublishToWeb.Text)))
                                        Case "TRUE"
                                            oStockRecord.fields.item("WEB_PUBLISH").value = 1
                                        Case "YES"
                                            oStockRecord.fields.item("WEB_PUBLISH").value = 1
                                        Case "1"
                                            oStockRecord.fields.item("WEB_PUBLISH").value = 1
                                        Case "FALSE"
                                            oStockRecord.fields.item("WEB_PUBLISH").value = 0
                                        Case "NO"
                                            oStockRecord.fields.item("WEB_PUBLISH").value = 0
                                        Case "0"
                                            oStockRecord.fields.item("WEB_PUBLISH").value = 0
                                    End Select
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFStockTakeDate.Text) Then

                Else
                    If (frmStockStructure.txtSFStockTakeDate.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFStockTakeDate.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFStockTakeDate.Text)) = 0 Then
                            Else
                                ' IsDate and CDate both parse with the current culture's date
                                ' settings, so the same text may be read differently on a machine
                                ' with another regional format.
                                If IsDate(Trim(strFields(frmStockStructure.txtSFStockTakeDate.Text))) = False Then
                                    SubWriteError("stock take date must be a valid date  ", lngLineNo, frmStockStructure.txtSFStockTakeDate.Text)
                                Else
                                    oStockRecord.fields.item("STOCK_TAKE_DATE").value = CDate(Trim(strFields(frmStockStructure.txtSFStockTakeDate.Text)))

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.TXTSFWeight.Text) Then

                Else
                    If (frmStockStructure.TXTSFWeight.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TXTSFWeight.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TXTSFWeight.Text)) = 0 Then
                            Else
                                ' The weight only has to be numeric; no decimal-place or range
                                ' limit applies before CDec.
                                If Not IsNumeric(Trim(strFields(frmStockStructure.TXTSFWeight.Text))) Then
                                    SubWriteError("weight must be numeric  ", lngLineNo, frmStockStructure.TXTSFWeight.Text)
                                Else
                                    oStockRecord.fields.item("UNIT_WEIGHT").value = CDec(Trim(strFields(frmStockStructure.TXTSFWeight.Text)))

                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.TxtSFLastCostPriceStd.Text) Then

                Else
                    If (frmStockStructure.TxtSFLastCostPriceStd.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TxtSFLastCostPriceStd.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TxtSFLastCostPriceStd.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.TxtSFLastCostPriceStd.Text))) Then
                                    SubWriteError("Last cost price std must be numeric  ", lngLineNo, frmStockStructure.TxtSFLastCostPriceStd.Text)
                                Else

                                    ' Rejects more decimal places than the unit setting allows.
                                    ' holdnumber is the fractional part, which is scaled by 10 ^
                                    ' dblStockUnitDp; any fraction left over means extra digits.
                                    ' With 2 places, 12.345 gives 0.345, then 34.5, leaving 0.5,
                                    ' so it is reported. 12.34 gives exactly 34 and is stored. Int
                                    ' rounds negatives down, so -1.25 with 1 place gives 0.75,
                                    ' then 7.5, and is also reported.
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.TxtSFLastCostPriceStd.Text))) - Int(CDec(Trim(strFields(frmStockStructure.TxtSFLastCostPriceStd.Text))))
                                    ' remaindersize is an Integer, so 10 ^ n is converted into it.
                                    ' The setting must stay small enough for the result to fit.
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    ' A zero remainder means the scaled value is whole. Only then
                                    ' is the exact Decimal parsed from the file written; the
                                    ' scaled value is never stored.
                                    If sprice > 0 Then
                                        SubWriteError("Last cost price std max decimal places exceeded  ", lngLineNo, frmStockStructure.TxtSFLastCostPriceStd.Text)

                                    Else
                                        oStockRecord.fields.item("LAST_PURCHASE_PRICE").value = CDec(Trim(strFields(frmStockStructure.TxtSFLastCostPriceStd.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.TxtSFLastCostPRiceDisc.Text) Then

                Else
                    If (frmStockStructure.TxtSFLastCostPRiceDisc.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TxtSFLastCostPRiceDisc.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TxtSFLastCostPRiceDisc.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.TxtSFLastCostPRiceDisc.Text))) Then
                                    SubWriteError("Last cost price disc must be numeric  ", lngLineNo, frmStockStructure.TxtSFLastCostPRiceDisc.Text)
                                Else
                                    ' The same decimal-place check, applied to the discounted cost
                                    ' price before LAST_COST_DISCOUNT is written.
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.TxtSFLastCostPRiceDisc.Text))) - Int(CDec(Trim(strFields(frmStockStructure.TxtSFLastCostPRiceDisc.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Last cost price disc max decimal places exceeded  ", lngLineNo, frmStockStructure.TxtSFLastCostPRiceDisc.Text)

                                    Else
                                        oStockRecord.fields.item("LAST_COST_DISCOUNT").value = CDec(Trim(strFields(frmStockStructure.TxtSFLastCostPRiceDisc.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.TxtSFSalesPrice.Text) Then

                Else
                    If (frmStockStructure.TxtSFSalesPrice.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TxtSFSalesPrice.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TxtSFSalesPrice.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.TxtSFSalesPrice.Text))) Then
                                    SubWriteError("Last cost price std must be numeric  ", lngLineNo, frmStockStructure.TxtSFSalesPrice.Text)
                                Else
                                    ' The same decimal-place check for the sales price, also
                                    ' bounded by the unit decimal-place setting.
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0


                                    holdnumber = CDec(Trim(strFields(frmStockStructure.TxtSFSalesPrice.Text))) - Int(CDec(Trim(strFields(frmStockStructure.TxtSFSalesPrice.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Last sales price max decimal places exceeded  ", lngLineNo, frmStockStructure.TxtSFSalesPrice.Text)

                                    Else
                                        oStockRecord.fields.item("SALES_PRICE").value = CDec(Trim(strFields(frmStockStructure.TxtSFSalesPrice.Text)))

                                    End If

                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFSTockTakeQty.Text) Then

                Else
                    If (frmStockStructure.txtSFSTockTakeQty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFSTockTakeQty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFSTockTakeQty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFSTockTakeQty.Text))) Then
                                    SubWriteError("Stock take qty must be numeric  ", lngLineNo, frmStockStructure.txtSFSTockTakeQty.Text)
                                Else
                                    ' Quantities use the same dblStockUnitDp limit as the prices.
                                    ' With 2 places, a stock take of 10.5 passes, while 10.125
                                    ' gives 12.5 after scaling and is reported.
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFSTockTakeQty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFSTockTakeQty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Stock take qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFSTockTakeQty.Text)

                                    Else
                                        oStockRecord.fields.item("QTY_LAST_STOCK_TAKE").value = CDec(Trim(strFields(frmStockStructure.txtSFSTockTakeQty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.TxtSFSuppUnitQty.Text) Then

                Else
                    If (frmStockStructure.TxtSFSuppUnitQty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.TxtSFSuppUnitQty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.TxtSFSuppUnitQty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.TxtSFSuppUnitQty.Text))) Then
                                    SubWriteError("Supp Unit qty must be numeric  ", lngLineNo, frmStockStructure.TxtSFSuppUnitQty.Text)
                                Else
                                    ' The supplier unit quantity follows the same numeric and
                                    ' decimal-place checks before SUPP_UNIT_QTY is written.
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.TxtSFSuppUnitQty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.TxtSFSuppUnitQty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Supp Unit qty max decimal places exceeded  ", lngLineNo, frmStockStructure.TxtSFSuppUnitQty.Text)

                                    Else
                                        oStockRecord.fields.item("SUPP_UNIT_QTY").value = CDec(Trim(strFields(frmStockStructure.TxtSFSuppUnitQty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.txtSFDisc1Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc1Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc1Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc1Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc1Qty.Text))) Then
                                    SubWriteError("Discount 1 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc1Qty.Text)
                                Else
                                    ' Each of the ten discount quantity levels uses the same
                                    ' numeric and decimal-place checks and writes its own
                                    ' DISC_A_LEVEL_n_QTY. A level whose column is not mapped is
                                    ' left unchanged.
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc1Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc1Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 1 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc1Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_1_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc1Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.txtSFDisc2Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc2Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc2Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc2Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc2Qty.Text))) Then
                                    SubWriteError("Discount 2 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc2Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc2Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc2Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 2 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc2Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_2_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc2Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc3Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc3Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc3Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc3Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc3Qty.Text))) Then
                                    SubWriteError("Discount 3 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc3Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc3Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc3Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 3 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc3Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_3_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc3Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc4Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc4Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc4Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc4Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc4Qty.Text))) Then
                                    SubWriteError("Discount 4 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc4Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc4Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc4Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 4 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc4Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_4_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc4Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc5Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc5Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc5Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc5Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc5Qty.Text))) Then
                                    SubWriteError("Discount 5 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc5Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc5Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc5Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 5 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc5Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_5_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc5Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc6Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc6Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc6Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc6Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc6Qty.Text))) Then
                                    SubWriteError("Discount 6 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc6Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc6Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc6Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 6 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc6Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_6_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc6Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.txtSFDisc7Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc7Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc7Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc7Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc7Qty.Text))) Then
                                    SubWriteError("Discount 7 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc7Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc7Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc7Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 7 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc7Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_7_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc7Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSfDisc8Qty.Text) Then

                Else
                    If (frmStockStructure.txtSfDisc8Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSfDisc8Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSfDisc8Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSfDisc8Qty.Text))) Then
                                    SubWriteError("Discount 8 qty must be numeric  ", lngLineNo, frmStockStructure.txtSfDisc8Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSfDisc8Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSfDisc8Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 8 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSfDisc8Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_8_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSfDisc8Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc9Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc9Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc9Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc9Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc9Qty.Text))) Then
                                    SubWriteError("Discount 9 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc9Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc9Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc9Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 9 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc9Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_9_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc9Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc10Qty.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc10Qty.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc10Qty.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc10Qty.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc10Qty.Text))) Then
                                    SubWriteError("Discount 10 qty must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc10Qty.Text)
                                Else
                                    sprice = 0
                                    Dim holdnumber As Decimal = 0
                                    Dim remaindersize As Integer = 0
                                    holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFDisc10Qty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFDisc10Qty.Text))))
                                    remaindersize = 10 ^ dblStockUnitDp
                                    sprice = holdnumber * remaindersize
                                    sprice = sprice - Int(sprice)


                                    If sprice > 0 Then
                                        SubWriteError("Discount 10 qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFDisc10Qty.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_10_QTY").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc10Qty.Text)))

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc1Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc1Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc1Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc1Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc1Percent.Text))) Then
                                    SubWriteError("Discount % 2 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc1Percent.Text)
                                Else
                                    ' Each discount rate must be numeric and between 0 and 100
                                    ' inclusive, so 0 and 100 are stored while 100.5 or -1 is
                                    ' reported. No decimal-place check applies to rates. The same
                                    ' rule repeats for all ten levels.
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc1Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc1Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 2 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc1Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_1_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc1Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc2Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc2Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc2Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc2Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc2Percent.Text))) Then
                                    SubWriteError("Discoutnt % 2 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc2Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc2Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc2Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 2 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc2Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_2_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc2Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc3Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc3Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc3Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc3Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc3Percent.Text))) Then
                                    SubWriteError("Discoutnt % 3 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc3Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc3Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc3Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 3 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc3Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_3_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc3Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc4Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc4Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc4Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc4Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc4Percent.Text))) Then
                                    SubWriteError("Discoutnt % 4 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc4Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc4Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc4Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 4 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc4Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_4_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc4Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.txtSFDisc5Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc5Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc5Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc5Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc5Percent.Text))) Then
                                    SubWriteError("Discoutnt % 5 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc5Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc5Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc5Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 5 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc5Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_5_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc5Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc6Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc6Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc6Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc6Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc6Percent.Text))) Then
                                    SubWriteError("Discoutnt % 6 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc6Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc6Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc6Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 6 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc6Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_6_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc6Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                If IsDBNull(frmStockStructure.txtSFDisc7Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc7Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc7Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc7Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc7Percent.Text))) Then
                                    SubWriteError("Discoutnt % 7 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc7Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc7Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc7Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 7 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc7Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_7_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc7Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc8Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc8Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc8Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc8Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc8Percent.Text))) Then
                                    SubWriteError("Discoutnt % 8 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc8Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc8Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc8Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 8 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc8Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_8_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc8Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc9Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc9Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc9Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc9Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc9Percent.Text))) Then
                                    SubWriteError("Discoutnt % 9 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc9Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc9Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc9Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 9 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc9Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_9_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc9Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(frmStockStructure.txtSFDisc10Percent.Text) Then

                Else
                    If (frmStockStructure.txtSFDisc10Percent.Text) = vbNullString Then
                    Else
                        If Len(frmStockStructure.txtSFDisc10Percent.Text) = 0 Then
                        Else
                            If Len(strFields(frmStockStructure.txtSFDisc10Percent.Text)) = 0 Then
                            Else
                                If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFDisc10Percent.Text))) Then
                                    SubWriteError("Discoutnt % 10 must be numeric  ", lngLineNo, frmStockStructure.txtSFDisc10Percent.Text)
                                Else
                                    If CDec(Trim(strFields(frmStockStructure.txtSFDisc10Percent.Text))) < 0 Or CDec(Trim(strFields(frmStockStructure.txtSFDisc10Percent.Text))) > 100 Then
                                        SubWriteError("Discount % 10 must be between 0 and 100  ", lngLineNo, frmStockStructure.txtSFDisc10Percent.Text)

                                    Else
                                        oStockRecord.fields.item("DISC_A_LEVEL_10_RATE").value = CDec(Trim(strFields(frmStockStructure.txtSFDisc10Percent.Text)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If


                ' This Try covers the price fallback, the update and the opening stock posting. An
                ' exception in any of them is reported as a failed update, and the loop moves on
                ' to the next line.
                Try
                    ' Each cost price fills in for the other when it is zero. A line with last
                    ' cost 5.00 and no discount price ends with both at 5.00. One with discount
                    ' price 4.50 and cost 0 ends with both at 4.50. The values read are the
                    ' record's current ones, so on an edited record a price absent from the file
                    ' can take part.
                    If oStockRecord.fields.item("LAST_COST_DISCOUNT").value = 0 Then
                        oStockRecord.fields.item("LAST_COST_DISCOUNT").value = oStockRecord.fields.item("LAST_PURCHASE_PRICE").value
                    End If
                    ' The order matters. The discount price is filled first, so this second test
                    ' sees the updated value; when both were zero, both stay zero.
                    If oStockRecord.fields.item("LAST_PURCHASE_PRICE").value = 0 Then
                        oStockRecord.fields.item("LAST_PURCHASE_PRICE").value = oStockRecord.fields.item("LAST_COST_DISCOUNT").value
                    End If

                    ' Field errors reported above never stop this call. The record is saved with
                    ' every field that passed, and fields that failed keep their previous values.
                    oStockRecord.update()
                    ' Added or Amended follows blnRecordExists, the result of the lookup made when
                    ' the stock code passed its checks, not the outcome of update.
                    If blnRecordExists = False Then
                        ' SubWriteImport receives the code and description fields untrimmed, as
                        ' they appear in the file, not the upper-cased code stored in Sage.
                        SubWriteImport("Stock record Added", strFields(frmStockStructure.TxtSFProductCode.Text), strFields(frmStockStructure.TxtSFDescription.Text))

                        ' Opening stock is considered only for a record this line added, after
                        ' update has created it. An amended record never gets a posting.
                        If IsDBNull(frmStockStructure.txtSFOpeningQty.Text) Then

                        Else
                            If (frmStockStructure.txtSFOpeningQty.Text) = vbNullString Then
                            Else
                                If Len(frmStockStructure.txtSFOpeningQty.Text) = 0 Then
                                Else
                                    If Len(strFields(frmStockStructure.txtSFOpeningQty.Text)) = 0 Then
                                    Else
                                        If Not IsNumeric(Trim(strFields(frmStockStructure.txtSFOpeningQty.Text))) Then
                                            SubWriteError("Opening stock qty must be numeric  ", lngLineNo, frmStockStructure.txtSFOpeningQty.Text)
                                        Else
                                            sprice = 0
                                            Dim holdnumber As Decimal = 0
                                            Dim remaindersize As Integer = 0
                                            ' The same decimal-place check as the prices, applied
                                            ' to the opening quantity before anything is posted.
                                            holdnumber = CDec(Trim(strFields(frmStockStructure.txtSFOpeningQty.Text))) - Int(CDec(Trim(strFields(frmStockStructure.txtSFOpeningQty.Text))))
                                            remaindersize = 10 ^ dblStockUnitDp
                                            sprice = holdnumber * remaindersize
                                            sprice = sprice - Int(sprice)


                                            If sprice > 0 Then
                                                SubWriteError("Opening stock qty max decimal places exceeded  ", lngLineNo, frmStockStructure.txtSFOpeningQty.Text)

                                            Else
                                                If blnRecordExists = True Then
                                                    SubWriteError("Stock record already exists cannot update opening stock  ", lngLineNo, frmStockStructure.txtSFOpeningQty.Text)
                                                Else
                                                    ' A stock posting with one item is built for the new
                                                    ' code, with the quantity from the file and
                                                    ' reference O/BAL. The cost comes from
                                                    ' LAST_COST_DISCOUNT, which after the fallback above
                                                    ' holds the last purchase price when no discount
                                                    ' price was given.
                                                    oStockPost = oWS.CreateObject("StockPost")
                                                    ' The code is read back from the record, so the
                                                    ' posting uses the trimmed, upper-cased code stored
                                                    ' in Sage.
                                                    oStockPost.Header("STOCK_CODE").Value = CStr(oStockRecord.Fields.Item("STOCK_CODE").Value)
                                                    oStockTran = oStockPost.Items.Add
                                                    oStockTran.Fields.Item("STOCK_CODE").Value = CStr(oStockRecord.Fields.Item("STOCK_CODE").Value)
                                                    ' The adjustment is dated with today's date; no date
                                                    ' comes from the file.
                                                    oStockTran.Fields.Item("Date").Value = Date.Today
                                                    oStockTran.Fields.Item("Type").Value = oStockTypeAI
                                                    oStockTran.Fields.Item("Quantity").Value = CDec(Trim(strFields(frmStockStructure.txtSFOpeningQty.Text)))
                                                    oStockTran.Fields.Item("COST_PRICE").Value = oStockRecord.fields.item("LAST_COST_DISCOUNT").value
                                                    oStockTran.Fields.Item("Reference").Value = "O/BAL"
                                                    oStockTran.Fields.Item("Details").Value = "Bfwd Product"
                                                    ' If the posting fails, the stock record stays added
                                                    ' because update has already run; only the
                                                    ' adjustment is reported as failed.
                                                    If oStockPost.Update Then
                                                        SubWriteImport("Opening stock adjustment posted", strFields(frmStockStructure.TxtSFProductCode.Text), strFields(frmStockStructure.TxtSFDescription.Text))

                                                    Else
                                                        SubWriteError("Opening stock adjustment failed  ", lngLineNo, frmStockStructure.txtSFOpeningQty.Text)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Else
                        SubWriteImport("Stock record Amended", strFields(frmStockStructure.TxtSFProductCode.Text), strFields(frmStockStructure.TxtSFDescription.Text))
                    End If
                Catch x As Exception
                    ' The column argument is always the stock-code column, whichever step inside
                    ' the Try actually failed.
                    SubWriteError("Stock update failed", lngLineNo, frmStockStructure.TxtSFProductCode.Text)

                End Try


                ' Value was already set to this line number at the top of the pass, so these calls
                ' only refresh the display before the next line.
                Application.DoEvents()
                PrgBar.Refresh()
                Application.DoEvents()
                PrgBar.Value = lngLineNo
            End While

            Try
                ' On the normal path the reader is closed here, inside the outer Try.
                sr.Close()
            Catch x As Exception

            End Try
        Catch q As Exception
            ' An exception escaping the loop is reported once with its message and no line number,
            ' and the remaining lines are not processed. Examples are a column box that does not
            ' convert to an index, or a line with more than 400 fields.
            SubWriteError(q.Message, "", "")
        End Try

        Try
            ' Closing again covers the path where the outer Catch ran before the close above. A
            ' second Close on a StreamReader is allowed, and the Try guards any other failure.
            sr.Close()
        Catch x As Exception

        End Try

        PrgBar.Visible = False

' Reached after the normal end and from a failed file open. The structure form made for this run
' is closed, and the stock record, sales record and reader references are cleared. The other
' record objects created at the start are not cleared here.
close:
        frmStockStructure.Close()
        oStockRecord = Nothing

        oSalesRecord = Nothing

        sr = Nothing
        oStockRecord = Nothing

    End Sub
End Class
