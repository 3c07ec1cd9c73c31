' Sorts the current selection in a running Word instance with a collation engine for Khmer text
' and Khmer digits. On load the form attaches to Word, fills the type, rule and column combo
' boxes, and checks that something is selected. The OK button sends a table row or column
' selection through tableSorting and any other selection through normalSorting. Both paths read
' Word text into arrays, pick a SortingEngine call from the form's type, rule and
' normalised-output controls, and write the result back into the selection or table. The Word
' application, selection and engine are shared fields, so initial must run before any sort.
Imports Microsoft.Office.Interop
Imports PLCKhmerSorting
Imports System.Windows.Forms
Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by initial during load; every later method reads the Word selection through wsel rather
    ''' than asking Word for it again.
    ''' </summary>
    Private wapp As Word.Application
    Private wdoc As Word.Document
    Private wsel As Word.Selection
    Private sortEng As SortingEngine
    ''' <summary>
    ''' Word ends the text of each table cell with a CR followed by Chr(7), the same two characters
    ''' that initializeArray strips by length.
    ''' </summary>
    Const COLUMN_BREAK = vbCr & ChrW(7)
    Const ROW_BREAK As String = COLUMN_BREAK + COLUMN_BREAK
    ''' <summary>
    ''' In a Word selection's text each paragraph mark is a single CR, so splitting on it gives one
    ''' item per paragraph.
    ''' </summary>
    Const ENTER_BREAK As Char = ControlChars.Cr

    ''' <summary>
    ''' Office COM automation and Windows Forms both need a single-threaded apartment on the UI
    ''' thread.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.Run(New frmMain)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the selection into paragraphs, sorts them and writes them back. It returns False only
    ''' after sortArray has shown its own message, so the caller shows no success message. Any
    ''' exception is rethrown with only its message.
    ''' </summary>
    Private Function normalSorting() As Boolean
        Dim text As String
        Try
            ' text is filled through the ByRef parameter, so showResult can later tell whether the
            ' original selection ended with a paragraph mark.
            Dim strArray() As String = getStringArray(text)
            If sortArray(strArray) = True Then
                showResult(strArray, text)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    'This function returns the selected paragraphs, and the selected text through text. Each
    'paragraph ends with a paragraph mark, so the last item is empty.
    Private Function getStringArray(ByRef text As String) As String()
        text = wsel.Text
        Return text.Split(ENTER_BREAK)
    End Function
    'This sub writes the sorted paragraphs back over the selection, last to first for Descending.
    Private Sub showResult(ByVal strArray() As String, ByVal text As String)
        ' Empty items are dropped. This removes the piece after the final paragraph mark and also
        ' any blank paragraphs in the selection, so the written text can have fewer paragraph
        ' marks than before.
        Dim paragraphs As New List(Of String)
        For Each item As String In strArray
            If item <> "" Then paragraphs.Add(item)
        Next
        If rbDescending.Checked Then paragraphs.Reverse()
        Dim result As String = String.Join(ENTER_BREAK, paragraphs)
        ' Example: the selection "b", CR, "a", CR splits into "b", "a" and "". After sorting and
        ' dropping the empty item, the two paragraphs are joined by one CR, and a CR is appended
        ' because the original text ended with one.
        If text.EndsWith(ENTER_BREAK) Then result &= ENTER_BREAK
        wsel.Text = result
    End Sub
    'This function checks that something is selected in Word.
    Private Function isSelectCorrect(ByVal wsel As Word.Selection) As Boolean
        ' A collapsed cursor, or no selection at all, leaves nothing to sort.
        If wsel.Type = Word.WdSelectionType.wdNoSelection OrElse wsel.Type = Word.WdSelectionType.wdSelectionIP Then
            MsgBox("Please select the text or the table to sort.", MsgBoxStyle.Exclamation, "Contoso Language Lab")
            Return False
        End If
        Return True
    End Function
    'This function check input is numeric or other.(0 to 9)
    Private Function areNumbers(ByRef strArray() As String) As Boolean
        ' Scans every character of every item and stops at the first one that is not one of the
        ' ten Khmer digits. An empty item has no characters, so it passes, and so does an empty
        ' array. Example: {"១២", ""} returns True, but {"១2"} returns False because the ASCII 2 is
        ' not accepted.
        Try
            Dim i As Integer = 0
            Dim blnCheck As Boolean = True
            While (i < strArray.Length) And (blnCheck = True)
                Dim j As Integer = 0
                While j < strArray(i).Length And blnCheck = True
                    If Not (strArray(i).Chars(j) = "០"c OrElse strArray(i).Chars(j) = "១"c OrElse strArray(i).Chars(j) = "២"c OrElse strArray(i).Chars(j) = "៣"c OrElse strArray(i).Chars(j) = "៤"c OrElse strArray(i).Chars(j) = "៥"c _
                    OrElse strArray(i).Chars(j) = "៦"c OrElse strArray(i).Chars(j) = "៧"c OrElse strArray(i).Chars(j) = "៨"c OrElse strArray(i).Chars(j) = "៩"c) Then
                        blnCheck = False : Return False
                    End If
                    j += 1
                End While
                i += 1
            End While
            Return blnCheck
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    'This function to sort table or text in table.
    Private Function sortArray(ByRef strArray() As String) As Boolean
        ' Returns False after a message for an unknown type or rule, or for number data with a
        ' non-digit. It returns True once an engine call has run. The engine gets the same array
        ' that normalSorting later passes to showResult.
        Try
            ' Cases match the display text of the combo boxes, so these strings must stay equal to
            ' the items added in frmMain_Load.
            Select Case cmbType.Text
                Case "Text"
                    Select Case cmbChooseRule.Text
                        Case "Chuon Nath Dictionary"
                            If chbNormalizedOutput.Checked Then
                                sortEng.sortWithNormalisedOutput(strArray, RULE.LEA_CHHOING)
                            Else
                                sortEng.sort(strArray, RULE.LEA_CHHOING)
                            End If
                        Case "PAN Rule"
                            If chbNormalizedOutput.Checked Then
                                sortEng.sortWithNormalisedOutput(strArray, RULE.PAN_LOCALIZATION)
                            Else
                                sortEng.sort(strArray, RULE.PAN_LOCALIZATION)
                            End If
                        Case Else
                            MsgBox("The rule selected is not available.", MsgBoxStyle.Exclamation, "Contoso Language Lab")
                            Return False
                    End Select
                Case "Number"
                    ' Validation runs before any engine call, so rejected data leaves the Word
                    ' selection untouched.
                    If areNumbers(strArray) Then
                        sortEng.sortNumber(strArray, FORMAT.KHMER)
                    Else
                        MsgBox("Some data given is not number.", MsgBoxStyle.Exclamation, "Contoso Language Lab")
                        Return False
                    End If

                Case Else
                    MsgBox("The type selected is not available.", MsgBoxStyle.Exclamation, "Contoso Language Lab")
                    Return False
            End Select
            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Copies the first table in the selection into a rows-by-columns array, sorts the rows by the
    ''' chosen column, and writes them back in order or reversed. A False from initializeArray means
    ''' that, for the Number type, a key-column cell held something other than Khmer digits.
    ''' </summary>
    Private Function tableSorting() As Boolean
        Try
            Dim tbl As Word.Table = wsel.Tables(1)
            ' VB array bounds are upper indices, so a table with 3 rows and 2 columns gives
            ' indices 0 to 2 by 0 to 1.
            Dim strArray(tbl.Rows.Count - 1, tbl.Columns.Count - 1) As String
            If initializeArray(strArray, tbl) = True Then
                Dim myColNum As Integer = getColumnNumber() - 1
                ' getColumnNumber has already shown its message here, so the form closes without
                ' writing to the table.
                If myColNum = -1 Then
                    Me.Close()
                Else
                    sortTable(strArray, myColNum, tbl.Rows.Count, tbl.Columns.Count)
                    If rbAscending.Checked Then
                        showTableAscending(strArray, tbl)
                    Else
                        showTableDescending(strArray, tbl)
                    End If
                End If
                Return True
            Else
                MsgBox("Some data is not in number format.", MsgBoxStyle.Exclamation, "Contoso Language Lab")
                Return False
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Applies the same Khmer-digit test as areNumbers to one string. An empty cell has no
    ''' characters, so it passes.
    ''' </summary>
    Private Function isNumber(ByVal str As String) As Boolean
        Try
            Dim i As Integer = 0
            Dim blnCheck As Boolean = True
            While i < str.Length And blnCheck = True
                If Not (str.Chars(i) = "០"c OrElse str.Chars(i) = "១"c OrElse str.Chars(i) = "២"c OrElse str.Chars(i) = "៣"c OrElse str.Chars(i) = "៤"c OrElse str.Chars(i) = "៥"c _
                OrElse str.Chars(i) = "៦"c OrElse str.Chars(i) = "៧"c OrElse str.Chars(i) = "៨"c OrElse str.Chars(i) = "៩"c) Then
                    blnCheck = False : Return False
                End If
                i += 1
            End While
            Return blnCheck
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    'This function initialize array called as a data grid.
    Private Function initializeArray(ByRef strArray(,) As String, ByRef tbl As Word.Table) As Boolean
        Try
            ' Validation happens row by row before that row is copied, so a bad key cell stops the
            ' copy part-way. The partly filled array is then not used.
            Dim colNum As Integer = getColumnNumber()
            For I As Integer = 1 To tbl.Rows.Count
                If cmbType.Text = "Number" And Not isNumber(tbl.Cell(I, colNum).Range.Text.Remove(tbl.Cell(I, colNum).Range.Text.Length - 2, 2)) Then
                    Return False
                End If
                For j As Integer = 1 To tbl.Columns.Count
                    ' Remove(Length - 2, 2) strips the end-of-cell CR and Chr(7). For example, a
                    ' cell reading "១២" has Range.Text of length 4 and becomes "១២".
                    strArray(I - 1, j - 1) = tbl.Cell(I, j).Range.Text.Remove(tbl.Cell(I, j).Range.Text.Length - 2, 2)
                Next
            Next
            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    'This function to get column number is choosing.
    Private Function getColumnNumber() As Integer
        Try
            Dim myColNum As Integer
            Dim selectVAL As String = cmbSortBy.Text
            ' Keeps the text after the first space, so "Column 3" gives "3". If there is no space,
            ' IndexOf returns -1 and the whole text is kept.
            selectVAL = selectVAL.Substring(selectVAL.IndexOf(" ") + 1)
            ' Text that does not convert to a number throws here, and the Catch rethrows it for
            ' bntOK_Click to report.
            myColNum = CType(selectVAL, Short)
            ' The upper bound is the column count of the table. A return of -1 tells callers the
            ' message has already been shown.
            If myColNum < 1 OrElse myColNum > wsel.Tables(1).Columns.Count Then
                MsgBox("Please check the column number and try again.", MsgBoxStyle.Exclamation, "Contoso Language Lab")
                Return -1
            End If
            Return myColNum
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    'This sub to sort row in table.
    Private Sub sortTable(ByVal strArray(,) As String, ByVal colNum As Integer, ByVal rowSize As Integer, ByVal colSize As Integer)
        ' Chooses the engine call the same way sortArray does, keyed on the zero-based column
        ' colNum. An unknown type or rule shows a message and leaves the array as it was read, and
        ' the caller then writes it back unchanged.
        Try
            Select Case cmbType.Text
                Case "Text"
                    Select Case cmbChooseRule.Text
                        Case "Chuon Nath Dictionary"
                            If chbNormalizedOutput.Checked Then
                                sortEng.sortMultiDimensionArrayWithNormalizedOutput(strArray, colNum, colSize, rowSize, RULE.LEA_CHHOING)
                            Else
                                sortEng.sortMultiDimensionArray(strArray, colNum, colSize, rowSize, RULE.LEA_CHHOING)
                            End If
                        Case "PAN Rule"
                            If chbNormalizedOutput.Checked Then
                                sortEng.sortMultiDimensionArrayWithNormalizedOutput(strArray, colNum, colSize, rowSize, RULE.PAN_LOCALIZATION)
                                Return
                            Else
                                sortEng.sortMultiDimensionArray(strArray, colNum, colSize, rowSize, RULE.PAN_LOCALIZATION)
                                Return
                            End If
                        Case Else
                            MsgBox("The rule selected is not available.", MsgBoxStyle.Information, "Contoso Language Lab")
                            Return
                    End Select
                Case "Number"
                    ' Table numbers sort by value, as sortNumber does.
                    sortEng.sortMultiDimensionArray(strArray, colNum, colSize, rowSize, FORMAT.KHMER)
                    Return
                Case Else
                    MsgBox("The type selected is not available.", MsgBoxStyle.Information, "Contoso Language Lab")
                    Return
            End Select
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    'This sub to display table rise up.
    Private Sub showTableAscending(ByRef strArray(,) As String, ByRef tbl As Word.Table)
        Try
            ' Writes the array back cell by cell in its sorted order. Assigning Range.Text
            ' replaces the cell contents, so the stripped end-of-cell marker does not have to be
            ' added back.
            For I As Integer = 1 To tbl.Rows.Count
                For j As Integer = 1 To tbl.Columns.Count
                    tbl.Cell(I, j).Range.Text = strArray(I - 1, j - 1)
                Next
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    'This sub to display table rise down.
    Private Sub showTableDescending(ByRef strArray(,) As String, ByRef tbl As Word.Table)
        Try
            For I As Integer = 1 To tbl.Rows.Count
                For j As Integer = 1 To tbl.Columns.Count
                    ' Reads rows from the end of the array. With 3 rows, table row 1 gets array
                    ' row 2 and table row 3 gets array row 0.
                    tbl.Cell(I, j).Range.Text = strArray(tbl.Rows.Count - I, j - 1)
                Next
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    'This sub to initialization variable.
    Private Sub initial()
        Try
            ' GetObject with no path attaches to a Word instance that is already running. If none
            ' is running it fails, and End stops the whole process at once.
            wapp = CType(GetObject(, "word.application"), Word.Application)
            wdoc = wapp.ActiveDocument
            wsel = wapp.Selection
        Catch
            wapp = Nothing
            MsgBox("Microsoft Word application not found!", MsgBoxStyle.Critical, "Contoso Language Lab")
            End
        End Try
    End Sub
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Try
            sortEng = New SortingEngine
            initial()
            Me.cmbType.Items.Add("Text")
            Me.cmbType.Items.Add("Number")
            Me.cmbChooseRule.Items.Add("Chuon Nath Dictionary")
            Me.cmbChooseRule.Items.Add("PAN Rule")
            ' For a selection that is not a table, cmbSortBy stays empty and the group box stays
            ' enabled.
            If isSelectCorrect(wsel) Then
                If wsel.Type = Word.WdSelectionType.wdSelectionColumn OrElse wsel.Type = Word.WdSelectionType.wdSelectionRow Then
                    Me.cmbSortBy.Text = "Column 1"
                    ' Adds one entry per column of the first table in the selection, in the
                    ' "Column n" form that getColumnNumber parses.
                    For i = 1 To wsel.Tables(1).Columns.Count
                        Me.cmbSortBy.Items.Add("Column " & CStr(i))
                    Next
                    Me.groupBoxMyListHas.Enabled = False
                    Return
                End If
            Else
                Me.Close()
                Return
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message & Microsoft.VisualBasic.vbCrLf & "Exception Source : " & ex.Source, MsgBoxStyle.Critical, "Contoso Language Lab")
            End
        End Try
    End Sub
    Private Sub bntOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bntOK.Click
        Try
            Dim frmChecking As New Checking
            Me.Visible = False
            frmChecking.Show()
            ' Lets the Checking form paint before the synchronous Word calls block the UI thread.
            Application.DoEvents()
            ' Uses the same selection-type test as frmMain_Load, so the chosen path matches the
            ' controls prepared there.
            If wsel.Type = Word.WdSelectionType.wdSelectionColumn Or wsel.Type = Word.WdSelectionType.wdSelectionRow Then
                If tableSorting() Then
                    frmChecking.Close() : MsgBox("The process has been successfully completed.", MsgBoxStyle.Information, "Contoso Language Lab")
                End If
            Else
                If normalSorting() Then frmChecking.Close() : MsgBox("The process has been successfully completed.", MsgBoxStyle.Information, "Contoso Language Lab")
            End If
            ' The form closes after either path, whether the sort succeeded or showed a message.
            Me.Close()
        Catch ex As System.Exception
            MsgBox(ex.Message & Microsoft.VisualBasic.vbCrLf & "Exception Source : " & ex.Source, MsgBoxStyle.Critical, "Contoso Language Lab")
            End
        End Try
    End Sub

    Private Sub bntCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bntCancel.Click
        ' Closing the main form ends Application.Run in Main, and with it the program.
        Me.Close() : GC.Collect()

    End Sub

End Class
