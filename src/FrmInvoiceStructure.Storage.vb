' Keeps the settings of the invoice-structure form in a plain text file that holds one value per
' line, in a fixed order that writing and reading share. The constructor builds a settings path in
' a config folder beside the executable. If that file is missing, it creates it filled with blank
' lines, then fills every field from it through fLoadfields. fStoreTofile writes the same 70
' values back in the same order to any path it is given, and fLoadfields can read such a file back
' into the form. The two mouse handlers give five buttons a hover colour and set fixed colours
' again when the pointer leaves.
Partial Public Class FrmInvoiceStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the form's settings to FullPathIn, one value per line, in exactly the order
    ''' fLoadfields reads them. It returns True on success, or False after showing a message. Line
    ''' positions are the whole file format, so a new field must go at the same position here and in
    ''' fLoadfields. Adding it after the last analysis line keeps older, shorter files loadable,
    ''' because a missing line loads as an empty field.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim Filename As String = FilenameIn
        Dim TextString As String
        Dim FullPath As String = FullPathIn

        Dim Myfile As IO.StreamWriter = Nothing

        Try
            ' Opening the writer this way replaces any existing file at the path rather than
            ' appending, so the old contents are gone from this point on.
            Myfile = New IO.StreamWriter(FullPath)
            TextString = ""
            ' This and each following text block resets TextString, copies one control's text and
            ' writes it as a single line. A value holding a line break would come back as two
            ' lines in fLoadfields and shift every later field, so each value must stay on one
            ' line.
            If Not (IsDBNull(TxtIFAccountReference.Text)) Then
                TextString = TxtIFAccountReference.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCarriageDepartment.Text)) Then
                TextString = TxtIFCarriageDepartment.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCarriageNet.Text)) Then
                TextString = TxtIFCarriageNet.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCarriageNominalCode.Text)) Then
                TextString = TxtIFCarriageNominalCode.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCarriageVATCode.Text)) Then
                TextString = TxtIFCarriageVATCode.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCarriageVATValue.Text)) Then
                TextString = TxtIFCarriageVATValue.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFConsignmentNo.Text)) Then
                TextString = TxtIFConsignmentNo.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCourier.Text)) Then
                TextString = TxtIFCourier.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCustomerContact.Text)) Then
                TextString = TxtIFCustomerContact.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCustomerOrderNo.Text)) Then
                TextString = TxtIFCustomerOrderNo.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFCustomerTelephoneNo.Text)) Then
                TextString = TxtIFCustomerTelephoneNo.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFDate.Text)) Then
                TextString = TxtIFDate.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFDeliveryAddress1.Text)) Then
                TextString = TxtIFDeliveryAddress1.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFDeliveryAddress2.Text)) Then
                TextString = TxtIFDeliveryAddress2.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFDeliveryAddress3.Text)) Then
                TextString = TxtIFDeliveryAddress3.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFDeliveryAddress4.Text)) Then
                TextString = TxtIFDeliveryAddress4.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFDeliveryAddress5.Text)) Then
                TextString = TxtIFDeliveryAddress5.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFDeliveryAddress6.Text)) Then
                TextString = TxtIFDeliveryAddress6.Text
            End If
            ' After the sixth delivery address, 18 values have been written; the invoice-address
            ' group later follows the same six-line pattern.
            Myfile.WriteLine(TextString)

            TextString = ""
            If Not (IsDBNull(TxtIFDUNSNumber)) Then
                TextString = TxtIFDUNSNumber.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFFormat.Text)) Then
                TextString = TxtIFFormat.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGlobalDepartment.Text)) Then
                TextString = TxtIFGlobalDepartment.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGlobalDetails.Text)) Then
                TextString = TxtIFGlobalDetails.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGlobalNLCode.Text)) Then
                TextString = TxtIFGlobalNLCode.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGlobalTaxCode.Text)) Then
                TextString = TxtIFGlobalTaxCode.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGrouping1.Text)) Then
                TextString = TxtIFGrouping1.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGrouping2.Text)) Then
                TextString = TxtIFGrouping2.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGrouping3.Text)) Then
                TextString = TxtIFGrouping3.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGrouping4.Text)) Then
                TextString = TxtIFGrouping4.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFGrouping5.Text)) Then
                TextString = TxtIFGrouping5.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFInvoiceAddress1.Text)) Then
                TextString = TxtIFInvoiceAddress1.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFInvoiceAddress2.Text)) Then
                TextString = TxtIFInvoiceAddress2.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFInvoiceAddress3.Text)) Then
                TextString = TxtIFInvoiceAddress3.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFInvoiceAddress4.Text)) Then
                TextString = TxtIFInvoiceAddress4.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFInvoiceAddress5.Text)) Then
                TextString = TxtIFInvoiceAddress5.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFInvoiceAddress6.Text)) Then
                TextString = TxtIFInvoiceAddress6.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFInvoiceOrCredit.Text)) Then
                TextString = TxtIFInvoiceOrCredit.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineComment1.Text)) Then
                TextString = TxtIFLineComment1.Text
            End If
            Myfile.WriteLine(TextString)

            TextString = ""
            If Not (IsDBNull(TxtIFLineComment2.Text)) Then
                TextString = TxtIFLineComment2.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineDepartment.Text)) Then
                TextString = TxtIFLineDepartment.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineDescription.Text)) Then
                TextString = TxtIFLineDescription.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineDetails.Text)) Then
                TextString = TxtIFLineDetails.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineDiscountPercentage.Text)) Then
                TextString = TxtIFLineDiscountPercentage.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineDiscountValue.Text)) Then
                TextString = TxtIFLineDiscountValue.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineJobRefLineInfo.Text)) Then
                TextString = TxtIFLineJobRefLineInfo.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineNominalCode.Text)) Then
                TextString = TxtIFLineNominalCode.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineOrderReference.Text)) Then
                TextString = TxtIFLineOrderReference.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineProductCode.Text)) Then
                TextString = TxtIFLineProductCode.Text
            End If
            Myfile.WriteLine(TextString)

            TextString = ""
            If Not (IsDBNull(TxtIFLineProject.Text)) Then
                TextString = TxtIFLineProject.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineQuantity.Text)) Then
                TextString = TxtIFLineQuantity.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineUnitPrice.Text)) Then
                TextString = TxtIFLineUnitPrice.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineUnits.Text)) Then
                TextString = TxtIFLineUnits.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineVATCode.Text)) Then
                TextString = TxtIFLineVATCode.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFLineVATValue.Text)) Then
                TextString = TxtIFLineVATValue.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFNotes1.Text)) Then
                TextString = TxtIFNotes1.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFNotes2.Text)) Then
                TextString = TxtIFNotes2.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFNotes3.Text)) Then
                TextString = TxtIFNotes3.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFOrderNumber.Text)) Then
                TextString = TxtIFOrderNumber.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFPaymentAmount.Text)) Then
                TextString = TxtIFPaymentAmount.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFPaymentBankAccount.Text)) Then
                TextString = TxtIFPaymentBankAccount.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFPaymentReference.Text)) Then
                TextString = TxtIFPaymentReference.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFPaymentType.Text)) Then
                TextString = TxtIFPaymentType.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFSettlementDays.Text)) Then
                TextString = TxtIFSettlementDays.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFSettlementDiscPercentage.Text)) Then
                TextString = TxtIFSettlementDiscPercentage.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            ' The heading-line count is stored as typed; nothing here checks that it is a number.
            If Not (IsDBNull(TxtNoOfHeadingLines.Text)) Then
                TextString = TxtNoOfHeadingLines.Text
            End If
            Myfile.WriteLine(TextString)

            TextString = ""
            If Not (IsDBNull(TxtDefaultLocation.Text)) Then
                TextString = TxtDefaultLocation.Text
            End If
            ' The default location is written as shown. On load, fLoadfields swaps it for the
            ' Desktop if the folder no longer exists, so a stored path can change after a round
            ' trip.
            Myfile.WriteLine(TextString)

            TextString = ""
            If Not (IsDBNull(TxtIFInvoiceNumber.Text)) Then
                TextString = TxtIFInvoiceNumber.Text
            End If
            Myfile.WriteLine(TextString)

            TextString = ""
            ' The check box is stored as the word Yes or No, as the 67th value. fLoadfields only
            ' checks for Yes, so any other text loads as unchecked.
            If (ChkBoxDescription.Checked) Then
                TextString = "Yes"
            Else
                TextString = "No"
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            TextString = ""
            If Not (IsDBNull(TxtIFAnalysis1.Text)) Then
                TextString = TxtIFAnalysis1.Text
            End If
            Myfile.WriteLine(TextString)

            TextString = ""
            If Not (IsDBNull(TxtIFAnalysis2.Text)) Then
                TextString = TxtIFAnalysis2.Text
            End If
            Myfile.WriteLine(TextString)
            TextString = ""
            If Not (IsDBNull(TxtIFAnalysis3.Text)) Then
                TextString = TxtIFAnalysis3.Text
            End If
            Myfile.WriteLine(TextString)

            ' Closing flushes the buffered lines to disk, and True is returned only after that
            ' succeeds. Because the file was already replaced when the writer opened, a False
            ' result does not mean the earlier settings are still intact.
            Myfile.Close()
            Return True
        Catch ex As Exception
            ' Myfile is still Nothing here if the writer itself could not be opened, so
            ' CloseWriter receives either Nothing or a writer that is partly written.
            FrmObteTra.CloseWriter(Myfile)
            Dim ErrString As String
            ErrString = ""
            ErrString = ex.Message
            ' The message names the path, and the caller learns of the failure only through the
            ' False result.
            MsgBox("Unable to update settings " & FullPath, , "Update settings")
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Settings are loaded in the constructor, so the controls already hold the file's values by
    ''' the time Load fires.
    ''' </summary>
    Private Sub FrmInvoiceStructure_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Fills every field from the file at Strpathin by reading lines in the order fStoreTofile
    ''' writes them. A Nothing path converts to Nothing, which VB compares equal to an empty string,
    ''' so it also shows the message and returns without touching any field. The file must exist and
    ''' be readable, because opening it is outside any Try and an error there passes to the caller.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin As Object)
        Dim SpFileReader As IO.StreamReader
        Dim rtxtstring As String
        Dim String1234 As String
        String1234 = CType(Strpathin, String)
        If String1234 = "" Then
            MsgBox("Must supply a valid path", , "Load structure")
            Exit Sub
        End If
        SpFileReader = New IO.StreamReader(String1234)
        ' StreamReader.ReadLine returns Nothing once the file runs out, and a TextBox shows
        ' Nothing as an empty string. So a file with fewer than 70 lines leaves the remaining
        ' fields blank instead of failing.
        TxtIFAccountReference.Text = SpFileReader.ReadLine()
        TxtIFCarriageDepartment.Text = SpFileReader.ReadLine
        TxtIFCarriageNet.Text = SpFileReader.ReadLine
        TxtIFCarriageNominalCode.Text = SpFileReader.ReadLine
        TxtIFCarriageVATCode.Text = SpFileReader.ReadLine
        TxtIFCarriageVATValue.Text = SpFileReader.ReadLine
        TxtIFConsignmentNo.Text = SpFileReader.ReadLine
        TxtIFCourier.Text = SpFileReader.ReadLine
        TxtIFCustomerContact.Text = SpFileReader.ReadLine
        TxtIFCustomerOrderNo.Text = SpFileReader.ReadLine
        TxtIFCustomerTelephoneNo.Text = SpFileReader.ReadLine
        TxtIFDate.Text = SpFileReader.ReadLine
        TxtIFDeliveryAddress1.Text = SpFileReader.ReadLine
        TxtIFDeliveryAddress2.Text = SpFileReader.ReadLine
        TxtIFDeliveryAddress3.Text = SpFileReader.ReadLine
        TxtIFDeliveryAddress4.Text = SpFileReader.ReadLine
        TxtIFDeliveryAddress5.Text = SpFileReader.ReadLine
        TxtIFDeliveryAddress6.Text = SpFileReader.ReadLine
        TxtIFDUNSNumber.Text = SpFileReader.ReadLine
        TxtIFFormat.Text = SpFileReader.ReadLine
        TxtIFGlobalDepartment.Text = SpFileReader.ReadLine
        TxtIFGlobalDetails.Text = SpFileReader.ReadLine
        TxtIFGlobalNLCode.Text = SpFileReader.ReadLine
        TxtIFGlobalTaxCode.Text = SpFileReader.ReadLine
        TxtIFGrouping1.Text = SpFileReader.ReadLine
        TxtIFGrouping2.Text = SpFileReader.ReadLine
        TxtIFGrouping3.Text = SpFileReader.ReadLine
        TxtIFGrouping4.Text = SpFileReader.ReadLine
        TxtIFGrouping5.Text = SpFileReader.ReadLine
        TxtIFInvoiceAddress1.Text = SpFileReader.ReadLine
        TxtIFInvoiceAddress2.Text = SpFileReader.ReadLine
        TxtIFInvoiceAddress3.Text = SpFileReader.ReadLine
        TxtIFInvoiceAddress4.Text = SpFileReader.ReadLine
        TxtIFInvoiceAddress5.Text = SpFileReader.ReadLine
        TxtIFInvoiceAddress6.Text = SpFileReader.ReadLine
        TxtIFInvoiceOrCredit.Text = SpFileReader.ReadLine
        TxtIFLineComment1.Text = SpFileReader.ReadLine
        TxtIFLineComment2.Text = SpFileReader.ReadLine
        TxtIFLineDepartment.Text = SpFileReader.ReadLine
        TxtIFLineDescription.Text = SpFileReader.ReadLine
        TxtIFLineDetails.Text = SpFileReader.ReadLine
        TxtIFLineDiscountPercentage.Text = SpFileReader.ReadLine
        TxtIFLineDiscountValue.Text = SpFileReader.ReadLine
        TxtIFLineJobRefLineInfo.Text = SpFileReader.ReadLine
        TxtIFLineNominalCode.Text = SpFileReader.ReadLine
        TxtIFLineOrderReference.Text = SpFileReader.ReadLine
        TxtIFLineProductCode.Text = SpFileReader.ReadLine
        TxtIFLineProject.Text = SpFileReader.ReadLine
        TxtIFLineQuantity.Text = SpFileReader.ReadLine
        TxtIFLineUnitPrice.Text = SpFileReader.ReadLine
        TxtIFLineUnits.Text = SpFileReader.ReadLine
        TxtIFLineVATCode.Text = SpFileReader.ReadLine
        TxtIFLineVATValue.Text = SpFileReader.ReadLine
        TxtIFNotes1.Text = SpFileReader.ReadLine
        TxtIFNotes2.Text = SpFileReader.ReadLine
        TxtIFNotes3.Text = SpFileReader.ReadLine
        TxtIFOrderNumber.Text = SpFileReader.ReadLine
        TxtIFPaymentAmount.Text = SpFileReader.ReadLine
        TxtIFPaymentBankAccount.Text = SpFileReader.ReadLine
        TxtIFPaymentReference.Text = SpFileReader.ReadLine
        TxtIFPaymentType.Text = SpFileReader.ReadLine
        TxtIFSettlementDays.Text = SpFileReader.ReadLine
        TxtIFSettlementDiscPercentage.Text = SpFileReader.ReadLine
        ' In a freshly created file both of these lines are empty. Only the location is
        ' replaced below.
        TxtNoOfHeadingLines.Text = SpFileReader.ReadLine
        TxtDefaultLocation.Text = SpFileReader.ReadLine
        ' Directory.Exists returns False for a blank, space-only or unreachable path rather than
        ' throwing, so the empty line of a new file becomes the Desktop here.
        If (System.IO.Directory.Exists(TxtDefaultLocation.Text)) Then
        Else
            TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
        End If

        ' If the file ends before this line, ReadLine gives Nothing and the invoice number simply
        ' shows empty.
        Try
            TxtIFInvoiceNumber.Text = SpFileReader.ReadLine
        Catch ex As Exception
        End Try
        Try
            rtxtstring = SpFileReader.ReadLine

            ' The box is cleared first, so a missing line, an empty line or No all leave it
            ' unchecked. Only the exact Yes that fStoreTofile writes checks it. For example, a
            ' freshly created settings file has an empty 67th line, so the box starts unchecked.
            ChkBoxDescription.Checked = False
            If (rtxtstring = "Yes") Then
                ChkBoxDescription.Checked = True
            End If
        Catch ex As Exception
        End Try
        ' The three analysis fields are the last of the 70 values read; any further lines in the
        ' file are left unread.
        TxtIFAnalysis1.Text = SpFileReader.ReadLine
        TxtIFAnalysis2.Text = SpFileReader.ReadLine
        TxtIFAnalysis3.Text = SpFileReader.ReadLine

        ' Closing the reader releases the file, so fStoreTofile can later rewrite the same path.
        SpFileReader.Close()
        SpFileReader = Nothing
    End Sub
    ''' <summary>
    ''' Builds the form's controls, makes sure the settings file beside the executable exists, and
    ''' then loads it, so the fields are filled before the form is first shown.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        '***********************************************************************************************************************
        'Pick up the parameter file saved from previous sessions   This file is saved within the programs bin/config folder 
        '***********************************************************************************************************************

        Dim FullPathAndFileName As String = ""
        Dim MyStream As IO.StreamWriter

        Dim Mydefaults As System.IO.StreamReader

        ' The settings path is always relative to the running executable: an executable in folder
        ' X uses X\config\IFCFG.CII, whatever the current working directory is.
        FullPathAndFileName = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\IFCFG.CII"


        ' When FileExists reports the file as present, nothing is written and the saved settings
        ' are loaded unchanged.
        If My.Forms.FrmObteTra.FileExists(FullPathAndFileName) Then

        Else
            ' MakeFile runs first, then the StreamWriter opens the same path and overwrites it
            ' with the blank template written below.
            My.Forms.FrmObteTra.MakeFile(FullPathAndFileName)
            Try
                MyStream = New IO.StreamWriter(FullPathAndFileName)
                Dim C3 As Integer = 1
                ' Writes 90 empty lines, then "0", then one space: 92 lines in all. That is
                ' more than the 70 fLoadfields reads, so each loaded field starts empty.
                Do Until C3 > 90
                    MyStream.WriteLine("")
                    C3 += 1
                Loop
                MyStream.WriteLine("0")
                MyStream.WriteLine(Chr(32))
                MyStream.Close()

            Catch ex As Exception
                ' A failure here is only reported; fLoadfields still runs afterwards against
                ' whatever is at the path.
                MsgBox("Unable to update settings " & FullPathAndFileName, , " Update Settings")
            End Try
        End If
        ' Loading runs on both branches. On first start, every text field therefore ends blank
        ' except the default location, which becomes the Desktop, and the check box is unchecked.
        fLoadfields(FullPathAndFileName)
    End Sub
    Private Sub Btn_MouseEnter(sender As Object, e As EventArgs) Handles BtnTFCancel.MouseEnter,
        BtnTFSave.MouseEnter, BtnStoreToFile.MouseEnter, BtnRestoreFromFile.MouseEnter,
        BtnBrowseForFile.MouseEnter

        ' DirectCast requires the sender to be a Button, which holds for the five buttons in the
        ' Handles list. A new button must be added to both this list and the MouseLeave list, or
        ' it will keep its hover colours.
        Dim btn As Button = DirectCast(sender, Button)
        ' The olive border only shows when the button's FlatStyle is Flat. The background becomes
        ' RGB 191, 223, 216 while the pointer is over the button.
        btn.FlatAppearance.BorderColor = Color.Olive
        btn.BackColor = Color.FromArgb(191, 223, 216)
    End Sub

    Private Sub Btn_MouseLeave(sender As Object, e As EventArgs) Handles BtnTFSave.MouseLeave, BtnTFCancel.MouseLeave,
        BtnStoreToFile.MouseLeave, BtnRestoreFromFile.MouseLeave, BtnBrowseForFile.MouseLeave
        ' Fixed colours are set here rather than the ones MouseEnter replaced, so any listed
        ' button with different designer colours takes these after its first hover.
        Dim btn As Button = DirectCast(sender, Button)
        btn.FlatAppearance.BorderColor = Color.Black
        ' RGB 249, 249, 249 is the resting background that every listed button returns to when the
        ' pointer leaves.
        btn.BackColor = Color.FromArgb(249, 249, 249)
    End Sub
End Class
