''' <summary>
''' Form class that subscribes handlers to four control events (PO number and unit price text
''' changes, a label click, and entry into the line-details group), and none of those handlers
''' contains any statements.
''' </summary>
Public Class frmPOInvoiceStructure

    Private Sub TxtPONo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPONo.TextChanged

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub TxtIFLineUnitPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIFLineUnitPrice.TextChanged

    End Sub

    Private Sub GrpLineDetails_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpLineDetails.Enter

    End Sub
End Class
