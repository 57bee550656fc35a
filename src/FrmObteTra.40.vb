Partial Public Class FrmObteTra
    ' PLACEHOLDER, being written
    Sub fImportInvoiceFile()
    End Sub
End Class
