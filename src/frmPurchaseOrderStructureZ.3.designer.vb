Partial Class frmPurchaseOrderStructureZ
    Inherits System.Windows.Forms.Form

End Class
