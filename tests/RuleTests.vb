Imports GarlaRen

''' <summary>Rules the jobs rest on that need no database.</summary>
Public Class RuleTests
    <Fact>
    Public Sub SpecialCharactersAreRefused()
        Using boxes As New MessageBoxes()
            ' Plain text passes. An apostrophe or a # is refused, with a box naming the field.
            Assert.True(PMMain.TextboxEintrag("Neubau", "Bezeichnung"))
            Assert.False(PMMain.TextboxEintrag("O'Neil", "Bezeichnung"))
            Assert.False(PMMain.TextboxEintrag("Nr#1", "Bezeichnung"))
            Assert.True(PMMain.ContainsSonderzeichen("a'b", True))
            Assert.False(PMMain.ContainsSonderzeichen("ab", False))
            ' Three boxes in all. The first belongs to the refused O'Neil entry and names the
            ' field.
            Assert.Equal(3, boxes.Shown.Count)
            Assert.Contains("Bezeichnung darf keine Sonderzeichen beinhalten!", boxes.Shown(0))
        End Using
    End Sub
End Class

''' <summary>The yyyyMMdd strings the project dates are stored as.</summary>
Public Class DateStringTests
    <Fact>
    Public Sub DatesRoundTripAndTheEmptySentinelsGiveNoDate()
        ' Dates are written as yyyyMMdd, so 5 March 2024 becomes "20240305".
        Assert.Equal("20240305", Dblayer.DateToString(New Date(2024, 3, 5)))
        Assert.Equal(New Date(2024, 12, 31), Dblayer.StringToDate("20241231"))
        ' An empty string, NULL and an all-zero date all give Date.MinValue as "no date".
        For Each empty In {"", "NULL", "00000000"}
            Assert.Equal(Date.MinValue, Dblayer.StringToDate(empty))
        Next
    End Sub
End Class
