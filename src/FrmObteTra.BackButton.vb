' Drives the Back button of a tabbed import wizard, along with two buttons that open structure
' dialogs. BtnBack_Click reads the name of the selected tab and rebuilds TabCtlWizard so that it
' holds the step before that tab. Every page is removed and the earlier page is added; when
' bRegisteredForBatch is set, the batch page is added again after it and index 0 is selected. The
' handler then resets the navigation buttons and shows the structure buttons and option check
' boxes allowed by the bRegisteredFor flags and the two-character codes in Strfeatures. The flags,
' Strfeatures, bZtech and bHexaFeatureActivated are form-wide state that these handlers read or
' set.
Imports System.Data.SqlClient
Imports TalteVioEncryptions
Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the supplier structure dialog modally. The handler waits at ShowDialog until the
    ''' dialog closes, then calls Dispose, because a form shown with ShowDialog is not disposed when
    ''' it closes.
    ''' </summary>
    Private Sub BtnSupplierStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSupplierStructure.Click
        Dim frm As New frmSupplierStructure
        ' ShowDialog returns when the dialog closes; its DialogResult is not used here, so closing
        ' the dialog any way has the same effect on this form.
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Handles BtnTransStructure, whatever its own name says. It opens the transaction structure
    ''' dialog after passing it this form's bRegisteredForRB and bHexaFeatureActivated values.
    ''' </summary>
    Private Sub BtnAuditTrailTransactionStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTransStructure.Click
        Dim frm As New frmTransactionStructure
        ' Both values are set before ShowDialog so they are already in place when the dialog loads
        ' and draws, which happens inside that call.
        frm.bREgisteredforRB = bRegisteredForRB
        frm.bHexaFeatureActivated = bHexaFeatureActivated
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Steps the wizard back one page. The Select Case on the current tab name picks which earlier
    ''' page to rebuild. A name that matches no case leaves the pages as they are, and only
    ''' BtnViewTotals is hidden.
    ''' </summary>
    Private Sub BtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBack.Click
        ' Hidden on every Back press, before any case runs, whatever page is current.
        BtnViewTotals.Visible = False
        If IsDBNull(TabCtlWizard.SelectedTab) = False Then
            ' vbNullString compares equal to an empty string in Visual Basic, so a tab with an
            ' empty name skips every case below.
            If TabCtlWizard.SelectedTab.Name <> vbNullString Then
                ' Cases are tested in order and only the first matching case runs.
                Select Case TabCtlWizard.SelectedTab.Name
                    ' Back cannot go further than the connection page, so the wizard is reset to
                    ' its start state: TabConnect alone (plus the batch page when registered),
                    ' Back hidden, and Next enabled.
                    Case "TabConnect"
                        ' Removing a page that is not in the collection has no effect, so these
                        ' six removals empty the control whatever pages it held. The Add below
                        ' then makes TabConnect the first page.
                        TabCtlWizard.TabPages.Remove(TabConnect)
                        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                        TabCtlWizard.TabPages.Remove(TabSelectImport)
                        TabCtlWizard.TabPages.Remove(TabViewImportResults)
                        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        TabCtlWizard.TabPages.Add(TabConnect)
                        ' The batch page is removed and added again so it sits after TabConnect,
                        ' and selecting index 0 then shows TabConnect. Example: the pages become
                        ' [TabConnect, TabBatchImportRoutine] and index 0 is TabConnect.
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                        ' Back, batch and export are hidden on the first step. Back is hidden
                        ' again further down, where it is also disabled.
                        BtnBack.Visible = False
                        BtnBatch.Visible = False
                        BtnExportToFile.Visible = False
                        ' The invoice structure button is only turned on here, never off. When the
                        ' flag is False the button keeps whatever visibility it already had.
                        If bRegisteredForINVPort Then
                            BtnInvoiceStructure.Visible = True
                        End If
                        ' Each import option check box is always shown and is enabled only when
                        ' its bRegisteredFor flag is True, so an unregistered option appears
                        ' greyed out rather than missing.
                        If bRegisteredForSupplier Then
                            ChkBoxSupplier.Visible = True
                            ChkBoxSupplier.Enabled = True
                        Else
                            ChkBoxSupplier.Visible = True
                            ChkBoxSupplier.Enabled = False
                        End If
                        If bRegisteredForCustomer Then
                            ChkBoxCustomer.Visible = True
                            ChkBoxCustomer.Enabled = True
                        Else
                            ChkBoxCustomer.Visible = True
                            ChkBoxCustomer.Enabled = False
                        End If
                        If bRegisteredForStock Then
                            ChkBoxStock.Visible = True
                            ChkBoxStock.Enabled = True
                        Else
                            ChkBoxStock.Visible = True
                            ChkBoxStock.Enabled = False
                        End If
                        If bRegisteredForBOM Then
                            ChkBoxBOM.Visible = True
                            ChkBoxBOM.Enabled = True
                        Else
                            ChkBoxBOM.Visible = True
                            ChkBoxBOM.Enabled = False
                        End If
                        If bRegisteredForTransimport Then
                            ChKBoxTransimport.Visible = True
                            ChKBoxTransimport.Enabled = True
                        Else
                            ChKBoxTransimport.Visible = True
                            ChKBoxTransimport.Enabled = False
                        End If
                        ' Repeats the batch step above. The remove-then-add gives the same order,
                        ' TabConnect then TabBatchImportRoutine, and index 0 stays selected.
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                        If bRegisteredForINVPort Then
                            ChKBoxInvoice.Visible = True
                            ChKBoxInvoice.Enabled = True
                        Else
                            ChKBoxInvoice.Visible = True
                            ChKBoxInvoice.Enabled = False
                        End If

                        If bRegisteredForSOPPort Then
                            ChkBoxSalesOrder.Visible = True
                            ChkBoxSalesOrder.Enabled = True
                        Else
                            ChkBoxSalesOrder.Visible = True
                            ChkBoxSalesOrder.Enabled = False
                        End If

                        If bRegisteredForPOPPort Then
                            ChkBoxPurchaseOrder.Visible = True
                            ChkBoxPurchaseOrder.Enabled = True
                        Else
                            ChkBoxPurchaseOrder.Visible = True
                            ChkBoxPurchaseOrder.Enabled = False
                        End If

                        If bRegisteredForDirectDebit Then
                            ChkBoxDirectDebit.Visible = True
                            ChkBoxDirectDebit.Enabled = True
                        Else
                            ChkBoxDirectDebit.Visible = True
                            ChkBoxDirectDebit.Enabled = False
                        End If

                        If bRegisteredForNCALL Then
                            ChkBoxNCALL.Visible = True
                            ChkBoxNCALL.Enabled = True
                        Else
                            ChkBoxNCALL.Visible = True
                            ChkBoxNCALL.Enabled = False
                        End If
                        ' The ampersand makes N the keyboard access key (Alt+N) for the button.
                        BtnNext.Text = "&Next"
                        BtnBack.Visible = False
                        BtnBack.Enabled = False

                        ' Next is both enabled and shown so the user can move forward again from
                        ' TabConnect, whatever state another step left it in.
                        BtnNext.Enabled = True
                        BtnNext.Visible = True
                        BtnBatch.Visible = False
                        BtnBatch.Enabled = False

                        ' Structure buttons follow the same flags as the check boxes, but here
                        ' they are only raised to shown and enabled. An unregistered button keeps
                        ' its earlier state, which other cases of this handler set to hidden.
                        If bRegisteredForCustomer Then
                            BtnCustomerStructure.Visible = True
                            BtnCustomerStructure.Enabled = True
                        End If

                        If bRegisteredForStock Then
                            BtnStockStructure.Visible = True
                            BtnStockStructure.Enabled = True
                        End If
                        If bRegisteredForBOM Then
                            BtnBOMStructure.Visible = True
                            BtnBOMStructure.Enabled = True
                        End If
                        If bRegisteredForSupplier Then
                            BtnSupplierStructure.Visible = True
                            BtnSupplierStructure.Enabled = True
                        End If
                        If bRegisteredForPOPPort Then
                            BtnPurchaseOrderStructure.Visible = True
                            BtnPurchaseOrderStructure.Enabled = True
                        End If

                        If bRegisteredForINVPort Then
                            BtnInvoiceStructure.Visible = True
                            BtnInvoiceStructure.Enabled = True
                        End If
                        If bRegisteredForSOPPort Then
                            BtnSalesOrderStructure.Visible = True
                            BtnSalesOrderStructure.Enabled = True
                        End If
                        If bRegisteredForTransimport Then
                            BtnTransStructure.Visible = True
                            BtnTransStructure.Enabled = True
                        End If

                        If bRegisteredForDirectDebit Then
                            BtnDirectDebitStructure.Visible = True
                            BtnDirectDebitStructure.Enabled = True
                        End If
                        If bRegisteredForNCALL Then
                            BtnNCALLStructure.Visible = True
                            BtnNCALLStructure.Enabled = True
                        End If
                        ' If BOM option is registered for validation need to diaplay the validation routine for building the BOM structure
                        Select Case Mid$(Strfeatures, 1, 2)
                            ' Characters 1 and 2 of Strfeatures hold one feature code, and
                            ' characters 3 and 4 (next Select) hold a second, so two extras can be
                            ' turned on together. Example: Strfeatures "0304" shows the price list
                            ' controls from the first pair and the BOM controls from the second. A
                            ' code other than 01 to 05 matches nothing. A string shorter than
                            ' three characters gives an empty second pair, which also matches
                            ' nothing.
                            Case "01"
                                BtnJalmeTor.Visible = True
                            Case "02"
                                BtnBelvelia.Visible = True
                                ChkBoxBelvelia.Visible = True
                            Case "03"
                                BtnPriceList.Visible = True
                                ChkBoxPriceList.Visible = True
                                ChkBoxPriceListLinkCustomers.Visible = True
                            ' Here the BOM check box is only made visible. Its Enabled state stays
                            ' as set from bRegisteredForBOM above, so with that flag False the box
                            ' is shown but cannot be ticked.
                            Case "04"
                                BtnBOMStructure.Visible = True
                                ChkBoxBOM.Visible = True
                            ' bZtech is only ever set True in this handler, so once a 05 code has
                            ' been read, the flag stays set for later steps.
                            Case "05"
                                bZtech = True
                        End Select

                        ' Second feature code, characters 3 and 4. It only adds to what the first
                        ' pair turned on, since no case hides anything. Equal pairs such as "0202"
                        ' simply set the same controls twice.
                        Select Case Mid$(Strfeatures, 3, 2)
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
                        End Select
                    ' Back from the import selection page also returns to TabConnect, with the
                    ' same page rebuild as the case above.
                    Case "TabSelectImport"
                        TabCtlWizard.TabPages.Remove(TabConnect)
                        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                        TabCtlWizard.TabPages.Remove(TabSelectImport)
                        TabCtlWizard.TabPages.Remove(TabViewImportResults)
                        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        TabCtlWizard.TabPages.Add(TabConnect)
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                        ' Export is hidden in every case of this handler except the padded batch
                        ' case at the end, which leaves it as it is.
                        BtnExportToFile.Visible = False
                        BtnBack.Visible = False
                        BtnBatch.Visible = False
                        ' Same flag-to-button steps as in the TabConnect case, in a different
                        ' order. A flag checked twice sets the same values twice, so the order
                        ' does not change the outcome.
                        If bRegisteredForTransimport Then
                            BtnTransStructure.Visible = True
                            BtnTransStructure.Enabled = True
                        End If
                        If bRegisteredForSupplier Then
                            BtnSupplierStructure.Visible = True
                            BtnSupplierStructure.Enabled = True
                        End If
                        If bRegisteredForCustomer Then
                            BtnCustomerStructure.Visible = True
                            BtnCustomerStructure.Enabled = True
                        End If
                        If bRegisteredForStock Then
                            BtnStockStructure.Visible = True
                            BtnStockStructure.Enabled = True
                        End If

                        If bRegisteredForBOM Then
                            BtnBOMStructure.Visible = True
                            BtnBOMStructure.Enabled = True
                        End If
                        If bRegisteredForSupplier Then
                            BtnSupplierStructure.Visible = True
                            BtnSupplierStructure.Enabled = True
                        End If
                        If bRegisteredForPOPPort Then
                            BtnPurchaseOrderStructure.Visible = True
                            BtnPurchaseOrderStructure.Enabled = True
                        End If

                        If bRegisteredForDirectDebit Then
                            BtnDirectDebitStructure.Visible = True
                            BtnDirectDebitStructure.Enabled = True
                        End If
                        If bRegisteredForNCALL Then
                            BtnNCALLStructure.Visible = True
                            BtnNCALLStructure.Enabled = True
                        End If
                        If bRegisteredForINVPort Then
                            BtnInvoiceStructure.Visible = True
                            BtnInvoiceStructure.Enabled = True
                        End If
                        If bRegisteredForSOPPort Then
                            BtnSalesOrderStructure.Visible = True
                            BtnSalesOrderStructure.Enabled = True
                        End If
                        If bRegisteredForTransimport Then
                            BtnTransStructure.Visible = True
                            BtnTransStructure.Enabled = True
                        End If

                        ' Same check box rule as before: always shown, and enabled only when
                        ' registered.
                        If bRegisteredForSupplier Then
                            ChkBoxSupplier.Visible = True
                            ChkBoxSupplier.Enabled = True
                        Else
                            ChkBoxSupplier.Visible = True
                            ChkBoxSupplier.Enabled = False
                        End If
                        If bRegisteredForCustomer Then
                            ChkBoxCustomer.Visible = True
                            ChkBoxCustomer.Enabled = True
                        Else
                            ChkBoxCustomer.Visible = True
                            ChkBoxCustomer.Enabled = False
                        End If
                        If bRegisteredForStock Then
                            ChkBoxStock.Visible = True
                            ChkBoxStock.Enabled = True
                        Else
                            ChkBoxStock.Visible = True
                            ChkBoxStock.Enabled = False
                        End If

                        If bRegisteredForBOM Then
                            ChkBoxBOM.Visible = True
                            ChkBoxBOM.Enabled = True
                        Else
                            ChkBoxBOM.Visible = True
                            ChkBoxBOM.Enabled = False
                        End If
                        If bRegisteredForTransimport Then
                            ChKBoxTransimport.Visible = True
                            ChKBoxTransimport.Enabled = True
                        Else
                            ChKBoxTransimport.Visible = True
                            ChKBoxTransimport.Enabled = False
                        End If
                        ' The batch page is moved after TabConnect once more and index 0 is
                        ' selected again. The result matches the earlier step: TabConnect first,
                        ' batch page last.
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                        If bRegisteredForINVPort Then
                            ChKBoxInvoice.Visible = True
                            ChKBoxInvoice.Enabled = True
                        Else
                            ChKBoxInvoice.Visible = True
                            ChKBoxInvoice.Enabled = False
                        End If

                        If bRegisteredForSOPPort Then
                            ChkBoxSalesOrder.Visible = True
                            ChkBoxSalesOrder.Enabled = True
                        Else
                            ChkBoxSalesOrder.Visible = True
                            ChkBoxSalesOrder.Enabled = False
                        End If

                        If bRegisteredForPOPPort Then
                            ChkBoxPurchaseOrder.Visible = True
                            ChkBoxPurchaseOrder.Enabled = True
                        Else
                            ChkBoxPurchaseOrder.Visible = True
                            ChkBoxPurchaseOrder.Enabled = False
                        End If

                        If bRegisteredForDirectDebit Then
                            ChkBoxDirectDebit.Visible = True
                            ChkBoxDirectDebit.Enabled = True
                        Else
                            ChkBoxDirectDebit.Visible = True
                            ChkBoxDirectDebit.Enabled = False
                        End If

                        If bRegisteredForNCALL Then
                            ChkBoxNCALL.Visible = True
                            ChkBoxNCALL.Enabled = True
                        Else
                            ChkBoxNCALL.Visible = True
                            ChkBoxNCALL.Enabled = False
                        End If
                        ' If BOM option is registered for validation need to diaplay the validation routine for building the BOM structure
                        Select Case Mid$(Strfeatures, 1, 2)
                            Case "01"
                                BtnJalmeTor.Visible = True
                            Case "02"
                                BtnBelvelia.Visible = True
                                ChkBoxBelvelia.Visible = True
                            ' Unlike the TabConnect case, the price list boxes are enabled as well
                            ' as shown here. After Back from this page they can be ticked, while
                            ' the TabConnect case only shows them and leaves Enabled as it was.
                            Case "03"
                                BtnPriceList.Visible = True
                                ChkBoxPriceList.Visible = True
                                ChkBoxPriceList.Enabled = True
                                ChkBoxPriceListLinkCustomers.Visible = True
                                ChkBoxPriceListLinkCustomers.Enabled = True
                            ' Enabling ChkBoxBOM here overrides the False set from
                            ' bRegisteredForBOM a few lines up. A 04 code therefore makes the box
                            ' usable even without that flag.
                            Case "04"
                                BtnBOMStructure.Visible = True
                                ChkBoxBOM.Visible = True
                                ChkBoxBOM.Enabled = True
                            Case "05"
                                bZtech = True
                        End Select

                        ' The second pair follows the same rules, so a 03 or 04 in characters 3
                        ' and 4 enables the same boxes as it would in characters 1 and 2.
                        Select Case Mid$(Strfeatures, 3, 2)
                            Case "01"
                                BtnJalmeTor.Visible = True
                            Case "02"
                                BtnBelvelia.Visible = True
                                ChkBoxBelvelia.Visible = True
                            Case "03"
                                BtnPriceList.Visible = True
                                ChkBoxPriceList.Visible = True
                                ChkBoxPriceList.Enabled = True
                                ChkBoxPriceListLinkCustomers.Visible = True
                                ChkBoxPriceListLinkCustomers.Enabled = True
                            Case "04"
                                BtnBOMStructure.Visible = True
                                ChkBoxBOM.Visible = True
                                ChkBoxBOM.Enabled = True
                            Case "05"
                                bZtech = True
                        End Select
                        ' Back is left hidden and disabled because TabConnect is the first step.
                        ' BtnBatch is only hidden here, not disabled.
                        BtnNext.Text = "&Next"
                        BtnBack.Visible = False
                        BtnBack.Enabled = False
                        BtnBatch.Visible = False
                        BtnNext.Enabled = True

                    ' Back from the batch page also resets the wizard to TabConnect. It raises the
                    ' structure buttons and feature controls before rebuilding the pages, and it
                    ' leaves the registration-driven option check boxes as they were.
                    Case "TabBatchImportRoutine"
                        BtnBack.Visible = False
                        ' In this case the structure buttons come first. Each registered area gets
                        ' its button shown and enabled; unregistered ones keep their state.
                        If bRegisteredForTransimport Then
                            BtnTransStructure.Visible = True
                            BtnTransStructure.Enabled = True
                        End If
                        If bRegisteredForSupplier Then
                            BtnSupplierStructure.Visible = True
                            BtnSupplierStructure.Enabled = True
                        End If
                        If bRegisteredForCustomer Then
                            BtnCustomerStructure.Visible = True
                            BtnCustomerStructure.Enabled = True
                        End If
                        If bRegisteredForStock Then
                            BtnStockStructure.Visible = True
                            BtnStockStructure.Enabled = True
                        End If
                        If bRegisteredForBOM Then
                            BtnBOMStructure.Visible = True
                            BtnBOMStructure.Enabled = True
                        End If
                        If bRegisteredForStock Then
                            BtnStockStructure.Visible = True
                            BtnStockStructure.Enabled = True
                        End If

                        If bRegisteredForSupplier Then
                            BtnSupplierStructure.Visible = True
                            BtnSupplierStructure.Enabled = True
                        End If
                        If bRegisteredForPOPPort Then
                            BtnPurchaseOrderStructure.Visible = True
                            BtnPurchaseOrderStructure.Enabled = True
                        End If

                        If bRegisteredForINVPort Then
                            BtnInvoiceStructure.Visible = True
                            BtnInvoiceStructure.Enabled = True
                        End If
                        If bRegisteredForSOPPort Then
                            BtnSalesOrderStructure.Visible = True
                            BtnSalesOrderStructure.Enabled = True
                        End If
                        If bRegisteredForTransimport Then
                            BtnTransStructure.Visible = True
                            BtnTransStructure.Enabled = True
                        End If

                        If bRegisteredForDirectDebit Then
                            BtnDirectDebitStructure.Visible = True
                            BtnDirectDebitStructure.Enabled = True
                        End If
                        If bRegisteredForNCALL Then
                            BtnNCALLStructure.Visible = True
                            BtnNCALLStructure.Enabled = True
                        End If
                        Select Case Mid$(Strfeatures, 1, 2)
                            Case "01"
                                BtnJalmeTor.Visible = True
                            Case "02"
                                BtnBelvelia.Visible = True
                                ChkBoxBelvelia.Visible = True
                            Case "03"
                                BtnPriceList.Visible = True
                                ChkBoxPriceList.Visible = True
                                ChkBoxPriceList.Enabled = True
                                ChkBoxPriceListLinkCustomers.Visible = True
                                ChkBoxPriceListLinkCustomers.Enabled = True
                            ' As in the TabSelectImport case, a 04 code shows and enables the BOM
                            ' box regardless of bRegisteredForBOM.
                            Case "04"
                                BtnBOMStructure.Visible = True

                                ChkBoxBOM.Visible = True
                                ChkBoxBOM.Enabled = True
                            Case "05"
                                bZtech = True
                        End Select

                        Select Case Mid$(Strfeatures, 3, 2)
                            Case "01"
                                BtnJalmeTor.Visible = True
                            Case "02"
                                BtnBelvelia.Visible = True
                                ChkBoxBelvelia.Visible = True
                            Case "03"
                                BtnPriceList.Visible = True
                                ChkBoxPriceList.Visible = True
                                ChkBoxPriceList.Enabled = True
                                ChkBoxPriceListLinkCustomers.Visible = True
                                ChkBoxPriceListLinkCustomers.Enabled = True
                            Case "04"
                                BtnBOMStructure.Visible = True
                                ChkBoxBOM.Visible = True
                                ChkBoxBOM.Enabled = True
                            Case "05"
                                bZtech = True
                        End Select
                        BtnNext.Text = "&Next"
                        BtnBack.Visible = False
                        BtnBack.Enabled = False
                        ' The page rebuild runs last in this case. Select Case has already read
                        ' the tab name, so changing the pages here does not change which case
                        ' runs.
                        TabCtlWizard.TabPages.Remove(TabConnect)
                        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                        TabCtlWizard.TabPages.Remove(TabSelectImport)
                        TabCtlWizard.TabPages.Remove(TabViewImportResults)
                        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        TabCtlWizard.TabPages.Add(TabConnect)
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                        BtnExportToFile.Visible = False
                        BtnNext.Enabled = True
                    ' Back from file selection goes one step to TabSelectImport. TabConnect is not
                    ' added again, so the wizard shows only TabSelectImport (and the batch page
                    ' when registered). A further Back press takes the TabSelectImport case above.
                    Case "TabSelectFileToImport"
                        TabCtlWizard.TabPages.Remove(TabConnect)
                        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                        TabCtlWizard.TabPages.Remove(TabSelectImport)
                        TabCtlWizard.TabPages.Remove(TabViewImportResults)
                        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        TabCtlWizard.TabPages.Add(TabSelectImport)
                        ' With batch registered, the pages become [TabSelectImport,
                        ' TabBatchImportRoutine], and index 0 selects TabSelectImport.
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                        BtnBatch.Visible = False
                        BtnNext.Text = "&Next"
                        BtnExportToFile.Visible = False
                        ' Back stays available because this page still has an earlier step,
                        ' TabConnect.
                        BtnBack.Visible = True
                        BtnBack.Enabled = True
                        ' Every structure and feature button is hidden on this step, including any
                        ' that a registration flag or Strfeatures code had shown. The feature
                        ' check boxes are not touched. The cases that return to TabConnect raise
                        ' the buttons again.
                        BtnSupplierStructure.Visible = False
                        BtnTransStructure.Visible = False
                        BtnCustomerStructure.Visible = False
                        BtnPurchaseOrderStructure.Visible = False
                        BtnSalesOrderStructure.Visible = False
                        BtnInvoiceStructure.Visible = False
                        BtnDirectDebitStructure.Visible = False
                        BtnNCALLStructure.Visible = False
                        BtnBelvelia.Visible = False
                        BtnJalmeTor.Visible = False
                        BtnBOMStructure.Visible = False
                        BtnPriceList.Visible = False
                        BtnBack.Visible = True
                        BtnNext.Enabled = True
                    ' Back from the validation results returns to TabSelectFileToImport, the page
                    ' before it, and relabels Next as Validate, with V as its access key.
                    Case "TabViewValidationResults"
                        TabCtlWizard.TabPages.Remove(TabConnect)
                        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                        TabCtlWizard.TabPages.Remove(TabSelectImport)
                        TabCtlWizard.TabPages.Remove(TabViewImportResults)
                        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        BtnBatch.Visible = False
                        BtnNext.Text = "&Validate"
                        BtnNext.Enabled = True
                        BtnBack.Visible = True
                        BtnBack.Enabled = True
                        BtnExportToFile.Visible = False
                        BtnSupplierStructure.Visible = False
                        BtnTransStructure.Visible = False
                        BtnCustomerStructure.Visible = False
                        BtnSalesOrderStructure.Visible = False
                        BtnPurchaseOrderStructure.Visible = False
                        BtnInvoiceStructure.Visible = False
                        BtnNCALLStructure.Visible = False
                        BtnDirectDebitStructure.Visible = False
                        BtnBelvelia.Visible = False
                        BtnJalmeTor.Visible = False
                        BtnBOMStructure.Visible = False
                        BtnPriceList.Visible = False

                        BtnSupplierStructure.Visible = False
                        BtnTransStructure.Visible = False
                        ' TabSelectFileToImport is added only after the button updates. It still
                        ' ends up first, ahead of the batch page, so index 0 selects it.
                        TabCtlWizard.TabPages.Add(TabSelectFileToImport)
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                        BtnNext.Enabled = True
                        BtnBack.Visible = True

                    ' Back from the import results also lands on TabSelectFileToImport, with the
                    ' same Validate label and hidden structure buttons as the validation results
                    ' case. Either results page therefore leads back to the same file selection
                    ' step.
                    Case "TabViewImportResults"
                        TabCtlWizard.TabPages.Remove(TabConnect)
                        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
                        TabCtlWizard.TabPages.Remove(TabSelectImport)
                        TabCtlWizard.TabPages.Remove(TabViewImportResults)
                        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
                        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                        BtnExportToFile.Visible = False
                        TabCtlWizard.TabPages.Add(TabSelectFileToImport)
                        If bRegisteredForBatch = True Then
                            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                            TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                            TabCtlWizard.SelectedIndex = 0
                        End If
                        BtnBatch.Visible = False
                        ' The ampersand makes V the access key, matching the label used by the
                        ' validation results case.
                        BtnNext.Text = "&Validate"
                        BtnNext.Enabled = True
                        BtnBack.Enabled = True
                        BtnBack.Visible = True
                        BtnSupplierStructure.Visible = False
                        BtnTransStructure.Visible = False
                        BtnCustomerStructure.Visible = False
                        BtnInvoiceStructure.Visible = False
                        BtnSalesOrderStructure.Visible = False
                        BtnPurchaseOrderStructure.Visible = False
                        BtnDirectDebitStructure.Visible = False
                        BtnNCALLStructure.Visible = False
                        BtnBelvelia.Visible = False
                        BtnJalmeTor.Visible = False
                        BtnBOMStructure.Visible = False
                        BtnPriceList.Visible = False
                        BtnNext.Enabled = True
                        BtnBack.Visible = True

                    ' This case is compared with the exact text of the tab name, trailing spaces
                    ' included. A name without those spaces is taken by the earlier
                    ' TabBatchImportRoutine case, since Select Case runs only the first match.
                    ' When this case is reached, only the batch button is shown and enabled, and
                    ' the pages stay as they are.
                    Case "TabBatchImportRoutine    "
                        BtnBatch.Enabled = True
                        BtnBatch.Visible = True
                End Select
            End If
        End If
    End Sub

End Class
