' Checks the stock field-position settings entered on this form and returns either an empty string
' when they pass or one message about the first problem found. It first connects through
' FrmObteTra and reads five STOCK_* settings from the Sage 50 setup record. A non-empty category,
' sales nominal, purchase nominal or tax code setting takes that field's box out of the checks.
' The heading-line count must be numeric, and each filled-in field box must be numeric, with its
' value used as a position index into a tally array. Once every box is tallied, any position
' claimed by two or more fields is reported, and any runtime error is returned as its description.
Partial Public Class frmStockStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' strerror is passed ByVal, so assigning it never reaches the caller, and the only result is
    ''' the returned value: an empty string on success or the message text. The return type is
    ''' undeclared, so callers receive an Object holding that string. Checks run in a fixed order
    ''' and the first failure returns at once, so boxes after it are neither validated nor tallied.
    ''' </summary>
    Private Function fValidateBFFields(ByVal strerror)

        ' Tally of how many fields claim each position, indexed 0 to 200. It is typed String, so
        ' the counts are held as text, and the + 1 in each block and the > 1 test at the end
        ' depend on VB converting between that text and numbers. A position below 0 or above 200
        ' falls outside the array and ends in the error handler.
        Dim iFieldNo(200) As String

        ' From here on, any runtime error jumps to ErrFailed and is returned as a message instead
        ' of being thrown to the caller. This covers the Sage connection, the setup read and an
        ' out-of-range tally index.
        On Error GoTo ErrFailed

        ' A is reused by the duplicate scan at the end of the function.
        Dim A As Integer
        ' Only positions 1 to 200 are zeroed. Index 0 is outside the range the final loop scans,
        ' so a field placed at position 0 is never reported as a clash.
        For A = 1 To 200
            iFieldNo(A) = 0
        Next

        ' Start from the success value; a run that finds no problem returns this empty string
        ' unchanged.
        strerror = ""
        ' These stay empty unless the Sage 50 setup supplies a value. For category, sales nominal,
        ' purchase nominal and tax code, an empty value is what switches on the matching box check
        ' further down.
        Dim strCategoryLocation As String = ""
        Dim strDepartmentLocation As String = ""
        Dim strSalesNominalCodeLocation As String = ""
        Dim strPurchaseNominalcodeLocation As String = ""
        Dim strTaxCodeLocation As String = ""
        Dim boolConnectedToSage As Boolean


        '********* validate setup file details

        FrmObteTra.SubConnectToSage50("StockStructure")
        boolConnectedToSage = FrmObteTra.bConnectedToSage

        'data is held in the sage 50 setup settings
        osetupdata = FrmObteTra.oWS.CreateObject("SetupData")
        ' Opens the setup data and reads record 1. The STOCK_* items below are taken from that
        ' record, so they are copied before close is called.
        osetupdata.open(0)
        osetupdata.Read(1)

        ' Only whether each copied value is empty is tested later; its content is never examined.
        strCategoryLocation = osetupdata.Item("STOCK_CATEGORY").value
        strDepartmentLocation = osetupdata.Item("STOCK_DEPARTMENT").value
        strSalesNominalCodeLocation = osetupdata.Item("STOCK_NOMINAL").value
        strPurchaseNominalcodeLocation = osetupdata.Item("STOCK_PURCHASE_NOMINAL").value
        strTaxCodeLocation = osetupdata.Item("STOCK_TAXCODE").value

        osetupdata.close()
        ' The setup object is closed and released before any field check runs, so the early
        ' returns below leave nothing open.
        osetupdata = Nothing

        'make sure that each field that has been allocated is a valid number

        If IsDBNull(TxtNoOfHeadingLines.Text) Then
            ' The heading-line count is required and must be numeric, but it is not a position. It
            ' is never entered in the tally, so it cannot clash with a field box.
            strerror = "Must specify number of heading lines"
            Return strerror
        ElseIf TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        ElseIf Not IsNumeric(TxtNoOfHeadingLines.Text) Then
            ' IsNumeric accepts decimals, so a count such as 2.5 passes; the function checks only
            ' that the value is numeric, not that it is a whole number.
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If

        ' A blank box is skipped entirely, so an unused field is neither an error nor a tally
        ' entry. A filled box must be numeric, and its value becomes the tally index.
        If Not IsDBNull(TxtSFProductCode.Text) And TxtSFProductCode.Text <> "" Then
            If Not IsNumeric(TxtSFProductCode.Text) Then
                strerror = "Product code must be numeric or blank "
                Return strerror
            ElseIf TxtSFProductCode.Text = "" Then
                strerror = "Location of Product code must be supplied "
                Return strerror
            Else
                ' CInt rounds a decimal position to the nearest whole number, with halves going to
                ' even. For example 2.5 counts as position 2 and 3.5 as position 4, so the clash
                ' test works on the rounded value.
                iFieldNo(CInt(TxtSFProductCode.Text)) = iFieldNo(CInt(TxtSFProductCode.Text)) + 1
            End If
        End If

        ' Item type, location and description follow the same rule as product code: they are
        ' validated only when filled in, and then tallied at their position.
        If Not IsDBNull(TxtSFItemType.Text) And TxtSFItemType.Text <> "" Then
            If Not IsNumeric(TxtSFItemType.Text) Then
                strerror = "ItemType must be numeric or blank "
                Return strerror
            ElseIf TxtSFItemType.Text = "" Then
                strerror = "Location of ItemType must be supplied "
                Return strerror
            Else
                iFieldNo(CInt(TxtSFItemType.Text)) = iFieldNo(CInt(TxtSFItemType.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFLocation.Text) And txtSFLocation.Text <> "" Then
            If Not IsNumeric(txtSFLocation.Text) Then
                strerror = "location must be numeric or blank "
                Return strerror
            ElseIf txtSFLocation.Text = "" Then
                strerror = "Location of location must be supplied "
                Return strerror
            Else
                iFieldNo(CInt(txtSFLocation.Text)) = iFieldNo(CInt(txtSFLocation.Text)) + 1
            End If
        End If

        If Not IsDBNull(TxtSFDescription.Text) And TxtSFDescription.Text <> "" Then
            If Not IsNumeric(TxtSFDescription.Text) Then
                strerror = "description must be numeric or blank "
                Return strerror
            ElseIf TxtSFDescription.Text = "" Then
                strerror = "Location of description must be supplied "
                Return strerror
            Else
                ' Example: location 5 and description 5 each add one at index 5, leaving a count
                ' of 2 that the final loop reports as "5 has been assigned to more than one
                ' field".
                iFieldNo(CInt(TxtSFDescription.Text)) = iFieldNo(CInt(TxtSFDescription.Text)) + 1
            End If
        End If

        ' The sales nominal box is checked and tallied only when the setup has no STOCK_NOMINAL
        ' value. When the setup supplies one, whatever the box holds is ignored, even non-numeric
        ' text, and it cannot cause a clash.
        If strSalesNominalCodeLocation = "" Then
            If Not IsDBNull(txtSFSalesNominalCode.Text) And txtSFSalesNominalCode.Text <> "" Then
                If Not IsNumeric(txtSFSalesNominalCode.Text) Then
                    strerror = "SalesNominalCode must be numeric or blank "
                    Return strerror
                ElseIf txtSFSalesNominalCode.Text = "" Then
                    strerror = "Location of SalesNominalCode must be supplied "
                    Return strerror
                Else
                    ' When this box is tallied, its position can clash with any of the boxes that
                    ' are always checked.
                    iFieldNo(CInt(txtSFSalesNominalCode.Text)) = iFieldNo(CInt(txtSFSalesNominalCode.Text)) + 1
                End If
            End If
        End If


        ' Same gate, driven by STOCK_PURCHASE_NOMINAL: a non-empty setup value means this box is
        ' neither validated nor tallied.
        If strPurchaseNominalcodeLocation = "" Then
            If Not IsDBNull(TxtSFPurchaseNominalCode.Text) And TxtSFPurchaseNominalCode.Text <> "" Then
                If Not IsNumeric(TxtSFPurchaseNominalCode.Text) Then
                    strerror = "purchaseNominalCode must be numeric or blank "
                    Return strerror
                ElseIf TxtSFPurchaseNominalCode.Text = "" Then
                    strerror = "Location of purchaseNominalCode must be supplied "
                    Return strerror
                Else
                    iFieldNo(CInt(TxtSFPurchaseNominalCode.Text)) = iFieldNo(CInt(TxtSFPurchaseNominalCode.Text)) + 1
                End If
            End If
        End If


        ' Same gate, driven by STOCK_TAXCODE.
        If strTaxCodeLocation = "" Then
            If Not IsDBNull(txtSFTaxCode.Text) And txtSFTaxCode.Text <> "" Then
                If Not IsNumeric(txtSFTaxCode.Text) Then
                    strerror = "TaxCode must be numeric or blank "
                    Return strerror
                ElseIf txtSFTaxCode.Text = "" Then
                    strerror = "Location of TaxCode must be supplied "
                    Return strerror
                Else
                    iFieldNo(CInt(txtSFTaxCode.Text)) = iFieldNo(CInt(txtSFTaxCode.Text)) + 1
                End If
            End If
        End If


        ' Same gate, driven by STOCK_CATEGORY. It covers only TxtSFCategory; the Category A, B and
        ' C boxes further down are checked whatever the setup holds.
        If strCategoryLocation = "" Then
            If Not IsDBNull(TxtSFCategory.Text) And TxtSFCategory.Text <> "" Then
                If Not IsNumeric(TxtSFCategory.Text) Then
                    strerror = "category must be numeric or blank "
                    Return strerror
                ElseIf TxtSFCategory.Text = "" Then
                    strerror = "Location of category must be supplied "
                    Return strerror
                Else
                    iFieldNo(CInt(TxtSFCategory.Text)) = iFieldNo(CInt(TxtSFCategory.Text)) + 1
                End If
            End If
        End If



        ' From here to the end, every box is checked whatever the setup values hold. A filled box
        ' must be numeric and is tallied, and a blank box is skipped.
        If Not IsDBNull(TxtSFIntraStatComCode.Text) And TxtSFIntraStatComCode.Text <> "" Then
            If Not IsNumeric(TxtSFIntraStatComCode.Text) Then
                strerror = "Instratat com code must be numeric or blank "
                Return strerror
            Else
                ' A value above 200, such as 250, passes IsNumeric but indexes past the tally
                ' array. The resulting error goes to ErrFailed, so the index-out-of-range
                ' description is returned instead of a field-specific message.
                iFieldNo(CInt(TxtSFIntraStatComCode.Text)) = iFieldNo(CInt(TxtSFIntraStatComCode.Text)) + 1
            End If
        End If

        If Not IsDBNull(TxtSFIntrastatDutyCode.Text) And TxtSFIntrastatDutyCode.Text <> "" Then
            If Not IsNumeric(TxtSFIntrastatDutyCode.Text) Then
                strerror = "Instratat duty code must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TxtSFIntrastatDutyCode.Text)) = iFieldNo(CInt(TxtSFIntrastatDutyCode.Text)) + 1
            End If
        End If


        If Not IsDBNull(TxtSFSuppUnitQty.Text) And TxtSFSuppUnitQty.Text <> "" Then
            If Not IsNumeric(TxtSFSuppUnitQty.Text) Then
                strerror = "Supp unit qty must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TxtSFSuppUnitQty.Text)) = iFieldNo(CInt(TxtSFSuppUnitQty.Text)) + 1
            End If
        End If

        If Not IsDBNull(TXTSFComCodeDesc.Text) And TXTSFComCodeDesc.Text <> "" Then
            If Not IsNumeric(TXTSFComCodeDesc.Text) Then
                strerror = "Com Code Desc must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TXTSFComCodeDesc.Text)) = iFieldNo(CInt(TXTSFComCodeDesc.Text)) + 1
            End If
        End If

        If Not IsDBNull(TXTSFWeight.Text) And TXTSFWeight.Text <> "" Then
            If Not IsNumeric(TXTSFWeight.Text) Then
                strerror = "Weight must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TXTSFWeight.Text)) = iFieldNo(CInt(TXTSFWeight.Text)) + 1
            End If
        End If

        If Not IsDBNull(TXTSFBarCode.Text) And TXTSFBarCode.Text <> "" Then
            If Not IsNumeric(TXTSFBarCode.Text) Then
                strerror = "Barcode must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TXTSFBarCode.Text)) = iFieldNo(CInt(TXTSFBarCode.Text)) + 1
            End If
        End If

        If Not IsDBNull(TXTSFInactive.Text) And TXTSFInactive.Text <> "" Then
            If Not IsNumeric(TXTSFInactive.Text) Then
                strerror = "Inactive must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TXTSFInactive.Text)) = iFieldNo(CInt(TXTSFInactive.Text)) + 1
            End If
        End If

        If Not IsDBNull(TXTSFCountryOfOrigin.Text) And TXTSFCountryOfOrigin.Text <> "" Then
            If Not IsNumeric(TXTSFCountryOfOrigin.Text) Then
                strerror = "Country of origin must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TXTSFCountryOfOrigin.Text)) = iFieldNo(CInt(TXTSFCountryOfOrigin.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFSupplierAccount.Text) And txtSFSupplierAccount.Text <> "" Then
            If Not IsNumeric(txtSFSupplierAccount.Text) Then
                strerror = "Supplier account must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFSupplierAccount.Text)) = iFieldNo(CInt(txtSFSupplierAccount.Text)) + 1
            End If
        End If


        If Not IsDBNull(TxtSFPartNo.Text) And TxtSFPartNo.Text <> "" Then
            If Not IsNumeric(TxtSFPartNo.Text) Then
                strerror = "Part No must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TxtSFPartNo.Text)) = iFieldNo(CInt(TxtSFPartNo.Text)) + 1
            End If
        End If

        ' Department is checked here whatever STOCK_DEPARTMENT holds; the value read from setup is
        ' not consulted by any condition in this function.
        If Not IsDBNull(txtSFDepartment.Text) And txtSFDepartment.Text <> "" Then
            If Not IsNumeric(txtSFDepartment.Text) Then
                strerror = "Department must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDepartment.Text)) = iFieldNo(CInt(txtSFDepartment.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFECVATDescription.Text) And txtSFECVATDescription.Text <> "" Then
            If Not IsNumeric(txtSFECVATDescription.Text) Then
                strerror = "EC VAT Description must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFECVATDescription.Text)) = iFieldNo(CInt(txtSFECVATDescription.Text)) + 1
            End If
        End If

        ' Quantity and price boxes hold a position number, not a quantity or price. The value is
        ' used only as a tally index, so 4 here claims position 4.
        If Not IsDBNull(txtSFOpeningQty.Text) And txtSFOpeningQty.Text <> "" Then
            If Not IsNumeric(txtSFOpeningQty.Text) Then
                strerror = "Opening stock qty must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFOpeningQty.Text)) = iFieldNo(CInt(txtSFOpeningQty.Text)) + 1
            End If
        End If

        If Not IsDBNull(TxtSFLastCostPriceStd.Text) And TxtSFLastCostPriceStd.Text <> "" Then
            If Not IsNumeric(TxtSFLastCostPriceStd.Text) Then
                strerror = "Cost Price Std must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TxtSFLastCostPriceStd.Text)) = iFieldNo(CInt(TxtSFLastCostPriceStd.Text)) + 1
            End If
        End If

        If Not IsDBNull(TxtSFLastCostPRiceDisc.Text) And TxtSFLastCostPRiceDisc.Text <> "" Then
            If Not IsNumeric(TxtSFLastCostPRiceDisc.Text) Then
                strerror = "Cost Price Discount must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TxtSFLastCostPRiceDisc.Text)) = iFieldNo(CInt(TxtSFLastCostPRiceDisc.Text)) + 1
            End If
        End If

        If Not IsDBNull(TxtSFSalesPrice.Text) And TxtSFSalesPrice.Text <> "" Then
            If Not IsNumeric(TxtSFSalesPrice.Text) Then
                strerror = "Sales price must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TxtSFSalesPrice.Text)) = iFieldNo(CInt(TxtSFSalesPrice.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFUnitOFSale.Text) And txtSFUnitOFSale.Text <> "" Then
            If Not IsNumeric(txtSFUnitOFSale.Text) Then
                strerror = "Unit of Sale must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFUnitOFSale.Text)) = iFieldNo(CInt(txtSFUnitOFSale.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFStockTakeDate.Text) And txtSFStockTakeDate.Text <> "" Then
            If Not IsNumeric(txtSFStockTakeDate.Text) Then
                strerror = "Stock take date must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFStockTakeDate.Text)) = iFieldNo(CInt(txtSFStockTakeDate.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFSTockTakeQty.Text) And txtSFSTockTakeQty.Text <> "" Then
            If Not IsNumeric(txtSFSTockTakeQty.Text) Then
                strerror = "Stocktake qty must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFSTockTakeQty.Text)) = iFieldNo(CInt(txtSFSTockTakeQty.Text)) + 1
            End If
        End If

        ' The web, publish, special offer and category A to C boxes follow the same pattern. Their
        ' messages name the field so the user can tell which box failed.
        If Not IsDBNull(txtSFWebDescription.Text) And txtSFWebDescription.Text <> "" Then
            If Not IsNumeric(txtSFWebDescription.Text) Then
                strerror = "Web Description must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFWebDescription.Text)) = iFieldNo(CInt(txtSFWebDescription.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDetails.Text) And txtSFDetails.Text <> "" Then
            If Not IsNumeric(txtSFDetails.Text) Then
                strerror = "Web Details must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDetails.Text)) = iFieldNo(CInt(txtSFDetails.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFPublishToWeb.Text) And txtSFPublishToWeb.Text <> "" Then
            If Not IsNumeric(txtSFPublishToWeb.Text) Then
                strerror = "Publish to web must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFPublishToWeb.Text)) = iFieldNo(CInt(txtSFPublishToWeb.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFSpecialOffer.Text) And txtSFSpecialOffer.Text <> "" Then
            If Not IsNumeric(txtSFSpecialOffer.Text) Then
                strerror = "Special Offer must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFSpecialOffer.Text)) = iFieldNo(CInt(txtSFSpecialOffer.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFCategoryA.Text) And txtSFCategoryA.Text <> "" Then
            If Not IsNumeric(txtSFCategoryA.Text) Then
                strerror = "Category A must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFCategoryA.Text)) = iFieldNo(CInt(txtSFCategoryA.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFCAtegoryB.Text) And txtSFCAtegoryB.Text <> "" Then
            If Not IsNumeric(txtSFCAtegoryB.Text) Then
                strerror = "Category B must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFCAtegoryB.Text)) = iFieldNo(CInt(txtSFCAtegoryB.Text)) + 1
            End If
        End If

        If Not IsDBNull(TxtSFCategoryC.Text) And TxtSFCategoryC.Text <> "" Then
            If Not IsNumeric(TxtSFCategoryC.Text) Then
                strerror = "Category C must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(TxtSFCategoryC.Text)) = iFieldNo(CInt(TxtSFCategoryC.Text)) + 1
            End If
        End If

        ' Ten quantity and percent pairs follow, and each box is tallied on its own. If a quantity
        ' and its percent are both given 12, index 12 reaches 2 and is reported as a clash.
        If Not IsDBNull(txtSFDisc1Qty.Text) And txtSFDisc1Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc1Qty.Text) Then
                strerror = "discount qty 1  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc1Qty.Text)) = iFieldNo(CInt(txtSFDisc1Qty.Text)) + 1
            End If
        End If


        If Not IsDBNull(txtSFDisc1Percent.Text) And txtSFDisc1Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc1Percent.Text) Then
                strerror = "disc % 1 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc1Percent.Text)) = iFieldNo(CInt(txtSFDisc1Percent.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc2Qty.Text) And txtSFDisc2Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc2Qty.Text) Then
                strerror = "discount qty 2  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc2Qty.Text)) = iFieldNo(CInt(txtSFDisc2Qty.Text)) + 1
            End If
        End If


        If Not IsDBNull(txtSFDisc2Percent.Text) And txtSFDisc2Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc2Percent.Text) Then
                strerror = "disc % 2 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc2Percent.Text)) = iFieldNo(CInt(txtSFDisc2Percent.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc3Qty.Text) And txtSFDisc3Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc3Qty.Text) Then
                strerror = "discount qty 3  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc3Qty.Text)) = iFieldNo(CInt(txtSFDisc3Qty.Text)) + 1
            End If
        End If


        If Not IsDBNull(txtSFDisc3Percent.Text) And txtSFDisc3Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc3Percent.Text) Then
                strerror = "disc % 3 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc3Percent.Text)) = iFieldNo(CInt(txtSFDisc3Percent.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc4Qty.Text) And txtSFDisc4Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc4Qty.Text) Then
                strerror = "discount qty 4  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc4Qty.Text)) = iFieldNo(CInt(txtSFDisc4Qty.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc4Percent.Text) And txtSFDisc4Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc4Percent.Text) Then
                strerror = "disc % 4 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc4Percent.Text)) = iFieldNo(CInt(txtSFDisc4Percent.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc5Qty.Text) And txtSFDisc5Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc5Qty.Text) Then
                strerror = "discount qty 5  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc5Qty.Text)) = iFieldNo(CInt(txtSFDisc5Qty.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc5Percent.Text) And txtSFDisc5Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc5Percent.Text) Then
                strerror = "disc % 5 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc5Percent.Text)) = iFieldNo(CInt(txtSFDisc5Percent.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc6Qty.Text) And txtSFDisc6Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc6Qty.Text) Then
                strerror = "discount qty 6  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc6Qty.Text)) = iFieldNo(CInt(txtSFDisc6Qty.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc6Percent.Text) And txtSFDisc6Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc6Percent.Text) Then
                strerror = "disc % 6 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc6Percent.Text)) = iFieldNo(CInt(txtSFDisc6Percent.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc7Qty.Text) And txtSFDisc7Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc7Qty.Text) Then
                strerror = "discount qty 7  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc7Qty.Text)) = iFieldNo(CInt(txtSFDisc7Qty.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc7Percent.Text) And txtSFDisc7Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc7Percent.Text) Then
                strerror = "disc % 7 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc7Percent.Text)) = iFieldNo(CInt(txtSFDisc7Percent.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSfDisc8Qty.Text) And txtSfDisc8Qty.Text <> "" Then
            If Not IsNumeric(txtSfDisc8Qty.Text) Then
                strerror = "discount qty 8  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSfDisc8Qty.Text)) = iFieldNo(CInt(txtSfDisc8Qty.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc8Percent.Text) And txtSFDisc8Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc8Percent.Text) Then
                strerror = "disc % 8 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc8Percent.Text)) = iFieldNo(CInt(txtSFDisc8Percent.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc9Qty.Text) And txtSFDisc9Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc9Qty.Text) Then
                strerror = "discount qty 9  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc9Qty.Text)) = iFieldNo(CInt(txtSFDisc9Qty.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc9Percent.Text) And txtSFDisc9Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc9Percent.Text) Then
                strerror = "disc % 9 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc9Percent.Text)) = iFieldNo(CInt(txtSFDisc9Percent.Text)) + 1
            End If
        End If


        ' The tenth pair is checked last, so an error in it is reported only after every earlier
        ' box has passed.
        If Not IsDBNull(txtSFDisc10Qty.Text) And txtSFDisc10Qty.Text <> "" Then
            If Not IsNumeric(txtSFDisc10Qty.Text) Then
                strerror = "discount qty 10  must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc10Qty.Text)) = iFieldNo(CInt(txtSFDisc10Qty.Text)) + 1
            End If
        End If

        If Not IsDBNull(txtSFDisc10Percent.Text) And txtSFDisc10Percent.Text <> "" Then
            If Not IsNumeric(txtSFDisc10Percent.Text) Then
                strerror = "disc % 10 must be numeric or blank "
                Return strerror
            Else
                iFieldNo(CInt(txtSFDisc10Percent.Text)) = iFieldNo(CInt(txtSFDisc10Percent.Text)) + 1
            End If
        End If


        ' check that any field has not been allocated twice

        For A = 1 To 200
            ' The scan runs upward from 1, so when several positions clash only the lowest is
            ' reported. For example, clashes at 7 and at 3 produce "3 has been assigned to more
            ' than one field".
            If iFieldNo(A) > 1 Then
                ' The message gives the position number but not the fields that share it, because
                ' the tally keeps only counts.
                strerror = A & " has been assigned to more than one field"
                Return strerror
            End If
        Next

        ' This is reached only when no check failed and no position is shared, so it returns the
        ' empty string set at the start.
        Return strerror
' Target of On Error GoTo. A normal run returns above and never falls through to this label.
ErrFailed:
        ' Err.Description supplies the runtime error's text, for example the out-of-range message
        ' for a position above 200. The caller receives it in the same form as a validation
        ' message and cannot tell the two apart by type.
        strerror = Err.Description
        Return strerror
    End Function


End Class
