' On closing, the form releases a lock held through oControlData and disconnects from its data
' source. It then clears the bZtech flag, drops its many object references and closes the helper
' forms reached through EllaZo. The program ends once the form has closed. The unlock call must
' come before oControlData is set to Nothing further down.
Option Explicit On
Imports TalteVioEncryptions

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' End stops the whole application at once, so closing this form always ends the program.
    ''' </summary>
    Private Sub FrmEllaZo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        End

    End Sub

    Private Sub EllaZo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Any error from unlock is swallowed, so a failed unlock, or an oControlData that is
            ' already Nothing, cannot stop the rest of the clean-up.
            oControlData.unlock(1)

        Catch ex As Exception

        End Try
        SubDisconnectFromSage50()
        bZtech = False


        ' Each object reference is set to Nothing so the object can be released. Assigning Nothing
        ' again to a field that was already cleared has no further effect.
        OTransInvoice = Nothing
        oCISVerificationToBeDetermined = Nothing
        oCISHigherRate = Nothing
        oCISStandardRate = Nothing
        oCISGross = Nothing
        oSalesRecord = Nothing
        oSOPItem = Nothing
        oSOPRecord = Nothing
        oPOPItem = Nothing
        oPOPRecord = Nothing
        oInvoiceRecord = Nothing
        oinvoiceitem = Nothing
        oInvoiceData = Nothing
        oSetupData = Nothing
        oCompany = Nothing
        oCompanies = Nothing
        oCountryCodeRecord = Nothing
        oPurchaseRecord = Nothing
        oCISSubContractor = Nothing
        oTransTypePI = Nothing
        oTransTypePP = Nothing
        oTransTypePC = Nothing
        oTransTypePR = Nothing
        otranstypePA = Nothing
        oTransTypeSI = Nothing

        oTransTypeSP = Nothing
        oTransTypeSC = Nothing
        oTransTypeSR = Nothing
        oPriceListRecord = Nothing
        oPriceListType = Nothing
        oPriceRecord = Nothing

        otranstypeSA = Nothing
        oTransTypeJD = Nothing
        oTransTypeJC = Nothing

        oTransTypeBR = Nothing
        oTransTypeBP = Nothing
        otranstypeVR = Nothing
        oTransTypeVP = Nothing
        otranstypeCR = Nothing
        oTransTypeCP = Nothing
        oNominalData = Nothing
        oControlData = Nothing
        oHeaderData = Nothing
        oSplitData = Nothing

        oBankRecord = Nothing
        oCountryCodeRecord = Nothing
        oCourierWWWData = Nothing
        oInvoiceData = Nothing
        oinvoiceitem = Nothing
        oInvoiceRecord = Nothing
        oINVPost = Nothing
        oNominalCode = Nothing
        oNominalData = Nothing
        oNominalRecord = Nothing
        oPOPItem = Nothing
        oPOPPost = Nothing
        oPOPRecord = Nothing
        oSOPItem = Nothing
        oSOPPost = Nothing
        oSOPRecord = Nothing
        oSupplier = Nothing
        oTransactionPost = Nothing

        OTransInvoice = Nothing
        oSupplier = Nothing
        oNominalRecord = Nothing
        oBankRecord = Nothing
        oDepartment = Nothing

        oProject = Nothing
        oCostCode = Nothing
        oNominalCode = Nothing

        oCISTaxHistory = Nothing
        oCISTaxHistorys = Nothing
        oCISSetting = Nothing

        oCustomer = Nothing
        oDiaryEvent = Nothing
        oDiaryEventLabel = Nothing

        oPriceListRecord = Nothing
        oPriceListType = Nothing
        oPriceRecord = Nothing


        oCurrencyCodeData = Nothing
        oHeaderData = Nothing
        oSplitData = Nothing
        oTransactionPost = Nothing


        ' The disconnect routine is called a second time before oWS and oSDO are dropped.
        SubDisconnectFromSage50()
        oWS = Nothing
        oSDO = Nothing


        ' Each helper form reached through EllaZo is closed so that none stays open behind this
        ' one.
        Call EllaZo.frmCustomerStructure.Close()
        Call EllaZo.FrmDirectDebitStructure.Close()
        Call EllaZo.FrmInvoiceStructure.Close()
        Call EllaZo.FrmPurchaseOrderStructure.Close()
        Call EllaZo.FrmSalesOrderStructure.Close()
        Call EllaZo.frmTransactionStructure.Close()
        Call EllaZo.FrmTransTotals.Close()
        Call EllaZo.FrmDirectDebitStructure.Close()

        Call EllaZo.frmNCALLStructure.Close()

        Call EllaZo.FrmDirectDebitTotals.Close()
        Call EllaZo.frmPriceListStructure.Close()


        Call EllaZo.frmBOMStructure.Close()
        ' Disposing the timer stops its ticks, so no tick handler runs while the remaining forms
        ' are closing.
        CountDownTimer.Dispose()
        Call EllaZo.frmPurchaseOrderStructureZ.Close()

        Call EllaZo.frmBOMStructure.Close()
        Call EllaZo.frmStockStructure.Close()
        ' DoEvents lets window messages queued by the Close calls be handled before this handler
        ' returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
