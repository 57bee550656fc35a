Partial Public Class FrmObteTra
    ' PLACEHOLDER, being written
    Sub fbelveliaAllocate()
    End Sub
End Class
