' Saves and restores a fixed set of 70 text box values as a plain text file, one value per line,
' and styles the form's buttons on hover. fStoreTofile writes the boxes in a set order, and
' fLoadfields reads them back in that same order. The position of a line, not any label, decides
' which box it fills. The constructor builds the path to config\SOFCFG.CII beside the executable,
' creates a blank default file there when FrmObteTra.FileExists reports it absent, and then loads
' it, so the form opens showing the stored mapping. Adding, removing or reordering a box must be
' done the same way in both methods, and existing saved files must be accounted for.
Partial Public Class FrmSalesOrderStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overwrites FullPathIn with one line per box. It returns True once every line is written and
    ''' the writer closed, or False after showing a message if any step throws. FilenameIn is copied
    ''' into Filename, but only FullPathIn decides where the data goes. There is no As clause, so
    ''' the result is an Object holding a Boolean.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)

        'Save file

        Dim Filename As String = FilenameIn
        Dim fStrout As String
        Dim errstr As String

        ' Declared outside the Try as Nothing so the Finally block can reach it even when the
        ' constructor throws before assignment.
        Dim file As System.IO.StreamWriter = Nothing
        Dim FullPath As String = FullPathIn
        Try
            ' A StreamWriter built from just a path creates the file or truncates an existing one,
            ' so a save always replaces the whole previous contents rather than appending.
            file = New System.IO.StreamWriter(FullPath)
            fStrout = ""
            ' Text is a String and never DBNull.Value, so this test passes and fStrout takes the
            ' box's text; the same pattern repeats for every field below. A value containing a
            ' line break would span two lines and shift every later field by one when fLoadfields
            ' reads it back.
            If Not IsDBNull(TxtIFAccountReference.Text) Then fStrout = TxtIFAccountReference.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCarriageDepartment.Text) Then fStrout = TxtIFCarriageDepartment.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCarriageNet.Text) Then fStrout = TxtIFCarriageNet.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCarriageNominalCode.Text) Then fStrout = TxtIFCarriageNominalCode.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCarriageVATCode.Text) Then fStrout = TxtIFCarriageVATCode.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCarriageVATValue.Text) Then fStrout = TxtIFCarriageVATValue.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFConsignmentNo.Text) Then fStrout = TxtIFConsignmentNo.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCourier.Text) Then fStrout = TxtIFCourier.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCustomerContact.Text) Then fStrout = TxtIFCustomerContact.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCustomerOrderNo.Text) Then fStrout = TxtIFCustomerOrderNo.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFCustomerTelephoneNo.Text) Then fStrout = TxtIFCustomerTelephoneNo.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFDate.Text) Then fStrout = TxtIFDate.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFDeliveryAddress1.Text) Then fStrout = TxtIFDeliveryAddress1.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFDeliveryAddress2.Text) Then fStrout = TxtIFDeliveryAddress2.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFDeliveryAddress3.Text) Then fStrout = TxtIFDeliveryAddress3.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFDeliveryAddress4.Text) Then fStrout = TxtIFDeliveryAddress4.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFDeliveryAddress5.Text) Then fStrout = TxtIFDeliveryAddress5.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFDeliveryAddress6.Text) Then fStrout = TxtIFDeliveryAddress6.Text
            file.WriteLine(fStrout)
            fStrout = ""
            ' Here the control itself, not its Text, is tested, which also passes, so the outcome
            ' matches the other fields.
            If Not IsDBNull(TxtIFDueDate) Then fStrout = TxtIFDueDate.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFDUNSNumber) Then fStrout = TxtIFDUNSNumber.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFFormat.Text) Then fStrout = TxtIFFormat.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGlobalDepartment.Text) Then fStrout = TxtIFGlobalDepartment.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGlobalDetails.Text) Then fStrout = TxtIFGlobalDetails.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGlobalNLCode.Text) Then fStrout = TxtIFGlobalNLCode.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGlobalTaxCode.Text) Then fStrout = TxtIFGlobalTaxCode.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGrouping1.Text) Then fStrout = TxtIFGrouping1.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGrouping2.Text) Then fStrout = TxtIFGrouping2.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGrouping3.Text) Then fStrout = TxtIFGrouping3.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGrouping4.Text) Then fStrout = TxtIFGrouping4.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFGrouping5.Text) Then fStrout = TxtIFGrouping5.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFInvoiceAddress1.Text) Then fStrout = TxtIFInvoiceAddress1.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFInvoiceAddress2.Text) Then fStrout = TxtIFInvoiceAddress2.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFInvoiceAddress3.Text) Then fStrout = TxtIFInvoiceAddress3.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFInvoiceAddress4.Text) Then fStrout = TxtIFInvoiceAddress4.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFInvoiceAddress5.Text) Then fStrout = TxtIFInvoiceAddress5.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFInvoiceAddress6.Text) Then fStrout = TxtIFInvoiceAddress6.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFOrderOrProforma.Text) Then fStrout = TxtIFOrderOrProforma.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineComment1.Text) Then fStrout = TxtIFLineComment1.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineComment2.Text) Then fStrout = TxtIFLineComment2.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineDepartment.Text) Then fStrout = TxtIFLineDepartment.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineDescription.Text) Then fStrout = TxtIFLineDescription.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineDetails.Text) Then fStrout = TxtIFLineDetails.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineDiscountPercentage.Text) Then fStrout = TxtIFLineDiscountPercentage.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineDiscountValue.Text) Then fStrout = TxtIFLineDiscountValue.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineDueDate.Text) Then fStrout = TxtIFLineDueDate.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineJobRefLineInfo.Text) Then fStrout = TxtIFLineJobRefLineInfo.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineNominalCode.Text) Then fStrout = TxtIFLineNominalCode.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineOrderReference.Text) Then fStrout = TxtIFLineOrderReference.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineProductCode.Text) Then fStrout = TxtIFLineProductCode.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineProject.Text) Then fStrout = TxtIFLineProject.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineQuantity.Text) Then fStrout = TxtIFLineQuantity.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineUnitPrice.Text) Then fStrout = TxtIFLineUnitPrice.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineUnits.Text) Then fStrout = TxtIFLineUnits.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineVATCode.Text) Then fStrout = TxtIFLineVATCode.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFLineVATValue.Text) Then fStrout = TxtIFLineVATValue.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFNotes1.Text) Then fStrout = TxtIFNotes1.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFNotes2.Text) Then fStrout = TxtIFNotes2.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFNotes3.Text) Then fStrout = TxtIFNotes3.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFInvoiceReference.Text) Then fStrout = TxtIFInvoiceReference.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFPaymentAmount.Text) Then fStrout = TxtIFPaymentAmount.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFPaymentBankAccount.Text) Then fStrout = TxtIFPaymentBankAccount.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFPaymentReference.Text) Then fStrout = TxtIFPaymentReference.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFPaymentType.Text) Then fStrout = TxtIFPaymentType.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFSettlementDays.Text) Then fStrout = TxtIFSettlementDays.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtIFSettlementDiscPercentage.Text) Then fStrout = TxtIFSettlementDiscPercentage.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtNoOfHeadingLines.Text) Then fStrout = TxtNoOfHeadingLines.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(TxtDefaultLocation.Text) Then fStrout = TxtDefaultLocation.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(txtIFAnalysis1.Text) Then fStrout = txtIFAnalysis1.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(txtIFAnalysis2.Text) Then fStrout = txtIFAnalysis2.Text
            file.WriteLine(fStrout)
            fStrout = ""
            If Not IsDBNull(txtIFAnalysis3.Text) Then fStrout = txtIFAnalysis3.Text
            file.WriteLine(fStrout)
            ' Close flushes buffered text to disk, and until it runs the file may be only partly
            ' written. Reaching Return True means all 70 lines were handed to the writer.
            file.Close()
            Return True
        Catch ex As Exception
            ' The exception message is kept in errstr, but the user sees only the path in the
            ' message box.
            errstr = ""
            errstr = ex.Message
            MsgBox("Unable to update settings " & FullPath, MsgBoxStyle.OkOnly, "Update settings")
            Return False
        Finally
            ' Finally runs on both paths, so FrmObteTra.CloseWriter receives the writer after it
            ' has already been closed on success, or Nothing when the StreamWriter constructor
            ' failed.
            FrmObteTra.CloseWriter(file)
        End Try


    End Function

    ''' <summary>
    ''' The handler is empty; the fields are filled in the constructor, before Load fires.
    ''' </summary>
    Private Sub FrmSalesOrderStructure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Reads the file at Strpathin line by line into the same 70 boxes, in the order fStoreTofile
    ''' writes them, then makes sure TxtDefaultLocation names an existing folder. Strpathin has no
    ''' type, so it arrives as Object and is converted to String on assignment to FullPath.
    ''' </summary>
    Private Sub fLoadfields(Strpathin)
        Dim file As System.IO.StreamReader = Nothing
        Dim FullPath As String = Strpathin
        ' Only the empty string is rejected here. A path to a missing file instead fails in the
        ' StreamReader constructor and is absorbed by the Catch below, leaving every box
        ' unchanged.
        If FullPath = "" Then
            MsgBox("Must supply a valid path", MsgBoxStyle.OkOnly, "Load structure")
            Exit Sub
        End If
        Try
            file = New System.IO.StreamReader(FullPath)

            ' Each ReadLine consumes the next line, so box N receives line N of the file. Past the
            ' end ReadLine returns Nothing, so a file shorter than 70 lines fills the leading
            ' boxes and passes Nothing to the rest. Lines beyond the 70th are never read.
            TxtIFAccountReference.Text = file.ReadLine()
            TxtIFCarriageDepartment.Text = file.ReadLine()
            TxtIFCarriageNet.Text = file.ReadLine()
            TxtIFCarriageNominalCode.Text = file.ReadLine()
            TxtIFCarriageVATCode.Text = file.ReadLine()
            TxtIFCarriageVATValue.Text = file.ReadLine()
            TxtIFConsignmentNo.Text = file.ReadLine()
            TxtIFCourier.Text = file.ReadLine()
            TxtIFCustomerContact.Text = file.ReadLine()
            TxtIFCustomerOrderNo.Text = file.ReadLine()
            TxtIFCustomerTelephoneNo.Text = file.ReadLine()
            TxtIFDate.Text = file.ReadLine()
            TxtIFDeliveryAddress1.Text = file.ReadLine()
            TxtIFDeliveryAddress2.Text = file.ReadLine()
            TxtIFDeliveryAddress3.Text = file.ReadLine()
            TxtIFDeliveryAddress4.Text = file.ReadLine()

            TxtIFDeliveryAddress5.Text = file.ReadLine()
            TxtIFDeliveryAddress6.Text = file.ReadLine()
            TxtIFDueDate.Text = file.ReadLine()
            TxtIFDUNSNumber.Text = file.ReadLine()
            TxtIFFormat.Text = file.ReadLine()
            TxtIFGlobalDepartment.Text = file.ReadLine()

            TxtIFGlobalDetails.Text = file.ReadLine()
            TxtIFGlobalNLCode.Text = file.ReadLine()
            TxtIFGlobalTaxCode.Text = file.ReadLine()
            TxtIFGrouping1.Text = file.ReadLine()
            TxtIFGrouping2.Text = file.ReadLine()
            TxtIFGrouping3.Text = file.ReadLine()
            TxtIFGrouping4.Text = file.ReadLine()
            TxtIFGrouping5.Text = file.ReadLine()
            TxtIFInvoiceAddress1.Text = file.ReadLine()
            TxtIFInvoiceAddress2.Text = file.ReadLine()
            TxtIFInvoiceAddress3.Text = file.ReadLine()
            TxtIFInvoiceAddress4.Text = file.ReadLine()
            TxtIFInvoiceAddress5.Text = file.ReadLine()
            TxtIFInvoiceAddress6.Text = file.ReadLine()
            TxtIFOrderOrProforma.Text = file.ReadLine()
            TxtIFLineComment1.Text = file.ReadLine()
            TxtIFLineComment2.Text = file.ReadLine()
            TxtIFLineDepartment.Text = file.ReadLine()
            TxtIFLineDescription.Text = file.ReadLine()
            TxtIFLineDetails.Text = file.ReadLine()
            TxtIFLineDiscountPercentage.Text = file.ReadLine()
            TxtIFLineDiscountValue.Text = file.ReadLine()
            TxtIFLineDueDate.Text = file.ReadLine()
            TxtIFLineJobRefLineInfo.Text = file.ReadLine()
            TxtIFLineNominalCode.Text = file.ReadLine()
            TxtIFLineOrderReference.Text = file.ReadLine()
            TxtIFLineProductCode.Text = file.ReadLine()
            TxtIFLineProject.Text = file.ReadLine()
            TxtIFLineQuantity.Text = file.ReadLine()
            TxtIFLineUnitPrice.Text = file.ReadLine()
            TxtIFLineUnits.Text = file.ReadLine()
            TxtIFLineVATCode.Text = file.ReadLine()
            TxtIFLineVATValue.Text = file.ReadLine()
            TxtIFNotes1.Text = file.ReadLine()
            TxtIFNotes2.Text = file.ReadLine()
            TxtIFNotes3.Text = file.ReadLine()
            TxtIFInvoiceReference.Text = file.ReadLine()
            TxtIFPaymentAmount.Text = file.ReadLine()
            TxtIFPaymentBankAccount.Text = file.ReadLine()
            TxtIFPaymentReference.Text = file.ReadLine()
            TxtIFPaymentType.Text = file.ReadLine()
            TxtIFSettlementDays.Text = file.ReadLine()
            TxtIFSettlementDiscPercentage.Text = file.ReadLine()
            ' In a file created by New, all of the first 90 lines are empty, so on first use this
            ' box and every other one loads with no text.
            TxtNoOfHeadingLines.Text = file.ReadLine()
            TxtDefaultLocation.Text = file.ReadLine()
            txtIFAnalysis1.Text = file.ReadLine()
            txtIFAnalysis2.Text = file.ReadLine()
            txtIFAnalysis3.Text = file.ReadLine()

            If System.IO.Directory.Exists(TxtDefaultLocation.Text) Then
            Else
                TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
            End If

            ' Setting file to Nothing after closing keeps the Finally block from closing it a
            ' second time.
            file.Close()
            file = Nothing

        Catch ex As Exception

        Finally
            ' On an exception the reader is still open and is closed here. The exception itself is
            ' discarded with no message, and boxes assigned before the failure keep their new
            ' values while later ones keep their old text.
            If file IsNot Nothing Then file.Close()
        End Try

    End Sub

    ''' <summary>
    ''' This handles TextChanged of TxtIFInvoiceReference and does nothing.
    ''' </summary>
    Private Sub TxtIFOrderNumber_TextChanged(sender As Object, e As EventArgs) Handles TxtIFInvoiceReference.TextChanged

    End Sub
    ''' <summary>
    ''' Shared by the five buttons listed in Handles, with sender cast to Button. It sets an olive
    ''' border and a light background while the pointer is over the button.
    ''' </summary>
    Private Sub Btn_MouseEnter(sender As Object, e As EventArgs) Handles BtnTFCancel.MouseEnter, BtnTFSave.MouseEnter, BtnStoreToFile.MouseEnter, BtnRestoreFromFile.MouseEnter, BtnBrowseForFile.MouseEnter
        Dim btn As Button = CType(sender, Button)
        btn.FlatAppearance.BorderColor = Color.Olive
        btn.BackColor = Color.FromArgb(191, 223, 216)
    End Sub

    ''' <summary>
    ''' Restores a black border and a near-white background as the resting look. It must stay paired
    ''' with Btn_MouseEnter so that hover styling reverts.
    ''' </summary>
    Private Sub Btn_MouseLeave(sender As Object, e As EventArgs) Handles BtnTFCancel.MouseLeave, BtnTFSave.MouseLeave, BtnStoreToFile.MouseLeave, BtnRestoreFromFile.MouseLeave, BtnBrowseForFile.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.FlatAppearance.BorderColor = Color.Black
        btn.BackColor = Color.FromArgb(249, 249, 249)
    End Sub

    ''' <summary>
    ''' InitializeComponent has to run first because fLoadfields writes into the text boxes it
    ''' creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        'CUSTOM LOADER CODE
        Dim FullPath As String = ""
        Dim file As System.IO.StreamReader
        ' The settings file lives in a config folder beside the executable, and the path is joined
        ' with a literal backslash separator.
        FullPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\" & "SOFCFG.CII"

        ' The default file is written only when FrmObteTra.FileExists reports the file missing. An
        ' existing mapping is never overwritten by opening the form.
        If FrmObteTra.FileExists(FullPath) Then
        Else
            FrmObteTra.MakeFile(FullPath)
            Try
                Dim lWriter As IO.StreamWriter
                ' This writer truncates whatever FrmObteTra.MakeFile left at FullPath before the
                ' default lines are written.
                lWriter = New System.IO.StreamWriter(FullPath)

                ' Writes 90 empty lines, then "0" and one more empty line, for 92 lines in all.
                ' fLoadfields reads only the first 70, so every box starts empty and
                ' TxtDefaultLocation falls back to the Desktop.
                For i As Integer = 1 To 90
                    lWriter.WriteLine("")
                Next i

                lWriter.WriteLine("0")
                lWriter.WriteLine("")
                lWriter.Close()

            Catch ex As Exception
                ' The failure is reported, but the constructor carries on, so fLoadfields still
                ' runs against whatever is at FullPath. If nothing readable is there, its own
                ' Catch leaves the boxes unchanged.
                MsgBox("Unable to update settings " & FullPath, MsgBoxStyle.OkOnly, " Update Settings")
            End Try

        End If
        ' Runs for both an existing file and a freshly created one, so the form is populated
        ' before it is shown.
        fLoadfields(FullPath)

    End Sub


End Class
