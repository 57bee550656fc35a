' Holds the shared state of the main import form: stock code arrays, counters and running totals,
' registration flags and folder settings. It also has handlers that open structure dialogs and
' keep the import-type check boxes mutually exclusive. fLoadUpJalmeTor fills two mapping tables
' from XML files in jalmetorTxtDefaultLocation. GetSageVersion reads the COMPANY list under
' TxtPathToCompanyFile and sets StrSageVersion from the setup.dta files it names; it must run
' before CreateEngine, which builds the COM engine ProgID from that version and keeps the engine
' in _oSdo. Register depends on _oSdo being set, and setEmailSend sends the activation request
' through Outlook interop.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Xml
Imports System.IO
Imports System.Diagnostics
Imports System.Security.Principal
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All three arrays share the upper bound 105000, so each has 105001 elements, indices 0 to
    ''' 105000.
    ''' </summary>
    Public StockCode(105000) As System.String
    Public StockCodeAssemblyLevel(105000) As Integer
    Public StockCodeLinkLevel(105000) As Integer
    Dim objBFEClass As TalteVioEncryptions.BFE = New TalteVioEncryptions.BFE
    Public bBatchInProgress As Boolean = False
    Public bTimerRunning As Boolean = False

    ' Generic AppName for caching and the like
    Dim AppName As String = "PBImports"
    ' SDO globals
    Dim bSpecialProductCodes As Boolean = False
    Public bloading As Boolean = False ' the normal loading -  speeds calculate stock
    Public intNoOfLevels As Integer = 0

    ''' <summary>
    ''' These Long counters and the Decimal totals below start at zero and are Public, so other
    ''' forms and modules of the program can read and update them directly.
    ''' </summary>
    Public lngPA As Long = 0
    Public lngPI As Long = 0
    Public lngPC As Long = 0
    Public lngPP As Long = 0
    Public lngPR As Long = 0

    Public lngPAllocation As Long = 0
    Public lngPFailedAllocation As Long = 0
    Public LockDownInUse As Boolean = False
    Public OutsideOfDate As Boolean = False
    Public fOverrideDate As String = ""
    Public bLockDownVersion As Boolean = True
    Public lngSA As Long = 0
    Public lngSI As Long = 0
    Public lngSC As Long = 0
    Public lngSP As Long = 0
    Public lngSR As Long = 0

    Public lngSAllocation As Long = 0
    Public lngSFailedAllocation As Long = 0

    Public bBatchRunning As Boolean = False
    Public lngBR As Long = 0
    Public lngBP As Long = 0
    Public lngCR As Long = 0
    Public lngCP As Long = 0
    Public lngVR As Long = 0
    Public lngVP As Long = 0
    Public lngJC As Long = 0
    Public lngJD As Long = 0
    Public BatchStopPressed As Boolean = False
    Public bRegisteredForBatch As Boolean = False
    Public bRegisteredForCustomer As Boolean = False
    Public bRegisteredForSupplier As Boolean = False
    Public bRegisteredForTransimport As Boolean = False
    Public bRegisteredForINVPort As Boolean = False
    Public bRegisteredForSOPPort As Boolean = False
    Public bRegisteredForPOPPort As Boolean = False
    Public bRegisteredForRB As Boolean = False
    Public bRegisteredForDirectDebit As Boolean = False
    Public bRegisteredForNCALL As Boolean = False
    Public bRegisteredForBOM As Boolean = False
    Public bRegisteredForStock As Boolean = False
    Public bHexaFeatureActivated As Boolean = False
    Public Strfeatures As String = ""
    Public pa4youfullpath As String = ""
    Public JalmeTorTxtNoOfHeadingLines As String = ""
    Public jalmetorTxtDefaultLocation As String = ""
    Public decTotalPaidAllocated As Decimal = 0
    Public decTotalPaidUnAllocated As Decimal = 0
    Public decTotalUnPaidAllocated As Decimal = 0
    Public decTotalUnPaidUnAllocated As Decimal = 0
    Public decTotalRepresentedAllocated As Decimal = 0
    Public decTotalRepresentedUnAllocated As Decimal = 0
    Public decTotalRepresentedUnPaidAllocated As Decimal = 0
    Public decTotalRepresentedUnPaidUnAllocated As Decimal = 0
    Public decTotalIndemnityClaimedAllocated As Decimal = 0
    Public decTotalIndemnityClaimedUnAllocated As Decimal = 0
    Public decTotalNetSI As Decimal = 0
    Public decTotalNetSC As Decimal = 0
    Public decTotalNetSA As Decimal = 0
    Public decTotalNetSR As Decimal = 0
    Public decTotalNetSP As Decimal = 0
    Public decTotalNetPI As Decimal = 0
    Public decTotalNetPC As Decimal = 0
    Public decTotalNetPA As Decimal = 0
    Public decTotalNetPP As Decimal = 0
    Public decTotalNetPR As Decimal = 0
    Public decTotalNetJC As Decimal = 0
    Public decTotalNetJD As Decimal = 0
    Public decTotalNetBR As Decimal = 0
    Public decTotalNetBP As Decimal = 0

    Public decTotalNetCR As Decimal = 0
    Public decTotalNetCP As Decimal = 0
    Public decTotalNetVR As Decimal = 0
    Public decTotalNetVP As Decimal = 0

    Public decTotalVATSI As Decimal = 0
    Public decTotalVATSC As Decimal = 0
    Public decTotalVATSA As Decimal = 0
    Public decTotalVATSR As Decimal = 0
    Public decTotalVATSP As Decimal = 0
    Public decTotalVATPI As Decimal = 0
    Public decTotalVATPC As Decimal = 0
    Public decTotalVATPA As Decimal = 0
    Public decTotalVATPP As Decimal = 0
    Public decTotalVATPR As Decimal = 0
    Public decTotalVATJC As Decimal = 0
    Public decTotalVATJD As Decimal = 0
    Public decTotalVATBR As Decimal = 0
    Public decTotalVATBP As Decimal = 0

    Public decTotalVATCR As Decimal = 0
    Public decTotalVATCP As Decimal = 0
    Public decTotalVATVR As Decimal = 0
    Public decTotalVATVP As Decimal = 0

    Public decJCTotal As Decimal = 0
    Public decJDTotal As Decimal = 0
    Dim NoOfFilesProcessed As Decimal = 0
    Dim NoOfFilesSuccessful As Decimal = 0
    Dim NoOfFilesFailed As Decimal = 0
    Public bZtech As Boolean = False
    Public StrSelectedSageDataPath As String = ""
    ''' <summary>
    ''' InitializeComponent creates the form's controls, so it has to run before any code touches
    ''' them.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the dialog closes, and a form shown modally is not disposed when it
    ''' closes, so Dispose releases it explicitly; the other structure buttons below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub BtnJalmeTor_Click(sender As Object, e As EventArgs) Handles BtnJalmeTor.Click
        Dim f As New frmJalmeTor
        f.ShowDialog()
        f.Dispose()


    End Sub



    ''' <summary>
    ''' Clears both mapping tables first, so each call replaces their rows rather than appending to
    ''' them, and a missing folder leaves both tables empty. Each element's child nodes are read by
    ''' position, so the order of the fields inside each XML element matters.
    ''' </summary>
    Sub fLoadUpJalmeTor()

        ' CreateEngine appends StrWhereAt to its error message, so this records which stage was
        ' running.
        StrWhereAt = "Load"
        Dim filexmldoc1 As New XmlDataDocument
        Dim filexmldoc2 As New XmlDataDocument

        'load up the datatable
        dtnCallMapping.Clear()
        dtSchemeSageMapping.Clear()
        Dim nodes1 As XmlNodeList

        If Me.FolderExists(Trim(jalmetorTxtDefaultLocation)) Then

            Dim fs As FileStream = New FileStream(Trim(jalmetorTxtDefaultLocation) & "\nCallMapping.xml", System.IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
            Try

                filexmldoc1.Load(fs)


                ' GetElementsByTagName matches every tblProductNcall element at any depth.
                ' Children 0 to 4 fill columns 0 to 4, with columns 1 and 4 stored in upper case.
                ' An element with fewer than five children throws inside the inner Try, and its
                ' row is dropped.
                nodes1 = filexmldoc1.GetElementsByTagName("tblProductNcall")
                For i1 As Integer = 0 To nodes1.Count - 1
                    Try
                        Dim strSageCode As String = nodes1(i1).ChildNodes.Item(0).InnerText.Trim
                        rownCallMapping = dtnCallMapping.NewRow()
                        rownCallMapping(0) = nodes1(i1).ChildNodes.Item(0).InnerText.Trim
                        rownCallMapping(1) = UCase(nodes1(i1).ChildNodes.Item(1).InnerText.Trim)
                        rownCallMapping(2) = nodes1(i1).ChildNodes.Item(2).InnerText.Trim
                        rownCallMapping(3) = nodes1(i1).ChildNodes.Item(3).InnerText.Trim
                        rownCallMapping(4) = UCase(nodes1(i1).ChildNodes.Item(4).InnerText.Trim)

                        ' The row is added only when all of its fields were read, so a short
                        ' element is skipped.
                        dtnCallMapping.Rows.Add(rownCallMapping)
                    Catch ex As Exception
                        ' not right
                    End Try

                Next
            Catch ex As Exception

            End Try

            ' Both Catch blocks above swallow their exceptions, so execution reaches this Close
            ' whether or not loading or parsing failed.
            fs.Close()
            fs = Nothing

            'second one
            Dim fs2 As FileStream = New FileStream(Trim(jalmetorTxtDefaultLocation) & "\nSchemeSageMapping.xml", System.IO.FileMode.OpenOrCreate, IO.FileAccess.Read)
            Try

                filexmldoc2.Load(fs2)

                ' Each tblNcallProduct element gives a four-column row, with columns 1 and 3
                ' stored in upper case; elements with fewer than four children are skipped the
                ' same way.
                Dim nodes2 As XmlNodeList = filexmldoc2.GetElementsByTagName("tblNcallProduct")
                For i2 As Integer = 0 To nodes2.Count - 1
                    Try
                        Dim strSageCode As String = nodes2(i2).ChildNodes.Item(0).InnerText.Trim
                        rowSchemeSageMapping = dtSchemeSageMapping.NewRow()
                        rowSchemeSageMapping(0) = nodes2(i2).ChildNodes.Item(0).InnerText.Trim
                        rowSchemeSageMapping(1) = UCase(nodes2(i2).ChildNodes.Item(1).InnerText.Trim)
                        rowSchemeSageMapping(2) = nodes2(i2).ChildNodes.Item(2).InnerText.Trim
                        rowSchemeSageMapping(3) = UCase(nodes2(i2).ChildNodes.Item(3).InnerText.Trim)

                        dtSchemeSageMapping.Rows.Add(rowSchemeSageMapping)
                    Catch ex As Exception
                    End Try


                Next
            Catch ex As Exception
                ' Only a failure of this second file is reported to the user; a failure loading
                ' the first file is silent.
                MsgBox(ex.Message & "  Failed to read calls answered settings", MsgBoxStyle.OkCancel, "Load")
            End Try


            fs2.Close()
            fs2 = Nothing

        End If


        filexmldoc1 = Nothing
        nodes1 = Nothing
        filexmldoc1 = Nothing
        nodes1 = Nothing

    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub BtnBelvelia_Click(sender As Object, e As EventArgs) Handles BtnBelvelia.Click
        Dim f As New frmBelvelia
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Runs the price list import first and the BOM import after it, on the same click.
        fimportPriceListFile()
        fimportBOMFile()
    End Sub

    Private Sub BtnBOM_Click(sender As Object, e As EventArgs) Handles BtnBOMStructure.Click
        Dim f As New frmBOMStructure
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub BtnPriceList_Click(sender As Object, e As EventArgs) Handles BtnPriceList.Click
        Dim f As New frmPriceListStructure
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Ticking this box clears every other import-type box. Clearing them raises their own
    ''' CheckedChanged handlers, but those act only when their box becomes checked, so nothing
    ''' cascades. Unticking this box changes nothing else.
    ''' </summary>
    Private Sub ChkBoxBelvelia_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBoxBelvelia.CheckedChanged
        If ChkBoxBelvelia.Checked = True Then
            ChkBoxSupplier.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChKBoxTransimport.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
            ChkBoxStock.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same exclusive-selection rule as the handler above when the BOM box is ticked.
    ''' </summary>
    Private Sub ChkBoxBOM_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBoxBOM.CheckedChanged
        If ChkBoxBOM.Checked = True Then
            ChkBoxSupplier.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChKBoxTransimport.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxStock.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same exclusive-selection rule when the price list box is ticked.
    ''' </summary>
    Private Sub ChkBoxPriceList_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBoxPriceList.CheckedChanged
        If ChkBoxPriceList.Checked = True Then
            ChkBoxSupplier.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChKBoxTransimport.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
            ChkBoxStock.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same exclusive-selection rule when the price list link box is ticked.
    ''' </summary>
    Private Sub ChkBoxPriceBookLinkCustomers_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBoxPriceListLinkCustomers.CheckedChanged
        If ChkBoxPriceListLinkCustomers.Checked = True Then
            ChkBoxSupplier.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChKBoxTransimport.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxStock.Checked = False
        End If
    End Sub

    Private Sub Label12_Click(sender As Object, e As EventArgs) Handles Label12.Click

    End Sub
    ''' <summary>
    ''' Removes every character that is not a word character, whitespace, dot, @, ampersand or
    ''' hyphen; for example, "A/B#1.2" becomes "AB1.2". If Replace throws, as it does for a Nothing
    ''' input, the input is returned unchanged.
    ''' </summary>
    Private Shared Function CleanInput(ByVal strIn As String) As String
        ' Replace invalid characters with empty strings.
        Try
            Return Regex.Replace(strIn, "[^\w\s\.@\&-]", "", _
                                 RegexOptions.None)
        Catch
            Return strIn
        End Try
    End Function

    ''' <summary>
    ''' Does nothing until StrSageVersion is set, so GetSageVersion must run first. The ProgID is
    ''' resolved to a class id, the component is created in-process and asked for the interface with
    ''' the given id, and the result is kept in _oSdo for later calls such as Register.
    ''' </summary>
    Private Sub CreateEngine()
        Dim oguid As System.Guid

        If StrSageVersion = "" Then Exit Sub
        Dim strIdSdoEng As String
        Try
            ' The ProgID takes the part of the detected version before the dot. For example,
            ' "27.0" gives "SDOEngine.27", so the engine registered for that data version is the
            ' one created.
            strIdSdoEng = "SDOEngine." & StrSageVersion.Split("."c)(0)

            ' CLSIDFromProgID writes the class id found for the ProgID into oguid, which
            ' CoCreateInstance then uses. A version with no dot, such as "27", still gives
            ' "SDOEngine.27", because Split then returns the whole string.
            CLSIDFromProgID(strIdSdoEng, oguid)
            ' The value 1 asks COM for an in-process server, so the engine DLL is loaded into this
            ' application's process.
            Const CLSCTX_INPROC_SERVER As Long = &H1
            Dim iid1 As Guid _
                  = New Guid("DE4DA901-EEF8-11D0-9E5F-008048AADD4E")
            Dim objUnk As Object = Nothing
            Dim rtnval As UInteger
            ' Instantiate the component.
            rtnval = CoCreateInstance(oguid, _
                     Nothing, _
                     CLSCTX_INPROC_SERVER, _
                     iid1, _
                     objUnk)
            ' TryCast yields Nothing rather than throwing when the created object does not expose
            ' ISDOEngine, so _oSdo can be Nothing after this method returns without any message.
            _oSdo = TryCast(objUnk, SdoEng.ISDOEngine)
        Catch ex As Exception
            ' On any exception here, the message shows the current StrWhereAt stage, and _oSdo is
            ' not assigned by this call.
            MessageBox.Show(ex.Message & " " & StrWhereAt, "Create SDO Engine", MessageBoxButtons.OK)

            Exit Sub
        End Try


    End Sub
    ''' <summary>
    ''' Registers the two named DLLs from the Windows system directory with regsvr32 in silent mode,
    ''' then passes the serial number and activation key to the engine. _oSdo must already be set by
    ''' CreateEngine; otherwise the final call raises a NullReferenceException.
    ''' </summary>
    Private Function Register(ByVal serno As String, ByVal actky As String, ByVal dll1Name As String, ByVal dll2Name As String) _
   As Boolean
        ' Register the client assembly with source.
        shell("regsvr32" + " " + System.Environment.SystemDirectory + "\" + dll1Name + " " + "/s")
        ' shell waits for each regsvr32 run to finish, so the second DLL is registered only after
        ' the first, and both before the engine call.
        shell("regsvr32" + " " + System.Environment.SystemDirectory + "\" + dll2Name + " " + "/s")
        Return _oSdo.Register(serno, actky, "FCCIntegration", "TalteVio", 13)
    End Function

    ''' <summary>
    ''' Runs the command through cmd /c with no window and redirected output. ReadToEnd blocks until
    ''' the process closes its output stream, which makes each call wait for the command to finish.
    ''' The output is discarded, and the function returns True whatever the command did.
    ''' </summary>
    Private Function shell(ByVal command As String) As Boolean
        Dim p As ProcessStartInfo = New ProcessStartInfo("cmd", "/c" + " " + command)
        p.UseShellExecute = False
        p.CreateNoWindow = True
        p.RedirectStandardOutput = True
        Dim s As Process = New Process()
        s.StartInfo = p

        s.Start()
        Dim sReader As System.IO.StreamReader = s.StandardOutput
        Dim sOutput As String = sReader.ReadToEnd
        Return True
    End Function
    ''' <summary>
    ''' Reads the COMPANY file in the folder from TxtPathToCompanyFile, one data folder per line.
    ''' For each folder with ACCDATA\setup.dta, the file's first two bytes are joined with a dot to
    ''' form a version string. Each distinct version is stored once in arraysageversion, and
    ''' StrSageVersion ends up holding the highest version found across all lines.
    ''' </summary>
    Private Sub GetSageVersion()
        ' so for now just read version from latest company all being equal then we will talk.
        Dim reading As StreamReader
        ' Open the file to read from.
        Dim filesavestring As String = TxtPathToCompanyFile.Text & "\\" & "COMPANY"


        ' Opening is outside the Try below, so a missing COMPANY file raises an exception to the
        ' caller instead of producing the message in the Catch.
        reading = New StreamReader(filesavestring)

        Dim strPath As String = ""
        Dim bMultipleVersions As Boolean = False
        ' check ok
        Dim arraysageversion(400) As String
        ' An empty string marks a free slot; the loops below scan slots 0 to 399 and treat the
        ' first empty one as the end of the list.
        Dim I As Integer = 0
        Do
            arraysageversion(I) = ""
            I = I + 1
        Loop Until I > 399
        ' Resetting here means a COMPANY file with no usable folders leaves StrSageVersion empty,
        ' and CreateEngine then returns without creating anything.
        StrSageVersion = ""
        Do While reading.Peek() <> -1
            Try
                Dim linefromfile As String = reading.ReadLine()

                If System.IO.File.Exists(linefromfile & "\ACCDATA\setup.dta") = True Then


                    Dim filearraySetup(1) As Byte
                    ' FileShare.ReadWrite lets the file be opened while another process has it
                    ' open for reading or writing. For example, bytes 27 and 0 give the string
                    ' "27.0".
                    Dim FileSetup As FileStream = System.IO.File.Open(linefromfile & "\ACCDATA\setup.dta", FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    FileSetup.Read(filearraySetup, 0, 2)
                    StrSageVersion = CStr(filearraySetup(0).ToString & "." & filearraySetup(1).ToString)

                    ' The scan stops either at an equal entry, so a version shared by several
                    ' companies is stored once, or at the first empty slot, where the new version
                    ' is added.
                    Dim lngi As Integer = 0
                    Do
                        If arraysageversion(lngi) = StrSageVersion Then
                            Exit Do
                        ElseIf arraysageversion(lngi) = "" Then
                            arraysageversion(lngi) = StrSageVersion
                            Exit Do
                        End If
                        lngi = lngi + 1
                    Loop Until lngi > 399
                    ' The selected path must match this concatenation exactly, trailing backslash
                    ' included, for strPath to take this line's version.
                    If linefromfile & "\ACCDATA\" = StrSelectedSageDataPath Then
                        strPath = StrSageVersion
                    End If
                    FileSetup.Close()
                End If

                ' Runs for every line, even one without setup.dta, so StrSageVersion is raised
                ' back to the highest collected version after each line.
                Dim k As Integer = 0
                Do
                    If arraysageversion(k) <> StrSageVersion Then

                        ' This is a numeric version comparison, so the highest version wins. For
                        ' example, "10.0" beats "9.0". StrSageVersion ends up as that highest
                        ' value, not as the version of the selected company.
                        If arraysageversion(k) <> "" AndAlso (StrSageVersion = "" OrElse New Version(arraysageversion(k)) > New Version(StrSageVersion)) Then
                            StrSageVersion = arraysageversion(k)
                        End If
                    End If
                    k = k + 1

                Loop Until k > 399
            Catch ex As Exception

                ' A line that throws is reported and the loop moves on to the next line: by
                ' message box outside a batch, through SubWriteError during one.
                If bBatchInProgress = False Then
                    MessageBox.Show("Cannot find company file -check company location", "Read company path", MessageBoxButtons.OK)
                Else
                    SubWriteError("Cannot find company file -check company location", "", "")
                End If
            End Try
        Loop
        reading.Close()

        ' More than one distinct version exists exactly when the second slot has been filled.
        bMultipleVersions = arraysageversion(1) <> ""
        If bMultipleVersions Then
            ' The message box appears only for an interactive run that is neither loading nor the
            ' first run; otherwise the same text goes to the error log.
            If bBatchInProgress = False And bloading = False And bFirstRun = False Then
                MsgBox("Multiple versions of Sage data found, selecting latest " & StrSageVersion, MsgBoxStyle.OkOnly, "Select version")
            Else
                SubWriteError("Multiple versions of Sage data found, selecting latest " & StrSageVersion, "", "")
            End If
        End If

        If strPath = "" Then strPath = StrSageVersion


    End Sub
    ''' <summary>
    ''' Creates an Outlook application object through interop, fills in subject, body, To and CC,
    ''' adds an optional attachment and sends the mail at once. Any failure ends in a single message
    ''' asking the user to send the request by email themselves.
    ''' </summary>
    Public Sub setEmailSend(ByVal sSubject As String, ByVal sBody As String, _
                          ByVal sTo As String, ByVal sCC As String, ByVal sFilename As String, ByVal sDisplayname As String)

        Dim bExit As Boolean

        'New Outlook Application
        Try
            'Create New Objects
            Dim objOutlook As New Microsoft.Office.Interop.Outlook.Application()
            Dim objOutlookMsg As Microsoft.Office.Interop.Outlook._MailItem = objOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            With objOutlookMsg
                .Subject = sSubject
                .Body = sBody
                .To = sTo
                .CC = sCC
            End With

            Dim oAttachment As Microsoft.Office.Interop.Outlook.Attachment
            Dim sSource As String
            Dim sAttachmentName As String
            sSource = sFilename
            sAttachmentName = sDisplayname

            ' An empty file name skips the attachment, as the activation request below does.
            If sFilename <> "" Then
                'Add attachment
                Dim iPosition As Integer = Int(sBody.Length)
                Dim objOutlookAttachs As Microsoft.Office.Interop.Outlook.Attachments = objOutlookMsg.Attachments

                oAttachment = objOutlookAttachs.Add(sSource, , iPosition, sAttachmentName)
            End If

            objOutlookMsg.Send()

            MessageBox.Show("Email Sent via Outlook - please check your sent items", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show("Unable to email via Outlook - please email your request to licences@company.example", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Puts the selected company name in the subject, and both the licence ID and the company name
    ''' in the body; the recipient is fixed, with no CC and no attachment.
    ''' </summary>
    Private Sub mtbActivated_Click(sender As Object, e As EventArgs) Handles mtbActivated.Click
        setEmailSend("PBImports Activation " & StrSage50SelectedCompanyName, "Activation key required for Licence ID " & MskTxtBoxLicenceID.Text & ", Sage Company Name " & StrSage50SelectedCompanyName, "licences@company.example", "", "", "")
    End Sub

    ''' <summary>
    ''' The help form receives the licence ID and company name before it is shown modally.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim frmHelp As frmHelp = New frmHelp

        frmHelp.strlicenceID = MskTxtBoxLicenceID.Text
        frmHelp.strSage50SelectedCompanyName = StrSage50SelectedCompanyName
        frmHelp.ShowDialog()

    End Sub


    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked

        Dim frmNewAbout As FrmAbout = New FrmAbout

        frmNewAbout.ShowDialog()


    End Sub

    ''' <summary>
    ''' fDisplayCompanies reruns on every change to the path text, so each keystroke triggers it;
    ''' pressing Enter runs it again through KeyPress.
    ''' </summary>
    Private Sub TxtPathToCompanyFile_TextChanged(sender As Object, e As EventArgs) Handles TxtPathToCompanyFile.TextChanged
        fDisplayCompanies()
    End Sub

    Private Sub TxtPathToCompanyFile_Validated(sender As Object, e As EventArgs) Handles TxtPathToCompanyFile.Validated
    End Sub

    Private Sub TxtPathToCompanyFile_Enter(sender As Object, e As EventArgs) Handles TxtPathToCompanyFile.Enter


    End Sub

    Private Sub TxtPathToCompanyFile_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPathToCompanyFile.KeyPress
        ' Character code 13 is the carriage return sent by the Enter key.
        If Asc(e.KeyChar) = 13 Then fDisplayCompanies()
    End Sub


    Private Sub BtnStockStructure_Click(sender As Object, e As EventArgs) Handles BtnStockStructure.Click
        Dim f As New frmStockStructure
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Applies the same exclusive-selection rule as the other import-type boxes when the stock box
    ''' is ticked.
    ''' </summary>
    Private Sub ChkBoxStock_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBoxStock.CheckedChanged
        If ChkBoxStock.Checked = True Then
            ChkBoxSupplier.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChKBoxTransimport.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
        End If
    End Sub


End Class
