' Saves and restores the purchase-order structure settings held in this form's text boxes and
' check boxes as a plain text file with one value per line. fStoreTofile writes the values in a
' fixed order and fLoadfields reads them back in that same order, so a line's position, not any
' label, decides which control it fills, and the two lists must be changed together. On
' construction the form builds the path of a config file beside the executable. If FrmObteTra
' reports that file missing, it writes a blank placeholder, and it then loads the file into the
' controls. Two hover handlers recolour the form's buttons.
Partial Public Class frmPurchaseOrderStructureZ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes each setting to FullPathIn as its own line, replacing any existing file, and returns
    ''' True on success or False after showing a message when anything throws. The order of the
    ''' WriteLine calls is the file format: fLoadfields reads lines back by position, so adding,
    ''' removing or reordering a value here without the same change there shifts every later value
    ''' into the wrong control.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim Filename As String = FilenameIn
        Dim tstr As String
        Dim Errstr As String
        Dim MyWriter As System.IO.StreamWriter
        Dim StrPath As String = FullPathIn
        Try
            ' The StreamWriter constructor creates the file or truncates an existing one; if it
            ' throws, MyWriter is still Nothing when the Catch block runs.
            MyWriter = New System.IO.StreamWriter(StrPath)
            'Write the TextBox to the File
            tstr = ""
            ' IsDBNull is False for any String, so each of these tests passes and tstr becomes the
            ' control's current text. Resetting tstr to "" first keeps one box's value from
            ' carrying into the next line. A box whose text contains a line break would write more
            ' than one line and push every later value out of place on reload.
            If Not IsDBNull(TxtIFAccountReference.Text) Then tstr = TxtIFAccountReference.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFCarriageDepartment.Text) Then tstr = TxtIFCarriageDepartment.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFCarriageNet.Text) Then tstr = TxtIFCarriageNet.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFCarriageNominalCode.Text) Then tstr = TxtIFCarriageNominalCode.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFCarriageVATCode.Text) Then tstr = TxtIFCarriageVATCode.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFCarriageVATValue.Text) Then tstr = TxtIFCarriageVATValue.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFConsignmentNo.Text) Then tstr = TxtIFConsignmentNo.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFCostCode.Text) Then tstr = TxtIFCostCode.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFCourier.Text) Then tstr = TxtIFCourier.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(txtIFSupplierContact.Text) Then tstr = txtIFSupplierContact.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFSupplierOrderNo.Text) Then tstr = TxtIFSupplierOrderNo.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFSupplierTelephoneNo.Text) Then tstr = TxtIFSupplierTelephoneNo.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFDate.Text) Then tstr = TxtIFDate.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFDeliveryAddress1.Text) Then tstr = TxtIFDeliveryAddress1.Text
            MyWriter.WriteLine(tstr)


            tstr = "" : If Not IsDBNull(TxtIFDeliveryAddress2.Text) Then tstr = TxtIFDeliveryAddress2.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFDeliveryAddress3.Text) Then tstr = TxtIFDeliveryAddress3.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFDeliveryAddress4.Text) Then tstr = TxtIFDeliveryAddress4.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFDeliveryAddress5.Text) Then tstr = TxtIFDeliveryAddress5.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFDeliveryAddress6.Text) Then tstr = TxtIFDeliveryAddress6.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFDueDate) Then tstr = TxtIFDueDate.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFDUNSNumber) Then tstr = TxtIFDUNSNumber.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFFormat.Text) Then tstr = TxtIFFormat.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFGrouping1.Text) Then tstr = TxtIFGrouping1.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFGrouping2.Text) Then tstr = TxtIFGrouping2.Text
            MyWriter.WriteLine(tstr)


            tstr = "" : If Not IsDBNull(TxtIFGrouping3.Text) Then tstr = TxtIFGrouping3.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFGrouping4.Text) Then tstr = TxtIFGrouping4.Text
            MyWriter.WriteLine(tstr)


            tstr = "" : If Not IsDBNull(TxtIFGrouping5.Text) Then tstr = TxtIFGrouping5.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFInvoiceAddress1.Text) Then tstr = TxtIFInvoiceAddress1.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFInvoiceAddress2.Text) Then tstr = TxtIFInvoiceAddress2.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFInvoiceAddress3.Text) Then tstr = TxtIFInvoiceAddress3.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFInvoiceAddress4.Text) Then tstr = TxtIFInvoiceAddress4.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFInvoiceAddress5.Text) Then tstr = TxtIFInvoiceAddress5.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFInvoiceAddress6.Text) Then tstr = TxtIFInvoiceAddress6.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineComment1.Text) Then tstr = TxtIFLineComment1.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineComment2.Text) Then tstr = TxtIFLineComment2.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineCostCode.Text) Then tstr = TxtIFLineCostCode.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineDepartment.Text) Then tstr = TxtIFLineDepartment.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineDescription.Text) Then tstr = TxtIFLineDescription.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineDetails.Text) Then tstr = TxtIFLineDetails.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineDiscountPercentage.Text) Then tstr = TxtIFLineDiscountPercentage.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineDiscountValue.Text) Then tstr = TxtIFLineDiscountValue.Text
            MyWriter.WriteLine(tstr)


            tstr = "" : If Not IsDBNull(TxtIFLineDueDate.Text) Then tstr = TxtIFLineDueDate.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineJobRefLineInfo.Text) Then tstr = TxtIFLineJobRefLineInfo.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineNominalCode.Text) Then tstr = TxtIFLineNominalCode.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineOrderReference.Text) Then tstr = TxtIFLineOrderReference.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineProductCode.Text) Then tstr = TxtIFLineProductCode.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineProject.Text) Then tstr = TxtIFLineProject.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineQuantity.Text) Then tstr = TxtIFLineQuantity.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineUnitPrice.Text) Then tstr = TxtIFLineUnitPrice.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineUnits.Text) Then tstr = TxtIFLineUnits.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineVATCode.Text) Then tstr = TxtIFLineVATCode.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFLineVATValue.Text) Then tstr = TxtIFLineVATValue.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFNotes1.Text) Then tstr = TxtIFNotes1.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFNotes2.Text) Then tstr = TxtIFNotes2.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFNotes3.Text) Then tstr = TxtIFNotes3.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFProject.Text) Then tstr = TxtIFProject.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFReference.Text) Then tstr = TxtIFReference.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFSettlementDays.Text) Then tstr = TxtIFSettlementDays.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFSettlementDiscPercentage.Text) Then tstr = TxtIFSettlementDiscPercentage.Text
            MyWriter.WriteLine(tstr)

            ' Heading-line count, default location and PO number are the last three of the 62 text
            ' values; fLoadfields checks the location right after reading it.
            tstr = "" : If Not IsDBNull(TxtNoOfHeadingLines.Text) Then tstr = TxtNoOfHeadingLines.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtDefaultLocation.Text) Then tstr = TxtDefaultLocation.Text
            MyWriter.WriteLine(tstr)

            tstr = "" : If Not IsDBNull(TxtIFPONo.Text) Then tstr = TxtIFPONo.Text
            MyWriter.WriteLine(tstr)

            ' The three check boxes are stored as the literal words True or False after the 62
            ' text values, giving 65 lines in all. fLoadfields treats anything other than exactly
            ' False, including a missing line, as checked.
            tstr = "" : If ChkCreateProject.Checked Then tstr = "True" Else tstr = "False"
            MyWriter.WriteLine(tstr)

            tstr = "" : If ChkOnOrder.Checked Then tstr = "True" Else tstr = "False"
            MyWriter.WriteLine(tstr)

            tstr = "" : If ChkReplacePO.Checked Then tstr = "True" Else tstr = "False"
            MyWriter.WriteLine(tstr)


            ' Closing flushes the buffered text to disk; True is returned only after every write
            ' and the close have succeeded.
            MyWriter.Close()
            Return True
        Catch myException As System.Exception
            ' Error. Can't save data. Inform the user.
            Errstr = ""
            Errstr = myException.Message
            ' The writer, which is Nothing if opening the file failed, is passed to
            ' FrmObteTra.CloseWriter before the message is shown. The exception text is kept in
            ' Errstr, but the user sees only the path.
            FrmObteTra.CloseWriter(MyWriter)
            MsgBox("Unable to update settings " & StrPath, MsgBoxStyle.OkOnly, "Update settings")
            Return False
        End Try
    End Function
    Private Sub frmPurchaseOrderStructureZ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Fills the form's controls from the file at Strpathin, reading lines in exactly the order
    ''' fStoreTofile writes them. An empty path only shows a message. Any exception, such as a
    ''' missing or locked file, is caught silently after closing the reader. Controls filled before
    ''' the failure keep their new values, and the rest keep what they had.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin)
        Dim Itemstr As String = ""
        Dim Strpath As String = Strpathin
        Dim MyReader As System.IO.StreamReader = Nothing
        If Strpath = "" Then
            MsgBox("Must supply a valid path", , "Load structure")
        Else
            Try
                ' When the file has fewer lines than expected, ReadLine returns Nothing once the
                ' end is reached, and a TextBox takes Nothing as empty text. Short files therefore
                ' blank the remaining boxes instead of throwing.
                MyReader = New System.IO.StreamReader(Strpath)
                TxtIFAccountReference.Text = MyReader.ReadLine()
                TxtIFCarriageDepartment.Text = MyReader.ReadLine()
                TxtIFCarriageNet.Text = MyReader.ReadLine()
                TxtIFCarriageNominalCode.Text = MyReader.ReadLine()
                TxtIFCarriageVATCode.Text = MyReader.ReadLine()
                TxtIFCarriageVATValue.Text = MyReader.ReadLine()
                TxtIFConsignmentNo.Text = MyReader.ReadLine()
                TxtIFCostCode.Text = MyReader.ReadLine()
                TxtIFCourier.Text = MyReader.ReadLine()
                txtIFSupplierContact.Text = MyReader.ReadLine()
                TxtIFSupplierOrderNo.Text = MyReader.ReadLine()
                TxtIFSupplierTelephoneNo.Text = MyReader.ReadLine()
                TxtIFDate.Text = MyReader.ReadLine()
                TxtIFDeliveryAddress1.Text = MyReader.ReadLine()
                TxtIFDeliveryAddress2.Text = MyReader.ReadLine()
                TxtIFDeliveryAddress3.Text = MyReader.ReadLine()
                TxtIFDeliveryAddress4.Text = MyReader.ReadLine()
                TxtIFDeliveryAddress5.Text = MyReader.ReadLine()
                TxtIFDeliveryAddress6.Text = MyReader.ReadLine()
                TxtIFDueDate.Text = MyReader.ReadLine()
                TxtIFDUNSNumber.Text = MyReader.ReadLine()
                TxtIFFormat.Text = MyReader.ReadLine()
                TxtIFGrouping1.Text = MyReader.ReadLine()
                TxtIFGrouping2.Text = MyReader.ReadLine()
                TxtIFGrouping3.Text = MyReader.ReadLine()
                TxtIFGrouping4.Text = MyReader.ReadLine()
                TxtIFGrouping5.Text = MyReader.ReadLine()
                TxtIFInvoiceAddress1.Text = MyReader.ReadLine()
                TxtIFInvoiceAddress2.Text = MyReader.ReadLine()
                TxtIFInvoiceAddress3.Text = MyReader.ReadLine()
                TxtIFInvoiceAddress4.Text = MyReader.ReadLine()
                TxtIFInvoiceAddress5.Text = MyReader.ReadLine()
                TxtIFInvoiceAddress6.Text = MyReader.ReadLine()
                TxtIFLineComment1.Text = MyReader.ReadLine()
                TxtIFLineComment2.Text = MyReader.ReadLine()
                TxtIFLineCostCode.Text = MyReader.ReadLine()
                TxtIFLineDepartment.Text = MyReader.ReadLine()
                TxtIFLineDescription.Text = MyReader.ReadLine()
                TxtIFLineDetails.Text = MyReader.ReadLine()
                TxtIFLineDiscountPercentage.Text = MyReader.ReadLine()
                TxtIFLineDiscountValue.Text = MyReader.ReadLine()
                TxtIFLineDueDate.Text = MyReader.ReadLine()
                TxtIFLineJobRefLineInfo.Text = MyReader.ReadLine()
                TxtIFLineNominalCode.Text = MyReader.ReadLine()
                TxtIFLineOrderReference.Text = MyReader.ReadLine()
                TxtIFLineProductCode.Text = MyReader.ReadLine()
                TxtIFLineProject.Text = MyReader.ReadLine()
                TxtIFLineQuantity.Text = MyReader.ReadLine()
                TxtIFLineUnitPrice.Text = MyReader.ReadLine()
                TxtIFLineUnits.Text = MyReader.ReadLine()
                TxtIFLineVATCode.Text = MyReader.ReadLine()
                TxtIFLineVATValue.Text = MyReader.ReadLine()
                TxtIFNotes1.Text = MyReader.ReadLine()
                TxtIFNotes2.Text = MyReader.ReadLine()
                TxtIFNotes3.Text = MyReader.ReadLine()
                TxtIFProject.Text = MyReader.ReadLine()
                TxtIFReference.Text = MyReader.ReadLine()
                TxtIFSettlementDays.Text = MyReader.ReadLine()
                TxtIFSettlementDiscPercentage.Text = MyReader.ReadLine()
                TxtNoOfHeadingLines.Text = MyReader.ReadLine()
                TxtDefaultLocation.Text = MyReader.ReadLine()
                ' A stored default location that is not an existing directory is replaced by the
                ' user's desktop folder; this includes the empty line in a newly created config
                ' file. Only the text box changes, so the next ReadLine still returns the PO
                ' number.
                If System.IO.Directory.Exists(TxtDefaultLocation.Text) Then


                Else
                    TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
                End If

                TxtIFPONo.Text = MyReader.ReadLine()
                ' Only the exact text False clears a box; True, an empty line, or Nothing from a
                ' file that has run out all leave it checked. In the blank config written by the
                ' constructor these three positions are empty, so every box starts checked.
                Itemstr = MyReader.ReadLine()
                If Itemstr = "False" Then
                    ChkCreateProject.Checked = False
                Else
                    ChkCreateProject.Checked = True
                End If
                Itemstr = MyReader.ReadLine()
                If Itemstr = "False" Then
                    ChkOnOrder.Checked = False
                Else
                    ChkOnOrder.Checked = True
                End If
                Itemstr = MyReader.ReadLine()
                If Itemstr = "False" Then
                    ChkReplacePO.Checked = False
                Else
                    ChkReplacePO.Checked = True
                End If

                ' Setting MyReader to Nothing after closing it marks it as already closed for the
                ' check in the Catch block.
                MyReader.Close()
                MyReader = Nothing
            Catch myException As System.Exception
                ' Error. Can't load data.
                If MyReader IsNot Nothing Then MyReader.Close()
            End Try
        End If
    End Sub

    Private Sub TxtIFOrderNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIFReference.TextChanged

    End Sub

    Private Sub TxtPONo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIFPONo.TextChanged

    End Sub

    Private Sub Label42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label42.Click

    End Sub
    ''' <summary>
    ''' Builds the form, then makes sure the settings file config\POFCFG.CII exists beside the
    ''' executable and loads it. The existence check and the file creation are delegated to
    ''' FrmObteTra, and the placeholder is written only when it reports the file missing.
    ''' </summary>
    Public Sub New()


        ' This call is required by the MyDesigner.
        Me.InitializeComponent()

        Dim MyReader As System.IO.StreamReader
        Dim MyWriter As System.IO.StreamWriter
        Dim FilepathStr As String = ""
        ' The folder and file name are fixed, so each new instance of the form starts from the
        ' same settings file.
        FilepathStr = System.IO.Path.GetDirectoryName(Application.ExecutablePath) + "\config\" & "POFCFG.CII"
        If FrmObteTra.FileExists(FilepathStr) Then
        Else
            FrmObteTra.MakeFile(FilepathStr)
            Try
                MyWriter = New System.IO.StreamWriter(FilepathStr)
                Dim i As Integer
                ' The placeholder is 90 empty lines, then a line holding 0, then one more empty
                ' line, 92 in all. fLoadfields reads only the first 65, so every text box loads
                ' empty and it never reads the trailing 0.
                For i = 1 To 90
                    MyWriter.WriteLine("")
                Next
                MyWriter.WriteLine("0")
                MyWriter.WriteLine("")

                MyWriter.Close()
            Catch myException As System.Exception
                ' Error. Can't save data. Inform the user.
                MsgBox("Unable to update settings " & FilepathStr, MsgBoxStyle.OkOnly, " Update Settings")
            End Try
        End If
        ' Loading runs whether or not the placeholder write succeeded. If the file is still
        ' unusable, fLoadfields swallows the error and the controls keep the values set by
        ' InitializeComponent.
        fLoadfields(FilepathStr)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Highlights a button while the pointer is over it with an olive border and a pale green-grey
    ''' background. The border colour shows only when the button's FlatStyle is Flat. DirectCast
    ''' assumes the sender is a Button, which holds for the five buttons in the Handles clause.
    ''' </summary>
    Private Sub Btn_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) _
Handles BtnBrowseForFile.MouseEnter, BtnStoreToFile.MouseEnter, BtnRestoreFromFile.MouseEnter, BtnTFCancel.MouseEnter, BtnTFSave.MouseEnter
        Dim b As Button = DirectCast(sender, Button)
        b.FlatAppearance.BorderColor = System.Drawing.Color.Olive
        b.BackColor = Color.FromArgb(191, 223, 216)
    End Sub

    ''' <summary>
    ''' Sets the same five buttons back to a black border and a near-white background when the
    ''' pointer leaves, undoing Btn_MouseEnter.
    ''' </summary>
    Private Sub Btn_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) _
    Handles BtnBrowseForFile.MouseLeave, BtnStoreToFile.MouseLeave, BtnRestoreFromFile.MouseLeave, BtnTFCancel.MouseLeave, BtnTFSave.MouseLeave
        Dim b As Button = DirectCast(sender, Button)
        b.FlatAppearance.BorderColor = System.Drawing.Color.Black
        b.BackColor = Color.FromArgb(249, 249, 249)
    End Sub

    Private Sub ChkOnOrder_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkOnOrder.CheckedChanged

    End Sub

    Private Sub ChkCreateProject_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkCreateProject.CheckedChanged

    End Sub


End Class
