''' <summary>
''' Checks the first start: the main form is visible on its connect tab as the only tab, the splash
''' thread finishes and its form is hidden, and no message box appeared.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ProgramStartsOnTheConnectTab()
        Dim form = TestProgram.Main()
        Dim wizard = CType(Member(form, "TabCtlWizard"), TabControl)
        Assert.True(OnUi(Function() form.Visible))
        Assert.Equal("TabConnect", OnUi(Function() wizard.SelectedTab.Name))
        Assert.Equal(1, OnUi(Function() wizard.TabPages.Count))
        Dim splashThread = CType(Member(form, "threadSP"), System.Threading.Thread)
        Assert.True(WaitFor(Function() Not splashThread.IsAlive))
        Assert.False(OnUi(Function() CType(Member(form, "splash"), Form).Visible))
        Assert.Empty(TakeMessages())
    End Sub

End Class
