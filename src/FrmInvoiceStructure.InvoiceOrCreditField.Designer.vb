Partial Class FrmInvoiceStructure
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtIFInvoiceOrCredit As TextBox
End Class
