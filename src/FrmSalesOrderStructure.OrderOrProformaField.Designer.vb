Partial Class FrmSalesOrderStructure
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtIFOrderOrProforma As System.Windows.Forms.TextBox
End Class
