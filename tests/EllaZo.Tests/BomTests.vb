''' <summary>
''' Bill of materials: a layout saved through frmBOMStructure, a file checked by fValidateBOMFile
''' and imported by fimportBOMFile into the components of the parent stock records.
''' </summary>
Public Class BomTests
    Implements IDisposable

    Private ReadOnly CsvFile As String = Path.Combine(Path.GetTempPath(), "bom-" & Guid.NewGuid().ToString("N") & ".csv")

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(CsvFile)
    End Sub

    ''' <summary>Saves the layout: parent in column 1, components 1 and 2 in columns 2-5, one heading line.</summary>
    Private Shared Sub SaveLayout()
        Dim layout = DefaultForm("frmBOMStructure")
        OnUi(Sub()
                 For Each box In AllControls(layout).OfType(Of TextBox)()
                     box.Text = ""
                 Next
             End Sub)
        For Each pair In {"TxtNoOfHeadingLines=1", "TxtBFProductCode=1", "TxtBF1ProductCode=2", "TxtBF1Qty=3", "TxtBF2PRoductCode=4", "TxtBF2Qty=5", "TxtDefaultLocation=" & Path.GetTempPath()}
            SetText(layout, pair.Split("="c)(0), pair.Substring(pair.IndexOf("="c) + 1))
        Next
        Click(layout, "BtnBFSave")
        Assert.Empty(TakeMessages())
    End Sub

    ''' <summary>Ticks only the BOM box and names the file, as the user does on the wizard.</summary>
    Private Function Prepare(ParamArray lines() As String) As EllaZo.FrmObteTra
        Dim form = TestProgram.Main()
        SaveLayout()
        File.WriteAllLines(CsvFile, {"Parent,Code1,Qty1,Code2,Qty2"}.Concat(lines))
        UseSampleCompany(form)
        Dim box = CType(Member(form, "ChkBoxBOM"), CheckBox)
        OnUi(Sub()
                 box.Checked = False
                 box.Checked = True
             End Sub)
        SetText(form, "TxtFileToImport", CsvFile)
        Return form
    End Function

    Private Shared Function Rows(table As DataTable) As String()
        Return OnUi(Function() table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Take(3).Select(Function(v) Trim(CStr(v))))).ToArray())
    End Function

    ''' <summary>Runs f on the program's workspace, connected to the sample company as the program connects.</summary>
    Private Shared Function WithSage(Of T)(f As Func(Of Object, T)) As T
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        CallMethod(form, "SubConnectToSage50", "Test")
        Try
            Dim ws = Member(form, "oWS")
            Return OnUi(Function() f(ws))
        Finally
            CallMethod(form, "SubDisconnectFromSage50")
        End Try
    End Function

    ''' <summary>Test setup: adds the stock items that are not there yet.</summary>
    Private Shared Sub AddStockItems(ParamArray codes() As String)
        WithSage(Function(ws)
                     Dim stock = ws.CreateObject("StockRecord")
                     For Each code In codes
                         stock.Fields.Item("STOCK_CODE").Value = code
                         If Not stock.Find(False) Then
                             stock.AddNew()
                             stock.Fields.Item("STOCK_CODE").Value = code
                             stock.Fields.Item("DESCRIPTION").Value = code & " item"
                             Assert.True(stock.Update())
                         End If
                     Next
                     Return True
                 End Function)
    End Sub

    ''' <summary>Code and quantity of the first count components of a stock item, as Sage holds them.</summary>
    Private Shared Function Components(code As String, count As Integer) As String()
        Return WithSage(Function(ws)
                            Dim stock = ws.CreateObject("StockRecord")
                            stock.Fields.Item("STOCK_CODE").Value = code
                            Assert.True(stock.Find(False))
                            Return Enumerable.Range(1, count).SelectMany(Function(n) {CStr(stock.Fields.Item("COMPONENT_CODE_" & n).Value), CStr(Val(CStr(stock.Fields.Item("COMPONENT_QTY_" & n).Value)))}).ToArray()
                        End Function)
    End Function

    <Fact>
    Public Sub BomFileValidatesAndSetsTheComponentsOfEachParent()
        AddStockItems("BOMP1", "BOMP2", "BOMC1", "BOMC2", "BOMC3")
        ' The second line is shorter: it must not take on the first line's second component.
        Dim form = Prepare("BOMP1,BOMC1,2,BOMC2,3", "BOMP2,BOMC3,1.5")
        Dim validation = CType(Member(form, "dtValidation"), DataTable)
        Dim import = CType(Member(form, "dtImport"), DataTable)

        CallMethod(form, "fvalidatefile")
        Assert.Empty(Rows(validation))
        CallMethod(form, "fImportFile")

        Assert.Equal({"BOM updated|BOMP1|BOMP1 item", "BOM updated|BOMP2|BOMP2 item"}, Rows(import))
        Assert.Equal(2, OnUi(Function() CType(Member(form, "DataGridImport"), DataGridView).Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow)))
        Assert.Empty(Rows(validation))
        Assert.Equal({"BOMC1", "2", "BOMC2", "3"}, Components("BOMP1", 2))
        Assert.Equal({"BOMC3", "1.5", "", "0"}, Components("BOMP2", 2))
        Assert.Empty(TakeMessages())
    End Sub

    <Fact>
    Public Sub UnknownCodesFailValidationAndAMissingParentIsLoggedOnImport()
        AddStockItems("BOMP1", "BOMC1")
        Dim form = Prepare("BOMP1,NOSUCHBOM,1,,", "NOSUCHPARENT,BOMC1,1,,", "BOMP1,BOMC1,4,,")
        Dim validation = CType(Member(form, "dtValidation"), DataTable)
        Dim import = CType(Member(form, "dtImport"), DataTable)

        CallMethod(form, "fvalidatefile")
        Assert.Equal({"Stock code 1 does not exist in Sage 50|2|2", "Stock code does not exist in Sage 50|3|1"}, Rows(validation))
        Assert.False(CBool(Member(form, "bvAlidatedok")))

        ' Imported all the same, the unknown parent is an error row and the other lines still go in.
        CallMethod(form, "fImportFile")
        Dim imported = Rows(import)
        Assert.Equal(3, imported.Length)
        Assert.Equal("Stock code does not exist in Sage 50|3|1", imported(1))
        Assert.Equal("BOM updated|BOMP1|BOMP1 item", imported(2))
        Assert.Equal({"BOMC1", "4"}, Components("BOMP1", 1))
        Assert.False(CBool(Member(form, "bvAlidatedok")))
        Assert.Empty(TakeMessages())
    End Sub

End Class
