' Runs a dialog that attaches to a running Excel instance, reads the current selection and
' rewrites it in the order the user picks: a sort column, an optional tie-break column, a
' direction for each, and a rule. On load it records the selection's address and size and fills
' the column lists. On OK, a multi-column selection is read into a Collection of row arrays,
' ordered by sortarray through compare and the collation engine, and written back cell by cell. A
' one-column selection instead gathers its non-empty cells with Find, passes them to the sorting
' engine and writes them back from the top. Selection size, address, a cell cursor and loop
' counters are shared through fields, and most failures show a message and end the process with
' End.
Option Strict Off
Option Explicit On 

Imports excel = Microsoft.Office.Interop.Excel
Imports System.Threading

Public Class EXCELSORT

    ''' <summary>
    ''' Windows Forms and the Excel COM objects expect a single-threaded apartment, so the entry
    ''' point is marked STAThread before the form is run.
    ''' </summary>
    <STAThread()> Public Shared Sub main()
        Application.EnableVisualStyles()
        Application.Run(New EXCELSORT)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Running Excel instance found by initial; it is set to Nothing before every End and on close.
    ''' </summary>
    Private xlapp As excel.Application
    ''' <summary>
    ''' Sheet that was active when the dialog loaded; every cell read and write goes through
    ''' xlsheet.Range(stadd).
    ''' </summary>
    Private xlsheet As excel.Worksheet
    Private rng As excel.Range
    ''' <summary>
    ''' Holds the column comparers used by compare for multi-column selections.
    ''' </summary>
    Private collate As PLCKhmerCollation.CollationEngine
    ''' <summary>
    ''' Sorts the string arrays of the one-column path.
    ''' </summary>
    Private sortEng As PLCKhmerSorting.SortingEngine
    ''' <summary>
    ''' Rows read by getinitdatafromExcel, one String array per row. sortarray empties it while
    ''' building the sorted result.
    ''' </summary>
    Private list As New Collection
    Private temp() As String
    ''' <summary>
    ''' Address of the selection as Excel reports it, for example "$A$1:$C$10". Reading and writing
    ''' both index cells inside this range.
    ''' </summary>
    Private stadd As String
    ''' <summary>
    ''' oneColumn becomes True only for a one-column selection. It then routes cmdOK to the
    ''' Find-based whole-column path instead of sortarray.
    ''' </summary>
    Private oneColumn As Boolean = False
    ''' <summary>
    ''' Shared loop counters. getinitdatafromExcel, writeResult, getdatawholecolumn and the load
    ''' code all reuse them, so a loop over them must not call another method that also uses them.
    ''' </summary>
    Private j, i As Integer
    ''' <summary>
    ''' Total number of cells selected, which is rows times columns for a single block. The read and
    ''' write loops stop when m reaches it.
    ''' </summary>
    Private countSelected As Integer = 0
    ''' <summary>
    ''' One-based cell cursor within the selection, minus one. getinitdatafromExcel advances it
    ''' while reading and writeResult resets it to 0 before writing.
    ''' </summary>
    Private m As Integer = 0
    ''' <summary>
    ''' Row and column counts of the selection, set on load; stcol both sizes each row array and
    ''' picks the one-column path.
    ''' </summary>
    Private strow As Integer
    Private stcol As Integer
    ''' <summary>
    ''' Progress form shown while data is read, and closed before any result or error message.
    ''' </summary>
    Private frmcheck As New Checking

    ''' <summary>
    ''' Direction of the primary column; sortarray chooses its Asc or Desc loop from it.
    ''' </summary>
    Public Enum SortType As Byte
        Asc = 1
        Desc = 2
    End Enum

    ''' <summary>
    ''' Picks which comparer compare uses; Number compares with the YEAR format.
    ''' </summary>
    Public Enum Rule As Byte
        chounnat = 1
        PAN = 2
        Number = 3
    End Enum
    ''' <summary>
    ''' Direction used only to break ties on the primary column.
    ''' </summary>
    Public Enum ThenType As Byte
        Asc = 1
        Desc = 2
    End Enum


    ''' <summary>
    ''' Validates the form, reads the selection and runs one of six paths, chosen by type (Text or
    ''' Number) and by whether the selection has one column. A type other than Text or Number does
    ''' nothing.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' The dialog stays hidden while the sheet is read and written, and the last step shows
            ' it again unless the form was closed.
            Me.Hide()
            Dim array1 As Collection
            If cmbSortby.Text = "" Then
                MsgBox("Please select the column number and rule before sorting.", _
                       MsgBoxStyle.Exclamation, "TordeTec Cambodia")
            ElseIf cmbType1.Text = "" Then
                MsgBox("Please select type before sorting process.", _
                       MsgBoxStyle.Exclamation, "TordeTec Cambodia")
            Else
                ' Reads the rows before any rule check, and also sets oneColumn when the selection
                ' has one column. So the branches below can rely on that flag.
                array1 = getinitdatafromExcel()
                Dim numsortby, numthenby As Integer
                Dim SortedOption, Thenoption As Byte
                ' SelectedIndex plus one, and each call below subtracts one again, so the value
                ' passed is the zero-based position in a row array. For a selection starting at
                ' column A, choosing "Column C" gives index 2.
                numsortby = cmbSortby.SelectedIndex + 1
                ' -1 here becomes -2 in the calls, and compare skips the tie-break for any
                ' negative index, so no then-by column is used when none is chosen or it equals
                ' the sort column.
                If cmbThenby.Text = "(none)" Or cmbThenby.Text = "" Or cmbThenby.Text = cmbSortby.Text Then
                    numthenby = -1
                Else
                    ' cmbThenby starts with "(none)", so its SelectedIndex is one higher than the
                    ' column's position. Choosing "Column B" gives 2, and the later minus one
                    ' makes it row index 1.
                    numthenby = cmbThenby.SelectedIndex
                End If
                ' The defaults are Desc. A checked Ascending button switches them to Asc.
                SortedOption = SortType.Desc
                Thenoption = ThenType.Desc
                If optAsc1.Checked Then SortedOption = SortType.Asc
                If optAsc2.Checked Then Thenoption = ThenType.Asc
                Select Case cmbType1.Text
                    Case "Text"
                        Try
                            ' Rejects rule text typed in that is not one of the listed items, as
                            ' well as an empty rule.
                            If cmbRule.Items.IndexOf(cmbRule.Text) < 0 Then
                                MsgBox("Please select the column number and rule before sorting.", _
                                       MsgBoxStyle.Exclamation, "TordeTec Cambodia")
                            Else
                                Select Case cmbRule.Text
                                    Case "Chuon Nath Dictionary"
                                        If oneColumn = True Then
                                            Try
                                                ' For one column, the sheet is read again through
                                                ' getdatawholecolumn instead of using array1, which
                                                ' is empty on this path.
                                                temp = getdatawholecolumn()
                                                sortEng.sort(temp, PLCKhmerSorting.RULE.ChounNath)
                                                writedatawholecolumn(temp, SortedOption)
                                            Catch exp As Exception
                                                MsgBox(exp.Message & vbCrLf & "Exception Source : " & _
                                                        exp.Source, MsgBoxStyle.Critical, "TordeTec Cambodia")
                                                End
                                            End Try
                                        Else
                                            ' sortarray empties the collection it is given, so
                                            ' array1 is replaced by the sorted rows that
                                            ' writeResult then writes over the selection.
                                            array1 = sortarray(array1, numsortby - 1, numthenby - 1, SortedOption, Thenoption, Rule.chounnat)
                                            writeResult(array1)
                                        End If
                                    Case "PAN Rule"
                                        If oneColumn = True Then
                                            Try
                                                temp = getdatawholecolumn()
                                                sortEng.sort(temp, PLCKhmerSorting.RULE.PAN)
                                                writedatawholecolumn(temp, SortedOption)
                                            Catch exp As Exception
                                                MsgBox(exp.Message & vbCrLf & "Exception Source : " & _
                                                        exp.Source, MsgBoxStyle.Critical, "TordeTec Cambodia")
                                                End
                                            End Try
                                        Else
                                            array1 = sortarray(array1, numsortby - 1, numthenby - 1, SortedOption, Thenoption, Rule.PAN)
                                            writeResult(array1)
                                        End If
                                End Select
                                ' Reached for both Text rules once the writing is done. Closing
                                ' the form disposes it, so the dialog is not shown again
                                ' afterwards.
                                frmcheck.Close()
                                MsgBox("The process has been successfully completed.", _
                                       MsgBoxStyle.Information, "TordeTec Cambodia")
                                Me.Close()
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "TordeTec Cambodia")
                        End Try
                    Case "Number"
                        Try
                            ' Unlike the Text branch, only an empty rule is rejected here; the
                            ' rule's value is not used because Number always sorts with the YEAR
                            ' format.
                            If cmbRule.Text = "" Then
                                MsgBox("Please select the column number and rule before sorting.", _
                                       MsgBoxStyle.Exclamation, "TordeTec Cambodia")
                            Else
                                If oneColumn = True Then
                                    Try
                                        temp = getdatawholecolumn()
                                        ' Checking before sorting means a bad value ends the
                                        ' program before anything in the sheet is cleared.
                                        checkNumber(temp)
                                        sortEng.sortNumber(temp, PLCKhmerSorting.FORMAT.YEAR)
                                        writedatawholecolumn(temp, SortedOption)
                                    Catch exp As Exception
                                        MsgBox(exp.Message & vbCrLf & "Exception Source : " & _
                                                exp.Source, MsgBoxStyle.Critical, "TordeTec Cambodia")
                                        End
                                    End Try
                                Else
                                    ' Holds the sort column of each sorted row so checkNumber can
                                    ' inspect it. It has strow slots, one for each row read.
                                    Dim sgetonecolumn(strow - 1) As String
                                    Dim arrayStr() As String
                                    array1 = sortarray(array1, numsortby - 1, numthenby - 1, SortedOption, Thenoption, Rule.Number)
                                    For i = 1 To array1.Count
                                        arrayStr = CType(array1.Item(i), String())
                                        sgetonecolumn(i - 1) = arrayStr(numsortby - 1)
                                    Next
                                    ' The check runs after sorting but before writeResult, and
                                    ' checkNumber ends the process on a bad value. So on failure
                                    ' the sheet is left exactly as it was.
                                    checkNumber(sgetonecolumn)
                                    writeResult(array1)
                                End If
                                frmcheck.Close()
                                MsgBox("The process has been successfully completed.", _
                                       MsgBoxStyle.Information, "TordeTec Cambodia")
                                Me.Close()
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "TordeTec Cambodia")
                        End Try
                End Select
            End If
            ' After a message the sort is undone: the dialog comes back, and a second OK sorts.
            If Not Me.IsDisposed Then frmcheck.Hide() : Me.Show()
        Catch exp As Exception
            MsgBox(exp.Message & vbCrLf & "Exception Source : " & _
                   exp.Source, MsgBoxStyle.Critical, "TordeTec Cambodia")
            End
        End Try
    End Sub

    ''' <summary>
    ''' Reads a multi-column selection into list, one trimmed String array of stcol values for each
    ''' row, reading the cells in order with the single index of Cells. For a one-column selection
    ''' it only sets oneColumn and returns the empty list, and it ends the process if no rows were
    ''' read.
    ''' </summary>
    Private Function getinitdatafromExcel() As Collection
        Dim temp() As String
        Try
            frmcheck.Show()
            Application.DoEvents()
            If stcol <> 1 Then
                If strow > 1 Then
                    i = 0
                    ' Starts from the shared cursor m, so it reads the whole selection only while
                    ' m is still 0 from load. Each pass through the outer loop takes exactly stcol
                    ' cells.
                    Do While m < countSelected
                        ' A fresh array is allocated for each row; reusing one array would leave
                        ' every entry of list pointing at the same last row.
                        ReDim temp(stcol - 1)
                        For j = 0 To stcol - 1
                            ' Cells with one index walks the range row by row, left to right, so
                            ' every stcol consecutive cells form one row array. For A1:C2, cells
                            ' 1-3 are row 1 and cells 4-6 are row 2. Value is the cell's value,
                            ' not its displayed text, and writeResult later writes it back.
                            rng = xlsheet.Range(stadd).Cells(m + 1)
                            temp(j) = CStr(rng.Value).Trim
                            m = m + 1
                        Next j
                        list.Add(temp)
                    Loop
                Else
                    frmcheck.Close()
                    MsgBox("The application found no valid record to be sorted." & vbCrLf & _
                           "You might have not selected the columns to be sorted." _
                           , MsgBoxStyle.Critical, "TordeTec Cambodia")
                    xlapp = Nothing
                    End
                End If
            Else
                oneColumn = True
            End If
            ' Only multi-column selections can arrive here with an empty list; for one column the
            ' data is read later by getdatawholecolumn.
            If oneColumn = False And list.Count = 0 Then
                If list.Count = 0 Then
                    frmcheck.Close()
                    MsgBox("The application found no valid record to be sorted." & vbCrLf & _
                           "You might have not selected the columns to be sorted." _
                           , MsgBoxStyle.Critical, "TordeTec Cambodia")
                    End
                End If
            End If
            getinitdatafromExcel = list
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Clears the selection, then writes the rows of col in order, stcol cells per row, starting at
    ''' the first cell. For 3 rows of 2 columns this fills cells 1 to 6 in one pass, which also
    ''' brings m to countSelected and ends the outer loop.
    ''' </summary>
    Public Sub writeResult(ByRef col As Collection) 'sub having been called from other class, data need to be safeguarded
        m = 0
        Dim temp() As String
        Try
            xlapp.Range(stadd).ClearContents()
            If Not col.Count = 0 Then
                Do While m < countSelected
                    For i = 1 To col.Count
                        temp = col(i)
                        For j = 0 To stcol - 1
                            rng = xlsheet.Range(stadd).Cells(m + 1)
                            rng.Value = temp(j)
                            m = m + 1
                        Next j
                    Next i
                Loop
            End If
            ' col is passed ByRef, so the caller's variable is set to Nothing here, not just the
            ' local copy.
            col = Nothing
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both arrays are rows from the same selection, so numsortby and numthenby index the same
    ''' column in each. A then-by result (11 or 22) can only come when the primary comparison
    ''' returned neither 1 nor 2. Each comparer may be called twice for the same pair, once for each
    ''' value tested.
    ''' </summary>
    Private Function compare(ByVal array1() As String, ByVal array2() As String, ByRef numsortby As Integer, _
                             ByRef numthenby As Integer, ByVal ruletype As Rule) As Byte
        'Function compare two arrays if array1 > array2 return 1, if array1 < array2 return 2 return 0 if they equal
        Select Case ruletype
            Case Rule.chounnat
                Try
                    If collate.collateChounnatRule(array1(numsortby), array2(numsortby)) = 1 Then Return 1
                    If collate.collateChounnatRule(array1(numsortby), array2(numsortby)) = 2 Then Return 2
                    ' The caller passes -2 when there is no then-by column, which fails this test
                    ' and makes unequal-by-tie rows compare as 0.
                    If numthenby >= 0 Then
                        If collate.collateChounnatRule(array1(numthenby), array2(numthenby)) = 1 Then Return 11
                        If collate.collateChounnatRule(array1(numthenby), array2(numthenby)) = 2 Then Return 22
                        Return 0
                    Else
                        Return 0
                    End If
                Catch exp As Exception
                    Throw New Exception(exp.Message)
                End Try
            Case Rule.PAN
                Try
                    If collate.collateGeneralRule(array1(numsortby), array2(numsortby)) = 1 Then Return 1
                    If collate.collateGeneralRule(array1(numsortby), array2(numsortby)) = 2 Then Return 2
                    If numthenby >= 0 Then
                        If collate.collateGeneralRule(array1(numthenby), array2(numthenby)) = 1 Then Return 11
                        If collate.collateGeneralRule(array1(numthenby), array2(numthenby)) = 2 Then Return 22
                        Return 0
                    Else
                        Return 0
                    End If
                Catch exp As Exception
                    Throw New Exception(exp.Message)
                End Try
            Case Rule.Number
                Try
                    If collate.collateNumber(array1(numsortby), array2(numsortby), PLCKhmerCollation.FORMAT.YEAR) = 1 Then Return 1
                    If collate.collateNumber(array1(numsortby), array2(numsortby), PLCKhmerCollation.FORMAT.YEAR) = 2 Then Return 2
                    If numthenby >= 0 Then
                        If collate.collateNumber(array1(numthenby), array2(numthenby), PLCKhmerCollation.FORMAT.YEAR) = 1 Then Return 11
                        If collate.collateNumber(array1(numthenby), array2(numthenby), PLCKhmerCollation.FORMAT.YEAR) = 2 Then Return 22
                        Return 0
                    Else
                        Return 0
                    End If
                Catch exp As Exception
                    Throw New Exception(exp.Message)
                End Try
        End Select

    End Function

    ''' <summary>
    ''' Selection sort. Each pass scans the remaining rows, keeps the least (Asc) or greatest (Desc)
    ''' row under compare, moves it to sortedRows and removes it from list. So n rows cost about
    ''' n²/2 comparisons, e.g. 1,000 rows take about 500,000. A row replaces the current pick only
    ''' on a strict result, so rows that compare equal keep their original order. list refers to
    ''' the caller's Collection, so that collection is empty when this returns.
    ''' </summary>
    Private Function sortarray(ByVal list As Collection, ByRef numsortby As Integer, ByRef numthenby As Integer, _
        ByVal SortedOption As SortType, ByVal Thenoption As ThenType, ByVal ruletype As Rule) As Collection
        ' This local j hides the shared field, so the sort's loop does not disturb the counters
        ' that other methods use.
        Dim j As Integer
        Dim index As Integer
        Dim checkarray() As String
        Dim sortedRows As New Collection
        Select Case SortedOption
            Case SortType.Asc
                Try
                    Do While list.Count > 0
                        index = 1
                        ' The first remaining row is the starting pick. In the Asc loop a later
                        ' row replaces it only if the current pick is greater (result 1), so each
                        ' pass selects the least row.
                        checkarray = list(1)
                        For j = 2 To list.Count
                            If compare(checkarray, list(j), numsortby, numthenby, ruletype) = 1 Then
                                checkarray = list(j)
                                index = j
                            Else
                                ' Reached when the primary comparison is not 1, including when it
                                ' is 2. A result of 2 matches neither 11 nor 22, so only primary
                                ' ties can change the pick. Then Asc takes the row whose then-by
                                ' value is smaller, Then Desc the larger one.
                                Select Case Thenoption
                                    Case ThenType.Asc
                                        If compare(checkarray, list(j), numsortby, numthenby, ruletype) = 11 Then
                                            checkarray = list(j)
                                            index = j
                                        End If
                                    Case ThenType.Desc
                                        If compare(checkarray, list(j), numsortby, numthenby, ruletype) = 22 Then
                                            checkarray = list(j)
                                            index = j
                                        End If
                                End Select
                            End If
                        Next j
                        ' The picked array itself is moved, not copied, so sortedRows and the
                        ' caller's rows share the same arrays.
                        sortedRows.Add(checkarray)
                        ' Collection indexes are one-based, which matches index starting at 1 and
                        ' j starting at 2.
                        list.Remove(index)
                    Loop
                Catch exp As Exception
                    Throw New Exception(exp.Message)
                End Try
            Case SortType.Desc
                Try
                    Do While list.Count > 0
                        index = 1
                        checkarray = list(1)
                        For j = 2 To list.Count
                            ' Mirrors the Asc loop: a result of 2 means the current pick is
                            ' smaller, so each pass keeps the greatest row by the primary column.
                            ' The then-by handling is the same in both loops.
                            If compare(checkarray, list(j), numsortby, numthenby, ruletype) = 2 Then
                                checkarray = list(j)
                                index = j
                            Else
                                Select Case Thenoption
                                    Case ThenType.Asc
                                        If compare(checkarray, list(j), numsortby, numthenby, ruletype) = 11 Then
                                            checkarray = list(j)
                                            index = j
                                        End If
                                    Case ThenType.Desc
                                        If compare(checkarray, list(j), numsortby, numthenby, ruletype) = 22 Then
                                            checkarray = list(j)
                                            index = j
                                        End If
                                End Select
                            End If
                        Next j
                        sortedRows.Add(checkarray)
                        list.Remove(index)
                    Loop
                Catch exp As Exception
                    Throw New Exception(exp.Message)
                End Try
        End Select
        sortarray = sortedRows
    End Function

    ''' <summary>
    ''' Scans every character of every string; a character that is not one of the ten listed code
    ''' points closes the progress form, shows the message and ends the process. An empty string
    ''' passes, since it has no characters to test.
    ''' </summary>
    Private Sub checkNumber(ByVal getarray() As String)
        Try
            Dim k, p, x As Integer
            For k = 0 To getarray.Length - 1
                For p = 0 To getarray(k).Length - 1
                    x = AscW(getarray(k).Chars(p))
                    If Not x = 6112 And Not x = 6113 And Not x = 6114 And _
                            Not x = 6115 And Not x = 6116 And Not x = 6117 And _
                            Not x = 6118 And Not x = 6119 And Not x = 6120 And _
                            Not x = 6121 Then
                        frmcheck.Close()
                        MsgBox("Number sorting incompleted: There are non-Khmer numbers." & vbCrLf & _
                               "Please check and try again later.", MsgBoxStyle.Exclamation, _
                               "TordeTec Cambodia")
                        xlapp = Nothing
                        End
                    End If
                Next
            Next
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Adds "Column XY" items from two-letter name s1 through two-letter name s2. The first pass of
    ''' the first letter starts at s1's second letter, later first letters start at A, and it stops
    ''' after adding s2. For "AY" to "BB" this adds AY, AZ, BA and BB.
    ''' </summary>
    Private Sub generateStringForColumn(ByVal s1 As String, ByVal s2 As String)
        Dim temp As String
        Try
            ' t marks the first pass; once it no longer equals s1's first letter, later letters
            ' run their second letter from A.
            Dim t As Integer = Asc(s1.Chars(0))
            For i = Asc(s1.Chars(0)) To Asc("Z")
                If t = Asc(s1.Chars(0)) Then
                    For j = Asc(s1.Chars(1)) To Asc("Z")
                        If i = Asc(s2.Chars(0)) And j = Asc(s2.Chars(1)) Then
                            temp = "Column " & Chr(i) & Chr(j)
                            cmbSortby.Items.Add(temp)
                            cmbThenby.Items.Add(temp)
                            Exit Sub
                        Else
                            temp = "Column " & Chr(i) & Chr(j)
                            cmbSortby.Items.Add(temp)
                            cmbThenby.Items.Add(temp)
                        End If
                    Next
                    t = Asc(s1.Chars(0)) + 1
                Else
                    For j = Asc("A") To Asc("Z")
                        If i = Asc(s2.Chars(0)) And j = Asc(s2.Chars(1)) Then
                            temp = "Column " & Chr(i) & Chr(j)
                            cmbSortby.Items.Add(temp)
                            cmbThenby.Items.Add(temp)
                            Exit Sub
                        Else
                            temp = "Column " & Chr(i) & Chr(j)
                            cmbSortby.Items.Add(temp)
                            cmbThenby.Items.Add(temp)
                        End If
                    Next
                End If
            Next
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For a one-column selection, collects the trimmed value of each non-empty cell using Find
    ''' with "*" and FindNext. Because FindNext wraps around, the loop stops when it comes back to
    ''' the first address found. Empty cells are skipped, so the array may be shorter than the
    ''' selection.
    ''' </summary>
    Private Function getdatawholecolumn() As String()
        Dim temp() As String
        Dim firstcellAddress As String
        Try
            i = 0
            If stcol = 1 Then 'count number col and get ypu see it is one
                ' Searching instead of walking Cells keeps a whole-column address such as "$B:$B"
                ' to the cells that hold something. The order found does not matter, because the
                ' result is sorted afterwards.
                rng = xlsheet.Range(stadd).Find("*", , excel.XlFindLookIn.xlFormulas, , , excel.XlSearchDirection.xlNext, , , True)
                If Not rng Is Nothing Then
                    firstcellAddress = rng.Address
                    Do
                        If Not rng.Text Is Nothing Then
                            ReDim Preserve temp(i)
                            temp(i) = CStr(rng.Value).Trim
                            i += 1
                            rng = xlsheet.Range(stadd).FindNext(rng)
                        End If
                    Loop While Not rng.Address = firstcellAddress And Not rng Is Nothing
                End If
            End If
            If temp Is Nothing Then
                frmcheck.Close()
                MsgBox("The application found no valid record to be sorted." & vbCrLf & _
                           "You might have not selected the columns to be sorted." _
                           , MsgBoxStyle.Critical, "TordeTec Cambodia")
                End
            End If
            ' The result is Nothing only when nothing was found or the selection has more than one
            ' column, and that case ends the process above.
            getdatawholecolumn = temp
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Only called when oneColumn is True, which getinitdatafromExcel sets only for a one-column
    ''' selection. Descending writes the engine's result from last to first.
    ''' </summary>
    Private Sub writedatawholecolumn(ByVal getarr() As String, ByVal sort As SortType)
        ' Writes the sorted values back into the selection from its first cell. Because the column
        ' is cleared first and the values are packed together, any empty cells end up below the
        ' data.
        Dim rng2 As excel.Range
        Try
            xlapp.Range(stadd).ClearContents()
            If stcol = 1 Then 'count number col and get ypu see it is one
                If sort = SortType.Asc Then
                    For i = 0 To getarr.Length - 1
                        rng2 = xlsheet.Range(stadd).Cells(i + 1)
                        rng2.Value = getarr(i)
                    Next
                Else
                    ' The descending write walks the array from the end. It places cells by the
                    ' shared m instead of by i, so it starts at cell m plus one.
                    i = getarr.Length - 1
                    Do While Not getarr Is Nothing And i >= 0
                        rng2 = xlsheet.Range(stadd).Cells(m + 1)
                        rng2.Value = getarr(i)
                        i = i - 1
                        m = m + 1
                    Loop
                End If
            End If
        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches to Excel, which must already be running, and takes the active sheet of the active
    ''' workbook. If that fails, the process ends.
    ''' </summary>
    Private Sub initial()
        Try
            'Retrieve Excel Object and set the sheet
            Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            ' The culture set above applies to this thread, so later string conversions of cell
            ' values use en-US formatting.
            Dim activeworkbook As excel.Workbook
            ' GetObject with no path returns the running Excel application; it throws when there
            ' is none, which leads to the Catch below.
            xlapp = CType(GetObject(, "excel.application"), excel.Application)
            activeworkbook = xlapp.ActiveWorkbook
            xlsheet = activeworkbook.ActiveSheet
        Catch exp As Exception
            xlapp = Nothing
            MsgBox("Microsoft Excel Application not found!", MsgBoxStyle.Critical, "TordeTec Cambodia")
            End
        End Try

    End Sub

    ''' <summary>
    ''' Creates both engines, sets default type and rule, attaches to Excel and records the
    ''' selection. It then fills the column lists from the selection's address. A selection of one
    ''' cell or one row, a full sheet, or an address it cannot handle ends the process before the
    ''' dialog is shown.
    ''' </summary>
    Private Sub EXCELSORT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim getarray() As String
        Dim stcolumn As String

        'first of all we initiate whole library and launch the excel application.
        Try
            collate = New PLCKhmerCollation.CollationEngine()
            sortEng = New PLCKhmerSorting.SortingEngine()
        Catch exp As Exception
            MsgBox(exp.Message & vbCrLf & "Exception Source : " & _
                    exp.Source, MsgBoxStyle.Critical, "TordeTec Cambodia")
            End
        End Try
        cmbType1.Text = "Text"
        cmbType2.Text = "Text"
        cmbRule.Text = "Chuon Nath Dictionary"
        ' "(none)" goes in first so that every column in cmbThenby sits one index higher than in
        ' cmbSortby, which cmdOK_Click relies on.
        cmbThenby.Items.Add("(none)")
        initial()
        Try
            ' Going through Application means these counts come from Excel's current selection,
            ' which may differ from the active sheet used for reading and writing.
            countSelected = xlsheet.Cells.Areas.Application.Selection.Count
            strow = xlsheet.Cells.Areas.Application.Selection.rows.count
            stcol = xlsheet.Cells.Areas.Application.Selection.columns.count
        Catch exp As Exception
            MsgBox("The selection type is invalid.", MsgBoxStyle.Critical, "TordeTec Cambodia")
            xlapp = Nothing
            End
        End Try
        ' At least two cells across at least two rows are required, because a single row has
        ' nothing to order.
        If countSelected > 1 And strow > 1 Then
            If strow = 65536 And stcol = 256 Then
                MsgBox("Excel Khmer unicode Sorting can not support for reaching to the maximum number of cells." _
                       , MsgBoxStyle.Critical, "TordeTec Cambodia")
                xlapp = Nothing
                End
            Else
                stadd = xlsheet.Cells.Areas.Application.Selection.Address
                ' Splitting on "$" gives the column letters at fixed positions. "$A$1:$C$10" gives
                ' 5 parts, with "A" at 1 and "C" at 3. A whole-column address such as "$A:$C"
                ' gives 3 parts: "A:" and "C".
                getarray = stadd.Split("$"c)
                If Not stcol = 1 Then
                    If getarray.Length = 3 Then
                        Dim exceptionCol() As String = getarray(1).Split(":"c)
                        ' With 3 parts and more than one column, the letter before the colon
                        ' differs from the last part, for example "A" and "C", so such selections
                        ' end here.
                        If Not exceptionCol(0) = getarray(2) Then
                            MsgBox("Excel supports only one column for such kind selection." _
                             , MsgBoxStyle.Critical, "TordeTec Cambodia")
                            End
                        End If
                    Else
                        MsgBox("Please do not click anywhere in Excel document during process." & vbCrLf & _
                               "Otherwise, the application will be terminated." _
                               , MsgBoxStyle.Information, "TordeTec Cambodia")
                        ' Both ends are single letters, for example A to C, so the names come
                        ' straight from the character codes.
                        If getarray(1).Length = 1 And getarray(3).Length = 1 Then
                            For i = Asc(getarray(1)) To Asc(getarray(3))
                                cmbSortby.Items.Add("Column " & Chr(i))
                                cmbThenby.Items.Add("Column " & Chr(i))
                            Next
                        ElseIf getarray(1).Length = 1 And Not getarray(3).Length = 1 Then
                            For i = Asc(getarray(1)) To Asc("Z")
                                cmbSortby.Items.Add("Column " & Chr(i))
                                cmbThenby.Items.Add("Column " & Chr(i))
                            Next
                            For i = Asc("A") To Asc("Z")
                                For j = Asc("A") To Asc("Z")
                                    stcolumn = Chr(i) & Chr(j)
                                    If stcolumn = getarray(3) Then
                                        cmbSortby.Items.Add("Column " & getarray(3))
                                        cmbThenby.Items.Add("Column " & getarray(3))
                                        GoTo endgen
                                    Else
                                        cmbSortby.Items.Add("Column " & stcolumn)
                                        cmbThenby.Items.Add("Column " & stcolumn)
                                    End If
                                Next
                            Next
                        Else
                            ' Both ends have two letters, so generateStringForColumn handles the
                            ' run that spans first letters.
                            generateStringForColumn(getarray(1), getarray(3))
                        End If
' The default sort column is the first column of the selection.
endgen:                 cmbSortby.Text = "Column " & getarray(1)
                    End If
                Else
                    ' A one-column selection offers only its own column: part 2 for a whole-column
                    ' address, part 1 otherwise.
                    If getarray.Length = 3 Then
                        cmbSortby.Items.Add("Column " & getarray(2))
                        cmbSortby.Text = "Column " & getarray(2)
                    Else
                        cmbSortby.Items.Add("Column " & getarray(1))
                        cmbSortby.Text = "Column " & getarray(1)
                    End If
                    cmbSortby.Select()
                    ' With a single column there is nothing to break ties on, so the second group
                    ' of choices is disabled.
                    GroupBox2.Enabled = False
                End If
            End If
        Else
            ' The dialog never opens for a selection that fails the size test; references are
            ' dropped and the process ends.
            MsgBox("Please select the columns for sorting...", MsgBoxStyle.Information, "TordeTec Cambodia")
            xlapp = Nothing
            GC.Collect()
            End
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Dim answer As MsgBoxResult = MsgBoxResult.Yes
            ' Only a Yes answer ends the process; No leaves the dialog open with nothing changed.
            answer = MsgBox("Are you sure you want to quit program?", MsgBoxStyle.YesNo, "TordeTec Cambodia")
            If answer = MsgBoxResult.Yes Then
                End
            End If
        Catch exp As Exception
            MsgBox(exp.Message & vbCrLf & "Exception Source : " & _
                   exp.Source, MsgBoxStyle.Critical, "TordeTec Cambodia")
            End
        End Try
    End Sub

    ''' <summary>
    ''' Drops the references to Excel and the collation engine and forces a collection, so their
    ''' wrappers can be reclaimed now instead of at some later collection.
    ''' </summary>
    Private Sub EXCELSORT_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        xlapp = Nothing
        collate = Nothing
        GC.Collect()
    End Sub
End Class
