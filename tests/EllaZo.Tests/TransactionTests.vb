''' <summary>
''' Audit transaction import (fimporttransactionfile, FrmObteTra.ImportTransaction.vb) behind its validator
''' (fValidateTransactionFile), run as Next runs them on a layout saved through frmTransactionStructure.
''' </summary>
Public Class TransactionTests

    ' Columns of the test files: the layout below maps each box to its column.
    Private Const Heading As String = "Type,Account,Date,Reference,Nominal,Details,Net,TaxCode,Tax,Project,CostCode"
    ''' <summary>
    ''' Keys are text box names on the layout form and values are their 1-based columns in Heading,
    ''' so Type is column 1 and CostCode is column 11. TxtNoOfHeadingLines 1 makes the import skip
    ''' the Heading row that Run writes first.
    ''' </summary>
    Private Shared ReadOnly Layout As New Dictionary(Of String, String) From {
        {"TxtTFTransactionType", "1"}, {"TxtTFAccountREf", "2"}, {"TxtTFDate", "3"}, {"TxtTFTransactionReference", "4"},
        {"TxtTFNominalCode", "5"}, {"TxtTFDetails", "6"}, {"TxtTFNetAmount", "7"}, {"TxtTFTaxCode", "8"}, {"TxtTFTaxAmount", "9"},
        {"TxtTFProjectReference", "10"}, {"TxtTFCostCodeReference", "11"}, {"TxtNoOfHeadingLines", "1"}}

    ' References unique to this run, since the stand-in keeps every posting for the whole run.
    Private ReadOnly Id As String = Guid.NewGuid().ToString("N").Substring(0, 8)
    ''' <summary>
    ''' Run's dialog handler fills this with every text box of the totals form, keyed by box name.
    ''' It stays Nothing when that form never opens, and Run checks that against expectTotals.
    ''' </summary>
    Private Totals As Dictionary(Of String, String)
    ' The customer field that an account in the file names (ComboBoxAccountRefMapsTo), for the Hexa feature.
    Private MapsTo As String = ""

    ''' <summary>
    ''' The two SI lines share reference S{Id}, so they form one invoice of two splits. The JD and
    ''' JC lines share J{Id}.
    ''' </summary>
    <Fact>
    Public Sub InvoicesPaymentAndJournalValidateShowTotalsAndPost()
        Dim form = TestProgram.Main()
        ' Two lines of one sales invoice, the second without tax; the purchase invoice comes last.
        Dim result = Run(form, True,
            $"SI,CUST001,15/01/2025,S{Id},4000,Widgets,100.00,T1,20.00",
            $"SI,CUST001,15/01/2025,S{Id},4905,Carriage,10.00,T1,",
            $"BP,1200,17/01/2025,B{Id},4905,Postage,30.00,T0,",
            $"JD,,18/01/2025,J{Id},4905,Move,25.00,T9,",
            $"JC,,18/01/2025,J{Id},1200,Move,25.00,T9,",
            $"PI,SUPP001,16/01/2025,P{Id},5000,Stock,50.00,T1,10.00")
        ' The totals can only be compared once validation is clean. SI net is 100.00 + 10.00 =
        ' 110.00, while SI VAT shows only the file's 20.00, because the second line's tax cell is
        ' empty.
        Assert.Empty(result.Validation)
        ' The totals form shows the validated file's net and tax per type.
        Assert.Equal({"110.00", "20.00", "50.00", "10.00", "30.00", "25.00", "25.00"},
                     {"TxtSINET", "TxtSIVAT", "TxtPINET", "TxtPIVAT", "TxtBPNET", "TxtJD", "TxtJC"}.Select(Function(n) Totals(n)).ToArray())
        ' There is one message per type with its count, and the two SI lines count as one invoice.
        ' The messages come in type order, with PI first, not in file order.
        Assert.Equal({"Supplier Invoices Posted   1", "Customer Invoices Posted   1", "Bank Payments Posted  1",
                      "Nominal Journal Credits Posted  1", "Nominal Journal Debits Posted  1"},
                     result.Import.Select(Function(r) r(0)).ToArray())
        ' The fourth field of each import row gives its kind: ImportMessage here, ErrorMessage for
        ' a failed post. In the postings, the SI header totals 110 net and 22 tax (20 + 2), the
        ' bank payment's 1200 fills both ACCOUNT_REF and BANK_CODE, and each journal line with no
        ' account takes its nominal code as ACCOUNT_REF.
        Assert.All(result.Import, Sub(r) Assert.Equal("ImportMessage", r(3)))
        ' TYPE ACCOUNT BANK_CODE DATE NET TAX: splits NOMINAL NET TAX TAX_CODE; the missing tax is 10.00 at T1's 20%.
        Assert.Equal({$"1 CUST001  15/01/2025 S{Id} 110 22: 4000 100 20 1; 4905 10 2 1",
                      $"12 1200 1200 17/01/2025 B{Id} 30 0: 4905 30 0 0",
                      $"15 4905  18/01/2025 J{Id} 25 0: 4905 25 0 9",
                      $"16 1200  18/01/2025 J{Id} 25 0: 1200 25 0 9",
                      $"6 SUPP001  16/01/2025 P{Id} 50 10: 5000 50 10 1"},
                     Postings(form).ToArray())
    End Sub

    <Fact>
    Public Sub ValidationRefusesSalesReturn()
        ' A single SR line is run with expectTotals False, so the totals form must stay closed.
        Dim result = Run(TestProgram.Main(), False, $"SR,CUST001,15/01/2025,R{Id},4000,Return,10.00,T1,2.00")
        ' The refusal is a validation row whose message starts with the type and whose second
        ' field is "1".
        Assert.Contains(result.Validation, Function(r) r(0).StartsWith("Transaction Type SR  cannot be imported") AndAlso r(1) = "1")
        ' Because a validation row is present, Run returns before fImportFile, so the import list
        ' is empty.
        Assert.Empty(result.Import)
    End Sub

    <Fact>
    Public Sub ProjectAndCostCodeReachTheSplit()
        Dim form = TestProgram.Main()
        ' The company is chosen before connecting directly, so the workspace opens the same
        ' company that Run later imports into.
        TestProgram.UseSampleCompany(form)
        CallMethod(form, "SubConnectToSage50", "Test")
        ' The records are built on the UI thread through the form's workspace. The function
        ' returns "projectId costCodeId", the same shape Postings gives for those two split
        ' fields.
        Dim ids = OnUi(Function()
                           Dim project = form.oWS.CreateObject("Project")
                           project.Load("PR" & Id)
                           project.Reference = "PR" & Id
                           project.Name = "Test project"
                           Dim status = form.oWS.CreateObject("ProjectStatus")
                           status.Load(1)
                           project.Status = status
                           project.Update()
                           Dim cost = form.oWS.CreateObject("ProjectCostCode")
                           ' The cost code reference is C plus 6 characters of Id, which is 7
                           ' characters. The project reference is PR plus all 8.
                           cost.Load("C" & Id.Substring(0, 6))
                           cost.Reference = "C" & Id.Substring(0, 6)
                           cost.Description = "Test cost"
                           cost.Update()
                           Return CStr(project.ProjectID & " " & cost.CostCodeID)
                       End Function)
        ' The connection is closed before Run, which validates and imports through the program's
        ' own connection calls.
        CallMethod(form, "SubDisconnectFromSage50")
        ' Per Layout, the tenth column fills TxtTFProjectReference and the eleventh fills
        ' TxtTFCostCodeReference.
        Dim result = Run(form, True, $"PI,SUPP001,16/01/2025,P{Id},5000,Stock,50.00,T1,10.00,PR{Id},C{Id.Substring(0, 6)}")
        Assert.Empty(result.Validation)
        ' Given split fields, Postings returns one line per split, so the single PI split must
        ' carry exactly the created ids.
        Assert.Equal({ids}, Postings(form, "PROJECT_ID", "COST_CODE_ID").ToArray())
    End Sub

    <Fact>
    Public Sub WithHexaACustomerIsNamedByItsMappedField()
        Dim form = TestProgram.Main()
        ' "H" plus 7 characters of Id keeps the account at 8 characters.
        Dim account = "H" & Id.Substring(0, 7)
        TestProgram.UseSampleCompany(form)
        CallMethod(form, "SubConnectToSage50", "Test")
        OnUi(Sub()
                 Dim customer = form.oWS.CreateObject("SalesRecord")
                 customer.AddNew()
                 customer.Fields.Item("ACCOUNT_REF").Value = account
                 ' ANALYSIS_2 holds the value that the file uses in place of the account.
                 customer.Fields.Item("ANALYSIS_2").Value = "HX" & Id
                 customer.Update()
             End Sub)
        CallMethod(form, "SubDisconnectFromSage50")
        ' Run copies MapsTo into ComboBoxAccountRefMapsTo before saving the layout, so the file's
        ' account column is matched against Analysis2.
        MapsTo = "Analysis2"
        OnUi(Sub() form.bHexaFeatureActivated = True)
        Try
            ' The file names HX{Id}, never the account itself.
            Dim result = Run(form, True, $"SI,HX{Id},15/01/2025,S{Id},4000,Widgets,100.00,T1,20.00")
            Assert.Empty(result.Validation)
            ' The posting lands on the account whose Analysis2 matched, with the file's 100 net
            ' and 20 tax.
            Assert.Equal({$"1 {account}  15/01/2025 S{Id} 100 20: 4000 100 20 1"}, Postings(form).ToArray())
        Finally
            ' The flag is reset in Finally, so a failed assertion still leaves the feature off on
            ' the form.
            OnUi(Sub() form.bHexaFeatureActivated = False)
        End Try
    End Sub

    <Fact>
    Public Sub AFailedPostIsReportedAndTheRestStillPosts()
        ' The file is imported without validation, as if Sage had changed since: nominal 7777 does not exist.
        Dim result = Run(TestProgram.Main(), Nothing,
            $"PI,SUPP001,16/01/2025,P{Id},7777,Stock,50.00,T1,10.00",
            $"SC,CUST001,17/01/2025,C{Id},4000,Credit,5.00,T1,1.00")
        Assert.Equal({"Transaction Post failed Nominal code 7777 not found|2|Transaction Post Failed|ErrorMessage",
                      "Customer Credits Posted  1|||ImportMessage"},
                     result.Import.Select(Function(r) String.Join("|", r)).ToArray())
        ' The failed post is copied into dtValidation as well, even though Run cleared that table
        ' before importing.
        Assert.Equal({"Transaction Post failed Nominal code 7777 not found|2|Transaction Post Failed"},
                     result.Validation.Select(Function(r) String.Join("|", r)).ToArray())
        ' After the failure, the form's bvAlidatedok reads False.
        Assert.False(CBool(Member(TestProgram.Main(), "bvAlidatedok")))
    End Sub

    <Fact>
    Public Sub TheLayoutFormOpensOnAFreshInstall()
        TestProgram.Main()
        ' Deleting the layout file puts the program in the state of a fresh install.
        File.Delete(ConfigFolder & "/TFCFG.CII")
        ' The form is built on the UI thread. With no layout file present, its boxes start empty
        ' and it writes a new file.
        Dim layoutForm = OnUi(Function() New EllaZo.frmTransactionStructure())
        Assert.Equal("", OnUi(Function() CType(Member(layoutForm, "TxtTFTransactionType"), TextBox).Text))
        Assert.False(OnUi(Function() CType(Member(layoutForm, "ChkDuplicates"), CheckBox).Checked))
        ' The newly written file has 22 lines.
        Assert.Equal(22, File.ReadAllLines(ConfigFolder & "/TFCFG.CII").Length)
        ' The form is disposed on the UI thread that created it.
        OnUi(Sub() layoutForm.Dispose())
    End Sub

    ''' <summary>
    ''' Saves the layout as a user would and writes the file. With expectTotals set it validates
    ''' (reading the totals form if it opens) and imports when validation is clean, as Next does;
    ''' with Nothing it only imports.
    ''' </summary>
    Private Function Run(form As EllaZo.FrmObteTra, expectTotals As Boolean?, ParamArray lines() As String) As (Validation As List(Of String()), Import As List(Of String()))
        ' Each test uses one folder, named after its Id, for all its Run calls, and the CSV in it
        ' is overwritten each time.
        Dim folder = Path.Combine(Path.GetTempPath(), "trans-" & Id)
        Directory.CreateDirectory(folder)
        TestProgram.UseSampleCompany(form)
        Dim layoutForm = DefaultForm("frmTransactionStructure")
        OnUi(Sub()
                 ' Every text box is blanked first, so no value from an earlier Run or layout
                 ' survives. Layout then refills its own boxes.
                 For Each box In AllControls(layoutForm).OfType(Of TextBox)()
                     box.Text = ""
                 Next
                 For Each pair In Layout
                     AllControls(layoutForm).First(Function(c) c.Name = pair.Key).Text = pair.Value
                 Next
                 ' TxtDefaultLocation points at the run's folder.
                 AllControls(layoutForm).First(Function(c) c.Name = "TxtDefaultLocation").Text = folder
                 AllControls(layoutForm).First(Function(c) c.Name = "ComboBoxAccountRefMapsTo").Text = MapsTo
             End Sub)
        ' Saving must raise no message box. TakeMessages returns the queued messages and clears
        ' them.
        Click(layoutForm, "BtnTFSave")
        Assert.Empty(TakeMessages())
        Dim file = Path.Combine(folder, "transactions.csv")
        ' Every line carries all the columns, empty ones included.
        IO.File.WriteAllLines(file, {Heading}.Concat(lines.Select(Function(l) l & New String(","c, 10 - l.Count(Function(c) c = ","c)))))
        ' Unticking and then ticking makes the check box change state even when an earlier Run
        ' left it ticked, so the form reacts to the tick every time.
        OnUi(Sub()
                 Dim box = CType(Member(form, "ChKBoxTransimport"), CheckBox)
                 box.Checked = False
                 box.Checked = True
             End Sub)
        SetText(form, "TxtFileToImport", file)
        Dim validation As New List(Of String())
        ' When expectTotals is Nothing, validation is skipped altogether.
        If expectTotals.HasValue Then
            ' Totals is reset so that totals from an earlier Run in the same test cannot satisfy
            ' the check.
            Totals = Nothing
            ' The handler takes only FrmTransTotals: it copies the boxes and closes the form.
            ' Returning False leaves every other dialog to its default handling.
            DialogHandler = Function(f)
                                If f.GetType().Name <> "FrmTransTotals" Then Return False
                                Totals = AllControls(f).OfType(Of TextBox)().ToDictionary(Function(t) t.Name, Function(t) t.Text)
                                f.Close()
                                Return True
                            End Function
            Try
                CallMethod(form, "fvalidatefile")
            Finally
                ' The handler is cleared in Finally, so a validation that throws cannot leave it
                ' catching later dialogs.
                DialogHandler = Nothing
            End Try
            ' The totals form must open exactly when expected; for example, it must not open for
            ' the refused SR file.
            Assert.Equal(expectTotals.Value, Totals IsNot Nothing)
            validation = Rows(form, "dtValidation")
            ' If there is any validation row, Run stops here and returns an empty import list, as
            ' Next does.
            If validation.Count > 0 Then Return (validation, New List(Of String()))
        Else
            ' Without this, rows from an earlier validation would be mixed into the import's
            ' result.
            OnUi(Sub() CType(Member(form, "dtValidation"), DataTable).Clear())
        End If
        CallMethod(form, "fImportFile")
        ' Both tables are read after the import, because a failed post also writes to
        ' dtValidation.
        Return (Rows(form, "dtValidation"), Rows(form, "dtImport"))
    End Function

    ''' <summary>
    ''' This test's postings in the stand-in, in posting order: header TYPE, ACCOUNT_REF, BANK_CODE,
    ''' DATE, INV_REF, NET_AMOUNT, TAX_AMOUNT, then per split NOMINAL_CODE, NET_AMOUNT, TAX_AMOUNT,
    ''' TAX_CODE; or, given splitFields, only those fields of each split.
    ''' </summary>
    Private Function Postings(form As EllaZo.FrmObteTra, ParamArray splitFields() As String) As List(Of String)
        ' Postings connects under "Test" and disconnects at the end, so it is called only while
        ' the program is not already connected.
        CallMethod(form, "SubConnectToSage50", "Test")
        Dim found = OnUi(Function()
                             Dim all As New List(Of String)
                             Dim header = form.oWS.CreateObject("HeaderData")
                             Dim split = form.oWS.CreateObject("SplitData")
                             ' An empty header table gives an empty list.
                             If Not header.MoveFirst() Then Return all
                             Do
                                 ' Only headers whose INV_REF ends with this run's Id count, so
                                 ' postings from other runs or tests are ignored.
                                 If CStr(header.Fields.Item("INV_REF").Value).EndsWith(Id) Then
                                     Dim splits As New List(Of String)
                                     ' Splits are scanned again from the start for each header,
                                     ' matching HEADER_NUMBER to the header's RECORD_NUMBER, so a
                                     ' header's splits appear in table order.
                                     split.MoveFirst()
                                     Do
                                         If CInt(split.Fields.Item("HEADER_NUMBER").Value) = CInt(header.Fields.Item("RECORD_NUMBER").Value) Then
                                             ' The four default fields are used unless the caller
                                             ' names others.
                                             Dim names = If(splitFields.Length > 0, splitFields, {"NOMINAL_CODE", "NET_AMOUNT", "TAX_AMOUNT", "TAX_CODE"})
                                             splits.Add(String.Join(" ", names.Select(Function(n) CStr(split.Fields.Item(n).Value))))
                                         End If
                                     Loop While split.MoveNext()
                                     ' When split fields are given, headers are left out and each
                                     ' split becomes one line.
                                     If splitFields.Length > 0 Then
                                         all.AddRange(splits)
                                     Else
                                         ' Amounts come through CStr, giving 110 rather than
                                         ' 110.00, and DATE is formatted dd/MM/yyyy. An empty
                                         ' BANK_CODE leaves two spaces.
                                         all.Add(String.Join(" ", {"TYPE", "ACCOUNT_REF", "BANK_CODE"}.Select(Function(n) CStr(header.Fields.Item(n).Value))) & " " &
                                                 CDate(header.Fields.Item("DATE").Value).ToString("dd/MM/yyyy") & " " &
                                                 String.Join(" ", {"INV_REF", "NET_AMOUNT", "TAX_AMOUNT"}.Select(Function(n) CStr(header.Fields.Item(n).Value))) & ": " &
                                                 String.Join("; ", splits))
                                     End If
                                 End If
                             Loop While header.MoveNext()
                             Return all
                         End Function)
        CallMethod(form, "SubDisconnectFromSage50")
        Return found
    End Function

End Class
