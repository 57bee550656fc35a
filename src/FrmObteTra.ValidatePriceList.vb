' Checks a comma-delimited price list file row by row and reports each problem through
' SubWriteError; it does not write any price data. Column positions come from the text boxes of a
' new price list structure form, and customer and stock codes are checked against Sage 50 through
' oSalesRecord and oStockRecord. The file is read twice: the first pass only counts lines for the
' progress bar, and the second skips heading lines, splits each record into strHold and runs the
' checks. The customer lookup supplies the currency number that the currency check compares
' against, so the customer check must stay ahead of the currency check. The shared record objects
' and the form are released at CloseandExit on every exit path except the batch logon failure.
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Globalization.CultureInfo
Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Errors carry intCnt as the row number, which is the physical line number in the file,
    ''' heading lines included.
    ''' </summary>
    Sub fValidatePriceListFile()


        'Purpose : Validate Price list file
        'Fields MUST be comma delineated
        Dim intHold, intCnt As Integer
        ' Fields go into index 1 upward, so a column number from the structure form is used
        ' directly as the index. A record with more than 400 fields throws, and the outer Catch
        ' ends the loop.
        Dim strHold(400) As String
        Dim strRecord As String
        Dim strField As String
        Dim srPricingFile As StreamReader
        Dim bPricingFileOpen As Boolean
        Dim strFld As String
        Dim bGoodPrice, b As Boolean
        Dim strCurrentImportFileName As String
        Dim strCurrentImportPath As String

        Dim intfieldToImport As Integer
        '''''''''''my over rides
        Dim bDebugMode As Boolean
        bDebugMode = False
        ' This instance is created here and closed at CloseandExit. Every column position below is
        ' read from its text boxes.
        Dim frmPricing As New frmPriceListStructure
        Dim bFrmLibraryOpen As Boolean = False
        Dim bFrmPricingOpen As Boolean = False
        Dim bSDOOpen As Boolean = False
        Dim bScriptBOpen As Boolean = False
        Dim bWSOpen As Boolean = False
        ' opened = false
        'closed = true
        Dim lngRowCnt As Long = 0
        Dim strRecordCreated As String = ""
        Dim strSummaryImportErr As String = ""

        Dim decTmpPrice As Decimal = 0

        Dim bCustomerFound As Boolean = False
        ' Holds the customer's CURRENCY value. It is only set when the customer lookup succeeds.
        Dim bCurrencyNo As Integer = 0
        Dim bPriceIsNotNumeric As Boolean = False
        Dim bSalespriceDefined As Boolean = False
        Dim bSalesPriceOK As Boolean = False

        Dim lDeliveryCharge As Decimal = 0
        Dim dDiscountAmout As Decimal = 0

        '''''''''''here to end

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

        Dim strAlternateReference As String
        Dim strAddress As String
        Dim strPreviousCustomer As String
        Dim strCustomer As String

        Dim bRecordFound As Boolean
        Dim bCustomerLocked As Boolean

        strAlternateReference = ""
        strAddress = ""
        strPreviousCustomer = ""
        strCustomer = ""
        strCurrentImportFileName = ""
        strCurrentImportPath = ""

        bRecordFound = False
        bCustomerLocked = False
        Try

            ' Both record objects are reused for every row. A field value is set and then
            ' Find(False) is called for each lookup.
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oStockRecord = oWS.CreateObject("StockRecord")

        Catch ex As Exception
            ' In batch mode the failure goes to the import error log and to a CSV file, and the
            ' routine returns at once. Otherwise the error is reported and validation continues,
            ' so later lookups may fail inside the outer Try.
            If bBatchInProgress Then
                'UPDATE FILE
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim strPath As String
                Dim swOutputFile As StreamWriter
                Dim stroutputline As String = ""
                strPath = ""


                ' The file name ends with year, month, day, hour, minute and second, joined
                ' without separators or zero padding.
                strPath = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(System.DateTime.Today) & Month(System.DateTime.Now) & System.DateTime.Now.Day & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & ".CSV"

                swOutputFile = New StreamWriter(strPath)

                stroutputline = "Unable to connect to Sage 50"
                swOutputFile.WriteLine(stroutputline)
                ' The second line of the failure file is the last error text reported by oSDO.
                swOutputFile.WriteLine(oSDO.LastError.text)
                swOutputFile.Close()
                swOutputFile.Dispose()
                swOutputFile = Nothing

                Exit Sub

            Else
                SubWriteError("Cannot set data objects - connection to Sage failed", intCnt, "")
            End If
        End Try

        'open pricing file for data derivation
        Try
            ' Encoding.Default reads the file in the system's default code page rather than
            ' assuming UTF-8.
            srPricingFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

        Catch ex As System.Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo CloseandExit
        End Try

        ' The first pass only counts lines so the progress bar maximum can be set. The reader is
        ' then closed and a new one is opened for the real pass.
        Try  'ok now what I need to do is to find out how many records I have in the import file

            Do While srPricingFile.EndOfStream <> True
                strRecord = srPricingFile.ReadLine()
                lngRowCnt = lngRowCnt + 1
            Loop
            srPricingFile.Close()

        Catch ex As Exception
            srPricingFile.Close()
            SubWriteError("Unable to read file   " & TxtFileToImport.Text & "   " & ex.Message, "", "")
            GoTo CloseandExit
        End Try



        ' An empty file is reported but not treated as fatal; the second pass simply finds no
        ' records.
        If lngRowCnt = 0 Then
            SubWriteError("File is empty ", "", "")
        End If
        ' The maximum includes heading lines, and intCnt counts them too, so PrgBar.Value never
        ' passes the maximum on a normal run.
        PrgBar.Maximum = lngRowCnt
        PrgBar.Visible = True


        Try
            'open pricing file for data derivation
            srPricingFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

            ' Because heading lines are counted, with one heading line the first data row is
            ' reported as row 2.
            intCnt = 0 'for errors
            intHold = 0

            'ok intialise variable and prime file
            If IsNumeric(frmPricing.TxtNoOfHeadingLines.Text) Then
                If frmPricing.TxtNoOfHeadingLines.Text <> "0" Then
                    For intHold = 1 To CInt(frmPricing.TxtNoOfHeadingLines.Text)
                        strRecord = srPricingFile.ReadLine()
                        intCnt = intCnt + 1
                    Next
                End If
            End If
            Do While srPricingFile.EndOfStream <> True
                intCnt = intCnt + 1
                strRecord = ""
                strField = ""
                intHold = 0
                ' Clears indices 1 to 400 so that fields left over from a longer previous record
                ' cannot be read as part of this one.
                Array.Clear(strHold, 1, 400)
                ' Reset for each row so the currency check never uses a customer found on an
                ' earlier row.
                bCustomerFound = False
                'UPDATE LABEL AND PROGRESS BAR
                LblSummary.Text = "Summary : Validating Record " & Str(intCnt)
                Application.DoEvents()
                ' The bar is updated before the line is read, so the displayed row is the one
                ' being validated.
                PrgBar.Value = intCnt
                PrgBar.Refresh()
                Application.DoEvents()

                strRecord = srPricingFile.ReadLine()

                'All variables must point to field number in the impoprt file.
                'Parse the record
                If Len(strRecord) > 0 Then
                    If Len(strRecord) > 0 Then

                        ' The splitting below treats every remaining comma as a delimiter, so
                        ' ParseCommasInQuotes runs first.
                        strRecord = ParseCommasInQuotes(strRecord)
                    End If

                    ' Example: "A,,12.5" gives strHold(1) = "A", strHold(2) = "" and strHold(3) =
                    ' "12.5". The first comma stores "A", the second stores the empty field, and
                    ' the last field is stored after the loop.
                    For intChr As Integer = 1 To Len(strRecord)
                        If Mid(strRecord, intChr, 1) = "," Then
                            'note comma as delimiter
                            intHold = intHold + 1
                            strHold(intHold) = strField
                            strField = ""
                        Else
                            strField = strField & Mid(strRecord, intChr, 1)
                        End If
                    Next
                    ' The final field has no comma after it, so it is stored here. A record ending
                    ' in a comma therefore gets an empty last field.
                    intHold = intHold + 1
                    strHold(intHold) = strField
                    decTmpPrice = 0
                    bSalesPriceOK = True


                    ' Each column check follows the same order: a position is configured, the
                    ' value is present, then length or format is checked. CInt on a non-numeric
                    ' position throws, and the outer Catch then stops the whole file with one
                    ' message.
                    If IsDBNull(frmPricing.TxtPLPriceListCode.Text) Then
                        SubWriteError("Must specify location of price list code in file   ", CStr(intCnt), "")
                    Else
                        If frmPricing.TxtPLPriceListCode.Text = Nothing Then
                            SubWriteError("Must specify location of price list code   ", CStr(intCnt), "")
                        Else
                            If Len(frmPricing.TxtPLPriceListCode.Text) = 0 Then
                                SubWriteError("Must specify location of price list code in file   ", CStr(intCnt), "")
                            Else
                                If Len(strHold(CInt(frmPricing.TxtPLPriceListCode.Text))) = 0 Then
                                    SubWriteError("Price List code not supplied  ", CStr(intCnt), frmPricing.TxtPLPriceListCode.Text)
                                Else
                                    ' Price list codes longer than 8 characters are rejected. This
                                    ' length is measured untrimmed, unlike the customer, stock and
                                    ' currency checks.
                                    If Len(strHold(CInt(frmPricing.TxtPLPriceListCode.Text))) > 8 Then
                                        SubWriteError("Price List ref cannot be more than 8 characters  ", CStr(intCnt), frmPricing.TxtPLPriceListCode.Text)
                                    Else
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmPricing.TxtPLPrice.Text) Then
                        SubWriteError("Must specify location of price in file   ", CStr(intCnt), "")
                    Else
                        If frmPricing.TxtPLPrice.Text = Nothing Then
                            SubWriteError("Must specify location of price    ", CStr(intCnt), "")
                        Else
                            If Len(frmPricing.TxtPLPrice.Text) = 0 Then
                                SubWriteError("Must specify location of price in file   ", CStr(intCnt), "")
                            Else
                                If Len(strHold(CInt(frmPricing.TxtPLPrice.Text))) = 0 Then
                                    SubWriteError("Price not supplied  ", CStr(intCnt), frmPricing.TxtPLPrice.Text)
                                Else
                                    ' IsNumeric follows the current culture, so decimal and
                                    ' thousands separators are read in the machine's format.
                                    If Not IsNumeric(strHold(CInt(frmPricing.TxtPLPrice.Text))) Then
                                        SubWriteError("Price must be numeric  ", CStr(intCnt), frmPricing.TxtPLPrice.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The customer column is optional. When no position is given, bCustomerFound
                    ' stays False and the currency comparison is skipped.
                    If IsDBNull(frmPricing.TxtPLCustomerCode.Text) Then
                    Else
                        If frmPricing.TxtPLCustomerCode.Text = Nothing Then
                        Else
                            If Len(frmPricing.TxtPLCustomerCode.Text) = 0 Then
                                SubWriteError("Must specify location of customer account ref in file   ", CStr(intCnt), "")
                            Else
                                If Len(strHold(CInt(frmPricing.TxtPLCustomerCode.Text))) = 0 Then
                                    SubWriteError("customer Account Ref not supplied  ", CStr(intCnt), frmPricing.TxtPLCustomerCode.Text)
                                Else
                                    If Len(Trim(strHold(CInt(frmPricing.TxtPLCustomerCode.Text)))) > 8 Then
                                        SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", CStr(intCnt), frmPricing.TxtPLCustomerCode.Text)

                                    Else

                                        oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strHold(CInt(frmPricing.TxtPLCustomerCode.Text)))
                                        ' Find(False) looks up the account by the ACCOUNT_REF just
                                        ' set. Only on success is the customer's currency
                                        ' captured.
                                        If oSalesRecord.Find(False) Then
                                            bCustomerFound = True
                                            bCurrencyNo = oSalesRecord.fields.item("CURRENCY").value
                                        Else
                                            SubWriteError("Customer Account Ref does not exist in Sage 50   " & Trim(strHold(CInt(frmPricing.TxtPLCustomerCode.Text))), CStr(intCnt), frmPricing.TxtPLCustomerCode.Text)
                                            bCustomerFound = False
                                        End If


                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmPricing.TxtPLProductCode.Text) Then
                        SubWriteError("Must specify location of product code in file   ", CStr(intCnt), "")
                    Else
                        If frmPricing.TxtPLProductCode.Text = Nothing Then
                            SubWriteError("Must specify location of product in file   ", CStr(intCnt), "")

                        Else
                            If Len(frmPricing.TxtPLProductCode.Text) = 0 Then
                                SubWriteError("Must specify location of sage product code in file   ", CStr(intCnt), "")
                            Else
                                If Len(strHold(CInt(frmPricing.TxtPLProductCode.Text))) = 0 Then
                                    SubWriteError("Stock code not supplied  ", CStr(intCnt), frmPricing.TxtPLProductCode.Text)
                                Else
                                    ' Stock codes are allowed up to 30 characters after trimming,
                                    ' compared with 8 for account refs.
                                    If Len(Trim(strHold(CInt(frmPricing.TxtPLProductCode.Text)))) > 30 Then
                                        SubWriteError("Stock code  cannot be larger than 30 characters   ", CStr(intCnt), frmPricing.TxtPLProductCode.Text)


                                    Else

                                        oStockRecord.Fields.item("STOCK_CODE").Value = Trim(strHold(CInt(frmPricing.TxtPLProductCode.Text)))
                                        If oStockRecord.Find(False) Then
                                        Else
                                            SubWriteError("Stock code does not exist in Sage 50   " & Trim(strHold(CInt(frmPricing.TxtPLProductCode.Text))), CStr(intCnt), frmPricing.TxtPLProductCode.Text)
                                            ' A missing stock code also clears bCustomerFound,
                                            ' which suppresses the currency comparison for this
                                            ' row.
                                            bCustomerFound = False
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Currency is optional in the same way as the customer column and is only
                    ' checked when a position is given.
                    If IsDBNull(frmPricing.TxtPLCurrency.Text) Then
                    Else
                        If frmPricing.TxtPLCurrency.Text = Nothing Then
                        Else
                            If Len(frmPricing.TxtPLCurrency.Text) = 0 Then
                                SubWriteError("Must specify location of currency in file   ", CStr(intCnt), "")
                            Else
                                If Len(strHold(CInt(frmPricing.TxtPLCurrency.Text))) = 0 Then
                                    SubWriteError("currency not supplied  ", CStr(intCnt), frmPricing.TxtPLCurrency.Text)
                                Else
                                    If Len(Trim(strHold(CInt(frmPricing.TxtPLCurrency.Text)))) > 8 Then
                                        SubWriteError("Currency cannot be larger than 8 characters   ", CStr(intCnt), frmPricing.TxtPLCurrency.Text)


                                    Else


                                        If Not IsNumeric(Trim(strHold(CInt(frmPricing.TxtPLCurrency.Text)))) Then


                                            SubWriteError("Currency must be numeric   ", CStr(intCnt), frmPricing.TxtPLCurrency.Text)
                                        Else
                                            'ok only check currency no if customer Is found
                                            If bCustomerFound Then
                                                ' The file's currency number must be one more than
                                                ' the customer's CURRENCY value. A customer with 0
                                                ' needs 1 in the file, and one with 2 needs 3.
                                                If Not (bCurrencyNo + 1 = CInt(Trim(strHold(CInt(frmPricing.TxtPLCurrency.Text))))) Then
                                                    SubWriteError("Price List currency number does not match customer currency in Sage 50   ", CStr(intCnt), frmPricing.TxtPLCurrency.Text)

                                                End If

                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Yields to the UI after each record so the form stays responsive during long
                    ' files.
                    Application.DoEvents()
                End If
                PrgBar.Refresh()

                Application.DoEvents()
                PrgBar.Value = intCnt

            Loop
            ' The reader is closed here after a normal pass. The Close at the later Try also runs
            ' after an exception, and any error from closing is ignored.
            Try

                srPricingFile.Close()

            Catch ex As System.Exception
            End Try
        Catch ex As Exception
            SubWriteError(ex.Message, "", "")
        End Try
        Try

            srPricingFile.Close()

        Catch ex As System.Exception
        End Try


        PrgBar.Visible = False
' A failure opening or counting the file jumps here, which skips hiding the progress bar.
CloseandExit:

        ' The structure form is closed and the shared Sage record references are cleared, so a
        ' later run must create them again.
        frmPricing.Close()
        oPriceListRecord = Nothing
        oPriceRecord = Nothing
        oStockRecord = Nothing
        oSalesRecord = Nothing
        srPricingFile = Nothing


    End Sub

End Class
