Imports GarlaRen

''' <summary>Rules the jobs rest on that need no database.</summary>
Public Class RuleTests
    <Fact>
    Public Sub SpecialCharactersAreRefused()
        Using boxes As New MessageBoxes()
            Assert.True(PMMain.TextboxEintrag("Neubau", "Bezeichnung"))
            Assert.False(PMMain.TextboxEintrag("O'Neil", "Bezeichnung"))
            Assert.False(PMMain.TextboxEintrag("Nr#1", "Bezeichnung"))
            Assert.True(PMMain.ContainsSonderzeichen("a'b", True))
            Assert.False(PMMain.ContainsSonderzeichen("ab", False))
            Assert.Equal(3, boxes.Shown.Count)
            Assert.Contains("Bezeichnung darf keine Sonderzeichen beinhalten!", boxes.Shown(0))
        End Using
    End Sub
End Class
