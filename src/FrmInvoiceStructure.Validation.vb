' Checks the column layout entered on this form for an invoice import. It returns an empty string
' when the layout is acceptable, or one message naming the first problem found. The single
' function tests the text boxes in a fixed order: the heading-line count must be numeric, and each
' column box may be blank or numeric. Three column boxes must be filled, and four may be left
' blank only after the user confirms a default in a Yes/No dialog. Each accepted column number is
' tallied in a local array of 400 positions, so that once every box has passed, a column claimed
' by two fields can be reported. The only state outside its own locals that it touches is
' FrmObteTra.oBankRecord, at the shared exit.
Partial Public Class FrmInvoiceStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' strerror is passed ByVal, so whatever the caller supplies is overwritten at once and nothing
    ''' is written back through the parameter. The result reaches the caller only through the return
    ''' value, which always holds a String. The checks stop at the first failure, so a form with
    ''' several problems reports only the earliest one in the order the boxes are tested here.
    ''' Because up to four confirmation dialogs may open, the call is interactive and blocks until
    ''' each dialog is answered.
    ''' </summary>
    Private Function fValidateIFFields(ByVal strerror As Object) As Object
        ' Tally of how many fields point at each column, stored as strings and converted with CDbl
        ' on every update. New String(400) creates indexes 0 to 400, which is 401 slots, so a
        ' position of exactly 400 is accepted and 401 falls outside the array.
        Dim numArray1 As String() = New String(400) {}
        ' The loop sets only slots 1 to 400 to "0" and leaves slot 0 unset. The duplicate scan at
        ' the end also starts at 1, so two fields that both use column 0 are never reported as a
        ' clash by that scan.
        Dim i As Integer = 1
        Do
            numArray1(i) = CStr(0)
            i = (i + 1)
        Loop While i <= 400
        ' The result starts empty and stays empty only if every check below passes. That empty
        ' string is the success signal the caller receives.
        strerror = ""
        ' From here on, any runtime error in the checks jumps to BadPosition and is reported as a
        ' column out of range, not only a bad array index. For example, "1e20" passes IsNumeric
        ' but overflows CInt and lands in the handler. "1e2", on the other hand, is accepted and
        ' converted to column 100.
        On Error GoTo BadPosition
        ' IsDBNull returns True only for a DBNull value, never for the String held in Text. This
        ' branch is therefore not taken, and an empty count falls through to the next test, which
        ' reports it with the "must be numeric" wording.
        If IsDBNull(Me.TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            GoTo ResetDataObject
        End If
        If Me.TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            GoTo ResetDataObject
        End If
        ' The heading-line count is only tested for being numeric. It is not a column position, so
        ' it is not tallied and has no range check here: values such as "2.5" or "-1" pass this
        ' step.
        If Not IsNumeric(Me.TxtNoOfHeadingLines.Text) Then
            strerror = "No of heading lines must be numeric"
            GoTo ResetDataObject
        End If
        ' The same pattern repeats for every column box. The IsDBNull half is always True for a
        ' String, so the test reduces to "the box is not empty". Both halves are evaluated because
        ' And does not short-circuit, which causes no harm here. A non-empty entry that is not
        ' numeric fails at once, and a numeric one is tallied. The customer account is one of
        ' three boxes that must be filled; invoice-or-credit and line quantity are the others.
        If Not IsDBNull(Me.TxtIFAccountReference.Text) And Me.TxtIFAccountReference.Text <> "" Then
            If Not IsNumeric(Me.TxtIFAccountReference.Text) Then
                strerror = "Customer Account location must be numeric or blank "
                GoTo ResetDataObject
            Else
                ' Each accepted position adds one to its column's tally. For example, an account
                ' at 5 moves slot 5 from "0" to "1", and an invoice number also at 5 makes it "2",
                ' which the final scan reports. CInt rounds fractional text to even, so "2.5"
                ' claims column 2 and "3.5" claims column 4. A position below 0 or above 400
                ' indexes outside the array and is reported through the BadPosition handler.
                numArray1(CInt(Me.TxtIFAccountReference.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFAccountReference.Text))) + 1))
            End If
        Else
            ' A blank account position fails outright with no dialog. Date, format, grouping 1 and
            ' unit price instead ask the user before accepting a blank.
            strerror = "Customer Account location must be supplied "
            GoTo ResetDataObject
        End If
        ' Carriage department and most boxes after it are optional. A blank box skips both the
        ' numeric test and the tally, so an empty box can never clash with another field in the
        ' final scan.
        If Not IsDBNull(Me.TxtIFCarriageDepartment.Text) And Me.TxtIFCarriageDepartment.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCarriageDepartment.Text) Then
                strerror = "Carriage Department location must be numeric or blank "
                GoTo ResetDataObject
            Else
                ' CInt is applied to the same text for both the read and the write, so both land
                ' on the same rounded slot. CDbl turns the stored text back into a number before
                ' one is added, and CStr stores the sum again, so "1" becomes "2".
                numArray1(CInt(Me.TxtIFCarriageDepartment.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCarriageDepartment.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFInvoiceNumber.Text) And Me.TxtIFInvoiceNumber.Text <> "" Then
            If Not IsNumeric(Me.TxtIFInvoiceNumber.Text) Then
                strerror = "Invoice Number location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFInvoiceNumber.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFInvoiceNumber.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFCarriageNet.Text) And Me.TxtIFCarriageNet.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCarriageNet.Text) Then
                strerror = "Carriage Net location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFCarriageNet.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCarriageNet.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFCarriageNominalCode.Text) And Me.TxtIFCarriageNominalCode.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCarriageNominalCode.Text) Then
                strerror = "Carriage nominal code location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFCarriageNominalCode.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCarriageNominalCode.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFCarriageVATCode.Text) And Me.TxtIFCarriageVATCode.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCarriageVATCode.Text) Then
                strerror = "Carriage VAT Code location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFCarriageVATCode.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCarriageVATCode.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFCarriageVATValue.Text) And Me.TxtIFCarriageVATValue.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCarriageVATValue.Text) Then
                strerror = "Carriage VAT value location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFCarriageVATValue.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCarriageVATValue.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFConsignmentNo.Text) And Me.TxtIFConsignmentNo.Text <> "" Then
            If Not IsNumeric(Me.TxtIFConsignmentNo.Text) Then
                strerror = "Consignment location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFConsignmentNo.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFConsignmentNo.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFCourier.Text) And Me.TxtIFCourier.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCourier.Text) Then
                strerror = "Courier  location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFCourier.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCourier.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFCustomerContact.Text) And Me.TxtIFCustomerContact.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCustomerContact.Text) Then
                strerror = "Customer Contact location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFCustomerContact.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCustomerContact.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFCustomerOrderNo.Text) And Me.TxtIFCustomerOrderNo.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCustomerOrderNo.Text) Then
                strerror = "Customer Order No location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFCustomerOrderNo.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCustomerOrderNo.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFCustomerTelephoneNo.Text) And Me.TxtIFCustomerTelephoneNo.Text <> "" Then
            If Not IsNumeric(Me.TxtIFCustomerTelephoneNo.Text) Then
                strerror = "Customer Telephone location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFCustomerTelephoneNo.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFCustomerTelephoneNo.Text))) + 1))
            End If
        End If
        ' Date is the first box whose blank value needs the user's consent. When it is filled it
        ' is validated and tallied like any other column.
        If Not IsDBNull(Me.TxtIFDate.Text) And Me.TxtIFDate.Text <> "" Then
            If Not IsNumeric(Me.TxtIFDate.Text) Then
                strerror = "Date location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFDate.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFDate.Text))) + 1))
            End If
        Else
            ' MsgBox returns a MsgBoxResult, which is converted to Integer and compared with
            ' MsgBoxResult.No. Any answer other than No therefore accepts the blank date. This
            ' method does not store the answer, so the prompt appears again on every run in which
            ' the box is still blank.
            Dim num As Integer = CInt(MsgBox("Confirm taking todays date as transaction date?", MsgBoxStyle.YesNo, "Confirm Date"))
            If num = MsgBoxResult.No Then
                strerror = "Date location must be supplied "
                GoTo ResetDataObject
            End If
        End If
        If Not IsDBNull(Me.TxtIFDeliveryAddress1.Text) And Me.TxtIFDeliveryAddress1.Text <> "" Then
            If Not IsNumeric(Me.TxtIFDeliveryAddress1.Text) Then
                strerror = "Delivery address 1 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFDeliveryAddress1.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFDeliveryAddress1.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFDeliveryAddress2.Text) And Me.TxtIFDeliveryAddress2.Text <> "" Then
            If Not IsNumeric(Me.TxtIFDeliveryAddress2.Text) Then
                strerror = "Delivery address 2 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFDeliveryAddress2.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFDeliveryAddress2.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFDeliveryAddress3.Text) And Me.TxtIFDeliveryAddress3.Text <> "" Then
            If Not IsNumeric(Me.TxtIFDeliveryAddress3.Text) Then
                strerror = "Delivery address 3 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFDeliveryAddress3.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFDeliveryAddress3.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFDeliveryAddress4.Text) And Me.TxtIFDeliveryAddress4.Text <> "" Then
            If Not IsNumeric(Me.TxtIFDeliveryAddress4.Text) Then
                strerror = "Delivery address 4 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFDeliveryAddress4.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFDeliveryAddress4.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFDeliveryAddress5.Text) And Me.TxtIFDeliveryAddress5.Text <> "" Then
            If Not IsNumeric(Me.TxtIFDeliveryAddress5.Text) Then
                strerror = "Delivery address 5 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFDeliveryAddress5.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFDeliveryAddress5.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFDeliveryAddress6.Text) And Me.TxtIFDeliveryAddress6.Text <> "" Then
            If Not IsNumeric(Me.TxtIFDeliveryAddress6.Text) Then
                strerror = "Delivery address 6 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFDeliveryAddress6.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFDeliveryAddress6.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFDUNSNumber.Text) And Me.TxtIFDUNSNumber.Text <> "" Then
            If Not IsNumeric(Me.TxtIFDUNSNumber.Text) Then
                strerror = "DUNS Number location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFDUNSNumber.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFDUNSNumber.Text))) + 1))
            End If
        End If
        ' Format follows the same consent rule as date. A numeric format position is tallied, and
        ' a blank one triggers the dialog in the Else branch.
        If Not IsDBNull(Me.TxtIFFormat.Text) And Me.TxtIFFormat.Text <> "" Then
            If Not IsNumeric(Me.TxtIFFormat.Text) Then
                strerror = "Format location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFFormat.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFFormat.Text))) + 1))
            End If
        Else
            ' The dialogs appear in the order the boxes are tested, and only after every earlier
            ' check has passed. Answering No here ends validation without asking about grouping 1
            ' or unit price, and any earlier Yes has no lasting effect.
            Dim num As Integer = CInt(MsgBox("Confirm format blank, default to product ?", MsgBoxStyle.YesNo, "Confirm Format"))
            If num = MsgBoxResult.No Then
                strerror = "Format location must be supplied "
                GoTo ResetDataObject
            End If
        End If
        ' The global department, details, NL code and tax code boxes behave like the other
        ' optional columns: a blank is skipped, and a number is tallied.
        If Not IsDBNull(Me.TxtIFGlobalDepartment.Text) And Me.TxtIFGlobalDepartment.Text <> "" Then
            If Not IsNumeric(Me.TxtIFGlobalDepartment.Text) Then
                strerror = "Global Department must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFGlobalDepartment.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFGlobalDepartment.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFGlobalDetails.Text) And Me.TxtIFGlobalDetails.Text <> "" Then
            If Not IsNumeric(Me.TxtIFGlobalDetails.Text) Then
                strerror = "Global Details must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFGlobalDetails.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFGlobalDetails.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFGlobalNLCode.Text) And Me.TxtIFGlobalNLCode.Text <> "" Then
            If Not IsNumeric(Me.TxtIFGlobalNLCode.Text) Then
                strerror = "Global NL Code must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFGlobalNLCode.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFGlobalNLCode.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFGlobalTaxCode.Text) And Me.TxtIFGlobalTaxCode.Text <> "" Then
            If Not IsNumeric(Me.TxtIFGlobalTaxCode.Text) Then
                strerror = "Global TAx Code must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFGlobalTaxCode.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFGlobalTaxCode.Text))) + 1))
            End If
        End If
        ' The grouping boxes are checked for form only. A numeric grouping 1 is accepted but never
        ' added to the tally, so it can share a column with another field without the final scan
        ' reporting it.
        If Not IsDBNull(Me.TxtIFGrouping1.Text) And Me.TxtIFGrouping1.Text <> "" Then
            If Not IsNumeric(Me.TxtIFGrouping1.Text) Then
                strerror = "grouping 1 location must be numeric or blank "
                GoTo ResetDataObject
            End If
        Else
            ' A blank grouping 1 is accepted only if the user agrees, in this dialog, to treat
            ' each line as a separate transaction. Answering No returns the "must be supplied"
            ' message.
            Dim num As Integer = CInt(MsgBox("No grouping supplied - take each line as separate transaction ?", MsgBoxStyle.YesNo, "Confirm Format"))
            If num = MsgBoxResult.No Then
                strerror = "Grouping 1 must be supplied "
                GoTo ResetDataObject
            End If
        End If
        ' And and AndAlso have equal precedence and are evaluated left to right, so this reads as
        ' "non-empty AndAlso not numeric". An error arises only when text is present and is not a
        ' number. Groupings 2 to 5 are optional and untallied, and a blank is accepted without a
        ' prompt.
        If Not IsDBNull(Me.TxtIFGrouping2.Text) And Me.TxtIFGrouping2.Text <> "" AndAlso Not IsNumeric(Me.TxtIFGrouping2.Text) Then
            strerror = "grouping 2 location must be numeric or blank "
            GoTo ResetDataObject
        End If
        If Not IsDBNull(Me.TxtIFGrouping3.Text) And Me.TxtIFGrouping3.Text <> "" AndAlso Not IsNumeric(Me.TxtIFGrouping3.Text) Then
            strerror = "grouping 3 location must be numeric or blank "
            GoTo ResetDataObject
        End If
        If Not IsDBNull(Me.TxtIFGrouping4.Text) And Me.TxtIFGrouping4.Text <> "" AndAlso Not IsNumeric(Me.TxtIFGrouping4.Text) Then
            strerror = "grouping 4 location must be numeric or blank "
            GoTo ResetDataObject
        End If
        If Not IsDBNull(Me.TxtIFGrouping5.Text) And Me.TxtIFGrouping5.Text <> "" AndAlso Not IsNumeric(Me.TxtIFGrouping5.Text) Then
            strerror = "grouping 5 location must be numeric or blank "
            GoTo ResetDataObject
        End If
        ' The invoice address boxes 1 to 6 are optional and tallied, in the same way as the six
        ' delivery address boxes above.
        If Not IsDBNull(Me.TxtIFInvoiceAddress1.Text) And Me.TxtIFInvoiceAddress1.Text <> "" Then
            If Not IsNumeric(Me.TxtIFInvoiceAddress1.Text) Then
                strerror = "Invoice Address 1 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFInvoiceAddress1.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFInvoiceAddress1.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFInvoiceAddress2.Text) And Me.TxtIFInvoiceAddress2.Text <> "" Then
            If Not IsNumeric(Me.TxtIFInvoiceAddress2.Text) Then
                strerror = "Invoice Address 2 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFInvoiceAddress2.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFInvoiceAddress2.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFInvoiceAddress3.Text) And Me.TxtIFInvoiceAddress3.Text <> "" Then
            If Not IsNumeric(Me.TxtIFInvoiceAddress3.Text) Then
                strerror = "Invoice Address 3 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFInvoiceAddress3.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFInvoiceAddress3.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFInvoiceAddress4.Text) And Me.TxtIFInvoiceAddress4.Text <> "" Then
            If Not IsNumeric(Me.TxtIFInvoiceAddress4.Text) Then
                strerror = "Invoice Address 4 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFInvoiceAddress4.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFInvoiceAddress4.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFInvoiceAddress5.Text) And Me.TxtIFInvoiceAddress5.Text <> "" Then
            If Not IsNumeric(Me.TxtIFInvoiceAddress5.Text) Then
                strerror = "Invoice Address 5 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFInvoiceAddress5.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFInvoiceAddress5.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFInvoiceAddress6.Text) And Me.TxtIFInvoiceAddress6.Text <> "" Then
            If Not IsNumeric(Me.TxtIFInvoiceAddress6.Text) Then
                strerror = "Invoice Address 6 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFInvoiceAddress6.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFInvoiceAddress6.Text))) + 1))
            End If
        End If
        ' Invoice-or-credit is the second mandatory box. A blank fails immediately with no dialog,
        ' and a numeric value is tallied.
        If Not IsDBNull(Me.TxtIFInvoiceOrCredit.Text) And Me.TxtIFInvoiceOrCredit.Text <> "" Then
            If Not IsNumeric(Me.TxtIFInvoiceOrCredit.Text) Then
                strerror = "Invoice Or Credit location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFInvoiceOrCredit.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFInvoiceOrCredit.Text))) + 1))
            End If
        Else
            strerror = "Invoice or Credit location must be supplied "
            GoTo ResetDataObject
        End If
        ' The line-level boxes from here to line units are optional and tallied, except line
        ' quantity, which is mandatory, and unit price, which asks before accepting a blank.
        If Not IsDBNull(Me.TxtIFLineComment1.Text) And Me.TxtIFLineComment1.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineComment1.Text) Then
                strerror = "Line Comment 1 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineComment1.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineComment1.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineComment2.Text) And Me.TxtIFLineComment2.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineComment2.Text) Then
                strerror = "Line Comment 2 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineComment2.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineComment2.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineDescription.Text) And Me.TxtIFLineDescription.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineDescription.Text) Then
                strerror = "Line Description location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineDescription.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineDescription.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineDepartment.Text) And Me.TxtIFLineDepartment.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineDepartment.Text) Then
                strerror = "Line Department location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineDepartment.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineDepartment.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineDetails.Text) And Me.TxtIFLineDetails.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineDetails.Text) Then
                strerror = "Line Details location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineDetails.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineDetails.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineDiscountPercentage.Text) And Me.TxtIFLineDiscountPercentage.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineDiscountPercentage.Text) Then
                strerror = "Line Discount % location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineDiscountPercentage.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineDiscountPercentage.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineDiscountValue.Text) And Me.TxtIFLineDiscountValue.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineDiscountValue.Text) Then
                strerror = "Line Discount Value location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineDiscountValue.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineDiscountValue.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineJobRefLineInfo.Text) And Me.TxtIFLineJobRefLineInfo.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineJobRefLineInfo.Text) Then
                strerror = "Line Job Ref/Line Info location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineJobRefLineInfo.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineJobRefLineInfo.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineNominalCode.Text) And Me.TxtIFLineNominalCode.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineNominalCode.Text) Then
                strerror = "Line Nominal Code location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineNominalCode.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineNominalCode.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineOrderReference.Text) And Me.TxtIFLineOrderReference.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineOrderReference.Text) Then
                strerror = "Line order reference location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineOrderReference.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineOrderReference.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineProductCode.Text) And Me.TxtIFLineProductCode.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineProductCode.Text) Then
                strerror = "Line product code location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineProductCode.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineProductCode.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineProject.Text) And Me.TxtIFLineProject.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineProject.Text) Then
                strerror = "Line Project location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineProject.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineProject.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineQuantity.Text) And Me.TxtIFLineQuantity.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineQuantity.Text) Then
                strerror = "Line quantity location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineQuantity.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineQuantity.Text))) + 1))
            End If
        Else
            ' Line quantity is the third mandatory box. A blank fails outright, even though every
            ' earlier box has already passed.
            strerror = "Line Quantity location must be supplied "
            GoTo ResetDataObject
        End If
        If Not IsDBNull(Me.TxtIFLineUnitPrice.Text) And Me.TxtIFLineUnitPrice.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineUnitPrice.Text) Then
                strerror = "Line Unit Price location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineUnitPrice.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineUnitPrice.Text))) + 1))
            End If
        Else
            ' A blank unit price is accepted only if the user agrees to the pricing alternative
            ' offered in this dialog. Answering No fails with the "must be supplied" message.
            Dim num As Integer = CInt(MsgBox("Unit Price not supplied, take pricing from Sage?", MsgBoxStyle.YesNo, "confirm price"))
            If num = MsgBoxResult.No Then
                strerror = "Line Unit Price location must be supplied "
                GoTo ResetDataObject
            End If
        End If
        ' From here on, IsDBNull is given the TextBox control itself rather than its Text. A
        ' control is not DBNull either, so the test still reduces to "Text is not empty".
        If Not IsDBNull(Me.TxtIFLineUnits) And Me.TxtIFLineUnits.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineUnits.Text) Then
                strerror = "Line units location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineUnits.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineUnits.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineVATCode) And Me.TxtIFLineVATCode.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineVATCode.Text) Then
                strerror = "Line VAT code location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineVATCode.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineVATCode.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFLineVATValue) And Me.TxtIFLineVATValue.Text <> "" Then
            If Not IsNumeric(Me.TxtIFLineVATValue.Text) Then
                strerror = "Line VAt value location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFLineVATValue.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFLineVATValue.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFNotes1) And Me.TxtIFNotes1.Text <> "" Then
            If Not IsNumeric(Me.TxtIFNotes1.Text) Then
                strerror = "Notes 1 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFNotes1.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFNotes1.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFNotes2) And Me.TxtIFNotes2.Text <> "" Then
            If Not IsNumeric(Me.TxtIFNotes2.Text) Then
                strerror = "Notes 2 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFNotes2.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFNotes2.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFNotes3) And Me.TxtIFNotes3.Text <> "" Then
            If Not IsNumeric(Me.TxtIFNotes3.Text) Then
                strerror = "Notes 3 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFNotes3.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFNotes3.Text))) + 1))
            End If
        End If
        ' The order number, payment and settlement boxes that follow are optional and tallied.
        ' Like every box, a value outside 0 to 400 is caught by the BadPosition handler.
        If Not IsDBNull(Me.TxtIFOrderNumber) And Me.TxtIFOrderNumber.Text <> "" Then
            If Not IsNumeric(Me.TxtIFOrderNumber.Text) Then
                strerror = "Order Number Location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFOrderNumber.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFOrderNumber.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFPaymentAmount) And Me.TxtIFPaymentAmount.Text <> "" Then
            If Not IsNumeric(Me.TxtIFPaymentAmount.Text) Then
                strerror = "Payment Amount location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFPaymentAmount.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFPaymentAmount.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFPaymentBankAccount) And Me.TxtIFPaymentBankAccount.Text <> "" Then
            If Not IsNumeric(Me.TxtIFPaymentBankAccount.Text) Then
                strerror = "Payment Bank Account location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFPaymentBankAccount.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFPaymentBankAccount.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFPaymentReference) And Me.TxtIFPaymentReference.Text <> "" Then
            If Not IsNumeric(Me.TxtIFPaymentReference.Text) Then
                strerror = "Payment Reference location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFPaymentReference.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFPaymentReference.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFPaymentType) And Me.TxtIFPaymentType.Text <> "" Then
            If Not IsNumeric(Me.TxtIFPaymentType.Text) Then
                strerror = "Payment Type location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFPaymentType.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFPaymentType.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFSettlementDays) And Me.TxtIFSettlementDays.Text <> "" Then
            If Not IsNumeric(Me.TxtIFSettlementDays.Text) Then
                strerror = "Settlement Days location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFSettlementDays.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFSettlementDays.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFSettlementDiscPercentage) And Me.TxtIFSettlementDiscPercentage.Text <> "" Then
            If Not IsNumeric(Me.TxtIFSettlementDiscPercentage.Text) Then
                strerror = "Settlement Disc % location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFSettlementDiscPercentage.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFSettlementDiscPercentage.Text))) + 1))
            End If
        End If
        ' The three analysis boxes are the last fields tallied. Any clash among all tallied fields
        ' is detected only in the scan that follows, never while the boxes are being read.
        If Not IsDBNull(Me.TxtIFAnalysis1) And Me.TxtIFAnalysis1.Text <> "" Then
            If Not IsNumeric(Me.TxtIFAnalysis1.Text) Then
                strerror = "Analysis1 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFAnalysis1.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFAnalysis1.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFAnalysis2) And Me.TxtIFAnalysis2.Text <> "" Then
            If Not IsNumeric(Me.TxtIFAnalysis2.Text) Then
                strerror = "Analysis 2 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFAnalysis2.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFAnalysis2.Text))) + 1))
            End If
        End If
        If Not IsDBNull(Me.TxtIFAnalysis3) And Me.TxtIFAnalysis3.Text <> "" Then
            If Not IsNumeric(Me.TxtIFAnalysis3.Text) Then
                strerror = "Analysis 3 location must be numeric or blank "
                GoTo ResetDataObject
            Else
                numArray1(CInt(Me.TxtIFAnalysis3.Text)) = CStr((CDbl(numArray1(CInt(Me.TxtIFAnalysis3.Text))) + 1))
            End If
        End If
        ' The scan runs only when every box has passed. It checks columns 1 to 400 in ascending
        ' order and stops at the first slot whose tally is above 1, so only the lowest clashing
        ' column is named. For example, with account and invoice number both at 5, and date and
        ' courier both at 9, the message names 5. After column 5 is fixed, the next run names 9.
        Dim num1 As Integer = 1
        Do
            If CDbl(numArray1(num1)) > 1 Then
                ' CStr(num1) places the plain column number at the start of the message, for
                ' example "5 has been assigned to more than one field". This overwrites the empty
                ' success value.
                strerror = CStr(num1) & " has been assigned to more than one field"
                Exit Do
            Else
                num1 = (num1 + 1)
            End If
        Loop While num1 <= 400
        ' This jump skips the BadPosition block, so a success result or a duplicate message is
        ' returned as set and is not replaced by the range message.
        GoTo ResetDataObject
' Execution reaches this point only through the error handler, for any runtime error after On
' Error GoTo BadPosition. The message blames the column position whatever the cause, whether an
' index outside 0 to 400 or an overflow in CInt.
BadPosition:
        strerror = "Column positions must be between 0 and 400 "
        ' Resume with a label clears the pending error before continuing at the shared exit. The
        ' function therefore returns the range message normally instead of raising the error to
        ' the caller.
        Resume ResetDataObject
' Every exit, whether pass or fail, lands here. FrmObteTra.oBankRecord is therefore set to Nothing
' on each call regardless of the outcome.
ResetDataObject:
        ' This turns off the local handler, so any error raised by the steps below reaches the
        ' caller rather than jumping back to BadPosition.
        On Error GoTo 0
        FrmObteTra.oBankRecord = Nothing
        ' Returns "" when every check passed, or otherwise the single message set above. The
        ' declared type is Object, but the value is always the String built in this function.
        Return strerror
    End Function

End Class
