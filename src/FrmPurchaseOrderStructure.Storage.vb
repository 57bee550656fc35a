' Saves and restores the purchase order import layout held in this form's text boxes as a plain
' text file with one value per line. fStoreTofile writes the boxes in a fixed sequence, and
' fLoadfields reads them back in exactly that sequence. The position of a line, not any label,
' decides which box it fills, so the two methods must be changed together. The constructor makes
' sure a settings file exists in a config folder beside the executable, creating a blank one if
' needed, and then loads it into the boxes. Two shared handlers give the form's buttons a hover
' colour and take it away again.
Imports System.IO
Imports System.IO.StringReader
Imports System.Data.SqlClient
Imports TalteVioEncryptions
Imports System.Drawing.Color


Partial Public Class FrmPurchaseOrderStructure

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the current text of 65 boxes, one per line, to FullPathIn and returns True. If
    ''' opening or writing fails, it shows a message and returns False. The function has no declared
    ''' return type, so the Boolean comes back as an Object.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim Filename As String = FilenameIn
        Dim Contents As String
        Dim Errtext As String
        Dim fullpath As String = FullPathIn
        ' Declared outside the Try and set to Nothing first so the Catch block can still reach it.
        ' It is still Nothing there if the StreamWriter constructor itself threw.
        Dim objWriter As System.IO.StreamWriter = Nothing
        Try
            ' This StreamWriter constructor creates the file or truncates an existing one, so
            ' every save replaces the whole layout rather than appending to it.
            objWriter = New System.IO.StreamWriter(fullpath)
            ' Each box goes out through WriteLine, so an empty box still yields a blank line and
            ' the boxes after it keep their positions. Text containing a line break would spread
            ' over two lines and shift every later value by one on reload.
            Contents = ""
            If Not IsDBNull(TxtIFAccountReference.Text) Then
                Contents = TxtIFAccountReference.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFCarriageDepartment.Text) Then
                Contents = TxtIFCarriageDepartment.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFCarriageNet.Text) Then
                Contents = TxtIFCarriageNet.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFCarriageNominalCode.Text) Then
                Contents = TxtIFCarriageNominalCode.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFCarriageVATCode.Text) Then
                Contents = TxtIFCarriageVATCode.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFCarriageVATValue.Text) Then
                Contents = TxtIFCarriageVATValue.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFConsignmentNo.Text) Then
                Contents = TxtIFConsignmentNo.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFCostCode.Text) Then
                Contents = TxtIFCostCode.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFCourier.Text) Then
                Contents = TxtIFCourier.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(txtIFSupplierContact.Text) Then
                Contents = txtIFSupplierContact.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFSupplierOrderNo.Text) Then
                Contents = TxtIFSupplierOrderNo.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFSupplierTelephoneNo.Text) Then
                Contents = TxtIFSupplierTelephoneNo.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDate.Text) Then
                Contents = TxtIFDate.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDeliveryAddress1.Text) Then
                Contents = TxtIFDeliveryAddress1.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDeliveryAddress2.Text) Then
                Contents = TxtIFDeliveryAddress2.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDeliveryAddress3.Text) Then
                Contents = TxtIFDeliveryAddress3.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDeliveryAddress4.Text) Then
                Contents = TxtIFDeliveryAddress4.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDeliveryAddress5.Text) Then
                Contents = TxtIFDeliveryAddress5.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDeliveryAddress6.Text) Then
                Contents = TxtIFDeliveryAddress6.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDueDate) Then
                Contents = TxtIFDueDate.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFDUNSNumber) Then
                Contents = TxtIFDUNSNumber.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFFormat.Text) Then
                Contents = TxtIFFormat.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFGrouping1.Text) Then
                Contents = TxtIFGrouping1.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFGrouping2.Text) Then
                Contents = TxtIFGrouping2.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFGrouping3.Text) Then
                Contents = TxtIFGrouping3.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFGrouping4.Text) Then
                Contents = TxtIFGrouping4.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFGrouping5.Text) Then
                Contents = TxtIFGrouping5.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFInvoiceAddress1.Text) Then
                Contents = TxtIFInvoiceAddress1.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFInvoiceAddress2.Text) Then
                Contents = TxtIFInvoiceAddress2.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFInvoiceAddress3.Text) Then
                Contents = TxtIFInvoiceAddress3.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFInvoiceAddress4.Text) Then
                Contents = TxtIFInvoiceAddress4.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFInvoiceAddress5.Text) Then
                Contents = TxtIFInvoiceAddress5.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFInvoiceAddress6.Text) Then
                Contents = TxtIFInvoiceAddress6.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineComment1.Text) Then
                Contents = TxtIFLineComment1.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineComment2.Text) Then
                Contents = TxtIFLineComment2.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineCostCode.Text) Then
                Contents = TxtIFLineCostCode.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineDepartment.Text) Then
                Contents = TxtIFLineDepartment.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineDescription.Text) Then
                Contents = TxtIFLineDescription.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineDetails.Text) Then
                Contents = TxtIFLineDetails.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineDiscountPercentage.Text) Then
                Contents = TxtIFLineDiscountPercentage.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineDiscountValue.Text) Then
                Contents = TxtIFLineDiscountValue.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineDueDate.Text) Then
                Contents = TxtIFLineDueDate.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineJobRefLineInfo.Text) Then
                Contents = TxtIFLineJobRefLineInfo.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineNominalCode.Text) Then
                Contents = TxtIFLineNominalCode.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineOrderReference.Text) Then
                Contents = TxtIFLineOrderReference.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineProductCode.Text) Then
                Contents = TxtIFLineProductCode.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineProject.Text) Then
                Contents = TxtIFLineProject.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineQuantity.Text) Then
                Contents = TxtIFLineQuantity.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineUnitPrice.Text) Then
                Contents = TxtIFLineUnitPrice.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineUnits.Text) Then
                Contents = TxtIFLineUnits.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineVATCode.Text) Then
                Contents = TxtIFLineVATCode.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFLineVATValue.Text) Then
                Contents = TxtIFLineVATValue.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFNotes1.Text) Then
                Contents = TxtIFNotes1.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFNotes2.Text) Then
                Contents = TxtIFNotes2.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFNotes3.Text) Then
                Contents = TxtIFNotes3.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFProject.Text) Then
                Contents = TxtIFProject.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFReference.Text) Then
                Contents = TxtIFReference.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFSettlementDays.Text) Then
                Contents = TxtIFSettlementDays.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFSettlementDiscPercentage.Text) Then
                Contents = TxtIFSettlementDiscPercentage.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtNoOfHeadingLines.Text) Then
                Contents = TxtNoOfHeadingLines.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtDefaultLocation.Text) Then
                Contents = TxtDefaultLocation.Text
            End If
            ' The 61st line, the default folder, is the one value fLoadfields checks on reload. A
            ' folder that no longer exists is replaced there by the Desktop.
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFPONo.Text) Then
                Contents = TxtIFPONo.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(txtIFAnalysis1.Text) Then
                Contents = txtIFAnalysis1.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(TxtIFAnalysis2.Text) Then
                Contents = TxtIFAnalysis2.Text
            End If
            objWriter.WriteLine(Contents)
            Contents = ""
            If Not IsDBNull(txtIFAnalysis3.Text) Then
                Contents = txtIFAnalysis3.Text
            End If
            objWriter.WriteLine(Contents)
            ' Close flushes the buffered lines to disk and releases the file. Return True is
            ' reached only after all 65 lines have been written.
            objWriter.Close()
            Return True

        Catch ex As Exception
            ' When the failure came from opening the file, objWriter is still Nothing at this
            ' point.
            FrmObteTra.CloseWriter(objWriter)
            Errtext = ""
            Errtext = ex.Message

            ' The message names the path but not the exception text. Because the file was
            ' truncated when opened, a partly written layout may remain at that path.
            MsgBox("Unable to update settings " & fullpath, MsgBoxStyle.OkOnly, "Update settings")

            ' A False result means the file cannot be assumed to match the boxes' current values.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Handles the form's Load event but does nothing. The settings are already in the boxes by
    ''' then, because New calls fLoadfields before Load can fire.
    ''' </summary>
    Private Sub FrmInvoiceStructure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Fills the same 65 boxes from the file at Strpathin, reading one line per box in the order
    ''' fStoreTofile writes them. The parameter has no declared type, so it arrives as Object and is
    ''' converted to String when assigned.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin)
        Dim Strpath As String = Strpathin
        ' An empty path is rejected before any reader is opened. This message is shown even during
        ' a batch, unlike the failure message in the Catch block.
        If Strpath = "" Then
            MsgBox("Must supply a valid path", MsgBoxStyle.OkOnly, "Load structure")
            Exit Sub
        End If
        Dim objReader As System.IO.StreamReader = Nothing
        Try
            objReader = New System.IO.StreamReader(Strpath)
            ' ReadLine returns Nothing once the end of the file is reached, and a text box shows
            ' Nothing as empty text. A file with fewer than 65 lines therefore blanks the
            ' remaining boxes instead of failing, and any lines after the 65th are never read.
            TxtIFAccountReference.Text = objReader.ReadLine()
            TxtIFCarriageDepartment.Text = objReader.ReadLine()
            TxtIFCarriageNet.Text = objReader.ReadLine()
            TxtIFCarriageNominalCode.Text = objReader.ReadLine()
            TxtIFCarriageVATCode.Text = objReader.ReadLine()
            TxtIFCarriageVATValue.Text = objReader.ReadLine()
            TxtIFConsignmentNo.Text = objReader.ReadLine()
            TxtIFCostCode.Text = objReader.ReadLine()
            TxtIFCourier.Text = objReader.ReadLine()
            txtIFSupplierContact.Text = objReader.ReadLine()
            TxtIFSupplierOrderNo.Text = objReader.ReadLine()
            TxtIFSupplierTelephoneNo.Text = objReader.ReadLine()
            TxtIFDate.Text = objReader.ReadLine()
            TxtIFDeliveryAddress1.Text = objReader.ReadLine()
            TxtIFDeliveryAddress2.Text = objReader.ReadLine()
            TxtIFDeliveryAddress3.Text = objReader.ReadLine()
            TxtIFDeliveryAddress4.Text = objReader.ReadLine()
            TxtIFDeliveryAddress5.Text = objReader.ReadLine()
            TxtIFDeliveryAddress6.Text = objReader.ReadLine()
            TxtIFDueDate.Text = objReader.ReadLine()
            TxtIFDUNSNumber.Text = objReader.ReadLine()
            TxtIFFormat.Text = objReader.ReadLine()
            TxtIFGrouping1.Text = objReader.ReadLine()
            TxtIFGrouping2.Text = objReader.ReadLine()
            TxtIFGrouping3.Text = objReader.ReadLine()
            TxtIFGrouping4.Text = objReader.ReadLine()
            TxtIFGrouping5.Text = objReader.ReadLine()
            TxtIFInvoiceAddress1.Text = objReader.ReadLine()
            TxtIFInvoiceAddress2.Text = objReader.ReadLine()
            TxtIFInvoiceAddress3.Text = objReader.ReadLine()
            TxtIFInvoiceAddress4.Text = objReader.ReadLine()
            TxtIFInvoiceAddress5.Text = objReader.ReadLine()
            TxtIFInvoiceAddress6.Text = objReader.ReadLine()
            TxtIFLineComment1.Text = objReader.ReadLine()
            TxtIFLineComment2.Text = objReader.ReadLine()
            TxtIFLineCostCode.Text = objReader.ReadLine()
            TxtIFLineDepartment.Text = objReader.ReadLine()
            TxtIFLineDescription.Text = objReader.ReadLine()
            TxtIFLineDetails.Text = objReader.ReadLine()
            TxtIFLineDiscountPercentage.Text = objReader.ReadLine()
            TxtIFLineDiscountValue.Text = objReader.ReadLine()
            TxtIFLineDueDate.Text = objReader.ReadLine()
            TxtIFLineJobRefLineInfo.Text = objReader.ReadLine()
            TxtIFLineNominalCode.Text = objReader.ReadLine()
            TxtIFLineOrderReference.Text = objReader.ReadLine()
            TxtIFLineProductCode.Text = objReader.ReadLine()
            TxtIFLineProject.Text = objReader.ReadLine()
            TxtIFLineQuantity.Text = objReader.ReadLine()
            TxtIFLineUnitPrice.Text = objReader.ReadLine()
            TxtIFLineUnits.Text = objReader.ReadLine()
            TxtIFLineVATCode.Text = objReader.ReadLine()
            TxtIFLineVATValue.Text = objReader.ReadLine()
            TxtIFNotes1.Text = objReader.ReadLine()
            TxtIFNotes2.Text = objReader.ReadLine()
            TxtIFNotes3.Text = objReader.ReadLine()
            TxtIFProject.Text = objReader.ReadLine()
            TxtIFReference.Text = objReader.ReadLine()
            TxtIFSettlementDays.Text = objReader.ReadLine()
            TxtIFSettlementDiscPercentage.Text = objReader.ReadLine()
            TxtNoOfHeadingLines.Text = objReader.ReadLine()
            TxtDefaultLocation.Text = objReader.ReadLine()
            ' Directory.Exists returns False for an empty or missing path. A blank 61st line, as
            ' in a freshly created file, therefore puts the Desktop folder into this box.
            If System.IO.Directory.Exists(TxtDefaultLocation.Text) Then

            Else
                TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
            End If
            TxtIFPONo.Text = objReader.ReadLine()
            txtIFAnalysis1.Text = objReader.ReadLine()
            TxtIFAnalysis2.Text = objReader.ReadLine()
            txtIFAnalysis3.Text = objReader.ReadLine()
            ' Clearing objReader after Close means the Catch block's IsNot Nothing test only
            ' closes a reader that is still open.
            objReader.Close()
            objReader = Nothing


        Catch ex As Exception
            ' If reading fails partway, the boxes already assigned keep their new values and the
            ' rest keep whatever they held before. The form can then show a mix of two layouts.
            If objReader IsNot Nothing Then objReader.Close()
            ' A batch runs unattended, so no message box waits on the user there.
            If FrmObteTra.bBatchInProgress = False Then MsgBox("Unable to load settings " & Strpath, MsgBoxStyle.OkOnly, "Load structure")
        End Try
    End Sub

    Private Sub TxtIFOrderNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIFReference.TextChanged

    End Sub

    Private Sub TxtPONo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIFPONo.TextChanged

    End Sub

    Private Sub Label42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label42.Click

    End Sub

    ''' <summary>
    ''' Builds the form's controls, makes sure the settings file exists, then loads it. The boxes
    ''' therefore hold the saved layout as soon as the form is created.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dim objReader As System.IO.StreamReader
        Dim objNewWriter As System.IO.StreamWriter
        Dim strPath As String = ""
        Dim intSetting As Integer
        ' The file sits in a config subfolder next to the running executable. The path is joined
        ' with a literal backslash, so it follows Windows path rules.
        strPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\POFCFG.CII"
        If FrmObteTra.FileExists(strPath) Then


        Else
            ' FrmObteTra.MakeFile is called first, and the StreamWriter below then truncates that
            ' file and writes the blank layout into it.
            FrmObteTra.MakeFile(strPath)
            Try


                objNewWriter = New System.IO.StreamWriter(strPath)
                For intSetting = 1 To 90
                    objNewWriter.WriteLine("")
                Next

                objNewWriter.WriteLine("0")
                objNewWriter.WriteLine("")
                objNewWriter.Close()


            Catch ex As Exception
                ' If the blank file can't be written, loading still goes ahead. fLoadfields then
                ' reports its own error outside a batch, and the boxes keep their designer values.
                MsgBox("Unable to update settings " & strPath, MsgBoxStyle.OkOnly, " Update Settings")
            End Try
        End If
        ' Runs on every construction, so edits made to the file outside the form appear the next
        ' time the form is created.
        fLoadfields(strPath)

    End Sub

    ''' <summary>
    ''' Shared by the five listed buttons. On hover it gives the button an olive border and a tinted
    ''' background of RGB 191, 223, 216. The cast of sender to Button holds because only buttons
    ''' appear in the Handles clause.
    ''' </summary>
    Private Sub Btn_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles _
                     BtnBrowseForFile.MouseEnter,
                     BtnRestoreFromFile.MouseEnter, BtnStoreToFile.MouseEnter, BtnTFSave.MouseEnter, BtnTFCancel.MouseEnter

        Dim btn As Button = sender
        btn.FlatAppearance.BorderColor = Color.Olive
        btn.BackColor = Color.FromArgb(191, 223, 216)

    End Sub

    ''' <summary>
    ''' Ends the hover look on the same five buttons with a black border and an almost white
    ''' background of RGB 249, 249, 249. These colours are set outright, not taken from the button's
    ''' earlier look, so after the first hover each button keeps them whatever the designer set.
    ''' </summary>
    Private Sub Btn_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _
                BtnBrowseForFile.MouseLeave,
                BtnRestoreFromFile.MouseLeave, BtnStoreToFile.MouseLeave, BtnTFSave.MouseLeave, BtnTFCancel.MouseLeave
        Dim btn As Button = sender

        ' Black resolves through the Imports of System.Drawing.Color at the top and is the same
        ' value as Color.Black.
        btn.FlatAppearance.BorderColor = Black
        btn.BackColor = Color.FromArgb(249, 249, 249)

    End Sub
End Class
