' Links Sage 50 customer accounts to existing price lists, using a CSV file chosen on the form.
' After a confirmation prompt, the Sage data objects are created through oWS. The file is then
' read once only to count its lines for the progress bar, and read again row by row. Each row is
' split into numbered fields. The frmPriceListStructure instance supplies which column holds the
' price list code, which holds the customer code, and how many heading lines to skip. A row
' changes Sage only when its price list exists and its customer account is found. All paths except
' the cancel and the batch connection-failure exits end at CLOSE_EXIT.
Imports System.IO
Imports System.IO.File
Imports System.Data.SqlClient

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    'Declare program wide Data Objects
    'Generate totals for import data

#Region "ImportRoutines"
    ''' <summary>
    ''' Nothing is returned. Each row's outcome is reported through SubWriteImport, and errors go
    ''' through SubWriteError or, in batch mode, to a failure file.
    ''' </summary>
    Public Sub fimportPriceListLinkCustomersFile()

        Dim inLine, FieldCount, count, idx As Integer
        ' Fields(0) is never filled, because the split increments idx before storing. The first
        ' CSV column therefore lands in Fields(1), so column numbers from the structure form index
        ' this array directly.
        Dim Fields(400) As String
        Dim InRecord As String
        Dim ReadFile As StreamReader
        Dim blnReadOK As Boolean
        Dim strField, strMsg As String
        Dim blnTransLineFound, blnTransFound, bAdd As Boolean
        Dim dblNoCustomers As Integer
        Dim dblTrueSellingPrice As Decimal
        Dim dblQty As Decimal
        Dim blnOK As Boolean
        Dim strPriceListDescr As String = ""
        Dim bStockFound As Boolean = False
        Dim bCustomerLinkedOK As Boolean = False
        Dim bPriceListRecordOk As Boolean = False
        Dim sCustomerID As String = ""
        Dim sPriceID As String = ""
        Dim dblCurrencyCode As Integer = 0
        Dim lngTransNo As Integer = 0
        Dim lngLineNo As Integer = 0
        Dim lngPriceListTransNo As Integer = 0
        Dim bTrans As Boolean
        Dim bRead As Boolean
        ' The column numbers and the heading-line count are read from this form's text boxes as
        ' text. The form is closed at CLOSE_EXIT.
        Dim oPriceListStructure As New frmPriceListStructure
        Dim bAccountCodeExists As Boolean = False
        Dim bCustomerCodeFound As Boolean = False
        Dim bFirstTime As Boolean = False
        Dim bIsPLCustomer As Boolean = False
        Dim dblTotalNumberOfRecords As Long = 0
        Dim bCustomerFound As Boolean = False
        Dim sStockCode As String = ""
        Dim sPriceListCode As String = ""
        Dim dTotPriceRecords As Decimal = 0
        Dim dLinePriceRecords As Decimal = 0
        Dim bFirstPriceLine As Boolean = False
        Dim bAddLines As Boolean = False
        Dim sImportMessage As String = ""
        Dim sSortCode As String = ""
        Dim sAccountNumber As String = ""
        Dim sLastName As String = ""
        Dim sAccountName As String = ""

        bFirstTime = False

        ' These column names follow the same order as the three SubWriteImport arguments used
        ' below: outcome, price list, customer.
        dtImport.Columns(0).ColumnName = "Linked"
        dtImport.Columns(1).ColumnName = "Price List"
        dtImport.Columns(2).ColumnName = "Customer"
        ' The import totals are zeroed at the start of every run, before the user confirms.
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

        Dim strReference As String = ""
        Dim sDescription As String = ""
        Dim strDepartmentCode As String = ""

        blnOK = False
        bAccountCodeExists = False

        ' Answering No exits before any Sage object is created or file is opened, so there is
        ' nothing to release.
        If (MsgBox("This routine links customers to existing price lists  - continue", MsgBoxStyle.YesNo, "Confirm Import")) = MsgBoxResult.No Then

            Exit Sub
        Else
            bFirstTime = True
        End If


        'set pricing objects
        Try
            ' All four objects come from the same oWS workspace. Only oSalesRecord and
            ' oPriceListRecord are used per row, but all four are released at CLOSE_EXIT.
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oStockRecord = oWS.CreateObject("StockRecord")
            oPriceListRecord = oWS.CreateObject("PriceListRecord")
            oPriceRecord = oWS.CreateObject("PriceRecord")

        Catch ex As Exception
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim sTestFileName2 As String = ""
                Dim strLogOnFailure As String = ""
                ' The file name joins the failed path, a Logon Failures folder, the message and
                ' the date and time parts, then .CSV. The parts are concatenated without zero
                ' padding.
                sTestFileName2 = Me.TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                Dim objWriter As New System.IO.StreamWriter(sTestFileName2)
                strLogOnFailure = "Unable to connect to Sage 50"
                objWriter.WriteLine(strLogOnFailure)
                objWriter.WriteLine(oSDO.LastError.text)
                objWriter.Close()
                objWriter.Dispose()
                objWriter = Nothing
                ' Batch mode leaves here directly and skips CLOSE_EXIT.
                Exit Sub
            Else
                ' Outside batch mode the error is logged and the routine stops; no failure file is written.
                SubWriteError("Cannot set data objects - connection to Sage failed", count, "")
                GoTo CLOSE_EXIT
            End If
        End Try

        'open pricelist csv file
        Try
            ReadFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
        Catch ex As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo CLOSE_EXIT
        End Try

        'read number of customers to import
        Try
            ' This first pass only counts lines, so PrgBar.Maximum matches the file. The reader is
            ' closed and then reopened below for the real pass.
            Do While ReadFile.EndOfStream = False
                dblTotalNumberOfRecords += 1
                InRecord = ReadFile.ReadLine    ' one row of csv file
            Loop
            ReadFile.Close()
        Catch ex As Exception
            ReadFile.Close()
            SubWriteError("Unable to read file   " & TxtFileToImport.Text & "   " & ex.Message, "", "")
            GoTo CLOSE_EXIT
        End Try

        ' An empty file is only logged. The second pass then meets EndOfStream at once and links
        ' nothing.
        If dblTotalNumberOfRecords = 0 Then
            SubWriteError("File is empty ", "", "")
        End If


        PrgBar.Maximum = dblTotalNumberOfRecords
        PrgBar.Visible = True

        Try
            ReadFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            count = 0
            idx = 0

            ' Heading lines are skipped only when the setting is numeric and not "0". They still
            ' advance count, so PrgBar.Value keeps pace with the line total from the first pass.
            If IsNumeric(oPriceListStructure.TxtNoOfHeadingLines.Text) Then
                If oPriceListStructure.TxtNoOfHeadingLines.Text <> "0" Then
                    For inLine = 1 To oPriceListStructure.TxtNoOfHeadingLines.Text
                        InRecord = ReadFile.ReadLine    ' one row of csv file
                        count = count + 1
                    Next
                End If
            End If

            Do While ReadFile.EndOfStream = False
                count = count + 1
                InRecord = ""
                strField = ""
                idx = 0
                'Expect do not read numerical Ids e.g. debtor or creditor account or transaction numbers as numbers
                LblSummary.Text = "Summary : Linking Customers " & Str(count)
                ' DoEvents lets the form repaint the label and progress bar during a long import.
                System.Windows.Forms.Application.DoEvents()
                PrgBar.Value = count
                PrgBar.Refresh()
                System.Windows.Forms.Application.DoEvents()
                InRecord = ReadFile.ReadLine
                If Len(InRecord) > 0 Then
                    'extract Fields
                    If Len(InRecord) > 0 Then InRecord = ParseCommasInQuotes(InRecord)
                    FieldCount = Len(InRecord)
                    Array.Clear(Fields, 0, Fields.Length)
                    ' For example, "PL1,CUST01" stores Fields(1)="PL1" at the comma. The final
                    ' "CUST01" is stored after the loop as Fields(2).
                    For inLine = 1 To FieldCount
                        If Mid(InRecord, inLine, 1) = Chr(44) Then
                            idx = idx + 1
                            Fields(idx) = strField
                            strField = ""
                        Else
                            strField = strField & Mid(InRecord, inLine, 1)
                        End If
                    Next
                    idx = idx + 1
                    Fields(idx) = strField

                    dblTrueSellingPrice = 0 ' NB This is meaningless to us
                    bPriceListRecordOk = True
                    ' The column setting is text and is converted implicitly to an array index.
                    ' The key is padded to eight characters for the price list lookup, so " pl1"
                    ' becomes "PL1" followed by five spaces.
                    sPriceID = UCase(Trim((Fields(oPriceListStructure.TxtPLPriceListCode.Text))))
                    sPriceID = sPriceID.PadRight(8, " "c)

                    sImportMessage = "Price Imported"
                    bAddLines = False

                    strPriceListDescr = sPriceID

                    oPriceListRecord.fields.item("reference").value = sPriceID
                    ' The empty branches act as skips. When the price list reference is not found,
                    ' or the customer column setting is empty, the row is ignored and no log entry
                    ' is written.
                    If oPriceListRecord.find(False) = False Then
                    ElseIf IsDBNull(oPriceListStructure.TxtPLCustomerCode.Text) Then
                    ElseIf oPriceListStructure.TxtPLCustomerCode.Text = Nothing Then
                    Else
                        oSalesRecord.Fields.Item("ACCOUNT_REF").Value = UCase(Trim((Fields(oPriceListStructure.TxtPLCustomerCode.Text))))

                        ' A customer account that is not found also produces no log entry. Only
                        ' found accounts are edited and reported.
                        If oSalesRecord.Find(False) Then
                            bStockFound = True
                            dblCurrencyCode = oSalesRecord.fields.item("CURRENCY").value
                            oSalesRecord.Edit()
                            ' PRICE_LIST_REF takes the trimmed, upper-cased field, without the
                            ' padding used for the lookup.
                            oSalesRecord.Fields.Item("PRICE_LIST_REF").Value = UCase(Trim((Fields(oPriceListStructure.TxtPLPriceListCode.Text))))
                            Try
                                ' Success is logged only when Update returns True. An exception
                                ' here is logged, so one failed row does not stop the remaining
                                ' rows.
                                If oSalesRecord.Update() Then
                                    SubWriteImport("Linked ok", Fields(oPriceListStructure.TxtPLPriceListCode.Text), Fields(oPriceListStructure.TxtPLCustomerCode.Text))
                                Else
                                    SubWriteImport("Link failed", Fields(oPriceListStructure.TxtPLPriceListCode.Text), Fields(oPriceListStructure.TxtPLCustomerCode.Text))
                                End If
                            Catch ex As Exception
                                SubWriteImport("Link failed - " & ex.Message, Fields(oPriceListStructure.TxtPLPriceListCode.Text), Fields(oPriceListStructure.TxtPLCustomerCode.Text))
                            End Try

                        End If
                    End If

                End If

                System.Windows.Forms.Application.DoEvents()
                PrgBar.Refresh()
                System.Windows.Forms.Application.DoEvents()
                ' The bar value is set again after the row, so it reflects the line just handled.
                PrgBar.Value = count
            Loop


            ' The reader is closed here and again after the outer Try. This way it is closed
            ' whether the loop finished or threw, and a Close that throws is ignored.
            Try
                ReadFile.Close()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' An exception anywhere in the row loop ends the whole pass and is logged once.
            ' Accounts updated before it remain linked.
            SubWriteError(ex.Message, "", "")
        End Try

        Try
            ReadFile.Close()
        Catch ex As Exception

        End Try

        PrgBar.Visible = False

        GoTo CLOSE_EXIT

CLOSE_EXIT:
        ' The structure form is closed and the Sage object references are cleared on every path
        ' that reaches here.
        oPriceListStructure.Close()
        oStockRecord = Nothing
        oSalesRecord = Nothing

        ReadFile = Nothing

        oPriceListRecord = Nothing
        oPriceRecord = Nothing
        oSalesRecord = Nothing

    End Sub

#End Region


End Class
