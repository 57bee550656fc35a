Partial Public Class FrmObteTra
    ' PLACEHOLDER, being written
    Sub fImportSalesOrderFile()
    End Sub
End Class
