' Checks the column-number settings typed into the purchase order import structure form before
' they are used, and returns an error message, or an empty string when every check passes. Each
' text box names the column where one field is found. A box that is filled in must be numeric, and
' a few boxes must be filled in. For some blank boxes the user is asked a Yes/No question instead
' of getting an error. Column numbers are counted in a 400-slot tally so that, once every field
' has passed, any column claimed by two fields is reported. The checks run in a fixed order and
' the first failure ends the run, so later prompts and the duplicate scan are only reached when
' everything before them passes.
Imports System.Data.OleDb
Imports TalteVioEncryptions.clsNewEncryption

Partial Public Class FrmPurchaseOrderStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The strerror argument is passed ByVal, so the caller's variable is never changed; the
    ''' message is built here and handed back as the return value. Callers should treat an empty
    ''' result as "valid". The order of the checks below decides which message wins when several
    ''' fields are wrong, and which Yes/No prompts the user sees before an error stops the run.
    ''' </summary>
    Private Function fValidateIFFields(ByVal strerror As Object) As Object
        'this function validates the fields and confirms that no field has been assigned to more than one nominal ledger field

        Dim rstDupeCheck(400) As String
        ' Loop counter shared by the seeding loop here and the duplicate scan at the end.
        Dim fldx As Integer

        'this function validates the fields and confirms that no field has been assigned to more than one nominal ledger field

        For fldx = 1 To 400

            ' Seeds slots 1 to 400 with zero so the first field that uses a column raises its
            ' count to 1. Slot 0 is left unseeded by this loop.
            rstDupeCheck(fldx) = 0

        Next fldx

        ' Starts empty so that reaching fExit with no failure returns an empty string, meaning
        ' success.
        strerror = ""
        ' From here on, any runtime error jumps to fBadPosition. The expected source is a column
        ' number outside the tally's range, such as 401 or -2, used as an array index.
        On Error GoTo fBadPosition

        'Now first validate the header fields

        'Number of heading fields - must not be ""

        If IsDBNull(TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            GoTo fExit
        End If
        ' The heading line count is a count, not a column, so it is only tested for being numeric
        ' and is never added to the tally. A blank value is reported with the same "must be
        ' numeric" message as text such as "abc".
        If (TxtNoOfHeadingLines.Text = "") Then
            strerror = "No of heading lines must be numeric"
            GoTo fExit
        Else
            If IsNumeric(TxtNoOfHeadingLines.Text) = False Then
                strerror = "No of heading lines must be numeric"
                GoTo fExit
            End If
        End If


        ' Every column box follows the same pattern: a blank box is skipped, and a filled box must
        ' pass IsNumeric before its column's slot is incremented. Blankness depends on the Text <>
        ' "" test. The account reference is the first required column: leaving it blank ends
        ' validation with an error at once.
        If Not IsDBNull(TxtIFAccountReference.Text) And (TxtIFAccountReference.Text <> "") Then
            If IsNumeric(TxtIFAccountReference.Text) = False Then
                strerror = "Customer Account location must be numeric or blank "
                GoTo fExit
            Else
                ' The box text is used directly as the array index. For example, "5" raises slot 5
                ' from 0 to 1, while "401" or "-1" is outside 0..400 and raises an error that
                ' sends control to fBadPosition.
                rstDupeCheck(TxtIFAccountReference.Text) = rstDupeCheck(TxtIFAccountReference.Text) + 1
            End If

        Else
            strerror = "Customer Account location must be supplied "
            GoTo fExit
        End If

        'carriage department

        If Not IsDBNull(TxtIFCarriageDepartment.Text) And (TxtIFCarriageDepartment.Text <> "") Then
            ' Carriage department is optional. When blank it adds nothing to the tally, so any
            ' number of blank boxes never count as duplicates of each other.
            If IsNumeric(TxtIFCarriageDepartment.Text) = False Then
                strerror = "Carriage Department location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFCarriageDepartment.Text) = rstDupeCheck(TxtIFCarriageDepartment.Text) + 1
            End If

        Else
        End If

        'carriage net

        If Not IsDBNull(TxtIFCarriageNet.Text) And (TxtIFCarriageNet.Text <> "") Then
            If IsNumeric(TxtIFCarriageNet.Text) = False Then
                strerror = "Carriage Net location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFCarriageNet.Text) = rstDupeCheck(TxtIFCarriageNet.Text) + 1
            End If

        Else
        End If


        'carriage nominal code
        If Not IsDBNull(TxtIFCarriageNominalCode.Text) And (TxtIFCarriageNominalCode.Text <> "") Then
            If IsNumeric(TxtIFCarriageNominalCode.Text) = False Then
                strerror = "Carriage nominal code location must be numeric or blank "
                GoTo fExit
            Else
                ' All four carriage columns share the one tally with the header and line fields.
                ' For example, carriage net at 12 and carriage nominal code at 12 both raise slot
                ' 12 to 2, which the final scan reports.
                rstDupeCheck(TxtIFCarriageNominalCode.Text) = rstDupeCheck(TxtIFCarriageNominalCode.Text) + 1
            End If

        Else
        End If

        'carriage VAT Code
        If Not IsDBNull(TxtIFCarriageVATCode.Text) And (TxtIFCarriageVATCode.Text <> "") Then
            If IsNumeric(TxtIFCarriageVATCode.Text) = False Then
                strerror = "Carriage VAT Code location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFCarriageVATCode.Text) = rstDupeCheck(TxtIFCarriageVATCode.Text) + 1
            End If

        Else
        End If

        'carriage VAT value
        If Not IsDBNull(TxtIFCarriageVATValue.Text) And (TxtIFCarriageVATValue.Text <> "") Then
            If IsNumeric(TxtIFCarriageVATValue.Text) = False Then
                strerror = "Carriage VAT value location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFCarriageVATValue.Text) = rstDupeCheck(TxtIFCarriageVATValue.Text) + 1
            End If

        Else
        End If


        'Consignment number

        If Not IsDBNull(TxtIFConsignmentNo.Text) And (TxtIFConsignmentNo.Text <> "") Then
            If IsNumeric(TxtIFConsignmentNo.Text) = False Then
                strerror = "Consignment location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFConsignmentNo.Text) = rstDupeCheck(TxtIFConsignmentNo.Text) + 1
            End If

        Else
        End If

        'Number 

        If Not IsDBNull(TxtIFPONo.Text) And (TxtIFPONo.Text <> "") Then
            ' The PO number column is optional and tallied like the others. Leaving it blank
            ' raises no error and no prompt.
            If IsNumeric(TxtIFPONo.Text) = False Then
                strerror = "PO No  location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFPONo.Text) = rstDupeCheck(TxtIFPONo.Text) + 1
            End If

        Else
        End If

        'Courier
        If Not IsDBNull(TxtIFCourier.Text) And (TxtIFCourier.Text <> "") Then
            If IsNumeric(TxtIFCourier.Text) = False Then
                strerror = "Courier  location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFCourier.Text) = rstDupeCheck(TxtIFCourier.Text) + 1
            End If

        Else
        End If

        'customer contest
        If Not IsDBNull(txtIFSupplierContact.Text) And (txtIFSupplierContact.Text <> "") Then
            If IsNumeric(txtIFSupplierContact.Text) = False Then
                strerror = "Customer Contact location must be numeric or blank "
                GoTo fExit
            Else
                ' The same tally test applies here. If supplier contact and supplier order number
                ' are both set to 9, slot 9 reaches 2 by the time the second is counted.
                rstDupeCheck(txtIFSupplierContact.Text) = rstDupeCheck(txtIFSupplierContact.Text) + 1
            End If

        Else
        End If

        'Customer Order No

        If Not IsDBNull(TxtIFSupplierOrderNo.Text) And (TxtIFSupplierOrderNo.Text <> "") Then
            If IsNumeric(TxtIFSupplierOrderNo.Text) = False Then
                strerror = "Customer Order No location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFSupplierOrderNo.Text) = rstDupeCheck(TxtIFSupplierOrderNo.Text) + 1
            End If

        Else
        End If

        'supplier telephone number

        If Not IsDBNull(TxtIFSupplierTelephoneNo.Text) And (TxtIFSupplierTelephoneNo.Text <> "") Then
            If IsNumeric(TxtIFSupplierTelephoneNo.Text) = False Then
                strerror = "Customer Telephone location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFSupplierTelephoneNo.Text) = rstDupeCheck(TxtIFSupplierTelephoneNo.Text) + 1
            End If

        Else
        End If

        'Date

        If Not IsDBNull(TxtIFDate.Text) And (TxtIFDate.Text <> "") Then
            If IsNumeric(TxtIFDate.Text) = False Then
                strerror = "Date location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDate.Text) = rstDupeCheck(TxtIFDate.Text) + 1
            End If

        Else
            ' A blank date column does not fail at once. The user is asked whether to use today's
            ' date. Answering Yes continues without tallying anything for the date, while No stops
            ' validation with the "must be supplied" message.
            If MsgBox("Confirm taking todays date as transaction date?", MsgBoxStyle.YesNo, "Confirm Date") = MsgBoxResult.No Then
                strerror = "Date location must be supplied "
                GoTo fExit
            End If ' this has to be supplied
        End If

        'Delivery Address 1

        If Not IsDBNull(TxtIFDeliveryAddress1.Text) And (TxtIFDeliveryAddress1.Text <> "") Then
            ' Each of the six delivery address lines is tallied separately, so two address lines
            ' cannot share one column without the final scan reporting it.
            If IsNumeric(TxtIFDeliveryAddress1.Text) = False Then
                strerror = "Delivery address 1 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDeliveryAddress1.Text) = rstDupeCheck(TxtIFDeliveryAddress1.Text) + 1
            End If

        Else
        End If
        If Not IsDBNull(TxtIFDeliveryAddress2.Text) And (TxtIFDeliveryAddress2.Text <> "") Then
            If IsNumeric(TxtIFDeliveryAddress2.Text) = False Then
                strerror = "Delivery address 2 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDeliveryAddress2.Text) = rstDupeCheck(TxtIFDeliveryAddress2.Text) + 1
            End If

        Else
        End If

        If Not IsDBNull(TxtIFDeliveryAddress3.Text) And (TxtIFDeliveryAddress3.Text <> "") Then
            If IsNumeric(TxtIFDeliveryAddress3.Text) = False Then
                strerror = "Delivery address 3 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDeliveryAddress3.Text) = rstDupeCheck(TxtIFDeliveryAddress3.Text) + 1
            End If

        Else
        End If
        If Not IsDBNull(TxtIFDeliveryAddress4.Text) And (TxtIFDeliveryAddress4.Text <> "") Then
            If IsNumeric(TxtIFDeliveryAddress4.Text) = False Then
                strerror = "Delivery address 4 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDeliveryAddress4.Text) = rstDupeCheck(TxtIFDeliveryAddress4.Text) + 1
            End If

        Else
        End If
        If Not IsDBNull(TxtIFDeliveryAddress5.Text) And (TxtIFDeliveryAddress5.Text <> "") Then
            If IsNumeric(TxtIFDeliveryAddress5.Text) = False Then
                strerror = "Delivery address 5 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDeliveryAddress5.Text) = rstDupeCheck(TxtIFDeliveryAddress5.Text) + 1
            End If

        Else
        End If
        If Not IsDBNull(TxtIFDeliveryAddress6.Text) And (TxtIFDeliveryAddress6.Text <> "") Then
            If IsNumeric(TxtIFDeliveryAddress6.Text) = False Then
                strerror = "Delivery address 6 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDeliveryAddress6.Text) = rstDupeCheck(TxtIFDeliveryAddress6.Text) + 1
            End If

        Else
        End If

        'due date
        If Not IsDBNull(TxtIFDueDate.Text) And (TxtIFDueDate.Text <> "") Then
            ' Due date is optional and never prompted, unlike the transaction date above.
            If IsNumeric(TxtIFDueDate.Text) = False Then
                strerror = "Due date location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDueDate.Text) = rstDupeCheck(TxtIFDueDate.Text) + 1
            End If

        Else
        End If


        'DUNS

        If Not IsDBNull(TxtIFDUNSNumber.Text) And (TxtIFDUNSNumber.Text <> "") Then
            ' The DUNS number column is optional and tallied like the other columns.
            If IsNumeric(TxtIFDUNSNumber.Text) = False Then
                strerror = "DUNS Number location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFDUNSNumber.Text) = rstDupeCheck(TxtIFDUNSNumber.Text) + 1
            End If

        Else
        End If

        ' Grouping 1

        If Not IsDBNull(TxtIFGrouping1.Text) And (TxtIFGrouping1.Text <> "") Then
            ' The grouping columns are only tested for being numeric and are never added to the
            ' tally. A grouping column may therefore reuse another field's column: for example,
            ' grouping 1 at 3 with the account reference at 3 passes the duplicate scan.
            If IsNumeric(TxtIFGrouping1.Text) = False Then
                strerror = "grouping 1 location must be numeric or blank "
                GoTo fExit
            End If
        Else
            ' A blank grouping 1 asks whether every input line should be its own transaction. Only
            ' a No answer turns this into an error.
            If MsgBox("No grouping supplied - take each line as separate transaction ?", MsgBoxStyle.YesNo, "Confirm Format") = MsgBoxResult.No Then
                strerror = "Grouping 1 must be supplied "
                GoTo fExit
            End If
        End If

        ' Grouping 2

        If Not IsDBNull(TxtIFGrouping2.Text) And (TxtIFGrouping2.Text <> "") Then
            ' Groupings 2 to 5 are optional and are checked even when grouping 1 was left blank
            ' and the user accepted the one-line-per-transaction prompt.
            If IsNumeric(TxtIFGrouping2.Text) = False Then
                strerror = "grouping 2 location must be numeric or blank "
                GoTo fExit
            End If
        Else
        End If

        ' Grouping 3

        If Not IsDBNull(TxtIFGrouping3.Text) And (TxtIFGrouping3.Text <> "") Then
            If IsNumeric(TxtIFGrouping3.Text) = False Then
                strerror = "grouping 3 location must be numeric or blank "
                GoTo fExit
            End If
        Else
        End If

        ' Grouping 4

        If Not IsDBNull(TxtIFGrouping4.Text) And (TxtIFGrouping4.Text <> "") Then
            If IsNumeric(TxtIFGrouping4.Text) = False Then
                strerror = "grouping 4 location must be numeric or blank "
                GoTo fExit
            End If
        Else
        End If

        ' Grouping 5

        If Not IsDBNull(TxtIFGrouping5.Text) And (TxtIFGrouping5.Text <> "") Then
            If IsNumeric(TxtIFGrouping5.Text) = False Then
                strerror = "grouping 5 location must be numeric or blank "
                GoTo fExit
            End If
        Else
        End If


        'Invoice Address 1

        If Not IsDBNull(TxtIFInvoiceAddress1.Text) And (TxtIFInvoiceAddress1.Text <> "") Then
            If IsNumeric(TxtIFInvoiceAddress1.Text) = False Then
                strerror = "Invoice Address 1 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFInvoiceAddress1.Text) = rstDupeCheck(TxtIFInvoiceAddress1.Text) + 1
            End If

        Else
        End If
        If Not IsDBNull(TxtIFInvoiceAddress2.Text) And (TxtIFInvoiceAddress2.Text <> "") Then
            If IsNumeric(TxtIFInvoiceAddress2.Text) = False Then
                strerror = "Invoice Address 2 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFInvoiceAddress2.Text) = rstDupeCheck(TxtIFInvoiceAddress2.Text) + 1
            End If

        Else
        End If

        If Not IsDBNull(TxtIFInvoiceAddress3.Text) And (TxtIFInvoiceAddress3.Text <> "") Then
            If IsNumeric(TxtIFInvoiceAddress3.Text) = False Then
                strerror = "Invoice Address 3 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFInvoiceAddress3.Text) = rstDupeCheck(TxtIFInvoiceAddress3.Text) + 1
            End If

        Else
        End If
        If Not IsDBNull(TxtIFInvoiceAddress4.Text) And (TxtIFInvoiceAddress4.Text <> "") Then
            If IsNumeric(TxtIFInvoiceAddress4.Text) = False Then
                strerror = "Invoice Address 4 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFInvoiceAddress4.Text) = rstDupeCheck(TxtIFInvoiceAddress4.Text) + 1
            End If

        Else
        End If
        If Not IsDBNull(TxtIFInvoiceAddress5.Text) And (TxtIFInvoiceAddress5.Text <> "") Then
            If IsNumeric(TxtIFInvoiceAddress5.Text) = False Then
                strerror = "Invoice Address 5 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFInvoiceAddress5.Text) = rstDupeCheck(TxtIFInvoiceAddress5.Text) + 1
            End If

        Else
        End If
        If Not IsDBNull(TxtIFInvoiceAddress6.Text) And (TxtIFInvoiceAddress6.Text <> "") Then
            If IsNumeric(TxtIFInvoiceAddress6.Text) = False Then
                strerror = "Invoice Address 6 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFInvoiceAddress6.Text) = rstDupeCheck(TxtIFInvoiceAddress6.Text) + 1
            End If

        Else
        End If

        'Line Comment 1

        If Not IsDBNull(TxtIFLineComment1.Text) And (TxtIFLineComment1.Text <> "") Then
            ' Line comment 1 is optional and tallied. It is checked before the cost and project
            ' columns, so its error message comes first if several of these are non-numeric.
            If IsNumeric(TxtIFLineComment1.Text) = False Then
                strerror = "Line Comment 1 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineComment1.Text) = rstDupeCheck(TxtIFLineComment1.Text) + 1
            End If

        Else
        End If

        'Line cost code

        If Not IsDBNull(TxtIFLineCostCode.Text) And (TxtIFLineCostCode.Text <> "") Then
            If IsNumeric(TxtIFLineCostCode.Text) = False Then
                strerror = "Line Cost code location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineCostCode.Text) = rstDupeCheck(TxtIFLineCostCode.Text) + 1
            End If

        Else
        End If
        'Project


        If Not IsDBNull(TxtIFProject.Text) And (TxtIFProject.Text <> "") Then
            ' Header project, header cost code and the line-level project and cost code each have
            ' their own box and tally entry. Setting a header box and its line-level box to the
            ' same column counts as a duplicate.
            If IsNumeric(TxtIFProject.Text) = False Then
                strerror = "Project location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFProject.Text) = rstDupeCheck(TxtIFProject.Text) + 1
            End If

        Else
        End If
        'Cost Code
        If Not IsDBNull(TxtIFCostCode.Text) And (TxtIFCostCode.Text <> "") Then
            If IsNumeric(TxtIFCostCode.Text) = False Then
                strerror = "Cost code location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFCostCode.Text) = rstDupeCheck(TxtIFCostCode.Text) + 1
            End If

        Else
        End If

        'Line Comment 2

        If Not IsDBNull(TxtIFLineComment2.Text) And (TxtIFLineComment2.Text <> "") Then
            If IsNumeric(TxtIFLineComment2.Text) = False Then
                strerror = "Line Comment 2 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineComment2.Text) = rstDupeCheck(TxtIFLineComment2.Text) + 1
            End If

        Else
        End If

        'Line Description
        If Not IsDBNull(TxtIFLineDescription.Text) And (TxtIFLineDescription.Text <> "") Then
            If IsNumeric(TxtIFLineDescription.Text) = False Then
                strerror = "Line Description location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineDescription.Text) = rstDupeCheck(TxtIFLineDescription.Text) + 1
            End If

        Else
        End If
        'Line Department

        If Not IsDBNull(TxtIFLineDepartment.Text) And (TxtIFLineDepartment.Text <> "") Then
            If IsNumeric(TxtIFLineDepartment.Text) = False Then
                strerror = "Line Department location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineDepartment.Text) = rstDupeCheck(TxtIFLineDepartment.Text) + 1
            End If

        Else
        End If
        'line due date
        If Not IsDBNull(TxtIFLineDueDate.Text) And (TxtIFLineDueDate.Text <> "") Then
            If IsNumeric(TxtIFLineDueDate.Text) = False Then
                strerror = "Line Due Date location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineDueDate.Text) = rstDupeCheck(TxtIFLineDueDate.Text) + 1
            End If

        Else
        End If
        'Line Details
        If Not IsDBNull(TxtIFLineDetails.Text) And (TxtIFLineDetails.Text <> "") Then
            If IsNumeric(TxtIFLineDetails.Text) = False Then
                strerror = "Line Details location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineDetails.Text) = rstDupeCheck(TxtIFLineDetails.Text) + 1
            End If

        Else
        End If
        'line discount %
        If Not IsDBNull(TxtIFLineDiscountPercentage.Text) And (TxtIFLineDiscountPercentage.Text <> "") Then
            If IsNumeric(TxtIFLineDiscountPercentage.Text) = False Then
                strerror = "Line Discount % location must be numeric or blank "
                GoTo fExit
            Else
                ' The percentage and value discount boxes are independent columns. Both may be
                ' set, but not to the same number.
                rstDupeCheck(TxtIFLineDiscountPercentage.Text) = rstDupeCheck(TxtIFLineDiscountPercentage.Text) + 1
            End If

        Else
        End If

        'line discount value
        If Not IsDBNull(TxtIFLineDiscountValue.Text) And (TxtIFLineDiscountValue.Text <> "") Then
            If IsNumeric(TxtIFLineDiscountValue.Text) = False Then
                strerror = "Line Discount Value location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineDiscountValue.Text) = rstDupeCheck(TxtIFLineDiscountValue.Text) + 1
            End If

        Else
        End If

        'Line Job Ref/LineInfo
        If Not IsDBNull(TxtIFLineJobRefLineInfo.Text) And (TxtIFLineJobRefLineInfo.Text <> "") Then
            If IsNumeric(TxtIFLineJobRefLineInfo.Text) = False Then
                strerror = "Line Job Ref/Line Info location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineJobRefLineInfo.Text) = rstDupeCheck(TxtIFLineJobRefLineInfo.Text) + 1
            End If

        Else
        End If

        'Line nominal code

        If Not IsDBNull(TxtIFLineNominalCode.Text) And (TxtIFLineNominalCode.Text <> "") Then
            ' The line nominal code column is optional here and is only tested for being numeric
            ' and unique.
            If IsNumeric(TxtIFLineNominalCode.Text) = False Then
                strerror = "Line Nominal Code location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineNominalCode.Text) = rstDupeCheck(TxtIFLineNominalCode.Text) + 1
            End If

        Else
        End If
        'Line Order Reference
        If Not IsDBNull(TxtIFLineOrderReference.Text) And (TxtIFLineOrderReference.Text <> "") Then
            If IsNumeric(TxtIFLineOrderReference.Text) = False Then
                strerror = "Line order reference location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineOrderReference.Text) = rstDupeCheck(TxtIFLineOrderReference.Text) + 1
            End If

        Else
        End If

        'line product Code
        If Not IsDBNull(TxtIFLineProductCode.Text) And (TxtIFLineProductCode.Text <> "") Then
            If IsNumeric(TxtIFLineProductCode.Text) = False Then
                strerror = "Line product code location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineProductCode.Text) = rstDupeCheck(TxtIFLineProductCode.Text) + 1
            End If

        Else
        End If
        ' The line project column is tallied separately from the header project column checked
        ' earlier.
        If Not IsDBNull(TxtIFLineProject.Text) And (TxtIFLineProject.Text <> "") Then
            If IsNumeric(TxtIFLineProject.Text) = False Then
                strerror = "Line Project location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineProject.Text) = rstDupeCheck(TxtIFLineProject.Text) + 1
            End If

        Else
        End If
        'Line quantity

        If Not IsDBNull(TxtIFLineQuantity.Text) And (TxtIFLineQuantity.Text <> "") Then
            ' Line quantity is the second required column. A blank box fails at once, with no
            ' prompt to fall back on.
            If IsNumeric(TxtIFLineQuantity.Text) = False Then
                strerror = "Line quantity location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineQuantity.Text) = rstDupeCheck(TxtIFLineQuantity.Text) + 1
            End If

        Else
            strerror = "Line Quantity location must be supplied "
            GoTo fExit
        End If
        'line unit price

        If Not IsDBNull(TxtIFLineUnitPrice.Text) And (TxtIFLineUnitPrice.Text <> "") Then
            ' A blank unit price column asks whether to take prices from Sage. A Yes answer
            ' continues with nothing tallied for price, while No stops with an error.
            If IsNumeric(TxtIFLineUnitPrice.Text) = False Then
                strerror = "Line Unit Price location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineUnitPrice.Text) = rstDupeCheck(TxtIFLineUnitPrice.Text) + 1
            End If

        Else
            If MsgBox("Unit Price not supplied, take pricing from Sage?", MsgBoxStyle.YesNo, "confirm price") = MsgBoxResult.No Then
                strerror = "Line Unit Price location must be supplied "
                GoTo fExit
            End If
        End If

        'line unit of measure
        If Not IsDBNull(TxtIFLineUnits) And (TxtIFLineUnits.Text <> "") Then
            ' From here on, the IsDBNull test receives the text box itself rather than its Text.
            ' As above, whether a box is treated as blank is decided by the Text <> "" test.
            If IsNumeric(TxtIFLineUnits.Text) = False Then
                strerror = "Line units location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineUnits.Text) = rstDupeCheck(TxtIFLineUnits.Text) + 1
            End If

        Else
        End If
        'VAT Code
        If Not IsDBNull(TxtIFLineVATCode) And (TxtIFLineVATCode.Text <> "") Then
            If IsNumeric(TxtIFLineVATCode.Text) = False Then
                strerror = "Line VAT code location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineVATCode.Text) = rstDupeCheck(TxtIFLineVATCode.Text) + 1
            End If

        Else
        End If
        'VAT value
        If Not IsDBNull(TxtIFLineVATValue) And (TxtIFLineVATValue.Text <> "") Then
            If IsNumeric(TxtIFLineVATValue.Text) = False Then
                strerror = "Line VAt value location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFLineVATValue.Text) = rstDupeCheck(TxtIFLineVATValue.Text) + 1
            End If

        Else
        End If


        'Notes 1
        If Not IsDBNull(TxtIFNotes1) And (TxtIFNotes1.Text <> "") Then
            ' The three notes columns are optional and tallied like every other non-grouping
            ' column.
            If IsNumeric(TxtIFNotes1.Text) = False Then
                strerror = "Notes 1 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFNotes1.Text) = rstDupeCheck(TxtIFNotes1.Text) + 1
            End If

        Else
        End If

        'Notes 2
        If Not IsDBNull(TxtIFNotes2) And (TxtIFNotes2.Text <> "") Then
            If IsNumeric(TxtIFNotes2.Text) = False Then
                strerror = "Notes 2 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFNotes2.Text) = rstDupeCheck(TxtIFNotes2.Text) + 1
            End If

        Else
        End If

        'Notes 3
        If Not IsDBNull(TxtIFNotes3) And (TxtIFNotes3.Text <> "") Then
            If IsNumeric(TxtIFNotes3.Text) = False Then
                strerror = "Notes 3 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFNotes3.Text) = rstDupeCheck(TxtIFNotes3.Text) + 1
            End If

        Else
        End If


        'Reference
        If Not IsDBNull(TxtIFReference) And (TxtIFReference.Text <> "") Then
            ' The reference box is optional and tallied. Its failure message refers to the order
            ' number location.
            If IsNumeric(TxtIFReference.Text) = False Then
                strerror = "Order Number Location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFReference.Text) = rstDupeCheck(TxtIFReference.Text) + 1
            End If

        Else
        End If


        'Settlement Days
        If Not IsDBNull(TxtIFSettlementDays) And (TxtIFSettlementDays.Text <> "") Then
            ' The two settlement columns are independent, optional entries in the tally.
            If IsNumeric(TxtIFSettlementDays.Text) = False Then
                strerror = "Settlement Days location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFSettlementDays.Text) = rstDupeCheck(TxtIFSettlementDays.Text) + 1
            End If

        Else
        End If

        'Settlement disc %
        If Not IsDBNull(TxtIFSettlementDiscPercentage) And (TxtIFSettlementDiscPercentage.Text <> "") Then
            If IsNumeric(TxtIFSettlementDiscPercentage.Text) = False Then
                strerror = "Settlement Disc % location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFSettlementDiscPercentage.Text) = rstDupeCheck(TxtIFSettlementDiscPercentage.Text) + 1
            End If

        Else
        End If

        'txtIFAnalysis1
        If Not IsDBNull(txtIFAnalysis1) And (txtIFAnalysis1.Text <> "") Then
            ' The analysis columns are the last fields checked, so their errors appear only after
            ' every earlier field has passed.
            If IsNumeric(txtIFAnalysis1.Text) = False Then
                strerror = "Analysis1 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(txtIFAnalysis1.Text) = rstDupeCheck(txtIFAnalysis1.Text) + 1
            End If

        Else
        End If



        'txtIFAnalysis2

        If Not IsDBNull(TxtIFAnalysis2) And (TxtIFAnalysis2.Text <> "") Then
            If IsNumeric(TxtIFAnalysis2.Text) = False Then
                strerror = "Analysis 2 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(TxtIFAnalysis2.Text) = rstDupeCheck(TxtIFAnalysis2.Text) + 1
            End If

        Else
        End If



        'txtIFAnalysis3

        If Not IsDBNull(txtIFAnalysis3) And (txtIFAnalysis3.Text <> "") Then
            If IsNumeric(txtIFAnalysis3.Text) = False Then
                strerror = "Analysis 3 location must be numeric or blank "
                GoTo fExit
            Else
                rstDupeCheck(txtIFAnalysis3.Text) = rstDupeCheck(txtIFAnalysis3.Text) + 1
            End If

        Else
        End If

        'Each basic field must only be accessed once
        For fldx = 1 To 400
            ' Scans slots in ascending order and stops at the first count above 1, so only the
            ' lowest shared column is reported. For example, with the account reference and
            ' courier both at 3, and notes 1 and notes 2 both at 7, the message names 3 and column
            ' 7 goes unmentioned. Slot 0 is outside this loop and is never examined.
            If rstDupeCheck(fldx) > 1 Then
                ' The message starts with the column number, followed by the fixed text.
                strerror = fldx & " has been assigned to more than one field"
                Exit For
            End If
        Next fldx
        ' The success path and the duplicate report both jump over the error label straight to the
        ' shared cleanup.
        GoTo fExit
fBadPosition:
        ' Every runtime error after the handler was set ends up here. The message assumes an
        ' out-of-range column number, which is the index failure the tally can raise. Resume fExit
        ' clears the pending error and continues at the cleanup, so the function still returns a
        ' message normally instead of throwing.
        strerror = "Column locations must be between 0 and 400 "
        Resume fExit
fExit:
        ' Turns off the handler, so an error in the cleanup below reaches the caller instead of
        ' looping back into fBadPosition.
        On Error GoTo 0
        ' This runs on every exit, whether validation passed or failed, so any check that jumps to
        ' fExit still clears FrmObteTra.oBankRecord. Reaching it through My.Forms creates that
        ' form's default instance if none exists yet.
        My.Forms.FrmObteTra.oBankRecord = Nothing
        ' Holds either an empty string, the first field-level failure, the text set at
        ' fBadPosition, or the duplicate-column report, in that order of precedence along the run.
        Return strerror
    End Function

End Class
