Partial Public Class FrmObteTra
    ' PLACEHOLDER, being written
    Sub fimportpa4youFile()
    End Sub
End Class
