' Stand-in for Microsoft Word's automation types, which can't be had on this machine. The active
' document is the UTF-8 text file named by the setting WORD_DOCUMENT, a line a paragraph; when its
' lines hold tabs it is one table (a line a row, cells split at tabs). The selection is always the
' whole document. Every change is written back to the file.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdSelectionType
        wdNoSelection = 0
        wdSelectionIP = 1
        wdSelectionNormal = 2
        wdSelectionColumn = 4
        wdSelectionRow = 5
    End Enum

    ''' <summary>
    ''' The running Word. Without WORD_DOCUMENT it can't be made, as Word can't be reached when it
    ''' isn't running.
    ''' </summary>
    <ProgId("Word.Application")>
    Public Class Application
        Private ReadOnly document As Document

        Public Sub New()
            Dim path As String = Environment.GetEnvironmentVariable("WORD_DOCUMENT")
            If String.IsNullOrEmpty(path) Then Throw New InvalidOperationException("Word is not running: WORD_DOCUMENT names no document.")
            document = New Document(path)
        End Sub

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return document
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return New Selection(document)
            End Get
        End Property

        Public ReadOnly Property CommandBars As New Microsoft.Office.Core.CommandBars
    End Class

    Public Class Document
        Private ReadOnly path As String
        Friend ReadOnly paragraphs As List(Of String)

        Friend Sub New(ByVal path As String)
            Me.path = path
            paragraphs = New List(Of String)(File.ReadAllLines(path))
        End Sub

        Friend ReadOnly Property IsTable As Boolean
            Get
                Return paragraphs.Exists(Function(p) p.Contains(vbTab))
            End Get
        End Property

        Friend Sub Save()
            File.WriteAllLines(path, paragraphs)
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly document As Document

        Friend Sub New(ByVal document As Document)
            Me.document = document
        End Sub

        ''' <summary>
        ''' An insertion point in an empty document, the table's columns, or the text.
        ''' </summary>
        Public ReadOnly Property Type As WdSelectionType
            Get
                If document.paragraphs.Count = 0 Then Return WdSelectionType.wdSelectionIP
                If document.IsTable Then Return WdSelectionType.wdSelectionColumn
                Return WdSelectionType.wdSelectionNormal
            End Get
        End Property

        ''' <summary>
        ''' Each paragraph followed by its paragraph mark (vbCr); set, the text's paragraphs replace the
        ''' document's.
        ''' </summary>
        Public Property Text As String
            Get
                Return String.Concat(document.paragraphs.Select(Function(p) p & vbCr))
            End Get
            Set(ByVal value As String)
                document.paragraphs.Clear()
                document.paragraphs.AddRange(value.TrimEnd(ChrW(13)).Split(ChrW(13)))
                document.Save()
            End Set
        End Property

        Public ReadOnly Property Tables(ByVal index As Integer) As Table
            Get
                Return New Table(document)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Table(document).Columns
            End Get
        End Property
    End Class

    Public Class Table
        Private ReadOnly document As Document

        Friend Sub New(ByVal document As Document)
            Me.document = document
        End Sub

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(document.paragraphs.Count)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(document.paragraphs.Max(Function(p) p.Split(ChrW(9)).Length))
            End Get
        End Property

        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Return New Cell(document, Row, Column)
        End Function
    End Class

    Public Class Rows
        Public ReadOnly Count As Integer

        Friend Sub New(ByVal count As Integer)
            Me.Count = count
        End Sub
    End Class

    Public Class Columns
        Public ReadOnly Count As Integer

        Friend Sub New(ByVal count As Integer)
            Me.Count = count
        End Sub
    End Class

    Public Class Cell
        Public ReadOnly Range As Range

        Friend Sub New(ByVal document As Document, ByVal row As Integer, ByVal column As Integer)
            Range = New Range(document, row, column)
        End Sub
    End Class

    ''' <summary>
    ''' A cell's text, ending with the end-of-cell mark (vbCr and character 7) as Word's does.
    ''' </summary>
    Public Class Range
        Private ReadOnly document As Document
        Private ReadOnly row, column As Integer

        Friend Sub New(ByVal document As Document, ByVal row As Integer, ByVal column As Integer)
            Me.document = document
            Me.row = row
            Me.column = column
        End Sub

        Public Property Text As String
            Get
                Dim cells() As String = document.paragraphs(row - 1).Split(ChrW(9))
                If column > cells.Length Then Return vbCr & ChrW(7)
                Return cells(column - 1) & vbCr & ChrW(7)
            End Get
            Set(ByVal value As String)
                Dim cells As New List(Of String)(document.paragraphs(row - 1).Split(ChrW(9)))
                While cells.Count < column
                    cells.Add("")
                End While
                cells(column - 1) = value
                document.paragraphs(row - 1) = String.Join(vbTab, cells)
                document.Save()
            End Set
        End Property
    End Class

End Namespace
