Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Posts the audit transaction file that fValidateTransactionFile passed, one TransactionPost
    ''' per posting, the way fimportbelvelia posts. Each line is one split. Supplier and customer
    ''' invoice and credit lines that follow one another with the same type, date, reference and
    ''' account make one posting; every other line is posted alone. Missing tax is calculated from
    ''' the control rate table. The count posted per type is written to the import grid.
    ''' </summary>
    Sub fimporttransactionfile()

        Dim intRecord As Integer = 0
        Dim NoHeadLines As Integer
        Dim intExpectedColumns As Integer
        Dim intCurrencyCode As Integer
        Dim intAccountCurrency As Integer
        Dim dblTaxRate(99) As Double
        Dim dblNet, dblTax As Double
        Dim valuesTransaction() As String
        Dim strType, strDate, strReference, strAccount, strNominal, strTaxCode, strTaxAmount, strExchangeRate As String
        Dim strKey As String
        Dim strAmountPrefix As String = ""
        Dim strMapsTo As String
        ' The open invoice or credit: its key, type and first line.
        Dim blnInvoiceOpen As Boolean = False
        Dim strCurrentKey As String = ""
        Dim strCurrentType As String = ""
        Dim intCurrentRecord As Integer = 0
        Dim oAccount As Object
        ' Every column setting is read from the text boxes of a new frmTransactionStructure. Each
        ' holds a 1-based column number; fTransactionValue takes the "- 1".
        Dim TransactionImportSetUp As New frmTransactionStructure
        ' The types that validation accepts, with the posting type of each, in summary order.
        Dim strTypes() As String = {"PI", "PC", "PA", "PR", "SI", "SC", "SA", "SP", "BR", "BP", "CR", "CP", "VR", "VP", "JC", "JD"}
        Dim oTypes() As Object = {oTransTypePI, oTransTypePC, otranstypePA, oTransTypePR, oTransTypeSI, oTransTypeSC, otranstypeSA, oTransTypeSP,
            oTransTypeBR, oTransTypeBP, otranstypeCR, oTransTypeCP, otranstypeVR, oTransTypeVP, oTransTypeJC, oTransTypeJD}

        ' The loop calls DoEvents, so Next, Export and Back stay disabled until the import ends.
        BtnNext.Enabled = 0
        BtnExportToFile.Enabled = 0
        BtnBack.Enabled = 0

        Try
            dtImport.Columns(0).ColumnName = "Transactions Posted"
            dtImport.Columns(1).ColumnName = "Errors and Warnings "
            dtImport.Columns(2).ColumnName = "  "
            DataGridImport.DataSource = dtImport.DefaultView
            DataGridImport.Columns(0).Width = 400
            DataGridImport.Columns(1).Width = 400
            DataGridImport.Columns(2).Width = 0
            DataGridImport.Columns(3).Visible = False
        Catch exGrid As Exception
        End Try

        ' The counters are reset so the summary reports only this run.
        lngPI = 0
        lngPC = 0
        lngPA = 0
        lngPP = 0
        lngPR = 0
        lngSI = 0
        lngSC = 0
        lngSA = 0
        lngSP = 0
        lngSR = 0
        lngBR = 0
        lngBP = 0
        lngCR = 0
        lngCP = 0
        lngVR = 0
        lngVP = 0
        lngJC = 0
        lngJD = 0

        ' With the Hexa feature the file names a customer by the field chosen in
        ' ComboBoxAccountRefMapsTo: Analysis1 to 3 are ANALYSIS_1 to 3, Website is WWW.
        strMapsTo = Replace(Replace(TransactionImportSetUp.ComboBoxAccountRefMapsTo.Text, "Analysis", "Analysis_"), "Website", "WWW")

        Try
            ' The base currency decides for every account whether amounts go to the base fields or
            ' the FOREIGN_ fields.
            oSetupData = oWS.CreateObject("SetupData")
            oSetupData.open(0)
            oSetupData.Read(1)
            intCurrencyCode = oSetupData("BASE_CURRENCY").value
            oSetupData.close()

            ' dblTaxRate(n) is the percentage rate of tax code Tn.
            oControlData = oWS.CreateObject("ControlData")
            oControlData.read(1)
            For intTaxCode As Integer = 0 To 99
                dblTaxRate(intTaxCode) = oControlData.Fields.Item("T" & intTaxCode & "_RATE").Value
            Next
            oControlData.unlock(1)

            oPurchaseRecord = oWS.CreateObject("PurchaseRecord")
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oBankRecord = oWS.CreateObject("BankRecord")
            oNominalRecord = oWS.CreateObject("NominalRecord")

            PrgBar.Maximum = File.ReadAllLines(TxtFileToImport.Text, System.Text.Encoding.Default).Length
            PrgBar.Value = 0
            PrgBar.Visible = True

            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(TxtFileToImport.Text)
                ' The file is read exactly as fValidateTransactionFile reads it, so every value
                ' posted is the value that was validated.
                MyReader.SetDelimiters(",")
                MyReader.HasFieldsEnclosedInQuotes = True
                MyReader.TrimWhiteSpace = True
                NoHeadLines = CType(TransactionImportSetUp.TxtNoOfHeadingLines.Text, Integer)
                intExpectedColumns = ReturnExpectedNumberOfColumnsTranStructure()

                While Not MyReader.EndOfData
                    ' intRecord counts heading lines too, and every error message uses it.
                    intRecord = intRecord + 1
                    LbLImportSummaryText.Text = "Summary : importing transaction " & intRecord
                    LblRecordCounter.Text = "Processing " & intRecord & " of " & PrgBar.Maximum
                    System.Windows.Forms.Application.DoEvents()
                    If intRecord <= NoHeadLines Then
                        MyReader.ReadLine()
                        GoTo NextTransactionLine
                    End If

                    valuesTransaction = MyReader.ReadFields()
                    For intField As Integer = 0 To valuesTransaction.Length - 1
                        valuesTransaction(intField) = valuesTransaction(intField).Replace("""", String.Empty)
                    Next
                    ' Validation reported a line with fewer columns than the structure; it is not
                    ' posted.
                    If valuesTransaction.Length < intExpectedColumns Then
                        GoTo NextTransactionLine
                    End If

                    strType = UCase(fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFTransactionType.Text))
                    strDate = fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFDate.Text)
                    strReference = fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFTransactionReference.Text)
                    strAccount = Trim(fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFAccountREf.Text))
                    strNominal = Trim(fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFNominalCode.Text))
                    ' A journal is posted to its nominal code; validation checks no account for it.
                    If Mid(strType, 1, 1) = "J" Then
                        strAccount = strNominal
                    End If
                    strKey = strType & "," & strDate & "," & strReference & "," & strAccount

                    ' An open invoice or credit is posted as soon as a line of any other posting
                    ' follows it.
                    If blnInvoiceOpen And strKey <> strCurrentKey Then
                        fPostTransaction(strCurrentType, intCurrentRecord)
                        blnInvoiceOpen = False
                    End If

                    If blnInvoiceOpen = False Then
                        If Array.IndexOf(strTypes, strType) < 0 Then
                            SubWriteImportError("Transaction Type cannot be imported " & strType, intRecord, TransactionImportSetUp.TxtTFTransactionType.Text)
                            SubWriteError("Transaction Type cannot be imported " & strType, intRecord, TransactionImportSetUp.TxtTFTransactionType.Text)
                            GoTo NextTransactionLine
                        End If

                        ' The first letter of the type picks the record the account is found in:
                        ' P suppliers, S customers, J nominal codes, B, C and V bank accounts.
                        Select Case Mid(strType, 1, 1)
                            Case "P"
                                oAccount = oPurchaseRecord
                            Case "S"
                                oAccount = oSalesRecord
                                ' The first customer whose mapped field matches gives the account,
                                ' as validation found it.
                                If bHexaFeatureActivated = True And oSalesRecord.Count > 0 Then
                                    oSalesRecord.MoveFirst()
                                    Do
                                        If oSalesRecord.Fields.Item(strMapsTo).Value = strAccount Then
                                            strAccount = oSalesRecord.Fields.Item("ACCOUNT_REF").Value
                                            Exit Do
                                        End If
                                    Loop While oSalesRecord.MoveNext
                                End If
                            Case "J"
                                oAccount = oNominalRecord
                            Case Else
                                oAccount = oBankRecord
                        End Select

                        oAccount.Fields.Item("ACCOUNT_REF").Value = strAccount
                        If oAccount.Find(False) = False Then
                            SubWriteImportError("Transaction Post failed - account not found " & strAccount, intRecord, TransactionImportSetUp.TxtTFAccountREf.Text)
                            SubWriteError("Transaction Post failed - account not found " & strAccount, intRecord, TransactionImportSetUp.TxtTFAccountREf.Text)
                            GoTo NextTransactionLine
                        End If
                        ' A nominal code has no currency, so a journal is in the base currency.
                        intAccountCurrency = intCurrencyCode
                        If Mid(strType, 1, 1) <> "J" Then
                            intAccountCurrency = oAccount.Fields.Item("CURRENCY").Value
                        End If
                        strAmountPrefix = ""
                        If intAccountCurrency <> intCurrencyCode Then
                            strAmountPrefix = "FOREIGN_"
                        End If

                        oTransactionPost = oWS.CreateObject("TransactionPost")
                        oTransactionPost.Header("ACCOUNT_REF").Value = CStr(oAccount.Fields.Item("ACCOUNT_REF").Value)
                        ' The document date comes from the file; POSTED_DATE is the day of the import.
                        oTransactionPost.Header("DATE").Value = CDate(ReturnValidDate(strDate))
                        oTransactionPost.Header("POSTED_DATE").Value = Date.Today
                        oTransactionPost.Header("TYPE").Value = CByte(oTypes(Array.IndexOf(strTypes, strType)))
                        oTransactionPost.Header("CURRENCY").Value = intAccountCurrency
                        ' Validation allows a rate other than 1 only on a foreign currency account.
                        strExchangeRate = fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFExchangeRate.Text)
                        If IsNumeric(strExchangeRate) Then
                            oTransactionPost.Header("FOREIGN_RATE").Value = CDbl(strExchangeRate)
                        Else
                            oTransactionPost.Header("FOREIGN_RATE").Value = 1
                        End If
                        oTransactionPost.Header("DETAILS").Value = fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFDetails.Text)
                        oTransactionPost.Header("INV_REF").Value = strReference
                        Select Case strType
                            Case "SA", "SP", "PA", "PR"
                                ' Receipts and payments on account take their bank from the
                                ' nominal code column, which validation requires to be a bank.
                                oTransactionPost.Header("BANK_CODE").Value = CInt(strNominal)
                            Case "BP", "BR", "CP", "CR", "VP", "VR"
                                oTransactionPost.Header("BANK_CODE").Value = CInt(strAccount)
                        End Select
                        strCurrentType = strType
                        intCurrentRecord = intRecord
                    End If

                    ' A line that joins an open invoice or credit adds only its split; the header
                    ' comes from the first line of the posting.
                    oSplitData = oTransactionPost.Items.Add
                    oSplitData.Fields.Item("TYPE").Value = CByte(oTransactionPost.Header("TYPE").Value)
                    oSplitData.Fields.Item("NOMINAL_CODE").Value = strNominal
                    oSplitData.Fields.Item("DEPT_NUMBER").Value = CInt(Val(fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFDepartment.Text)))
                    oSplitData.Fields.Item("DETAILS").Value = fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFDetails.Text)
                    oSplitData.Fields.Item("DATE").Value = CDate(oTransactionPost.Header("DATE").Value)

                    ' T20 and 20 are both tax code 20. A journal may have none.
                    strTaxCode = Replace(UCase(fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFTaxCode.Text)), "T", "")
                    If strTaxCode <> "" Then
                        oSplitData.Fields.Item("TAX_CODE").Value = CShort(strTaxCode)
                    End If

                    ' Missing tax is the net amount at the code's rate, rounded to pence. A tax
                    ' cell holding 0 is zero tax.
                    dblNet = CDbl(fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFNetAmount.Text))
                    strTaxAmount = fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFTaxAmount.Text)
                    dblTax = 0
                    If strTaxAmount <> "" Then
                        dblTax = CDbl(strTaxAmount)
                    ElseIf strTaxCode <> "" Then
                        dblTax = Math.Round(dblNet * dblTaxRate(CShort(strTaxCode)) / 100, 2)
                    End If
                    oSplitData.Fields.Item(strAmountPrefix & "NET_AMOUNT").Value = dblNet
                    oSplitData.Fields.Item(strAmountPrefix & "TAX_AMOUNT").Value = dblTax

                    ' Validation refuses a project on credits, payments and receipts, and a cost
                    ' code on SI, so each is set wherever the file gives one.
                    If fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFProjectReference.Text) <> "" Then
                        oProject = oWS.CreateObject("Project")
                        If oProject.Load(fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFProjectReference.Text)) Then
                            oSplitData.Project = oProject
                        End If
                    End If
                    If fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFCostCodeReference.Text) <> "" Then
                        oCostCode = oWS.CreateObject("ProjectCostCode")
                        If oCostCode.Load(fTransactionValue(valuesTransaction, TransactionImportSetUp.TxtTFCostCodeReference.Text)) Then
                            oSplitData.CostCode = oCostCode
                        End If
                    End If

                    ' Invoices and credits stay open so that following lines with the same key add
                    ' splits; every other type is posted at once.
                    Select Case strType
                        Case "PI", "PC", "SI", "SC"
                            blnInvoiceOpen = True
                            strCurrentKey = strKey
                        Case Else
                            fPostTransaction(strCurrentType, intCurrentRecord)
                    End Select

NextTransactionLine:
                    PrgBar.Value = intRecord
                    PrgBar.Refresh()
                End While

                ' The last invoice or credit has no following line to post it.
                If blnInvoiceOpen Then
                    fPostTransaction(strCurrentType, intCurrentRecord)
                End If
            End Using

            ' Only counts above zero are written, in fimportbelvelia's words.
            Dim strPostedText() As String = {"Supplier Invoices Posted   ", "Supplier Credits Posted  ", "Supplier Payments Posted  ", "Supplier Refunds Posted  ",
                "Customer Invoices Posted   ", "Customer Credits Posted  ", "Customer Receipts Posted ", "Customer Payments Posted  ",
                "Bank Receipts Posted   ", "Bank Payments Posted  ", "Credit Receipts Posted  ", "Credit Payments Posted  ",
                "Visa Receipts Posted  ", "Visa Payments Posted  ", "Nominal Journal Credits Posted  ", "Nominal Journal Debits Posted  "}
            Dim lngPosted() As Long = {lngPI, lngPC, lngPA, lngPR, lngSI, lngSC, lngSA, lngSP, lngBR, lngBP, lngCR, lngCP, lngVR, lngVP, lngJC, lngJD}
            For intType As Integer = 0 To lngPosted.Length - 1
                If lngPosted(intType) > 0 Then
                    SubWriteImport(strPostedText(intType) & lngPosted(intType), "", "")
                End If
            Next

        Catch ex As Exception
            ' A failure to reach Sage, to read the file or to convert a value ends the import
            ' here; whatever was posted before it stays posted.
            SubWriteImportError(ex.Message, intRecord, "")
            SubWriteError(ex.Message, intRecord, "")
        End Try

        TransactionImportSetUp.Close()

        ' These data object references were created for this run and are released here.
        oPurchaseRecord = Nothing
        oSalesRecord = Nothing
        oBankRecord = Nothing
        oNominalRecord = Nothing
        oProject = Nothing
        oCostCode = Nothing
        oTransactionPost = Nothing
        oSplitData = Nothing
        oControlData = Nothing
        oSetupData = Nothing

        LblRecordCounter.Text = ""
        LbLImportSummaryText.Text = "Summary : "
        PrgBar.Visible = False
        BtnNext.Enabled = 1
        BtnExportToFile.Enabled = 1
        BtnBack.Enabled = 1

    End Sub

    ''' <summary>
    ''' The value in a transaction line of the column a structure box names, or "" when the box
    ''' is blank.
    ''' </summary>
    Private Function fTransactionValue(ByVal valuesIn() As String, ByVal strPosition As String) As String
        If String.IsNullOrEmpty(strPosition) Then
            Return ""
        End If
        Return valuesIn(CInt(strPosition) - 1)
    End Function

    ''' <summary>
    ''' Posts oTransactionPost and counts it under its type. A failure is written to the import
    ''' grid and to the validation list, with the file record that began the posting.
    ''' </summary>
    Private Sub fPostTransaction(ByVal strType As String, ByVal intRecord As Integer)
        Try
            If oTransactionPost.Update Then
                Select Case strType
                    Case "PI"
                        lngPI = lngPI + 1
                    Case "PC"
                        lngPC = lngPC + 1
                    Case "PA"
                        lngPA = lngPA + 1
                    Case "PR"
                        lngPR = lngPR + 1
                    Case "SI"
                        lngSI = lngSI + 1
                    Case "SC"
                        lngSC = lngSC + 1
                    Case "SA"
                        lngSA = lngSA + 1
                    Case "SP"
                        lngSP = lngSP + 1
                    Case "BR"
                        lngBR = lngBR + 1
                    Case "BP"
                        lngBP = lngBP + 1
                    Case "CR"
                        lngCR = lngCR + 1
                    Case "CP"
                        lngCP = lngCP + 1
                    Case "VR"
                        lngVR = lngVR + 1
                    Case "VP"
                        lngVP = lngVP + 1
                    Case "JC"
                        lngJC = lngJC + 1
                    Case "JD"
                        lngJD = lngJD + 1
                End Select
            Else
                SubWriteImportError("Transaction Post failed " & oSDO.LastError.Text, intRecord, "Transaction Post Failed")
                SubWriteError("Transaction Post failed " & oSDO.LastError.Text, intRecord, "Transaction Post Failed")
            End If
        Catch ex As Exception
            SubWriteImportError("Transaction Post failed " & ex.Message, intRecord, "Transaction Post Failed")
            SubWriteError("Transaction Post failed " & ex.Message, intRecord, "Transaction Post Failed")
        End Try
    End Sub

End Class
