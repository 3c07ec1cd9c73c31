Namespace PLCKhmerSorting

    ''' <summary>
    ''' The sort rules. The callers name the same two rules in other ways too.
    ''' </summary>
    Public Enum RULE
        CHUON_NATH
        PAN
        ChounNath = CHUON_NATH
        LEA_CHHOING = CHUON_NATH
        PAN_LOCALIZATION = PAN
    End Enum

    ''' <summary>
    ''' The number formats the callers name. Every member gives the same numeric order.
    ''' </summary>
    Public Enum FORMAT
        UNDER_CHUON_NATH
        PAN
        KHMER
        YEAR
    End Enum

    ''' <summary>
    ''' Sorts arrays of Khmer text or numbers in place, ascending and stable (equal items keep their
    ''' order), through CollationEngine.
    ''' </summary>
    Public Class SortingEngine

        Private ReadOnly collate As New CollationEngine

        Public Sub sort(ByRef words() As String, ByVal rule As RULE)
            reorder(words, sortedOrder(words, rule))
        End Sub

        Public Sub sortWithNormalisedOutput(ByRef words() As String, ByVal rule As RULE)
            sort(words, rule)
            For i As Integer = 0 To words.Length - 1
                words(i) = CollationEngine.normalise(words(i))
            Next
        End Sub

        Public Sub sortNumber(ByRef numbers() As String, ByVal format As FORMAT)
            reorder(numbers, numberOrder(numbers))
        End Sub

        ''' <summary>
        ''' Reorders whole rows (the first index) by the cell in the 0-based column.
        ''' </summary>
        Public Sub sortMultiDimensionArray(ByRef table(,) As String, ByVal column As Integer, ByVal colSize As Integer, ByVal rowSize As Integer, ByVal rule As RULE)
            sortMultiDimensionArray(table, column, colSize, rowSize, Function(keys) sortedOrder(keys, rule))
        End Sub

        ''' <summary>
        ''' Reorders whole rows by the number in the 0-based column, as sortNumber orders numbers.
        ''' </summary>
        Public Sub sortMultiDimensionArray(ByRef table(,) As String, ByVal column As Integer, ByVal colSize As Integer, ByVal rowSize As Integer, ByVal format As FORMAT)
            sortMultiDimensionArray(table, column, colSize, rowSize, AddressOf numberOrder)
        End Sub

        ' Reorders whole rows by the order that orderOf gives the column's cells.
        Private Sub sortMultiDimensionArray(ByVal table(,) As String, ByVal column As Integer, ByVal colSize As Integer, ByVal rowSize As Integer, ByVal orderOf As Func(Of String(), Integer()))
            Dim keys(rowSize - 1) As String
            For r As Integer = 0 To rowSize - 1
                keys(r) = table(r, column)
            Next
            Dim order() As Integer = orderOf(keys)
            Dim rows(,) As String = CType(table.Clone(), String(,))
            For r As Integer = 0 To rowSize - 1
                For c As Integer = 0 To colSize - 1
                    table(r, c) = rows(order(r), c)
                Next
            Next
        End Sub

        Public Sub sortMultiDimensionArrayWithNormalizedOutput(ByRef table(,) As String, ByVal column As Integer, ByVal colSize As Integer, ByVal rowSize As Integer, ByVal rule As RULE)
            sortMultiDimensionArray(table, column, colSize, rowSize, rule)
            For r As Integer = 0 To rowSize - 1
                For c As Integer = 0 To colSize - 1
                    table(r, c) = CollationEngine.normalise(table(r, c))
                Next
            Next
        End Sub

        ' The indexes of the items in the rule's order.
        Private Function sortedOrder(ByVal items() As String, ByVal rule As RULE) As Integer()
            If rule = RULE.CHUON_NATH Then Return sortedOrder(items, AddressOf collate.collateChounnatRule)
            Return sortedOrder(items, AddressOf collate.collateGeneralRule)
        End Function

        ' The indexes of the numbers in their numeric order.
        Private Function numberOrder(ByVal numbers() As String) As Integer()
            Return sortedOrder(numbers, Function(a, b) collate.collateNumber(a, b, PLCKhmerCollation.FORMAT.YEAR))
        End Function

        ' The indexes of the items in the order of compare, whose codes are the engine's (1 after,
        ' 2 before, 0 equal); OrderBy is stable.
        Private Shared Function sortedOrder(ByVal items() As String, ByVal compare As Func(Of String, String, Integer)) As Integer()
            Dim byCode As IComparer(Of String) = Comparer(Of String).Create(Function(a, b) New Integer() {0, 1, -1}(compare(a, b)))
            Return Enumerable.Range(0, items.Length).OrderBy(Function(i) items(i), byCode).ToArray()
        End Function

        ' Puts the items in the given order, in the same array.
        Private Shared Sub reorder(ByVal items() As String, ByVal order() As Integer)
            Dim copy() As String = CType(items.Clone(), String())
            For i As Integer = 0 To order.Length - 1
                items(i) = copy(order(i))
            Next
        End Sub

    End Class

End Namespace
