' Holds the state that a Windows Forms form shares across its partial class parts. It keeps typed
' references to the SDO engine and workspace, and a large set of Object fields that are late-bound
' so that no SDO type is fixed at compile time. It also holds DataTables with matching column and
' row fields, and two ole32 imports that turn a ProgID into a CLSID and then create the COM object
' from that CLSID.
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    'Application Name
    'Private variables that are used in gaining access to the SDO
    Private _oSdo As SDOEng.ISDOEngine
    ''' <summary>
    ''' These two fields are typed against the SDOEng interfaces. The public oSDO and oWS fields
    ''' below are plain Object, so calls through them are resolved only at run time.
    ''' </summary>
    Private _oWs As SDOEng.WorkSpace

    'User Name
    Private _userName As String
    Private _refCount As Integer
    Private ver As Integer
    'This holds the ProgID used to access the SDO. If its \5.x/ then the Windows SDO is used, otherwise it is the XML SDO
    Private _progID As String
    Private StrSageVersion As String

    ''' <summary>
    ''' A Date field starts at Date.MinValue until code assigns it, so a check against it must allow
    ''' for that value.
    ''' </summary>
    Public lockDownDate As Date
    Public myType As Type

    Public cb As System.Windows.Forms.ComboBox

    'RestoreNumTabGroups data set
    Public StrWhereAt As String
    ''' <summary>
    ''' Boolean fields start False, so bFirstRun reads False until code sets it.
    ''' </summary>
    Public bfoundversion As Boolean
    Public bvAlidatedok As Boolean
    Public bRowToAdd As Boolean
    Public bFirstRun As Boolean

    'this variable is used so that when the form loads for the first time some default settings can be entered.
    'by default on the user interface.

    Public bActivationValid As Boolean
    ''' <summary>
    ''' These private strings start as Nothing, not as empty strings, until they are assigned.
    ''' </summary>
    Private strexpirydate As String
    Private strharddiskkey As String
    Private stractivationsnodecrypted As String
    Private strBuildfield As String

    Public StrModules As String
    Public StrSage50SelectedCompanyName As String


    'Global variables used to replace constants to prevent early binding to SDO


    Public oWS As Object
    Public oSDO As Object
    Public oPriceRecord As Object
    Public oPriceListRecord As Object
    ''' <summary>
    ''' Unlike its neighbours this is a Byte, so it holds a value from 0 to 255 directly and starts
    ''' at 0 rather than Nothing.
    ''' </summary>
    Public oPriceListDiscountType As Byte
    Public OTransInvoice As Object
    Public oCISVerificationToBeDetermined As Object
    Public oCISHigherRate As Object
    Public oCISStandardRate As Object
    Public oCISGross As Object
    Public oCourierWWWData As Object
    Public oPriceListType As Object
    Public oSOPPost As Object
    Public oINVPost As Object
    Public oPOPPost As Object
    Public oCustPricing As Object
    Public oStockRecord As Object
    Public oStockPost As Object
    Public oStockTran As Object
    Public oSalesRecord As Object
    Public oSOPItem As Object
    Public oSOPRecord As Object
    Public oPOPItem As Object
    Public oINVItem As Object
    Public oPOPRecord As Object
    Public oInvoiceRecord As Object
    Public oinvoiceitem As Object
    Public oInvoiceData As Object
    Public oSetupData As Object
    Public oStockCategory As Object
    Public oCompany As Object
    Public oCompanies As Object
    Public oCountryCodeRecord As Object

    Public oPurchaseRecord As Object
    Public oCISSubContractor As Object

    Public oDiaryEvent As Object
    Public oDiaryEventLabel As Object
    Public oCustomer As Object
    Public oPOonOrder As Object

    Public oStockTypeAI As Object

    ''' <summary>
    ''' Each transaction-type field is Object and stays Nothing until assigned, so code that reads
    ''' one before that point gets Nothing.
    ''' </summary>
    Public oTransTypePI As Object
    Public oTransTypePC As Object
    Public oTransTypePR As Object
    Public oTransTypePP As Object
    Public otranstypePA As Object


    Public oTransTypeSI As Object
    Public oTransTypeSR As Object
    Public oTransTypeSP As Object
    Public oTransTypeSC As Object
    Public otranstypeSA As Object

    Public oTransTypeJC As Object
    Public oTransTypeJD As Object

    Public oTransTypeBR As Object
    Public oTransTypeBP As Object

    Public oTransTypeVP As Object
    Public otranstypeVR As Object

    Public oTransTypeCP As Object
    Public otranstypeCR As Object


    Public oNominalData As Object
    Public oControlData As Object
    Public oSupplier As Object
    Public oNominalRecord As Object
    Public oBankRecord As Object
    Public oDepartment As Object
    Public oProject As Object
    Public oCostCode As Object
    Public oProjectStatus As Object

    Public oNominalCode As Object


    Public oCISTaxHistory As Object
    Public oCISTaxHistorys As Object
    Public oCISSetting As Object
    Public oCurrencyCodeData As Object
    Public oHeaderData As Object

    Public oSplitData As Object
    Public oTransactionPost As Object


    Public bConnectedToSage As Boolean
    Public bCanConnectToSageEmarketing As Boolean

    Public StrFullPath As String
    Public bLoad As Boolean
    ''' <summary>
    ''' Each DataTable here comes with a DataColumn and a DataRow field of the same suffix. All
    ''' three start as Nothing until assigned.
    ''' </summary>
    Public dtValidation As DataTable ' This table is used to validate what is in the XL spreadsheets
    Public colValidation As DataColumn
    Public rowValidation As DataRow
    Public dtImport As DataTable ' This table is used to import details into the database.
    Public colImport As DataColumn
    Public rowImport As DataRow

    Public dtJalmeTorImport As DataTable
    Public colJalmeTorImport As DataColumn
    Public rowJalmeTorImport As DataRow
    Public dtBelveliaUnallocatedReceipts As DataTable
    Public colBelveliaUnallocatedReceipts As DataColumn
    Public rowBelveliaUnallocatedReceipts As DataRow

    Public dtBelveliaOutstandingInvoices As DataTable
    Public colBelveliaOutstandingInvoices As DataColumn
    Public rowBelveliaOutStandingInvoices As DataRow

    Public dtnCallMapping As DataTable
    Public colnCallMapping As DataColumn
    Public rownCallMapping As DataRow

    Public dtSchemeSageMapping As DataTable
    Public colSchemeSageMapping As DataColumn
    Public rowSchemeSageMapping As DataRow
    Public dtCompanies As DataTable
    Public colCompanies As DataColumn
    Public rowCompanies As DataRow
    Public StrSelectedCompany As String

    Public IntColumnIndex As Integer
    Public strColumnValue As String

    Public bCancelEdit As Boolean

    Public StrError As String

    Private splash As SplashScreen1
    Private threadSP As System.Threading.Thread



    Public bDraroria As Boolean

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The HRESULT comes back as UInteger, so success is 0 and failure codes are 2147483648 or
    ''' higher. clsid and uuid are ByRef because the native function takes pointers to GUIDs. The
    ''' created object is marshalled back as IUnknown. context holds the CLSCTX flags that choose
    ''' the server kind.
    ''' </summary>
    <DllImport("ole32.Dll", EntryPoint:="CoCreateInstance")>
    Public Shared Function CoCreateInstance(ByRef clsid As Guid, <MarshalAs(UnmanagedType.IUnknown)> inner As Object, context As UInteger, ByRef uuid As Guid, <MarshalAs(UnmanagedType.IUnknown)> <Out()> ByRef rReturnedComObject As Object) As UInteger
    End Function

    ''' <summary>
    ''' This declaration returns its HRESULT as Integer, so here a failure shows as a negative
    ''' number rather than a large unsigned one. The pclsid it fills is the kind of value
    ''' CoCreateInstance takes as clsid. Being Private, it can be called only from within this
    ''' class.
    ''' </summary>
    <DllImport("ole32.dll", EntryPoint:="CLSIDFromProgID")>
    Private Shared Function CLSIDFromProgID(<MarshalAs(UnmanagedType.LPWStr)> lpszProgID As String, <Out()> ByRef pclsid As Guid) As Integer
    End Function

End Class
