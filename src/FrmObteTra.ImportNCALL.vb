Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ' Filled by fNCALLSetup for both billing imports: the rate of each tax code T0 to T99, and
    ' whether Sage's special product codes S1, S2 and S3 are on.
    Private decNCALLVatRate(99) As Decimal
    Private blnNCALLSpecialCodes As Boolean

    ''' <summary>
    ''' Imports the NCALL billing file named in TxtFileToImport, as fvalidateNCALLFile checks it
    ''' outside JalmeTor mode. The column positions come from a frmNCALLStructure instance. Every
    ''' file line is one sales invoice (InvoicePost) for its account, dated on the start date: a
    ''' line for the scheme's stock code at the monthly fee, a line for each usage group with calls
    ''' or messages charged, and a line for the billing extras total. No stock code exists for usage
    ''' or extras, so they are posted as the validator's special-code convention allows: a
    ''' non-stock line, code S1 when special codes are on (no code otherwise), carrying the group
    ''' name, the quantity charged and the value charged.
    ''' </summary>
    Sub fimportNCALLFile()
        Dim iLineNo As Integer
        Dim iHeading As Integer
        Dim aTextArray() As String
        Dim sSourceData As String
        Dim sr As StreamReader = Nothing
        Dim lngTotalNoOfRecords As Long = 0
        Dim intPostedCount As Long = 0
        Dim intFailedCount As Long = 0
        Dim decCharged As Decimal
        Dim decValue As Decimal
        Dim strError As String
        Dim strNonStock As String
        Dim oSourceFile As New frmNCALLStructure
        ' Each usage group with its charged, cost per item and total charged boxes.
        Dim strGroups() As String = {"Calls Answered", "Calls Patched", "Messages Emailed", "Messages Faxed", "Messages Texted", "Messages Relayed", "Out Of Hours", "Outgoing Calls"}
        Dim TxtGroups(,) As TextBox = {
            {oSourceFile.TxtNFCallsAnsweredCharged, oSourceFile.TxtNFCallsAnsweredCostPerCall, oSourceFile.TxtNFCallsAnsweredTotalCostCharged},
            {oSourceFile.TxtNFCallsPatchedCharged, oSourceFile.TxtNFCallsPatchedCostPerCall, oSourceFile.TxtNFCallsPatchedTotalCharged},
            {oSourceFile.TxtNFMessagesEmailedCharged, oSourceFile.TxtNFMessagesEmailedFCostPerMessageEmailed, oSourceFile.TxtNFMessagesEmailedTotalCostCharged},
            {oSourceFile.TxtNFMessagesFaxedCharged, oSourceFile.TxtMessagesFaxedCostPerMsgFaxed, oSourceFile.TxtNFMessagesFaxedTotalCharge},
            {oSourceFile.TxtNFMessagesTextedCharged, oSourceFile.TxtNFMessagesTexgtedCostPerMessageTexted, oSourceFile.TxtNFMessagesTextedTotalCostMessageTexted},
            {oSourceFile.TxtMessagesRelayedCharged, oSourceFile.TxtNFMessagesRelayedCostPer, oSourceFile.TxtNFMessagesRelayedTotalCost},
            {oSourceFile.TxtNFOOHCharged, oSourceFile.TxtNFOOHCostPer, oSourceFile.TxtNFOOHTotalCharged},
            {oSourceFile.TxtNFOutgoingCharged, oSourceFile.TxtNFOutgoingCostPerCall, oSourceFile.TxtNFOutgoingTotalCharged}}
        ' The invoice name and address columns, beside the header fields they replace.
        Dim TxtAddress() As TextBox = {oSourceFile.TxtNFNAme, oSourceFile.TxtNFAddress1, oSourceFile.TxtNFAddress2, oSourceFile.TxtNFAddress3, oSourceFile.TxtNFAddress4, oSourceFile.TxtNFPostCode}
        Dim strAddress() As String = {"NAME", "ADDRESS_1", "ADDRESS_2", "ADDRESS_3", "ADDRESS_4", "ADDRESS_5"}

        SubNCALLGrid()
        If fNCALLSetup() = False Then Exit Sub
        strNonStock = If(blnNCALLSpecialCodes, "S1", "")

        Try
            sr = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            Do While sr.EndOfStream <> True
                lngTotalNoOfRecords = lngTotalNoOfRecords + 1
                sSourceData = sr.ReadLine()
            Loop
            sr.Close()
        Catch e As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo exittheend
        End Try
        PrgBar.Maximum = lngTotalNoOfRecords
        PrgBar.Visible = True

        Try
            sr = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            ' Heading lines still count, so row numbers match the file as in the validator.
            If IsNumeric(oSourceFile.TxtNoOfHeadingLines.Text) = True Then
                For iHeading = 1 To CInt(oSourceFile.TxtNoOfHeadingLines.Text)
                    sSourceData = sr.ReadLine
                    iLineNo = iLineNo + 1
                Next
            End If

            Do While sr.EndOfStream <> True
                iLineNo = iLineNo + 1
                PrgBar.Value = iLineNo
                Application.DoEvents()
                sSourceData = sr.ReadLine
                If Len(sSourceData) > 0 Then
                    ' The validator's split: each comma ends a field, and fields start at index 1.
                    aTextArray = ("," & ParseCommasInQuotes(sSourceData)).Split(","c)
                    strError = ""
                    Try
                        SubNCALLInvoiceHeader(Trim(fNCALLColumn(aTextArray, oSourceFile.TxtNFAccountRef)), Trim(fNCALLColumn(aTextArray, oSourceFile.TxtNFStartDate)))
                        For intIndex As Integer = 0 To TxtAddress.Length - 1
                            If fNCALLColumn(aTextArray, TxtAddress(intIndex)) <> "" Then oINVPost.Header(strAddress(intIndex)).Value = fNCALLColumn(aTextArray, TxtAddress(intIndex))
                        Next

                        SubAddNCALLItem(Trim(fNCALLColumn(aTextArray, oSourceFile.TxtNFScheme)), "Monthly fee", 1, fNCALLAmount(aTextArray, oSourceFile.TxtNFMonthlyFee))

                        ' A group is charged when its charged count is not zero. Its value is the
                        ' total charged, or the count times the cost per item when no total is given.
                        For intIndex As Integer = 0 To strGroups.Length - 1
                            decCharged = fNCALLAmount(aTextArray, TxtGroups(intIndex, 0))
                            decValue = fNCALLAmount(aTextArray, TxtGroups(intIndex, 2))
                            If decValue = 0 Then decValue = decCharged * fNCALLAmount(aTextArray, TxtGroups(intIndex, 1))
                            If decCharged <> 0 Then SubAddNCALLItem(strNonStock, strGroups(intIndex), decCharged, decValue)
                        Next

                        decValue = fNCALLAmount(aTextArray, oSourceFile.TxtNFBillingExtrasTotal)
                        If decValue <> 0 Then SubAddNCALLItem(strNonStock, Mid(Trim("Billing extras " & fNCALLColumn(aTextArray, oSourceFile.TxtNFBillingExtras)), 1, 60), 1, decValue)
                    Catch ex As Exception
                        strError = ex.Message
                    End Try
                    If fPostNCALLInvoice(iLineNo, strError) Then intPostedCount = intPostedCount + 1 Else intFailedCount = intFailedCount + 1
                End If
            Loop
            sr.Close()
        Catch ex As Exception
            SubWriteImportError(ex.Message, "", "")
            SubWriteError(ex.Message, "", "")
        End Try

        Try
            sr.Close()
        Catch ex As Exception

        End Try

exittheend:
        SubWriteImport("Invoices Posted   " & intPostedCount, "", "")
        SubWriteImport("Invoices Failed  " & intFailedCount, "", "")
        oSourceFile.Close()
        SubNCALLRelease()
        sr = Nothing
    End Sub

    ''' <summary>Names the import grid's columns for the billing imports and binds it to dtImport.</summary>
    Private Sub SubNCALLGrid()
        dtImport.Columns(0).ColumnName = "Invoice Status"
        dtImport.Columns(1).ColumnName = "Customer"
        dtImport.Columns(2).ColumnName = "Row"
        DataGridImport.DataSource = dtImport.DefaultView
        Try
            DataGridImport.Columns(0).Width = 400
            DataGridImport.Columns(1).Width = 400
            DataGridImport.Columns(2).Width = 0
            DataGridImport.Columns(3).Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates the records the billing imports use, and reads the special-codes switch and the tax
    ''' rates. As in the other imports, only a batch run stops on failure (False), after logging it.
    ''' </summary>
    Private Function fNCALLSetup() As Boolean
        Try
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oSetupData = oWS.CreateObject("SetupData")
            oSetupData.open(0)
            oSetupData.Read(1)
            blnNCALLSpecialCodes = (oSetupData("INV_SHOW_SPECIAL_CODES").value = 1)
            oSetupData.close()
            oSetupData = Nothing
            oControlData = oWS.CreateObject("CONTROLDATA")
            oControlData.read(1)
            For intIndex As Integer = 0 To 99
                decNCALLVatRate(intIndex) = oControlData.Fields.Item("T" & intIndex & "_RATE").Value
            Next
            oControlData.unlock(1)
        Catch ex As Exception
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim sw As New StreamWriter(TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV")
                sw.WriteLine("Unable to connect to Sage 50")
                sw.WriteLine(oSDO.LastError.text)
                sw.Close()
                Return False
            End If
            SubWriteError("Cannot set data objects - connection to Sage failed", "", "")
        End Try
        Return True
    End Function

    ''' <summary>The field at the column number held in TxtColumn, or "" when no column is set or the line is shorter.</summary>
    Private Function fNCALLColumn(ByVal aTextArray() As String, ByVal TxtColumn As TextBox) As String
        If Trim(TxtColumn.Text) = "" Then Return ""
        If CInt(TxtColumn.Text) > UBound(aTextArray) Then Return ""
        Return aTextArray(CInt(TxtColumn.Text))
    End Function

    ''' <summary>The number at the column held in TxtColumn, 0 when there is none.</summary>
    Private Function fNCALLAmount(ByVal aTextArray() As String, ByVal TxtColumn As TextBox) As Decimal
        If Trim(fNCALLColumn(aTextArray, TxtColumn)) = "" Then Return 0
        Return CDec(fNCALLColumn(aTextArray, TxtColumn))
    End Function

    ''' <summary>
    ''' Starts a new sales invoice in oINVPost for the account with the customer's name and
    ''' address, dated strDate (today when there is none); Sage numbers it when it is posted.
    ''' oSalesRecord stays on the customer for the lines.
    ''' </summary>
    Private Sub SubNCALLInvoiceHeader(ByVal strAccountRef As String, ByVal strDate As String)
        oINVPost = oWS.CreateObject("InvoicePost")
        oINVItem = Nothing
        oSalesRecord.Fields.Item("ACCOUNT_REF").Value = strAccountRef
        If oSalesRecord.Find(False) = False Then Throw New Exception("Customer Account Ref does not exist in Sage 50 " & strAccountRef)
        For Each strText As String In {"ACCOUNT_REF", "NAME", "ADDRESS_1", "ADDRESS_2", "ADDRESS_3", "ADDRESS_4", "ADDRESS_5"}
            oINVPost.Header(strText).Value = oSalesRecord.Fields.Item(strText).Value
        Next
        oINVPost.Header("INVOICE_DATE").Value = If(strDate = "", Date.Today, CDate(strDate))
    End Sub

    ''' <summary>
    ''' Adds a line to oINVPost for decQty at a total of decNet. A stock code found in Sage gives the
    ''' description, nominal and tax code; any other code (S1, S2, S3 or none) is a non-stock line
    ''' with strDescription, the customer's nominal and tax code 1 (0 for S2). The customer's
    ''' overrides win, as in the order imports.
    ''' </summary>
    Private Sub SubAddNCALLItem(ByVal strStockCode As String, ByVal strDescription As String, ByVal decQty As Decimal, ByVal decNet As Decimal)
        Dim intVatCode As Integer = If(UCase(strStockCode) = "S2", 0, 1)
        Dim strNominal As String = oSalesRecord.Fields.Item("DEF_NOM_CODE").Value
        oINVItem = oINVPost.Items.Add
        oINVItem.Fields.Item("STOCK_CODE").Value = strStockCode
        oINVItem.Fields.Item("DESCRIPTION").Value = strDescription
        oStockRecord.Fields.Item("STOCK_CODE").Value = strStockCode
        If strStockCode <> "" AndAlso oStockRecord.Find(False) = True Then
            oINVItem.Fields.Item("DESCRIPTION").Value = oStockRecord.Fields.Item("DESCRIPTION").Value
            intVatCode = oStockRecord.Fields.Item("TAX_CODE").Value
            strNominal = oStockRecord.Fields.Item("NOMINAL_CODE").Value
        End If
        If oSalesRecord.Fields.Item("OVERRIDE_PRODUCT_TAX").Value = 1 Then intVatCode = oSalesRecord.Fields.Item("DEF_TAX_CODE").Value
        If oSalesRecord.Fields.Item("OVERRIDE_PRODUCT_NOMINAL").Value = 1 Then strNominal = oSalesRecord.Fields.Item("DEF_NOM_CODE").Value
        oINVItem.Fields.Item("QTY_ORDER").Value = decQty
        oINVItem.Fields.Item("UNIT_PRICE").Value = If(decQty = 0, decNet, decNet / decQty)
        oINVItem.Fields.Item("NET_AMOUNT").Value = decNet
        oINVItem.Fields.Item("FULL_NET_AMOUNT").Value = decNet
        oINVItem.Fields.Item("NOMINAL_CODE").Value = strNominal
        oINVItem.Fields.Item("TAX_CODE").Value = intVatCode
        oINVItem.Fields.Item("TAX_RATE").Value = decNCALLVatRate(intVatCode)
        oINVItem.Fields.Item("TAX_AMOUNT").Value = Math.Round(decNet * decNCALLVatRate(intVatCode) / 100, 2)
    End Sub

    ''' <summary>
    ''' Posts oINVPost unless building it failed with strError, and writes the result row: the
    ''' invoice number and account, or the failure to both grids. True when posted.
    ''' </summary>
    Private Function fPostNCALLInvoice(ByVal strRow As String, ByVal strError As String) As Boolean
        Try
            If strError = "" Then
                If oINVPost.Update = True Then
                    SubWriteImport("Invoice " & oINVPost.Header("INVOICE_NUMBER").Value & " Posted   ", oINVPost.Header("ACCOUNT_REF").Value, strRow)
                    Return True
                End If
                strError = oSDO.LastError.Text
            End If
        Catch ex As Exception
            strError = ex.Message
        End Try
        SubWriteImportError("Post of Invoice failed " & strError, strRow, "")
        SubWriteError("Post of Invoice failed " & strError, strRow, "")
        Return False
    End Function

    ''' <summary>Releases the data objects of the billing imports and hides the progress bar.</summary>
    Private Sub SubNCALLRelease()
        oSalesRecord = Nothing
        oStockRecord = Nothing
        oControlData = Nothing
        oINVItem = Nothing
        oINVPost = Nothing
        PrgBar.Visible = False
    End Sub

End Class
