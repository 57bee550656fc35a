Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports the JalmeTor (feature 01) billing file from dtJalmeTorImport, the rows that
    ''' fvalidateNCALLFile copied and sorted by account, start date and scheme. Each account and
    ''' start date is one sales invoice (InvoicePost) dated on the start date. Each scheme row adds a
    ''' line for the scheme's mapped stock code at the monthly fee, a line for the calls answered
    ''' charged on the scheme's calls-answered code at the unit cost, and a line for each billing
    ''' extra on its mapped code. A "Blank" scheme row (stored as zzzBlank, sorted last) belongs to
    ''' the scheme before it: it adds its calls answered and extras, but no fee line.
    ''' </summary>
    Sub fimportpa4youFile()
        Dim intPostedCount As Long = 0
        Dim intFailedCount As Long = 0
        Dim strKey As String = ""
        Dim strRow As String = ""
        Dim strScheme As String = ""
        Dim strError As String = ""
        Dim strExtras() As String
        Dim decQty As Decimal
        Dim decExtrasLeft As Decimal
        Dim decShare As Decimal

        SubNCALLGrid()
        If fNCALLSetup() = False Then Exit Sub
        PrgBar.Maximum = dtJalmeTorImport.Rows.Count + 1
        PrgBar.Value = 0
        PrgBar.Visible = True

        For Each drv As DataRowView In dtJalmeTorImport.DefaultView
            PrgBar.Value = PrgBar.Value + 1
            Application.DoEvents()
            ' A new client or start date posts the invoice built so far and starts the next one.
            If drv.Item(0) & ":" & drv.Item(2) <> strKey Then
                If strKey <> "" Then
                    If fPostNCALLInvoice(strRow, strError) Then intPostedCount = intPostedCount + 1 Else intFailedCount = intFailedCount + 1
                End If
                strKey = drv.Item(0) & ":" & drv.Item(2)
                strRow = drv.Item(17)
                strScheme = ""
                strError = ""
                Try
                    SubNCALLInvoiceHeader(Trim(drv.Item(0)), Trim(drv.Item(2)))
                Catch ex As Exception
                    strError = ex.Message
                End Try
            End If
            If strError <> "" Then Continue For

            Try
                If drv.Item(1) <> "zzzBlank" Then
                    strScheme = drv.Item(1)
                    SubAddNCALLItem(fNCALLMapping(dtnCallMapping, 4, strScheme, 1), "Monthly fee", 1, CDec(drv.Item(7)))
                End If

                decQty = CDec(drv.Item(10))
                If decQty <> 0 Then SubAddNCALLItem(fNCALLMapping(dtSchemeSageMapping, 1, strScheme, 3), "Calls answered", decQty, decQty * CDec(drv.Item(11)))

                ' The file gives one cost for all the extras listed on a row. It is taken as their
                ' total and shared evenly, one of each extra, the last line taking what rounding
                ' leaves so that the lines add up to the cost.
                If Trim(drv.Item(13)) <> "" Then
                    strExtras = Split(Trim(drv.Item(13)), ";")
                    decExtrasLeft = CDec(drv.Item(14))
                    For intIndex As Integer = 0 To strExtras.Length - 1
                        decShare = Math.Round(CDec(drv.Item(14)) / strExtras.Length, 2)
                        If intIndex = strExtras.Length - 1 Then decShare = decExtrasLeft
                        decExtrasLeft = decExtrasLeft - decShare
                        SubAddNCALLItem(fNCALLMapping(dtnCallMapping, 4, strExtras(intIndex), 1), Trim(strExtras(intIndex)), 1, decShare)
                    Next
                End If
            Catch ex As Exception
                strError = ex.Message
            End Try
        Next
        If strKey <> "" Then
            If fPostNCALLInvoice(strRow, strError) Then intPostedCount = intPostedCount + 1 Else intFailedCount = intFailedCount + 1
        End If

        SubWriteImport("Invoices Posted   " & intPostedCount, "", "")
        SubWriteImport("Invoices Failed  " & intFailedCount, "", "")
        SubNCALLRelease()
    End Sub

    ''' <summary>
    ''' Column intTo of the first mapping row whose column intFrom holds strValue (trimmed and
    ''' upper-cased, as fLoadUpJalmeTor stores the codes), or "" when none does.
    ''' </summary>
    Private Function fNCALLMapping(ByVal dtMapping As DataTable, ByVal intFrom As Integer, ByVal strValue As String, ByVal intTo As Integer) As String
        For Each row As DataRow In dtMapping.Rows
            If row(intFrom).ToString = UCase(Trim(strValue)) Then Return row(intTo).ToString
        Next
        Return ""
    End Function

End Class
