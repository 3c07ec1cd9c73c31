Namespace PLCKhmerCollation

    ''' <summary>
    ''' The number format a caller names. Every member gives the same numeric order.
    ''' </summary>
    Public Enum FORMAT
        YEAR
    End Enum

    ''' <summary>
    ''' Compares two Khmer texts under the Chuon Nath Dictionary rule, the PAN Rule, or as numbers.
    ''' Each compare returns 1 when a sorts after b, 2 when a sorts before b and 0 when they are equal.
    ''' </summary>
    Public Class CollationEngine

        ' The vowels written with nikahit (U+17C6) or reahmuk (U+17C7), in the dictionary's order:
        ' ុំ, ំ, ាំ, ះ, ិះ, ុះ, េះ, ោះ. Under the Chuon Nath rule each counts as one vowel after ៅ
        ' (U+17C5) and before any subscript.
        Private Shared ReadOnly nikahitVowels() As String = {"ុំ", "ំ", "ាំ", "ះ", "ិះ", "ុះ", "េះ", "ោះ"}

        ' A dependent vowel typed before a subscript (coeng and consonant), and a subscript ro typed
        ' before another subscript: both move after that subscript.
        Private Shared ReadOnly vowelBeforeSubscript As New Regex("([\u17B6-\u17C5])(\u17D2[\u1780-\u17A2])")
        Private Shared ReadOnly roBeforeSubscript As New Regex("(\u17D2\u179A)(\u17D2[\u1780-\u1799\u179B-\u17A2])")

        Public Function collateChounnatRule(ByVal a As String, ByVal b As String) As Integer
            Return collate(a, b, True)
        End Function

        Public Function collateGeneralRule(ByVal a As String, ByVal b As String) As Integer
            Return collate(a, b, False)
        End Function

        ''' <summary>
        ''' Leading zeros don't count, a longer number sorts after a shorter one, and numbers of one
        ''' length compare digit by digit. Text that is not a number is compared the same way.
        ''' </summary>
        Public Function collateNumber(ByVal a As String, ByVal b As String, ByVal format As FORMAT) As Integer
            Dim x As String = a.TrimStart("០"c)
            Dim y As String = b.TrimStart("០"c)
            If x.Length <> y.Length Then Return code(x.Length - y.Length)
            Return code(String.CompareOrdinal(x, y))
        End Function

        ''' <summary>
        ''' The form both rules compare: ឣ becomes អ, ឤ becomes អា, េ with ី becomes ើ, េ with ា
        ''' becomes ោ, and a vowel or a subscript ro typed before a subscript moves after it.
        ''' </summary>
        Friend Shared Function normalise(ByVal text As String) As String
            Dim result As String = text.Replace("ឣ", "អ").Replace("ឤ", "អា").Replace("េី", "ើ").Replace("េា", "ោ")
            Dim before As String
            Do
                before = result
                result = vowelBeforeSubscript.Replace(result, "$2$1")
                result = roBeforeSubscript.Replace(result, "$2$1")
            Loop Until result = before
            Return result
        End Function

        ' Compares the weights of the normalised texts; where they tie, the normalised texts decide.
        Private Shared Function collate(ByVal a As String, ByVal b As String, ByVal chuonNath As Boolean) As Integer
            Dim x As String = normalise(a)
            Dim y As String = normalise(b)
            Dim wx As List(Of Integer) = weights(x, chuonNath)
            Dim wy As List(Of Integer) = weights(y, chuonNath)
            For i As Integer = 0 To Math.Min(wx.Count, wy.Count) - 1
                If wx(i) <> wy(i) Then Return code(wx(i) - wy(i))
            Next
            If wx.Count <> wy.Count Then Return code(wx.Count - wy.Count)
            Return code(String.CompareOrdinal(x, y))
        End Function

        ' One weight a character: its code point times 16, leaving out the marks U+17CB to U+17D1 and
        ' the zero-width characters U+200B to U+200D. Under the Chuon Nath rule a nikahit or reahmuk
        ' vowel weighs just above ៅ, in the dictionary's order.
        Private Shared Function weights(ByVal text As String, ByVal chuonNath As Boolean) As List(Of Integer)
            Dim result As New List(Of Integer)
            Dim i As Integer = 0
            While i < text.Length
                Dim vowel As Integer = -1
                If chuonNath Then
                    vowel = Array.FindIndex(nikahitVowels, Function(v) String.CompareOrdinal(text, i, v, 0, v.Length) = 0)
                End If
                If vowel >= 0 Then
                    result.Add(&H17C5 * 16 + vowel + 1)
                    i += nikahitVowels(vowel).Length
                Else
                    Dim c As Integer = AscW(text.Chars(i))
                    If Not ((c >= &H17CB AndAlso c <= &H17D1) OrElse (c >= &H200B AndAlso c <= &H200D)) Then result.Add(c * 16)
                    i += 1
                End If
            End While
            Return result
        End Function

        Private Shared Function code(ByVal order As Integer) As Integer
            If order > 0 Then Return 1
            If order < 0 Then Return 2
            Return 0
        End Function

    End Class

End Namespace
