Partial Public Class FrmObteTra

    ''' <summary>
    ''' Allocates each customer receipt that still has money on it to the same customer's
    ''' outstanding invoices, oldest invoice first, spreading the amount over each invoice's splits
    ''' as the direct debit import does. It works on the Sage data, not on the file, and runs before
    ''' and after the Belvelia import; every row it writes starts with StrWhereAt, which names the
    ''' pass.
    ''' </summary>
    Sub fbelveliaAllocate()
        Dim decOutstanding As Decimal
        Dim decReceiptLeft As Decimal
        Dim decAllocate As Decimal
        Dim bAllocated As Boolean
        Dim dtBelvelia As DataTable
        Dim rowBelvelia As DataRow

        ' fimportbelvelia enables Next when it ends; it stays off while the loops below call DoEvents.
        BtnNext.Enabled = False
        ' Each pass counts and reports only its own allocations.
        lngSAllocation = 0
        lngSFailedAllocation = 0
        dtBelveliaUnallocatedReceipts.Clear()
        dtBelveliaOutstandingInvoices.Clear()

        Try
            oSalesRecord = oWS.CreateObject("SalesRecord")
            oTransactionPost = oWS.CreateObject("TransactionPost")

            ' Customer by customer, receipts with an unallocated balance go to one table and
            ' invoices not fully paid to the other. Outstanding is net plus tax less amount paid.
            If oSalesRecord.Count > 0 Then
                oSalesRecord.MoveFirst()
                Do
                    oHeaderData = oSalesRecord.Link
                    If oHeaderData.Count > 0 Then
                        oHeaderData.MoveFirst()
                        Do
                            dtBelvelia = Nothing
                            If CInt(oHeaderData.Fields.Item("TYPE").Value) = CInt(otranstypeSA) Then dtBelvelia = dtBelveliaUnallocatedReceipts
                            If CInt(oHeaderData.Fields.Item("TYPE").Value) = CInt(oTransTypeSI) Then dtBelvelia = dtBelveliaOutstandingInvoices
                            decOutstanding = CDec(oHeaderData.Fields.Item("NET_AMOUNT").Value) + CDec(oHeaderData.Fields.Item("TAX_AMOUNT").Value) - CDec(oHeaderData.Fields.Item("AMOUNT_PAID").Value)
                            If dtBelvelia IsNot Nothing AndAlso oHeaderData.Fields.Item("DELETED_FLAG").Value <> True AndAlso decOutstanding > 0 Then
                                rowBelvelia = dtBelvelia.NewRow
                                rowBelvelia("AccountRef") = oSalesRecord.Fields.Item("ACCOUNT_REF").Value
                                rowBelvelia("TransactionRef") = oHeaderData.Fields.Item("INV_REF").Value
                                ' Date and number are held so that they sort as text, oldest first.
                                rowBelvelia("TransactionDate") = Format(CDate(oHeaderData.Fields.Item("DATE").Value), "yyyyMMdd")
                                rowBelvelia("TransactionNo") = Format(oHeaderData.RecordNumber, "0000000000")
                                rowBelvelia("OutstandingBalance") = decOutstanding
                                rowBelvelia("TransactionType") = If(dtBelvelia Is dtBelveliaUnallocatedReceipts, "SA", "SI")
                                ' A receipt is named by its first split when it is allocated.
                                If dtBelvelia Is dtBelveliaUnallocatedReceipts Then rowBelvelia("RecordNumber") = oHeaderData.Fields.Item("FIRST_SPLIT").Value
                                dtBelvelia.Rows.Add(rowBelvelia)
                            End If
                        Loop Until Not oHeaderData.MoveNext
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Loop Until Not oSalesRecord.MoveNext
            End If

            ' Each receipt takes the same account's invoices oldest first until it is used up. An
            ' invoice's splits each take no more than their own outstanding value.
            For Each rowReceipt As DataRow In dtBelveliaUnallocatedReceipts.Rows
                decReceiptLeft = CDec(rowReceipt("OutstandingBalance"))
                For Each rowInvoice As DataRow In dtBelveliaOutstandingInvoices.Select("AccountRef = '" & Replace(rowReceipt("AccountRef"), "'", "''") & "'", "TransactionDate, TransactionNo")
                    If decReceiptLeft = 0 Then Exit For
                    If CDec(rowInvoice("OutstandingBalance")) > 0 Then
                        oHeaderData = oWS.CreateObject("HeaderData")
                        oHeaderData.Read(CLng(rowInvoice("TransactionNo")))
                        oSplitData = oHeaderData.Link
                        oSplitData.MoveFirst()
                        Do
                            decAllocate = CDec(oSplitData.Fields.Item("NET_AMOUNT").Value) + CDec(oSplitData.Fields.Item("TAX_AMOUNT").Value) - CDec(oSplitData.Fields.Item("AMOUNT_PAID").Value)
                            If decAllocate > decReceiptLeft Then
                                decAllocate = decReceiptLeft
                            End If
                            If decAllocate > 0 Then
                                Try
                                    bAllocated = oTransactionPost.AllocatePayment(oSplitData.Fields.Item("TRAN_NUMBER").Value, CInt(rowReceipt("RecordNumber")), decAllocate, System.DateTime.Now)
                                Catch exAllocate As Exception
                                    bAllocated = False
                                End Try
                                If bAllocated Then
                                    lngSAllocation = lngSAllocation + 1
                                    decReceiptLeft = decReceiptLeft - decAllocate
                                    rowInvoice("OutstandingBalance") = CDec(rowInvoice("OutstandingBalance")) - decAllocate
                                    SubWriteImport(StrWhereAt & "Sales Allocation posted   " & rowReceipt("AccountRef") & " : Receipt " & rowReceipt("TransactionRef") & "  INV: " & rowInvoice("TransactionRef") & "  " & Format(decAllocate, "0.00"), "", "")
                                Else
                                    lngSFailedAllocation = lngSFailedAllocation + 1
                                    SubWriteImportError(StrWhereAt & "Sales Allocation posting failed  " & rowReceipt("AccountRef") & " : Receipt " & rowReceipt("TransactionRef") & "  INV: " & rowInvoice("TransactionRef") & " " & oSDO.LastError.Text, "", "")
                                    SubWriteError(StrWhereAt & "Sales Allocation posting failed  " & rowReceipt("AccountRef") & " : Receipt " & rowReceipt("TransactionRef") & "  INV: " & rowInvoice("TransactionRef") & " " & oSDO.LastError.Text, "", "")
                                End If
                            End If
                        Loop Until decReceiptLeft = 0 Or Not oSplitData.MoveNext
                    End If
                Next
                rowReceipt("OutstandingBalance") = decReceiptLeft
            Next

            ' Only a pass that allocated or failed to allocate something writes its summary.
            If lngSAllocation > 0 Or lngSFailedAllocation > 0 Then
                SubWriteImport(StrWhereAt & "Customer Receipt allocations Posted  " & lngSAllocation, "Allocations failed " & lngSFailedAllocation, "")
            End If
        Catch ex As Exception
            SubWriteImportError(StrWhereAt & ex.Message, "", "")
            SubWriteError(StrWhereAt & ex.Message, "", "")
        End Try

        oSplitData = Nothing
        oHeaderData = Nothing
        oTransactionPost = Nothing
        oSalesRecord = Nothing

    End Sub

End Class
