Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports the bill-of-materials file named in TxtFileToImport. The column mapping comes from
    ''' a frmBOMStructure instance. For each line the parent stock record is found and opened for
    ''' edit, and each of the 50 component codes and quantities that the layout maps and the line
    ''' fills is written to it before the record is saved and logged as "BOM updated".
    ''' </summary>
    Sub fimportBOMFile()

        Dim lngLineNo As Integer = 0
        Dim intFieldCounter As Integer
        ' Fields are stored from index 1, so column numbers in the mapping are 1-based.
        Dim strFields(400) As String
        Dim strNextLine As String
        Dim sr As StreamReader
        Dim strField As String
        Dim lngRecordCount As Long = 0
        Dim intComponent As Integer
        Dim strCodeColumn As String
        Dim strQtyColumn As String
        Dim frmBOMStructure As New frmBOMStructure

        dtImport.Columns(0).ColumnName = "Updated"
        dtImport.Columns(1).ColumnName = "Stock Code"
        dtImport.Columns(2).ColumnName = "."

        Try
            oStockRecord = oWS.CreateObject("StockRecord")
        Catch e As Exception
            SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
            SubWriteError("Cannot set data objects - connection to Sage failed", lngLineNo, "")
        End Try

        Try
            sr = New StreamReader((TxtFileToImport.Text), System.Text.Encoding.Default)
        Catch ex As Exception
            SubWriteError("Unable to open file   " & TxtFileToImport.Text, "", "")
            GoTo close
        End Try

        Try
            ' Counts the lines to size the progress bar, then reopens the file.
            While sr.EndOfStream = False
                lngRecordCount = lngRecordCount + 1
                strNextLine = sr.ReadLine()
            End While
            sr.Close()
        Catch ex As Exception
        End Try

        If lngRecordCount = 0 Then
            SubWriteError("File is empty ", "", "")
        End If

        PrgBar.Maximum = lngRecordCount
        PrgBar.Visible = True

        Try

            sr = New StreamReader((TxtFileToImport.Text), System.Text.Encoding.Default)

            lngLineNo = 0
            If IsNumeric(frmBOMStructure.TxtNoOfHeadingLines.Text) Then
                If frmBOMStructure.TxtNoOfHeadingLines.Text <> "0" Then
                    For intFieldCounter = 1 To CInt(frmBOMStructure.TxtNoOfHeadingLines.Text)
                        strNextLine = sr.ReadLine()
                        lngLineNo = lngLineNo + 1
                    Next
                End If
            End If

            While Not sr.EndOfStream
                lngLineNo = lngLineNo + 1
                strField = ""
                intFieldCounter = 0
                ' Emptied for every line, so a short line does not pick up the components of
                ' the line before.
                ReDim strFields(400)
                LblSummary.Text = "Summary : " & "Importing Record " & Str(lngLineNo)
                PrgBar.Value = lngLineNo
                Application.DoEvents()
                strNextLine = sr.ReadLine()
                If Len(strNextLine) > 0 Then
                    strNextLine = ParseCommasInQuotes(strNextLine)
                    For idx As Integer = 1 To Len(strNextLine)
                        If Mid(strNextLine, idx, 1) = Chr(44) Then
                            intFieldCounter = intFieldCounter + 1
                            strFields(intFieldCounter) = strField
                            strField = ""
                        Else
                            strField = strField & Mid(strNextLine, idx, 1)
                        End If
                    Next
                    intFieldCounter = intFieldCounter + 1
                    strFields(intFieldCounter) = strField

                    Try
                        oStockRecord.Fields.Item("STOCK_CODE").Value = Trim(strFields(CInt(frmBOMStructure.TxtBFProductCode.Text)))
                        If oStockRecord.Find(False) Then
                            oStockRecord.Edit()
                            ' Component n is mapped by TxtBFnProductCode and TxtBFnQty; a code or
                            ' quantity is written only when its column is mapped and its cell filled.
                            For intComponent = 1 To 50
                                strCodeColumn = frmBOMStructure.Controls.Find("TxtBF" & intComponent & "ProductCode", True)(0).Text
                                strQtyColumn = frmBOMStructure.Controls.Find("TxtBF" & intComponent & "Qty", True)(0).Text
                                If Len(strCodeColumn) > 0 AndAlso Len(strFields(CInt(strCodeColumn))) > 0 Then
                                    oStockRecord.Fields.Item("COMPONENT_CODE_" & intComponent).Value = Trim(strFields(CInt(strCodeColumn)))
                                End If
                                If Len(strQtyColumn) > 0 AndAlso Len(strFields(CInt(strQtyColumn))) > 0 Then
                                    oStockRecord.Fields.Item("COMPONENT_QTY_" & intComponent).Value = CDbl(Trim(strFields(CInt(strQtyColumn))))
                                End If
                            Next
                            ' A refused save is reported like any other failure of the line.
                            If Not oStockRecord.Update() Then Throw New Exception(oSDO.LastError.Text)
                            SubWriteImport("BOM updated", strFields(CInt(frmBOMStructure.TxtBFProductCode.Text)), oStockRecord.Fields.Item("DESCRIPTION").Value)
                        Else
                            SubWriteImportError("Stock code does not exist in Sage 50", lngLineNo, frmBOMStructure.TxtBFProductCode.Text)
                            SubWriteError("Stock code does not exist in Sage 50   ", lngLineNo, frmBOMStructure.TxtBFProductCode.Text)
                        End If
                    Catch x As Exception
                        SubWriteImportError("BOM update failed " & x.Message, lngLineNo, frmBOMStructure.TxtBFProductCode.Text)
                        SubWriteError("BOM update failed", lngLineNo, frmBOMStructure.TxtBFProductCode.Text)
                    End Try
                End If
            End While
            sr.Close()
        Catch q As Exception
            SubWriteError(q.Message, "", "")
        End Try

        Try
            sr.Close()
        Catch x As Exception

        End Try

        PrgBar.Visible = False

close:
        frmBOMStructure.Close()
        oStockRecord = Nothing
        sr = Nothing

    End Sub
End Class
