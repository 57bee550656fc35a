''' <summary>
''' Sales order import (fImportSalesOrderFile, FrmObteTra.ImportSalesOrder.vb) behind its validator
''' (fValidateSalesOrderFile), run as Next runs them on a layout saved through FrmSalesOrderStructure.
''' </summary>
Public Class SalesOrderTests

    <Fact>
    Public Sub TwoOrdersImportWithTheirLines()
        ' The two A1 rows are adjacent, so they form one order of two lines, and A2 forms a second
        ' order. Run returns the import rows only when validation returned none.
        Dim result = Run(
            "A1,CUST001,01/03/2024,P,STOCK001,2,10.50,Blue widget,T1,,,PO-77,,,,,O",
            "A1,CUST001,01/03/2024,P,S1,1,4.00,Delivery,,,,,,,,,O",
            "A2,CUST001,02/03/2024,P,STOCK001,3,,,,,,,,,,,O")
        Assert.Empty(result.Validation)
        ' The two spaces after Order leave out summary rows such as "Orders Posted   2", which
        ' begin with Orders.
        Dim posted = result.Import.Where(Function(r) r(0).StartsWith("Order  ")).ToList()
        Assert.Equal(2, posted.Count)
        ' Column 3 of an import row holds its message kind. Posted orders show ImportMessage, and
        ' no row of the run may show ErrorMessage.
        Assert.All(posted, Sub(r) Assert.Equal("ImportMessage", r(3)))
        ' Column 2 carries each order's grouping key from column 1 of the file, so the orders come
        ' back in file order.
        Assert.Equal({"A1", "A2"}, posted.Select(Function(r) r(2)).ToArray())
        Assert.Contains(result.Import, Function(r) r(0) = "Orders Posted   2")
        Assert.Contains(result.Import, Function(r) r(0) = "Orders Failed  0")
        Assert.DoesNotContain(result.Import, Function(r) r(3) = "ErrorMessage")
        Assert.Empty(TakeMessages())

        Dim first = ReadOrder(OrderNumber(posted(0)))
        ' Column 1 of a posted row must equal the order's NAME as read back. The header snapshot
        ' holds only these four fields plus PRICE, so asking Values for any other name throws.
        Assert.Equal({"CUST001", "PO-77", posted(0)(1)}, Values(first.Header, "ACCOUNT_REF", "SUPP_ORDER_NUMBER", "NAME"))
        Assert.NotEmpty(posted(0)(1))
        ' 01/03/2024 is read day first, and the literal #3/1/2024# is month first, so both mean 1
        ' March.
        Assert.Equal(#3/1/2024#, CDate(first.Header("ORDER_DATE")))
        Assert.Equal(2, first.Lines.Count)
        ' Worked: 2 × 10.50 = 21 net, and 21 × 20 / 100 = 4.2 tax at the rate read back. T1 comes
        ' back as tax code 1, under nominal 4000.
        Assert.Equal({"STOCK001", "Blue widget", "2", "10.5", "21", "1", "20", "4.2", "4000"},
                     Values(first.Lines(0), "STOCK_CODE", "DESCRIPTION", "QTY_ORDER", "UNIT_PRICE", "NET_AMOUNT", "TAX_CODE", "TAX_RATE", "TAX_AMOUNT", "NOMINAL_CODE"))
        ' The S1 line keeps its own description, and its net is 1 × 4.00 = 4 under the same tax
        ' code.
        Assert.Equal({"S1", "Delivery", "4", "1"}, Values(first.Lines(1), "STOCK_CODE", "DESCRIPTION", "NET_AMOUNT", "TAX_CODE"))

        ' A blank price is the customer's price for the product in Sage (other tests may change it).
        Dim second = ReadOrder(OrderNumber(posted(1)))
        Assert.Equal(#3/2/2024#, CDate(second.Header("ORDER_DATE")))
        Dim price = CDbl(second.Header("PRICE"))
        Assert.True(price > 0)
        ' With p as CUST001's price for STOCK001, the line must show quantity 3, unit price p and
        ' net 3 × p. All of these are compared as the plain-number text that Snapshot produces.
        Assert.Equal({"STOCK001", "3", CStr(price), CStr(3 * price)}, Values(second.Lines.Single(), "STOCK_CODE", "QTY_ORDER", "UNIT_PRICE", "NET_AMOUNT"))
    End Sub

    <Fact>
    Public Sub UnknownCustomerFailsValidationOnItsRow()
        Dim result = Run(
            "B1,CUST001,01/03/2024,P,STOCK001,1,10,,,,,,,,,,O",
            "B2,NOSUCH,01/03/2024,P,STOCK001,1,10,,,,,,,,,,O")
        Assert.Contains(result.Validation, Function(r) r(0).StartsWith("Customer Account Ref does not exist in Sage 50") AndAlso r(1) = "3" AndAlso r(2) = "2")
        ' Run skips import whenever validation returned rows, so not even B1's valid order is
        ' posted.
        Assert.Empty(result.Import)
    End Sub

    <Fact>
    Public Sub OnlyAdjacentLinesShareAnOrderAndLineRulesHold()
        ' C1 comes back after C2, so it starts a third order. The first order's tax code is given
        ' as a bare number, its discount as a percentage and its date as DDMMYYYY; its second line
        ' carries its own VAT value; its payment becomes a sales receipt on account.
        Dim reference = "R" & (DateTime.UtcNow.Ticks Mod 100000000)
        Dim result = Run(
            "C1,CUST001,05032024,P,STOCK001,4,2.50,,5,,10,,50,1200," & reference & ",SA,O",
            "C1,CUST001,05032024,P,STOCK001,1,10,,,1.99,,,,,,,O",
            "C2,CUST001,05032024,P,STOCK001,1,10,,,,,,,,,,O",
            "C1,CUST001,05032024,P,STOCK001,1,10,,,,,,,,,,O")
        Assert.Empty(result.Validation)
        Dim posted = result.Import.Where(Function(r) r(0).StartsWith("Order  ")).ToList()
        ' The keys come back as C1, C2, C1, which is three orders, so the trailing C1 row is not
        ' merged into the first order.
        Assert.Equal({"C1", "C2", "C1"}, posted.Select(Function(r) r(2)).ToArray())
        ' The receipt row carries the key of the order whose row held the payment columns.
        Assert.Contains(result.Import, Function(r) r(0) = "Sales Receipt posted   " & reference AndAlso r(2) = "C1")

        Dim first = ReadOrder(OrderNumber(posted(0)))
        Assert.Equal(#3/5/2024#, CDate(first.Header("ORDER_DATE")))
        ' Worked: 4 × 2.50 = 10 before discount, and 10% off leaves 9 as both NET_AMOUNT and
        ' FULL_NET_AMOUNT. The bare 5 in the VAT code column becomes tax code 5 with rate 5.
        Assert.Equal({"5", "5", "10", "9", "9"}, Values(first.Lines(0), "TAX_CODE", "TAX_RATE", "DISCOUNT_RATE", "NET_AMOUNT", "FULL_NET_AMOUNT"))
        ' 9 × 5 / 100 = 0.45, compared to six decimal places because the stored amount is a
        ' double.
        Assert.Equal(0.45, CDbl(first.Lines(0)("TAX_AMOUNT")), 6)
        ' The second C1 line gave 1.99 in its VAT value column. Its TAX_AMOUNT must be exactly
        ' that, with tax code 1 and TAX_FLAG 1.
        Assert.Equal({"1", "1.99", "1"}, Values(first.Lines(1), "TAX_CODE", "TAX_AMOUNT", "TAX_FLAG"))
        ' Each of the two later orders holds only its single row.
        Assert.Equal(1, ReadOrder(OrderNumber(posted(1))).Lines.Count)
        Assert.Equal(1, ReadOrder(OrderNumber(posted(2))).Lines.Count)

        Dim receipt = ReadReceipt(reference)
        Assert.NotNull(receipt)
        ' NET_AMOUNT 50 is the payment amount from column 13 of the first C1 row.
        Assert.Equal({"CUST001", "50"}, Values(receipt, "ACCOUNT_REF", "NET_AMOUNT"))
        ' The receipt takes the order's DDMMYYYY date, 05032024, which is 5 March.
        Assert.Equal(#3/5/2024#, CDate(receipt("DATE")))
    End Sub

    <Fact>
    Public Sub LinesTakeTheirOwnDefaultsNotTheLineBefores()
        ' The customer's default nominal, 4905, is not the product's, 4000; its default tax code is T0.
        ' S1 names no product, and M gives no tax code after a line with T5.
        AddCustomer("SOLINE01", "4905", 0)
        Dim result = Run(
            "D1,SOLINE01,01/03/2024,P,STOCK001,1,10,,,,,,,,,,O",
            "D1,SOLINE01,01/03/2024,P,S1,1,5,Service charge,T5,,,,,,,,O",
            "D1,SOLINE01,01/03/2024,P,M,1,0,Call-out note,,,,,,,,,O")
        Assert.Empty(result.Validation)
        Dim order = ReadOrder(OrderNumber(result.Import.First(Function(r) r(0).StartsWith("Order  "))))
        ' Reading each entry as nominal|tax code: STOCK001 takes the product's 4000 and code 1,
        ' and S1 takes 4905 with its own T5. M takes 4905 with the customer's 0, not the 5 on the
        ' line above.
        Assert.Equal({"4000|1", "4905|5", "4905|0"}, order.Lines.Select(Function(l) l("NOMINAL_CODE") & "|" & l("TAX_CODE")))
    End Sub

    ' ---- helpers ----

    ''' <summary>Adds a customer with these defaults unless the company has it.</summary>
    Private Shared Sub AddCustomer(account As String, nominal As String, taxCode As Integer)
        ' The shared form is connected to the sample company and written through its workspace.
        ' Finally always disconnects it, so the next test finds it unconnected.
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        CallMethod(form, "SubConnectToSage50", "Test")
        Try
            OnUi(Sub()
                     Dim customer = form.oWS.CreateObject("SalesRecord")
                     customer.Fields.Item("ACCOUNT_REF").Value = account
                     ' When Find(False) succeeds the account already exists. Exit Sub leaves only
                     ' the lambda, so the customer's fields stay as they are and Finally still
                     ' disconnects.
                     If customer.Find(False) Then Exit Sub
                     customer.Fields.Item("NAME").Value = account
                     customer.Fields.Item("DEF_NOM_CODE").Value = nominal
                     customer.Fields.Item("DEF_TAX_CODE").Value = taxCode
                     customer.Update()
                 End Sub)
        Finally
            CallMethod(form, "SubDisconnectFromSage50")
        End Try
    End Sub

    ' Columns of the test files: the layout below maps each box to its column.
    Private Shared ReadOnly Layout As New Dictionary(Of String, String) From {
        {"TxtIFGrouping1", "1"}, {"TxtIFAccountReference", "2"}, {"TxtIFDate", "3"}, {"TxtIFFormat", "4"},
        {"TxtIFLineProductCode", "5"}, {"TxtIFLineQuantity", "6"}, {"TxtIFLineUnitPrice", "7"}, {"TxtIFLineDescription", "8"},
        {"TxtIFLineVATCode", "9"}, {"TxtIFLineVATValue", "10"}, {"TxtIFLineDiscountPercentage", "11"}, {"TxtIFCustomerOrderNo", "12"},
        {"TxtIFPaymentAmount", "13"}, {"TxtIFPaymentBankAccount", "14"}, {"TxtIFPaymentReference", "15"}, {"TxtIFPaymentType", "16"}, {"TxtIFOrderOrProforma", "17"},
        {"TxtNoOfHeadingLines", "1"}}

    ''' <summary>Saves the layout as a user would, writes the file, and runs validation then import as Next does.</summary>
    Private Shared Function Run(ParamArray lines() As String) As (Validation As List(Of String()), Import As List(Of String()))
        Dim form = TestProgram.Main()
        ' Each call gets its own temporary folder, so the layout's default location and orders.csv
        ' never meet another call's files.
        Dim folder = Path.Combine(Path.GetTempPath(), "so-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim layoutForm = DefaultForm("FrmSalesOrderStructure")
        OnUi(Sub()
                 ' Every TxtIF box is emptied first, so a value left by an earlier test in a box
                 ' outside Layout cannot linger.
                 For Each box In AllControls(layoutForm).OfType(Of TextBox)().Where(Function(t) t.Name.StartsWith("TxtIF", StringComparison.OrdinalIgnoreCase))
                     box.Text = ""
                 Next
                 For Each pair In Layout
                     AllControls(layoutForm).First(Function(c) c.Name = pair.Key).Text = pair.Value
                 Next
                 AllControls(layoutForm).First(Function(c) c.Name = "TxtDefaultLocation").Text = folder
             End Sub)
        Click(layoutForm, "BtnTFSave")
        ' Saving the layout must raise no message box. Taking the messages here also leaves none
        ' for the test's own checks.
        Assert.Empty(TakeMessages())
        Dim file = Path.Combine(folder, "orders.csv")
        ' One heading line, matching TxtNoOfHeadingLines 1 in Layout, comes before the test's
        ' rows.
        IO.File.WriteAllLines(file, {"Key,Account,Date,Format,Product,Qty,Price,Description,VatCode,VatValue,Disc,CustOrder,PayAmount,PayBank,PayRef,PayType,OrderType"}.Concat(lines))
        UseSampleCompany(form)
        OnUi(Sub()
                 Dim box = CType(Member(form, "ChkBoxSalesOrder"), CheckBox)
                 ' Unticking and then ticking makes CheckedChanged fire even when an earlier test
                 ' left the box ticked, because setting Checked to its current value raises no
                 ' event.
                 box.Checked = False
                 box.Checked = True
             End Sub)
        SetText(form, "TxtFileToImport", file)
        CallMethod(form, "fvalidatefile")
        Dim validation = Rows(form, "dtValidation")
        Dim import As New List(Of String())
        ' Import runs only when dtValidation is empty, as Next does. Otherwise Import stays an
        ' empty list.
        If validation.Count = 0 Then
            CallMethod(form, "fImportFile")
            import = Rows(form, "dtImport")
        End If
        Return (validation, import)
    End Function

    ''' <summary>The order number in an "Order  n Posted" row.</summary>
    Private Shared Function OrderNumber(row As String()) As Integer
        ' Splitting on spaces and dropping the empty piece the double space leaves turns "Order
        ' 12 Posted" into Order, 12, Posted, so index 1 gives 12.
        Return CInt(row(0).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1))
    End Function

    Private Shared Function Values(fields As Dictionary(Of String, String), ParamArray names() As String) As String()
        ' The fields come back in the order asked. A name missing from the snapshot throws
        ' KeyNotFoundException.
        Return names.Select(Function(n) fields(n)).ToArray()
    End Function

    Private Shared Function Snapshot(record As Object, names As String()) As Dictionary(Of String, String)
        ' Numbers as plain numbers, so 10.50 reads "10.5".
        Return names.ToDictionary(Function(n) n, Function(n)
                                                     Dim v = record.Fields.Item(n).Value
                                                     ' Strings keep their stored text even when they look
                                                     ' numeric, so a nominal code stays "4000". A Date is
                                                     ' not numeric in VB, so it keeps its own text.
                                                     Return If(TypeOf v Is String OrElse Not IsNumeric(v), CStr(v), CStr(CDbl(v)))
                                                 End Function)
    End Function

    ''' <summary>
    ''' These fields are read for every item of an order, and Values on a line can ask only for
    ''' these.
    ''' </summary>
    Private Shared ReadOnly LineFields As String() = {"STOCK_CODE", "DESCRIPTION", "QTY_ORDER", "UNIT_PRICE", "NET_AMOUNT", "FULL_NET_AMOUNT",
        "DISCOUNT_RATE", "TAX_CODE", "TAX_RATE", "TAX_AMOUNT", "TAX_FLAG", "NOMINAL_CODE"}

    ''' <summary>A posted order (with the customer's price for STOCK001 as PRICE) and its lines, read back through a fresh connection of the program's workspace.</summary>
    Private Shared Function ReadOrder(number As Integer) As (Header As Dictionary(Of String, String), Lines As List(Of Dictionary(Of String, String)))
        Dim form = TestProgram.Main()
        ' Each read opens a fresh connection, and Finally disconnects even when the order is not
        ' found and the lambda throws.
        CallMethod(form, "SubConnectToSage50", "Test")
        Try
            Return OnUi(Function()
                            Dim order = form.oWS.CreateObject("SOPRecord")
                            order.Fields.Item("ORDER_NUMBER").Value = number
                            If Not order.Find(False) Then Throw New Exception("order " & number & " not found")
                            Dim lines As New List(Of Dictionary(Of String, String))
                            ' The first pass moves to the first item and later passes move on. An
                            ' order with no items therefore yields an empty list.
                            Dim items = order.Link()
                            For i = 1 To items.Count
                                If i = 1 Then items.MoveFirst() Else items.MoveNext()
                                lines.Add(Snapshot(items, LineFields))
                            Next
                            Dim header = Snapshot(order, {"ACCOUNT_REF", "ORDER_DATE", "SUPP_ORDER_NUMBER", "NAME"})
                            ' PRICE is always CUST001's price for STOCK001, whatever the order's
                            ' account, read through the same connection.
                            header("PRICE") = CStr(CDbl(form.oWS.CreateObject("Pricing").CustomerUnitPrice("CUST001", "STOCK001")))
                            Return (header, lines)
                        End Function)
        Finally
            CallMethod(form, "SubDisconnectFromSage50")
        End Try
    End Function

    ''' <summary>The customer's transaction header with this reference, read back as ReadOrder does.</summary>
    Private Shared Function ReadReceipt(reference As String) As Dictionary(Of String, String)
        Dim form = TestProgram.Main()
        CallMethod(form, "SubConnectToSage50", "Test")
        Try
            Return OnUi(Function()
                            Dim customer = form.oWS.CreateObject("SalesRecord")
                            customer.Fields.Item("ACCOUNT_REF").Value = "CUST001"
                            ' Nothing comes back when CUST001 is missing, or, after the loop, when
                            ' no header carries the reference.
                            If Not customer.Find(False) Then Return Nothing
                            Dim headers = customer.Link()
                            For i = 1 To headers.Count
                                If i = 1 Then headers.MoveFirst() Else headers.MoveNext()
                                ' The first linked header whose INV_REF equals the reference is
                                ' the one returned.
                                If CStr(headers.Fields.Item("INV_REF").Value) = reference Then Return Snapshot(headers, {"ACCOUNT_REF", "NET_AMOUNT", "DATE", "TYPE"})
                            Next
                            Return Nothing
                        End Function)
        Finally
            CallMethod(form, "SubDisconnectFromSage50")
        End Try
    End Function

End Class
