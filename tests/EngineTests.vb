''' <summary>
''' Exercises the sorting and collation engines directly, with no form. Each test sorts a small
''' array in place with one engine call and then compares the whole array, so each assertion shows
''' the complete order a rule gives. Together the tests show where the rules disagree, how
''' normalised output rewrites spellings, that numbers sort by value, that table rows stay together,
''' and which codes the compare methods return.
''' </summary>
Public Class EngineTests

    Private ReadOnly engine As New PLCKhmerSorting.SortingEngine

    <Fact>
    Public Sub RulesDisagreeOnNikahit()
        ' The array is sorted in place twice, so the Chuon Nath call starts from the PAN order.
        ' The rules differ only on កុំ: PAN puts it right after កុ, while Chuon Nath puts it after
        ' every plain vowel.
        Dim words() As String = {"កៅ", "កុំ", "កូ", "កុ"}
        engine.sort(words, PLCKhmerSorting.RULE.PAN)
        Assert.Equal({"កុ", "កុំ", "កូ", "កៅ"}, words)
        engine.sort(words, PLCKhmerSorting.RULE.CHUON_NATH)
        Assert.Equal({"កុ", "កូ", "កៅ", "កុំ"}, words)
        words = {"កោះ", "កះ", "កាំ", "កំ", "កុំ", "ក្ក"}
        engine.sort(words, PLCKhmerSorting.RULE.CHUON_NATH)
        ' Under Chuon Nath the forms with ំ come first, and the subscript form ក្ក comes last.
        Assert.Equal({"កុំ", "កំ", "កាំ", "កះ", "កោះ", "ក្ក"}, words)
    End Sub

    <Fact>
    Public Sub NormalisedOutputRewritesEachForm()
        ' The result holds rewritten spellings, not the inputs: two independent vowels, two split
        ' vowels and two misordered subscripts, all in sorted order.
        Dim words() As String = {"ឣ", "ឤ", "កេី", "កេា", "ស្រ្ត", "កា្រ"}
        engine.sortWithNormalisedOutput(words, PLCKhmerSorting.RULE.PAN)
        Assert.Equal({"កើ", "កោ", "ក្រា", "ស្ត្រ", "អ", "អា"}, words)
    End Sub

    <Fact>
    Public Sub NumbersSortByValue()
        Dim numbers() As String = {"១០", "២", "០៣", "១"}
        engine.sortNumber(numbers, PLCKhmerSorting.FORMAT.KHMER)
        ' The values 10, 2, 3 and 1 sort as 1, 2, 03, 10. The leading zero does not move ០៣, and
        ' text order would have put ១០ before ២.
        Assert.Equal({"១", "២", "០៣", "១០"}, numbers)
    End Sub

    <Fact>
    Public Sub TableRowsMoveWholeAndKeepTheirOrderOnTies()
        Dim table(,) As String = {{"ខ", "1"}, {"ក", "2"}, {"ខ", "3"}, {"ក", "4"}}
        ' The arguments are key column 0, 2 columns and 4 rows. The tied ក rows keep their input
        ' order, 2 then 4.
        engine.sortMultiDimensionArray(table, 0, 2, 4, PLCKhmerSorting.RULE.LEA_CHHOING)
        Assert.Equal(New String(,) {{"ក", "2"}, {"ក", "4"}, {"ខ", "1"}, {"ខ", "3"}}, table)
    End Sub

    <Fact>
    Public Sub ComparesReturnTheCodesAndLeaveOutMarks()
        Dim collate As New PLCKhmerCollation.CollationEngine
        ' The codes are 2 when the first text sorts before the second, 1 when it sorts after, and
        ' 0 when the two are equal.
        Assert.Equal({2, 1, 0}, {collate.collateGeneralRule("ក", "ខ"), collate.collateChounnatRule("ខ", "ក"), collate.collateNumber("០១", "១", PLCKhmerCollation.FORMAT.YEAR)})
        ' The mark ់ is left out until the texts tie: ក់ក sorts before កខ, and after កក.
        Assert.Equal({2, 1}, {collate.collateGeneralRule("ក់ក", "កខ"), collate.collateGeneralRule("ក់ក", "កក")})
    End Sub

End Class
