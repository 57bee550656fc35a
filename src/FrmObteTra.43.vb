Partial Public Class FrmObteTra
    ' PLACEHOLDER, being written
    Sub fimportNCALLFile()
    End Sub
End Class
