' Drives the button and checkbox state of a multi-tab import wizard and opens its helper dialogs.
' Each tab change first hides the structure, export and feature buttons, then shows only those the
' selected tab needs. On TabConnect that set comes from the bRegisteredFor flags and from two
' 2-character codes read from Strfeatures, which can also set bZtech and bHexaFeatureActivated.
' The import-type checkboxes act as a single-choice group, which BtnViewTotals relies on to decide
' whether direct debit or transaction totals are shown, and the purchase order structure button
' reads bZtech to choose between two structure forms.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every tab switch, so button visibility is rebuilt from the defaults below each time
    ''' rather than carried over. The checkboxes and feature flags are different: here they are only
    ''' ever set visible or True, so once a feature code turns them on they stay on across later
    ''' switches.
    ''' </summary>
    Private Sub TabCtlWizard_SelectedIndexChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles TabCtlWizard.SelectedIndexChanged

        ' Default state for any tab is Next and Back shown and every structure, export and feature
        ' button hidden; the tab checks further down only turn items back on.
        BtnNext.Visible = True
        BtnBatch.Visible = False
        BtnInvoiceStructure.Visible = False
        BtnCustomerStructure.Visible = False

        BtnSupplierStructure.Visible = False
        BtnTransStructure.Visible = False
        BtnSalesOrderStructure.Visible = False
        BtnPurchaseOrderStructure.Visible = False
        BtnInvoiceStructure.Visible = False
        BtnNCALLStructure.Visible = False
        BtnDirectDebitStructure.Visible = False
        BtnBOMStructure.Visible = False
        BtnStockStructure.Visible = False

        ' BtnBelvelia, BtnJalmeTor and BtnPriceList start hidden on every tab and reappear only
        ' through the feature codes read on the connect tab.
        BtnBack.Visible = True
        BtnExportBatchResults.Visible = False
        BtnExportValidationResults.Visible = False
        BtnExportImportResults.Visible = False
        BtnBelvelia.Visible = False
        BtnJalmeTor.Visible = False
        BtnBOMStructure.Visible = False
        BtnPriceList.Visible = False

        ' If anything below throws, for example when SelectedTab is Nothing, the empty Catch ends
        ' the handler with the defaults above already applied and BtnNext keeping the caption the
        ' previous tab gave it.
        Try
            If TabCtlWizard.SelectedTab.Name = "TabConnect" Then
                'disable back button
                BtnBack.Visible = False

                'reset import structure buttons
                BtnPriceList.Visible = False
                BtnBOMStructure.Visible = False

                BtnJalmeTor.Visible = False
                BtnBelvelia.Visible = False

                ' Each registration flag reveals its own structure button independently, so a user
                ' registered for several import types sees several buttons together on the connect
                ' tab.
                If bRegisteredForCustomer = True Then
                    BtnCustomerStructure.Visible = True
                End If

                If bRegisteredForStock Then
                    BtnStockStructure.Visible = True
                End If

                If bRegisteredForBOM Then
                    BtnBOMStructure.Visible = True
                End If

                If bRegisteredForStock Then
                    BtnStockStructure.Visible = True
                End If

                If bRegisteredForBOM Then
                    BtnBOMStructure.Visible = True
                End If


                If bRegisteredForINVPort = True Then
                    BtnInvoiceStructure.Visible = True
                End If
                If bRegisteredForPOPPort = True Then
                    BtnPurchaseOrderStructure.Visible = True
                End If
                If bRegisteredForSOPPort = True Then
                    BtnSalesOrderStructure.Visible = True
                End If

                If bRegisteredForTransimport = True Then
                    BtnTransStructure.Visible = True
                End If

                If bRegisteredForSupplier = True Then
                    BtnSupplierStructure.Visible = True
                End If
                If bRegisteredForDirectDebit = True Then
                    BtnDirectDebitStructure.Visible = True
                End If

                If bRegisteredForNCALL = True Then
                    BtnNCALLStructure.Visible = True
                End If

                'raise in here so its more efficient

                Select Case Mid(Strfeatures, 1, 2)
                    ' Mid takes characters 1 and 2 of Strfeatures as the first feature code; a
                    ' code that matches no case changes nothing. For Strfeatures = "0307" this
                    ' pair is "03", which shows the price list button, its checkbox and the
                    ' enabled link-to-customers checkbox.
                    Case "01"
                        BtnJalmeTor.Visible = True

                    Case "02"
                        BtnBelvelia.Visible = True
                        ChkBoxBelvelia.Visible = True


                    Case "03"
                        BtnPriceList.Visible = True
                        ChkBoxPriceList.Visible = True
                        ChkBoxPriceListLinkCustomers.Visible = True
                        ChkBoxPriceListLinkCustomers.Enabled = True
                    Case "04"
                        BtnBOMStructure.Visible = True
                        ChkBoxBOM.Visible = True

                    Case "05"

                        ' Only a flag is set here, with no control change;
                        ' BtnPurchaseOrderStructure_Click reads bZtech later to pick the alternate
                        ' structure form.
                        bZtech = True

                    Case "06"
                        ' Sets a flag without changing any control on the form.
                        bHexaFeatureActivated = True


                    Case "07"
                        BtnStockStructure.Visible = True
                        ChkBoxStock.Visible = True


                End Select

                'raise in here so its more efficient
                Select Case Mid(Strfeatures, 3, 2)
                    ' The second code, characters 3 and 4, uses the same table, so two features
                    ' can be active at once. With "0307" this pair is "07" and adds the stock
                    ' button and checkbox. If both pairs are equal, the second Select repeats the
                    ' first one's effect. If Strfeatures has fewer than four characters, Mid
                    ' returns a shorter or empty string that matches no case.
                    Case "01"
                        BtnJalmeTor.Visible = True

                    Case "02"
                        BtnBelvelia.Visible = True
                        ChkBoxBelvelia.Visible = True


                    Case "03"
                        BtnPriceList.Visible = True
                        ChkBoxPriceList.Visible = True
                        ChkBoxPriceListLinkCustomers.Visible = True
                        ChkBoxPriceListLinkCustomers.Enabled = True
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

            End If

            ' The batch tab swaps Back for the batch and batch-export buttons and renames Next to
            ' Save.
            If TabCtlWizard.SelectedTab.Name = "TabBatchImportRoutine" Then
                BtnBatch.Visible = True
                BtnBack.Visible = False
                BtnExportBatchResults.Visible = True
                BtnExportImportResults.Visible = False

                BtnExportValidationResults.Visible = False


                BtnNext.Text = "&Save"
            End If

            ' The caption is set per tab because BtnNext.Text is not reset at the top of the
            ' handler; a tab not named in these checks keeps whatever caption the previous tab
            ' left.
            If TabCtlWizard.SelectedTab.Name = "TabConnect" Then
                BtnNext.Text = "&Next"
            End If

            If TabCtlWizard.SelectedTab.Name = "TabSelectImport" Then
                BtnNext.Text = "&Next"
                BtnBack.Visible = True
            End If

            ' The validation export becomes available only on the validation results tab, while
            ' Next keeps advancing the wizard.
            If TabCtlWizard.SelectedTab.Name = "TabViewValidationResults" Then
                BtnExportValidationResults.Visible = True
                BtnNext.Text = "&Next"
            End If

            ' This second batch-tab check runs after the first one, so on that tab both export
            ' buttons end up visible and BtnBatch is enabled even if it was disabled before.
            If TabCtlWizard.SelectedTab.Name = "TabBatchImportRoutine" Then
                BtnExportImportResults.Visible = True
                BtnBatch.Enabled = True
            End If

            If TabCtlWizard.SelectedTab.Name = "TabSelectFileToImport" Then
                BtnNext.Text = "&Validate"
            End If

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Opens the dialog modally and disposes it afterward, because a form shown with ShowDialog is
    ''' hidden, not disposed, when it closes; the other structure buttons follow the same pattern.
    ''' </summary>
    Private Sub BtnCustomerStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCustomerStructure.Click
        Dim frmCustomerStructure As New frmCustomerStructure
        frmCustomerStructure.ShowDialog()
        frmCustomerStructure.Dispose()
    End Sub

    ''' <summary>
    ''' Checking one import-type box clears the others, so only one import type is selected at a
    ''' time. Clearing a box raises that box's own CheckedChanged handler, but each handler acts
    ''' only when its box becomes checked, so the chain stops after one level. Unchecking a box does
    ''' nothing here.
    ''' </summary>
    Private Sub ChkBoxSupplier_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ChkBoxSupplier.CheckedChanged
        If ChkBoxSupplier.Checked = True Then
            ChKBoxTransimport.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxStock.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Same single-choice rule for Customer; this handler also clears the price list
    ''' link-to-customers box.
    ''' </summary>
    Private Sub ChkBoxCustomer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ChkBoxCustomer.CheckedChanged
        If ChkBoxCustomer.Checked = True Then
            ChKBoxTransimport.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxSupplier.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
            ChkBoxStock.Checked = False
        End If
    End Sub

    Private Sub ChkBoxPurchaseOrder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ChkBoxPurchaseOrder.CheckedChanged
        If ChkBoxPurchaseOrder.Checked = True Then
            ChKBoxTransimport.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSupplier.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
            ChkBoxStock.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' For example, checking Invoice while Sales Order is ticked unticks Sales Order, whose handler
    ''' then sees Checked = False and returns without touching anything.
    ''' </summary>
    Private Sub ChKBoxInvoice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ChKBoxInvoice.CheckedChanged
        If ChKBoxInvoice.Checked = True Then
            ChKBoxTransimport.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChkBoxSupplier.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
            ChkBoxStock.Checked = False
        End If
    End Sub

    Private Sub ChkBoxSalesOrder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ChkBoxSalesOrder.CheckedChanged
        If ChkBoxSalesOrder.Checked = True Then
            ChKBoxTransimport.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSupplier.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
            ChkBoxStock.Checked = False

        End If
    End Sub

    ''' <summary>
    ''' Transimport follows the same rule; keeping it exclusive means BtnViewTotals normally finds
    ''' only one of its two checked types set.
    ''' </summary>
    Private Sub ChKBoxTransimport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ChKBoxTransimport.CheckedChanged
        If ChKBoxTransimport.Checked = True Then
            ChkBoxSupplier.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxPurchaseOrder.Checked = False
            ChkBoxCustomer.Checked = False
            ChKBoxInvoice.Checked = False
            ChkBoxSalesOrder.Checked = False
            ChkBoxDirectDebit.Checked = False
            ChkBoxNCALL.Checked = False
            ChkBoxBelvelia.Checked = False
            ChkBoxBOM.Checked = False
            ChkBoxPriceList.Checked = False
            ChkBoxPriceListLinkCustomers.Checked = False
            ChkBoxStock.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Shows totals for the import type currently checked by copying the form-level decimal running
    ''' totals into the dialog's fields before opening it. Decimals are value types, so the dialog
    ''' shows the values as they stood at click time. If neither Direct Debit nor Transimport is
    ''' checked, no dialog opens.
    ''' </summary>
    Private Sub BtnViewTotals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles BtnViewTotals.Click
        ' The paid, unpaid, represented, represented-unpaid and indemnity totals are each passed
        ' as an allocated and an unallocated pair.
        If ChkBoxDirectDebit.Checked = True Then
            Dim frmDirectDebitTotals As New FrmDirectDebitTotals
            frmDirectDebitTotals.decPaidAllocated = decTotalPaidAllocated
            frmDirectDebitTotals.decPaidUnAllocated = decTotalPaidUnAllocated

            frmDirectDebitTotals.decUnPaidAllocated = decTotalUnPaidAllocated
            frmDirectDebitTotals.decUnPaidUnAllocated = decTotalUnPaidUnAllocated

            frmDirectDebitTotals.decRepresentedAllocated = decTotalRepresentedAllocated
            frmDirectDebitTotals.decRepresentedUnAllocated = decTotalRepresentedUnAllocated

            frmDirectDebitTotals.decRepresentedUnPaidAllocated = decTotalRepresentedUnPaidAllocated
            frmDirectDebitTotals.decRepresentedUnPaidUnAllocated = decTotalRepresentedUnPaidUnAllocated
            frmDirectDebitTotals.decIndemnityClaimedAllocated = decTotalIndemnityClaimedAllocated
            frmDirectDebitTotals.decIndemnityClaimedUnAllocated = decTotalIndemnityClaimedUnAllocated
            ' ShowDialog blocks until the totals dialog closes, and Dispose releases it before the
            ' Transimport check runs, so if both boxes were ever checked the two dialogs would
            ' appear one after the other.
            frmDirectDebitTotals.ShowDialog()
            frmDirectDebitTotals.Dispose()
        End If
        ' Transaction totals are passed as matching net and VAT sets keyed by the same two-letter
        ' codes, plus the JC and JD totals and the RB registration flag.
        If ChKBoxTransimport.Checked = True Then
            Dim frmTransTotals As New FrmTransTotals
            frmTransTotals.bREgisteredforRB = bRegisteredForRB
            frmTransTotals.decPANET = decTotalNetPA   ' brought forward from last year 
            frmTransTotals.decPPNET = decTotalNetPP   'paid and paid 
            frmTransTotals.decPINET = decTotalNetPI   ' sales invoiced
            frmTransTotals.decPCNET = decTotalNetPC   ' sales credits
            frmTransTotals.decPRNET = decTotalNetPR   'sales payments

            frmTransTotals.decSANET = decTotalNetSA   'from purchase ledger brought forward from last year 
            frmTransTotals.decSPNET = decTotalNetSP   'from purchase ledger paid and paid 
            frmTransTotals.decSINET = decTotalNetSI   'from purchase ledger purchases invoiced
            frmTransTotals.decSCNET = decTotalNetSC   'from purchase ledger purchases credits
            frmTransTotals.decSRNET = decTotalNetSR   'from purchase ledger purchases payments

            frmTransTotals.decBPNET = decTotalNetBP   'brought forward payments due to suppliers prior to 01082014 
            frmTransTotals.decBRNET = decTotalNetBR   'brought forward payments due to customers prior to 01082014 

            frmTransTotals.decCRNET = decTotalNetCR  ' cancelled represented
            frmTransTotals.decCPNET = decTotalNetCP  ' cancelled paid

            frmTransTotals.decVPNET = decTotalNetVP  'cancelled Paid paid after date of cancellation 
            frmTransTotals.decVRNET = decTotalNetVR  ' cancelled represented that paid after cancellation


            frmTransTotals.decPAVAT = decTotalVATPA   ' brought forward from last year 
            frmTransTotals.decPPVAT = decTotalVATPP   'paid and paid  
            frmTransTotals.decPIVAT = decTotalVATPI   ' sales invoiced
            frmTransTotals.decPCVAT = decTotalVATPC   ' sales credits
            frmTransTotals.decPRVAT = decTotalVATPR   'sales payments

            frmTransTotals.decSAVAT = decTotalVATSA   'from purchase ledger brought forward from last year 
            frmTransTotals.decSPVAT = decTotalVATSP    'from purchase ledger paid and paid 
            frmTransTotals.decSIVAT = decTotalVATSI   'from purchase ledger purchases invoiced
            frmTransTotals.decSCVAT = decTotalVATSC   'from purchase ledger purchases credits
            frmTransTotals.decSRVAT = decTotalVATSR   'from purchase ledger purchases payments

            frmTransTotals.decBPVAT = decTotalVATBP   'brought forward payments due to suppliers prior to 01082014 
            frmTransTotals.decBRVAT = decTotalVATBR   'brought forward payments due to customers prior to 01082014 

            frmTransTotals.decCRVAT = decTotalVATCR  ' cancelled represented
            frmTransTotals.decCPVAT = decTotalVATCP  ' cancelled paid

            frmTransTotals.decVPVAT = decTotalVATVP 'cancelled Paid paid after date of cancellation 
            frmTransTotals.decVRVAT = decTotalVATVR  ' cancelled represented that paid after cancellation

            frmTransTotals.decJC = decJCTotal

            frmTransTotals.decJD = decJDTotal

            frmTransTotals.ShowDialog()
            frmTransTotals.Dispose()


        End If

    End Sub

    Private Sub BtnInvoiceStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnInvoiceStructure.Click
        Dim FrmInvoiceStructure As New FrmInvoiceStructure
        FrmInvoiceStructure.ShowDialog()
        FrmInvoiceStructure.Dispose()
    End Sub

    Private Sub BtnSalesOrderStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSalesOrderStructure.Click
        Dim FrmSalesOrderStructure As New FrmSalesOrderStructure
        FrmSalesOrderStructure.ShowDialog()
        FrmSalesOrderStructure.Dispose()
    End Sub


    Private Sub BtnPurchaseOrderStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPurchaseOrderStructure.Click
        ' In this file bZtech is set only by feature code "05" on the connect tab, so until that
        ' tab has been shown with that code the standard purchase order structure form opens.
        If bZtech = False Then
            Dim FrmPurchaseOrderStructure As New FrmPurchaseOrderStructure
            FrmPurchaseOrderStructure.ShowDialog()
            FrmPurchaseOrderStructure.Dispose()
        Else
            Dim FrmPurchaseOrderStructureZ As New frmPurchaseOrderStructureZ
            FrmPurchaseOrderStructureZ.ShowDialog()
            FrmPurchaseOrderStructureZ.Dispose()

        End If
    End Sub

End Class
