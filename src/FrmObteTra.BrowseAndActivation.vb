' Holds the main import form's handlers for saving the import log grid to a text file, picking the
' CSV to import, choosing the import, failed and success folders, refreshing the company list, and
' checking an activation key. Browsing asks the structure form of each checked import type for its
' saved default folder and falls back to the program folder when that is blank. The activation
' check splits the decrypted key into modules, licence ID, expiry date and feature codes, then
' sets form-level flags that other handlers read. One of them, bDraroria, decides which purchase
' order structure form the browse handler uses. The key as entered is always written to a config
' file beside the program, and SubSetButtons runs last, once every flag is set.
Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form


    Private Sub BtnExportToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExportToFile.Click
        Dim StrLogFileName As String
        Dim StrString2Write2File As String
        Dim StrLogFileFullPath As String
        Dim SW As StreamWriter
        Dim LngCntr As Long
        Dim StrMsg As String
        Dim StrImportResults As String

        StrImportResults = ""
        StrLogFileName = InputBox("Export to Log File - Enter a name for the log file")

        ' InputBox returns an empty string on Cancel, and VB string comparison treats Nothing and
        ' "" as equal, so both a cancel and an empty entry leave silently; only a name made of
        ' spaces reaches the warning below.
        If StrLogFileName = vbNullString Then
            Exit Sub
        Else
            If Trim(StrLogFileName) = "" Then
                MsgBox("Must enter a name for the log file", vbOKOnly, "Save import log file")
            Else
                StrLogFileFullPath = ""
                ' The name is trimmed and wrapped with a fixed prefix and extension, so a location
                ' of C:\Logs and a name of run1 give C:\Logs\ILOGrun1.TXT.
                StrLogFileFullPath = Trim(TxtLogFileLocation.Text) & "\ILOG" & Trim(StrLogFileName) & ".TXT"

                ' Opening a StreamWriter on an existing path replaces its contents, so this prompt
                ' is the only step before an old log is overwritten; answering No writes nothing.
                If FileExists(StrLogFileFullPath) Then
                    If MsgBox("A file with that name already exists - " & "Overwrite file?", vbYesNo, "Save Log file") = vbNo Then
                        Exit Sub
                    End If
                End If

                Try
                    SW = New StreamWriter(StrLogFileFullPath)
                    StrString2Write2File = ""

                    ' Each grid row becomes one line made of its first three cells joined by
                    ' commas, so cells a, b and c are written as a,b,c with no header line.
                    For LngCntr = 0 To DataGridImport.Rows.Count - 1
                        StrString2Write2File = ""
                        StrString2Write2File = DataGridImport.Rows(LngCntr).Cells(0).Value & "," & DataGridImport.Rows(LngCntr).Cells(1).Value & "," & DataGridImport.Rows(LngCntr).Cells(2).Value

                        SW.WriteLine(StrString2Write2File)
                    Next

                    SW.Close()

                Catch ex As Exception
                    ' Any failure while creating or writing the file is reported in a message box
                    ' and not raised further, so the form stays usable.
                    StrMsg = ex.Message
                    MsgBox(StrMsg & " : Unable to save log file " & StrLogFileFullPath, MsgBoxStyle.OkOnly, "Export to Log file")

                End Try

            End If
        End If

    End Sub
    ''' <summary>
    ''' Each checked import-type box runs the same steps in turn: read the default folder from that
    ''' type's structure form, open the CSV picker there, and copy the choice into TxtFileToImport.
    ''' When several boxes are checked, the dialog opens once for each, and the last one decides the
    ''' file.
    ''' </summary>
    Private Sub BttnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BttnBrowse.Click
        Dim frm As frmPriceListStructure
        Dim strInitialDirectory As String
        strInitialDirectory = ""


        ' Either of the two price list options uses the price list structure form's default
        ' folder.
        If ChkBoxPriceList.Checked Or ChkBoxPriceListLinkCustomers.Checked Then
            'Price List - Structure Defaults forms

            frm = New frmPriceListStructure()

            ' The structure form is created only to read its saved folder; it is never shown, and
            ' it is closed once the file has been picked. A blank folder falls back to the folder
            ' that holds the program.
            If Not IsDBNull(frm.TxtDefaultLocation.Text) Then
                If frm.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frm.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            ' A trailing backslash is added so that the dialog opens inside the folder.
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            ' The dialog result is not checked, and FileName was cleared above, so a Cancel clears
            ' TxtFileToImport.
            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frm.Close()
        End If

        ' Stock imports follow the same browse steps with the stock structure form.
        If ChkBoxStock.Checked Then
            'Stock - Structure Defaults forms

            Dim frmS As frmStockStructure = New frmStockStructure()

            If Not IsDBNull(frmS.TxtDefaultLocation.Text) Then
                If frmS.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frmS.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frmS.Close()
        End If

        ' BOM imports use the BOM structure form for their default folder.
        If ChkBoxBOM.Checked Then
            'BOM

            Dim frm1 As frmBOMStructure = New frmBOMStructure()

            If Not IsDBNull(frm1.TxtDefaultLocation.Text) Then
                If frm1.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frm1.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frm1.Close()
        End If

        ' Belvelia imports read their default folder from the Belvelia form.
        If ChkBoxBelvelia.Checked Then
            '  Belvelia structure

            Dim frm1 As frmBelvelia = New frmBelvelia()

            If Not IsDBNull(frm1.TxtDefaultLocation.Text) Then
                If frm1.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frm1.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frm1.Close()
        End If

        ' Invoice imports read their default folder from the invoice structure form.
        If ChKBoxInvoice.Checked Then
            'Invoice - Structure Defaults forms

            Dim frmPrice As FrmInvoiceStructure = New FrmInvoiceStructure()

            If Not IsDBNull(frmPrice.TxtDefaultLocation.Text) Then
                If frmPrice.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frmPrice.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frmPrice.Close()
        End If


        ' Transaction imports read their default folder from the transaction structure form.
        If ChKBoxTransimport.Checked Then
            'Transimport - Structure Defaults forms

            Dim frm2 As frmTransactionStructure = New frmTransactionStructure()

            If Not IsDBNull(frm2.TxtDefaultLocation.Text) Then
                If frm2.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frm2.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frm2.Close()
        End If


        ' Sales order imports read their default folder from the sales order structure form.
        If ChkBoxSalesOrder.Checked Then
            'Sales Order - Structure Defaults forms

            Dim frmSO As FrmSalesOrderStructure = New FrmSalesOrderStructure()

            If Not IsDBNull(frmSO.TxtDefaultLocation.Text) Then
                If frmSO.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frmSO.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frmSO.Close()
        End If

        ' bDraroria is set from the activation feature codes in BtnCheckSno_Click, and it decides
        ' which of the two purchase order structure forms supplies the default folder.
        If ChkBoxPurchaseOrder.Checked Then
            'Purchase Order - Structure Defaults forms
            If bDraroria = False Then

                Dim frmPo As FrmPurchaseOrderStructure = New FrmPurchaseOrderStructure()

                If Not IsDBNull(frmPo.TxtDefaultLocation.Text) Then
                    If frmPo.TxtDefaultLocation.Text <> "" Then
                        strInitialDirectory = frmPo.TxtDefaultLocation.Text
                    Else
                        strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                    End If
                End If

                OpenImportFile.FileName = ""
                OpenImportFile.Title = "Please Select a File"
                OpenImportFile.InitialDirectory = strInitialDirectory & "\"
                OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

                OpenImportFile.ShowDialog()

                TxtFileToImport.Text = OpenImportFile.FileName

                frmPo.Close()
            Else
                ' When that feature flag is on, the alternate purchase order structure form
                ' supplies the folder; the dialog steps are the same.
                Dim frmZPo As frmPurchaseOrderStructureZ = New frmPurchaseOrderStructureZ()

                If Not IsDBNull(frmZPo.TxtDefaultLocation.Text) Then
                    If frmZPo.TxtDefaultLocation.Text <> "" Then
                        strInitialDirectory = frmZPo.TxtDefaultLocation.Text
                    Else
                        strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                    End If
                End If

                OpenImportFile.FileName = ""
                OpenImportFile.Title = "Please Select a File"
                OpenImportFile.InitialDirectory = strInitialDirectory & "\"
                OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

                OpenImportFile.ShowDialog()

                TxtFileToImport.Text = OpenImportFile.FileName

                frmZPo.Close()
            End If
        End If

        ' Supplier imports read their default folder from the supplier structure form.
        If ChkBoxSupplier.Checked Then
            'Supplier - Structure Defaults forms

            Dim frmp As frmSupplierStructure = New frmSupplierStructure()

            If Not IsDBNull(frmp.TxtDefaultLocation.Text) Then
                If frmp.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frmp.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frmp.Close()
        End If

        ' Customer imports read their default folder from the customer structure form.
        If ChkBoxCustomer.Checked Then
            'Customer - Structure Defaults forms

            Dim frmC As frmCustomerStructure = New frmCustomerStructure()

            If Not IsDBNull(frmC.TxtDefaultLocation.Text) Then
                If frmC.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frmC.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If

            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frmC.Close()
        End If

        ' Direct debit imports read their default folder from the direct debit structure form.
        If ChkBoxDirectDebit.Checked Then
            'Direct Debit - Structure Defaults forms

            Dim frmDD As FrmDirectDebitStructure = New FrmDirectDebitStructure()

            If Not IsDBNull(frmDD.TxtDefaultLocation.Text) Then
                If frmDD.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frmDD.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If

            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frmDD.Close()
        End If

        ' NCALL imports read their default folder from the NCALL structure form.
        If ChkBoxNCALL.Checked Then
            'NCALL - Structure Defaults forms

            Dim frmNC As frmNCALLStructure = New frmNCALLStructure()

            If Not IsDBNull(frmNC.TxtDefaultLocation.Text) Then
                If frmNC.TxtDefaultLocation.Text <> "" Then
                    strInitialDirectory = frmNC.TxtDefaultLocation.Text
                Else
                    strInitialDirectory = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
                End If
            End If

            OpenImportFile.FileName = ""
            OpenImportFile.Title = "Please Select a File"
            OpenImportFile.InitialDirectory = strInitialDirectory & "\"
            OpenImportFile.Filter = "CSV files (*.CSV)|*.CSV"

            OpenImportFile.ShowDialog()

            TxtFileToImport.Text = OpenImportFile.FileName

            frmNC.Close()
        End If


    End Sub
    ''' <summary>
    ''' The folder dialog starts at My Computer, and only an OK result replaces the import path, so
    ''' a Cancel keeps the current text.
    ''' </summary>
    Private Sub Btn_Browse_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Browse_Import.Click
        ' Browse folder
        Dim folderBrowserDialogBrowse As FolderBrowserDialog
        Dim DlgResult As DialogResult
        folderBrowserDialogBrowse = New FolderBrowserDialog()
        folderBrowserDialogBrowse.Description = "Select the import folder"
        folderBrowserDialogBrowse.RootFolder = Environment.SpecialFolder.MyComputer
        DlgResult = folderBrowserDialogBrowse.ShowDialog()
        If DlgResult = Windows.Forms.DialogResult.OK Then
            TxtBoxImportPath.Text = folderBrowserDialogBrowse.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' Same folder dialog as the import path, but it sets where failed import files are moved.
    ''' </summary>
    Private Sub Btn_Browse_Failed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Browse_Failed.Click
        ' Browse folder
        Dim folderBrowserDialogBrowse As FolderBrowserDialog
        Dim DlgResult As DialogResult
        folderBrowserDialogBrowse = New FolderBrowserDialog()
        folderBrowserDialogBrowse.Description = "Select the folder to move failed imports to "
        folderBrowserDialogBrowse.RootFolder = Environment.SpecialFolder.MyComputer

        DlgResult = folderBrowserDialogBrowse.ShowDialog()
        If DlgResult = Windows.Forms.DialogResult.OK Then
            TxtBoxFailedPath.Text = folderBrowserDialogBrowse.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' Same folder dialog again, setting where successful import files are moved.
    ''' </summary>
    Private Sub Btn_Browse_Success_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Browse_Success.Click
        ' Browse folder
        Dim folderBrowserDialogBrowse As FolderBrowserDialog
        Dim DlgResult As DialogResult
        folderBrowserDialogBrowse = New FolderBrowserDialog()
        folderBrowserDialogBrowse.Description = "Select the default folder to move successful imports to "
        folderBrowserDialogBrowse.RootFolder = Environment.SpecialFolder.MyComputer

        DlgResult = folderBrowserDialogBrowse.ShowDialog()
        If DlgResult = Windows.Forms.DialogResult.OK Then
            TxtBoxSuccessPath.Text = folderBrowserDialogBrowse.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The company list is rebuilt whenever the path box loses focus, so it follows any path that
    ''' was typed or pasted.
    ''' </summary>
    Private Sub TxtPathToCompanyFile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPathToCompanyFile.Leave

        fDisplayCompanies()

    End Sub


    ''' <summary>
    ''' Decrypts the entered key, splits it into fields, checks the expiry date and licence ID, sets
    ''' the module and feature flags, then saves the key. Each failing check colours the key box and
    ''' the status control orange and clears bActivationValid.
    ''' </summary>
    Private Sub BtnCheckSno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCheckSno.Click
        Dim StrDateString As String
        Dim LngNoOfHyphens As Integer = 0
        Dim StrDate As Date
        Dim LngCharPos As Integer


        Dim StrLicenceID As String
        Dim StrActivationKeyDecrypted As String
        Dim StrSubNo As String

        Dim StrAppDataPath As String
        Dim StrConfiguationFilePath As String
        Dim SW As StreamWriter

        StrAppDataPath = ""
        StrAppDataPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)

        ' The config file sits in a config subfolder of the program's own folder.
        StrConfiguationFilePath = StrAppDataPath & "\config\bfImportsx.cfg"


        StrDateString = ""
        StrModules = ""
        StrLicenceID = ""
        StrActivationKeyDecrypted = ""
        StrSubNo = ""

        ' The flag starts True, and every failing branch below sets it False, so it ends True only
        ' when none of them runs.
        bActivationValid = True

        StrActivationKeyDecrypted = objBFEClass.DecryptActivationSerialNo(MskTxtBoxActivationKey.Text, StrActivationKeyDecrypted)
        ' Characters build up until a hyphen, and each hyphen hands the segment to the first field
        ' still empty: modules, then licence ID, then date, then features. For M-L-X-F-D this
        ' gives modules M, licence L, date X and features F, and the end of the loop then replaces
        ' the date with D.
        For LngCharPos = 1 To Len(StrActivationKeyDecrypted)
            If Mid(StrActivationKeyDecrypted, LngCharPos, 1) = "-" Then
                LngNoOfHyphens = LngNoOfHyphens + 1
                If StrModules = "" Then
                    StrModules = StrSubNo
                    StrSubNo = ""
                Else
                    If StrLicenceID = "" Then
                        StrLicenceID = StrSubNo
                        StrSubNo = ""
                    Else
                        If StrDateString = "" Then
                            StrDateString = ""
                            StrDateString = StrSubNo
                            StrSubNo = ""
                        Else
                            Strfeatures = ""
                            Strfeatures = StrSubNo
                            StrSubNo = ""
                        End If
                    End If
                End If
            Else
                StrSubNo = StrSubNo & Mid(StrActivationKeyDecrypted, LngCharPos, 1)
            End If

        Next LngCharPos

        ' The segment after the last hyphen always becomes the date string, whatever an earlier
        ' segment had put there.
        StrDateString = StrSubNo

        ' Hyphens are counted again, this time in the key as typed rather than the decrypted one.
        LngNoOfHyphens = 0
        For LngKeyCharPos As Integer = 1 To Len(MskTxtBoxActivationKey.Text)

            If Mid(MskTxtBoxActivationKey.Text, LngKeyCharPos, 1) = "-" Then
                LngNoOfHyphens = LngNoOfHyphens + 1
            End If

        Next LngKeyCharPos

        ' With exactly three hyphens, the features become the last four characters of the typed
        ' key; for a key 19 characters long, Mid starts at position 16 and takes characters 16 to
        ' 19.
        If LngNoOfHyphens = 3 Then
            Strfeatures = Mid(MskTxtBoxActivationKey.Text, MskTxtBoxActivationKey.TextLength - 3, 4)
        End If

        Try
            ' The date is read in en-GB order, day before month. A string that cannot be parsed
            ' throws, and the Catch below marks the key invalid.
            Dim clGB As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("en-GB")
            StrDate = DateTime.Parse(StrDateString, clGB)
            MaskedTextBoxExpiryDate.Text = StrDate.Date.ToString("dd/MM/yyyy")
            mtbActivated.Enabled = False
            mtbActivated.BackColor = Color.White
            ' The decrypted licence segment can itself read "Invalid Key", and that text marks the
            ' key as bad.
            If StrLicenceID = "Invalid Key" Then
                MsgBox("Activation Serial No is invalid", MsgBoxStyle.OkOnly, "Check Activation Serial Number")
                mtbActivated.Enabled = True
                mtbActivated.BackColor = Color.DarkOrange
                mtbActivated.Text = "Activation invalid : Click here to Email TalteVio for activation"
                MaskedTextBoxExpiryDate.Text = ""
                MskTxtBoxActivationKey.BackColor = Color.DarkOrange
                bActivationValid = False
            Else
                ' IsDate checks the same string again, this time under the current culture.
                If IsDate(StrDateString) = False Then
                    MsgBox("Activation Serial No is invalid", MsgBoxStyle.OkOnly, "Check Activation Serial Number")
                    mtbActivated.Enabled = True
                    mtbActivated.BackColor = Color.DarkOrange
                    mtbActivated.Text = "Activation invalid : Click here to Email TalteVio for activation"
                    MaskedTextBoxExpiryDate.Text = ""
                    MskTxtBoxActivationKey.BackColor = Color.DarkOrange
                    bActivationValid = False
                End If
            End If
            If StrLicenceID <> "Invalid key" Then
                ' The expiry date has no time, so it means midnight. Later on the expiry day
                ' itself, ts.Days is 0 and the key still counts as active; from the next day on,
                ' Days is at least 1 and the key is expired. About 3.5 days before expiry, Days is
                ' -3, which is shown as 3 days till expiry.
                Dim ts As TimeSpan = Now.Subtract(StrDate)
                Dim intDays As Integer = ts.Days
                If intDays > 0 Then
                    ' Expired 
                    mtbActivated.Text = "Activation expired : Click here to Email TalteVio for activation"
                    mtbActivated.Enabled = True
                    mtbActivated.BackColor = Color.DarkOrange
                    bActivationValid = False
                    MskTxtBoxActivationKey.BackColor = Color.DarkOrange
                Else
                    ' Expires
                    mtbActivated.Text = intDays * -1 & " Days till expiry"
                    ' Modules are set up only on this not-expired path, and they come from the
                    ' first segment of the decrypted key.
                    SubSetupModuleActivation(StrModules)
                    MskTxtBoxActivationKey.BackColor = Color.White
                End If
            Else
                ' Invalid Licence ID 
                mtbActivated.Enabled = True
                mtbActivated.BackColor = Color.DarkOrange
                mtbActivated.Text = "Activation invalid : Click here to Email TalteVio for activation"
                bActivationValid = False
                MskTxtBoxActivationKey.BackColor = Color.DarkOrange
            End If
        Catch ex As Exception
            mtbActivated.BackColor = Color.DarkOrange
            mtbActivated.Text = "Activation invalid : Click here to Email TalteVio for activation"
            mtbActivated.Enabled = True
            bActivationValid = False
            MskTxtBoxActivationKey.BackColor = Color.DarkOrange
        End Try

        ' Runs after the date check, so a licence ID that differs from the licence box overrides
        ' any days-till-expiry text and clears every module registration flag.
        If StrLicenceID <> Me.MskTxtBoxLicenceID.Text Then
            StrLicenceID = "Invalid Key"
            mtbActivated.Enabled = True
            mtbActivated.BackColor = Color.DarkOrange
            mtbActivated.Text = "Activation invalid : Click here to Email TalteVio for activation"
            MaskedTextBoxExpiryDate.Text = ""
            bActivationValid = False
            MskTxtBoxActivationKey.BackColor = Color.DarkOrange

            'controls - clear all
            bRegisteredForBatch = False
            bRegisteredForCustomer = False
            bRegisteredForDirectDebit = False
            bRegisteredForINVPort = False
            bRegisteredForNCALL = False
            bRegisteredForPOPPort = False
            bRegisteredForRB = False
            bRegisteredForSupplier = False
            bRegisteredForTransimport = False
            bRegisteredForStock = False
            bRegisteredForBOM = False
            bRegisteredForStock = False

        End If

        ' Both feature flags are reset on every check, so a key without those codes turns them off
        ' again.
        bDraroria = False

        bHexaFeatureActivated = False
        ' Features are read as two 2-character codes, at positions 1 and 3, so a value of 1205
        ' matches 05 through its second code. The title is rebuilt with the selected company name
        ' and the four-part program version.
        If Mid(Strfeatures, 1, 2) = "05" Or Mid(Strfeatures, 3, 2) = "05" Then
            Me.Text = "Z Tech Control Systems - ObteTra  " & Space(10) & StrSage50SelectedCompanyName & Space(10) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
            bDraroria = True
        End If

        ' When both codes are present, for example 0506, this block runs second and its title is
        ' the one that stays.
        If Mid(Strfeatures, 1, 2) = "06" Or Mid(Strfeatures, 3, 2) = "06" Then
            Me.Text = "Hexa Services - ObteTra  " & Space(10) & StrSage50SelectedCompanyName & Space(10) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
            bHexaFeatureActivated = True
        End If

        ' This code turns on the stock registration by itself, apart from the module setup.
        If Mid(Strfeatures, 1, 2) = "07" Or Mid(Strfeatures, 3, 2) = "07" Then

            bRegisteredForStock = True

        End If

        LblPrgBar.Text = "Updating Activation Serial No"

        Try

        Catch ex As Exception
            PrgBar.Value = 40
            PrgBar.Refresh()
        End Try

        System.Windows.Forms.Application.DoEvents()

        ' The key as typed replaces the file's contents whether or not the checks above passed, so
        ' the next check that reads this file sees the same key.
        SW = New StreamWriter(StrConfiguationFilePath)
        SW.WriteLine(MskTxtBoxActivationKey.Text)
        SW.Close()

        SW = Nothing
        ' SubSetButtons runs only after every activation and registration flag above has been set.
        SubSetButtons()

    End Sub


End Class
