' Validates the column layout entered on this form for reading an input file, where each text box
' holds the column number at which one input field is found. It returns an empty string when the
' layout is usable, or a message naming the first problem found. Fields are checked one at a time
' in a fixed order: each must be blank or numeric, a few are required, and three blanks ask the
' user for a Yes/No decision instead of failing outright. Each accepted column number is tallied
' in a 90-slot array, and a final pass reports the lowest column claimed by more than one field. A
' column number that falls outside the array jumps to an error handler that returns a range
' message, and before returning the method sets the oBankRecord member of FrmObteTra to Nothing.
Partial Public Class frmPurchaseOrderStructureZ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' strerror is passed ByVal, so assigning it here never reaches the caller; the message travels
    ''' only through the return value. The return type is not declared, so the caller receives it as
    ''' Object.
    ''' </summary>
    Private Function fValidateIFFields(ByVal strerror)
        ' This is the tally of how many fields point at each column, indexed by column number. It
        ' is declared String, so each increment converts the stored text to a number, adds one and
        ' stores the result back as text: "0" becomes "1", then "2".
        Dim curFieldCount(90) As String
        ' Any runtime error from here to errend jumps to badpos. The case its message describes is
        ' a column number used as an index beyond the array bounds, such as 95.
        On Error GoTo badpos

        ' Every column's tally starts at zero, so the increments below count from a known value
        ' and the final scan compares real counts.
        For intCount = 1 To 90
            curFieldCount(intCount) = 0
        Next
        ' An empty strerror is the success signal. Each failing check overwrites it and jumps
        ' straight to errend, so only the first problem found is reported and later fields are
        ' never examined.
        strerror = ""
        ' The number of heading lines must be present and numeric. It is a count rather than a
        ' column, so it is never added to the tally and cannot clash with a field location.
        If IsDBNull(TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            GoTo errend
        End If
        ' An empty box fails here with the numeric message rather than the "must specify" message
        ' above.
        If TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            GoTo errend
        End If
        If Not IsNumeric(TxtNoOfHeadingLines.Text) Then
            strerror = "No of heading lines must be numeric"
            GoTo errend
        End If
        ' The same pattern is used for each field from here on. Non-blank text must pass
        ' IsNumeric, and its value is then used directly as the index into curFieldCount, so "12"
        ' adds one to column 12. Customer account location is one of the required fields.
        If Not IsDBNull(TxtIFAccountReference.Text) And TxtIFAccountReference.Text <> "" Then
            If Not IsNumeric(TxtIFAccountReference.Text) Then
                strerror = "Customer Account location must be numeric or blank "
                GoTo errend
            Else
                ' The text is converted implicitly to an integer index. A value above 90 raises an
                ' out-of-range error, which badpos turns into the column-range message instead of
                ' this field's own message.
                curFieldCount(TxtIFAccountReference.Text) = curFieldCount(TxtIFAccountReference.Text) + 1
            End If
        Else
            ' A blank account location stops validation here, before any optional field is looked
            ' at.
            strerror = "Customer Account location must be supplied "
            GoTo errend
        End If
        ' Carriage department is optional: a blank leaves the tally unchanged. The empty Else
        ' branches in this and the following blocks mean the same for each optional field.
        If Not IsDBNull(TxtIFCarriageDepartment.Text) And TxtIFCarriageDepartment.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageDepartment.Text) Then
                strerror = "Carriage Department location must be numeric or blank "
                GoTo errend
            Else
                ' The carriage fields that follow each claim their own column. Two carriage values
                ' given the same number are not rejected here; they are caught only by the scan at
                ' the end.
                curFieldCount(TxtIFCarriageDepartment.Text) = curFieldCount(TxtIFCarriageDepartment.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFCarriageNet.Text) And TxtIFCarriageNet.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageNet.Text) Then
                strerror = "Carriage Net location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFCarriageNet.Text) = curFieldCount(TxtIFCarriageNet.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFCarriageNominalCode.Text) And TxtIFCarriageNominalCode.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageNominalCode.Text) Then
                strerror = "Carriage nominal code location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFCarriageNominalCode.Text) = curFieldCount(TxtIFCarriageNominalCode.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFCarriageVATCode.Text) And TxtIFCarriageVATCode.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageVATCode.Text) Then
                strerror = "Carriage VAT Code location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFCarriageVATCode.Text) = curFieldCount(TxtIFCarriageVATCode.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFCarriageVATValue.Text) And TxtIFCarriageVATValue.Text <> "" Then
            If Not IsNumeric(TxtIFCarriageVATValue.Text) Then
                strerror = "Carriage VAT value location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFCarriageVATValue.Text) = curFieldCount(TxtIFCarriageVATValue.Text) + 1
            End If
        Else
        End If

        ' Consignment, PO number and courier follow the optional pattern, each adding one to its
        ' own column's count.
        If Not IsDBNull(TxtIFConsignmentNo.Text) And TxtIFConsignmentNo.Text <> "" Then
            If Not IsNumeric(TxtIFConsignmentNo.Text) Then
                strerror = "Consignment location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFConsignmentNo.Text) = curFieldCount(TxtIFConsignmentNo.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFPONo.Text) And TxtIFPONo.Text <> "" Then
            If Not IsNumeric(TxtIFPONo.Text) Then
                strerror = "PO No  location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFPONo.Text) = curFieldCount(TxtIFPONo.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFCourier.Text) And TxtIFCourier.Text <> "" Then
            If Not IsNumeric(TxtIFCourier.Text) Then
                strerror = "Courier  location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFCourier.Text) = curFieldCount(TxtIFCourier.Text) + 1
            End If
        Else

        End If
        ' The message text for this field says "Customer Contact", so the user sees that wording
        ' when the value is not numeric.
        If Not IsDBNull(txtIFSupplierContact.Text) And txtIFSupplierContact.Text <> "" Then
            If Not IsNumeric(txtIFSupplierContact.Text) Then
                strerror = "Customer Contact location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(txtIFSupplierContact.Text) = curFieldCount(txtIFSupplierContact.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFSupplierOrderNo.Text) And TxtIFSupplierOrderNo.Text <> "" Then
            If Not IsNumeric(TxtIFSupplierOrderNo.Text) Then
                strerror = "Customer Order No location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFSupplierOrderNo.Text) = curFieldCount(TxtIFSupplierOrderNo.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFSupplierTelephoneNo.Text) And TxtIFSupplierTelephoneNo.Text <> "" Then
            If Not IsNumeric(TxtIFSupplierTelephoneNo.Text) Then
                strerror = "Customer Telephone location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFSupplierTelephoneNo.Text) = curFieldCount(TxtIFSupplierTelephoneNo.Text) + 1
            End If
        Else

        End If
        ' The date location is the first optional field with a fallback. When it is blank the user
        ' is asked whether today's date should be used.
        If Not IsDBNull(TxtIFDate.Text) And TxtIFDate.Text <> "" Then
            If Not IsNumeric(TxtIFDate.Text) Then
                strerror = "Date location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDate.Text) = curFieldCount(TxtIFDate.Text) + 1
            End If
        Else
            ' The prompt appears only if every earlier check passed. Answering No turns the blank
            ' date into an error; Yes leaves the date uncounted and carries on.
            If MsgBox("Confirm taking todays date as transaction date?", MsgBoxStyle.YesNo, "Confirm Date") = MsgBoxResult.No Then
                strerror = "Date location must be supplied "
                GoTo errend
            End If
        End If

        If Not IsDBNull(TxtIFDeliveryAddress1.Text) And TxtIFDeliveryAddress1.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress1.Text) Then
                strerror = "Delivery address 1 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDeliveryAddress1.Text) = curFieldCount(TxtIFDeliveryAddress1.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress2.Text) And TxtIFDeliveryAddress2.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress2.Text) Then
                strerror = "Delivery address 2 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDeliveryAddress2.Text) = curFieldCount(TxtIFDeliveryAddress2.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress3.Text) And TxtIFDeliveryAddress3.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress3.Text) Then
                strerror = "Delivery address 3 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDeliveryAddress3.Text) = curFieldCount(TxtIFDeliveryAddress3.Text) + 1
            End If
        Else

        End If

        If Not IsDBNull(TxtIFDeliveryAddress4.Text) And TxtIFDeliveryAddress4.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress4.Text) Then
                strerror = "Delivery address 4 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDeliveryAddress4.Text) = curFieldCount(TxtIFDeliveryAddress4.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress5.Text) And TxtIFDeliveryAddress5.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress5.Text) Then
                strerror = "Delivery address 5 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDeliveryAddress5.Text) = curFieldCount(TxtIFDeliveryAddress5.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFDeliveryAddress6.Text) And TxtIFDeliveryAddress6.Text <> "" Then
            If Not IsNumeric(TxtIFDeliveryAddress6.Text) Then
                strerror = "Delivery address 6 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDeliveryAddress6.Text) = curFieldCount(TxtIFDeliveryAddress6.Text) + 1
            End If
        Else

        End If
        ' The header due date is tallied separately from the line due date further down, so both
        ' may be set as long as their columns differ.
        If Not IsDBNull(TxtIFDueDate.Text) And TxtIFDueDate.Text <> "" Then
            If Not IsNumeric(TxtIFDueDate.Text) Then
                strerror = "Due date location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDueDate.Text) = curFieldCount(TxtIFDueDate.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFDUNSNumber.Text) And TxtIFDUNSNumber.Text <> "" Then
            If Not IsNumeric(TxtIFDUNSNumber.Text) Then
                strerror = "DUNS Number location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFDUNSNumber.Text) = curFieldCount(TxtIFDUNSNumber.Text) + 1
            End If
        Else

        End If
        ' The format location is validated like any other column; its value is not interpreted
        ' here.
        If Not IsDBNull(TxtIFFormat.Text) And TxtIFFormat.Text <> "" Then
            If Not IsNumeric(TxtIFFormat.Text) Then
                strerror = "Format location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFFormat.Text) = curFieldCount(TxtIFFormat.Text) + 1
            End If
        Else

        End If
        ' Grouping locations are only checked to be numeric and are never added to the tally. A
        ' grouping column may therefore share its number with a data field without tripping the
        ' duplicate check.
        If Not IsDBNull(TxtIFGrouping1.Text) And TxtIFGrouping1.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping1.Text) Then
                strerror = "grouping 1 location must be numeric or blank "
                GoTo errend
            End If
        Else
            ' With no first grouping, the user must accept treating each line as its own
            ' transaction. Answering No makes grouping 1 mandatory and ends validation.
            If MsgBox("No grouping supplied - take each line as separate transaction ?", MsgBoxStyle.YesNo, "Confirm Format") = MsgBoxResult.No Then
                strerror = "Grouping 1 must be supplied "
                GoTo errend
            End If

        End If
        ' Groupings 2 to 5 are optional and each is checked on its own. For example, grouping 3
        ' may be set while grouping 2 is blank, and nothing here requires grouping 1 to be filled
        ' first.
        If Not IsDBNull(TxtIFGrouping2.Text) And TxtIFGrouping2.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping2.Text) Then
                strerror = "grouping 2 location must be numeric or blank "
                GoTo errend
            End If
        Else

        End If
        If Not IsDBNull(TxtIFGrouping3.Text) And TxtIFGrouping3.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping3.Text) Then
                strerror = "grouping 3 location must be numeric or blank "
                GoTo errend
            End If
        Else

        End If
        If Not IsDBNull(TxtIFGrouping4.Text) And TxtIFGrouping4.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping4.Text) Then
                strerror = "grouping 4 location must be numeric or blank "
                GoTo errend
            End If
        Else

        End If
        If Not IsDBNull(TxtIFGrouping5.Text) And TxtIFGrouping5.Text <> "" Then
            If Not IsNumeric(TxtIFGrouping5.Text) Then
                strerror = "grouping 5 location must be numeric or blank "
                GoTo errend
            End If
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress1.Text) And TxtIFInvoiceAddress1.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress1.Text) Then
                strerror = "Invoice Address 1 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFInvoiceAddress1.Text) = curFieldCount(TxtIFInvoiceAddress1.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress2.Text) And TxtIFInvoiceAddress2.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress2.Text) Then
                strerror = "Invoice Address 2 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFInvoiceAddress2.Text) = curFieldCount(TxtIFInvoiceAddress2.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress3.Text) And TxtIFInvoiceAddress3.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress3.Text) Then
                strerror = "Invoice Address 3 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFInvoiceAddress3.Text) = curFieldCount(TxtIFInvoiceAddress3.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress4.Text) And TxtIFInvoiceAddress4.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress4.Text) Then
                strerror = "Invoice Address 4 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFInvoiceAddress4.Text) = curFieldCount(TxtIFInvoiceAddress4.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress5.Text) And TxtIFInvoiceAddress5.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress5.Text) Then
                strerror = "Invoice Address 5 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFInvoiceAddress5.Text) = curFieldCount(TxtIFInvoiceAddress5.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFInvoiceAddress6.Text) And TxtIFInvoiceAddress6.Text <> "" Then
            If Not IsNumeric(TxtIFInvoiceAddress6.Text) Then
                strerror = "Invoice Address 6 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFInvoiceAddress6.Text) = curFieldCount(TxtIFInvoiceAddress6.Text) + 1
            End If
        Else

        End If
        ' Line-level fields follow the same optional pattern. Below, only quantity and units are
        ' required, and unit price may be left blank only with the user's consent.
        If Not IsDBNull(TxtIFLineComment1.Text) And TxtIFLineComment1.Text <> "" Then
            If Not IsNumeric(TxtIFLineComment1.Text) Then
                strerror = "Line Comment 1 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineComment1.Text) = curFieldCount(TxtIFLineComment1.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineCostCode.Text) And TxtIFLineCostCode.Text <> "" Then
            If Not IsNumeric(TxtIFLineCostCode.Text) Then
                strerror = "Line Cost code location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineCostCode.Text) = curFieldCount(TxtIFLineCostCode.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFProject.Text) And TxtIFProject.Text <> "" Then
            If Not IsNumeric(TxtIFProject.Text) Then
                strerror = "Project location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFProject.Text) = curFieldCount(TxtIFProject.Text) + 1
            End If
        Else

        End If


        ' The header cost code and the line cost code are tallied in the same array. Giving both
        ' column 9, for instance, leaves curFieldCount(9) at 2, and the scan reports that column.
        If Not IsDBNull(TxtIFCostCode.Text) And TxtIFCostCode.Text <> "" Then
            If Not IsNumeric(TxtIFCostCode.Text) Then
                strerror = "Cost code location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFCostCode.Text) = curFieldCount(TxtIFCostCode.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineComment2.Text) And TxtIFLineComment2.Text <> "" Then
            If Not IsNumeric(TxtIFLineComment2.Text) Then
                strerror = "Line Comment 2 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineComment2.Text) = curFieldCount(TxtIFLineComment2.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineDescription.Text) And TxtIFLineDescription.Text <> "" Then
            If Not IsNumeric(TxtIFLineDescription.Text) Then
                strerror = "Line Description location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineDescription.Text) = curFieldCount(TxtIFLineDescription.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineDepartment.Text) And TxtIFLineDepartment.Text <> "" Then
            If Not IsNumeric(TxtIFLineDepartment.Text) Then
                strerror = "Line Department location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineDepartment.Text) = curFieldCount(TxtIFLineDepartment.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineDueDate.Text) And TxtIFLineDueDate.Text <> "" Then
            If Not IsNumeric(TxtIFLineDueDate.Text) Then
                strerror = "Line Due Date location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineDueDate.Text) = curFieldCount(TxtIFLineDueDate.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineDetails.Text) And TxtIFLineDetails.Text <> "" Then
            If Not IsNumeric(TxtIFLineDetails.Text) Then
                strerror = "Line Details location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineDetails.Text) = curFieldCount(TxtIFLineDetails.Text) + 1
            End If
        Else

        End If

        ' Discount percentage and discount value each take their own column. Setting both to 14
        ' gives curFieldCount(14) = 2, and the scan returns "14 has been assigned to more than one
        ' field".
        If Not IsDBNull(TxtIFLineDiscountPercentage.Text) And TxtIFLineDiscountPercentage.Text <> "" Then
            If Not IsNumeric(TxtIFLineDiscountPercentage.Text) Then
                strerror = "Line Discount % location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineDiscountPercentage.Text) = curFieldCount(TxtIFLineDiscountPercentage.Text) + 1
            End If
        Else

        End If

        If Not IsDBNull(TxtIFLineDiscountValue.Text) And TxtIFLineDiscountValue.Text <> "" Then
            If Not IsNumeric(TxtIFLineDiscountValue.Text) Then
                strerror = "Line Discount Value location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineDiscountValue.Text) = curFieldCount(TxtIFLineDiscountValue.Text) + 1
            End If
        Else

        End If


        ' The job reference/line info field is one optional column like the rest; its combined
        ' meaning is not split here.
        If Not IsDBNull(TxtIFLineJobRefLineInfo.Text) And TxtIFLineJobRefLineInfo.Text <> "" Then
            If Not IsNumeric(TxtIFLineJobRefLineInfo.Text) Then
                strerror = "Line Job Ref/Line Info location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineJobRefLineInfo.Text) = curFieldCount(TxtIFLineJobRefLineInfo.Text) + 1
            End If
        Else

        End If

        If Not IsDBNull(TxtIFLineNominalCode.Text) And TxtIFLineNominalCode.Text <> "" Then
            If Not IsNumeric(TxtIFLineNominalCode.Text) Then
                strerror = "Line Nominal Code location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineNominalCode.Text) = curFieldCount(TxtIFLineNominalCode.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineOrderReference.Text) And TxtIFLineOrderReference.Text <> "" Then
            If Not IsNumeric(TxtIFLineOrderReference.Text) Then
                strerror = "Line order reference location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineOrderReference.Text) = curFieldCount(TxtIFLineOrderReference.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineProductCode.Text) And TxtIFLineProductCode.Text <> "" Then
            If Not IsNumeric(TxtIFLineProductCode.Text) Then
                strerror = "Line product code location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineProductCode.Text) = curFieldCount(TxtIFLineProductCode.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineProject.Text) And TxtIFLineProject.Text <> "" Then
            If Not IsNumeric(TxtIFLineProject.Text) Then
                strerror = "Line Project location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineProject.Text) = curFieldCount(TxtIFLineProject.Text) + 1
            End If
        Else

        End If

        ' Line quantity is required. A blank stops validation here, unlike most line fields.
        If Not IsDBNull(TxtIFLineQuantity.Text) And TxtIFLineQuantity.Text <> "" Then
            If Not IsNumeric(TxtIFLineQuantity.Text) Then
                strerror = "Line quantity location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineQuantity.Text) = curFieldCount(TxtIFLineQuantity.Text) + 1
            End If
        Else
            strerror = "Line Quantity location must be supplied "
            GoTo errend
        End If
        If Not IsDBNull(TxtIFLineUnitPrice.Text) And TxtIFLineUnitPrice.Text <> "" Then
            If Not IsNumeric(TxtIFLineUnitPrice.Text) Then
                strerror = "Line Unit Price location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineUnitPrice.Text) = curFieldCount(TxtIFLineUnitPrice.Text) + 1
            End If
        Else
            ' A blank unit price is accepted only when the user agrees, through this prompt, that
            ' pricing comes from the source it names. Answering No makes the unit price location
            ' mandatory.
            If MsgBox("Unit Price not supplied, take pricing from Sage?", MsgBoxStyle.YesNo, "confirm price") = MsgBoxResult.No Then
                strerror = "Line Unit Price location must be supplied "
                GoTo errend
            End If
        End If
        ' Line units is required, like quantity. A blank here fails even if every earlier check
        ' and prompt passed, so a user may answer several prompts before seeing this error.
        If Not IsDBNull(TxtIFLineUnits) And TxtIFLineUnits.Text <> "" Then
            If Not IsNumeric(TxtIFLineUnits.Text) Then
                strerror = "Line units location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineUnits.Text) = curFieldCount(TxtIFLineUnits.Text) + 1
            End If
        Else
            strerror = "Line units location must be supplied "
            GoTo errend
        End If
        ' The line VAT code and VAT value are optional and tallied apart from the carriage VAT
        ' fields above, so each of the four needs a distinct column.
        If Not IsDBNull(TxtIFLineVATCode) And TxtIFLineVATCode.Text <> "" Then
            If Not IsNumeric(TxtIFLineVATCode.Text) Then
                strerror = "Line VAT code location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineVATCode.Text) = curFieldCount(TxtIFLineVATCode.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFLineVATValue) And TxtIFLineVATValue.Text <> "" Then
            If Not IsNumeric(TxtIFLineVATValue.Text) Then
                strerror = "Line VAt value location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFLineVATValue.Text) = curFieldCount(TxtIFLineVATValue.Text) + 1
            End If
        Else

        End If
        ' Notes 1 to 3 are each optional, and each adds one to its own column when given.
        If Not IsDBNull(TxtIFNotes1) And TxtIFNotes1.Text <> "" Then
            If Not IsNumeric(TxtIFNotes1.Text) Then
                strerror = "Notes 1 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFNotes1.Text) = curFieldCount(TxtIFNotes1.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFNotes2) And TxtIFNotes2.Text <> "" Then
            If Not IsNumeric(TxtIFNotes2.Text) Then
                strerror = "Notes 2 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFNotes2.Text) = curFieldCount(TxtIFNotes2.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFNotes3) And TxtIFNotes3.Text <> "" Then
            If Not IsNumeric(TxtIFNotes3.Text) Then
                strerror = "Notes 3 location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFNotes3.Text) = curFieldCount(TxtIFNotes3.Text) + 1
            End If
        Else

        End If

        ' The message for this field calls it the order number location, and that is the wording
        ' the user sees on failure.
        If Not IsDBNull(TxtIFReference) And TxtIFReference.Text <> "" Then
            If Not IsNumeric(TxtIFReference.Text) Then
                strerror = "Order Number Location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFReference.Text) = curFieldCount(TxtIFReference.Text) + 1
            End If
        Else

        End If


        ' The settlement fields are the last ones checked. Reaching the scan below means no field
        ' failed its own test, though columns may still clash.
        If Not IsDBNull(TxtIFSettlementDays) And TxtIFSettlementDays.Text <> "" Then
            If Not IsNumeric(TxtIFSettlementDays.Text) Then
                strerror = "Settlement Days location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFSettlementDays.Text) = curFieldCount(TxtIFSettlementDays.Text) + 1
            End If
        Else

        End If
        If Not IsDBNull(TxtIFSettlementDiscPercentage) And TxtIFSettlementDiscPercentage.Text <> "" Then
            If Not IsNumeric(TxtIFSettlementDiscPercentage.Text) Then
                strerror = "Settlement Disc % location must be numeric or blank "
                GoTo errend
            Else
                curFieldCount(TxtIFSettlementDiscPercentage.Text) = curFieldCount(TxtIFSettlementDiscPercentage.Text) + 1
            End If
        Else

        End If

        ' The scan runs upward through columns 1 to 90, reading each tally. A String tally such as
        ' "2" is compared as a number against 1.
        For intCount = 1 To 90
            If curFieldCount(intCount) > 1 Then
                strerror = intCount & " has been assigned to more than one field"
                ' Exit For keeps only the first duplicate. If columns 7 and 3 are both doubled,
                ' the message names 3, because the scan meets it first.
                Exit For
            End If
        Next
        ' The handler is skipped here so that a run with no errors does not pick up the range
        ' message.
        GoTo errend
' This label is reached only through the On Error jump. It replaces any message already set by an
' earlier check.
badpos:
        strerror = "A field location is outside the range of columns allowed "
        ' Resume errend clears the error state and continues at errend, so the cleanup and return
        ' below run on the error path as well.
        Resume errend
errend:
        ' The handler is switched off before cleanup, so an error in the remaining lines goes to
        ' the caller instead of looping back into badpos.
        On Error GoTo 0

        ' This runs on success and failure alike, so after any call to this method that reference
        ' is Nothing.
        FrmObteTra.oBankRecord = Nothing


        ' The result is an empty string when all checks pass. Otherwise it is the single message
        ' from the first failing check, the duplicate scan or the range handler.
        Return strerror

    End Function


End Class
