' Checks that the main form's settings file round-trips. The first start writes bfImports.cfg with
' defaults that the form shows. Batch settings saved through Next come back in a new FrmObteTra;
' the password is stored differently from how it was typed, yet it is restored as typed, and a
' plainly stored password is still read. A customer file layout stored to an .FSTR file is
' restored through the open dialog, and Finally blocks put the shared file, tab and handler back.
Imports System.Reflection

Public Class SettingsTests

    <Fact>
    Public Sub FirstStartWritesTheDefaultSettings()
        Dim form = TestProgram.Main()
        Dim lines = File.ReadAllLines(ConfigFolder & "/bfImports.cfg")
        Assert.Equal({"Supplier", "Transaction", "30"}, lines.Skip(7).Take(3).ToArray())
        Assert.Equal("nCall", lines(16))
        Assert.Equal("Supplier", OnUi(Function() CType(Member(form, "TxtBoxSupplierFolder"), Control).Text))
    End Sub

    <Fact>
    Public Sub BatchSettingsComeBackOnTheNextStart()
        Dim form = TestProgram.Main()
        Dim wizard = CType(Member(form, "TabCtlWizard"), TabControl)
        Dim batchTab = CType(Member(form, "TabBatchImportRoutine"), TabPage)
        ' The file as it stood is kept so that Finally can write it back for later tests.
        Dim saved = OnUi(Function() File.ReadAllText(ConfigFolder & "/bfImports.cfg"))
        ' The batch tab is there once licensed; its Next (&Save) writes the settings.
        OnUi(Sub()
                 ' At start the wizard holds only the connect tab, so the batch tab is added and
                 ' selected for Next to act on it.
                 wizard.TabPages.Add(batchTab)
                 wizard.SelectedTab = batchTab
             End Sub)
        SetText(form, "TxtBoxImportPath", "/tmp/EllaZoImport")
        SetText(form, "TxtBoxInterval", "0.5")
        SetText(form, "TxtBoxStockFolder", "StockFiles")
        SetText(form, "MskTxtBoxSage50Password", "letmein")
        TakeMessages()
        Click(form, "BtnNext")
        Assert.Contains("Settings Saved", TakeMessages())
        Dim nextStart = OnUi(Function()
                                 ' A new instance, not the default one, so its Load reads the
                                 ' settings back from the file.
                                 Dim started As New EllaZo.FrmObteTra()
                                 started.Show()
                                 Return started
                             End Function)
        Try
            ' The password is kept protected, not as typed.
            Assert.NotEqual("letmein", File.ReadAllLines(ConfigFolder & "/bfImports.cfg")(3))
            Assert.Equal("/tmp/EllaZoImport", OnUi(Function() CType(Member(nextStart, "TxtBoxImportPath"), Control).Text))
            Assert.Equal("0.5", OnUi(Function() CType(Member(nextStart, "TxtBoxInterval"), Control).Text))
            Assert.Equal("StockFiles", OnUi(Function() CType(Member(nextStart, "TxtBoxStockFolder"), Control).Text))
            Assert.Equal("letmein", OnUi(Function() CType(Member(nextStart, "MskTxtBoxSage50Password"), Control).Text))
            ' A password that an earlier save kept as typed still comes back.
            Dim lines = File.ReadAllLines(ConfigFolder & "/bfImports.cfg")
            lines(3) = "letmein"
            File.WriteAllLines(ConfigFolder & "/bfImports.cfg", lines)
            Dim earlier = OnUi(Function() New EllaZo.FrmObteTra())
            OnUi(Sub() earlier.Show())
            Assert.Equal("letmein", OnUi(Function() CType(Member(earlier, "MskTxtBoxSage50Password"), Control).Text))
            OnUi(Sub() earlier.Dispose())
        Finally
            OnUi(Sub()
                     nextStart.Dispose()
                     ' Removing the tab again keeps the single-tab start that StartTests checks,
                     ' whatever order the tests run in.
                     wizard.TabPages.Remove(batchTab)
                 End Sub)
            File.WriteAllText(ConfigFolder & "/bfImports.cfg", saved)
        End Try
    End Sub

    <Fact>
    Public Sub StoredLayoutIsRestored()
        TestProgram.Main()
        Dim layout = OnUi(Function() New EllaZo.frmCustomerStructure())
        ' A clock-based name gives each run its own .FSTR file.
        Dim name = "Stored" & DateTime.Now.Ticks
        DialogHandler = Function(dialog)
                            Dim box = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                            ' Modal forms without a text box are left unhandled.
                            If box Is Nothing Then Return False
                            box.Text = name
                            dialog.DialogResult = DialogResult.OK
                            dialog.Close()
                            Return True
                        End Function
        Try
            SetText(layout, "TxtNoOfHeadingLines", "1")
            SetText(layout, "TxtCFSageAccountREf", "7")
            Click(layout, "BtnStoreToFile")
            Assert.True(File.Exists(ConfigFolder & "/" & name & ".FSTR"))
            ' The box is emptied so that only the restore can bring back the 7.
            SetText(layout, "TxtCFSageAccountREf", "")
            Dim main = CType(DefaultForm("FrmObteTra"), EllaZo.FrmObteTra)
            DialogHandler = Function(dialog)
                                ' Types the stored file's name into the dialog and presses Open.
                                Dim walk As Func(Of Control, IEnumerable(Of Control)) = Function(c) {c}.Concat(c.Controls.Cast(Of Control)().SelectMany(Function(child) walk(child)))
                                Dim all = walk(dialog).ToList()
                                all.OfType(Of ComboBox)().First(Function(c) c.Text = "*.FSTR").Text = name & ".FSTR"
                                CType(all.First(Function(c) TypeOf c Is Button AndAlso c.Text = "Open"), Button).PerformClick()
                                Return True
                            End Function
            Click(layout, "BtnRestoreFromFile")
            Assert.Equal("7", OnUi(Function() CType(Member(layout, "TxtCFSageAccountREf"), Control).Text))
        Finally
            ' The handler is cleared so that later tests' dialogs are not answered by it.
            DialogHandler = Nothing
            OnUi(Sub() layout.Dispose())
        End Try
    End Sub

End Class
