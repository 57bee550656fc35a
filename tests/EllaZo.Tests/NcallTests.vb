''' <summary>
''' NCALL billing import (fimportNCALLFile, FrmObteTra.ImportNCALL.vb) and its JalmeTor form, feature 01
''' (fimportpa4youFile, FrmObteTra.ImportJalmeTor.vb), behind fvalidateNCALLFile, run as Next runs them on a
''' layout saved through frmNCALLStructure (and, for JalmeTor, a mapping saved through frmJalmeTor).
''' </summary>
Public Class NcallTests

    ' Every column box of the layout, in the order of the file's columns (column n is box n - 1).
    Private Shared ReadOnly Boxes As String() = {
        "TxtNFAccountRef", "TxtNFScheme", "TxtNFMonthlyFee", "TxtNFNAme", "TxtNFAddress1", "TxtNFAddress2", "TxtNFAddress3", "TxtNFAddress4",
        "TxtNFPostCode", "TxtNFStartDate", "TxtNFEndDate", "TxtNFBillingExtras", "TxtNFBillingExtrasTotal",
        "TxtNFCallsAnswered", "TxtNFCallsAnsweredIncluded", "TxtNFCallsAnsweredCharged", "TxtNFCallsAnsweredCostPerCall", "TxtNFCallsAnsweredTotalCostCharged",
        "TxtNFCallsPatched", "TxtNFCallsPatchedIncluded", "TxtNFCallsPatchedCharged", "TxtNFCallsPatchedCostPerCall", "TxtNFCallsPatchedTotalCharged",
        "TxtNFMessagesEmailed", "TxtNFMessagesEmailedIncluded", "TxtNFMessagesEmailedCharged", "TxtNFMessagesEmailedFCostPerMessageEmailed", "TxtNFMessagesEmailedTotalCostCharged",
        "TxtNFMessagesFaxed", "TxtNFMessagesFaxedIncluded", "TxtNFMessagesFaxedCharged", "TxtMessagesFaxedCostPerMsgFaxed", "TxtNFMessagesFaxedTotalCharge",
        "TxtNFMessagesTexted", "TxtNFMessagesTextedIncluded", "TxtNFMessagesTextedCharged", "TxtNFMessagesTexgtedCostPerMessageTexted", "TxtNFMessagesTextedTotalCostMessageTexted",
        "TxtNFMessagesRelayed", "TxtNFMessagesRelayedIncluded", "TxtMessagesRelayedCharged", "TxtNFMessagesRelayedCostPer", "TxtNFMessagesRelayedTotalCost",
        "TxtNFOOH", "TxtNFOOHIncluded", "TxtNFOOHCharged", "TxtNFOOHCostPer", "TxtNFOOHTotalCharged",
        "TxtNFOutgoingCalls", "TxtNFOutgoingIncluded", "TxtNFOutgoingCharged", "TxtNFOutgoingCostPerCall", "TxtNFOutgoingTotalCharged",
        "TxtUD1", "txtUD2", "TxtUD3", "txtIncluded", "TxtPaged"}

    ' Customers and stock items of this class, added to the sample company by SelectSampleCompany.
    Private Const Customer1 As String = "NCALL01", Customer2 As String = "NCALL02", Stock1 As String = "NCGOLD", Stock2 As String = "NCSILVER"

    ''' <summary>
    ''' Run ticks only ChkBoxNCALL of these and clears the rest, so validation and import take the
    ''' NCALL path whatever earlier tests left checked.
    ''' </summary>
    Private Shared ReadOnly TypeBoxes As String() = {"ChKBoxTransimport", "ChkBoxSupplier", "ChkBoxCustomer", "ChkBoxStock", "ChkBoxBOM", "ChkBoxSalesOrder",
        "ChkBoxPurchaseOrder", "ChKBoxInvoice", "ChkBoxDirectDebit", "ChkBoxNCALL", "ChkBoxBelvelia", "ChkBoxPriceList", "ChkBoxPriceListLinkCustomers"}

    <Fact>
    Public Sub NcallFileOfTwoCustomersImportsOneInvoiceEach()
        ' Each Line sets only the named columns; the other numbers stay 0 and the period is March
        ' 2024.
        Dim result = Run("ncall",
            Line(("TxtNFAccountRef", Customer1), ("TxtNFScheme", Stock1), ("TxtNFMonthlyFee", "25"), ("TxtNFNAme", "Answer Desk"), ("TxtNFPostCode", "AB1 2CD"),
                 ("TxtNFBillingExtras", "Diary;Fax"), ("TxtNFBillingExtrasTotal", "7.50"),
                 ("TxtNFCallsAnswered", "120"), ("TxtNFCallsAnsweredIncluded", "100"), ("TxtNFCallsAnsweredCharged", "20"), ("TxtNFCallsAnsweredCostPerCall", "0.40"), ("TxtNFCallsAnsweredTotalCostCharged", "8.00"),
                 ("TxtNFMessagesFaxed", "2"), ("TxtNFMessagesFaxedCharged", "2"), ("TxtMessagesFaxedCostPerMsgFaxed", "0.50")),
            Line(("TxtNFAccountRef", Customer2), ("TxtNFScheme", Stock2), ("TxtNFMonthlyFee", "40"),
                 ("TxtNFMessagesTexted", "5"), ("TxtNFMessagesTextedCharged", "5"), ("TxtNFMessagesTextedTotalCostMessageTexted", "1.25"),
                 ("TxtNFMessagesRelayed", "3"), ("TxtMessagesRelayedCharged", "3"), ("TxtNFMessagesRelayedCostPer", "0.20")))

        Assert.Empty(result.Validation)
        Assert.DoesNotContain(result.Import, Function(r) r(3) = "ErrorMessage")
        Dim posted = result.Import.Where(Function(r) r(0).StartsWith("Invoice ") AndAlso r(0).Contains("Posted")).ToList()
        Assert.Equal({Customer1, Customer2}, posted.Select(Function(r) r(1)).ToArray())
        Assert.Equal({"2", "3"}, posted.Select(Function(r) r(2)).ToArray())

        Dim first = InvoiceLines(posted(0)(0))
        ' Expected: the scheme's code at the monthly fee, then an S1 line per charged item; calls
        ' answered keep their total 8, faxed has no total so 2 × 0.50 = 1, texted keeps 1.25,
        ' relayed 3 × 0.20 = 0.6.
        Assert.Equal({Customer1 & " 2024-03-01", $"{Stock1}|1|25", "S1|Calls Answered|20|8", "S1|Messages Faxed|2|1", "S1|Billing extras Diary;Fax|1|7.5"}, first)
        Assert.Equal({Customer2 & " 2024-03-01", $"{Stock2}|1|40", "S1|Messages Texted|5|1.25", "S1|Messages Relayed|3|0.6"}, InvoiceLines(posted(1)(0)))
    End Sub

    <Fact>
    Public Sub NcallValidationRejectsUnknownAccountAndUnpricedCharges()
        Dim result = Run("ncall",
            Line(("TxtNFAccountRef", "NOSUCH"), ("TxtNFScheme", Stock1), ("TxtNFMonthlyFee", "25")),
            Line(("TxtNFAccountRef", Customer1), ("TxtNFScheme", Stock1), ("TxtNFMonthlyFee", "25"), ("TxtMessagesRelayedCharged", "3")))

        Assert.Contains(result.Validation, Function(r) r(0).StartsWith("Customer Account Ref does not exist in Sage 50") AndAlso r(1) = "2")
        Assert.Contains(result.Validation, Function(r) r(0).StartsWith("Messages relayed charged supplied but no price found") AndAlso r(1) = "3")
        Assert.Empty(result.Import)
    End Sub

    <Fact>
    Public Sub JalmeTorFileOfTwoClientsImportsOneInvoicePerClientAndDate()
        Dim form = TestProgram.Main()
        ' The feature string is saved, set to "01" on the UI thread to reach the JalmeTor import,
        ' and restored in Finally.
        Dim features = CStr(Member(form, "Strfeatures"))
        Try
            OnUi(Sub() form.Strfeatures = "01")
            ' The company must hold this class's customers and stock before the mapping and the
            ' file refer to them.
            SelectSampleCompany(form)
            SaveJalmeTorMapping({Stock1, Stock2})
            Dim result = Run("jalmetor",
                Line(("TxtNFAccountRef", Customer1), ("TxtNFScheme", "Gold"), ("TxtNFMonthlyFee", "25"), ("TxtNFStartDate", "01/03/2024"),
                     ("TxtNFCallsAnswered", "120"), ("TxtNFCallsAnsweredIncluded", "100"), ("TxtNFCallsAnsweredCharged", "20"), ("TxtNFCallsAnsweredCostPerCall", "0.40"),
                     ("TxtNFBillingExtras", "Diary;Fax;Sms"), ("TxtNFBillingExtrasTotal", "5.00")),
                Line(("TxtNFAccountRef", Customer1), ("TxtNFScheme", "Blank"), ("TxtNFStartDate", "01/03/2024"),
                     ("TxtNFCallsAnsweredCharged", "5"), ("TxtNFCallsAnsweredCostPerCall", "0.40")),
                Line(("TxtNFAccountRef", Customer1), ("TxtNFScheme", "Gold"), ("TxtNFMonthlyFee", "25"), ("TxtNFStartDate", "01/04/2024")),
                Line(("TxtNFAccountRef", Customer2), ("TxtNFScheme", "Silver"), ("TxtNFMonthlyFee", "40"), ("TxtNFStartDate", "01/03/2024")))

            Assert.Empty(result.Validation)
            Assert.DoesNotContain(result.Import, Function(r) r(3) = "ErrorMessage")
            Dim posted = result.Import.Where(Function(r) r(0).StartsWith("Invoice ") AndAlso r(0).Contains("Posted")).ToList()
            Assert.Equal({Customer1 & "|2", Customer1 & "|4", Customer2 & "|5"}, posted.Select(Function(r) r(1) & "|" & r(2)).ToArray())

            ' Gold maps to Stock1 with calls answered on Stock2, each extra to its own code, and the
            ' Blank row adds its calls answered to the Gold invoice of the same client and date.
            Assert.Equal({Customer1 & " 2024-03-01", $"{Stock1}|1|25", $"{Stock2}|20|8", $"{Stock1}|1|1.67", $"{Stock2}|1|1.67", $"{Stock1}|1|1.66", $"{Stock2}|5|2"},
                         InvoiceLines(posted(0)(0)))
            ' The April row carries only the Gold fee on Stock1.
            Assert.Equal({Customer1 & " 2024-04-01", $"{Stock1}|1|25"}, InvoiceLines(posted(1)(0)))
            Assert.Equal({Customer2 & " 2024-03-01", $"{Stock2}|1|40"}, InvoiceLines(posted(2)(0)))
        Finally
            OnUi(Sub() form.Strfeatures = features)
        End Try
    End Sub

    ' Columns of text; every other column is a number.
    Private Shared ReadOnly TextBoxes As String() = {"TxtNFNAme", "TxtNFAddress1", "TxtNFAddress2", "TxtNFAddress3", "TxtNFAddress4", "TxtNFPostCode",
        "TxtNFBillingExtras", "TxtUD1", "txtUD2", "TxtUD3", "txtIncluded", "TxtPaged"}

    ''' <summary>A file line: the given columns, a March 2024 period, no text and 0 in every other number.</summary>
    Private Shared Function Line(ParamArray values() As (Box As String, Value As String)) As String
        ' Text columns start blank and numbers at 0; the dates are set next, and given values
        ' overwrite any default, so a given TxtNFStartDate replaces 01/03/2024.
        Dim fields = Boxes.Select(Function(b) If(TextBoxes.Contains(b), "", "0")).ToArray()
        fields(Array.IndexOf(Boxes, "TxtNFStartDate")) = "01/03/2024"
        fields(Array.IndexOf(Boxes, "TxtNFEndDate")) = "31/03/2024"
        For Each v In values
            ' A box name missing from Boxes gives index -1 and the assignment throws.
            fields(Array.IndexOf(Boxes, v.Box)) = v.Value
        Next
        ' Values are joined unquoted, so each must be free of commas to keep its column.
        Return String.Join(",", fields)
    End Function

    ''' <summary>Saves the layout as a user would, writes the file, and validates then imports as Next does.</summary>
    Private Shared Function Run(name As String, ParamArray lines() As String) As (Validation As List(Of String()), Import As List(Of String()))
        Dim form = TestProgram.Main()
        TakeMessages()
        Dim folder = Path.Combine(Path.GetTempPath(), name & "-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' The structure form is created directly rather than through its button, and each box gets
        ' its 1-based position, so Boxes(i) reads column i + 1.
        Dim layout = OnUi(Function() New EllaZo.frmNCALLStructure())
        OnUi(Sub()
                 For i = 0 To Boxes.Length - 1
                     SetBox(layout, Boxes(i), CStr(i + 1))
                 Next
                 SetBox(layout, "TxtNoOfHeadingLines", "1")
                 SetBox(layout, "TxtDefaultLocation", folder)
             End Sub)
        Click(layout, "BtnTFSave")
        Dim file = Path.Combine(folder, name & ".csv")
        ' The header line is the box names; the heading count of 1 set above makes validation and
        ' import skip it.
        IO.File.WriteAllLines(file, {String.Join(",", Boxes)}.Concat(lines))
        SelectSampleCompany(form)
        OnUi(Sub()
                 For Each box In TypeBoxes
                     ' Exactly one import type ends up ticked.
                     CType(Member(form, box), CheckBox).Checked = (box = "ChkBoxNCALL")
                 Next
             End Sub)
        SetText(form, "TxtFileToImport", file)
        CallMethod(form, "fvalidatefile")
        Dim validation = Rows(form, "dtValidation")
        Dim import As New List(Of String())
        ' Import runs only on a clean validation; otherwise the import list stays empty.
        If validation.Count = 0 Then
            CallMethod(form, "fImportFile")
            import = Rows(form, "dtImport")
        End If
        ' No message may appear during the whole run; any collected message fails the test.
        Assert.Empty(TakeMessages())
        Return (validation, import)
    End Function

    ''' <summary>
    ''' Saves a JalmeTor mapping through frmJalmeTor as a user would: schemes Gold (fee on codes(0),
    ''' calls answered on codes(1)) and Silver (fee on codes(1)), extras Diary, Fax and Sms, and the
    ''' one Calls Patched row the form requires.
    ''' </summary>
    Private Shared Sub SaveJalmeTorMapping(codes() As String)
        Dim folder = Path.Combine(Path.GetTempPath(), "jalmetor-map-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim mapping = OnUi(Function()
                               Dim f As New EllaZo.frmJalmeTor()
                               ' Shown so that Save hiding it can be checked below through
                               ' Visible.
                               f.Show()
                               Return f
                           End Function)
        Dim grid = CType(Member(mapping, "DataGridViewSagenCallMapping"), DataGridView)
        Dim schemes = CType(Member(mapping, "DataGridViewSchemeSageMapping"), DataGridView)
        OnUi(Sub()
                 ' Both grids start empty so only the rows below count.
                 grid.Rows.Clear()
                 schemes.Rows.Clear()
                 SetBox(mapping, "TxtNoOfHeadingLines", "1")
                 SetBox(mapping, "TxtDefaultLocation", folder)
                 ' Each row is index, stock code, an empty cell, the mapping kind and the nCall
                 ' name; Gold, Diary and Sms map to codes(0), Silver, Fax and Patched to codes(1).
                 For Each row In {({"1", codes(0), "", "Scheme", "Gold"}), ({"2", codes(1), "", "Scheme", "Silver"}), ({"3", codes(0), "", "Billing Extra", "Diary"}),
                                  ({"4", codes(1), "", "Billing Extra", "Fax"}), ({"5", codes(0), "", "Billing Extra", "Sms"}), ({"6", codes(1), "", "Calls Patched", "Patched"})}
                     grid.Rows.Add(row.Cast(Of Object)().ToArray())
                 Next
             End Sub)
        ' Leaving the nCall code cell of a scheme row adds that scheme to the calls-answered grid.
        For r = 0 To 1
            ' Rows added in code are never left by a user, so the cell handler is called directly
            ' for column 4 of rows 0 and 1; it fills the scheme grid rows written just below.
            CallMethod(mapping, "DataGridViewSagenCallMapping_CellValidated", grid, New DataGridViewCellEventArgs(4, r))
        Next
        ' The calls-answered code is picked for each scheme: Gold's on codes(1), Silver's on codes(0).
        OnUi(Sub()
                 ' Column 3 of the scheme grid holds the calls-answered code; rows 0 and 1 exist
                 ' only because of the handler calls above.
                 schemes.Rows(0).Cells(3).Value = codes(1)
                 schemes.Rows(1).Cells(3).Value = codes(0)
             End Sub)
        Click(mapping, "BtnPASave")
        ' A hidden form and the mapping file in the chosen folder show that Save succeeded.
        Assert.False(OnUi(Function() mapping.Visible))
        Assert.True(IO.File.Exists(Path.Combine(folder, "nCallMapping.xml")))
    End Sub

    ''' <summary>Selects the sample company and adds this class's customers and stock items to it when missing.</summary>
    Private Shared Sub SelectSampleCompany(form As EllaZo.FrmObteTra)
        UseSampleCompany(form)
        CallMethod(form, "SubConnectToSage50", "Test")
        OnUi(Sub()
                 For Each code In {Customer1, Customer2, Stock1, Stock2}
                     ' Customer codes start with NCALL; NCGOLD and NCSILVER start with NC only, so
                     ' they take the stock record path.
                     Dim customer = code.StartsWith("NCALL")
                     Dim r = form.oWS.CreateObject(If(customer, "SalesRecord", "StockRecord"))
                     r.Fields.Item(If(customer, "ACCOUNT_REF", "STOCK_CODE")).Value = code
                     ' Find(False) looks up by the key set just above, and a record is added only
                     ' when that fails, so repeated runs reuse existing ones; the key is set again
                     ' after AddNew, which begins a fresh record.
                     If r.Find(False) = False Then
                         r.AddNew()
                         r.Fields.Item(If(customer, "ACCOUNT_REF", "STOCK_CODE")).Value = code
                         r.Fields.Item(If(customer, "NAME", "DESCRIPTION")).Value = code & " for NCALL"
                         r.Fields.Item(If(customer, "DEF_NOM_CODE", "NOMINAL_CODE")).Value = "4000"
                         ' Nominal 4000 and tax code 1 are written alike to a customer's defaults
                         ' or a stock record.
                         r.Fields.Item(If(customer, "DEF_TAX_CODE", "TAX_CODE")).Value = 1
                         r.Update()
                     End If
                 Next
             End Sub)
        CallMethod(form, "SubDisconnectFromSage50")
    End Sub

    ''' <summary>
    ''' The posted invoice named in a grid status ("Invoice n Posted") as the stand-in holds it: its
    ''' account and date, then each line as code|qty|net, with the description after a non-stock code.
    ''' </summary>
    Private Shared Function InvoiceLines(status As String) As String()
        ' The number is the second space-separated word, so "Invoice 12 Posted" gives "12".
        Dim number = status.Split(" "c)(1)
        Dim folder = OnUi(Function() CType(Member(TestProgram.Main(), "TxtPathToCompanyFile"), Control).Text)
        Dim data As New Xml.XmlDocument()
        ' Read from the company data file under the path shown in TxtPathToCompanyFile, as the
        ' import left it.
        data.Load(Path.Combine(folder, "Company.000", "ACCDATA", "sdo-data.xml"))
        Dim invoice = data.SelectSingleNode($"/SdoData/INVOICE[INVOICE_NUMBER='{number}']")
        ' Amounts parse with the invariant culture and print with 0.##, so 8.00 gives 8, 7.50
        ' gives 7.5 and 1.666 gives 1.67.
        Dim amount = Function(e As Xml.XmlNode, f As String) Decimal.Parse(e(f).InnerText, Globalization.CultureInfo.InvariantCulture).ToString("0.##")
        Return {invoice("ACCOUNT_REF").InnerText & " " & invoice("INVOICE_DATE").InnerText}.Concat(
            data.SelectNodes($"/SdoData/INVOICE_ITEM[INVOICE_NUMBER='{number}']").Cast(Of Xml.XmlNode)().Select(
                Function(e) e("STOCK_CODE").InnerText & If({"S1", ""}.Contains(e("STOCK_CODE").InnerText), "|" & e("DESCRIPTION").InnerText, "") &
                            "|" & amount(e, "QTY_ORDER") & "|" & amount(e, "NET_AMOUNT"))).ToArray()
    End Function

    Private Shared Sub SetBox(parent As Control, name As String, text As String)
        ' First throws when no control has that name, so a misspelt box fails the test at once.
        AllControls(parent).First(Function(c) c.Name = name).Text = text
    End Sub

End Class
