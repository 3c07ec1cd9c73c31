Imports PLCKhmerSorting

Public Class EngineTests
    <Fact>
    Public Sub RulesDisagreeOnNikahit()
        Dim words() As String = {"កៅ", "កុំ", "កូ", "កុ"}
        Dim engine As New SortingEngine
        engine.sort(words, RULE.PAN)
        Assert.Equal({"កុ", "កុំ", "កូ", "កៅ"}, words)
        engine.sort(words, RULE.CHUON_NATH)
        Assert.Equal({"កុ", "កូ", "កៅ", "កុំ"}, words)
    End Sub
End Class
