''' <summary>
''' Opens the About dialog through the main form's LinkLabel4 and checks that its version label
''' reads "Version " followed by the program assembly's version. The handler reads the label and
''' presses OK; it is cleared in Finally so it catches no later dialog.
''' </summary>
Public Class AboutTests

    <Fact>
    Public Sub AboutLinkShowsTheVersion()
        Dim form = TestProgram.Main()
        Dim shown As String = Nothing
        DialogHandler = Function(dialog)
                            If Not TypeOf dialog Is EllaZo.FrmAbout Then Return False
                            shown = CType(Member(dialog, "LblVersion"), Control).Text
                            Click(dialog, "BtnOK")
                            Return True
                        End Function
        Try
            Click(form, "LinkLabel4")
        Finally
            DialogHandler = Nothing
        End Try
        Assert.Equal("Version " & GetType(EllaZo.FrmObteTra).Assembly.GetName().Version.ToString(), shown)
    End Sub

End Class
