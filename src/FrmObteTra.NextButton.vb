' Drives a multi-step import wizard from a single Next button: the name of the currently selected
' tab decides which step runs, and each step clears the tab control and adds only the page for the
' following step. The connect step logs in to Sage 50, shows module checkboxes and structure
' buttons according to the bRegisteredFor* flags and the Strfeatures codes, and may save the
' form's settings. Later steps check that something was chosen, call fvalidatefile and then
' fImportFile, and finally close the form. All steps share form-level state: dtCompanies,
' dtValidation, StrSelectedCompany, the registration flags and the Sage connection, which is
' opened by SubConnectToSage50 and released by SubDisconnectFromSage50. The settings file is
' written in the same nineteen-line order from two places, so the order must be kept in step
' between them.
Imports EllaZo.FrmObteTra
Imports System.IO

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on each Next click. Every branch first removes all six wizard pages and then adds back
    ''' one, so the step that runs on the next click depends only on which page this click left
    ''' selected.
    ''' </summary>
    Private Sub BtnNext_Click(sender As Object, e As EventArgs) Handles BtnNext.Click
        ' Set only on the remember-settings path of the connect step; nothing later in this method
        ' reads it.
        Dim bSettingsSaved As Boolean = False
        Dim StrCfgFile As String = ""
        ' Left as Nothing until a step opens it; the batch step's Catch relies on that Nothing
        ' check, and the method clears it on exit.
        Dim SwConfig As StreamWriter

        ' Fixes the scale so that the value 40 set while saving settings shows as 40 percent.
        PrgBar.Maximum = 100
        BtnViewTotals.Visible = False
        'Get the config file for the selections
        StrCfgFile = Path.GetDirectoryName(Application.ExecutablePath) + "\config\bfImports.cfg"
        Dim i As Long
        ' With an empty company table the selection is cleared. Otherwise the value from column 2
        ' of the last row whose column 0 is checked wins: if rows 1 and 3 are both ticked, row 3's
        ' value is kept. If no row is ticked, StrSelectedCompany keeps whatever value it had
        ' before this click.
        If dtCompanies.Rows.Count = 0 Then
            StrSelectedCompany = ""
        Else
            For i = 0 To dtCompanies.Rows.Count - 1
                If dtCompanies.Rows(i).Item(0) = True Then
                    StrSelectedCompany = dtCompanies.Rows(i).Item(2)
                End If
            Next
        End If
        'Set up what modules are available and what not
        SubSetupModuleActivation(StrModules)

        ' The step is chosen by the selected page's Name property, so renaming a TabPage in the
        ' designer means changing the matching Case string as well.
        Select Case TabCtlWizard.SelectedTab.Name
            ' Connect step: it needs a valid activation and a Sage 50 user name, and it only moves
            ' on once bConnectedToSage has become True.
            Case "TabConnect"
                'Add TabSelectImport tab 
                If bActivationValid = True Then
                    If Not MskTxtBoxSage50UserName.Text = "" Then
                        ' The flag is reset before the connect call, so only a successful
                        ' SubConnectToSage50 can make the check below pass; a stale True from an
                        ' earlier click cannot.
                        bConnectedToSage = False
                        SubConnectToSage50("Next")
                    Else
                        MsgBox("Must supply Sage 50 user name", MsgBoxStyle.OkOnly, "Sage 50 login")
                        bConnectedToSage = False
                    End If

                    If bConnectedToSage = True Then
                        LblPrgBar.Text = "Selection grid"
                        ' Every page is removed first so that the control ends up holding only the
                        ' selection page, whichever pages were present before.
                        TabCtlWizard.TabPages.Remove(TabConnect)
                        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                        TabCtlWizard.TabPages.Remove(TabSelectImport)
                        TabCtlWizard.TabPages.Remove(TabViewImportResults)
                        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        TabCtlWizard.TabPages.Add(TabSelectImport)
                        BtnNext.Visible = True
                        BtnBack.Visible = True
                        BtnNext.Text = "Next"
                        BtnBack.Enabled = True
                        BtnExportToFile.Enabled = False
                        BtnExportToFile.Visible = False
                        BtnBatch.Visible = False
                        BtnExportToFile.Visible = False
                        BtnPriceList.Visible = False
                        BtnBOMStructure.Visible = False
                        BtnJalmeTor.Visible = False
                        BtnBelvelia.Visible = False
                        BtnStockStructure.Visible = False
                        ' The same pattern is used for each licensed module. A registered module
                        ' gets its structure button and an enabled checkbox; an unregistered one
                        ' keeps its checkbox visible but disabled, so the user can see it without
                        ' being able to select it.
                        If bRegisteredForSupplier = True Then
                            BtnSupplierStructure.Visible = True
                            ChkBoxSupplier.Visible = True
                            ChkBoxSupplier.Enabled = True
                        Else
                            BtnSupplierStructure.Visible = False
                            ChkBoxSupplier.Visible = True
                            ChkBoxSupplier.Enabled = False
                        End If

                        If bRegisteredForCustomer = True Then
                            BtnCustomerStructure.Visible = True
                            ChkBoxCustomer.Visible = True
                            ChkBoxCustomer.Enabled = True
                        Else
                            BtnCustomerStructure.Visible = False
                            ChkBoxCustomer.Visible = True
                            ChkBoxCustomer.Enabled = False
                        End If

                        If bRegisteredForStock = True Then
                            BtnStockStructure.Visible = True
                            ChkBoxStock.Visible = True
                            ChkBoxStock.Enabled = True
                        Else
                            BtnStockStructure.Visible = False
                            ChkBoxStock.Visible = True
                            ChkBoxStock.Enabled = False
                        End If

                        If bRegisteredForBOM = True Then
                            BtnBOMStructure.Visible = True
                            ChkBoxBOM.Visible = True
                            ChkBoxBOM.Enabled = True
                        Else
                            BtnBOMStructure.Visible = False
                            ChkBoxBOM.Visible = True
                            ChkBoxBOM.Enabled = False
                        End If

                        If bRegisteredForTransimport = True Then
                            BtnTransStructure.Visible = True
                            ChKBoxTransimport.Visible = True
                            ChKBoxTransimport.Enabled = True
                        Else
                            BtnTransStructure.Visible = False
                            ChKBoxTransimport.Visible = True
                            ChKBoxTransimport.Enabled = False
                        End If

                        ' The batch page is removed and then appended, so it always sits after the
                        ' step page. Setting SelectedIndex to 0 keeps the step page, which was
                        ' added first, as the selected one, and that in turn keeps the next click
                        ' on the intended Case.
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If

                        If bRegisteredForINVPort = True Then
                            BtnInvoiceStructure.Visible = True
                            ChKBoxInvoice.Visible = True
                            ChKBoxInvoice.Enabled = True
                        Else
                            BtnInvoiceStructure.Visible = False
                            ChKBoxInvoice.Visible = True
                            ChKBoxInvoice.Enabled = False
                        End If

                        If bRegisteredForSOPPort = True Then
                            BtnSalesOrderStructure.Visible = True
                            ChkBoxSalesOrder.Visible = True
                            ChkBoxSalesOrder.Enabled = True
                        Else
                            BtnSalesOrderStructure.Visible = False
                            ChkBoxSalesOrder.Visible = True
                            ChkBoxSalesOrder.Enabled = False
                        End If

                        If bRegisteredForPOPPort = True Then
                            BtnPurchaseOrderStructure.Visible = True
                            ChkBoxPurchaseOrder.Visible = True
                            ChkBoxPurchaseOrder.Enabled = True
                        Else
                            BtnPurchaseOrderStructure.Visible = False
                            ChkBoxPurchaseOrder.Visible = True
                            ChkBoxPurchaseOrder.Enabled = False
                        End If

                        If bRegisteredForDirectDebit = True Then
                            BtnDirectDebitStructure.Visible = True
                            ChkBoxDirectDebit.Visible = True
                            ChkBoxDirectDebit.Enabled = True
                        Else
                            BtnDirectDebitStructure.Visible = False
                            ChkBoxDirectDebit.Visible = True
                            ChkBoxDirectDebit.Enabled = False
                        End If

                        If bRegisteredForNCALL = True Then
                            BtnNCALLStructure.Visible = True
                            ChkBoxNCALL.Visible = True
                            ChkBoxNCALL.Enabled = True
                        Else
                            BtnNCALLStructure.Visible = False
                            ChkBoxNCALL.Visible = True
                            ChkBoxNCALL.Enabled = False
                        End If

                        ' Strfeatures carries two two-character feature codes, one at positions
                        ' 1-2 and one at 3-4. Each code is matched on its own, so both can take
                        ' effect. For example, "0307" shows the price list controls from the first
                        ' code and the stock controls from the second. A code with no Case, or a
                        ' string too short to reach a position, changes nothing.
                        Select Case Mid(Strfeatures, 1, 2)
                            Case "01"
                                BtnJalmeTor.Visible = True
                            Case "02"
                                BtnBelvelia.Visible = True
                                ChkBoxBelvelia.Visible = True
                            Case "03"
                                BtnPriceList.Visible = True
                                ChkBoxPriceList.Visible = True
                                ChkBoxPriceListLinkCustomers.Visible = True
                            Case "04"
                                BtnBOMStructure.Visible = True
                                ChkBoxBOM.Visible = True
                            Case "05"
                                ' bZtech and bHexaFeatureActivated are only set to True here and
                                ' are never cleared by this method, so they stay set for later
                                ' clicks.
                                bZtech = True
                            Case "06"
                                bHexaFeatureActivated = True
                            Case "07"
                                BtnStockStructure.Visible = True
                                ChkBoxStock.Visible = True
                        End Select
                        ' This is the second feature code; its cases mirror the first block, so
                        ' any new feature code has to be added to both blocks.
                        Select Case Mid(Strfeatures, 3, 2)
                            Case "01"
                                BtnJalmeTor.Visible = True
                            Case "02"
                                BtnBelvelia.Visible = True
                                ChkBoxBelvelia.Visible = True
                            Case "03"
                                BtnPriceList.Visible = True
                                ChkBoxPriceList.Visible = True
                                ChkBoxPriceListLinkCustomers.Visible = True
                            Case "04"
                                BtnBOMStructure.Visible = True
                                ChkBoxBOM.Visible = True
                            Case "05"
                                bZtech = True
                            Case "06"
                                bHexaFeatureActivated = True
                            Case "07"
                                BtnStockStructure.Visible = True
                                ChkBoxStock.Visible = True
                        End Select

                        ' Settings are saved only when the log folder exists. If it does not, the
                        ' wizard is put back on the connect page, but the rest of this branch
                        ' still runs, including the button hiding and the disconnect that follow.
                        If Me.ChkBoxRememberSettings.Checked = True Then
                            If Not System.IO.Directory.Exists(Me.TxtLogFileLocation.Text) Then
                                MsgBox("Log file location does not exist, please setup", MsgBoxStyle.OkOnly, "Log file location")
                                TabCtlWizard.TabPages.Remove(TabSelectImport)
                                TabCtlWizard.TabPages.Add(TabConnect)
                                TabCtlWizard.SelectedTab = TabConnect
                            Else
                                LblPrgBar.Text = "Saving Settings"
                                ' The value is shown before the file write. Refresh and DoEvents
                                ' are there so the label and the bar repaint before the blocking
                                ' file I/O starts.
                                PrgBar.Value = 40
                                PrgBar.Refresh()
                                Application.DoEvents()

                                Try
                                    ' This StreamWriter constructor creates the file or overwrites
                                    ' an existing one. It throws if the config folder is missing,
                                    ' and the Catch then reports that the settings could not be
                                    ' saved.
                                    SwConfig = New StreamWriter(StrCfgFile)
                                    ' The line order written here is the layout of the file:
                                    ' company path, company, user, password, then the folder and
                                    ' interval fields. The batch step writes the same nineteen
                                    ' lines in the same order, so any change must be made in both
                                    ' places.
                                    SwConfig.WriteLine(TxtPathToCompanyFile.Text)
                                    SwConfig.WriteLine(StrSelectedCompany)
                                    SwConfig.WriteLine(MskTxtBoxSage50UserName.Text)
                                    ' Only the password goes through ProtectPassword; every other
                                    ' field is written exactly as typed.
                                    SwConfig.WriteLine(ProtectPassword(MskTxtBoxSage50Password.Text))
                                    SwConfig.WriteLine(TxtBoxImportPath.Text)
                                    SwConfig.WriteLine(TxtBoxSuccessPath.Text)
                                    SwConfig.WriteLine(TxtBoxFailedPath.Text)
                                    SwConfig.WriteLine(TxtBoxSupplierFolder.Text)
                                    SwConfig.WriteLine(TxtBoxTransactionFolder.Text)
                                    SwConfig.WriteLine(TxtBoxInterval.Text)
                                    SwConfig.WriteLine(TxtLogFileLocation.Text)
                                    SwConfig.WriteLine(TxtBoxCustomerFolder.Text)
                                    SwConfig.WriteLine(TxtBoxSalesOrderFolder.Text)
                                    SwConfig.WriteLine(TxtBoxPurchaseOrderFolder.Text)
                                    SwConfig.WriteLine(TxtBoxInvoiceFolder.Text)
                                    SwConfig.WriteLine(TxtBoxDirectDebitFolder.Text)
                                    SwConfig.WriteLine(TxtBoxNCALLFolder.Text)
                                    SwConfig.WriteLine(TxtBoxBOMFolder.Text)
                                    SwConfig.WriteLine(Me.TxtBoxStockFolder.Text)
                                    SwConfig.Close()
                                Catch ex As Exception
                                    MsgBox("Unable to save settings to " & StrCfgFile, MsgBoxStyle.OkOnly, "Save Settings")
                                End Try
                                bSettingsSaved = True
                                'remove button visibility
                                Me.BtnInvoiceStructure.Visible = False
                                Me.BtnPurchaseOrderStructure.Visible = False
                                Me.BtnSalesOrderStructure.Visible = False
                                Me.BtnCustomerStructure.Visible = False
                                Me.BtnSupplierStructure.Visible = False
                                Me.BtnTransStructure.Visible = False
                                Me.BtnNCALLStructure.Visible = False
                                Me.BtnDirectDebitStructure.Visible = False
                                Me.BtnPriceList.Visible = False
                                Me.BtnBOMStructure.Visible = False
                                Me.BtnStockStructure.Visible = False
                            End If
                        End If
                        'remove button visibility
                        Me.BtnSupplierStructure.Visible = False
                        Me.BtnTransStructure.Visible = False
                        Me.BtnSupplierStructure.Visible = False
                        Me.BtnTransStructure.Visible = False
                        Me.BtnCustomerStructure.Visible = False
                        Me.BtnInvoiceStructure.Visible = False
                        Me.BtnSalesOrderStructure.Visible = False
                        Me.BtnPurchaseOrderStructure.Visible = False
                        Me.BtnNCALLStructure.Visible = False
                        Me.BtnDirectDebitStructure.Visible = False
                        Me.BtnStockStructure.Visible = False
                        Me.BtnBack.Visible = True
                    Else
                        MsgBox("Unable to connect to Sage 50 ", MsgBoxStyle.OkOnly, "Connect to Sage")
                    End If
                    ' Called on both the connected and the failed path of the connect step.
                    SubDisconnectFromSage50()
                Else
                    MsgBox("Please Activate Software First", MsgBoxStyle.Exclamation, "Cannot Proceed")
                    ' Without activation, the module setup runs with a fixed argument in place of
                    ' StrModules, and every module checkbox is then disabled so nothing can be
                    ' selected.
                    SubSetupModuleActivation("AAAAAAAA")
                    ChkBoxCustomer.Enabled = False
                    ChkBoxSupplier.Enabled = False
                    ChkBoxNCALL.Enabled = False
                    ChKBoxTransimport.Enabled = False
                    ChkBoxPurchaseOrder.Enabled = False
                    ChkBoxSalesOrder.Enabled = False
                    ChKBoxInvoice.Enabled = False
                    ChkBoxDirectDebit.Enabled = False
                    ChkBoxBOM.Enabled = False
                    ChkBoxPriceList.Enabled = False
                    ChkBoxPriceListLinkCustomers.Enabled = False
                    ChkBoxStock.Enabled = False
                End If
            ' Selection step: it goes ahead only if at least one module checkbox is ticked. With
            ' plain Or every operand is evaluated; for example, ticking only ChkBoxStock is enough
            ' to continue.
            Case "TabSelectImport"

                If ChkBoxStock.Checked = True Or ChKBoxInvoice.Checked = True Or ChkBoxSupplier.Checked = True Or
                    ChkBoxSalesOrder.Checked = True Or ChkBoxPurchaseOrder.Checked = True Or ChkBoxCustomer.Checked = True Or ChKBoxInvoice.Checked = True Or
                    ChKBoxTransimport.Checked = True Or
                    ChkBoxDirectDebit.Checked = True Or ChkBoxNCALL.Checked = True Or ChkBoxBelvelia.Checked = True Or ChkBoxPriceList.Checked = True Or ChkBoxPriceListLinkCustomers.Checked = True Or
                    ChkBoxBOM.Checked = True Then
                    TabCtlWizard.TabPages.Remove(TabConnect)
                    TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                    TabCtlWizard.TabPages.Remove(TabSelectImport)
                    TabCtlWizard.TabPages.Remove(TabViewImportResults)
                    TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                    TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                    ' The caption "Validate" tells the user that the next click, handled in the
                    ' TabSelectFileToImport case, will run fvalidatefile.
                    TabCtlWizard.TabPages.Add(TabSelectFileToImport)
                    BtnNext.Visible = True
                    BtnBack.Visible = True
                    BtnNext.Text = "Validate"
                    BtnBack.Enabled = True
                    BtnBatch.Visible = False
                    BtnBatch.Enabled = False
                    BtnExportToFile.Enabled = False
                    BtnExportToFile.Visible = False
                    BtnExportToFile.Visible = False
                    Me.BtnInvoiceStructure.Visible = False
                    Me.BtnPurchaseOrderStructure.Visible = False
                    Me.BtnSalesOrderStructure.Visible = False
                    Me.BtnCustomerStructure.Visible = False

                    Me.BtnDirectDebitStructure.Visible = False
                    Me.BtnNCALLStructure.Visible = False
                    Me.BtnPriceList.Visible = False
                    Me.BtnBOMStructure.Visible = False
                    Me.BtnStockStructure.Visible = False

                    Me.BtnSupplierStructure.Visible = False
                    Me.BtnTransStructure.Visible = False
                    If bRegisteredForSupplier = True Then
                        ChkBoxSupplier.Visible = True
                        ChkBoxSupplier.Enabled = True
                    Else
                        ChkBoxSupplier.Visible = True
                        ChkBoxSupplier.Enabled = False
                    End If

                    ' The invoice checkbox is set here from the Transimport flag, but the INVPort
                    ' block further down sets it again, so that later block decides its final
                    ' state.
                    If bRegisteredForTransimport = True Then
                        ChKBoxInvoice.Visible = True
                        ChKBoxInvoice.Enabled = True
                    Else
                        ChKBoxInvoice.Visible = True
                        ChKBoxInvoice.Enabled = False
                    End If

                    ' Whatever this shows is undone by the hiding block at the end of this branch.
                    If bRegisteredForINVPort = True Then
                        BtnInvoiceStructure.Visible = True
                    End If

                    If bRegisteredForSupplier = True Then
                        ChkBoxSupplier.Visible = True
                        ChkBoxSupplier.Enabled = True
                    Else
                        ChkBoxSupplier.Visible = True
                        ChkBoxSupplier.Enabled = False
                    End If

                    If bRegisteredForCustomer = True Then
                        ChkBoxCustomer.Visible = True
                        ChkBoxCustomer.Enabled = True
                    Else
                        ChkBoxCustomer.Visible = True
                        ChkBoxCustomer.Enabled = False
                    End If

                    If bRegisteredForStock = True Then
                        ChkBoxStock.Visible = True
                        ChkBoxStock.Enabled = True
                    Else
                        ChkBoxStock.Visible = True
                        ChkBoxStock.Enabled = False
                    End If

                    If bRegisteredForBOM = True Then
                        ChkBoxBOM.Visible = True
                        ChkBoxBOM.Enabled = True
                    Else
                        ChkBoxBOM.Visible = True
                        ChkBoxBOM.Enabled = False
                    End If

                    If bRegisteredForTransimport = True Then
                        ChKBoxTransimport.Visible = True
                        ChKBoxTransimport.Enabled = True
                    Else
                        ChKBoxTransimport.Visible = True
                        ChKBoxTransimport.Enabled = False
                    End If

                    ' This runs a second time further down; moving the batch page to the end twice
                    ' leaves the same result as doing it once.
                    If bRegisteredForBatch = True Then
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                        TabCtlWizard.SelectedIndex = 0
                    End If

                    If bRegisteredForINVPort = True Then
                        ChKBoxInvoice.Visible = True
                        ChKBoxInvoice.Enabled = True
                    Else
                        ChKBoxInvoice.Visible = True
                        ChKBoxInvoice.Enabled = False
                    End If

                    If bRegisteredForSOPPort = True Then
                        ChkBoxSalesOrder.Visible = True
                        ChkBoxSalesOrder.Enabled = True
                    Else
                        ChkBoxSalesOrder.Visible = True
                        ChkBoxSalesOrder.Enabled = False
                    End If

                    If bRegisteredForPOPPort = True Then
                        ChkBoxPurchaseOrder.Visible = True
                        ChkBoxPurchaseOrder.Enabled = True
                    Else
                        ChkBoxPurchaseOrder.Visible = True
                        ChkBoxPurchaseOrder.Enabled = False
                    End If

                    If bRegisteredForDirectDebit = True Then
                        ChkBoxDirectDebit.Visible = True
                        ChkBoxDirectDebit.Enabled = True
                    Else
                        ChkBoxDirectDebit.Visible = True
                        ChkBoxDirectDebit.Enabled = False
                    End If

                    If bRegisteredForNCALL = True Then
                        ChkBoxNCALL.Visible = True
                        ChkBoxNCALL.Enabled = True
                    Else
                        ChkBoxNCALL.Visible = True
                        ChkBoxNCALL.Enabled = False
                    End If

                    ' In this step only the first feature code is read, and it only shows and
                    ' enables checkboxes. Code "06" has an empty Case, and code "01" has no Case
                    ' here, so neither changes anything in this step.
                    Select Case Mid(Strfeatures, 1, 2)
                        Case "02"
                            ChkBoxBelvelia.Visible = True
                            ChkBoxBelvelia.Enabled = True
                        Case "03"
                            ChkBoxPriceList.Visible = True
                            ChkBoxPriceList.Enabled = True
                            ChkBoxPriceListLinkCustomers.Visible = True
                            ChkBoxPriceListLinkCustomers.Enabled = True
                        Case "04"
                            ChkBoxBOM.Visible = True
                            ChkBoxBOM.Enabled = True
                        Case "05"
                            bZtech = True
                        Case "06"
                        Case "07"
                            ChkBoxStock.Visible = True
                            ChkBoxStock.Enabled = True
                    End Select

                    If bRegisteredForBatch = True Then
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                        TabCtlWizard.SelectedIndex = 0
                    End If
                    Me.BtnInvoiceStructure.Visible = False
                    Me.BtnPurchaseOrderStructure.Visible = False
                    Me.BtnSalesOrderStructure.Visible = False
                    Me.BtnCustomerStructure.Visible = False
                    Me.BtnSupplierStructure.Visible = False
                    Me.BtnTransStructure.Visible = False
                    Me.BtnNCALLStructure.Visible = False
                    Me.BtnDirectDebitStructure.Visible = False
                    Me.BtnPriceList.Visible = False
                    Me.BtnBOMStructure.Visible = False
                    Me.BtnStockStructure.Visible = False
                Else
                    MessageBox.Show("Please select a file to import ", "Select Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            ' File step: it validates the chosen file and moves to the validation results page.
            Case "TabSelectFileToImport"
                ' Next is disabled while this step runs and is enabled again at the end of the
                ' branch on every path.
                BtnNext.Enabled = False
                ' The summary reflects dtValidation as it stands before fvalidatefile is called
                ' further down.
                If dtValidation.Rows.Count > 0 Then
                    LblSummary.Text = "Summary : Validation failed"
                Else
                    LblSummary.Text = "Summary : No Validation errors found"
                End If
                If IsDBNull(TxtFileToImport.Text) Then
                    MessageBox.Show("Please select a file to import ", "Select Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' In VB an empty string compares equal to vbNullString, so both an empty box
                    ' and a Nothing value show the prompt and leave the wizard on this page.
                    If TxtFileToImport.Text = vbNullString Then
                        MessageBox.Show("Please select a file to import ", "Select Import", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        TabCtlWizard.TabPages.Remove(TabConnect)
                        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                        TabCtlWizard.TabPages.Remove(TabSelectImport)
                        TabCtlWizard.TabPages.Remove(TabViewImportResults)
                        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)

                        ' The page is switched before fvalidatefile runs, so its results land on
                        ' the page that is now shown.
                        TabCtlWizard.TabPages.Add(TabViewValidationResults)
                        BtnNext.Visible = True
                        BtnExportToFile.Visible = False
                        BtnBack.Visible = True
                        BtnNext.Text = "Import"
                        BtnBack.Enabled = True
                        Me.BtnSupplierStructure.Visible = False
                        Me.BtnTransStructure.Visible = False
                        Me.BtnInvoiceStructure.Visible = False
                        Me.BtnPurchaseOrderStructure.Visible = False
                        Me.BtnSalesOrderStructure.Visible = False
                        Me.BtnCustomerStructure.Visible = False

                        Me.BtnSupplierStructure.Visible = False
                        Me.BtnTransStructure.Visible = False
                        Me.BtnNCALLStructure.Visible = False
                        Me.BtnDirectDebitStructure.Visible = False
                        Me.BtnStockStructure.Visible = False
                        Me.BtnBOMStructure.Visible = False
                        ' Back stays disabled while validation runs; it is enabled again at the
                        ' end of the case.
                        BtnBack.Enabled = False
                        BtnBatch.Visible = False
                        BtnBatch.Enabled = False
                        fvalidatefile()
                        BtnExportToFile.Enabled = False
                        BtnExportToFile.Visible = False
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                    End If
                    Me.BtnInvoiceStructure.Visible = False
                    Me.BtnPurchaseOrderStructure.Visible = False
                    Me.BtnSalesOrderStructure.Visible = False
                    Me.BtnCustomerStructure.Visible = False

                    Me.BtnSupplierStructure.Visible = False
                    Me.BtnTransStructure.Visible = False
                    Me.BtnDirectDebitStructure.Visible = False
                    Me.BtnNCALLStructure.Visible = False
                    Me.BtnBOMStructure.Visible = False
                    Me.BtnStockStructure.Visible = False
                End If

                ' These run on every path through this case, including the prompt path, so the
                ' buttons never stay disabled.
                BtnNext.Enabled = True
                BtnBack.Enabled = True

            ' Validation results step: the import runs only when dtValidation has no rows.
            Case "TabViewValidationResults"
                If dtValidation.Rows.Count > 0 Then
                    LblSummary.Text = "Summary : Validation failed"
                Else
                    LblSummary.Text = "Summary : No Validation errors found"
                End If
                ' Exit Select leaves the results page in place, so the user stays on it until the
                ' errors are fixed; only the final clearing of SwConfig runs after this.
                If dtValidation.Rows.Count > 0 Then
                    MsgBox("There are validation errors, correct before importing", MsgBoxStyle.OkOnly, "Import File")
                    Exit Select
                End If
                TabCtlWizard.TabPages.Remove(TabConnect)
                TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                TabCtlWizard.TabPages.Remove(TabSelectImport)
                TabCtlWizard.TabPages.Remove(TabViewImportResults)
                TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                ' As in the validation step, the results page is added before fImportFile runs,
                ' and the caption changes to Finish so that the next click reaches the
                ' TabViewImportResults case.
                TabCtlWizard.TabPages.Add(TabViewImportResults)

                Me.BtnSupplierStructure.Visible = False
                Me.BtnTransStructure.Visible = False
                BtnViewTotals.Visible = False
                Me.BtnInvoiceStructure.Visible = False
                Me.BtnPurchaseOrderStructure.Visible = False
                Me.BtnSalesOrderStructure.Visible = False
                Me.BtnCustomerStructure.Visible = False

                Me.BtnSupplierStructure.Visible = False
                Me.BtnTransStructure.Visible = False
                Me.BtnDirectDebitStructure.Visible = False
                Me.BtnNCALLStructure.Visible = False
                BtnNext.Visible = True
                BtnBack.Visible = True
                BtnNext.Text = "Finish"
                BtnBack.Enabled = True
                BtnBatch.Visible = False
                BtnBatch.Enabled = False
                fImportFile()
                If bRegisteredForBatch = True Then
                    TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                    TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                    TabCtlWizard.SelectedIndex = 0
                End If
            ' Finish step: it releases the Sage connection before closing the form.
            Case "TabViewImportResults"
                SubDisconnectFromSage50()
                Me.Close()
            ' Batch page: Next here saves the settings unconditionally, without the log folder
            ' check the connect step makes, and confirms the save with a message.
            Case "TabBatchImportRoutine"
                BtnBatch.Visible = True
                BtnBatch.Enabled = True
                BtnExportToFile.Enabled = False
                BtnExportToFile.Visible = False
                BtnExportToFile.Visible = False
                Try
                    ' This writes the same nineteen-line layout as the connect step. Any change to
                    ' the fields or their order must match that step and whatever reads
                    ' bfImports.cfg.
                    SwConfig = New StreamWriter(StrCfgFile)
                    SwConfig.WriteLine(TxtPathToCompanyFile.Text)
                    SwConfig.WriteLine(StrSelectedCompany)
                    SwConfig.WriteLine(MskTxtBoxSage50UserName.Text)
                    SwConfig.WriteLine(ProtectPassword(MskTxtBoxSage50Password.Text))
                    SwConfig.WriteLine(TxtBoxImportPath.Text)
                    SwConfig.WriteLine(TxtBoxSuccessPath.Text)
                    SwConfig.WriteLine(TxtBoxFailedPath.Text)
                    SwConfig.WriteLine(TxtBoxSupplierFolder.Text)
                    SwConfig.WriteLine(TxtBoxTransactionFolder.Text)
                    SwConfig.WriteLine(TxtBoxInterval.Text)
                    SwConfig.WriteLine(TxtLogFileLocation.Text)
                    SwConfig.WriteLine(TxtBoxCustomerFolder.Text)
                    SwConfig.WriteLine(TxtBoxSalesOrderFolder.Text)
                    SwConfig.WriteLine(TxtBoxPurchaseOrderFolder.Text)
                    SwConfig.WriteLine(TxtBoxInvoiceFolder.Text)
                    SwConfig.WriteLine(TxtBoxDirectDebitFolder.Text)
                    SwConfig.WriteLine(TxtBoxNCALLFolder.Text)
                    SwConfig.WriteLine(TxtBoxBOMFolder.Text)
                    SwConfig.WriteLine(TxtBoxStockFolder.Text)
                    SwConfig.Close()
                    MsgBox("Settings Saved", MsgBoxStyle.OkOnly, "Batch Import - Save Settings")
                Catch ex As Exception
                    ' The check is needed because the exception may have come from the
                    ' constructor, in which case SwConfig may still be Nothing; otherwise the
                    ' partly written file is closed.
                    If SwConfig IsNot Nothing Then SwConfig.Close()
                    MsgBox("Unable to save settings to " & StrCfgFile, MsgBoxStyle.OkOnly, "Batch Import - Save Settings")
                End Try
        End Select
        ' The writer reference is cleared on every exit from the Select, including the Exit Select
        ' path.
        SwConfig = Nothing
    End Sub

End Class
