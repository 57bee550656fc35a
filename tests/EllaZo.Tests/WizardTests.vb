''' <summary>
''' The wizard for each type whose validator and importer exist: the type's layout saved through its
''' structure form, a small CSV, the type ticked and the file chosen, then FrmObteTra's own
''' fvalidatefile and fImportFile, as Next runs them once licensed. Each test first shows that a file
''' with one bad value gets one validation row naming its line and column and is not passed for import.
''' The tests add their own records to the stand-in's company and leave the sample's records as they are.
''' </summary>
Public Class WizardTests
    ''' <summary>
    ''' The folder is created once, when the class is first used. Every CSV, saved default location
    ''' and exported log of these tests lives here.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "EllaZoWizard")).FullName
    ''' <summary>
    ''' These are the wizard's type check boxes. Validate unticks all of them before ticking one, so
    ''' only that type is validated and imported.
    ''' </summary>
    Private Shared ReadOnly Boxes As String() = {"ChkBoxCustomer", "ChkBoxSupplier", "ChkBoxStock", "ChkBoxBOM", "ChkBoxSalesOrder",
        "ChkBoxPurchaseOrder", "ChKBoxInvoice", "ChkBoxDirectDebit", "ChkBoxNCALL", "ChkBoxBelvelia", "ChkBoxPriceList",
        "ChkBoxPriceListLinkCustomers", "ChKBoxTransimport"}

    <Fact>
    Public Sub CustomerFileUpdatesOneAndAddsOne()
        ' WIZC01 exists beforehand, so the file's first row is an update and its second row an
        ' addition.
        AddRecord("SalesRecord", "ACCOUNT_REF", "WIZC01")
        SaveLayout("frmCustomerStructure", "BtnCFSave", "TxtCFSageAccountREf=1;TxtCFAccountName=2;TxtCFStreet1=3;TxtCFPostCode=4")
        Assert.Equal({"Account Ref cannot be larger than 8 characters|3|1"}, Errors("ChkBoxCustomer", "Ref,Name", "WIZC01,A", "WIZC0123X,B"))
        ' The quoted name keeps its comma inside one column, and the name stored below has no
        ' comma.
        Assert.Empty(Validate("ChkBoxCustomer", "Ref,Name,Street,Postcode", "WIZC01,""Wizard Customer, One"",5 High St,AB1 2CD", "WIZC02,Wizard Two,6 High St,AB1 2CE"))
        ' Only the first two import rows, the per-record ones, are compared.
        Assert.Equal({"Customer Updated|WIZC01", "Customer Added|WIZC02"}, Import().Take(2).Select(Function(r) r(0) & "|" & r(1)))
        Assert.Equal({"Wizard Customer One", "5 High St", "AB1 2CD"}, Record("SalesRecord", "ACCOUNT_REF", "WIZC01", "NAME", "ADDRESS_1", "ADDRESS_5"))
        Assert.Equal({"Wizard Two"}, Record("SalesRecord", "ACCOUNT_REF", "WIZC02", "NAME"))
        ' A short row takes no field of the longer row before it.
        Assert.Empty(Validate("ChkBoxCustomer", "Ref,Name,Street,Postcode", "WIZC03,Wizard Three,7 High St,AB1 2CF", "WIZC04,Wizard Four"))
        ' The import rows are not used here; the record is checked directly.
        Import()
        ' WIZC04's ADDRESS_1 is empty, even though the row before it had a street.
        Assert.Equal({"Wizard Four", ""}, Record("SalesRecord", "ACCOUNT_REF", "WIZC04", "NAME", "ADDRESS_1"))
    End Sub

    <Fact>
    Public Sub SupplierFileUpdatesOneAndAddsOne()
        AddRecord("PurchaseRecord", "ACCOUNT_REF", "WIZS01")
        SaveLayout("frmSupplierStructure", "BtnSFSave", "TxtSFSageAccountREf=1;TxtSFAccountName=2;TxtSFStreet1=3;TxtSFPostCode=4;TxtSFDefaultTaxCode=5")
        ' Errors passes the full column set, with empty street and postcode cells.
        Assert.Equal({"Account Ref cannot be larger than 8 characters|3|1"}, Errors("ChkBoxSupplier", "Ref,Name,Street,Postcode,Tax", "WIZS01,A,,,T1", "WIZS0123X,B,,,T1"))
        Assert.Empty(Validate("ChkBoxSupplier", "Ref,Name,Street,Postcode,Tax", "WIZS01,Wizard Supplier,9 Low Rd,XY1 1XY,T1", "WIZS02,Wizard Two,8 Low Rd,XY1 1XZ,T5"))
        Assert.Equal({"Supplier Updated|WIZS01", "Supplier Added|WIZS02"}, Import().Take(2).Select(Function(r) r(0) & "|" & r(1)))
        ' The file's T1 is stored as DEF_TAX_CODE 1, and WIZS02's T5 as 5.
        Assert.Equal({"Wizard Supplier", "XY1 1XY", "1"}, Record("PurchaseRecord", "ACCOUNT_REF", "WIZS01", "NAME", "ADDRESS_5", "DEF_TAX_CODE"))
        Assert.Equal({"Wizard Two", "5"}, Record("PurchaseRecord", "ACCOUNT_REF", "WIZS02", "NAME", "DEF_TAX_CODE"))
    End Sub

    <Fact>
    Public Sub StockFileUpdatesOneAndAddsOne()
        AddRecord("StockRecord", "STOCK_CODE", "WIZSTK1")
        SaveLayout("frmStockStructure", "BtnBFSave", "TxtSFProductCode=1;TxtSFDescription=2;TxtSFItemType=3;TxtSFSalesPrice=4")
        Assert.Equal({"Item Type not supplied|3|3"}, Errors("ChkBoxStock", "Code,Description,Type,Price", "WIZSTK1,A,0,1", "WIZSTK2,B,,1"))
        ' The type is given once as the text Service Item and once as 1. The second row's code is
        ' in lower case.
        Assert.Empty(Validate("ChkBoxStock", "Code,Description,Type,Price", "WIZSTK1,Wizard widget,Service Item,13.50", "wizstk2,Wizard gadget,1,2.25"))
        ' The import row keeps the file's spelling, wizstk2.
        Assert.Equal({"Stock record Amended|WIZSTK1", "Stock record Added|wizstk2"}, Import().Take(2).Select(Function(r) r(0) & "|" & r(1)))
        ' Service Item is stored as ITEM_TYPE 2.
        Assert.Equal({"Wizard widget", "2", "13.50"}, Record("StockRecord", "STOCK_CODE", "WIZSTK1", "DESCRIPTION", "ITEM_TYPE", "SALES_PRICE"))
        ' The record is found and stored as WIZSTK2, in upper case.
        Assert.Equal({"WIZSTK2", "Wizard gadget", "1", "2.25"}, Record("StockRecord", "STOCK_CODE", "WIZSTK2", "STOCK_CODE", "DESCRIPTION", "ITEM_TYPE", "SALES_PRICE"))
        ' An empty tax code cell is left to the company's default, on import as in validation.
        SaveLayout("frmStockStructure", "BtnBFSave", "TxtSFProductCode=1;TxtSFDescription=2;TxtSFItemType=3;TxtSFSalesPrice=4;TxtSFTaxCode=5")
        ' The tax cell is empty, and validation still passes.
        Assert.Empty(Validate("ChkBoxStock", "Code,Description,Type,Price,Tax", "WIZSTK3,Wizard taxed,1,1.00,"))
        Assert.Equal({"Stock record Added|WIZSTK3"}, Import().Take(1).Select(Function(r) r(0) & "|" & r(1)))
    End Sub

    ''' <summary>
    ''' The test runs once with the plain layout form and once with the Z layout, whose three extra
    ''' check boxes are set False.
    ''' </summary>
    <Theory>
    <InlineData(False, "FrmPurchaseOrderStructure")>
    <InlineData(True, "frmPurchaseOrderStructureZ")>
    Public Sub PurchaseOrderFilePostsOneOrderPerGroup(variantZ As Boolean, layout As String)
        Dim form = TestProgram.Main()
        ' bZtech is set on the program's form before the layout is saved, and it is cleared again
        ' in Finally.
        form.bZtech = variantZ
        Try
            SaveLayout(layout, "BtnTFSave", "TxtIFAccountReference=1;TxtIFGrouping1=2;TxtIFLineProductCode=3;TxtIFLineQuantity=4;TxtIFLineUnitPrice=5;" &
                       "TxtIFLineDescription=6;TxtIFDate=7;TxtIFLineUnits=8;TxtIFLineNominalCode=9;TxtIFLineVATCode=10" & If(variantZ, ";ChkCreateProject=False;ChkOnOrder=False;ChkReplacePO=False", ""))
            Dim header = "Supplier,Order,Product,Qty,Price,Description,Date,Units,Nominal,Tax"
            Assert.Equal({"Line nominal code cannot be larger than 8 characters|3|9"}, Errors("ChkBoxPurchaseOrder", header,
                         "SUPP001,A,STOCK001,1,2,Blue,01/03/2024,Each,5000,T1", "SUPP001,A,STOCK001,1,2,Blue,01/03/2024,Each,500000000,T1"))
            ' No VAT value column: each line's VAT comes from its tax code, T1 20 % and T5 5 %.
            Assert.Empty(Validate("ChkBoxPurchaseOrder", header, "SUPP001,PO-A,STOCK001,10,7.25,Blue widget,01/03/2024,Each,5000,T1",
                                  "SUPP001,PO-A,STOCK001,5,7.00,Blue widget,01/03/2024,Each,5000,T5", "SUPP001,PO-B,STOCK001,1,7.25,Blue widget,02/03/2024,Each,5000,T1"))
            ' Rows whose third field is empty are dropped, which keeps the rows that carry an
            ' order's grouping key.
            Dim posted = Import().Where(Function(r) r(2) <> "").ToList()
            ' PO-A's two lines become one order and PO-B becomes another. The second field holds
            ' the supplier's name, not SUPP001.
            Assert.Equal({"Brook Supplies Ltd|PO-A", "Brook Supplies Ltd|PO-B"}, posted.Select(Function(r) r(1) & "|" & r(2)))
            ' The order number is the run of digits after "Order" in the first posted row's
            ' message.
            Dim number = Text.RegularExpressions.Regex.Match(posted(0)(0), "Order +(\d+)").Groups(1).Value
            Dim order = Record("POPRecord", "ORDER_NUMBER", number, "ACCOUNT_REF", "NET_AMOUNT", "TAX_AMOUNT")
            ' PO-A's net is 10 × 7.25 + 5 × 7.00 = 72.50 + 35.00 = 107.50, and its tax is 14.50 +
            ' 1.75 = 16.25.
            Assert.Equal({"SUPP001", "107.50", "16.25"}, {order(0), CDec(order(1)).ToString("0.00"), CDec(order(2)).ToString("0.00")})
            ' Line by line, 72.50 at 20 % is 14.50 and 35.00 at 5 % is 1.75.
            Assert.Equal({"14.50", "1.75"}, OrderLines(number, "TAX_AMOUNT"))
            ' Each line with an empty grouping key is an order of its own, and every one is posted.
            Assert.Empty(Validate("ChkBoxPurchaseOrder", header, "SUPP001,,STOCK001,1,7.25,Blue widget,01/03/2024,Each,5000,T1", "SUPP001,,STOCK001,2,7.25,Blue widget,01/03/2024,Each,5000,T1"))
            ' Two rows match "Order n Posted", one for each line of the file.
            Assert.Equal(2, Import().Where(Function(r) Text.RegularExpressions.Regex.IsMatch(r(0), "Order +\d+ Posted")).Count)
            ' With no price or nominal code, a message line takes neither from the stock line before it.
            Assert.Empty(Validate("ChkBoxPurchaseOrder", header, "SUPP001,PO-M,STOCK001,1,,Blue widget,01/03/2024,Each,,T1", "SUPP001,PO-M,M,1,,Call-out note,01/03/2024,Each,,T1"))
            ' PO-M's order number is taken from its own import row.
            number = Text.RegularExpressions.Regex.Match(Import().First(Function(r) r(2) = "PO-M")(0), "Order +(\d+)").Groups(1).Value
            ' The stock line gets 7.25 and nominal 4000 although its cells are empty, while the M
            ' line gets 0.00 and 5000. OrderLines formats values as money, so CInt turns "4000.00"
            ' back into 4000.
            Assert.Equal({"7.25|4000", "0.00|5000"}, OrderLines(number, "UNIT_PRICE").Zip(OrderLines(number, "NOMINAL_CODE"), Function(price, nominal) price & "|" & CInt(nominal)))
        Finally
            form.bZtech = False
        End Try
    End Sub

    <Fact>
    Public Sub ZPurchaseOrderWithReplaceTickedReplacesTheOrderOfItsNumber()
        Dim form = TestProgram.Main()
        form.bZtech = True
        Try
            ' TxtIFPONo takes column 10, the order number, and ChkReplacePO is ticked.
            SaveLayout("frmPurchaseOrderStructureZ", "BtnTFSave", "TxtIFAccountReference=1;TxtIFGrouping1=2;TxtIFLineProductCode=3;TxtIFLineQuantity=4;TxtIFLineUnitPrice=5;" &
                       "TxtIFLineDescription=6;TxtIFDate=7;TxtIFLineUnits=8;TxtIFLineNominalCode=9;TxtIFPONo=10;ChkCreateProject=False;ChkOnOrder=False;ChkReplacePO=True")
            Dim header = "Supplier,Order,Product,Qty,Price,Description,Date,Units,Nominal,PO"
            ' The first file gives order 701 two lines, of 2 and 1 units at 7.25.
            Assert.Empty(Validate("ChkBoxPurchaseOrder", header, "SUPP001,Z1,STOCK001,2,7.25,Blue widget,01/03/2024,Each,5000,701",
                                  "SUPP001,Z1,STOCK001,1,7.25,Blue widget,01/03/2024,Each,5000,701"))
            Import()
            ' The second file carries the same number, 701, with one line of 4 × 7.00.
            Assert.Empty(Validate("ChkBoxPurchaseOrder", header, "SUPP001,Z1,STOCK001,4,7.00,Blue widget,02/03/2024,Each,5000,701"))
            Assert.Contains(Import(), Function(r) r(0).Contains("Order  701 Posted"))
            ' The order now holds only the new line: net 28.00 and tax 5.60, not the first
            ' import's 21.75 added to it.
            Assert.Equal({"28.00", "5.60"}, Record("POPRecord", "ORDER_NUMBER", "701", "NET_AMOUNT", "TAX_AMOUNT").Select(Function(v) CDec(v).ToString("0.00")))
            ' Exactly one line remains on the order.
            Assert.Equal({"28.00"}, OrderLines("701", "NET_AMOUNT"))
        Finally
            form.bZtech = False
        End Try
    End Sub

    <Fact>
    Public Sub DirectDebitFileShowsItsTotalsThenPostsAndAllocates()
        AddRecord("SalesRecord", "ACCOUNT_REF", "WIZD01")
        ' A credit note of the invoice's reference, posted before it, is not what the receipt pays.
        PostInvoice("WIZD01", "WIZINV1", 10, 0, 2)
        ' This invoice of 100 net and 20 tax leaves 120 owed, and the call before it has 10 net.
        ' PostInvoice skips each one when it is already there, so reruns post nothing new.
        PostInvoice("WIZD01", "WIZINV1", 100, 20)
        ' TxtDFSageBankAccount holds the bank code 1200, not a column number, and
        ' ChkBoxImportPayment is ticked.
        SaveLayout("FrmDirectDebitStructure", "BtnTFSave", "TxtDFAccountRef=1;TxtDFCommentInvNo=2;TxtDFStatus=3;TxtDFAmount=4;TxtDFCollectionDate=5;" &
                   "TxtDFPayerName=6;TxtDFAccountName=7;TxtDFClient=8;TxtDFSageBankAccount=1200;ChkBoxImportPayment=True")
        Dim header = "Account,Invoice,Status,Amount,Collected,Payer,Name,Client"
        Dim totals As String = Nothing
        ' The handler joins the three totals boxes of FrmDirectDebitTotals with "|" and closes the
        ' form. Other dialogs are left alone.
        DialogHandler = Function(dialog)
                            If dialog.GetType().Name <> "FrmDirectDebitTotals" Then Return False
                            totals = String.Join("|", {"TxtPaidAllocated", "TxtPaidUnallocated", "TxtUnpaidAllocated"}.Select(Function(box) CType(Member(dialog, box), Control).Text))
                            dialog.Close()
                            Return True
                        End Function
        Try
            Assert.Equal({"Amount must be numeric|3|4"}, Errors("ChkBoxDirectDebit", header, "WIZD01,WIZINV1,Paid,1,15/03/2024,P,N,C", "WIZD01,WIZINV1,Paid,abc,15/03/2024,P,N,C"))
            ' Because validation failed, the totals form never opened.
            Assert.Null(totals)
            ' A payment whose invoice is not found is imported unallocated, as the layout asks.
            Assert.Empty(Validate("ChkBoxDirectDebit", header, "WIZD01,WIZINV1,Paid,70.00,15/03/2024,Wizard DD,Wizard,C1",
                                  "WIZD01,WIZINV1,Unpaid,15.00,15/03/2024,Wizard DD,Wizard,C1", "WIZD01,WIZNONE,Paid,5.00,15/03/2024,On account,Wizard,C1", "WIZD01,WIZNONE,Unpaid,2.00,15/03/2024,On account,Wizard,C1"))
        Finally
            DialogHandler = Nothing
        End Try
        ' The totals are 70.00 paid and allocated (WIZINV1) and 5.00 paid and unallocated
        ' (WIZNONE). The third box has 15.00 + 2.00 = 17.00, so both unpaid rows count there
        ' whether or not their invoice is found.
        Assert.Equal("70.00|5.00|17.00", totals)
        Dim rows = Import().Select(Function(r) r(0)).ToList()
        ' Allocation rows are left out here and counted below. The unpaid rows only update the
        ' customer memo.
        Assert.Equal({"Sales Receipt posted   WIZINV1 : Wizard DD", "Customer Memo Updated  WIZINV1 : Unpaid For Client C1", "Sales Receipt posted   WIZNONE : On account",
                      "Customer Memo Updated  WIZNONE : Unpaid For Client C1"},
                     rows.Where(Function(r) Not r.StartsWith("Sales Allocation")))
        ' Only WIZINV1's receipt is allocated.
        Assert.Single(rows, Function(r) r.StartsWith("Sales Allocation posted   WIZINV1"))
        Dim account = Record("SalesRecord", "ACCOUNT_REF", "WIZD01", "BALANCE", "MEMO")
        ' The balance is 120 invoice − 10 − 70 − 5 = 35; the unpaid rows leave it unchanged.
        Assert.Equal(35D, CDec(account(0)))
        Assert.Contains("UnpaidTransaction :WIZINV1 For Client C1", account(1))
    End Sub

    <Fact>
    Public Sub PriceListFileReplacesTheListsPrices()
        AddRecord("StockRecord", "STOCK_CODE", "WIZPL1")
        ' "Name=" sets a box to empty, so customer and currency are left unmapped.
        SaveLayout("frmPriceListStructure", "BtnPLSave", "TxtPLPriceListCode=1;TxtPLProductCode=2;TxtPLPrice=3;TxtPLCustomerCode=;TxtPLCurrency=")
        Assert.Equal({"Price must be numeric|3|3"}, Errors("ChkBoxPriceList", "List,Product,Price", "WIZPL,STOCK001,1", "WIZPL,STOCK001,abc"))
        Assert.Empty(Validate("ChkBoxPriceList", "List,Product,Price", "WIZPL,STOCK001,9.99", "WIZPL,WIZPL1,5.00"))
        ' The first import writes one Updated row for the list and then one row per price.
        Assert.Equal({"Price list Updated|WIZPL|", "Price Imported|WIZPL|STOCK001", "Price Imported|WIZPL|WIZPL1"}, Import().Select(Function(r) r(0) & "|" & r(1) & "|" & r(2)))
        ' Prices sorts its result by stock code.
        Assert.Equal({"STOCK001|9.99", "WIZPL1|5.00"}, Prices("WIZPL"))
        ' Imported again, the list's prices are replaced by the file's.
        Assert.Empty(Validate("ChkBoxPriceList", "List,Product,Price", "wizpl,STOCK001,8.88", "wizpl,WIZPL1,4.44"))
        ' The lower-case list code in the second file brings no list row, only price rows.
        Assert.Equal({"Price Imported|wizpl|STOCK001", "Price Imported|wizpl|WIZPL1"}, Import().Select(Function(r) r(0) & "|" & r(1) & "|" & r(2)))
        ' The list is still found as WIZPL, it has the new prices, and none of the old ones
        ' remain.
        Assert.Equal({"STOCK001|8.88", "WIZPL1|4.44"}, Prices("WIZPL"))
    End Sub

    <Fact>
    Public Sub PriceListLinkFileSetsTheCustomersPriceList()
        AddRecord("SalesRecord", "ACCOUNT_REF", "WIZL01")
        AddRecord("SalesRecord", "ACCOUNT_REF", "WIZL02")
        ' This layout maps the customer to column 2 and leaves product and price empty.
        SaveLayout("frmPriceListStructure", "BtnPLSave", "TxtPLPriceListCode=1;TxtPLCustomerCode=2;TxtPLProductCode=;TxtPLPrice=;TxtPLCurrency=")
        Assert.Equal({"Customer Account Ref does not exist in Sage 50   WIZL09|3|2"}, Errors("ChkBoxPriceListLinkCustomers", "List,Customer", "TRADE,WIZL01", "TRADE,WIZL09"))
        Assert.Empty(Validate("ChkBoxPriceListLinkCustomers", "List,Customer", "TRADE,WIZL01", "TRADE,WIZL02"))
        Assert.Equal({"Linked ok|TRADE|WIZL01", "Linked ok|TRADE|WIZL02"}, Import().Select(Function(r) r(0) & "|" & r(1) & "|" & r(2)))
        Assert.Equal({"TRADE"}, Record("SalesRecord", "ACCOUNT_REF", "WIZL02", "PRICE_LIST_REF"))
    End Sub

    <Fact>
    Public Sub ExportedResultsHoldTheGridRows()
        Dim form = TestProgram.Main()
        ' The log location is Folder, which is where Export reads the written file.
        SetText(form, "TxtLogFileLocation", Folder)
        SaveLayout("frmCustomerStructure", "BtnCFSave", "TxtCFSageAccountREf=1;TxtCFAccountName=2;TxtCFStreet1=3;TxtCFPostCode=4")
        ' The second row has no account ref. Its result is checked through the export, not through
        ' the returned rows.
        Validate("ChkBoxCustomer", "Ref,Name,Street,Postcode", "WIZX01,Export One,1 Road,AA1 1AA", ",Export Two,2 Road,AA2 2AA")
        ' The log line is the message with Row and Column words, not the grid's separate fields.
        Assert.Equal({"Account Ref not supplied  Row 3 Column 1"}, Export(form, "BtnExportValidationResults", "VILOG"))
        Validate("ChkBoxCustomer", "Ref,Name,Street,Postcode", "WIZX01,Export One,1 Road,AA1 1AA", "WIZX02,Export Two,2 Road,AA2 2AA")
        Import()
        ' After the per-record rows come two totals lines with their counts.
        Assert.Equal({"Customer Added  WIZX01  Export One", "Customer Added  WIZX02  Export Two", "customers Added  2", "customers Updated   0"},
                     Export(form, "BtnExportImportResults", "IILOG"))
    End Sub

    ''' <summary>Opens the structure form, sets only its boxes ("Name=value;…") and a heading line count of 1, and saves.</summary>
    Private Shared Sub SaveLayout(formName As String, saveButton As String, settings As String)
        UseSampleCompany(TestProgram.Main())
        ' Earlier messages are discarded, so the final check sees only those raised by the save.
        TakeMessages()
        ' Assembly.GetType with ignoreCase True finds the form whatever the case of formName, and
        ' it throws when no type matches.
        Dim layout = OnUi(Function() CType(Activator.CreateInstance(GetType(EllaZo.FrmObteTra).Assembly.GetType("EllaZo." & formName, True, True)), Form))
        ' A fresh layout: columns saved by an earlier layout are cleared first.
        OnUi(Sub() AllControls(layout).OfType(Of TextBox)().ToList().ForEach(Sub(box) box.Text = ""))
        SetText(layout, "TxtNoOfHeadingLines", "1")
        SetText(layout, "TxtDefaultLocation", Folder)
        ' Each setting has the form "BoxName=value". The value is the text after the first "=",
        ' and it is empty for "TxtPLCustomerCode=".
        For Each setting In settings.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim box = CType(Member(layout, setting.Split("="c)(0)), Control), value = setting.Split("="c)(1)
            OnUi(Sub()
                     ' Check boxes take their value through CBool, so it must be True or False;
                     ' other controls take it as text.
                     If TypeOf box Is CheckBox Then CType(box, CheckBox).Checked = CBool(value) Else box.Text = value
                 End Sub)
        Next
        Click(layout, saveButton)
        OnUi(Sub() layout.Dispose())
        Assert.Empty(TakeMessages())
    End Sub

    ''' <summary>Ticks only the type's box, chooses a CSV of these lines and validates it; returns the validation rows.</summary>
    Private Shared Function Validate(box As String, ParamArray lines As String()) As List(Of String())
        Dim form = TestProgram.Main()
        ' Each type box has one file in Folder, which WriteAllLines replaces. Callers put the
        ' heading first to match the single heading line that SaveLayout sets.
        Dim file = Path.Combine(Folder, box & ".csv")
        IO.File.WriteAllLines(file, lines)
        UseSampleCompany(form)
        OnUi(Sub()
                 For Each name In Boxes
                     CType(Member(form, name), CheckBox).Checked = False
                 Next
                 CType(Member(form, box), CheckBox).Checked = True
             End Sub)
        SetText(form, "TxtFileToImport", file)
        CallMethod(form, "fvalidatefile")
        ' The rows are read before the check that bvAlidatedok is True exactly when there are
        ' none.
        Dim rows = Table(form, "dtValidation")
        ' Next goes on to the import only when the file validated.
        Assert.Equal(rows.Count = 0, CBool(Member(form, "bvAlidatedok")))
        Return rows
    End Function

    ''' <summary>The validation rows of a file as "message|line|column".</summary>
    Private Shared Function Errors(box As String, ParamArray lines As String()) As String()
        ' Trim removes the padding around each message. The row's second and third fields are the
        ' line and the column.
        Return Validate(box, lines).Select(Function(r) r(0).Trim() & "|" & r(1) & "|" & r(2)).ToArray()
    End Function

    ''' <summary>Imports the validated file; returns the import rows.</summary>
    Private Shared Function Import() As List(Of String())
        Dim form = TestProgram.Main()
        TakeMessages()
        ' This imports the file and the ticks that the last Validate left on the form.
        CallMethod(form, "fImportFile")
        ' A successful import adds no validation rows.
        Assert.Empty(Table(form, "dtValidation"))
        Return Table(form, "dtImport")
    End Function

    Private Shared Function Table(form As EllaZo.FrmObteTra, name As String) As List(Of String())
        Dim dt = CType(Member(form, name), DataTable)
        ' The rows are read on the UI thread. DBNull cells become "", and every other value passes
        ' through CStr.
        Return OnUi(Function() dt.Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray.Select(Function(v) If(IsDBNull(v), "", CStr(v))).ToArray()).ToList())
    End Function

    ''' <summary>Clicks an export button, names the log "wizard" in its input box, and returns the lines written.</summary>
    Private Shared Function Export(form As EllaZo.FrmObteTra, button As String, prefix As String) As String()
        Dim file = Path.Combine(Folder, prefix & "wizard.TXT")
        ' Any old log is deleted first, so the lines read back belong to this export.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        DialogHandler = Function(dialog)
                            ' Any dialog with exactly one text box is treated as the name prompt:
                            ' it gets "wizard" and OK. Other dialogs are left to their default
                            ' handling.
                            Dim boxes = AllControls(dialog).OfType(Of TextBox)().ToList()
                            If boxes.Count <> 1 Then Return False
                            boxes(0).Text = "wizard"
                            dialog.DialogResult = DialogResult.OK
                            Return True
                        End Function
        Try
            Click(form, button)
        Finally
            DialogHandler = Nothing
        End Try
        ' The log file is named prefix + "wizard" + ".TXT" and sits in Folder.
        Return IO.File.ReadAllLines(file)
    End Function

    ''' <summary>Runs work on the program's workspace, connected to the stand-in's company.</summary>
    Private Shared Function InSage(Of T)(work As Func(Of Object, T)) As T
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        ' InSage connects under "WizardTests" and disconnects in Finally, even when work throws.
        CallMethod(form, "SubConnectToSage50", "WizardTests")
        Try
            ' work runs on the UI thread and receives the workspace as Object, so the calls inside
            ' it are late-bound.
            Return OnUi(Function() work(form.oWS))
        Finally
            CallMethod(form, "SubDisconnectFromSage50")
        End Try
    End Function

    ''' <summary>Fields of the record found by kind and key, or Nothing when there is none.</summary>
    Private Shared Function Record(kind As String, keyField As String, key As String, ParamArray fields As String()) As String()
        Return InSage(Function(ws)
                          Dim rec As Object = ws.CreateObject(kind)
                          ' The key field is set and then Find(False) is called; if it finds
                          ' nothing, the function returns Nothing.
                          rec.Fields.Item(keyField).Value = key
                          If Not rec.Find(False) Then Return Nothing
                          ' Each field comes back as CStr of its value.
                          Return fields.Select(Function(f) CStr(rec.Fields.Item(f).Value)).ToArray()
                      End Function)
    End Function

    ''' <summary>A field of each line of a purchase order, as money.</summary>
    Private Shared Function OrderLines(number As String, field As String) As String()
        Return InSage(Function(ws)
                          Dim order As Object = ws.CreateObject("POPRecord")
                          order.Fields.Item("ORDER_NUMBER").Value = number
                          order.Find(False)
                          ' Link gives the order's lines; if MoveFirst returns False, the list
                          ' stays empty.
                          Dim lines As Object = order.Link(), all As New List(Of String), more As Boolean = lines.MoveFirst()
                          While more
                              ' Every value goes through CDec and is formatted to two decimals, so
                              ' only numeric fields can be read.
                              all.Add(CDec(lines.Fields.Item(field).Value).ToString("0.00"))
                              more = lines.MoveNext()
                          End While
                          Return all.ToArray()
                      End Function)
    End Function

    ''' <summary>The prices of a price list as "stock code|price", by stock code.</summary>
    Private Shared Function Prices(list As String) As String()
        Return InSage(Function(ws)
                          Dim rec As Object = ws.CreateObject("PriceRecord"), all As New List(Of String)
                          Dim more As Boolean = rec.MoveFirst()
                          While more
                              ' Every price record is scanned. EXT_REF and STOCK_CODE are trimmed
                              ' before the match and in the output.
                              If CStr(rec.Fields.Item("EXT_REF").Value).Trim() = list Then all.Add(CStr(rec.Fields.Item("STOCK_CODE").Value).Trim() & "|" & CDec(rec.Fields.Item("STORED_PRICE").Value).ToString("0.00"))
                              more = rec.MoveNext()
                          End While
                          ' The result is sorted so that the comparison does not depend on record
                          ' order.
                          Return all.OrderBy(Function(p) p).ToArray()
                      End Function)
    End Function

    ''' <summary>Adds a record named after its key unless the company has it.</summary>
    Private Shared Sub AddRecord(kind As String, keyField As String, key As String)
        InSage(Function(ws)
                   Dim rec As Object = ws.CreateObject(kind)
                   rec.Fields.Item(keyField).Value = key
                   ' An existing record is left as it is. A new record gets its key as its name,
                   ' in DESCRIPTION for stock records and in NAME otherwise.
                   If rec.Find(False) Then Return False
                   rec.Fields.Item(If(kind = "StockRecord", "DESCRIPTION", "NAME")).Value = key
                   Return rec.Update()
               End Function)
    End Sub

    ''' <summary>Posts a sales invoice (or, by type, credit) of one split to a customer unless one of its type and reference is there.</summary>
    Private Shared Sub PostInvoice(account As String, reference As String, net As Decimal, tax As Decimal, Optional type As Integer = 1)
        InSage(Function(ws)
                   Dim customer As Object = ws.CreateObject("SalesRecord")
                   customer.Fields.Item("ACCOUNT_REF").Value = account
                   customer.Find(False)
                   Dim headers As Object = customer.Link(), more As Boolean = headers.MoveFirst()
                   While more
                       ' A header with the same INV_REF and TYPE among the customer's linked
                       ' transactions means it is already posted, and nothing is posted again.
                       If CStr(headers.Fields.Item("INV_REF").Value) = reference AndAlso CInt(headers.Fields.Item("TYPE").Value) = type Then Return False
                       more = headers.MoveNext()
                   End While
                   Dim post As Object = ws.CreateObject("TransactionPost")
                   ' TYPE comes from the caller and defaults to 1. The direct debit test's first
                   ' call passes 2.
                   post.Header("TYPE").Value = type
                   post.Header("ACCOUNT_REF").Value = account
                   post.Header("DATE").Value = New Date(2024, 2, 1)
                   post.Header("INV_REF").Value = reference
                   ' The posting has one split on nominal 4000 carrying the given net and tax.
                   Dim split As Object = post.Items.Add()
                   split.Fields.Item("NOMINAL_CODE").Value = "4000"
                   split.Fields.Item("TAX_CODE").Value = 1
                   split.Fields.Item("NET_AMOUNT").Value = net
                   split.Fields.Item("TAX_AMOUNT").Value = tax
                   ' Update's result is returned to InSage, and the caller discards it.
                   Return post.Update()
               End Function)
    End Sub

End Class
