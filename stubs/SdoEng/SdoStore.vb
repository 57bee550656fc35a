' Stand-in for the company data files of Sage 50 Accounts (a company's ACCDATA folder), which are not here.
' A company data folder is one that holds setup.dta. Its records live in one readable file beside it,
' sdo-data.xml: the root holds one element per record, named after its table (SALES_LEDGER, STOCK,
' AUDIT_HEADER ...), with one child element per field. The file is read when the first workspace connects,
' the data is kept in memory while connected, and it is written back when a workspace disconnects (and at
' process exit if anything is still unsaved). Field types follow from field names (FieldRules).
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Xml.Linq

Namespace SdoEng

    ''' <summary>One record: field name to value, names matched without regard to case.</summary>
    Friend Class Row
        Inherits Dictionary(Of String, Object)

        Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Function Copy() As Row
            Dim r As New Row
            For Each kv In Me
                r(kv.Key) = kv.Value
            Next
            Return r
        End Function
    End Class

    ''' <summary>The type of a field follows from its name, as the callers use it.</summary>
    Friend Module FieldRules
        Private ReadOnly NumberEnds As String() = {"_AMOUNT", "_PRICE", "_RATE", "DP", "_FLAG", "_DAYS",
            "_LIMIT", "_DISCOUNT", "_WEIGHT", "_ID", "_SPLIT", "_TYPE", "_PAID", "BALANCE", "OUTSTANDING"}
        Private ReadOnly NumberNames As New HashSet(Of String)(("TYPE CURRENCY CURRENCY_USED BASE_CURRENCY TAX_CODE " &
            "DEF_TAX_CODE CARR_TAX_CODE DEPT_NUMBER CARR_DEPT_NUMBER ORDER_NUMBER INVOICE_NUMBER TRAN_NUMBER " &
            "HEADER_NUMBER RECORD_NUMBER ITEM_NUMBER STATUS QUANTITY VALUE CARR_NET CARR_TAX COURIER CONTROL_TYPE " &
            "STOCK_CAT INV_SHOW_SPECIAL_CODES OVERRIDE_PRODUCT_NOMINAL OVERRIDE_PRODUCT_TAX " &
            "SEND_LETTERS_ELECTRONICALLY WEB_PUBLISH WEB_SPECIAL_OFFER").Split(" "c), StringComparer.OrdinalIgnoreCase)

        Function KindOf(name As String) As TypeCode
            Dim n = name.ToUpperInvariant()
            If n = "DATE" OrElse n.EndsWith("_DATE") Then Return TypeCode.DateTime
            If n.EndsWith("_ENABLED") OrElse n = "POSTINGS" Then Return TypeCode.Boolean
            If NumberNames.Contains(n) OrElse n.Contains("QTY") OrElse NumberEnds.Any(Function(s) n.EndsWith(s)) Then Return TypeCode.Decimal
            Return TypeCode.String
        End Function

        ''' <summary>The value of a field that was never written: 0, "", False or the empty date.</summary>
        Function Blank(name As String) As Object
            Select Case KindOf(name)
                Case TypeCode.Decimal : Return 0D
                Case TypeCode.DateTime : Return Date.MinValue
                Case TypeCode.Boolean : Return False
            End Select
            Return ""
        End Function

        ''' <summary>Converts a caller's value to the field's type (current culture, as VB does).</summary>
        Function Coerce(name As String, v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v).Trim() = "") Then Return Blank(name)
            Select Case KindOf(name)
                Case TypeCode.Decimal
                    ' A purchase order's INVOICE_NUMBER holds the supplier's reference, which may be text.
                    If Not IsNumeric(v) AndAlso name.ToUpperInvariant() = "INVOICE_NUMBER" Then Return CStr(v)
                    Return CDec(v)
                Case TypeCode.DateTime : Return CDate(v)
                Case TypeCode.Boolean : Return CBool(v)
            End Select
            Return CStr(v)
        End Function

        Function FieldOf(r As Row, name As String) As Object
            Dim v As Object = Nothing
            Return If(r IsNot Nothing AndAlso r.TryGetValue(name, v), v, Blank(name))
        End Function

        Function Num(r As Row, name As String) As Decimal
            Return CDec(FieldOf(r, name))
        End Function

        ''' <summary>Keys compare as text, trimmed and without regard to case ("cust1 " = "CUST1", 5 = "5").</summary>
        Function KeyText(v As Object) As String
            Return If(v Is Nothing OrElse TypeOf v Is DBNull, "", CStr(v).Trim().ToUpperInvariant())
        End Function

        ''' <summary>Ledger of a transaction type: S sales, P purchase, B bank, N nominal; " " for none.</summary>
        Function LedgerOf(type As Integer) As Char
            Return If(type >= 1 AndAlso type <= 18, "SSSSSPPPPPBBBBNNBB"(type - 1), " "c)
        End Function
    End Module

    ''' <summary>The records of one company data folder, shared by every engine and workspace in the process.</summary>
    Friend Class CompanyData
        Private Shared ReadOnly Known As New Dictionary(Of String, CompanyData)
        Friend ReadOnly Folder As String
        Friend ReadOnly Tables As New Dictionary(Of String, List(Of Row))(StringComparer.OrdinalIgnoreCase)
        Friend Connections As Integer
        Friend Dirty As Boolean

        Shared Sub New()
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() SaveAll()
        End Sub

        Private Sub New(folder As String)
            Me.Folder = folder
            Load()
        End Sub

        ''' <summary>The company whose data folder is dataPath, or Nothing when that folder holds no setup.dta.</summary>
        Friend Shared Function Find(dataPath As String) As CompanyData
            Dim folder = LocalPath(dataPath)
            If Not File.Exists(LocalPath(folder & "/setup.dta")) Then Return Nothing
            folder = Path.GetFullPath(folder).TrimEnd("/"c, "\"c)
            SyncLock Known
                If Not Known.ContainsKey(folder) Then Known(folder) = New CompanyData(folder)
                Return Known(folder)
            End SyncLock
        End Function

        Private Shared Sub SaveAll()
            SyncLock Known
                For Each co In Known.Values.Where(Function(c) c.Dirty)
                    Try
                        co.Save()
                    Catch ex As IOException ' the folder has gone (a removed copy): nothing to keep
                    End Try
                Next
            End SyncLock
        End Sub

        ''' <summary>
        ''' A Windows path (backslashes, any letter case, as the callers and the COMPANY file write it) as a
        ''' path on this machine: on Linux each part is matched to an existing entry without regard to case.
        ''' </summary>
        Friend Shared Function LocalPath(p As String) As String
            If Path.DirectorySeparatorChar = "\"c Then Return p
            Dim s = p.Replace("\"c, "/"c)
            Dim cur = If(s.StartsWith("/"), "/", "")
            For Each part In s.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim here = If(cur = "", ".", cur), nxt = Path.Combine(cur, part)
                If Not File.Exists(nxt) AndAlso Not Directory.Exists(nxt) AndAlso Directory.Exists(here) Then
                    Dim hit = Directory.GetFileSystemEntries(here).FirstOrDefault(
                        Function(e) String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase))
                    If hit IsNot Nothing Then nxt = Path.Combine(cur, Path.GetFileName(hit))
                End If
                cur = nxt
            Next
            Return cur
        End Function

        Private ReadOnly Property DataFile As String
            Get
                Return Path.Combine(Folder, "sdo-data.xml")
            End Get
        End Property

        ''' <summary>The company name shown in the company list (SETUP NAME).</summary>
        Friend ReadOnly Property Name As String
            Get
                Return CStr(FieldOf(Table("SETUP").FirstOrDefault(), "NAME"))
            End Get
        End Property

        Friend Function Table(name As String) As List(Of Row)
            If Not Tables.ContainsKey(name) Then Tables(name) = New List(Of Row)
            Return Tables(name)
        End Function

        Friend Sub Load()
            Tables.Clear()
            Dirty = False
            If Not File.Exists(DataFile) Then Return
            For Each e In XDocument.Load(DataFile).Root.Elements()
                Dim r As New Row
                For Each f In e.Elements()
                    r(f.Name.LocalName) = FromText(f.Name.LocalName, f.Value)
                Next
                Table(e.Name.LocalName).Add(r)
            Next
        End Sub

        Friend Sub Save()
            Dim root As New XElement("SdoData")
            For Each t In Tables
                For Each r In t.Value
                    root.Add(New XElement(t.Key, From kv In r Select New XElement(kv.Key, ToText(kv.Value))))
                Next
            Next
            root.Save(DataFile)
            Dirty = False
        End Sub

        Private Shared Function ToText(v As Object) As String
            If TypeOf v Is Date Then Return CDate(v).ToString(If(CDate(v).TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss"))
            If TypeOf v Is Boolean Then Return If(CBool(v), "true", "false")
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function FromText(name As String, s As String) As Object
            If s.Trim() = "" Then Return Blank(name)
            Select Case KindOf(name)
                Case TypeCode.Decimal : Return Decimal.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture)
                Case TypeCode.DateTime : Return Date.Parse(s, CultureInfo.InvariantCulture)
                Case TypeCode.Boolean : Return Boolean.Parse(s)
            End Select
            Return s
        End Function

        ''' <summary>True when the company has this user with this password (user name without regard to case).</summary>
        Friend Function CheckUser(user As String, password As String) As Boolean
            Return Table("USERS").Any(Function(u) KeyText(FieldOf(u, "NAME")) = KeyText(user) AndAlso
                                          CStr(FieldOf(u, "PASSWORD")) = If(password, ""))
        End Function

        ''' <summary>The first record of a table whose field equals value as a key.</summary>
        Friend Function FindRow(tableName As String, field As String, value As Object) As Row
            Dim k = KeyText(value)
            Return Table(tableName).FirstOrDefault(Function(r) KeyText(FieldOf(r, field)) = k)
        End Function

        ''' <summary>Adds a record with the next RECORD_NUMBER of its table and returns that number.</summary>
        Friend Function Insert(tableName As String, r As Row) As Integer
            Dim rows = Table(tableName)
            Dim n = If(rows.Count = 0, 1, CInt(rows.Max(Function(x) Num(x, "RECORD_NUMBER"))) + 1)
            r("RECORD_NUMBER") = CDec(n)
            rows.Add(r)
            Dirty = True
            Return n
        End Function
    End Class

End Namespace
