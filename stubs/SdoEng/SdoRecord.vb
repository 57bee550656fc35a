' Stand-in for the record objects of Sage Data Objects (SalesRecord, StockRecord, NominalRecord, HeaderData,
' SplitData, SetupData, CurrencyData ..., Project, ProjectCostCode, ProjectStatus and Pricing), which are not
' here: a cursor over one table of the connected company, with an edit buffer that Fields reads and writes.
Imports System.Linq

Namespace SdoEng

    ''' <summary>One field of a record's buffer. CStr(field) gives its value, as Value does.</summary>
    Public Class Field
        Implements IConvertible
        Private ReadOnly _rec As SdoRecord, _name As String

        Friend Sub New(rec As SdoRecord, name As String)
            _rec = rec
            _name = name
        End Sub

        Public Property Value As Object
            Get
                Return _rec.GetValue(_name)
            End Get
            Set(v As Object)
                _rec.SetValue(_name, v)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return CStr(Value)
        End Function

        Private Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return Type.GetTypeCode(Value.GetType())
        End Function
        Private Function ToBoolean(p As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Convert.ToBoolean(Value, p)
        End Function
        Private Function ToChar(p As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Convert.ToChar(Value, p)
        End Function
        Private Function ToSByte(p As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Convert.ToSByte(Value, p)
        End Function
        Private Function ToByte(p As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Convert.ToByte(Value, p)
        End Function
        Private Function ToInt16(p As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Convert.ToInt16(Value, p)
        End Function
        Private Function ToUInt16(p As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Convert.ToUInt16(Value, p)
        End Function
        Private Function ToInt32(p As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Convert.ToInt32(Value, p)
        End Function
        Private Function ToUInt32(p As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Convert.ToUInt32(Value, p)
        End Function
        Private Function ToInt64(p As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Convert.ToInt64(Value, p)
        End Function
        Private Function ToUInt64(p As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Convert.ToUInt64(Value, p)
        End Function
        Private Function ToSingle(p As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Convert.ToSingle(Value, p)
        End Function
        Private Function ToDouble(p As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Convert.ToDouble(Value, p)
        End Function
        Private Function ToDecimal(p As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Convert.ToDecimal(Value, p)
        End Function
        Private Function ToDateTime(p As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Convert.ToDateTime(Value, p)
        End Function
        Private Function ToString1(p As IFormatProvider) As String Implements IConvertible.ToString
            Return Convert.ToString(Value, p)
        End Function
        Private Function ToType(t As Type, p As IFormatProvider) As Object Implements IConvertible.ToType
            Return Convert.ChangeType(Value, t, p)
        End Function
    End Class

    Public Class Fields
        Private ReadOnly _rec As SdoRecord

        Friend Sub New(rec As SdoRecord)
            _rec = rec
        End Sub

        Default Public ReadOnly Property Item(name As String) As Field
            Get
                Return New Field(_rec, name)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A record object. Fields read and write a buffer. Find, FindFirst, Read and the Move methods load a
    ''' record into it; AddNew starts an empty one; Update stores it (a new record when none was loaded).
    ''' A failed Find leaves an empty buffer that holds only the key, so a following Update adds that record.
    ''' </summary>
    Public Class SdoRecord
        Friend ReadOnly Ws As WorkSpace
        Friend ReadOnly TableName As String
        Friend ReadOnly KeyField As String
        Private ReadOnly _set As List(Of Row) ' a Link set; Nothing means the whole table
        Friend Buf As New Row
        Private _cur As Row
        Private _pos As Integer = -1

        Friend Sub New(ws As WorkSpace, tableName As String, keyField As String, Optional linkSet As List(Of Row) = Nothing)
            Me.Ws = ws
            Me.TableName = tableName
            Me.KeyField = keyField
            _set = linkSet
            If linkSet IsNot Nothing Then MoveFirst()
        End Sub

        Private ReadOnly Property Rows As List(Of Row)
            Get
                If _set IsNot Nothing Then Return _set
                Return If(Ws.Data Is Nothing, New List(Of Row), Ws.Data.Table(TableName))
            End Get
        End Property

        Friend Function GetValue(name As String) As Object
            Return FieldOf(Buf, name)
        End Function

        Friend Sub SetValue(name As String, v As Object)
            Try
                Buf(name.ToUpperInvariant()) = Coerce(name, v)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Ws.Fail(ErrorCodes.sdoInvalidData, "Invalid value for " & name & ": " & ex.Message)
                Throw New InvalidCastException(Ws.Engine.LastError.Text, ex)
            End Try
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Field
            Get
                Return New Field(Me, name)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public ReadOnly Property RecordNumber As Integer
            Get
                Return CInt(GetValue("RECORD_NUMBER"))
            End Get
        End Property

        ''' <summary>Loads the record at position i of the set.</summary>
        Private Function Go(i As Integer) As Boolean
            Dim rows = Me.Rows
            If i < 0 OrElse i >= rows.Count Then Return False
            _pos = i
            _cur = rows(i)
            Buf = _cur.Copy()
            Return True
        End Function

        Public Function MoveFirst() As Boolean
            Return Go(0)
        End Function

        Public Function MoveNext() As Boolean
            Return Go(_pos + 1)
        End Function

        Public Function MovePrev() As Boolean
            Return Go(_pos - 1)
        End Function

        Public Function MoveLast() As Boolean
            Return Go(Rows.Count - 1)
        End Function

        ''' <summary>Loads the record whose field equals value (as keys compare); False leaves an empty buffer with that value.</summary>
        Public Function FindFirst(field As String, value As Object, Optional startsWith As Boolean = False) As Boolean
            Dim k = KeyText(value), rows = Me.Rows
            For i = 0 To rows.Count - 1
                Dim v = KeyText(FieldOf(rows(i), field))
                If v = k OrElse (startsWith AndAlso k <> "" AndAlso v.StartsWith(k)) Then Return Go(i)
            Next
            AddNew()
            SetValue(field, value)
            Return False
        End Function

        ''' <summary>Finds the record whose key (ACCOUNT_REF, STOCK_CODE ...) equals the one in the buffer; with True, a key that starts with it.</summary>
        Public Function Find(Optional startsWith As Boolean = False) As Boolean
            Return FindFirst(KeyField, GetValue(KeyField), startsWith)
        End Function

        ''' <summary>Loads record number n (1 based).</summary>
        Public Function Read(n As Object) As Boolean
            Dim i = Rows.FindIndex(Function(r) Num(r, "RECORD_NUMBER") = CDec(n))
            If i < 0 Then Return Ws.Fail(ErrorCodes.sdoNotFound, TableName & " record " & CStr(n) & " not found")
            Return Go(i)
        End Function

        Public Function Open(mode As Object) As Boolean
            If Ws.Data Is Nothing Then Return Ws.Fail(ErrorCodes.sdoNotConnected, "Not connected to a company")
            Return True
        End Function

        Public Sub Close()
            _cur = Nothing
            _pos = -1
            Buf = New Row
        End Sub

        ''' <summary>This stand-in keeps no record locks, so there is never one to release.</summary>
        Public Function Unlock(n As Object) As Boolean
            Return True
        End Function

        Public Function AddNew() As Boolean
            _cur = Nothing
            _pos = -1
            Buf = New Row
            Return True
        End Function

        Public Function Edit() As Boolean
            If _cur Is Nothing Then Return Ws.Fail(ErrorCodes.sdoNotFound, "No current " & TableName & " record to edit")
            Return True
        End Function

        ''' <summary>Stores the buffer: over the loaded record, or as a new record. The key must be set and unique.</summary>
        Public Overridable Function Update() As Boolean
            If Ws.Data Is Nothing Then Return Ws.Fail(ErrorCodes.sdoNotConnected, "Not connected to a company")
            If KeyField <> "RECORD_NUMBER" Then
                Dim k = KeyText(GetValue(KeyField))
                If k = "" Then Return Ws.Fail(ErrorCodes.sdoInvalidData, KeyField & " must be set")
                If Ws.Data.Table(TableName).Any(Function(r) r IsNot _cur AndAlso KeyText(FieldOf(r, KeyField)) = k) Then
                    Return Ws.Fail(ErrorCodes.sdoDuplicate, TableName & " " & k & " already exists")
                End If
            End If
            If _cur Is Nothing Then
                _cur = New Row
                Ws.Data.Insert(TableName, _cur)
                Buf("RECORD_NUMBER") = _cur("RECORD_NUMBER")
            End If
            For Each kv In Buf
                _cur(kv.Key) = kv.Value
            Next
            Ws.Data.Dirty = True
            Return True
        End Function

        ''' <summary>Deletes the loaded record; MoveNext then goes to the record that followed it.</summary>
        Public Function Remove() As Boolean
            If _cur Is Nothing OrElse Ws.Data Is Nothing Then Return Ws.Fail(ErrorCodes.sdoNotFound, "No current " & TableName & " record to remove")
            Ws.Data.Table(TableName).Remove(_cur)
            If _set IsNot Nothing Then _set.Remove(_cur)
            Ws.Data.Dirty = True
            _cur = Nothing
            _pos -= 1
            Buf = New Row
            Return True
        End Function

        ''' <summary>
        ''' The linked records, positioned on the first: for a customer or supplier its transaction headers
        ''' (HeaderData), for a header its splits (SplitData), for an order or invoice its lines.
        ''' </summary>
        Public Function Link() As SdoRecord
            Dim d = Ws.Data, rows As New List(Of Row), target = TableName & "_ITEM"
            If d IsNot Nothing Then
                If TableName = "AUDIT_HEADER" Then
                    target = "AUDIT_SPLIT"
                    rows = d.Table(target).Where(Function(s) Num(s, "HEADER_NUMBER") = Num(Buf, "RECORD_NUMBER")).ToList()
                ElseIf KeyField = "ORDER_NUMBER" OrElse KeyField = "INVOICE_NUMBER" Then ' SOP, POP, INVOICE
                    rows = d.Table(target).Where(Function(l) Num(l, KeyField) = Num(Buf, KeyField)).ToList()
                Else
                    Dim ledger = If(TableName = "SALES_LEDGER", "S"c, If(TableName = "PURCHASE_LEDGER", "P"c, " "c))
                    target = "AUDIT_HEADER"
                    rows = d.Table(target).Where(Function(h) LedgerOf(CInt(Num(h, "TYPE"))) = ledger AndAlso
                        KeyText(FieldOf(h, "ACCOUNT_REF")) = KeyText(GetValue("ACCOUNT_REF"))).ToList()
                End If
            End If
            Return New SdoRecord(Ws, target, "RECORD_NUMBER", rows)
        End Function

        Public Property Memo As String
            Get
                Return CStr(GetValue("MEMO"))
            End Get
            Set(v As String)
                SetValue("MEMO", v)
            End Set
        End Property

        ''' <summary>The text of an order line.</summary>
        Public Property Text As String
            Get
                Return CStr(GetValue("TEXT"))
            End Get
            Set(v As String)
                SetValue("TEXT", v)
            End Set
        End Property

        ''' <summary>For a control account (ACCOUNT_TYPE 4), which control account it is.</summary>
        Public ReadOnly Property ControlType As Integer
            Get
                Return CInt(GetValue("CONTROL_TYPE"))
            End Get
        End Property

        ''' <summary>Puts a split or line on a project (PROJECT_ID).</summary>
        Public WriteOnly Property Project As SdoRecord
            Set(p As SdoRecord)
                SetValue("PROJECT_ID", If(p Is Nothing, 0, p.RecordNumber))
            End Set
        End Property

        ''' <summary>Puts a split or line on a project cost code (COST_CODE_ID).</summary>
        Public WriteOnly Property CostCode As SdoRecord
            Set(c As SdoRecord)
                SetValue("COST_CODE_ID", If(c Is Nothing, 0, c.RecordNumber))
            End Set
        End Property
    End Class

    ''' <summary>A record found by its REFERENCE (a project or a cost code).</summary>
    Public MustInherit Class ReferencedRecord
        Inherits SdoRecord

        Friend Sub New(ws As WorkSpace, table As String)
            MyBase.New(ws, table, "REFERENCE")
        End Sub

        Public Function Load(reference As Object) As Boolean
            Return FindFirst("REFERENCE", reference)
        End Function

        Public Property Reference As String
            Get
                Return CStr(GetValue("REFERENCE"))
            End Get
            Set(v As String)
                SetValue("REFERENCE", v)
            End Set
        End Property
    End Class

    ''' <summary>A project (table PROJECT, key REFERENCE). Load finds one; after a failed Load, Update adds it.</summary>
    Public Class Project
        Inherits ReferencedRecord

        Friend Sub New(ws As WorkSpace)
            MyBase.New(ws, "PROJECT")
        End Sub

        Public ReadOnly Property ProjectID As Integer
            Get
                Return RecordNumber
            End Get
        End Property

        Public Property Name As String
            Get
                Return CStr(GetValue("NAME"))
            End Get
            Set(v As String)
                SetValue("NAME", v)
            End Set
        End Property

        Public Property Description As String
            Get
                Return CStr(GetValue("DESCRIPTION"))
            End Get
            Set(v As String)
                SetValue("DESCRIPTION", v)
            End Set
        End Property

        Public Property StartDate As Date
            Get
                Return CDate(GetValue("START_DATE"))
            End Get
            Set(v As Date)
                SetValue("START_DATE", v)
            End Set
        End Property

        Public Property EndDate As Date
            Get
                Return CDate(GetValue("END_DATE"))
            End Get
            Set(v As Date)
                SetValue("END_DATE", v)
            End Set
        End Property

        ''' <summary>The project's status (PROJECT_STATUS record STATUS_ID).</summary>
        Public Property Status As ProjectStatus
            Get
                Dim s As New ProjectStatus(Ws)
                s.Load(GetValue("STATUS_ID"))
                Return s
            End Get
            Set(s As ProjectStatus)
                SetValue("STATUS_ID", s.RecordNumber)
            End Set
        End Property
    End Class

    ''' <summary>A project cost code (table COST_CODE, key REFERENCE).</summary>
    Public Class CostCode
        Inherits ReferencedRecord

        Friend Sub New(ws As WorkSpace)
            MyBase.New(ws, "COST_CODE")
        End Sub

        Public ReadOnly Property CostCodeID As Integer
            Get
                Return RecordNumber
            End Get
        End Property

        Public Property Description As String
            Get
                Return CStr(GetValue("DESCRIPTION"))
            End Get
            Set(v As String)
                SetValue("DESCRIPTION", v)
            End Set
        End Property
    End Class

    ''' <summary>A project status (table PROJECT_STATUS); Postings tells whether its projects take postings.</summary>
    Public Class ProjectStatus
        Inherits SdoRecord

        Friend Sub New(ws As WorkSpace)
            MyBase.New(ws, "PROJECT_STATUS", "RECORD_NUMBER")
        End Sub

        Public Function Load(n As Object) As Boolean
            Return Read(n)
        End Function

        Public ReadOnly Property Postings As Boolean
            Get
                Return CBool(GetValue("POSTINGS"))
            End Get
        End Property
    End Class

    ''' <summary>Unit prices of stock items for an account; 0 for an unknown item.</summary>
    Public Class Pricing
        Private ReadOnly _ws As WorkSpace

        Friend Sub New(ws As WorkSpace)
            _ws = ws
        End Sub

        ''' <summary>The price on the customer's price list (PRICE_LIST_REF), else the item's SALES_PRICE.</summary>
        Public Function CustomerUnitPrice(accountRef As Object, stockCode As Object) As Decimal
            Dim d = _ws.Data
            Dim stock = d?.FindRow("STOCK", "STOCK_CODE", stockCode)
            If stock Is Nothing Then Return 0D
            Dim list = KeyText(FieldOf(d.FindRow("SALES_LEDGER", "ACCOUNT_REF", accountRef), "PRICE_LIST_REF"))
            Dim price = d.Table("PRICE").FirstOrDefault(Function(p) list <> "" AndAlso KeyText(FieldOf(p, "EXT_REF")) = list AndAlso
                                                            KeyText(FieldOf(p, "STOCK_CODE")) = KeyText(stockCode))
            Return If(price Is Nothing, Num(stock, "SALES_PRICE"), Num(price, "STORED_PRICE"))
        End Function

        ''' <summary>The item's LAST_PURCHASE_PRICE.</summary>
        Public Function SupplierUnitPrice(accountRef As Object, stockCode As Object) As Decimal
            Return Num(_ws.Data?.FindRow("STOCK", "STOCK_CODE", stockCode), "LAST_PURCHASE_PRICE")
        End Function
    End Class

End Namespace
