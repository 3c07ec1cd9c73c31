' Stand-in for Microsoft Excel's automation types, which can't be had on this machine. The active
' sheet is the tab-separated UTF-8 file named by the setting EXCEL_WORKBOOK (a line a row, column A
' first); the setting EXCEL_SELECTION holds the selected address, such as A1:C4, or B:B for a whole
' column (65536 rows, as in the classic grid). Every change is written back to the file.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFindLookIn
        xlFormulas = -4123
    End Enum

    Public Enum XlSearchDirection
        xlNext = 1
    End Enum

    ''' <summary>
    ''' The running Excel. Without EXCEL_WORKBOOK it can't be made, as Excel can't be reached when it
    ''' isn't running.
    ''' </summary>
    <ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly book As Workbook

        Public Sub New()
            Dim path As String = Environment.GetEnvironmentVariable("EXCEL_WORKBOOK")
            If String.IsNullOrEmpty(path) Then Throw New InvalidOperationException("Excel is not running: EXCEL_WORKBOOK names no workbook.")
            book = New Workbook(New Worksheet(path, Me))
        End Sub

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return book
            End Get
        End Property

        Public ReadOnly Property Range(ByVal address As String) As Range
            Get
                Return book.ActiveSheet.Range(address)
            End Get
        End Property

        Public ReadOnly Property Selection As Range
            Get
                Return Range(Environment.GetEnvironmentVariable("EXCEL_SELECTION"))
            End Get
        End Property

        Public ReadOnly Property CommandBars As New Microsoft.Office.Core.CommandBars
    End Class

    Public Class Workbook
        Public ReadOnly ActiveSheet As Worksheet

        Friend Sub New(ByVal sheet As Worksheet)
            ActiveSheet = sheet
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly path As String
        Private ReadOnly rows As New List(Of List(Of String))
        Friend ReadOnly Application As Application

        Friend Sub New(ByVal path As String, ByVal application As Application)
            Me.path = path
            Me.Application = application
            For Each line As String In File.ReadAllLines(path)
                rows.Add(New List(Of String)(line.Split(ChrW(9))))
            Next
        End Sub

        ''' <summary>
        ''' A range by its address, "$" signs allowed: "A1", "A1:C4", or "B:B" for whole columns.
        ''' </summary>
        Public ReadOnly Property Range(ByVal address As String) As Range
            Get
                Dim corners() As String = address.Replace("$", "").Split(":"c)
                Dim first() As Integer = cell(corners(0), 1)
                Dim last() As Integer = cell(corners(corners.Length - 1), 65536)
                Return New Range(Me, first(0), first(1), last(0), last(1), Not Char.IsDigit(corners(0).Last()))
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 65536, 256, False)
            End Get
        End Property

        ' Row and column of a cell's name such as "AB12"; a name without a row gives wholeRow.
        Private Shared Function cell(ByVal name As String, ByVal wholeRow As Integer) As Integer()
            Dim column As Integer = 0
            Dim i As Integer = 0
            While i < name.Length AndAlso Char.IsLetter(name.Chars(i))
                column = column * 26 + AscW(Char.ToUpper(name.Chars(i))) - AscW("A"c) + 1
                i += 1
            End While
            If i = name.Length Then Return {wholeRow, column}
            Return {CInt(name.Substring(i)), column}
        End Function

        Friend Function Value(ByVal row As Integer, ByVal column As Integer) As String
            If row > rows.Count OrElse column > rows(row - 1).Count Then Return ""
            Return rows(row - 1)(column - 1)
        End Function

        Friend Sub SetValue(ByVal row As Integer, ByVal column As Integer, ByVal value As String)
            If value = "" AndAlso Me.Value(row, column) = "" Then Return
            While rows.Count < row
                rows.Add(New List(Of String))
            End While
            While rows(row - 1).Count < column
                rows(row - 1).Add("")
            End While
            rows(row - 1)(column - 1) = value
        End Sub

        ' Writes the sheet back, without the empty cells at the end of each row and of the sheet.
        Friend Sub Save()
            Dim lines As List(Of String) = rows.Select(Function(r) String.Join(vbTab, r).TrimEnd(ChrW(9))).ToList()
            While lines.Count > 0 AndAlso lines(lines.Count - 1) = ""
                lines.RemoveAt(lines.Count - 1)
            End While
            File.WriteAllLines(path, lines)
        End Sub
    End Class

    ''' <summary>
    ''' A rectangle of cells. Rows and Columns give the same cells, counted by rows or by columns.
    ''' </summary>
    Public Class Range
        Private ReadOnly sheet As Worksheet
        Private ReadOnly top, left, bottom, right As Integer
        Private ReadOnly wholeColumns As Boolean
        Private countBy As Integer = 0

        Friend Sub New(ByVal sheet As Worksheet, ByVal top As Integer, ByVal left As Integer, ByVal bottom As Integer, ByVal right As Integer, ByVal wholeColumns As Boolean)
            Me.sheet = sheet
            Me.top = top
            Me.left = left
            Me.bottom = bottom
            Me.right = right
            Me.wholeColumns = wholeColumns
        End Sub

        ''' <summary>
        ''' The n-th cell (1-based), walking the range row by row, left to right.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal n As Integer) As Range
            Get
                Dim width As Integer = right - left + 1
                Dim row As Integer = top + (n - 1) \ width
                Dim column As Integer = left + (n - 1) Mod width
                Return New Range(sheet, row, column, row, column, False)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(sheet, top, left, bottom, right, wholeColumns) With {.countBy = 1}
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(sheet, top, left, bottom, right, wholeColumns) With {.countBy = 2}
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                If countBy = 1 Then Return bottom - top + 1
                If countBy = 2 Then Return right - left + 1
                Return (bottom - top + 1) * (right - left + 1)
            End Get
        End Property

        Public ReadOnly Property Areas As Areas
            Get
                Return New Areas(sheet.Application)
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return sheet.Application
            End Get
        End Property

        ''' <summary>
        ''' Excel's form: "$A$1", "$A$1:$C$4", or "$B:$B" for whole columns.
        ''' </summary>
        Public ReadOnly Property Address As String
            Get
                If wholeColumns Then Return "$" & columnName(left) & ":$" & columnName(right)
                Dim first As String = "$" & columnName(left) & "$" & top
                If top = bottom AndAlso left = right Then Return first
                Return first & ":$" & columnName(right) & "$" & bottom
            End Get
        End Property

        ''' <summary>
        ''' The first cell's text.
        ''' </summary>
        Public ReadOnly Property Text As String
            Get
                Return sheet.Value(top, left)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return sheet.Value(top, left)
            End Get
            Set(ByVal value As Object)
                sheet.SetValue(top, left, CStr(value))
                sheet.Save()
            End Set
        End Property

        Public Sub ClearContents()
            For row As Integer = top To bottom
                For column As Integer = left To right
                    sheet.SetValue(row, column, "")
                Next
            Next
            sheet.Save()
        End Sub

        ''' <summary>
        ''' The first non-empty cell of the range (What "*"), or Nothing.
        ''' </summary>
        Public Function Find(ByVal What As Object, Optional ByVal After As Object = Nothing, Optional ByVal LookIn As Object = Nothing, Optional ByVal LookAt As Object = Nothing, Optional ByVal SearchOrder As Object = Nothing, Optional ByVal SearchDirection As XlSearchDirection = XlSearchDirection.xlNext, Optional ByVal MatchCase As Object = Nothing, Optional ByVal MatchByte As Object = Nothing, Optional ByVal SearchFormat As Object = Nothing) As Range
            Return FindNext()
        End Function

        ''' <summary>
        ''' The next non-empty cell of the range after After, wrapping round to the first.
        ''' </summary>
        Public Function FindNext(Optional ByVal After As Range = Nothing) As Range
            Dim found As New List(Of Range)
            For n As Integer = 1 To Count
                If Item(n).Text <> "" Then found.Add(Item(n))
            Next
            If found.Count = 0 Then Return Nothing
            Dim index As Integer = found.FindIndex(Function(c) After IsNot Nothing AndAlso c.Address = After.Address)
            Return found((index + 1) Mod found.Count)
        End Function

        Private Shared Function columnName(ByVal column As Integer) As String
            If column <= 26 Then Return ChrW(AscW("A"c) + column - 1)
            Return columnName((column - 1) \ 26) & ChrW(AscW("A"c) + (column - 1) Mod 26)
        End Function
    End Class

    Public Class Areas
        Public ReadOnly Application As Application

        Friend Sub New(ByVal application As Application)
            Me.Application = application
        End Sub
    End Class

End Namespace
