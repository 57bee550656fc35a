' Stand-in for the posting objects of Sage Data Objects (TransactionPost, SOPPost, POPPost, InvoicePost,
' StockPost), which are not here. Each has a Header and Items; Update checks them against the company's
' records and stores them as records: the audit trail (AUDIT_HEADER / AUDIT_SPLIT), orders and invoices with
' their lines, or stock transactions.
Imports System.Linq

Namespace SdoEng

    Public Class PostItems
        Private ReadOnly _post As SdoPost
        Friend ReadOnly Lines As New List(Of SdoRecord)

        Friend Sub New(post As SdoPost)
            _post = post
        End Sub

        ''' <summary>Adds an empty line (a split, order or stock transaction line) and returns it.</summary>
        Public Function Add() As SdoRecord
            Dim line As New SdoRecord(_post.Ws, _post.LineTable, "RECORD_NUMBER")
            Lines.Add(line)
            Return line
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Lines.Count
            End Get
        End Property
    End Class

    Public MustInherit Class SdoPost
        Friend ReadOnly Ws As WorkSpace
        Friend ReadOnly LineTable As String
        Friend ReadOnly Head As SdoRecord
        Public ReadOnly Property Items As PostItems

        Friend Sub New(ws As WorkSpace, headTable As String, lineTable As String)
            Me.Ws = ws
            Me.LineTable = lineTable
            Head = New SdoRecord(ws, headTable, "RECORD_NUMBER")
            Items = New PostItems(Me)
        End Sub

        Public ReadOnly Property Header(name As String) As Field
            Get
                Return Head.Fields(name)
            End Get
        End Property

        Protected Function H(name As String) As Object
            Return Head.GetValue(name)
        End Function

        ''' <summary>Posts the header and its items. On success the items are cleared and the header keeps its values.</summary>
        Public Function Update() As Boolean
            If Ws.Data Is Nothing Then Return Ws.Fail(ErrorCodes.sdoNotConnected, "Not connected to a company")
            If Items.Count = 0 Then Return Ws.Fail(ErrorCodes.sdoPostFailed, "Nothing to post: no items")
            Dim problem = Check(Ws.Data)
            If problem <> "" Then Return Ws.Fail(ErrorCodes.sdoPostFailed, problem)
            Post(Ws.Data)
            Items.Lines.Clear()
            Return True
        End Function

        ''' <summary>What stops the posting, or "".</summary>
        Friend MustOverride Function Check(d As CompanyData) As String
        Friend MustOverride Sub Post(d As CompanyData)

        Friend Shared Function Missing(d As CompanyData, table As String, field As String, value As Object, what As String) As String
            Return If(d.FindRow(table, field, value) Is Nothing, what & " " & CStr(value) & " not found", "")
        End Function
    End Class

    ''' <summary>
    ''' A ledger transaction: the header (TYPE, ACCOUNT_REF, DATE, BANK_CODE ...) and its splits become one
    ''' AUDIT_HEADER record and AUDIT_SPLIT records; PostingNumber is the header's number. The header carries
    ''' the split totals, FIRST_SPLIT and LAST_SPLIT; headers and splits of sales and purchase transactions
    ''' carry AMOUNT_PAID and OUTSTANDING, which AllocatePayment moves. The account's BALANCE follows.
    ''' </summary>
    Public Class TransactionPost
        Inherits SdoPost
        Private Const Signs As String = "+---++---++--+00-+" ' effect of each type on its account's BALANCE
        Public ReadOnly Property PostingNumber As Integer

        Friend Sub New(ws As WorkSpace)
            MyBase.New(ws, "AUDIT_HEADER", "AUDIT_SPLIT")
        End Sub

        Private Shared Function AccountTable(ledger As Char) As String
            Return If(ledger = "S"c, "SALES_LEDGER", If(ledger = "P"c, "PURCHASE_LEDGER", If(ledger = "B"c, "BANK", "")))
        End Function

        Friend Overrides Function Check(d As CompanyData) As String
            Dim type = CInt(H("TYPE")), ledger = LedgerOf(type)
            If ledger = " "c Then Return "Invalid transaction type " & type
            If CDate(H("DATE")) = Date.MinValue Then Return "DATE must be set"
            Dim problem = If(AccountTable(ledger) = "", "", Missing(d, AccountTable(ledger), "ACCOUNT_REF", H("ACCOUNT_REF"), "Account"))
            If problem = "" AndAlso {3, 4, 5, 8, 9, 10}.Contains(type) Then ' receipts and payments (SR SA SP PP PA PR) need a bank
                problem = Missing(d, "BANK", "ACCOUNT_REF", H("BANK_CODE"), "Bank account")
            End If
            For Each line In Items.Lines
                If problem <> "" Then Exit For
                problem = Missing(d, "NOMINAL_LEDGER", "ACCOUNT_REF", line.GetValue("NOMINAL_CODE"), "Nominal code")
                If problem = "" AndAlso (CInt(line.GetValue("TAX_CODE")) < 0 OrElse CInt(line.GetValue("TAX_CODE")) > 99) Then problem = "Invalid tax code"
            Next
            Return problem
        End Function

        Friend Overrides Sub Post(d As CompanyData)
            Dim hdr = Head.Buf.Copy(), type = CInt(H("TYPE")), ledger = LedgerOf(type)
            Dim owed = ledger = "S"c OrElse ledger = "P"c
            Dim n = d.Insert("AUDIT_HEADER", hdr)
            hdr("HEADER_NUMBER") = CDec(n)
            For Each name In {"NET_AMOUNT", "TAX_AMOUNT", "FOREIGN_NET_AMOUNT", "FOREIGN_TAX_AMOUNT", "AMOUNT_PAID"}
                hdr(name) = 0D
            Next
            For Each line In Items.Lines
                Dim s = line.Buf.Copy()
                For Each name In {"TYPE", "DATE", "DETAILS"}
                    If Not s.ContainsKey(name) Then s(name) = H(name)
                Next
                s("HEADER_NUMBER") = CDec(n)
                s("ACCOUNT_REF") = H("ACCOUNT_REF")
                s("AMOUNT_PAID") = 0D
                s("OUTSTANDING") = If(owed, Num(s, "NET_AMOUNT") + Num(s, "TAX_AMOUNT"), 0D)
                Dim t = d.Insert("AUDIT_SPLIT", s)
                s("TRAN_NUMBER") = CDec(t)
                If Num(hdr, "FIRST_SPLIT") = 0 Then hdr("FIRST_SPLIT") = CDec(t)
                hdr("LAST_SPLIT") = CDec(t)
                For Each name In {"NET_AMOUNT", "TAX_AMOUNT", "FOREIGN_NET_AMOUNT", "FOREIGN_TAX_AMOUNT"}
                    hdr(name) = Num(hdr, name) + Num(s, name)
                Next
            Next
            Dim gross = Num(hdr, "NET_AMOUNT") + Num(hdr, "TAX_AMOUNT")
            hdr("OUTSTANDING") = If(owed, gross, 0D)
            Dim account = If(AccountTable(ledger) = "", Nothing, d.FindRow(AccountTable(ledger), "ACCOUNT_REF", H("ACCOUNT_REF")))
            If account IsNot Nothing AndAlso Signs(type - 1) <> "0"c Then
                account("BALANCE") = Num(account, "BALANCE") + If(Signs(type - 1) = "+"c, gross, -gross)
            End If
            _PostingNumber = n
        End Sub

        ''' <summary>
        ''' Allocates amount of a payment split (a receipt or payment, usually its header's FIRST_SPLIT) to an
        ''' invoice split of the same account: both splits and both headers get AMOUNT_PAID raised and
        ''' OUTSTANDING lowered, and the allocation is kept in ALLOCATION. Fails when either split is unknown,
        ''' the accounts differ, or the amount is not positive or exceeds what either split has outstanding.
        ''' </summary>
        Public Function AllocatePayment(invoiceSplit As Object, paymentSplit As Object, amount As Object, allocationDate As Object) As Boolean
            Dim d = Ws.Data
            If d Is Nothing Then Return Ws.Fail(ErrorCodes.sdoNotConnected, "Not connected to a company")
            Dim inv = d.FindRow("AUDIT_SPLIT", "TRAN_NUMBER", invoiceSplit), pay = d.FindRow("AUDIT_SPLIT", "TRAN_NUMBER", paymentSplit)
            If inv Is Nothing OrElse pay Is Nothing OrElse inv Is pay Then Return Ws.Fail(ErrorCodes.sdoNotFound, "Allocation needs two different existing splits")
            Dim ledger = LedgerOf(CInt(Num(inv, "TYPE")))
            If KeyText(FieldOf(inv, "ACCOUNT_REF")) <> KeyText(FieldOf(pay, "ACCOUNT_REF")) OrElse ledger <> LedgerOf(CInt(Num(pay, "TYPE"))) OrElse
               (ledger <> "S"c AndAlso ledger <> "P"c) Then Return Ws.Fail(ErrorCodes.sdoPostFailed, "Allocation needs splits of one customer or supplier")
            Dim amt = Math.Round(CDec(amount), 2)
            Dim rows = {inv, pay, d.FindRow("AUDIT_HEADER", "RECORD_NUMBER", inv("HEADER_NUMBER")), d.FindRow("AUDIT_HEADER", "RECORD_NUMBER", pay("HEADER_NUMBER"))}.Distinct().ToArray()
            If amt <= 0 OrElse rows.Any(Function(r) amt > Owed(r)) Then Return Ws.Fail(ErrorCodes.sdoPostFailed, "Allocation of " & amt & " is more than is outstanding or not positive")
            For Each r In rows
                r("AMOUNT_PAID") = Num(r, "AMOUNT_PAID") + amt
                r("OUTSTANDING") = Owed(r)
            Next
            Dim a As New Row From {{"INV_SPLIT", Num(inv, "TRAN_NUMBER")}, {"PAY_SPLIT", Num(pay, "TRAN_NUMBER")}, {"NET_AMOUNT", amt}, {"DATE", CDate(allocationDate)}}
            d.Insert("ALLOCATION", a)
            Return True
        End Function

        Private Shared Function Owed(r As Row) As Decimal
            Return Num(r, "NET_AMOUNT") + Num(r, "TAX_AMOUNT") - Num(r, "AMOUNT_PAID")
        End Function
    End Class

    ''' <summary>
    ''' A sales order (SOPPost), purchase order (POPPost) or sales invoice (InvoicePost): the header becomes a
    ''' record of SOP / POP / INVOICE and its lines records of SOP_ITEM / POP_ITEM / INVOICE_ITEM, joined by
    ''' ORDER_NUMBER or INVOICE_NUMBER. A number left at 0 gets the next free one, which the header then holds;
    ''' an order posted with an existing order's number replaces that order and its lines. A line with a
    ''' TAX_CODE and no TAX_AMOUNT gets its tax at the company's rate for that code (CONTROL Tn_RATE).
    ''' </summary>
    Public Class OrderPost
        Inherits SdoPost
        Private ReadOnly _ledger As String, _table As String, _number As String

        Friend Sub New(ws As WorkSpace, ledger As String, table As String, numberField As String)
            MyBase.New(ws, table, table & "_ITEM")
            _ledger = ledger
            _table = table
            _number = numberField
        End Sub

        Friend Overrides Function Check(d As CompanyData) As String
            Dim problem = Missing(d, _ledger, "ACCOUNT_REF", H("ACCOUNT_REF"), "Account")
            If problem = "" AndAlso _table = "INVOICE" AndAlso Num(Head.Buf, _number) <> 0 AndAlso d.FindRow(_table, _number, H(_number)) IsNot Nothing Then
                problem = _number & " " & CStr(H(_number)) & " already exists"
            End If
            For Each line In Items.Lines
                Dim code = KeyText(line.GetValue("STOCK_CODE"))
                If problem = "" AndAlso Not {"", "S1", "S2", "S3", "M"}.Contains(code) Then problem = Missing(d, "STOCK", "STOCK_CODE", code, "Stock item")
            Next
            Return problem
        End Function

        Friend Overrides Sub Post(d As CompanyData)
            If Num(Head.Buf, _number) = 0 Then
                Head.SetValue(_number, d.Table(_table).Select(Function(r) Num(r, _number)).DefaultIfEmpty(0D).Max() + 1)
            End If
            For Each table In {_table, LineTable}
                d.Table(table).RemoveAll(Function(r) Num(r, _number) = Num(Head.Buf, _number))
            Next
            Dim rates = d.Table("CONTROL").FirstOrDefault()
            For Each l In Items.Lines.Where(Function(x) x.Buf.ContainsKey("TAX_CODE") AndAlso Not x.Buf.ContainsKey("TAX_AMOUNT"))
                l.Buf("TAX_AMOUNT") = Math.Round(Num(l.Buf, "NET_AMOUNT") * Num(rates, "T" & CInt(Num(l.Buf, "TAX_CODE")) & "_RATE") / 100, 2)
            Next
            If CStr(H("NAME")) = "" Then Head.SetValue("NAME", FieldOf(d.FindRow(_ledger, "ACCOUNT_REF", H("ACCOUNT_REF")), "NAME"))
            Dim doc = Head.Buf.Copy()
            doc("NET_AMOUNT") = Items.Lines.Sum(Function(l) Num(l.Buf, "NET_AMOUNT"))
            doc("TAX_AMOUNT") = Items.Lines.Sum(Function(l) Num(l.Buf, "TAX_AMOUNT"))
            d.Insert(_table, doc)
            For i = 0 To Items.Count - 1
                Dim line = Items.Lines(i).Buf.Copy()
                line(_number) = H(_number)
                line("ITEM_NUMBER") = CDec(i + 1)
                d.Insert(LineTable, line)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Stock transactions for one item (Header STOCK_CODE): each line becomes a STOCK_TRAN record and moves
    ''' the item's QTY_IN_STOCK, up for an adjustment in (sdoAI), down for an adjustment out (sdoAO).
    ''' </summary>
    Public Class StockPost
        Inherits SdoPost

        Friend Sub New(ws As WorkSpace)
            MyBase.New(ws, "STOCK_TRAN", "STOCK_TRAN")
        End Sub

        Private Function Code(line As SdoRecord) As Object
            Return If(KeyText(line.GetValue("STOCK_CODE")) = "", H("STOCK_CODE"), line.GetValue("STOCK_CODE"))
        End Function

        Friend Overrides Function Check(d As CompanyData) As String
            Dim problem = Missing(d, "STOCK", "STOCK_CODE", H("STOCK_CODE"), "Stock item")
            For Each line In Items.Lines
                If problem = "" Then problem = Missing(d, "STOCK", "STOCK_CODE", Code(line), "Stock item")
                If problem = "" AndAlso Not {1, 2}.Contains(CInt(line.GetValue("TYPE"))) Then problem = "Invalid stock transaction type"
            Next
            Return problem
        End Function

        Friend Overrides Sub Post(d As CompanyData)
            For Each line In Items.Lines
                Dim t = line.Buf.Copy()
                t("STOCK_CODE") = Code(line)
                d.Insert("STOCK_TRAN", t)
                Dim item = d.FindRow("STOCK", "STOCK_CODE", Code(line))
                item("QTY_IN_STOCK") = Num(item, "QTY_IN_STOCK") + Num(t, "QUANTITY") * If(Num(t, "TYPE") = StockTransType.sdoAO, -1, 1)
            Next
        End Sub
    End Class

End Namespace
