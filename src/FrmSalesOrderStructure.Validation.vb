' Checks the field locations typed into this form's text boxes, where each box holds a column
' position meant to lie between 1 and 400. fValidateIFFields walks the boxes in a fixed order,
' stops at the first failure and returns that message as a string; an empty result means every
' check passed. Each filled-in position is tallied in an array indexed by position, so that once
' all per-field checks pass, a final scan can report any position claimed by two tallied fields.
' Some blank boxes are errors outright, some are accepted only after the user answers Yes to a
' confirmation box, and the rest are optional. Every exit path goes through End_Function, which
' clears oBankRecord on the FrmObteTra default form before returning.
Partial Public Class FrmSalesOrderStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' strerror is passed ByVal, so the caller's variable is never changed and the message reaches
    ''' the caller only through the return value. Whatever value is passed in is overwritten at
    ''' once. Text box values are used directly as array indexes and strings are added to numbers,
    ''' which compiles only with Option Strict Off.
    ''' </summary>
    Private Function fValidateIFFields(ByVal strerror As Object) As Object
        ' Holds the tally of how many counted fields claim each position, indexed by position. An
        ' upper bound of 400 gives elements 0 to 400. The counts are held as strings such as "0"
        ' or "2" and are converted to numbers implicitly whenever they are incremented or
        ' compared.
        Dim intValidate(400) As String
        Dim i As Integer
        ' Seeds positions 1 to 400 with zero. Element 0 keeps its default of Nothing, and the
        ' duplicate scan at the end never reads it.
        For i = 1 To 400
            intValidate(i) = 0
        Next
        strerror = ""
        ' From here on, any run-time error jumps to Bad_Position and skips the remaining checks.
        ' That includes an index outside 0 to 400, a position too large to convert to Integer, or
        ' a failure inside a MsgBox call.
        On Error GoTo Bad_Position
        If IsDBNull(TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            GoTo End_Function
        End If
        ' The heading-lines count is required and must pass IsNumeric. It is never tallied and has
        ' no range check, so it may equal a field position, and values such as "1.5" or "-2" pass
        ' here.
        If TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            GoTo End_Function
        End If
        ' IsNumeric accepts signs, decimals and surrounding spaces, so this rejects only text that
        ' cannot be read as a number at all.
        If Not IsNumeric(TxtNoOfHeadingLines.Text) Then
            strerror = "No of heading lines must be numeric"
            GoTo End_Function
        End If
        ' Every per-field block follows this pattern. Text is a String, so which branch runs
        ' depends only on whether the box is empty. A non-empty box must pass IsNumeric, then its
        ' text is converted to an Integer index and that position's tally goes up by one. The
        ' account location is one of three fields where a blank box is an error outright.
        If Not IsDBNull(TxtIFAccountReference.Text) And TxtIFAccountReference.Text <> "" Then
            If Not IsNumeric(TxtIFAccountReference.Text) Then
                strerror = "Customer Account location must be numeric or blank "
                GoTo End_Function
            End If
            ' Worked example: a box holding "7" raises intValidate(7) from "0" to "1". A second
            ' counted field also set to 7 makes it "2", which the final scan reports. Text such as
            ' "2.6" still passes IsNumeric and is rounded to index 3 by the Integer conversion.
            intValidate(TxtIFAccountReference.Text) = intValidate(TxtIFAccountReference.Text) + 1
        Else
            strerror = "Customer Account location must be supplied "
            GoTo End_Function
        End If
        ' Carriage department is optional, like most of the later fields. A blank box leaves the
        ' tally untouched and validation moves on to the next box.
        If Not IsDBNull(TxtIFCarriageDepartment.Text) And TxtIFCarriageDepartment.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageDepartment.Text) Then
                strerror = "Carriage Department location must be numeric or blank "
                GoTo End_Function
            End If
            ' A position above 400 or below 0, for example "401", fails on this indexing. It is
            ' reported through Bad_Position with the general 1-to-400 message rather than a
            ' message naming the field.
            intValidate(TxtIFCarriageDepartment.Text) = intValidate(TxtIFCarriageDepartment.Text) + 1
        Else

        End If
        ' Carriage net, nominal code, VAT code and VAT value are each optional. Any of them that
        ' is filled in must hold a position that no other counted field uses.
        If Not IsDBNull(TxtIFCarriageNet.Text) And TxtIFCarriageNet.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageNet.Text) Then
                strerror = "Carriage Net location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFCarriageNet.Text) = intValidate(TxtIFCarriageNet.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFCarriageNominalCode.Text) And TxtIFCarriageNominalCode.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageNominalCode.Text) Then
                strerror = "Carriage nominal code location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFCarriageNominalCode.Text) = intValidate(TxtIFCarriageNominalCode.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFCarriageVATCode.Text) And TxtIFCarriageVATCode.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageVATCode.Text) Then
                strerror = "Carriage VAT Code location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFCarriageVATCode.Text) = intValidate(TxtIFCarriageVATCode.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFCarriageVATValue.Text) And TxtIFCarriageVATValue.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageVATValue.Text) Then
                strerror = "Carriage VAT value location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFCarriageVATValue.Text) = intValidate(TxtIFCarriageVATValue.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFConsignmentNo.Text) And TxtIFConsignmentNo.Text <> "" Then
            If Not IsNumeric(TxtIFConsignmentNo.Text) Then
                strerror = "Consignment location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFConsignmentNo.Text) = intValidate(TxtIFConsignmentNo.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFCourier.Text) And TxtIFCourier.Text <> "" Then
            If Not IsNumeric(TxtIFCourier.Text) Then
                strerror = "Courier  location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFCourier.Text) = intValidate(TxtIFCourier.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFCustomerContact.Text) And TxtIFCustomerContact.Text <> "" Then
            If Not IsNumeric(TxtIFCustomerContact.Text) Then
                strerror = "Customer Contact location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFCustomerContact.Text) = intValidate(TxtIFCustomerContact.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFCustomerOrderNo.Text) And TxtIFCustomerOrderNo.Text <> "" Then
            If Not IsNumeric(TxtIFCustomerOrderNo.Text) Then
                strerror = "Customer Order No location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFCustomerOrderNo.Text) = intValidate(TxtIFCustomerOrderNo.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFCustomerTelephoneNo.Text) And TxtIFCustomerTelephoneNo.Text <> "" Then
            If Not IsNumeric(TxtIFCustomerTelephoneNo.Text) Then
                strerror = "Customer Telephone location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFCustomerTelephoneNo.Text) = intValidate(TxtIFCustomerTelephoneNo.Text) + 1
        Else

        End If
        ' A date location that is supplied is tallied like any other field. Only the blank case
        ' differs, and it is handled by the prompt below.
        If Not IsDBNull(TxtIFDate.Text) And TxtIFDate.Text <> "" Then
            If Not IsNumeric(TxtIFDate.Text) Then
                strerror = "Date location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDate.Text) = intValidate(TxtIFDate.Text) + 1
        Else
            ' A blank date location is allowed only after the user answers Yes to using today's
            ' date; No turns the blank into an error. The prompt appears before later fields are
            ' checked, so a Yes here can still be followed by an error further down, after the
            ' user has already answered.
            If MsgBox("Confirm taking todays date as transaction date?", MsgBoxStyle.YesNo, "Confirm Date") = MsgBoxResult.No Then
                strerror = "Date location must be supplied "
                GoTo End_Function
            End If
        End If
        ' The six delivery address lines are independent: any may be blank. Filled lines need not
        ' be consecutive or in ascending column order; they only need to differ from every other
        ' counted field.
        If Not IsDBNull(TxtIFDeliveryAddress1.Text) And TxtIFDeliveryAddress1.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress1.Text) Then
                strerror = "Delivery address 1 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDeliveryAddress1.Text) = intValidate(TxtIFDeliveryAddress1.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress2.Text) And TxtIFDeliveryAddress2.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress2.Text) Then
                strerror = "Delivery address 2 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDeliveryAddress2.Text) = intValidate(TxtIFDeliveryAddress2.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress3.Text) And TxtIFDeliveryAddress3.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress3.Text) Then
                strerror = "Delivery address 3 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDeliveryAddress3.Text) = intValidate(TxtIFDeliveryAddress3.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress4.Text) And TxtIFDeliveryAddress4.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress4.Text) Then
                strerror = "Delivery address 4 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDeliveryAddress4.Text) = intValidate(TxtIFDeliveryAddress4.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress5.Text) And TxtIFDeliveryAddress5.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress5.Text) Then
                strerror = "Delivery address 5 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDeliveryAddress5.Text) = intValidate(TxtIFDeliveryAddress5.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress6.Text) And TxtIFDeliveryAddress6.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress6.Text) Then
                strerror = "Delivery address 6 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDeliveryAddress6.Text) = intValidate(TxtIFDeliveryAddress6.Text) + 1
        Else

        End If
        ' Due date here and line due date further down are separate tallied positions. They are
        ' related to the date location only through the shared duplicate rule.
        If Not IsDBNull(TxtIFDueDate.Text) And TxtIFDueDate.Text <> "" Then
            If Not IsNumeric(TxtIFDueDate.Text) Then
                strerror = "Due date location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDueDate.Text) = intValidate(TxtIFDueDate.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFDUNSNumber.Text) And TxtIFDUNSNumber.Text <> "" Then
            If Not IsNumeric(TxtIFDUNSNumber.Text) Then
                strerror = "DUNS Number location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFDUNSNumber.Text) = intValidate(TxtIFDUNSNumber.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFFormat.Text) And TxtIFFormat.Text <> "" Then
            If Not IsNumeric(TxtIFFormat.Text) Then
                strerror = "Format location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFFormat.Text) = intValidate(TxtIFFormat.Text) + 1
        Else
            ' A blank format location follows the same confirmation rule: Yes continues with the
            ' box blank, and No returns the must-be-supplied message.
            If MsgBox("Confirm format blank, default to product ?", MsgBoxStyle.YesNo, "Confirm Format") = MsgBoxResult.No Then
                strerror = "Format location must be supplied "
                GoTo End_Function
            End If
        End If
        ' The global department, details, nominal code and tax code locations are optional and are
        ' tallied like the line fields.
        If Not IsDBNull(TxtIFGlobalDepartment.Text) And TxtIFGlobalDepartment.Text <> "" Then
            If Not IsNumeric(TxtIFGlobalDepartment.Text) Then
                strerror = "Global Department must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFGlobalDepartment.Text) = intValidate(TxtIFGlobalDepartment.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFGlobalDetails.Text) And TxtIFGlobalDetails.Text <> "" Then
            If Not IsNumeric(TxtIFGlobalDetails.Text) Then
                strerror = "Global Details must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFGlobalDetails.Text) = intValidate(TxtIFGlobalDetails.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFGlobalNLCode.Text) And TxtIFGlobalNLCode.Text <> "" Then
            If Not IsNumeric(TxtIFGlobalNLCode.Text) Then
                strerror = "Global NL Code must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFGlobalNLCode.Text) = intValidate(TxtIFGlobalNLCode.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFGlobalTaxCode.Text) And TxtIFGlobalTaxCode.Text <> "" Then
            If Not IsNumeric(TxtIFGlobalTaxCode.Text) Then
                strerror = "Global TAx Code must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFGlobalTaxCode.Text) = intValidate(TxtIFGlobalTaxCode.Text) + 1
        Else

        End If
        ' Grouping positions are checked for being numeric but are never added to the tally. A
        ' grouping column may therefore share a position with another field without triggering the
        ' duplicate message; for example, Grouping 1 = 4 with Courier = 4 passes. They are never
        ' used as an index either, so a value such as 500 does not reach the range trap.
        If Not IsDBNull(TxtIFGrouping1.Text) And TxtIFGrouping1.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping1.Text) Then
                strerror = "grouping 1 location must be numeric or blank "
                GoTo End_Function
            End If
        Else
            ' With grouping 1 blank, the user must confirm treating each line as its own
            ' transaction. Groupings 2 to 5 may be blank without any prompt.
            If MsgBox("No grouping supplied - take each line as separate transaction ?", MsgBoxStyle.YesNo, "Confirm Format") = MsgBoxResult.No Then
                strerror = "Grouping 1 must be supplied "
                GoTo End_Function
            End If
        End If
        If Not IsDBNull(TxtIFGrouping2.Text) And TxtIFGrouping2.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping2.Text) Then
                strerror = "grouping 2 location must be numeric or blank "
                GoTo End_Function
            End If
        Else

        End If
        If Not IsDBNull(TxtIFGrouping3.Text) And TxtIFGrouping3.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping3.Text) Then
                strerror = "grouping 3 location must be numeric or blank "
                GoTo End_Function
            End If
        Else

        End If
        If Not IsDBNull(TxtIFGrouping4.Text) And TxtIFGrouping4.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping4.Text) Then
                strerror = "grouping 4 location must be numeric or blank "
                GoTo End_Function
            End If
        Else

        End If
        If Not IsDBNull(TxtIFGrouping5.Text) And TxtIFGrouping5.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping5.Text) Then
                strerror = "grouping 5 location must be numeric or blank "
                GoTo End_Function
            End If
        Else

        End If
        ' The invoice address lines mirror the delivery address block. A delivery line and an
        ' invoice line set to the same position collide in the tally.
        If Not IsDBNull(TxtIFInvoiceAddress1.Text) And TxtIFInvoiceAddress1.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress1.Text) Then
                strerror = "Invoice Address 1 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFInvoiceAddress1.Text) = intValidate(TxtIFInvoiceAddress1.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress2.Text) And TxtIFInvoiceAddress2.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress2.Text) Then
                strerror = "Invoice Address 2 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFInvoiceAddress2.Text) = intValidate(TxtIFInvoiceAddress2.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress3.Text) And TxtIFInvoiceAddress3.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress3.Text) Then
                strerror = "Invoice Address 3 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFInvoiceAddress3.Text) = intValidate(TxtIFInvoiceAddress3.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress4.Text) And TxtIFInvoiceAddress4.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress4.Text) Then
                strerror = "Invoice Address 4 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFInvoiceAddress4.Text) = intValidate(TxtIFInvoiceAddress4.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress5.Text) And TxtIFInvoiceAddress5.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress5.Text) Then
                strerror = "Invoice Address 5 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFInvoiceAddress5.Text) = intValidate(TxtIFInvoiceAddress5.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress6.Text) And TxtIFInvoiceAddress6.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress6.Text) Then
                strerror = "Invoice Address 6 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFInvoiceAddress6.Text) = intValidate(TxtIFInvoiceAddress6.Text) + 1
        Else

        End If

        ' This is the second location that is mandatory without a prompt. Its messages call it
        ' Invoice or Credit.
        If Not IsDBNull(TxtIFOrderOrProforma.Text) And TxtIFOrderOrProforma.Text <> "" Then
            If Not IsNumeric(TxtIFOrderOrProforma.Text) Then
                strerror = "Invoice Or Credit location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFOrderOrProforma.Text) = intValidate(TxtIFOrderOrProforma.Text) + 1
        Else
            strerror = "Invoice or Credit location must be supplied "
            GoTo End_Function
        End If
        ' The line-level locations from here down to settlement discount are optional and tallied,
        ' except line quantity, which must be supplied.
        If Not IsDBNull(TxtIFLineComment1.Text) And TxtIFLineComment1.Text <> "" Then
            If Not IsNumeric(TxtIFLineComment1.Text) Then
                strerror = "Line Comment 1 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineComment1.Text) = intValidate(TxtIFLineComment1.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineComment2.Text) And TxtIFLineComment2.Text <> "" Then
            If Not IsNumeric(TxtIFLineComment2.Text) Then
                strerror = "Line Comment 2 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineComment2.Text) = intValidate(TxtIFLineComment2.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineDescription.Text) And TxtIFLineDescription.Text <> "" Then
            If Not IsNumeric(TxtIFLineDescription.Text) Then
                strerror = "Line Description location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineDescription.Text) = intValidate(TxtIFLineDescription.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineDepartment.Text) And TxtIFLineDepartment.Text <> "" Then
            If Not IsNumeric(TxtIFLineDepartment.Text) Then
                strerror = "Line Department location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineDepartment.Text) = intValidate(TxtIFLineDepartment.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineDueDate.Text) And TxtIFLineDueDate.Text <> "" Then
            If Not IsNumeric(TxtIFLineDueDate.Text) Then
                strerror = "Line Due Date location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineDueDate.Text) = intValidate(TxtIFLineDueDate.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineDetails.Text) And TxtIFLineDetails.Text <> "" Then
            If Not IsNumeric(TxtIFLineDetails.Text) Then
                strerror = "Line Details location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineDetails.Text) = intValidate(TxtIFLineDetails.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineDiscountPercentage.Text) And TxtIFLineDiscountPercentage.Text <> "" Then
            If Not IsNumeric(TxtIFLineDiscountPercentage.Text) Then
                strerror = "Line Discount % location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineDiscountPercentage.Text) = intValidate(TxtIFLineDiscountPercentage.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineDiscountValue.Text) And TxtIFLineDiscountValue.Text <> "" Then
            If Not IsNumeric(TxtIFLineDiscountValue.Text) Then
                strerror = "Line Discount Value location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineDiscountValue.Text) = intValidate(TxtIFLineDiscountValue.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineJobRefLineInfo.Text) And TxtIFLineJobRefLineInfo.Text <> "" Then
            If Not IsNumeric(TxtIFLineJobRefLineInfo.Text) Then
                strerror = "Line Job Ref/Line Info location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineJobRefLineInfo.Text) = intValidate(TxtIFLineJobRefLineInfo.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineNominalCode.Text) And TxtIFLineNominalCode.Text <> "" Then
            If Not IsNumeric(TxtIFLineNominalCode.Text) Then
                strerror = "Line Nominal Code location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineNominalCode.Text) = intValidate(TxtIFLineNominalCode.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineOrderReference.Text) And TxtIFLineOrderReference.Text <> "" Then
            If Not IsNumeric(TxtIFLineOrderReference.Text) Then
                strerror = "Line order reference location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineOrderReference.Text) = intValidate(TxtIFLineOrderReference.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineProductCode.Text) And TxtIFLineProductCode.Text <> "" Then
            If Not IsNumeric(TxtIFLineProductCode.Text) Then
                strerror = "Line product code location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineProductCode.Text) = intValidate(TxtIFLineProductCode.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineProject.Text) And TxtIFLineProject.Text <> "" Then
            If Not IsNumeric(TxtIFLineProject.Text) Then
                strerror = "Line Project location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineProject.Text) = intValidate(TxtIFLineProject.Text) + 1
        Else

        End If

        ' Line quantity is the last location that is mandatory without a prompt. Reaching it means
        ' the account and order-or-proforma locations were both supplied.
        If Not IsDBNull(TxtIFLineQuantity.Text) And TxtIFLineQuantity.Text <> "" Then
            If Not IsNumeric(TxtIFLineQuantity.Text) Then
                strerror = "Line quantity location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineQuantity.Text) = intValidate(TxtIFLineQuantity.Text) + 1
        Else
            strerror = "Line Quantity location must be supplied "
            GoTo End_Function
        End If
        If Not IsDBNull(TxtIFLineUnitPrice.Text) And TxtIFLineUnitPrice.Text <> "" Then
            If Not IsNumeric(TxtIFLineUnitPrice.Text) Then
                strerror = "Line Unit Price location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineUnitPrice.Text) = intValidate(TxtIFLineUnitPrice.Text) + 1
        Else
            ' A blank unit price location is accepted only after the user answers Yes to the
            ' pricing prompt. No returns the must-be-supplied message.
            If MsgBox("Unit Price not supplied, take pricing from Sage?", MsgBoxStyle.YesNo, "confirm price") = MsgBoxResult.No Then
                strerror = "Line Unit Price location must be supplied "
                GoTo End_Function
            End If
        End If
        ' From here on, IsDBNull receives the text box itself rather than its Text. The control is
        ' not DBNull either, so again only the empty-text test decides. Line units has no Else
        ' branch, which has the same effect as the empty Else blocks elsewhere.
        If Not IsDBNull(TxtIFLineUnits) And TxtIFLineUnits.Text <> "" Then
            If Not IsNumeric(TxtIFLineUnits.Text) Then
                strerror = "Line units location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineUnits.Text) = intValidate(TxtIFLineUnits.Text) + 1
        End If
        If Not IsDBNull(TxtIFLineVATCode) And TxtIFLineVATCode.Text <> "" Then
            If Not IsNumeric(TxtIFLineVATCode.Text) Then
                strerror = "Line VAT code location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineVATCode.Text) = intValidate(TxtIFLineVATCode.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFLineVATValue) And TxtIFLineVATValue.Text <> "" Then
            If Not IsNumeric(TxtIFLineVATValue.Text) Then
                strerror = "Line VAt value location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFLineVATValue.Text) = intValidate(TxtIFLineVATValue.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFNotes1) And TxtIFNotes1.Text <> "" Then
            If Not IsNumeric(TxtIFNotes1.Text) Then
                strerror = "Notes 1 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFNotes1.Text) = intValidate(TxtIFNotes1.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFNotes2) And TxtIFNotes2.Text <> "" Then
            If Not IsNumeric(TxtIFNotes2.Text) Then
                strerror = "Notes 2 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFNotes2.Text) = intValidate(TxtIFNotes2.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFNotes3) And TxtIFNotes3.Text <> "" Then
            If Not IsNumeric(TxtIFNotes3.Text) Then
                strerror = "Notes 3 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFNotes3.Text) = intValidate(TxtIFNotes3.Text) + 1
        Else

        End If
        ' The invoice-reference box is reported as the order number location in its error message.
        If Not IsDBNull(TxtIFInvoiceReference) And TxtIFInvoiceReference.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceReference.Text) Then
                strerror = "Order Number Location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFInvoiceReference.Text) = intValidate(TxtIFInvoiceReference.Text) + 1
        Else

        End If
        ' Payment amount, bank account, reference and type are each optional and checked on their
        ' own. Nothing requires them to be filled in together.
        If Not IsDBNull(TxtIFPaymentAmount) And TxtIFPaymentAmount.Text <> "" Then
            If Not IsNumeric(TxtIFPaymentAmount.Text) Then
                strerror = "Payment Amount location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFPaymentAmount.Text) = intValidate(TxtIFPaymentAmount.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFPaymentBankAccount) And TxtIFPaymentBankAccount.Text <> "" Then
            If Not IsNumeric(TxtIFPaymentBankAccount.Text) Then
                strerror = "Payment Bank Account location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFPaymentBankAccount.Text) = intValidate(TxtIFPaymentBankAccount.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFPaymentReference) And TxtIFPaymentReference.Text <> "" Then
            If Not IsNumeric(TxtIFPaymentReference.Text) Then
                strerror = "Payment Reference location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFPaymentReference.Text) = intValidate(TxtIFPaymentReference.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFPaymentType) And TxtIFPaymentType.Text <> "" Then
            If Not IsNumeric(TxtIFPaymentType.Text) Then
                strerror = "Payment Type location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFPaymentType.Text) = intValidate(TxtIFPaymentType.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFSettlementDays) And TxtIFSettlementDays.Text <> "" Then
            If Not IsNumeric(TxtIFSettlementDays.Text) Then
                strerror = "Settlement Days location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFSettlementDays.Text) = intValidate(TxtIFSettlementDays.Text) + 1
        Else

        End If
        If Not IsDBNull(TxtIFSettlementDiscPercentage) And TxtIFSettlementDiscPercentage.Text <> "" Then
            If Not IsNumeric(TxtIFSettlementDiscPercentage.Text) Then
                strerror = "Settlement Disc % location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(TxtIFSettlementDiscPercentage.Text) = intValidate(TxtIFSettlementDiscPercentage.Text) + 1
        Else

        End If
        ' The three analysis boxes are the last tallied fields. An index error raised here still
        ' goes to Bad_Position.
        If Not IsDBNull(txtIFAnalysis1) And txtIFAnalysis1.Text <> "" Then
            If Not IsNumeric(txtIFAnalysis1.Text) Then
                strerror = "Analysis1 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(txtIFAnalysis1.Text) = intValidate(txtIFAnalysis1.Text) + 1
        Else

        End If
        If Not IsDBNull(txtIFAnalysis2) And txtIFAnalysis2.Text <> "" Then
            If Not IsNumeric(txtIFAnalysis2.Text) Then
                strerror = "Analysis 2 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(txtIFAnalysis2.Text) = intValidate(txtIFAnalysis2.Text) + 1
        Else

        End If
        If Not IsDBNull(txtIFAnalysis3) And txtIFAnalysis3.Text <> "" Then
            If Not IsNumeric(txtIFAnalysis3.Text) Then
                strerror = "Analysis 3 location must be numeric or blank "
                GoTo End_Function
            End If
            intValidate(txtIFAnalysis3.Text) = intValidate(txtIFAnalysis3.Text) + 1
        Else

        End If
        ' The duplicate scan runs only once every field has passed its own checks. It walks
        ' positions upward and stops at the first count above one, so only the lowest shared
        ' position is reported. For example, positions 5 and 9 both doubled gives "5 has been
        ' assigned to more than one field".
        For i = 1 To 400
            ' Each element is a numeric string, so the comparison with 1 converts it back to a
            ' number before comparing.
            If intValidate(i) > 1 Then
                strerror = i & " has been assigned to more than one field"
                Exit For
            End If
        Next
        ' Jumps past Bad_Position so that the duplicate message, or an empty string, reaches
        ' End_Function unchanged.
        GoTo End_Function
Bad_Position:
        ' Reached only through On Error, which happens at a tally or prompt line before any field
        ' message has been set. This general message becomes the result.
        strerror = "Column positions must be between 1 and 400 "
End_Function:
        ' Runs on every call regardless of the outcome. My.Forms refers to the default instance of
        ' FrmObteTra, which Visual Basic creates on first access if it does not already exist.
        My.Forms.FrmObteTra.oBankRecord = Nothing
        ' An empty string means every check passed. Any other value is the first failure found,
        ' worded for display to the user.
        Return strerror
    End Function
End Class
