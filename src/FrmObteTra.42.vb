Partial Public Class FrmObteTra
    ' PLACEHOLDER, being written
    Sub fimportBOMFile()
    End Sub
End Class
