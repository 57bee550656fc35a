Partial Public Class FrmObteTra
    ' PLACEHOLDER, being written
    Sub fimporttransactionfile()
    End Sub
End Class
