''' <summary>Each structure form, opened from its button on the main form: Save, then the form shows the same layout when opened again.</summary>
Public Class LayoutTests

    ''' <summary>Opens a structure form from its button and runs work on it while it is shown.</summary>
    Private Shared Sub OpenLayout(form As EllaZo.FrmObteTra, button As String, formName As String, work As Action(Of Form))
        ' busy marks that the handler has taken the layout form; while it is set, any further
        ' dialog, such as a message raised by Save, returns False and is left to other handling,
        ' as does any dialog of another type.
        Dim busy As Boolean = False
        ' An exception from work is kept here instead of escaping the handler, then rethrown after
        ' Click returns so the test fails with it.
        Dim failure As Exception = Nothing
        DialogHandler = Function(dialog)
                            If busy OrElse dialog.GetType().Name <> formName Then Return False
                            busy = True
                            Try
                                work(dialog)
                            Catch ex As Exception
                                failure = ex
                            End Try
                            ' Save may already have closed or hidden the form, so only a visible
                            ' one is closed; True reports the dialog as dealt with.
                            If dialog.Visible Then dialog.Close()
                            Return True
                        End Function
        ' The handler is cleared in Finally, even when Click throws, so dialogs of later tests are
        ' not intercepted.
        Try
            Click(form, button)
        Finally
            DialogHandler = Nothing
        End Try
        ' busy still False means no dialog of that type name appeared while the button's click
        ' ran.
        Assert.True(busy, formName & " did not open")
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Theory>
    <InlineData("BtnCustomerStructure", "frmCustomerStructure", "BtnCFSave", "TxtCFAccountName", "")>
    <InlineData("BtnSupplierStructure", "frmSupplierStructure", "BtnSFSave", "TxtSFAccountName", "")>
    <InlineData("BtnInvoiceStructure", "FrmInvoiceStructure", "BtnTFSave", "TxtIFCarriageNet", "TxtIFAccountReference=1;TxtIFInvoiceOrCredit=2;TxtIFLineQuantity=3")>
    <InlineData("BtnSalesOrderStructure", "FrmSalesOrderStructure", "BtnTFSave", "TxtIFCarriageNet", "TxtIFAccountReference=1;TxtIFOrderOrProforma=2;TxtIFLineQuantity=3")>
    <InlineData("BtnPurchaseOrderStructure", "FrmPurchaseOrderStructure", "BtnTFSave", "TxtIFCarriageNet", "TxtIFAccountReference=1;TxtIFLineQuantity=3")>
    <InlineData("BtnPurchaseOrderStructure", "frmPurchaseOrderStructureZ", "BtnTFSave", "TxtIFCarriageNet", "TxtIFAccountReference=1;TxtIFLineQuantity=3")>
    <InlineData("BtnTransStructure", "frmTransactionStructure", "BtnTFSave", "TxtTFCostCodeReference", "TxtTFAccountREf=1;TxtTFNominalCode=2;TxtTFDate=3;TxtTFNetAmount=4;TxtTFTaxCode=5;TxtTFTaxAmount=6;TxtTFTransactionType=7")>
    <InlineData("BtnNCALLStructure", "frmNCALLStructure", "BtnTFSave", "TxtNFAddress1", "TxtNFAccountRef=1")>
    <InlineData("BtnDirectDebitStructure", "FrmDirectDebitStructure", "BtnTFSave", "TxtDFStatus", "TxtDFAmount=2;TxtDFPayerName=3;TxtDFCommentInvNo=4;TxtDFAccountName=5;TxtDFSageBankAccount=1200;TxtDFAccountRef=7")>
    <InlineData("BtnStockStructure", "frmStockStructure", "BtnBFSave", "TxtSFDescription", "")>
    <InlineData("BtnBOMStructure", "frmBOMStructure", "BtnBFSave", "TxtBF1Qty", "TxtBFProductCode=1")>
    <InlineData("BtnPriceList", "frmPriceListStructure", "BtnPLSave", "TxtPLPrice", "")>
    <InlineData("BtnBelvelia", "frmBelvelia", "BtnTFSave", "TxtTFDepartment", "TxtTFAccountREf=1;TxtTFNominalCode=2;TxtTFDate=3;TxtTFNetAmount=4;TxtTFTaxCode=5;TxtTFTaxAmount=6;TxtTFTransactionType=7")>
    Public Sub SavedLayoutIsShownWhenReopened(button As String, formName As String, saveButton As String, box As String, required As String)
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "EllaZoLayout")).FullName
        ' Every shown case uses a column box, so the value is "9"; "3" applies only when the box
        ' under test is the heading-lines count itself.
        Dim value = If(box = "TxtNoOfHeadingLines", "3", "9")
        ' Only the frmPurchaseOrderStructureZ case sets bZtech, so the shared purchase order
        ' button opens that form there; Finally resets it for other tests.
        form.bZtech = formName.EndsWith("Z")
        ' Messages left by earlier tests are drained so the failure text lists only this test's
        ' messages.
        TakeMessages()
        Try
            OpenLayout(form, button, formName, Sub(layout)
                                                   ' A new layout: every box cleared, then the required ones and this box set.
                                                   Dim walk As Func(Of Control, IEnumerable(Of Control)) = Function(c) c.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(walk(child)))
                                                   For Each column In walk(layout).OfType(Of TextBox)()
                                                       column.Text = ""
                                                   Next
                                                   ' The heading count is set to 1 unless it is the box
                                                   ' under test, which is set last below.
                                                   If box <> "TxtNoOfHeadingLines" Then SetText(layout, "TxtNoOfHeadingLines", "1")
                                                   SetText(layout, "TxtDefaultLocation", folder)
                                                   ' required holds Box=value pairs joined by
                                                   ' semicolons; an empty string gives no pairs, and
                                                   ' "TxtDFSageBankAccount=1200" sets that box to 1200.
                                                   For Each setting In required.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                                                       SetText(layout, setting.Split("="c)(0), setting.Split("="c)(1))
                                                   Next
                                                   ' The box under test is set after the required ones,
                                                   ' so its value wins if it also appears among them.
                                                   SetText(layout, box, value)
                                                   Click(layout, saveButton)
                                               End Sub)
            Dim shown As String = Nothing
            ' The second opening only reads the box, fetched by its field name through Member, to
            ' show the saved layout was loaded back.
            OpenLayout(form, button, formName, Sub(layout) shown = CType(Member(layout, box), Control).Text)
            Assert.True(value = shown, formName & " shows '" & shown & "'; messages: " & String.Join(" | ", TakeMessages()))
        Finally
            form.bZtech = False
        End Try
    End Sub

    <Theory>
    <InlineData("BtnInvoiceStructure", "FrmInvoiceStructure", "BtnTFSave", "TxtIFAccountReference", "Column positions must be between 0 and 400 ")>
    <InlineData("BtnCustomerStructure", "frmCustomerStructure", "BtnCFSave", "TxtCFAccountName", "Column locations must be between 0 and 400")>
    Public Sub ColumnPastTheLastIsRefusedWithAMessage(button As String, formName As String, saveButton As String, box As String, message As String)
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        TakeMessages()
        OpenLayout(form, button, formName, Sub(layout)
                                               SetText(layout, "TxtNoOfHeadingLines", "1")
                                               ' 401 is one past the 400 upper bound the expected
                                               ' messages name; the message must match a collected
                                               ' one exactly, including the trailing space of the
                                               ' invoice case.
                                               SetText(layout, box, "401")
                                               Click(layout, saveButton)
                                           End Sub)
        Assert.Contains(message, TakeMessages())
    End Sub

End Class
