' Validates a comma-separated purchase order import file against the column layout in a new
' FrmPurchaseOrderStructure instance and against Sage 50 records, reporting each problem through
' SubWriteError and carrying on. The method first creates the shared data objects from oWS and
' reads the base currency and special-codes setting. It then reads the file once to size the
' progress bar and a second time to validate it. Each non-blank record is split into
' strArrayLineItems, checked field by field with lookups into supplier, stock, nominal, project,
' cost code, courier and order records, and compared with earlier records sharing its grouping
' key.
Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no return value; its only output is the error rows written through SubWriteError, or
    ''' through SubWriteImportError plus a separate file when the data objects cannot be created
    ''' during a batch. The data object fields released at the end are set to Nothing, so code that
    ''' runs after this must create them again before using them.
    ''' </summary>
    Sub fValidatePurchaseOrderFile()
        ' Counts every physical line read, heading lines and blank lines included, so the number
        ' passed to SubWriteError is the line's position in the file counting from 1; it also
        ' drives PrgBar.Value.
        Dim intRecordNoToProcess As Integer
        ' Number of fields in the current record; the heading-skip loop also uses it as its
        ' counter before the main loop resets it to 0 for each record.
        Dim intNLines As Integer
        ' Holds the fields of the current record at indexes 1 to intNLines; index 0 is never
        ' written. A record with more than 400 separators overflows the array, and the exception
        ' lands in the outer Catch, which stops validation of the rest of the file. The array is
        ' cleared for each record, so slots above intNLines are empty.
        Dim strArrayLineItems(400) As String
        Dim strLineInput As String
        Dim fsFileToImport As StreamReader
        Dim blnNoDataForThisImport As Boolean
        Dim strElement As String
        ' curLineUnitPrice, curDiscountValue and curQuantity are reset for each record and feed
        ' the discount checks near the end of the loop.
        Dim curLineUnitPrice As Decimal
        Dim curDiscountValue As Decimal
        Dim curQuantity As Decimal
        ' The S3 flag is the one that makes the line VAT value and the line tax code mandatory
        ' further down.
        Dim blnS1Line As Boolean = False
        Dim blnS2Line As Boolean = False
        Dim blnS3Line As Boolean = False
        ' Holds the grouping key (strLinePONo) of the previous non-blank record; a different key
        ' on the next record starts a new order group.
        Dim strLastSupplierNo As String = ""
        ' strLastAccountRef, strLastOrderDate and strLastPONo hold the values already seen in the
        ' current group; an empty string means nothing is recorded yet, and the next record fills
        ' it in before comparing.
        Dim strLastAccountRef As String = ""
        Dim strLastOrderDate As String = ""
        ' Set from the order date column whenever that value is non-empty, before the date is
        ' validated, and kept across records until another non-empty value replaces it.
        Dim strOrderDate As String = ""
        ' strSupplierAccountNo and strSORDORDy also survive from one record to the next; they are
        ' only overwritten when a record supplies an account ref of at most 8 trimmed characters
        ' or a numeric PO number.
        Dim strSupplierAccountNo As String = ""
        Dim strSORDORDy As String = ""
        Dim strLastPONo As String = ""
        Dim blnDescriptionsByAccountReference As Boolean = False
        Dim blnStockCodeFound As Boolean = False
        ' intSupplierCurrency and intBaseCurrency are compared to decide whether the supplier's
        ' currency record must carry an exchange rate.
        Dim intSupplierCurrency As Integer = 0
        Dim intBaseCurrency As Integer = 0
        Dim blnValidOrderLine As Boolean = False
        Dim blnSpecificBankAccountCode As Boolean = False
        Dim blnContinuationLine As Boolean = True
        Dim strLinePONo As String = ""
        ' A fresh form instance whose text boxes supply the column positions read below; each text
        ' box holds a field number within the split record, and the form is closed at the end of
        ' the method.
        Dim frmPOStructure As New FrmPurchaseOrderStructure
        Dim blnProject As Boolean = False
        Dim blnSpaceInProject As Boolean = False
        Dim blnPurchaseRecordFound As Boolean = False
        ' Used only as the line count from the first pass, which becomes PrgBar.Maximum.
        Dim lngOrderNumber As Long = 0
        Dim curPPINUP As Decimal
        Dim blnSpecialCodesEnabled As Boolean = False
        ' Set for an S3 code or for a stock item whose ITEM_TYPE is 2; it makes a description and
        ' a configured unit price column mandatory.
        Dim blnSorC As Boolean = False
        Dim blnCommentLine As Boolean = False
        Dim intProjectRefPointer As Integer

        ' The objects created here are not declared in this method; every lookup below depends on
        ' them, so this block runs before the file is opened.
        Try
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
            ' Opens the setup data and reads its first record to get the base currency and the
            ' special-codes setting.
            oSetupData.open(0)
            oSetupData.Read(1)
            intBaseCurrency = oSetupData("BASE_CURRENCY").value
            ' Only a value of 1 enables special codes; any other value leaves S1, S2 and S3
            ' product codes reported as errors further down.
            If oSetupData("INV_SHOW_SPECIAL_CODES").value = 1 Then blnSpecialCodesEnabled = True
            ' The setup object is closed and released straight away because only the two values
            ' above are needed from it.
            oSetupData.close()
            oSetupData = Nothing
            oHeaderData = oWS.CreateObject("HeaderData")
            oPOPPost = oWS.CreateObject("POPPost")
            oCustPricing = oWS.CreateObject("Pricing")
            oCourierWWWData = oWS.createobject("CourierWWWData")
        Catch ex As Exception

            ' In a batch run the failure goes to the import error log and to a separate file, and
            ' the method exits; interactively it is reported through SubWriteError and the method
            ' carries on to the file checks.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim excFile As String = ""
                Dim excRecord As String = ""
                ' The file name joins year, month, day, hour, minute and second with no separators
                ' or zero padding, under a Logon Failures folder below the failed-files path;
                ' StreamWriter does not create that folder, so it has to exist already.
                excFile = Me.TxtBoxFailedPath.Text & "\Logon Failures\" & "Unable set data objects - connection to Sage failed " & Year(Date.Today) _
             & Month(Date.Now) & Microsoft.VisualBasic.DateAndTime.Day(Date.Now) & Microsoft.VisualBasic.DateAndTime.Hour(Date.Now) & Minute(Date.Now) & Second(Date.Now) & ".CSV"
                Dim swSwap As New StreamWriter(excFile)
                excRecord = "Unable to connect to Sage 50"
                swSwap.WriteLine(excRecord)
                ' The second line of the file carries the text of oSDO.LastError so the cause of
                ' the failure sits next to the message.
                swSwap.WriteLine(oSDO.LastError.text)
                swSwap.Close()
                swSwap.Dispose()
                swSwap = Nothing
                Exit Sub
            Else
                ' The record number is still 0 here because no line has been read yet.
                SubWriteError("Cannot set data objects - connection to Sage failed", intRecordNoToProcess, "")
            End If

        End Try
        Try
            ' This first open is only for counting lines; a file that cannot be opened jumps
            ' straight to NoData, skipping the progress bar and the record loop.
            fsFileToImport = New StreamReader(TxtFileToImport.Text)
        Catch ex As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo NoData
        End Try
        'check if file has no data
        Try
            ' Counts lines so the progress bar can be sized; a read error is swallowed, leaving
            ' the count at whatever was reached before it.
            Do While Not fsFileToImport.EndOfStream
                lngOrderNumber = lngOrderNumber + 1
                strLineInput = fsFileToImport.ReadLine()
            Loop
            ' The counting reader is closed before the file is opened again for validation.
            fsFileToImport.Close()
        Catch ex As Exception

        End Try
        ' An empty file is reported but not treated as fatal; the second pass simply finds nothing
        ' to read.
        If lngOrderNumber = 0 Then
            SubWriteError("File is empty ", "", "")
        End If
        ' Each line read in the second pass raises PrgBar.Value by one, so this count keeps Value
        ' within Maximum as long as the file does not change between the two passes.
        PrgBar.Maximum = lngOrderNumber
        PrgBar.Visible = True
        Try

            ' Reopened with System.Text.Encoding.Default, unlike the counting pass, so the
            ' characters whose lengths are checked below come from that encoding.
            fsFileToImport = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            intRecordNoToProcess = 0
            intNLines = 0
            'added to skip heading lines
            If IsNumeric(frmPOStructure.TxtNoOfHeadingLines.Text) Then
                ' A non-numeric or 0 setting skips nothing; otherwise that many lines are read and
                ' discarded, each still counted so later line numbers match the file. A decimal
                ' setting is rounded by CInt, and a setting larger than the file leaves ReadLine
                ' returning Nothing and the loop below never running.
                If frmPOStructure.TxtNoOfHeadingLines.Text <> "0" Then
                    For intNLines = 1 To CInt(frmPOStructure.TxtNoOfHeadingLines.Text)
                        strLineInput = fsFileToImport.ReadLine()
                        intRecordNoToProcess = intRecordNoToProcess + 1
                    Next
                End If
            End If
            While fsFileToImport.EndOfStream = False
                intRecordNoToProcess = intRecordNoToProcess + 1
                strLineInput = ""
                strElement = ""
                intNLines = 0
                Array.Clear(strArrayLineItems, 0, strArrayLineItems.Length)
                ' The label, progress bar and DoEvents calls keep the form repainting during long
                ' files; DoEvents also lets other UI events run in the middle of validation.
                LblSummary.Text = "Summary : Validating Record " & Str(intRecordNoToProcess)
                Application.DoEvents()
                PrgBar.Value = intRecordNoToProcess
                PrgBar.Refresh()
                Application.DoEvents()
                strLineInput = fsFileToImport.ReadLine()
                ' Blank lines are counted but skip every check, so they neither report errors nor
                ' change the grouping state carried between records.
                If Len(strLineInput) > 0 Then

                    ' The line is passed through ParseCommasInQuotes first, and only its result is
                    ' split; the loop below treats each remaining comma as a separator and keeps
                    ' spaces and quote characters as part of the field.
                    If Len(strLineInput) > 0 Then strLineInput = ParseCommasInQuotes(strLineInput)
                    'Items deliniated by , character
                    For intOrderLinePointer As Integer = 1 To Len(strLineInput)
                        ' The split walks the text one character at a time: for A,B,,C fields 1 to
                        ' 4 become A, B, an empty string and C, and intNLines reaches 4 once the
                        ' last item is stored after the loop.
                        If Mid(strLineInput, intOrderLinePointer, 1) = "," Then
                            intNLines = intNLines + 1
                            strArrayLineItems(intNLines) = strElement
                            strElement = ""
                        Else
                            strElement = strElement & Mid(strLineInput, intOrderLinePointer, 1)
                        End If
                    Next
                    'catch last item
                    intNLines = intNLines + 1
                    ' A trailing comma still yields a final empty field, so A,B, produces three
                    ' fields with the third empty.
                    strArrayLineItems(intNLines) = strElement
                    'Begin processing

                    blnNoDataForThisImport = True
                    ' Per-record figures and flags are reset here; the account, order date and PO
                    ' number variables are not reset, which is what lets the grouping comparison
                    ' see values left by earlier records.
                    curPPINUP = 0
                    blnContinuationLine = True
                    blnSpecificBankAccountCode = False
                    curDiscountValue = 0
                    curLineUnitPrice = 0
                    curQuantity = 0
                    blnValidOrderLine = False
                    strLinePONo = ""
                    'Sort out grouping for the line
                    If IsDBNull(frmPOStructure.TxtIFGrouping1) Then
                    ElseIf frmPOStructure.TxtIFGrouping1.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFGrouping1.Text) = 0 Then
                    Else
                        ' Column settings are text used directly as array indexes and converted to
                        ' Integer implicitly; a non-numeric setting or one above 400 throws, and
                        ' the outer Catch then ends validation of the whole file. A setting beyond
                        ' the last field of this record simply reads an empty slot.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFGrouping1.Text)) = 0 Then
                        Else
                            ' The grouping key is the trimmed values of up to five configured
                            ' columns joined with no separator, so columns holding PO12 and ACME
                            ' give PO12ACME; empty columns add nothing, and A with BC gives the
                            ' same key as AB with C.
                            strLinePONo = strLinePONo & Trim(strArrayLineItems(frmPOStructure.TxtIFGrouping1.Text))
                        End If
                    End If
                    If IsDBNull(frmPOStructure.TxtIFGrouping2) Then
                    ElseIf frmPOStructure.TxtIFGrouping2.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFGrouping2.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFGrouping2.Text)) = 0 Then
                        Else
                            strLinePONo = strLinePONo & Trim(strArrayLineItems(frmPOStructure.TxtIFGrouping2.Text))
                        End If
                    End If
                    If IsDBNull(frmPOStructure.TxtIFGrouping3) Then
                    ElseIf frmPOStructure.TxtIFGrouping3.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFGrouping3.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFGrouping3.Text)) = 0 Then
                        Else
                            strLinePONo = strLinePONo & Trim(strArrayLineItems(frmPOStructure.TxtIFGrouping3.Text))
                        End If
                    End If
                    If IsDBNull(frmPOStructure.TxtIFGrouping4) Then
                    ElseIf frmPOStructure.TxtIFGrouping4.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFGrouping4.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFGrouping4.Text)) = 0 Then
                        Else
                            strLinePONo = strLinePONo & Trim(strArrayLineItems(frmPOStructure.TxtIFGrouping4.Text))
                        End If
                    End If
                    If IsDBNull(frmPOStructure.TxtIFGrouping5) Then
                    ElseIf frmPOStructure.TxtIFGrouping5.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFGrouping5.Text) = 0 Then
                    Else

                        If Len(strArrayLineItems(frmPOStructure.TxtIFGrouping5.Text)) = 0 Then
                        Else
                            strLinePONo = strLinePONo & Trim(strArrayLineItems(frmPOStructure.TxtIFGrouping5.Text))
                        End If
                    End If
                    ' The Last values are filled from the current ones when still empty, which
                    ' happens on the first record after a group starts; at this point the current
                    ' ones still hold what earlier records left, because this record's account,
                    ' date and PO number are read further down.
                    If strLastAccountRef = "" Then strLastAccountRef = strSupplierAccountNo
                    If strLastPONo = "" Then strLastPONo = strSORDORDy
                    If strLastOrderDate = "" Then strLastOrderDate = strOrderDate
                    ' A new key starts a new group and clears the Last values; with no grouping
                    ' columns configured every key is empty, equal to the initial empty
                    ' strLastSupplierNo, so the whole file is checked as one group.
                    If strLinePONo <> strLastSupplierNo Then
                        strLastSupplierNo = strLinePONo
                        strLastAccountRef = ""
                        strLastOrderDate = ""
                        strLastPONo = ""
                    Else

                        ' Because the Last values trail the current ones by one record, a change
                        ' inside a group surfaces while a later record of that group is processed,
                        ' or in the final check after the loop. With accounts A, B, B on three
                        ' records of one group, the mismatch is reported against the third line.
                        If strLastAccountRef <> strSupplierAccountNo Then
                            SubWriteError("Cannot have different supplier accounts on the same order  ", intRecordNoToProcess, frmPOStructure.TxtIFAccountReference.Text)
                        End If
                        If strLastOrderDate <> strOrderDate Then
                            SubWriteError("Cannot have different order dates on the same order  ", intRecordNoToProcess, frmPOStructure.TxtIFDate.Text)
                        End If
                        If strLastPONo <> strSORDORDy Then
                            SubWriteError("Cannot have different order numbers on the same order  ", intRecordNoToProcess, frmPOStructure.TxtIFPONo.Text)
                        End If
                        ' The Last values then move forward to whatever the current variables
                        ' hold, ready for the next record of the same group.
                        strLastOrderDate = strOrderDate
                        strLastPONo = strSORDORDy
                        strLastAccountRef = strSupplierAccountNo
                    End If
                    'supplier contact
                    If IsDBNull(frmPOStructure.txtIFSupplierContact) Then
                    ElseIf frmPOStructure.txtIFSupplierContact.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.txtIFSupplierContact.Text) = 0 Then
                    Else
                        ' A value of spaces only counts as absent, but the 30-character limit is
                        ' measured on the untrimmed value, so surrounding spaces count toward it.
                        If Len(Trim(strArrayLineItems(frmPOStructure.txtIFSupplierContact.Text))) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.txtIFSupplierContact.Text)) > 30 Then
                                SubWriteError("supplier contact cannot be more than 30 characters   ", intRecordNoToProcess, frmPOStructure.txtIFSupplierContact.Text)
                            End If
                        End If
                    End If
                    'supplier order number
                    If IsDBNull(frmPOStructure.TxtIFSupplierOrderNo) Then
                    ElseIf frmPOStructure.TxtIFSupplierOrderNo.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFSupplierOrderNo.Text) = 0 Then
                    Else
                        ' Same pattern as the contact check, with a 60-character limit on the
                        ' untrimmed supplier order number.
                        If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFSupplierOrderNo.Text))) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFSupplierOrderNo.Text)) > 60 Then
                                SubWriteError("supplier ordernumber cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFSupplierOrderNo.Text)
                            End If
                        End If
                    End If
                    ' Analysis fields 1 to 3 each allow up to 30 characters; unlike the contact
                    ' check, a value of spaces only is still measured rather than skipped.
                    If IsDBNull(frmPOStructure.txtIFAnalysis1) Then
                    ElseIf frmPOStructure.txtIFAnalysis1.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.txtIFAnalysis1.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.txtIFAnalysis1.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.txtIFAnalysis1.Text)) > 30 Then
                                SubWriteError("Analysis 1 cannot be more than 30 characters   ", intRecordNoToProcess, frmPOStructure.txtIFAnalysis1.Text)
                            End If
                        End If
                    End If
                    If IsDBNull(frmPOStructure.TxtIFAnalysis2) Then
                    ElseIf frmPOStructure.TxtIFAnalysis2.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFAnalysis2.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFAnalysis2.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFAnalysis2.Text)) > 30 Then
                                SubWriteError("Analysis 2 cannot be more than 30 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFAnalysis2.Text)
                            End If
                        End If
                    End If
                    If IsDBNull(frmPOStructure.txtIFAnalysis3) Then
                    ElseIf frmPOStructure.txtIFAnalysis3.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.txtIFAnalysis3.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.txtIFAnalysis3.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.txtIFAnalysis3.Text)) > 30 Then
                                SubWriteError("Analysis 3 cannot be more than 30 characters   ", intRecordNoToProcess, frmPOStructure.txtIFAnalysis3.Text)
                            End If
                        End If
                    End If
                    ' The supplier telephone value is limited to 30 characters of untrimmed text.
                    If IsDBNull(frmPOStructure.txtIFSupplierContact) Then
                    ElseIf frmPOStructure.TxtIFSupplierTelephoneNo.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFSupplierTelephoneNo.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFSupplierTelephoneNo.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFSupplierTelephoneNo.Text)) > 30 Then
                                SubWriteError("supplier telephone cannot be more than 30 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFSupplierTelephoneNo.Text)
                            End If
                        End If
                    End If

                    ' The reference is trimmed both for the emptiness test and for the 7-character
                    ' limit, so a value with padding around ABC counts as 3 characters.
                    If IsDBNull(frmPOStructure.TxtIFReference) Then
                    ElseIf frmPOStructure.TxtIFReference.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFReference.Text) = 0 Then
                    Else
                        If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFReference.Text))) = 0 Then
                        Else
                            If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFReference.Text))) > 7 Then
                                SubWriteError("Ref cannot be more than 7 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFReference.Text)
                            End If
                        End If
                    End If

                    'supplier account reference
                    blnDescriptionsByAccountReference = False
                    ' The account ref column is mandatory: an unconfigured column or an empty
                    ' value is reported on each non-blank record, and a value longer than 8
                    ' characters after trimming is reported without any lookup.
                    If IsDBNull(frmPOStructure.TxtIFAccountReference.Text) Then
                        SubWriteError("Must specify location of  Supplier account ref in file   ", intRecordNoToProcess, "")
                    ElseIf frmPOStructure.TxtIFAccountReference.Text = vbNullString Then
                        SubWriteError("Must specify location of Supplier account ref in file   ", intRecordNoToProcess, "")
                    ElseIf Len(frmPOStructure.TxtIFAccountReference.Text) = 0 Then
                        SubWriteError("Must specify location of Supplier account ref in file   ", intRecordNoToProcess, "")
                    Else
                        If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFAccountReference.Text))) = 0 Then
                            SubWriteError("Supplier Account Ref not supplied  ", intRecordNoToProcess, frmPOStructure.TxtIFAccountReference.Text)
                        Else
                            If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFAccountReference.Text))) > 8 Then
                                SubWriteError("Supplier Account Ref cannot be larger than 8 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFAccountReference.Text)
                            Else
                                ' Only an account ref that passes the length check updates
                                ' strSupplierAccountNo, which the grouping comparison reads on
                                ' later records.
                                strSupplierAccountNo = Trim(strArrayLineItems(frmPOStructure.TxtIFAccountReference.Text))
                                ' The trimmed ref is placed in account_ref and Find(False) looks
                                ' it up; oPurchaseRecord is read again by the supplier price
                                ' lookups below.
                                oPurchaseRecord.Fields.Item("account_ref").value = Trim(strArrayLineItems(frmPOStructure.TxtIFAccountReference.Text))
                                If oPurchaseRecord.Find(False) Then
                                    blnPurchaseRecordFound = True
                                    intSupplierCurrency = oPurchaseRecord.fields.item("CURRENCY").value
                                    ' A supplier in a currency other than the base one needs a
                                    ' non-zero exchange rate; the currency record read is the
                                    ' supplier's CURRENCY value plus one, so currency 2 reads
                                    ' record 3. Convert.ToByte throws for values outside 0 to 255,
                                    ' which ends validation through the outer Catch.
                                    If Not intSupplierCurrency = intBaseCurrency Then
                                        oCurrencyCodeData.Read(Convert.ToByte(oPurchaseRecord.Fields.Item("CURRENCY").Value) + 1)
                                        If oCurrencyCodeData.fields.item("EXCHANGE_RATE").value = 0 Then
                                            SubWriteError("Exchange rate must be set", intRecordNoToProcess, frmPOStructure.TxtIFAccountReference.Text)
                                        End If
                                    End If
                                Else
                                    SubWriteError("Supplier Account Ref does not exist in Sage 50   ", intRecordNoToProcess, frmPOStructure.TxtIFAccountReference.Text)
                                    blnPurchaseRecordFound = False
                                End If
                            End If
                        End If
                    End If

                    'product code
                    blnSorC = False
                    ' The product-type flags are cleared for each record so one line's special
                    ' code or comment status does not carry into the next.
                    blnCommentLine = False
                    blnS1Line = False
                    blnS2Line = False
                    blnS3Line = False
                    ' The product code column must be configured and filled in; each of these
                    ' reports is guarded by blnValidOrderLine, which is reset to False for each
                    ' record above.
                    If IsDBNull(frmPOStructure.TxtIFLineProductCode.Text) Then
                        If blnValidOrderLine = False Then
                            SubWriteError("Must specify location of product code in file  ", intRecordNoToProcess, "")
                        End If
                    ElseIf frmPOStructure.TxtIFLineProductCode.Text = vbNullString Then
                        If blnValidOrderLine = False Then
                            SubWriteError("Must specify location of product code in file   ", intRecordNoToProcess, "")
                        End If
                    ElseIf Len(Trim(frmPOStructure.TxtIFLineProductCode.Text)) = 0 Then
                        If blnValidOrderLine = False Then
                            SubWriteError("Must specify location of product code in file   ", intRecordNoToProcess, "")
                        End If
                    Else
                        If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFLineProductCode.Text))) = 0 Then
                            If blnValidOrderLine = False Then
                                SubWriteError("Line product code not supplied  ", intRecordNoToProcess, frmPOStructure.TxtIFLineProductCode.Text)
                            End If
                        Else
                            ' The 30-character limit applies to the untrimmed value, while the
                            ' code is trimmed and upper-cased before matching, so s3 and S3 are
                            ' treated alike.
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineProductCode.Text)) > 30 Then
                                SubWriteError("Product Code cannot be larger than 30 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFLineProductCode.Text)
                            Else
                                ' S1, S2 and S3 are accepted only when special codes are enabled
                                ' in setup and are not looked up in stock; M marks a comment line,
                                ' which relaxes the quantity and price checks; any other code must
                                ' exist as a stock record.
                                Select Case UCase(Trim(strArrayLineItems(frmPOStructure.TxtIFLineProductCode.Text)))
                                    Case "S1"
                                        blnS1Line = True
                                        If blnSpecialCodesEnabled = False Then
                                            SubWriteError("Product Code cannot be S1 - settings not set for speical codes   ", intRecordNoToProcess, frmPOStructure.TxtIFLineProductCode.Text)
                                        End If
                                    Case "S2"
                                        blnS2Line = True
                                        If blnSpecialCodesEnabled = False Then
                                            SubWriteError("Product Code cannot be S2 - settings not set for speical codes   ", intRecordNoToProcess, frmPOStructure.TxtIFLineProductCode.Text)
                                        End If
                                    Case "S3"
                                        blnS3Line = True
                                        If blnSpecialCodesEnabled = False Then
                                            SubWriteError("Product Code cannot be S3 - settings not set for speical codes   ", intRecordNoToProcess, frmPOStructure.TxtIFLineProductCode.Text)
                                        End If
                                        ' S3 is the special code that sets blnSorC, so S3 lines,
                                        ' like stock items of ITEM_TYPE 2, must carry a
                                        ' description and a configured unit price column.
                                        blnSorC = True
                                    Case "M"
                                        blnCommentLine = True
                                    Case Else
                                        ' The stock lookup uses the trimmed code; oStockRecord is
                                        ' read again for its STOCK_CODE by the supplier price
                                        ' lookups below.
                                        oStockRecord.Fields.Item("STOCK_CODE").value = Trim(strArrayLineItems(frmPOStructure.TxtIFLineProductCode.Text))
                                        If oStockRecord.Find(False) Then
                                            blnStockCodeFound = True
                                            blnPurchaseRecordFound = True
                                            ' A stock item with ITEM_TYPE 2 is handled like an S3
                                            ' line for the description and unit price rules.
                                            If oStockRecord.fields.item("ITEM_TYPE").value = 2 Then
                                                blnSorC = True
                                            End If
                                        Else
                                            SubWriteError("Product Code does not exist in Sage 50   ", intRecordNoToProcess, frmPOStructure.TxtIFLineProductCode.Text)
                                            blnPurchaseRecordFound = False
                                        End If
                                End Select
                            End If
                        End If
                    End If

                    'line quantity
                    If IsDBNull(frmPOStructure.TxtIFLineQuantity.Text) Then
                        ' The quantity column must be configured; an empty value is allowed only
                        ' on comment lines, a non-numeric value is reported even on comment lines,
                        ' and a numeric one is kept in curQuantity for the discount checks.
                        SubWriteError("Must specify location of Line quantity in file   ", intRecordNoToProcess, "")
                    ElseIf frmPOStructure.TxtIFLineQuantity.Text = vbNullString Then
                        SubWriteError("Must specify location of line quantity in file   ", intRecordNoToProcess, "")
                    ElseIf Len(frmPOStructure.TxtIFLineQuantity.Text) = 0 Then
                        SubWriteError("Must specify location of line quantity in file   ", intRecordNoToProcess, "")
                    Else
                        If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFLineQuantity.Text))) = 0 Then
                            If blnCommentLine = False Then
                                SubWriteError("Line quantity not supplied  ", intRecordNoToProcess, frmPOStructure.TxtIFLineQuantity.Text)
                            End If
                        Else
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFLineQuantity.Text)) = False Then
                                SubWriteError("Line quantity must be numeric  ", intRecordNoToProcess, frmPOStructure.TxtIFLineQuantity.Text)
                            Else
                                curQuantity = CDec(strArrayLineItems(frmPOStructure.TxtIFLineQuantity.Text))
                            End If
                        End If
                    End If

                    'line description
                    If IsDBNull(frmPOStructure.TxtIFLineDescription.Text) Then
                        ' A description is required only for comment lines, S3 lines, stock items
                        ' of ITEM_TYPE 2, or when blnValidOrderLine is set; for any other line a
                        ' missing column or empty value is accepted.
                        If blnValidOrderLine Or blnCommentLine Or blnSorC Then
                            SubWriteError("Must specify location of line description in file  ", intRecordNoToProcess, "")
                        End If
                    ElseIf frmPOStructure.TxtIFLineDescription.Text = vbNullString Then
                        If blnValidOrderLine Or blnCommentLine Or blnSorC Then
                            SubWriteError("Must specify location of line description in file  ", intRecordNoToProcess, "")
                        End If
                    ElseIf Len(frmPOStructure.TxtIFLineDescription.Text) = 0 Then
                        If blnValidOrderLine Or blnCommentLine Or blnSorC Then
                            SubWriteError("Must specify location of line description in file  ", intRecordNoToProcess, "")
                        End If
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineDescription.Text)) = 0 Then
                            If blnValidOrderLine Or blnCommentLine Or blnSorC Then
                                SubWriteError("Must specify location of line description in file  ", intRecordNoToProcess, "")
                            End If
                        Else
                            ' Any description that is supplied is limited to 60 characters,
                            ' whatever the line type.
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineDescription.Text)) > 60 Then
                                SubWriteError("Line Description cannot be larger than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFLineDescription.Text)
                            End If
                        End If
                    End If

                    'line unit price
                    If IsDBNull(frmPOStructure.TxtIFLineUnitPrice.Text) Then
                        ' With no unit price column, S3 and ITEM_TYPE 2 lines are reported; other
                        ' lines take the price from oCustPricing.supplierunitprice using the
                        ' account ref and stock code held in oPurchaseRecord and oStockRecord,
                        ' which are whatever those objects last held if this record's lookups
                        ' failed.
                        If blnValidOrderLine Or blnSorC Then
                            SubWriteError("Must specify location of line unit price in file  ", intRecordNoToProcess, "")
                        Else
                            curLineUnitPrice = oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value))
                        End If
                    ElseIf frmPOStructure.TxtIFLineUnitPrice.Text = vbNullString Then
                        If blnValidOrderLine Or blnSorC Then
                            SubWriteError("Must specify location of line unit price in file  ", intRecordNoToProcess, "")
                        Else
                            ' In this branch the fallback price is used only when
                            ' blnStockCodeFound and blnDescriptionsByAccountReference are both
                            ' True; otherwise the missing price is reported.
                            If blnStockCodeFound And blnDescriptionsByAccountReference Then
                                curLineUnitPrice = oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value))
                            Else
                                SubWriteError("Must specify line unit price in file  ", intRecordNoToProcess, "")
                            End If
                        End If
                    ElseIf Len(frmPOStructure.TxtIFLineUnitPrice.Text) = 0 Then
                        If blnValidOrderLine Or blnSorC Then
                            SubWriteError("Must specify location of line unit price in file  ", intRecordNoToProcess, "")
                        Else
                            curLineUnitPrice = oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value))
                        End If
                    Else
                        ' A configured column with an empty value falls back to the supplier price
                        ' in the same way, unless the line is S3 or ITEM_TYPE 2.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineUnitPrice.Text)) = 0 Then
                            If blnValidOrderLine Or blnSorC Then
                                SubWriteError("Must specify location of line unit price in file  ", intRecordNoToProcess, "")
                            Else
                                curLineUnitPrice = oCustPricing.supplierunitprice(CStr(oPurchaseRecord("Account_Ref").value), CStr(oStockRecord("STOCK_CODE").value))
                            End If
                        Else
                            ' A non-numeric price is ignored on comment lines, leaving
                            ' curLineUnitPrice at 0, and reported on any other line; a numeric
                            ' price is stored for the discount checks.
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFLineUnitPrice.Text)) = False Then
                                If blnCommentLine = False Then
                                    SubWriteError("Line unit price must be numeric  ", intRecordNoToProcess, frmPOStructure.TxtIFLineUnitPrice.Text)
                                End If
                            Else
                                curLineUnitPrice = CDec(strArrayLineItems(frmPOStructure.TxtIFLineUnitPrice.Text))
                            End If
                        End If
                    End If
                    ' Yields to the message loop once more partway through the record's checks.
                    Application.DoEvents()

                    'Project reference
                    '*********************************************************************************************************************
                    blnProject = False
                    blnSpaceInProject = False
                    ' The header project is checked only when its column is configured and the
                    ' trimmed value is non-empty; blank project values are allowed.
                    If String.IsNullOrEmpty(frmPOStructure.TxtIFProject.Text) Then
                    ElseIf String.IsNullOrEmpty(Trim(strArrayLineItems(frmPOStructure.TxtIFProject.Text))) Then
                    Else
                        'check length of project reference
                        If Len(strArrayLineItems(frmPOStructure.TxtIFProject.Text)) > 12 Then
                            ' The 12-character limit is measured on the untrimmed value.
                            SubWriteError("Project reference cannot be more than 12 characters ", intRecordNoToProcess, frmPOStructure.TxtIFProject.Text)
                        Else
                            'project reference must not contain a space
                            For intProjectRefPointer = 1 To Len(strArrayLineItems(frmPOStructure.TxtIFProject.Text))
                                ' Each space in the value produces its own error row, so AB C D
                                ' reports two; any space also skips the existence lookup. A value
                                ' with leading or trailing spaces passes the emptiness test above
                                ' but fails here.
                                If Mid(strArrayLineItems(frmPOStructure.TxtIFProject.Text), intProjectRefPointer, 1) = " " Then
                                    SubWriteError("Project reference cannot contain spaces", intRecordNoToProcess, frmPOStructure.TxtIFProject.Text)
                                    blnSpaceInProject = True
                                End If
                            Next
                            ' oProject.Load is called with the untrimmed value, and a project that
                            ' loads sets blnProject, which makes a cost code mandatory below.
                            If blnSpaceInProject = False Then
                                'check to see if project exists in Sage 50
                                If oProject.Load(strArrayLineItems(frmPOStructure.TxtIFProject.Text)) = False Then
                                    SubWriteError("Project reference does not exist in Sage 50 ", intRecordNoToProcess, frmPOStructure.TxtIFProject.Text)
                                Else
                                    blnProject = True
                                    ' A project that loads but does not allow postings still
                                    ' counts as a project for the cost code rules that follow.
                                    If oProject.status.postings = False Then
                                        SubWriteError("Project not set to allow postings ", intRecordNoToProcess, frmPOStructure.TxtIFProject.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Project cost code
                    '*********************************************************************************************************************
                    If String.IsNullOrEmpty(frmPOStructure.TxtIFCostCode.Text) Then
                        ' If the header cost code column is not configured but a project was
                        ' found, the missing cost code is reported.
                        If blnProject = True Then
                            SubWriteError("Project cost code cannot be blank if project supplied ", intRecordNoToProcess, frmPOStructure.TxtIFCostCode.Text)
                        End If
                    Else
                        ' A configured but blank cost code is accepted even when a project is
                        ' present; a non-blank one must be at most 8 characters, needs a project
                        ' found on the same record, and must load through oCostCode.
                        If String.IsNullOrEmpty(Trim(strArrayLineItems(frmPOStructure.TxtIFCostCode.Text))) Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFCostCode.Text)) > 8 Then
                                SubWriteError("Project cost code reference cannot be more than 8 characters ", intRecordNoToProcess, frmPOStructure.TxtIFCostCode.Text)
                            Else
                                If blnProject = False Then
                                    SubWriteError("Cost code needs a valid project", intRecordNoToProcess, frmPOStructure.TxtIFCostCode.Text)
                                Else
                                    If oCostCode.Load(strArrayLineItems(frmPOStructure.TxtIFCostCode.Text)) = False Then
                                        SubWriteError("Project cost code reference does not exist in Sage 50 ", intRecordNoToProcess, frmPOStructure.TxtIFCostCode.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Line project cost code
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFLineCostCode.Text) Then
                        ' The line cost code column must be configured whenever a project was
                        ' found; once configured, a blank value passes, and a filled one is
                        ' limited to 8 characters and must load through oCostCode, with no project
                        ' required.
                        If blnProject = True Then
                            SubWriteError("Project cost code cannot be blank if project supplied ", intRecordNoToProcess, frmPOStructure.TxtIFLineCostCode.Text)

                        End If
                    ElseIf frmPOStructure.TxtIFLineCostCode.Text = vbNullString Then
                        If blnProject = True Then
                            SubWriteError("Line Project cost code cannot be blank if project supplied ", intRecordNoToProcess, frmPOStructure.TxtIFLineCostCode.Text)

                        End If
                    ElseIf Len(frmPOStructure.TxtIFLineCostCode.Text) = 0 Then
                        If blnProject = True Then
                            SubWriteError("Line Project  cost code cannot be blank if project supplied ", intRecordNoToProcess, frmPOStructure.TxtIFLineCostCode.Text)

                        End If
                    Else
                        If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFLineCostCode.Text))) = 0 Then
                        Else
                            'check a valid cost code has been entered
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineCostCode.Text)) > 8 Then
                                SubWriteError("Line Project cost code reference cannot be more than 8 characters ", intRecordNoToProcess, frmPOStructure.TxtIFLineCostCode.Text)

                            Else
                                If oCostCode.Load(strArrayLineItems(frmPOStructure.TxtIFLineCostCode.Text)) = False Then
                                    SubWriteError("Line Project cost code reference does not exist in Sage 50 ", intRecordNoToProcess, frmPOStructure.TxtIFLineCostCode.Text)

                                Else
                                    'project and cost code ok
                                End If
                            End If
                        End If

                    End If

                    'Carriage department code
                    '*********************************************************************************************************************
                    If String.IsNullOrEmpty(frmPOStructure.TxtIFCarriageDepartment.Text) Then
                    ElseIf String.IsNullOrEmpty(strArrayLineItems(frmPOStructure.TxtIFCarriageDepartment.Text)) Then
                    Else

                        ' A carriage department must be numeric and at most 999; negative numbers
                        ' pass, fractional ones are rounded by CInt, and a number too large for
                        ' Integer throws into the outer Catch.
                        If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFCarriageDepartment.Text)) = False Then
                            SubWriteError("Carriage Department must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageDepartment.Text)

                        Else
                            If CInt(strArrayLineItems(frmPOStructure.TxtIFCarriageDepartment.Text)) > 999 Then
                                SubWriteError("Carriage Department must in range 0 to 999   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageDepartment.Text)

                            Else
                                'Carriage Dept ok
                            End If
                        End If
                    End If

                    'Carriage Net
                    '*********************************************************************************************************************
                    If String.IsNullOrEmpty(frmPOStructure.TxtIFCarriageNet.Text) Then
                    ElseIf Len(strArrayLineItems(frmPOStructure.TxtIFCarriageNet.Text)) = 0 Then
                    Else
                        ' Carriage net only has to be numeric when supplied; no range or sign rule
                        ' applies.
                        If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFCarriageNet.Text)) = False Then
                            SubWriteError("Carriage Net must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageNet.Text)
                        End If

                    End If
                    'Carriage VAT value
                    '*********************************************************************************************************************

                    If String.IsNullOrEmpty(frmPOStructure.TxtIFCarriageVATValue.Text) Then
                    ElseIf String.IsNullOrEmpty(strArrayLineItems(frmPOStructure.TxtIFCarriageVATValue.Text)) Then
                    Else

                        ' Carriage VAT value follows the same rule as carriage net: numeric when
                        ' supplied, with no range check.
                        If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFCarriageVATValue.Text)) = False Then
                            SubWriteError("Carriage VAT value must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageVATValue.Text)

                        End If
                    End If
                    'check nominal code carriage
                    If IsDBNull(frmPOStructure.TxtIFCarriageNominalCode.Text) Then
                    ElseIf frmPOStructure.TxtIFCarriageNominalCode.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFCarriageNominalCode.Text) = 0 Then
                    Else
                        ' An empty value skips the check; the 8-character limit is measured after
                        ' trimming, and the trimmed code is what is looked up.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFCarriageNominalCode.Text)) = 0 Then
                        Else
                            If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFCarriageNominalCode.Text))) > 8 Then
                                SubWriteError("Carriage nominal code cannot be larger than 8 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageNominalCode.Text)

                            Else
                                oNominalRecord.Fields.Item("account_ref").value = Trim(strArrayLineItems(frmPOStructure.TxtIFCarriageNominalCode.Text))
                                If oNominalRecord.Find(False) Then
                                    ' VB gives And higher precedence than Or, so this accepts
                                    ' ACCOUNT_TYPE 1, or ACCOUNT_TYPE 4 with controltype 10; any
                                    ' other nominal account that is found gets reported as a
                                    ' control or bank account.
                                    If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 _
                                    Or oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 _
                                    And oNominalRecord.controltype = 10 Then
                                    Else
                                        SubWriteError("Carriage Nominal Code cannot be a control account or bank account   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageNominalCode.Text)

                                    End If

                                Else
                                    SubWriteError("Carriage Nominal Code does not exist in Sage 50   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageNominalCode.Text)

                                End If
                            End If
                        End If

                    End If

                    'check carriage tax code
                    If IsDBNull(frmPOStructure.TxtIFCarriageVATCode.Text) Then
                    ElseIf frmPOStructure.TxtIFCarriageVATCode.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFCarriageVATCode.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFCarriageVATCode.Text)) = 0 Then
                        Else
                            ' Values longer than 3 characters fail at once. Without a leading T
                            ' the value must be numeric and at most 99, so 5 and 99 pass while 100
                            ' fails; with a leading T in either case the rest must be numeric, so
                            ' T1 and t20 pass while T alone fails, because IsNumeric of an empty
                            ' string is False.
                            If Len(strArrayLineItems(frmPOStructure.TxtIFCarriageVATCode.Text)) > 3 Then
                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageVATCode.Text)
                            Else
                                If Mid(strArrayLineItems(frmPOStructure.TxtIFCarriageVATCode.Text), 1, 1).ToUpper <> "T" Then
                                    If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFCarriageVATCode.Text)) = False Then
                                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageVATCode.Text)

                                    Else
                                        If CDec(strArrayLineItems(frmPOStructure.TxtIFCarriageVATCode.Text)) > 99 Then
                                            SubWriteError("Tax code must be valid Sage tax code T0-T99   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageVATCode.Text)

                                        End If
                                    End If
                                Else
                                    ' Mid from position 2 sees at most two characters here,
                                    ' because the length check above caps the value at 3.
                                    If IsNumeric(Mid(strArrayLineItems(frmPOStructure.TxtIFCarriageVATCode.Text), 2, 3)) = False Then
                                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", intRecordNoToProcess, frmPOStructure.TxtIFCarriageVATCode.Text)

                                    End If
                                End If

                            End If

                        End If

                    End If

                    'CONSIGNMENT NO
                    If IsDBNull(frmPOStructure.TxtIFConsignmentNo) Then
                    ElseIf frmPOStructure.TxtIFConsignmentNo.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFConsignmentNo.Text) = 0 Then
                    Else
                        ' The consignment number is limited to 30 characters of untrimmed text.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFConsignmentNo.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFConsignmentNo.Text)) > 30 Then
                                SubWriteError("Consignment Number cannot be more than 30 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFConsignmentNo.Text)

                            End If
                        End If
                    End If
                    'COURIER

                    If IsDBNull(frmPOStructure.TxtIFCourier) Then
                    ElseIf frmPOStructure.TxtIFCourier.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFCourier.Text) = 0 Then
                    Else
                        ' The courier name must match the NAME of some courier record, compared
                        ' trimmed and case-insensitively; the scan stops at the first match.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFCourier.Text)) = 0 Then
                        Else
                            'check couriers in sage
                            oCourierWWWData.Open(0)
                            Dim Found As Boolean = False
                            Dim idx As Integer
                            ' The courier data is opened, read from record 1 to Count and closed
                            ' again for each record that names a courier, so the full scan repeats
                            ' on every such line.
                            For idx = 1 To oCourierWWWData.Count

                                oCourierWWWData.Read(idx)
                                If UCase(Trim(oCourierWWWData.Fields.Item("NAME").Value)) = UCase(Trim(strArrayLineItems(frmPOStructure.TxtIFCourier.Text))) Then
                                    Found = True
                                    Exit For
                                End If
                            Next
                            ' Closed whether or not a match was found, so the next record's scan
                            ' reopens it from the start.
                            oCourierWWWData.close()
                            If Found = False Then

                                SubWriteError("Courier not found in Sage   ", intRecordNoToProcess, frmPOStructure.TxtIFCourier.Text)

                            End If

                        End If

                    End If

                    'order date
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFDate) Then
                    ElseIf frmPOStructure.TxtIFDate.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDate.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDate.Text)) = 0 Then
                        Else
                            ' strOrderDate is set before the date is validated, so even an invalid
                            ' date takes part in the grouping comparison.
                            strOrderDate = strArrayLineItems(frmPOStructure.TxtIFDate.Text)

                            ' A value IsDate rejects gets a second chance as run-together digits:
                            ' characters 1-2, 3-4 and 5-8 are joined with slashes and tested again
                            ' by IsDate under the current culture's date rules.
                            If Not IsDate(strArrayLineItems(frmPOStructure.TxtIFDate.Text)) = True Then
                                If IsDate(Mid(strArrayLineItems(frmPOStructure.TxtIFDate.Text), 1, 2) & "/" _
                                & Mid(strArrayLineItems(frmPOStructure.TxtIFDate.Text), 3, 2) & "/" _
                                & Mid(strArrayLineItems(frmPOStructure.TxtIFDate.Text), 5, 4)) = True Then
                                Else
                                    SubWriteError("Order Date must be  a valid date", intRecordNoToProcess, frmPOStructure.TxtIFDate.Text)

                                End If
                            End If
                        End If
                    End If

                    'DELIVERY ADDRESS 1
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFDeliveryAddress1) Then
                    ElseIf frmPOStructure.TxtIFDeliveryAddress1.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDeliveryAddress1.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress1.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress1.Text)) > 60 Then
                                SubWriteError("Delivery Address1 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFDeliveryAddress1.Text)

                            End If
                        End If
                    End If
                    'DELIVERY ADDRESS 2
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFDeliveryAddress2) Then
                    ElseIf frmPOStructure.TxtIFDeliveryAddress2.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDeliveryAddress2.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress2.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress2.Text)) > 60 Then
                                SubWriteError("Delivery Address2 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFDeliveryAddress2.Text)

                            End If
                        End If
                    End If
                    'DELIVERY ADDRESS 3
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFDeliveryAddress3) Then
                    ElseIf frmPOStructure.TxtIFDeliveryAddress3.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDeliveryAddress3.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress3.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress3.Text)) > 60 Then
                                SubWriteError("Delivery Address3 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFDeliveryAddress3.Text)

                            End If
                        End If
                    End If
                    'DELIVERY ADDRESS 4
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFDeliveryAddress4) Then
                    ElseIf frmPOStructure.TxtIFDeliveryAddress4.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDeliveryAddress4.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress4.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress4.Text)) > 60 Then
                                SubWriteError("Delivery Address4 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFDeliveryAddress4.Text)
                            End If
                        End If
                    End If
                    'DELIVERY ADDRESS 5
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFDeliveryAddress5) Then
                    ElseIf frmPOStructure.TxtIFDeliveryAddress5.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDeliveryAddress5.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress5.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress5.Text)) > 60 Then
                                SubWriteError("Delivery Address5 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFDeliveryAddress5.Text)

                            End If
                        End If
                    End If
                    'DELIVERY ADDRESS 6
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFDeliveryAddress6) Then
                    ElseIf frmPOStructure.TxtIFDeliveryAddress6.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDeliveryAddress6.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress6.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFDeliveryAddress6.Text)) > 60 Then
                                SubWriteError("Delivery Address6 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFDeliveryAddress6.Text)
                            End If
                        End If
                    End If
                    'Invoice ADDRESS 1
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFInvoiceAddress1) Then
                    ElseIf frmPOStructure.TxtIFInvoiceAddress1.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFInvoiceAddress1.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress1.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress1.Text)) > 60 Then
                                SubWriteError("Invoice Address1 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFInvoiceAddress1.Text)

                            End If
                        End If
                    End If
                    'Invoice ADDRESS 2
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFInvoiceAddress2) Then
                    ElseIf frmPOStructure.TxtIFInvoiceAddress2.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFInvoiceAddress2.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress2.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress2.Text)) > 60 Then
                                SubWriteError("Invoice Address2 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFInvoiceAddress2.Text)
                            End If
                        End If
                    End If
                    'Invoice ADDRESS 3
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFInvoiceAddress3) Then
                    ElseIf frmPOStructure.TxtIFInvoiceAddress3.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFInvoiceAddress3.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress3.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress3.Text)) > 60 Then
                                SubWriteError("Invoice Address3 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFInvoiceAddress3.Text)
                            End If
                        End If
                    End If

                    'Invoice ADDRESS 4
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFInvoiceAddress4) Then
                    ElseIf frmPOStructure.TxtIFInvoiceAddress4.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFInvoiceAddress4.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress4.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress4.Text)) > 60 Then
                                SubWriteError("Invoice Address4 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFInvoiceAddress4.Text)
                            End If
                        End If
                    End If
                    'Invoice ADDRESS 5
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFInvoiceAddress5) Then
                    ElseIf frmPOStructure.TxtIFInvoiceAddress5.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFInvoiceAddress5.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress5.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress5.Text)) > 60 Then
                                SubWriteError("Invoice Address5 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFInvoiceAddress5.Text)
                            End If
                        End If
                    End If
                    'Invoice ADDRESS 6
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFInvoiceAddress6) Then
                    ElseIf frmPOStructure.TxtIFInvoiceAddress6.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFInvoiceAddress6.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress6.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFInvoiceAddress6.Text)) > 60 Then
                                SubWriteError("Invoice Address6 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFInvoiceAddress6.Text)
                            End If
                        End If
                    End If
                    'due date

                    If IsDBNull(frmPOStructure.TxtIFDueDate) Then
                    ElseIf frmPOStructure.TxtIFDueDate.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDueDate.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDueDate.Text)) = 0 Then
                        Else
                            ' The due date uses the same two-step date test as the order date but
                            ' is not stored or compared across records.
                            If IsDate(strArrayLineItems(frmPOStructure.TxtIFDueDate.Text)) = False Then
                                If IsDate(Mid(strArrayLineItems(FrmPurchaseOrderStructure.TxtIFDueDate.Text), 1, 2) & "/" _
                                & Mid(strArrayLineItems(frmPOStructure.TxtIFDueDate.Text), 3, 2) & "/" _
                                & Mid(strArrayLineItems(frmPOStructure.TxtIFDueDate.Text), 5, 4)) = True Then
                                Else
                                    SubWriteError("Order due date must be a valid date", intRecordNoToProcess, frmPOStructure.TxtIFDueDate.Text)

                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmPOStructure.TxtIFDUNSNumber) Then
                    ElseIf frmPOStructure.TxtIFDUNSNumber.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFDUNSNumber.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFDUNSNumber.Text)) = 0 Then
                        Else
                            ' The DUNS value is limited to 9 characters of untrimmed text.
                            If Len(strArrayLineItems(frmPOStructure.TxtIFDUNSNumber.Text)) > 9 Then
                                SubWriteError("DUNS Ref cannot be more than 9 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFDUNSNumber.Text)
                            End If

                        End If
                    End If

                    'check notes 1
                    If IsDBNull(frmPOStructure.TxtIFNotes1) Then
                    ElseIf frmPOStructure.TxtIFNotes1.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFNotes1.Text) = 0 Then
                    Else
                        ' Notes 1 to 3 each allow up to 60 characters of untrimmed text.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFNotes1.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFNotes1.Text)) > 60 Then
                                SubWriteError("Notes1 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFNotes1.Text)

                            End If
                        End If
                    End If
                    'check notes 2
                    If IsDBNull(frmPOStructure.TxtIFNotes2) Then
                    ElseIf frmPOStructure.TxtIFNotes2.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFNotes2.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFNotes2.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFNotes2.Text)) > 60 Then
                                SubWriteError("Notes2 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFNotes2.Text)

                            End If
                        End If
                    End If

                    'check notes 3
                    If IsDBNull(frmPOStructure.TxtIFNotes3) Then
                    ElseIf frmPOStructure.TxtIFNotes3.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFNotes3.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFNotes3.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFNotes3.Text)) > 60 Then
                                SubWriteError("Notes3 cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFNotes3.Text)

                            End If
                        End If
                    End If

                    If IsDBNull(frmPOStructure.TxtIFSettlementDays) Then
                    ElseIf frmPOStructure.TxtIFSettlementDays.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFSettlementDays.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFSettlementDays.Text)) = 0 Then
                        Else
                            ' Settlement days only has to be numeric; no range is enforced.
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFSettlementDays.Text)) = False Then
                                SubWriteError("Settlement days must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFSettlementDays.Text)

                            End If
                        End If
                    End If


                    'settlementdisc

                    If IsDBNull(frmPOStructure.TxtIFSettlementDiscPercentage) Then
                    ElseIf frmPOStructure.TxtIFSettlementDiscPercentage.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFSettlementDiscPercentage.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFSettlementDiscPercentage.Text)) = 0 Then
                        Else
                            ' The settlement discount percentage only has to be numeric; no range
                            ' is enforced.
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFSettlementDiscPercentage.Text)) = False Then
                                SubWriteError("Settlement discount % must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFSettlementDiscPercentage.Text)

                            Else
                            End If
                        End If
                    End If



                    'Line department

                    If IsDBNull(frmPOStructure.TxtIFLineDepartment.Text) Then
                    ElseIf frmPOStructure.TxtIFLineDepartment.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineDepartment.Text) = 0 Then
                    Else
                        ' A line department of spaces only counts as absent; otherwise it must be
                        ' numeric and at most 999, with the same CInt rounding and overflow
                        ' behaviour as the carriage department.
                        If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFLineDepartment.Text))) = 0 Then
                        Else
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFLineDepartment.Text)) = False Then
                                SubWriteError("Line Department must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFLineDepartment.Text)
                            Else
                                If CInt(strArrayLineItems(frmPOStructure.TxtIFLineDepartment.Text)) > 999 Then
                                    SubWriteError("Line Department must in range 0 to 999   ", intRecordNoToProcess, frmPOStructure.TxtIFLineDepartment.Text)
                                End If
                            End If

                        End If

                    End If

                    'VAT Value

                    If IsDBNull(frmPOStructure.TxtIFLineVATValue.Text) Then
                        ' The line VAT value is mandatory only on S3 lines; when it is present on
                        ' any line it must be numeric.
                        If blnS3Line = True Then
                            SubWriteError("Line VAT value must be supplied for a S3 line  ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATValue.Text)

                        End If
                    ElseIf frmPOStructure.TxtIFLineVATValue.Text = vbNullString Then
                        If blnS3Line = True Then
                            SubWriteError("Line VAT value must be supplied for a S3 line  ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATValue.Text)

                        End If
                    ElseIf Len(frmPOStructure.TxtIFLineVATValue.Text) = 0 Then
                        If blnS3Line = True Then
                            SubWriteError("Line VAT value must be supplied for a S3 line  ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATValue.Text)

                        End If
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineVATValue.Text)) = 0 Then
                            If blnS3Line = True Then
                                SubWriteError("Line VAT value must be supplied for a S3 line  ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATValue.Text)

                            End If

                        Else
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFLineVATValue.Text)) = False Then
                                SubWriteError("Line VAT value must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATValue.Text)

                            End If
                        End If
                    End If
                    'Line details
                    If IsDBNull(frmPOStructure.TxtIFLineDetails.Text) Then
                    ElseIf frmPOStructure.TxtIFLineDetails.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineDetails.Text) = 0 Then
                    Else
                        ' Line details may be up to 255 characters, the longest limit applied
                        ' here.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineDetails.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineDetails.Text)) > 255 Then
                                SubWriteError("Line details cannot be greater than 255 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFLineDetails.Text)
                            End If
                        End If
                    End If
                    'line Comment 1
                    If IsDBNull(frmPOStructure.TxtIFLineComment1.Text) Then
                    ElseIf frmPOStructure.TxtIFLineComment1.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineComment1.Text) = 0 Then
                    Else
                        ' Line comments 1 and 2 each allow up to 60 characters.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineComment1.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineComment1.Text)) > 60 Then
                                SubWriteError("Line comment 1 cannot be greater than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFLineComment1.Text)
                            End If
                        End If
                    End If


                    'Line comment 2
                    If IsDBNull(frmPOStructure.TxtIFLineComment2.Text) Then
                    ElseIf frmPOStructure.TxtIFLineComment2.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineComment2.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineComment2.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineComment2.Text)) > 60 Then
                                SubWriteError("Line comment2 cannot be greater than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFLineComment2.Text)
                            End If
                        End If
                    End If

                    If IsDBNull(frmPOStructure.TxtIFLineDiscountPercentage.Text) Then
                    ElseIf frmPOStructure.TxtIFLineDiscountPercentage.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineDiscountPercentage.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineDiscountPercentage.Text)) = 0 Then
                        Else
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFLineDiscountPercentage.Text)) = False Then
                                SubWriteError("Line Discount percentage must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFLineDiscountPercentage.Text)

                            Else
                                ' The percentage becomes an amount on the whole line: price 10,
                                ' quantity 3 and 15 percent give 10 * 3 * 15 / 100 = 4.5. It
                                ' relies on the price and quantity checks above having already run
                                ' for this record.
                                curDiscountValue = curLineUnitPrice * curQuantity * CDec(strArrayLineItems(frmPOStructure.TxtIFLineDiscountPercentage.Text)) / 100
                            End If
                        End If
                    End If

                    If IsDBNull(frmPOStructure.TxtIFLineDiscountValue.Text) Then
                    ElseIf frmPOStructure.TxtIFLineDiscountValue.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineDiscountValue.Text) = 0 Then
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineDiscountValue.Text)) = 0 Then
                        Else
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFLineDiscountValue.Text)) = False Then
                                SubWriteError("Line Discount value must be numeric   ", intRecordNoToProcess, frmPOStructure.TxtIFLineDiscountValue.Text)

                            Else
                                ' A discount value column, when filled and numeric, overwrites any
                                ' amount taken from the percentage, because it is checked
                                ' afterwards.
                                curDiscountValue = CDec(strArrayLineItems(frmPOStructure.TxtIFLineDiscountValue.Text))
                            End If
                        End If
                    End If

                    'Line due date
                    If IsDBNull(frmPOStructure.TxtIFLineDueDate.Text) Then
                    ElseIf frmPOStructure.TxtIFLineDueDate.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineDueDate.Text) = 0 Then
                    Else
                        ' The line due date uses the same two-step date test as the order date.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineDueDate.Text)) = 0 Then
                        Else
                            If IsDate(strArrayLineItems(frmPOStructure.TxtIFLineDueDate.Text)) = False Then
                                If IsDate(Mid(strArrayLineItems(frmPOStructure.TxtIFLineDueDate.Text), 1, 2) & "/" _
                                & Mid(strArrayLineItems(frmPOStructure.TxtIFLineDueDate.Text), 3, 2) & "/" _
                                & Mid(strArrayLineItems(frmPOStructure.TxtIFLineDueDate.Text), 5, 4)) = True Then
                                Else
                                    SubWriteError("Line Due date must be a valid date   ", intRecordNoToProcess, frmPOStructure.TxtIFLineDueDate.Text)
                                End If
                            End If
                        End If
                    End If
                    'Line job ref / line info
                    If IsDBNull(frmPOStructure.TxtIFLineJobRefLineInfo.Text) Then
                    ElseIf frmPOStructure.TxtIFLineJobRefLineInfo.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineJobRefLineInfo.Text) = 0 Then
                    Else
                        ' The line job ref or line info is limited to 60 characters.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineJobRefLineInfo.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineJobRefLineInfo.Text)) > 60 Then
                                SubWriteError("Line job ref /line info cannot be more than 60 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFLineJobRefLineInfo.Text)
                            End If
                        End If
                    End If
                    'Line order reference
                    If IsDBNull(frmPOStructure.TxtIFLineOrderReference) Then
                    ElseIf frmPOStructure.TxtIFLineOrderReference.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineOrderReference.Text) = 0 Then
                    Else
                        ' The line order reference is limited to 30 characters.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineOrderReference.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineOrderReference.Text)) > 30 Then
                                SubWriteError("Line order reference cannot be more than 30 characters  ", intRecordNoToProcess, frmPOStructure.TxtIFLineOrderReference.Text)
                            End If
                        End If
                    End If

                    'Line units of sale
                    If IsDBNull(frmPOStructure.TxtIFLineUnits.Text) Then
                    ElseIf frmPOStructure.TxtIFLineUnits.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineUnits.Text) = 0 Then
                    Else
                        ' The units of sale value is limited to 8 characters.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineUnits.Text)) = 0 Then
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineUnits.Text)) > 8 Then
                                SubWriteError("Line units of sale cannot be more than 8 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFLineUnits.Text)
                            End If
                        End If
                    End If

                    'Line nominal code
                    If IsDBNull(frmPOStructure.TxtIFLineNominalCode.Text) Then
                    ElseIf frmPOStructure.TxtIFLineNominalCode.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFLineNominalCode.Text) = 0 Then
                    Else
                        ' The line nominal code follows the carriage nominal rules: trimmed for
                        ' emptiness, length and lookup, and accepted only for ACCOUNT_TYPE 1, or
                        ' ACCOUNT_TYPE 4 with controltype 10.
                        If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFLineNominalCode.Text))) = 0 Then
                        Else
                            If Len(Trim(strArrayLineItems(frmPOStructure.TxtIFLineNominalCode.Text))) > 8 Then
                                SubWriteError("Line nominal code cannot be larger than 8 characters   ", intRecordNoToProcess, frmPOStructure.TxtIFLineNominalCode.Text)

                            Else
                                oNominalRecord.Fields.Item("account_ref").value = Trim(strArrayLineItems(frmPOStructure.TxtIFLineNominalCode.Text))
                                If oNominalRecord.Find(False) Then

                                    If oNominalRecord.fields.item("ACCOUNT_TYPE").value = 1 _
                                    Or oNominalRecord.fields.item("ACCOUNT_TYPE").value = 4 _
                                    And oNominalRecord.controltype = 10 Then
                                    Else
                                        SubWriteError("Line Nominal Code cannot be a control account or bank account   ", intRecordNoToProcess, frmPOStructure.TxtIFLineNominalCode.Text)

                                    End If

                                Else
                                    SubWriteError("Line Nominal Code does not exist in Sage 50   ", intRecordNoToProcess, frmPOStructure.TxtIFLineNominalCode.Text)

                                End If
                            End If
                        End If

                    End If

                    'tax code line
                    If IsDBNull(frmPOStructure.TxtIFLineVATCode.Text) Then
                        ' A tax code is mandatory on S3 lines only; the format rules match the
                        ' carriage tax code except that a plain numeric code may go up to 999, so
                        ' any numeric code that fits in 3 characters passes.
                        If blnS3Line = True Then
                            SubWriteError("Tax code must be supplied for S3 line  ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATCode.Text)

                        End If
                    ElseIf frmPOStructure.TxtIFLineVATCode.Text = vbNullString Then
                        If blnS3Line = True Then
                            SubWriteError("Tax code must be supplied for S3 line  ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATCode.Text)

                        End If
                    ElseIf Len(frmPOStructure.TxtIFLineVATCode.Text) = 0 Then
                        If blnS3Line = True Then
                            SubWriteError("Tax code must be supplied for S3 line  ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATCode.Text)

                        End If
                    Else
                        If Len(strArrayLineItems(frmPOStructure.TxtIFLineVATCode.Text)) = 0 Then
                            If blnS3Line = True Then
                                SubWriteError("Tax code must be supplied for S3 line  ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATCode.Text)

                            End If
                        Else
                            If Len(strArrayLineItems(frmPOStructure.TxtIFLineVATCode.Text)) > 3 Then
                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATCode.Text)
                            Else
                                If Mid(strArrayLineItems(frmPOStructure.TxtIFLineVATCode.Text), 1, 1).ToUpper <> "T" Then
                                    If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFLineVATCode.Text)) = False Then
                                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATCode.Text)

                                    Else
                                        If CDec(strArrayLineItems(frmPOStructure.TxtIFLineVATCode.Text)) > 999 Then
                                            SubWriteError("Tax code must be valid Sage tax code T0-T99   ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATCode.Text)

                                        End If
                                    End If
                                Else
                                    If IsNumeric(Mid(strArrayLineItems(frmPOStructure.TxtIFLineVATCode.Text), 2, 3)) = False Then
                                        SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", intRecordNoToProcess, frmPOStructure.TxtIFLineVATCode.Text)

                                    End If
                                End If
                            End If

                        End If

                    End If
                    ' Compares the discount with quantity times unit price: quantity 2 at 5.00
                    ' allows a discount up to 10.00, and 10.01 is reported. A comment line with no
                    ' figures compares 0 with 0 and passes.
                    If curDiscountValue > curQuantity * curLineUnitPrice Then
                        SubWriteError("Discount cannot be greater than line value   ", intRecordNoToProcess, "")

                    End If
                    '*********************************************************************************************************************
                    'Begin Po header section
                    '*********************************************************************************************************************
                    If IsDBNull(frmPOStructure.TxtIFPONo.Text) Then
                    ElseIf frmPOStructure.TxtIFPONo.Text = vbNullString Then
                    ElseIf Len(frmPOStructure.TxtIFPONo.Text) = 0 Then
                    Else
                        ' The PO number must be numeric; a numeric value becomes strSORDORDy for
                        ' the grouping comparison and is converted with CInt for the lookup, so a
                        ' value beyond the Integer range throws into the outer Catch.
                        If Len(strArrayLineItems(frmPOStructure.TxtIFPONo.Text)) = 0 Then
                        Else
                            If IsNumeric(strArrayLineItems(frmPOStructure.TxtIFPONo.Text)) = False Then
                                SubWriteError("PO Number must be numeric  ", intRecordNoToProcess, frmPOStructure.TxtIFPONo.Text)
                            Else
                                strSORDORDy = strArrayLineItems(frmPOStructure.TxtIFPONo.Text)

                                oPOPRecord.Fields.Item("ORDER_NUMBER").Value = CInt(strArrayLineItems(frmPOStructure.TxtIFPONo.Text))
                                ' An order already held under that number is reported; each record
                                ' of a multi-line order repeats the same lookup.
                                If oPOPRecord.Find(False) = True Then
                                    SubWriteError("PO Number aready exists  ", intRecordNoToProcess, frmPOStructure.TxtIFPONo.Text)

                                End If

                            End If
                        End If

                    End If

                    'finish po header section

                    'Line project reference
                    '*********************************************************************************************************************
                    blnSpaceInProject = False
                    ' The line project follows the header project rules: at most 12 characters, no
                    ' spaces, and it must load. It runs after the cost code checks, so those
                    ' checks depend only on the header project.
                    If String.IsNullOrEmpty(frmPOStructure.TxtIFLineProject.Text) Then
                    ElseIf String.IsNullOrEmpty(Trim(strArrayLineItems(frmPOStructure.TxtIFLineProject.Text))) Then
                    Else
                        'check length of project reference
                        If (Len(strArrayLineItems(frmPOStructure.TxtIFLineProject.Text))) > 12 Then
                            SubWriteError("Line Project reference cannot be more than 12 characters ", intRecordNoToProcess, frmPOStructure.TxtIFLineProject.Text)

                        Else
                            'project reference must not contain a space
                            For intProjectRefPointer = 1 To Len(strArrayLineItems(frmPOStructure.TxtIFLineProject.Text))
                                If Mid(strArrayLineItems(frmPOStructure.TxtIFLineProject.Text), intProjectRefPointer, 1) = " " Then
                                    SubWriteError("Line Project reference cannot contain spaces", intRecordNoToProcess, frmPOStructure.TxtIFLineProject.Text)

                                    blnSpaceInProject = True
                                End If
                            Next
                            If blnSpaceInProject = False Then
                                'check to see if project exists in Sage 50
                                If oProject.Load(strArrayLineItems(frmPOStructure.TxtIFLineProject.Text)) = False Then
                                    SubWriteError("Line Project reference does not exist in Sage 50 ", intRecordNoToProcess, frmPOStructure.TxtIFLineProject.Text)

                                Else
                                    blnProject = True

                                    If oProject.status.postings = False Then
                                        SubWriteError("Line Project not set to allow postings ", intRecordNoToProcess, frmPOStructure.TxtIFLineProject.Text)

                                    End If

                                End If
                            End If

                        End If

                    End If

                End If
                ' The progress bar is refreshed again at the end of each record, blank or not.
                PrgBar.Refresh()
                Application.DoEvents()
                PrgBar.Value = intRecordNoToProcess
            End While
            ' Errors while closing the reader are ignored.
            Try
                fsFileToImport.Close()

            Catch ex As Exception

            End Try
        Catch ex As Exception

            ' Any unexpected exception, such as a bad column setting used as an index or an
            ' overflowing conversion, stops validation of the remaining records; the message is
            ' joined with the text of oSDO's last error.
            SubWriteError(ex.Message & oSDO.lasterror.text, "", "")

        End Try
        ' Closed again because the path through the outer Catch skips the inner close; closing a
        ' StreamReader that is already closed does not throw.
        Try
            fsFileToImport.Close()

        Catch ex As Exception

        End Try

        PrgBar.Visible = False
' Reached directly when the file cannot be opened, and otherwise after the loop; the grouping
' check below runs once more for the last group.
NoData:
        ' Repeats the in-loop comparison one last time so a change on the final record of a group
        ' is still reported. With accounts A then B on two records of one group, the loop sees no
        ' mismatch, but this check compares A with B and reports it against the last line read.
        If strLastAccountRef = "" Then strLastAccountRef = strSupplierAccountNo
        If strLastPONo = "" Then strLastPONo = strSORDORDy
        If strLastOrderDate = "" Then strLastOrderDate = strOrderDate

        If strLastAccountRef <> strSupplierAccountNo Then
            SubWriteError("Cannot have different supplier accounts on the same order  ", intRecordNoToProcess, strSupplierAccountNo)
        End If
        If strLastOrderDate <> strOrderDate Then
            SubWriteError("Cannot have different order dates on the same order  ", intRecordNoToProcess, strOrderDate)
        End If
        If strLastPONo <> strSORDORDy Then
            SubWriteError("Cannot have different order numbers on the same order  ", intRecordNoToProcess, strSORDORDy)

        End If

        ' Closes the structure form instance created at the start of the method.
        frmPOStructure.Close()

        ' Drops the references held in the shared data object fields, so any later code has to
        ' create them again before use.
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
        fsFileToImport = Nothing
    End Sub

End Class
