' Clears dtImport, connects to Sage 50, and if the connection succeeds runs, in a fixed order,
' each import routine whose checkbox is ticked, then disconnects. The routines share the
' validation state: bvAlidatedok starts true and becomes false if dtValidation holds any rows once
' all chosen imports finish. BtnExportImportResults is shown only after an import has run.
Imports Microsoft.VisualBasic.FileIO
Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    Private Sub fImportFile()
        ' dtImport is emptied before connecting, so this run's results never mix with an earlier
        ' run's, even when the connection fails.
        dtImport.Clear()
        SubConnectToSage50("fImportFile")
        If (bConnectedToSage) Then
            ' Validation is assumed to pass until dtValidation is checked at the end. The export
            ' button is hidden here, so with no box ticked it stays hidden.
            bvAlidatedok = True
            BtnExportImportResults.Visible = False
            If (ChKBoxTransimport.Checked) Then
                fimporttransactionfile()
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxSupplier.Checked) Then
                fImportSupplierFile()
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxCustomer.Checked) Then
                fImportcustomerFile()
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxSalesOrder.Checked) Then
                fImportSalesOrderFile()
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxStock.Checked) Then
                fimportStockFile()
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxBOM.Checked) Then
                fimportBOMFile()
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxPurchaseOrder.Checked) Then

                ' bZtech picks which of the two purchase-order import routines runs; exactly one
                ' of them does.
                If Not bZtech Then
                    fImportPurchaseOrderFile()
                Else
                    fImportPurchaseOrderFileZ()
                End If

                BtnExportImportResults.Visible = True
            End If
            If (ChKBoxInvoice.Checked) Then
                fImportInvoiceFile()
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxDirectDebit.Checked) Then
                fimportDirectDebitfile()
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxNCALL.Checked) Then
                ' A "01" feature code selects the jalmetor import instead of NCALL. Mid returns ""
                ' when the start is past the end, so a short Strfeatures falls through to NCALL.
                If (Mid(Strfeatures, 1, 2) = "01" Or Mid(Strfeatures, 3, 2) = "01") Then
                    fimportpa4youFile()
                Else
                    fimportNCALLFile()
                End If
                BtnExportImportResults.Visible = True
            End If
            If (ChkBoxBelvelia.Checked) Then
                ' Next stays disabled for the whole allocate, import, allocate sequence.
                ' StrWhereAt labels which allocation pass is running.
                BtnNext.Enabled = False
                StrWhereAt = "Allocate before import "
                fbelveliaAllocate()
                fimportbelvelia()
                StrWhereAt = "Allocate after new import "
                fbelveliaAllocate()
                BtnExportImportResults.Visible = True
                BtnNext.Enabled = True
            End If
            If (ChkBoxPriceList.Checked) Then
                fimportPriceListFile()
                BtnExportImportResults.Visible = True
            End If

            If (ChkBoxPriceListLinkCustomers.Checked) Then
                fimportPriceListLinkCustomersFile()
                BtnExportImportResults.Visible = True
            End If
            ' A row added by any of the imports above marks the whole run as not validated.
            If (dtValidation.Rows.Count > 0) Then
                bvAlidatedok = False
            End If
            SubDisconnectFromSage50()
        Else
            ' When the connection fails, no import runs and no disconnect is attempted.
            SubWriteError("Unable to connect to Sage 50 ", "", "")
        End If

    End Sub

End Class
