' Stand-in for Sage Data Objects (SDO), the COM engine of Sage 50 Accounts, which is not here.
' This file holds the typed surface that EllaZo names (ISDOEngine, Workspaces, WorkSpace and the enums),
' the engine class SdoEng.SDOEngine that the ole32 stand-in (stubs/ole32/ole32.c) creates, its last error
' and its company list.
Imports System.IO
Imports System.Linq

Namespace SdoEng

    Public Interface ISDOEngine
        ReadOnly Property Workspaces As Workspaces
        ReadOnly Property IsRegistered As Boolean
        Function Register(serialNumber As String, activationKey As String, product As String, vendor As String, version As Integer) As Boolean
    End Interface

    ''' <summary>Transaction types. Sales 1-5, purchase 6-10, bank 11-14 and 17-18, journals 15-16 (LedgerOf).</summary>
    Public Enum TransType As Byte
        sdoSI = 1
        sdoSC = 2
        sdoSR = 3
        sdoSA = 4
        sdoSP = 5
        sdoPI = 6
        sdoPC = 7
        sdoPP = 8
        sdoPA = 9
        sdoPR = 10
        sdoBR = 11
        sdoBP = 12
        sdoCP = 13
        sdoCR = 14
        sdoJD = 15
        sdoJC = 16
        sdoVP = 17
        sdoVR = 18
    End Enum

    ''' <summary>Stock transaction types: adjustment in adds to QTY_IN_STOCK, adjustment out takes away.</summary>
    Public Enum StockTransType As Byte
        sdoAI = 1
        sdoAO = 2
    End Enum

    Public Enum OrderStatusType As Byte
        sdoFullAlloc = 2
    End Enum

    ''' <summary>The engine: workspaces, the company list of a Sage folder, and the last error.</summary>
    Public Class SDOEngine
        Implements ISDOEngine
        Private _registered As Boolean = True ' the installation this stands in for has SDO registered

        Public ReadOnly Property Workspaces As Workspaces = New Workspaces(Me) Implements ISDOEngine.Workspaces
        Public ReadOnly Property LastError As SdoError = New SdoError
        Public ReadOnly Property ErrorCode As ErrorCodes = New ErrorCodes

        Public ReadOnly Property IsRegistered As Boolean Implements ISDOEngine.IsRegistered
            Get
                Return _registered
            End Get
        End Property

        Public Function Register(serialNumber As String, activationKey As String, product As String, vendor As String, version As Integer) As Boolean Implements ISDOEngine.Register
            _registered = Not String.IsNullOrEmpty(serialNumber) AndAlso Not String.IsNullOrEmpty(activationKey)
            If Not _registered Then LastError.Raise(ErrorCodes.sdoNotRegistered, "Registration needs a serial number and an activation key")
            Return _registered
        End Function

        ''' <summary>
        ''' The companies listed in &lt;sagePath&gt;\COMPANY, one company folder a line. Each Company's Path is
        ''' that folder's ACCDATA data path; its Name is the company name, or "Cannot open SETUP.DTA".
        ''' </summary>
        Public Function GetCompanies(sagePath As String) As Companies
            Dim list As New Companies
            Dim file = CompanyData.LocalPath(sagePath & "\COMPANY")
            If Not IO.File.Exists(file) Then
                LastError.Raise(ErrorCodes.sdoCompanyNotFound, "Cannot open " & sagePath & "\COMPANY")
                Return list
            End If
            For Each line In IO.File.ReadAllLines(file).Select(Function(l) l.Trim()).Where(Function(l) l <> "")
                Dim co = CompanyData.Find(line & "\ACCDATA")
                list.Items.Add(New Company(If(co Is Nothing, "Cannot open SETUP.DTA", co.Name), line & "\ACCDATA\"))
            Next
            Return list
        End Function
    End Class

    Public Class Workspaces
        Private ReadOnly _engine As SDOEngine

        Friend Sub New(engine As SDOEngine)
            _engine = engine
        End Sub

        Public Function Add(name As String) As WorkSpace
            Return New WorkSpace(_engine, name)
        End Function
    End Class

    ''' <summary>The engine's last error. It compares equal to its code (oSDO.LastError = ErrorCode.sdoNotRegistered).</summary>
    Public Class SdoError
        Public Property Code As Integer
        Public Property Text As String = ""

        Friend Function Raise(errorCode As Integer, message As String) As Boolean
            Code = errorCode
            Text = message
            Return False
        End Function

        Public Overrides Function ToString() As String
            Return Text
        End Function

        Public Shared Operator =(e As SdoError, errorCode As Integer) As Boolean
            Return e IsNot Nothing AndAlso e.Code = errorCode
        End Operator

        Public Shared Operator <>(e As SdoError, errorCode As Integer) As Boolean
            Return Not e = errorCode
        End Operator
    End Class

    ''' <summary>The error codes, as members of the engine's ErrorCode object.</summary>
    Public Class ErrorCodes
        Public Const sdoOK As Integer = 0
        Public Const sdoNotRegistered As Integer = 1
        Public Const sdoLogonFailed As Integer = 2
        Public Const sdoCompanyNotFound As Integer = 3
        Public Const sdoNotConnected As Integer = 4
        Public Const sdoNotFound As Integer = 5
        Public Const sdoDuplicate As Integer = 6
        Public Const sdoInvalidData As Integer = 7
        Public Const sdoPostFailed As Integer = 8
    End Class

    Public Class Companies
        Friend ReadOnly Items As New List(Of Company)
        Private _pos As Integer

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>The first company, or Nothing when there is none.</summary>
        Public Function MoveFirst() As Company
            _pos = 0
            Return If(Items.Count > 0, Items(0), Nothing)
        End Function

        ''' <summary>The next company, or Nothing past the last one.</summary>
        Public Function MoveNext() As Company
            If _pos < Items.Count Then _pos += 1
            Return If(_pos < Items.Count, Items(_pos), Nothing)
        End Function
    End Class

    Public Class Company
        Public ReadOnly Property Name As String
        Public ReadOnly Property Path As String

        Friend Sub New(name As String, path As String)
            Me.Name = name
            Me.Path = path
        End Sub
    End Class

    ''' <summary>A workspace: a connection to one company's data, and the factory of its SDO objects.</summary>
    Public Class WorkSpace
        Friend ReadOnly Engine As SDOEngine
        Friend Data As CompanyData

        Friend Sub New(engine As SDOEngine, name As String)
            Me.Engine = engine
        End Sub

        ''' <summary>Connects to the company whose data folder is dataPath, as one of its users.</summary>
        Public Function Connect(dataPath As String, userName As String, password As String, connectionName As String) As Boolean
            Disconnect()
            Dim co = CompanyData.Find(dataPath)
            If co Is Nothing Then Return Fail(ErrorCodes.sdoCompanyNotFound, "Unable to connect - no company data at " & dataPath)
            SyncLock co
                If co.Connections = 0 AndAlso Not co.Dirty Then co.Load()
                If Not co.CheckUser(userName, password) Then Return Fail(ErrorCodes.sdoLogonFailed, "Unable to connect - invalid user name or password")
                co.Connections += 1
            End SyncLock
            Data = co
            Return True
        End Function

        ''' <summary>Ends the connection and writes the company's changes to its data file. Harmless when not connected.</summary>
        Public Sub Disconnect()
            Dim co = Data
            If co Is Nothing Then Return
            Data = Nothing
            SyncLock co
                co.Connections -= 1
                If co.Dirty Then co.Save()
            End SyncLock
        End Sub

        Private Shared ReadOnly RecordKinds As String() = {
            "SALESRECORD SALES_LEDGER ACCOUNT_REF", "PURCHASERECORD PURCHASE_LEDGER ACCOUNT_REF", "STOCKRECORD STOCK STOCK_CODE",
            "NOMINALRECORD NOMINAL_LEDGER ACCOUNT_REF", "NOMINALDATA NOMINAL_LEDGER ACCOUNT_REF", "NOMINAL NOMINAL_LEDGER ACCOUNT_REF",
            "BANKRECORD BANK ACCOUNT_REF", "SETUPDATA SETUP RECORD_NUMBER", "CONTROLDATA CONTROL RECORD_NUMBER",
            "CURRENCYDATA CURRENCY CODE", "COUNTRYCODERECORD COUNTRY_CODE COUNTRY_CODE", "COURIERWWWDATA COURIER NAME",
            "HEADERDATA AUDIT_HEADER RECORD_NUMBER", "SPLITDATA AUDIT_SPLIT RECORD_NUMBER", "POPRECORD POP ORDER_NUMBER",
            "SOPRECORD SOP ORDER_NUMBER", "INVOICERECORD INVOICE INVOICE_NUMBER", "PRICELISTRECORD PRICE_LIST REFERENCE",
            "PRICERECORD PRICE REFERENCE", "STOCKCATEGORY STOCK_CATEGORY NAME", "DEPARTMENT DEPARTMENT RECORD_NUMBER",
            "CUSTOMER SALES_LEDGER ACCOUNT_REF", "DIARYEVENT DIARY_EVENT RECORD_NUMBER", "DIARYEVENTLABEL DIARY_EVENT_LABEL NAME"}

        ''' <summary>Creates an SDO object by kind name (any letter case).</summary>
        Public Function CreateObject(kind As String) As Object
            Select Case kind.ToUpperInvariant()
                Case "TRANSACTIONPOST" : Return New TransactionPost(Me)
                Case "SOPPOST" : Return New OrderPost(Me, "SALES_LEDGER", "SOP", "ORDER_NUMBER")
                Case "POPPOST" : Return New OrderPost(Me, "PURCHASE_LEDGER", "POP", "ORDER_NUMBER")
                Case "INVOICEPOST" : Return New OrderPost(Me, "SALES_LEDGER", "INVOICE", "INVOICE_NUMBER")
                Case "STOCKPOST" : Return New StockPost(Me)
                Case "PRICING" : Return New Pricing(Me)
                Case "PROJECT" : Return New Project(Me)
                Case "PROJECTCOSTCODE" : Return New CostCode(Me)
                Case "PROJECTSTATUS" : Return New ProjectStatus(Me)
            End Select
            Dim k = RecordKinds.Select(Function(s) s.Split(" "c)).FirstOrDefault(Function(p) p(0) = kind.ToUpperInvariant())
            If k Is Nothing Then Throw New ArgumentException("Unknown SDO object kind: " & kind)
            Return New SdoRecord(Me, k(1), k(2))
        End Function

        Public Function CreateCustomer() As Object
            Return CreateObject("Customer")
        End Function

        Public Function CreateDiaryEvent() As Object
            Return CreateObject("DiaryEvent")
        End Function

        Public Function CreateDiaryEventLabel() As Object
            Return CreateObject("DiaryEventLabel")
        End Function

        ''' <summary>Records an error as the engine's LastError and returns False.</summary>
        Friend Function Fail(code As Integer, message As String) As Boolean
            Return Engine.LastError.Raise(code, message)
        End Function
    End Class

End Namespace
