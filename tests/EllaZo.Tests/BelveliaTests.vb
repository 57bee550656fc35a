''' <summary>
''' Belvelia receipts (feature 02): the job validates and imports SA receipts, and allocates each
''' receipt with money on it to the same customer's outstanding invoices, oldest first
''' (fbelveliaAllocate, FrmObteTra.BelveliaAllocate.vb).
''' </summary>
Public Class BelveliaTests

    ''' <summary>Runs f with the program connected to the sample company, as its own routines are.</summary>
    Private Shared Function InSage(Of T)(form As EllaZo.FrmObteTra, f As Func(Of Object, T)) As T
        Return OnUi(Function()
                        form.SubConnectToSage50("BelveliaTests")
                        Try
                            Return f(form.oWS)
                        Finally
                            form.SubDisconnectFromSage50()
                        End Try
                    End Function)
    End Function

    Private Shared Customers As Integer

    ''' <summary>A new customer (the sample company is copied once a run), so the ledger's other accounts play no part.</summary>
    Private Shared Function NewCustomer(form As EllaZo.FrmObteTra) As String
        Customers += 1
        Dim account = "BELV" & Customers.ToString("00")
        Return InSage(form, Function(ws)
                                Dim customer = ws.CreateObject("SalesRecord")
                                customer.AddNew()
                                customer.Fields.Item("ACCOUNT_REF").Value = account
                                customer.Fields.Item("NAME").Value = "Belvelia " & account
                                customer.Update()
                                Return account
                            End Function)
    End Function

    ''' <summary>Posts an invoice (SI) or receipt (SA) with a split for each net amount (the tax on the first) and returns its header number.</summary>
    Private Shared Function Post(form As EllaZo.FrmObteTra, type As String, account As String, ref As String, day As Date, tax As Decimal, ParamArray nets() As Decimal) As Integer
        Return InSage(form, Function(ws)
                                Dim tp = ws.CreateObject("TransactionPost")
                                tp.Header("TYPE").Value = CByte(If(type = "SA", form.otranstypeSA, form.oTransTypeSI))
                                tp.Header("ACCOUNT_REF").Value = account
                                tp.Header("DATE").Value = day
                                tp.Header("INV_REF").Value = ref
                                tp.Header("DETAILS").Value = ref
                                If type = "SA" Then tp.Header("BANK_CODE").Value = 1200
                                For i = 0 To nets.Length - 1
                                    Dim split = tp.Items.Add
                                    split.Fields.Item("TYPE").Value = tp.Header("TYPE").Value
                                    split.Fields.Item("NOMINAL_CODE").Value = If(type = "SA", "1200", "4000")
                                    split.Fields.Item("TAX_CODE").Value = If(tax = 0, 9, 1)
                                    split.Fields.Item("NET_AMOUNT").Value = CDbl(nets(i))
                                    split.Fields.Item("TAX_AMOUNT").Value = CDbl(If(i = 0, tax, 0D))
                                    split.Fields.Item("DATE").Value = day
                                    split.Fields.Item("DETAILS").Value = ref
                                Next
                                Assert.True(CBool(tp.Update()))
                                Return CInt(tp.PostingNumber)
                            End Function)
    End Function

    ''' <summary>What is still to pay on a header: net plus tax less amount paid.</summary>
    Private Shared Function Outstanding(form As EllaZo.FrmObteTra, header As Integer) As Decimal
        Return InSage(form, Function(ws)
                                Dim h = ws.CreateObject("HeaderData")
                                h.Read(header)
                                Return CDec(h.Fields.Item("NET_AMOUNT").Value) + CDec(h.Fields.Item("TAX_AMOUNT").Value) - CDec(h.Fields.Item("AMOUNT_PAID").Value)
                            End Function)
    End Function

    ''' <summary>Runs the allocation passes as fImportFile does, StrWhereAt naming each, on empty result tables.</summary>
    Private Shared Sub Allocate(form As EllaZo.FrmObteTra, ParamArray passes() As String)
        OnUi(Sub()
                 form.dtImport.Clear()
                 form.dtValidation.Clear()
             End Sub)
        For Each pass In passes
            InSage(form, Function(ws)
                             form.StrWhereAt = pass
                             form.fbelveliaAllocate()
                             Return True
                         End Function)
        Next
    End Sub

    ''' <summary>The result rows as "type|message|second column".</summary>
    Private Shared Function ImportRows(form As EllaZo.FrmObteTra) As List(Of String)
        Return OnUi(Function() form.dtImport.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(3)) & "|" & CStr(r(0)) & "|" & CStr(r(1))).ToList())
    End Function

    Private Shared Function ValidationRows(form As EllaZo.FrmObteTra) As List(Of String)
        Return OnUi(Function() form.dtValidation.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToList())
    End Function

    <Theory>
    <InlineData("5")>
    <InlineData("")>
    Public Sub ReceiptFileIsValidatedImportedAndAllocatedToTheInvoice(details As String)
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        Dim account = NewCustomer(form)
        Dim invoice = Post(form, "SI", account, "INV-" & account, #1/10/2020#, 20D, 100D)
        Dim folder = Path.Combine(Path.GetTempPath(), "belvelia" & account & DateTime.Now.Ticks)
        Directory.CreateDirectory(folder)

        ' The layout, saved through the structure form as a user would.
        Dim layout = OnUi(Function() New EllaZo.frmBelvelia())
        ' Pointing at Save only colours it: nothing is checked or saved until it is clicked.
        Dim save = CType(Member(layout, "BtnTFSave"), Control)
        OnUi(Sub() GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(save, {EventArgs.Empty}))
        For Each box In {"TxtTFTransactionType:1", "TxtTFAccountREf:2", "TxtTFDate:3", "TxtTFTransactionReference:4", "TxtTFDetails:" & details,
                         "TxtTFNetAmount:6", "TxtTFTaxCode:7", "TxtTFNominalCode:8", "TxtTFTaxAmount:9", "TxtTFDepartment:", "TxtNoOfHeadingLines:1",
                         "TxtDefaultLocation:" & folder}
            SetText(layout, box.Split(":"c)(0), box.Substring(box.IndexOf(":"c) + 1))
        Next
        Click(layout, "BtnTFSave")
        Assert.Empty(TakeMessages())

        Dim file = Path.Combine(folder, "receipts.csv")
        IO.File.WriteAllLines(file, {"Type,Account,Date,Reference,Details,Net,Tax code,Bank,Tax",
                                     "SA," & account & ",01/02/2020,REC-" & account & ",Receipt,50,T9,1200,0"})
        Dim features = form.Strfeatures
        Dim belvelia = CType(Member(form, "ChkBoxBelvelia"), CheckBox)
        Try
            form.Strfeatures = "02"
            OnUi(Sub() belvelia.Checked = True)
            SetText(form, "TxtFileToImport", file)
            CallMethod(form, "fvalidatefile")
            Assert.Empty(ValidationRows(form))
            CallMethod(form, "fImportFile")
        Finally
            form.Strfeatures = features
            OnUi(Sub() belvelia.Checked = False)
        End Try

        Dim rows = ImportRows(form)
        Assert.DoesNotContain(rows, Function(r) r.StartsWith("ErrorMessage"))
        Assert.Contains("ImportMessage|Customer " & account & " Payment Posted REC-" & account & "|", rows)
        Dim allocation = "Allocate after new import Sales Allocation posted   " & account & " : Receipt REC-" & account & "  INV: INV-" & account & "  50.00"
        Assert.Contains("ImportMessage|" & allocation & "|", rows)
        Assert.Equal(70D, Outstanding(form, invoice))
        ' The grid shows the allocation.
        Dim grid = CType(Member(form, "DataGridImport"), DataGridView)
        Assert.Contains(allocation, OnUi(Function() grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ReceiptPaysItsOwnAccountsOldestInvoiceFirstAndOnlyOnce()
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        Dim account = NewCustomer(form)
        Dim other = NewCustomer(form)
        ' The newer invoice is posted first, so oldest first means by date, not by number.
        Dim newer = Post(form, "SI", account, "NEWER", #3/1/2020#, 0D, 100D)
        Dim older = Post(form, "SI", account, "OLDER", #1/1/2020#, 0D, 50D)
        Dim elsewhere = Post(form, "SI", other, "OTHER", #1/1/2019#, 0D, 40D)
        Dim receipt = Post(form, "SA", account, "PAY", #4/1/2020#, 0D, 80D)

        Allocate(form, "Allocate before import ", "Allocate after new import ")

        Assert.Equal({0D, 70D, 40D, 0D}, {Outstanding(form, older), Outstanding(form, newer), Outstanding(form, elsewhere), Outstanding(form, receipt)})
        ' Both allocations are made by the first pass and named by it; the second pass finds the receipt used up.
        Dim rows = ImportRows(form)
        Assert.Equal({"ImportMessage|Allocate before import Sales Allocation posted   " & account & " : Receipt PAY  INV: OLDER  50.00|",
                      "ImportMessage|Allocate before import Sales Allocation posted   " & account & " : Receipt PAY  INV: NEWER  30.00|"},
                     rows.Where(Function(r) r.Contains(account)).ToArray())
        Assert.Contains(rows, Function(r) r.StartsWith("ImportMessage|Allocate before import Customer Receipt allocations Posted  ") And r.EndsWith("|Allocations failed 0"))
    End Sub

    <Fact>
    Public Sub RefusedAllocationIsCountedAndNamedByItsPass()
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        Dim account = NewCustomer(form)
        Dim invoice = Post(form, "SI", account, "INV", #1/1/2020#, 0D, 100D)
        ' A receipt is named by its first split alone, as in the direct debit import, so Sage refuses
        ' to allocate the 80 of a receipt whose first split holds 30.
        Dim receipt = Post(form, "SA", account, "PAY", #2/1/2020#, 0D, 30D, 50D)

        Allocate(form, "Allocate after new import ")

        Assert.Equal({100D, 80D}, {Outstanding(form, invoice), Outstanding(form, receipt)})
        Dim rows = ImportRows(form)
        Assert.Contains(rows, Function(r) r.StartsWith("ErrorMessage|Allocate after new import Sales Allocation posting failed  " & account & " : Receipt PAY  INV: INV "))
        Assert.Contains(rows, Function(r) r.StartsWith("ImportMessage|Allocate after new import Customer Receipt allocations Posted  ") And r.EndsWith("|Allocations failed 1"))
        ' The failure also reaches the validation rows, so fImportFile marks the run as not clean.
        Assert.Contains(ValidationRows(form), Function(r) r.StartsWith("Allocate after new import Sales Allocation posting failed  " & account))
    End Sub

End Class
