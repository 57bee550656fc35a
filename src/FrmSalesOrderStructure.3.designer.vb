Partial Class FrmSalesOrderStructure
    Inherits System.Windows.Forms.Form

End Class
