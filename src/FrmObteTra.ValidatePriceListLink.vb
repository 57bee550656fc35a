' Validates a delimited import file that links customer accounts to price lists, without writing
' anything. It opens sales and stock record objects from the accounts workspace, then reads the
' file twice. The first pass counts lines to size the progress bar. The second pass skips heading
' lines and splits each row into fields. It checks the price list code and customer reference
' columns, whose positions come from a frmPriceListStructure instance, and looks up each customer
' in the sales ledger. Every failure is reported through SubWriteError with the file line number,
' and the method always ends by closing the settings form and releasing the record objects.
Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    Public Sub fValidatePriceListLinkCustomersFile()

        Dim intCount As Integer
        Dim intFieldCount As Integer
        Dim strArray(400) As String

        Dim strInputLine As String
        Dim srStreamReader As StreamReader

        Dim boolSQLExists As Boolean
        Dim strPriceListCode As String
        Dim boolMoreFile As Boolean
        Dim strSourceLocation As String = ""

        Dim bExitOnCrash As Boolean = False
        Dim bFileEmpty As Boolean = False
        Dim intCurrencyCode As Integer = 0
        Dim intLineCount As Integer = 0
        Dim intNoOfHeadingsToSkip As Integer = 0
        Dim bFileReadCorrect As Boolean
        Dim oType As Object

        Dim oCriteriaType As Object
        Dim frmGetHeaders As New frmPriceListStructure

        Dim bPriceListExists As Boolean = False
        Dim bMasterLineExists As Boolean = False
        Dim bCustomerAccountExists As Boolean = False
        Dim bCustomerMasterLineExists As Boolean = False


        Dim bRecordExists As Boolean


        Dim lngRecordsInFile As Long = 0
        Dim strMasterLineRecord As String = ""
        Dim strPriceListRecord As String = ""

        Dim strCustomerAccountRecord As String = ""

        Dim decMasterLinePriceExVAT As Decimal = 0

        Dim decPriceExVATa As Decimal = 0

        Dim boolPriceIncVatExists As Boolean = False

        Dim boolPriceListRecordAdded As Boolean = False
        Dim boolCustomerMasterLineRecordAdded As Boolean = False

        ' The shared running totals are zeroed at the start of every validation run.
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


        Dim strCreditType As String = ""
        Dim strSupplierName As String = ""
        Dim strCreditDescription As String = ""
        Dim strCreditTypeCode As String = ""
        boolMoreFile = False
        boolSQLExists = False

        Try


            ' If either object cannot be created, the Catch below handles batch and interactive
            ' runs differently.
            oSalesRecord = oWS.CreateObject("SalesRecord")

            oStockRecord = oWS.CreateObject("StockRecord")

        Catch ex As Exception

            ' In a batch run the failure is logged to the import error output and to a separate
            ' CSV under the failed-files folder, and the method returns at once.
            If bBatchInProgress Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")


                Dim strFilename As String = ""
                Dim strFileContents As String = ""
                Dim sw As StreamWriter = Nothing

                ' The date and time parts are joined without zero padding, so an hour of 9 adds
                ' "9" rather than "09", and names from different times can collide.
                strFilename = TxtBoxFailedPath.Text & "\Logon Failures\" & "Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & DateTime.Now.Day & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & ".CSV"
                sw = New StreamWriter(strFilename)
                strFileContents = "Unable to connect to Sage 50"
                sw.WriteLine(strFileContents)
                sw.WriteLine(oSDO.LastError.text)
                sw.Close()
                sw.Dispose()
                sw = Nothing
                Exit Sub
            End If

            ' Outside a batch the error is only reported, and validation still goes on.
            SubWriteError("Cannot set data objects - connection to Sage failed", intCount, "")
        End Try


        Try

            srStreamReader = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

        Catch ex As Exception


            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            ' Jumping to OutOfHere1 skips the progress bar handling but still closes the settings
            ' form and releases the objects.
            GoTo OutOfHere1
        End Try

        Try

            ' This first pass only counts lines, including headings and blank lines, to set the
            ' progress bar maximum.
            Do Until srStreamReader.EndOfStream = True

                lngRecordsInFile = lngRecordsInFile + 1


                strInputLine = srStreamReader.ReadLine()
            Loop

            srStreamReader.Close()

        Catch ex As Exception

            srStreamReader.Close()
            SubWriteError("Unable to read file   " & TxtFileToImport.Text & "   " & ex.Message, "", "")
            GoTo OutOfHere1
        End Try

        ' An empty file is reported but not treated as fatal, because the second pass's loop
        ' simply does not run.
        If lngRecordsInFile = 0 Then

            SubWriteError("File is empty ", "", "")
        End If


        PrgBar.Maximum = CInt(lngRecordsInFile)
        PrgBar.Visible = True
        Try
            ' The file is reopened because the counting pass consumed and closed the first reader.
            srStreamReader = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)

            intCount = 0
            intFieldCount = 0
            If IsNumeric(frmGetHeaders.TxtNoOfHeadingLines.Text) Then


                If frmGetHeaders.TxtNoOfHeadingLines.Text <> "0" Then


                    For intFieldCount = 1 To CInt(frmGetHeaders.TxtNoOfHeadingLines.Text)
                        strInputLine = srStreamReader.ReadLine()
                        intCount = intCount + 1
                    Next

                End If
            End If

            ' intCount counts every physical line, headings and blank lines included, so error
            ' line numbers match positions in the file.
            Do Until srStreamReader.EndOfStream = True

                intCount = intCount + 1
                strInputLine = ""
                strPriceListRecord = ""
                intFieldCount = 0
                Array.Clear(strArray, 0, strArray.Length)

                LblSummary.Text = "Summary : Validating Record " & Str(intCount)
                ' DoEvents keeps the form responsive and lets the summary label and progress bar
                ' repaint during long files.
                System.Windows.Forms.Application.DoEvents()
                PrgBar.Value = intCount
                PrgBar.Refresh()
                System.Windows.Forms.Application.DoEvents()


                strInputLine = srStreamReader.ReadLine()

                ' Blank lines are counted but never validated.
                If Len(strInputLine) > 0 Then


                    If Len(strInputLine) > 0 Then

                        strInputLine = ParseCommasInQuotes((strInputLine))
                    End If


                    ' Fields are split on every comma and stored from index 1, leaving index 0
                    ' unused. For "PL1,CUST01", strArray(1) is "PL1" and strArray(2) is "CUST01".
                    For intCharPos = 1 To Len(strInputLine)

                        If Mid(strInputLine, intCharPos, 1) = "," Then


                            intFieldCount = intFieldCount + 1
                            strArray(intFieldCount) = strPriceListRecord
                            strPriceListRecord = ""
                        Else
                            strPriceListRecord = strPriceListRecord & Mid(strInputLine, intCharPos, 1)
                        End If
                    Next

                    ' The text after the last comma becomes the final field, so a trailing comma
                    ' produces an empty last field.
                    intFieldCount = intFieldCount + 1
                    strArray(intFieldCount) = strPriceListRecord
                    decMasterLinePriceExVAT = 0

                    boolMoreFile = True


                    ' Each price list failure jumps to CheckCustomer, so the customer column is
                    ' still checked for that row.
                    If IsDBNull(frmGetHeaders.TxtPLPriceListCode.Text) Then

                        SubWriteError("Must specify location of price list code in file   ", intCount, "")
                        GoTo CheckCustomer
                    End If
                    If frmGetHeaders.TxtPLPriceListCode.Text = Nothing Then
                        SubWriteError("Must specify location of price list code   ", intCount, "")
                        GoTo CheckCustomer

                    End If

                    If Len(frmGetHeaders.TxtPLPriceListCode.Text) = 0 Then

                        SubWriteError("Must specify location of price list code in file   ", intCount, "")
                        GoTo CheckCustomer

                    End If
                    ' The column setting text converts implicitly to an array index. A setting of
                    ' "1" reads strArray(1).
                    If Len(strArray(frmGetHeaders.TxtPLPriceListCode.Text)) = 0 Then


                        SubWriteError("Price List code not supplied  ", intCount, frmGetHeaders.TxtPLPriceListCode.Text)
                        GoTo CheckCustomer
                    End If
                    ' The price list code is measured untrimmed, so surrounding spaces count
                    ' toward the 8-character limit.
                    If Len(strArray(frmGetHeaders.TxtPLPriceListCode.Text)) > 8 Then

                        SubWriteError("Price List ref cannot be more than 8 characters  ", intCount, frmGetHeaders.TxtPLPriceListCode.Text)
                        GoTo CheckCustomer

                    End If

' Each customer failure jumps to SkipToNext, which ends processing of this row.
CheckCustomer:
                    If IsDBNull(frmGetHeaders.TxtPLCustomerCode.Text) Then

                        SubWriteError("Must specify location of customer account ref in file   ", intCount, "")
                        GoTo SkipToNext
                    End If
                    If frmGetHeaders.TxtPLCustomerCode.Text = Nothing Then
                        SubWriteError("Must specify location of customer account ref in file   ", intCount, "")
                        GoTo SkipToNext

                    End If

                    If Len(frmGetHeaders.TxtPLCustomerCode.Text) = 0 Then

                        SubWriteError("Must specify location of customer account ref in file   ", intCount, "")
                        GoTo SkipToNext

                    End If
                    If Len(strArray(frmGetHeaders.TxtPLCustomerCode.Text)) = 0 Then


                        SubWriteError("customer Account Ref not supplied  ", intCount, frmGetHeaders.TxtPLCustomerCode.Text)
                        GoTo SkipToNext
                    End If
                    ' Unlike the price list code, the customer reference is trimmed first, so "
                    ' AB12 " counts as 4 characters.
                    If Len(Trim(strArray(frmGetHeaders.TxtPLCustomerCode.Text))) > 8 Then

                        SubWriteError("Customer Account Ref cannot be larger than 8 characters   ", intCount, frmGetHeaders.TxtPLCustomerCode.Text)

                        GoTo SkipToNext

                    End If

                    ' The trimmed reference is placed in ACCOUNT_REF and searched for. A true
                    ' result means the account exists, and its CURRENCY value is then read.
                    oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strArray(frmGetHeaders.TxtPLCustomerCode.Text))
                    If oSalesRecord.Find(False) Then

                        bCustomerAccountExists = True
                        intCurrencyCode = oSalesRecord.fields.item("CURRENCY").value
                        GoTo Proceed

                    Else

                        SubWriteError("Customer Account Ref does not exist in Sage 50   " & Trim(strArray(frmGetHeaders.TxtPLCustomerCode.Text)), intCount, frmGetHeaders.TxtPLCustomerCode.Text)
                        bCustomerAccountExists = False


                    End If

' Both labels sit at the end of the row so that success and failure paths meet before the progress
' bar update.
Proceed:

SkipToNext:
                End If

                PrgBar.Refresh()
                System.Windows.Forms.Application.DoEvents()
                PrgBar.Value = intCount

            Loop
            Try
                srStreamReader.Close()
            Catch exBlank As Exception
            End Try


        Catch ex As Exception

            SubWriteError(ex.Message, "", "")
        End Try


        ' Closing again here covers the case where an exception left the loop before the inner
        ' close ran, and any error from a second close is ignored.
        Try
            srStreamReader.Close()
        Catch exblank As Exception

        End Try

        PrgBar.Visible = False

OutOfHere1:

        ' The settings form was created only to supply column positions, so it is closed on every
        ' exit path that reaches this label.
        frmGetHeaders.Close()


        ' All record object references are released together, whether or not they were created in
        ' this run.
        oPriceListRecord = Nothing
        oPriceRecord = Nothing

        oStockRecord = Nothing
        oSalesRecord = Nothing

        srStreamReader = Nothing

    End Sub


End Class
