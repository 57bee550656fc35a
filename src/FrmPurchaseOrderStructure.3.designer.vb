Partial Class FrmPurchaseOrderStructure
    Inherits System.Windows.Forms.Form

End Class
