Partial Class FrmInvoiceStructure
    Inherits System.Windows.Forms.Form

End Class
