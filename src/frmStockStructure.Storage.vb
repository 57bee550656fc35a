' Saves the stock structure settings in the form's text boxes to a plain text file, and loads them
' back. fStoreTofile writes one text box value per line in a fixed sequence. fLoadfields reads the
' lines back into the same text boxes in that same sequence, so only a line's position ties it to
' its field. Any field added, removed or reordered in one method must be changed the same way in
' the other, or every later value lands in the wrong box. The last value stored is a default
' folder, and loading replaces it with the desktop folder when that folder no longer exists.
Imports ObteTra.Module1
Imports TalteVioEncryptions.ShortCodes
Imports System.Data.SqlClient

Partial Public Class frmStockStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once every value is written and the writer is closed, or False after showing a
    ''' message when opening or writing fails. FilenameIn is copied into a local, but the file is
    ''' opened only from FullPathIn. A StreamWriter opened on a path creates the file or overwrites
    ''' an existing one, so the previous settings are replaced, not appended to.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim strFilename As String
        strFilename = FilenameIn

        ' One string buffer is reused for every value written below.
        Dim strstr As String
        Dim StrError As String

        Dim strFullPath As String
        ' Starts as Nothing so the Finally block can still receive it when the constructor throws
        ' before any assignment.
        Dim objfile As System.IO.StreamWriter = Nothing
        strFullPath = FullPathIn

        ' Every step from opening the file to closing it is inside the Try, so an I/O failure ends
        ' in the False branch and does not reach the caller.
        Try
            objfile = New System.IO.StreamWriter(strFullPath)
            ' Each value is reset to an empty string before its check, so a skipped assignment
            ' writes a blank line and the line count stays fixed.
            strstr = ""
            ' The product code is written first, and fLoadfields reads it first.
            If Not IsDBNull(TxtSFProductCode.Text) Then strstr = TxtSFProductCode.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TxtSFItemType.Text) Then strstr = TxtSFItemType.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TxtSFDescription.Text) Then strstr = TxtSFDescription.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TxtSFCategory.Text) Then strstr = TxtSFCategory.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TxtSFIntraStatComCode.Text) Then strstr = TxtSFIntraStatComCode.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TxtSFIntrastatDutyCode.Text) Then strstr = TxtSFIntrastatDutyCode.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TxtSFSuppUnitQty) Then strstr = TxtSFSuppUnitQty.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TXTSFComCodeDesc.Text) Then strstr = TXTSFComCodeDesc.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TXTSFWeight.Text) Then strstr = TXTSFWeight.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TXTSFBarCode.Text) Then strstr = TXTSFBarCode.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(TXTSFInactive.Text) Then strstr = TXTSFInactive.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFLocation.Text) Then strstr = txtSFLocation.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(TXTSFCountryOfOrigin.Text) Then strstr = TXTSFCountryOfOrigin.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFSalesNominalCode.Text) Then strstr = txtSFSalesNominalCode.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(TxtSFPurchaseNominalCode.Text) Then strstr = TxtSFPurchaseNominalCode.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFSupplierAccount.Text) Then strstr = txtSFSupplierAccount.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFTaxCode.Text) Then strstr = txtSFTaxCode.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(TxtSFPartNo.Text) Then strstr = TxtSFPartNo.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDepartment.Text) Then strstr = txtSFDepartment.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFECVATDescription.Text) Then strstr = txtSFECVATDescription.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFOpeningQty.Text) Then strstr = txtSFOpeningQty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(TxtSFLastCostPriceStd.Text) Then strstr = TxtSFLastCostPriceStd.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(TxtSFLastCostPRiceDisc.Text) Then strstr = TxtSFLastCostPRiceDisc.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(TxtSFSalesPrice.Text) Then strstr = TxtSFSalesPrice.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFUnitOFSale.Text) Then strstr = txtSFUnitOFSale.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFStockTakeDate.Text) Then strstr = txtSFStockTakeDate.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFSTockTakeQty.Text) Then strstr = txtSFSTockTakeQty.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(txtSFWebDescription.Text) Then strstr = txtSFWebDescription.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDetails.Text) Then strstr = txtSFDetails.Text
            objfile.WriteLine(strstr)

            strstr = ""
            If Not IsDBNull(txtSFPublishToWeb.Text) Then strstr = txtSFPublishToWeb.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFSpecialOffer.Text) Then strstr = txtSFSpecialOffer.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFCategoryA.Text) Then strstr = txtSFCategoryA.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFCAtegoryB.Text) Then strstr = txtSFCAtegoryB.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(TxtSFCategoryC.Text) Then strstr = TxtSFCategoryC.Text
            objfile.WriteLine(strstr)


            strstr = ""
            ' Ten discount pairs follow, each with the quantity before the percent; fLoadfields
            ' reads them in the same alternating order.
            If Not IsDBNull(txtSFDisc1Qty.Text) Then strstr = txtSFDisc1Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc1Percent.Text) Then strstr = txtSFDisc1Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc2Qty.Text) Then strstr = txtSFDisc2Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc2Percent.Text) Then strstr = txtSFDisc2Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc3Qty.Text) Then strstr = txtSFDisc3Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc3Percent.Text) Then strstr = txtSFDisc3Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc4Qty.Text) Then strstr = txtSFDisc4Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc4Percent.Text) Then strstr = txtSFDisc4Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc5Qty.Text) Then strstr = txtSFDisc5Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc5Percent.Text) Then strstr = txtSFDisc5Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc6Qty.Text) Then strstr = txtSFDisc6Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc6Percent.Text) Then strstr = txtSFDisc6Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc7Qty.Text) Then strstr = txtSFDisc7Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc7Percent.Text) Then strstr = txtSFDisc7Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSfDisc8Qty.Text) Then strstr = txtSfDisc8Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc8Percent.Text) Then strstr = txtSFDisc8Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc9Qty.Text) Then strstr = txtSFDisc9Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc9Percent.Text) Then strstr = txtSFDisc9Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc10Qty.Text) Then strstr = txtSFDisc10Qty.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(txtSFDisc10Percent.Text) Then strstr = txtSFDisc10Percent.Text
            objfile.WriteLine(strstr)


            strstr = ""
            ' The heading line count comes second to last, and the default folder comes last;
            ' fLoadfields reads the folder last and checks it.
            If Not IsDBNull(TxtNoOfHeadingLines.Text) Then strstr = TxtNoOfHeadingLines.Text
            objfile.WriteLine(strstr)


            strstr = ""
            If Not IsDBNull(TxtDefaultLocation.Text) Then strstr = TxtDefaultLocation.Text
            objfile.WriteLine(strstr)


            ' Closing flushes the buffered text to disk before True is returned. The Finally block
            ' still passes the writer to FrmObteTra.CloseWriter afterwards.
            objfile.Close()
            Return True

        Catch e As Exception
            ' The exception text goes only into StrError; the message box shows just the target
            ' path.
            StrError = ""
            StrError = e.Message
            MsgBox("Unable to update settings " & strFullPath, , "Update settings")
            Return False
        Finally
            ' Runs after both the success path and the failure path, including when objfile is
            ' still Nothing because the constructor failed.
            FrmObteTra.CloseWriter(objfile)
        End Try

    End Function

    ''' <summary>
    ''' Fills the text boxes from a file written by fStoreTofile, reading one line per box in the
    ''' order the writer used. An empty path stops with a message and changes nothing. Exceptions
    ''' from opening or reading the file are not caught here and pass to the caller.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin)
        Dim strPath As String

        strPath = Strpathin
        If strPath = "" Then
            MsgBox("Must supply a valid path", , "Load structure")
            Exit Sub
        End If

        Dim objfile As System.IO.StreamReader

        ' The reader is created only after the empty path check, so an empty string never reaches
        ' the StreamReader constructor.
        objfile = New System.IO.StreamReader(strPath)

        ' ReadLine returns Nothing once the file runs out, and assigning Nothing to a text box's
        ' Text leaves it empty. A file with fewer lines than fields therefore blanks the remaining
        ' boxes instead of failing.
        TxtSFProductCode.Text = objfile.ReadLine
        TxtSFItemType.Text = objfile.ReadLine
        TxtSFDescription.Text = objfile.ReadLine
        TxtSFCategory.Text = objfile.ReadLine
        TxtSFIntraStatComCode.Text = objfile.ReadLine
        TxtSFIntrastatDutyCode.Text = objfile.ReadLine
        TxtSFSuppUnitQty.Text = objfile.ReadLine
        TXTSFComCodeDesc.Text = objfile.ReadLine
        TXTSFWeight.Text = objfile.ReadLine
        TXTSFBarCode.Text = objfile.ReadLine
        TXTSFInactive.Text = objfile.ReadLine
        txtSFLocation.Text = objfile.ReadLine
        TXTSFCountryOfOrigin.Text = objfile.ReadLine
        txtSFSalesNominalCode.Text = objfile.ReadLine
        TxtSFPurchaseNominalCode.Text = objfile.ReadLine
        txtSFSupplierAccount.Text = objfile.ReadLine
        txtSFTaxCode.Text = objfile.ReadLine
        TxtSFPartNo.Text = objfile.ReadLine
        txtSFDepartment.Text = objfile.ReadLine
        txtSFECVATDescription.Text = objfile.ReadLine
        txtSFOpeningQty.Text = objfile.ReadLine
        TxtSFLastCostPriceStd.Text = objfile.ReadLine
        TxtSFLastCostPRiceDisc.Text = objfile.ReadLine
        TxtSFSalesPrice.Text = objfile.ReadLine
        txtSFUnitOFSale.Text = objfile.ReadLine
        txtSFStockTakeDate.Text = objfile.ReadLine
        txtSFSTockTakeQty.Text = objfile.ReadLine
        txtSFWebDescription.Text = objfile.ReadLine
        txtSFDetails.Text = objfile.ReadLine
        txtSFPublishToWeb.Text = objfile.ReadLine
        txtSFSpecialOffer.Text = objfile.ReadLine
        txtSFCategoryA.Text = objfile.ReadLine
        txtSFCAtegoryB.Text = objfile.ReadLine
        TxtSFCategoryC.Text = objfile.ReadLine
        ' Discount pairs are read quantity first, then percent, to match the writer.
        txtSFDisc1Qty.Text = objfile.ReadLine
        txtSFDisc1Percent.Text = objfile.ReadLine
        txtSFDisc2Qty.Text = objfile.ReadLine
        txtSFDisc2Percent.Text = objfile.ReadLine
        txtSFDisc3Qty.Text = objfile.ReadLine
        txtSFDisc3Percent.Text = objfile.ReadLine
        txtSFDisc4Qty.Text = objfile.ReadLine
        txtSFDisc4Percent.Text = objfile.ReadLine
        txtSFDisc5Qty.Text = objfile.ReadLine
        txtSFDisc5Percent.Text = objfile.ReadLine
        txtSFDisc6Qty.Text = objfile.ReadLine
        txtSFDisc6Percent.Text = objfile.ReadLine
        txtSFDisc7Qty.Text = objfile.ReadLine

        txtSFDisc7Percent.Text = objfile.ReadLine
        txtSfDisc8Qty.Text = objfile.ReadLine

        txtSFDisc8Percent.Text = objfile.ReadLine
        txtSFDisc9Qty.Text = objfile.ReadLine
        txtSFDisc9Percent.Text = objfile.ReadLine
        txtSFDisc10Qty.Text = objfile.ReadLine
        txtSFDisc10Percent.Text = objfile.ReadLine

        ' Reads the heading line count, followed by the default folder as the final value.
        TxtNoOfHeadingLines.Text = objfile.ReadLine
        TxtDefaultLocation.Text = objfile.ReadLine
        ' A stored folder that exists is kept. Otherwise, including when the line was blank or
        ' missing, the box is set to the current user's desktop folder. For example, a saved
        ' folder that was later deleted loads as the desktop path.
        If IO.Directory.Exists(TxtDefaultLocation.Text) Then
        Else
            TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
        End If


        ' The file is released here, and only after every read has succeeded.
        objfile.Close()
        objfile = Nothing

    End Sub

End Class
