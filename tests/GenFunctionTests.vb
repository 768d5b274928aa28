Imports Cylaza.Mediware.CAS.Core

Public Class GenFunctionTests
    <Fact>
    Public Sub ConvertToDateReadsOnlyThePagesTwoFormats()
        Dim value As DateTime
        Dim fun As New GenFunction
        ' Both separators parse to the same day.
        Assert.True(fun.ConvertToDate("03/11/2026", value))
        Assert.Equal(New DateTime(2026, 11, 3), value)
        Assert.True(fun.ConvertToDate("03-11-2026", value))
        Assert.Equal(New DateTime(2026, 11, 3), value)
        Assert.False(fun.ConvertToDate("2026-11-03", value))
        ' A day the calendar lacks fails rather than rolling over into the next month.
        Assert.False(fun.ConvertToDate("31/02/2026", value))
        Assert.False(fun.ConvertToDate("", value))
    End Sub

    <Fact>
    Public Sub GetDateStringGivesNothingForNoDate()
        Dim fun As New GenFunction
        Assert.Equal("", fun.GetDateString(DBNull.Value, "dd/MM/yyyy"))
        Assert.Equal("", fun.GetDateString(Nothing, "dd/MM/yyyy"))
        ' hh with tt gives 12-hour time with PM under InvariantCulture.
        Assert.Equal("03/11/2026 02:05:00 PM", fun.GetDateString(New DateTime(2026, 11, 3, 14, 5, 0), "dd/MM/yyyy hh:mm:ss tt"))
    End Sub
End Class
