Imports System.Xml.Linq

''' <summary>
''' Sales invoice import (fImportInvoiceFile, FrmObteTra.ImportInvoice.vb) behind its validator
''' (fValidateInvoiceFile), run as Next runs them on a layout saved through FrmInvoiceStructure.
''' </summary>
Public Class InvoiceTests

    ' Columns of the test files: the layout below maps each box to its column.
    Private Shared ReadOnly Layout As New Dictionary(Of String, String) From {
        {"TxtIFGrouping1", "1"}, {"TxtIFAccountReference", "2"}, {"TxtIFDate", "3"}, {"TxtIFFormat", "4"},
        {"TxtIFInvoiceOrCredit", "5"}, {"TxtIFInvoiceNumber", "6"}, {"TxtIFLineProductCode", "7"}, {"TxtIFLineQuantity", "8"},
        {"TxtIFLineUnitPrice", "9"}, {"TxtIFLineDescription", "10"}, {"TxtIFLineVATCode", "11"}, {"TxtIFPaymentAmount", "12"},
        {"TxtIFPaymentBankAccount", "13"}, {"TxtIFPaymentReference", "14"}, {"TxtNoOfHeadingLines", "1"}}

    <Fact>
    Public Sub ImportsAnInvoiceAndACreditNoteWithTheirNumbers()
        Dim inv = NewNumber(), crd = inv + 1, payRef = "PAY" & inv
        Dim file = WriteFile(False,
            $"A,{Customer},01/02/2026,P,I,{inv},{Product},2,10.00,Two widgets,T1,12.00,1200,{payRef}",
            $"A,{Customer},01/02/2026,P,I,{inv},{Product},3,,,T1",
            $"B,{Customer},,P,C,{crd},{Product},1,10.00,Returned widget,T1")
        Dim result = Run(file)
        Assert.Empty(result.Validation)
        Assert.Contains(result.Import, Function(r) r(0).StartsWith("Invoice  " & inv & " Posted") AndAlso r(3) = "ImportMessage")
        Assert.Contains(result.Import, Function(r) r(0).StartsWith("Credit Note  " & crd & " Posted") AndAlso r(3) = "ImportMessage")
        Assert.Contains(result.Import, Function(r) r(0) = "Invoices Posted   2")
        Assert.DoesNotContain(result.Import, Function(r) r(3) = "ErrorMessage")

        Dim data = CompanyData()
        Assert.Equal(1D, Field(Invoice(data, inv), "TYPE"))           ' sales invoice
        Assert.Equal(2D, Field(Invoice(data, crd), "TYPE"))           ' sales credit
        ' The file's date, or today where it gives none; the invoice's payment takes its date.
        Assert.Equal("2026-02-01", Invoice(data, inv).Element("INVOICE_DATE").Value)
        Assert.Equal(Date.Today.ToString("yyyy-MM-dd"), Invoice(data, crd).Element("INVOICE_DATE").Value)
        Assert.Equal("2026-02-01", data.Elements("AUDIT_HEADER").Single(Function(e) e.Element("INV_REF")?.Value = payRef).Element("DATE").Value)
        Dim items = Lines(data, inv)
        Assert.Equal(2, items.Count)
        Assert.Equal("Two widgets", items(0).Element("DESCRIPTION").Value)
        ' The second line left price and description blank: the customer's price and the
        ' product's description in Sage.
        Assert.Equal(Field(Stock(data), "SALES_PRICE"), Field(items(1), "UNIT_PRICE"))
        Assert.Equal(Stock(data).Element("DESCRIPTION").Value, items(1).Element("DESCRIPTION").Value)

        ' The same file again: its invoice numbers now exist, so it fails validation.
        Dim again = Run(file)
        Assert.Contains(again.Validation, Function(r) r(0).StartsWith("Invoice Number aready exists"))
    End Sub

    <Fact>
    Public Sub OverrideBoxPutsTheSageDescriptionInPlaceOfTheFiles()
        Dim inv = NewNumber()
        Dim result = Run(WriteFile(True, $"A,{Customer},01/02/2026,P,I,{inv},{Product},1,5.00,From the file,T1"))
        Assert.Empty(result.Validation)
        Dim data = CompanyData()
        Assert.Equal(Stock(data).Element("DESCRIPTION").Value, Lines(data, inv).Single().Element("DESCRIPTION").Value)
    End Sub

    <Fact>
    Public Sub FailedPostIsReportedAndCounted()
        ' Two invoices of one file with the same new number: both pass validation, the second post fails.
        Dim inv = NewNumber()
        Dim result = Run(WriteFile(False,
            $"A,{Customer},01/02/2026,P,I,{inv},{Product},1,5.00,First,T1",
            $"B,{Customer},01/02/2026,P,I,{inv},{Product},1,5.00,Second,T1"))
        Assert.Contains(result.Import, Function(r) r(0).StartsWith("Post of Invoice failed") AndAlso r(3) = "ErrorMessage")
        Assert.Contains(result.Import, Function(r) r(0) = "Invoices Posted   1")
        Assert.Contains(result.Import, Function(r) r(0) = "Invoices Failed  1")
        Assert.False(CBool(Member(TestProgram.Main(), "bvAlidatedok")))
    End Sub

    ' ---- helpers ----

    Private Const Customer As String = "CUST001"
    Private Const Product As String = "STOCK001"

    ''' <summary>An invoice number not yet used: numbers grow with the clock, within 1-9999999.</summary>
    Private Shared Function NewNumber() As Integer
        Threading.Thread.Sleep(20)
        Return CInt((DateTime.UtcNow.Ticks \ 100000) Mod 9000000) + 1000000
    End Function

    ''' <summary>Saves the layout through the structure form as a user would, then writes the file.</summary>
    Private Shared Function WriteFile(overrideDescription As Boolean, ParamArray lines() As String) As String
        TestProgram.Main()
        Dim folder = Path.Combine(Path.GetTempPath(), "inv-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim layoutForm = DefaultForm("FrmInvoiceStructure")
        OnUi(Sub()
                 For Each box In AllControls(layoutForm).OfType(Of TextBox)().Where(Function(t) t.Name.StartsWith("TxtIF", StringComparison.OrdinalIgnoreCase))
                     box.Text = ""
                 Next
                 For Each pair In Layout
                     AllControls(layoutForm).First(Function(c) c.Name = pair.Key).Text = pair.Value
                 Next
                 AllControls(layoutForm).First(Function(c) c.Name = "TxtDefaultLocation").Text = folder
                 CType(AllControls(layoutForm).First(Function(c) c.Name = "ChkBoxDescription"), CheckBox).Checked = overrideDescription
             End Sub)
        Click(layoutForm, "BtnTFSave")
        Dim file = Path.Combine(folder, "invoices.csv")
        IO.File.WriteAllLines(file, {"Key,Account,Date,Format,Type,Number,Product,Qty,Price,Description,VatCode"}.Concat(lines))
        Return file
    End Function

    ''' <summary>Ticks the invoice box, and validates then imports the file as Next does.</summary>
    Private Shared Function Run(file As String) As (Validation As List(Of String()), Import As List(Of String()))
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        OnUi(Sub()
                 Dim box = CType(Member(form, "ChKBoxInvoice"), CheckBox)
                 box.Checked = False
                 box.Checked = True
             End Sub)
        SetText(form, "TxtFileToImport", file)
        CallMethod(form, "fvalidatefile")
        Dim validation = Rows(form, "dtValidation")
        Dim import As New List(Of String())
        If validation.Count = 0 Then
            CallMethod(form, "fImportFile")
            import = Rows(form, "dtImport")
        End If
        Return (validation, import)
    End Function

    ''' <summary>The stand-in's data file of the sample company, as the import left it (written on disconnect).</summary>
    Private Shared Function CompanyData() As XElement
        Dim sage = OnUi(Function() CType(Member(TestProgram.Main(), "TxtPathToCompanyFile"), Control).Text)
        Return XDocument.Load(sage & "/Company.000/ACCDATA/sdo-data.xml").Root
    End Function

    Private Shared Function Field(e As XElement, name As String) As Decimal
        Return Decimal.Parse(e.Element(name).Value, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Invoice(data As XElement, number As Integer) As XElement
        Return data.Elements("INVOICE").Single(Function(e) Field(e, "INVOICE_NUMBER") = number)
    End Function

    Private Shared Function Lines(data As XElement, number As Integer) As List(Of XElement)
        Return data.Elements("INVOICE_ITEM").Where(Function(e) Field(e, "INVOICE_NUMBER") = number).OrderBy(Function(e) Field(e, "ITEM_NUMBER")).ToList()
    End Function

    Private Shared Function Stock(data As XElement) As XElement
        Return data.Elements("STOCK").Single(Function(e) e.Element("STOCK_CODE").Value = Product)
    End Function

End Class
