''' <summary>
''' The shared line and value helpers that every validator and importer rests on
''' (FrmObteTra.ResultRows.vb and FrmObteTra.Helpers.vb).
''' </summary>
Public Class HelperTests

    ''' <summary>
    ''' Calls the form's ParseCommasInQuotes by name on the form TestProgram.Main returns, and
    ''' converts the result to String for comparison.
    ''' </summary>
    Private Shared Function Parse(line As String) As String
        Return CStr(CallMethod(TestProgram.Main(), "ParseCommasInQuotes", line))
    End Function

    <Fact>
    Public Sub CommasInsideQuotesAreDroppedAndQuotesRemoved()
        ' A comma inside quotes is dropped rather than kept as a field break, so "1,000" becomes
        ' 1000 and the line keeps three fields.
        Assert.Equal("a,1000,b", Parse("a,""1,000"",b"))
        Assert.Equal("xy,b", Parse("""x,y"",b"))
        ' A doubled quote inside a quoted field leaves one literal quote, and an empty quoted pair
        ' leaves an empty field.
        Assert.Equal("x,a""b,y", Parse("x,""a""""b"",y"))
        Assert.Equal("a,,b", Parse("a,"""",b"))
        Assert.Equal("plain,line,3", Parse("plain,line,3"))
    End Sub

    <Fact>
    Public Sub QuotedLastFieldLosesBothQuotes()
        ' Spreadsheets quote every text field, the last one of the line too.
        Assert.Equal("A001,Customer One", Parse("""A001"",""Customer One"""))
        ' An empty quoted last field still keeps the comma before it.
        Assert.Equal("a,", Parse("a,"""""))
    End Sub

    <Fact>
    Public Sub CompactDatesBecomeSlashedAndBadDatesNothing()
        Dim form = TestProgram.Main()
        ' Six digits read as DDMMYY, so 24 gives 2024; eight digits read as DDMMYYYY; an already
        ' slashed date passes through.
        Assert.Equal("31/01/2024", CallMethod(form, "ReturnValidDate", "310124"))
        Assert.Equal("31/01/2024", CallMethod(form, "ReturnValidDate", "31012024"))
        Assert.Equal("25/12/2030", CallMethod(form, "ReturnValidDate", "25/12/2030"))
        ' Day 32 and 31 February both give Nothing, and 29 February passes in 2024 but not in
        ' 2023.
        Assert.Null(CallMethod(form, "ReturnValidDate", "32012024"))
        Assert.Null(CallMethod(form, "ReturnValidDate", "310224"))
        Assert.True(CBool(CallMethod(form, "IsValidDate", "29022024")))
        Assert.False(CBool(CallMethod(form, "IsValidDate", "29022023")))
    End Sub

    <Fact>
    Public Sub UtrFailsOnlyWhenTheCheckDigitIsWrong()
        Dim form = TestProgram.Main()
        ' The table is cleared first so the row count reflects only the two calls below.
        Dim validation = CType(Member(form, "dtValidation"), DataTable)
        OnUi(Sub() validation.Clear())
        CallMethod(form, "SubCheckUTR", "1123456789", "4", "7")
        Assert.Equal(0, OnUi(Function() validation.Rows.Count))
        ' This number differs only in its first digit and fails; the row carries the message, then
        ' the two trailing arguments unchanged.
        CallMethod(form, "SubCheckUTR", "2123456789", "4", "7")
        Dim row = OnUi(Function() validation.Rows(0).ItemArray)
        Assert.Equal({"UTR validation failed on 2123456789", "4", "7"}, row.Select(Function(v) CStr(v)).ToArray())
        ' Cleared again so later tests reading dtValidation do not see this row.
        OnUi(Sub() validation.Clear())
    End Sub

End Class
