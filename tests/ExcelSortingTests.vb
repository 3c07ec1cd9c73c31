''' <summary>
''' Drives the Excel sorting dialog against a tab-separated text file that takes the place of the
''' workbook. The file is named by EXCEL_WORKBOOK and the selected range by EXCEL_SELECTION. Each
''' test writes the sheet, sets those variables, shows the dialog, sets its controls, clicks OK and
''' reads the file back to check the row order. Paths that end the process run in a child through
''' ChildProcess.Run, which passes the same settings as environment variables.
''' </summary>
Public Class ExcelSortingTests

    ''' <summary>
    ''' A Guid in the name gives each test instance its own file.
    ''' </summary>
    Private ReadOnly workbook As String = Path.Combine(Path.GetTempPath(), "excel-" & Guid.NewGuid().ToString("N") & ".tsv")
    ''' <summary>
    ''' The columns are A (text), B (Khmer numbers) and C (the original row number), so every move
    ''' of a row can be seen in C.
    ''' </summary>
    Private ReadOnly rows() As String = {"ខ" & vbTab & "២" & vbTab & "1", "ក" & vbTab & "១០" & vbTab & "2", "គ" & vbTab & "២" & vbTab & "3", "ក" & vbTab & "៣" & vbTab & "4"}

    ''' <summary>
    ''' The same pairs are set in this process by openDialog and passed to child processes by
    ''' ChildProcess.Run.
    ''' </summary>
    Private Function settings(ByVal selection As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"EXCEL_WORKBOOK", workbook}, {"EXCEL_SELECTION", selection}}
    End Function

    ' Opens the dialog over the stand-in Excel's sheet and selection; the caller answers its messages.
    Private Function openDialog(ByVal sheet() As String, ByVal selection As String) As EXCELSORT
        ' The sheet and the variables are in place before the EXCELSORT form is created.
        File.WriteAllLines(workbook, sheet)
        For Each setting In settings(selection)
            Environment.SetEnvironmentVariable(setting.Key, setting.Value)
        Next
        Dim form As New EXCELSORT
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub SortsRowsBySortByThenByThenByColumn()
        Using answers As New MessageBoxes, form As EXCELSORT = openDialog(rows, "A1:C4")
            form.cmbThenby.Text = "Column B"
            form.optDesc2.Checked = True
            ' This sorts by column A ascending, then by column B descending as text. Both ក rows
            ' come first, with ៣ ahead of ១០ because ៣ sorts after ១ as text; ខ and គ follow.
            form.cmdOK.PerformClick()
            Assert.Equal("The process has been successfully completed.", answers.Texts.Last())
        End Using
        Assert.Equal({"ក" & vbTab & "៣" & vbTab & "4", "ក" & vbTab & "១០" & vbTab & "2", "ខ" & vbTab & "២" & vbTab & "1", "គ" & vbTab & "២" & vbTab & "3"}, File.ReadAllLines(workbook))
        Using answers As New MessageBoxes, form As EXCELSORT = openDialog(rows, "A1:C4")
            form.cmbType1.Text = "Number"
            form.cmbSortby.Text = "Column B"
            form.optDesc1.Checked = True
            form.cmbThenby.Text = "Column A"
            form.optDesc2.Checked = True
            ' Sorted as numbers by column B descending, the values are 10, 3, 2, 2. The tie on 2
            ' is broken by column A descending, so គ (row 3) comes before ខ (row 1).
            form.cmdOK.PerformClick()
        End Using
        Assert.Equal({"ក" & vbTab & "១០" & vbTab & "2", "ក" & vbTab & "៣" & vbTab & "4", "គ" & vbTab & "២" & vbTab & "3", "ខ" & vbTab & "២" & vbTab & "1"}, File.ReadAllLines(workbook))
    End Sub

    <Fact>
    Public Sub SortsOneColumnAndAWholeColumnWithBlanksBelow()
        Using answers As New MessageBoxes, form As EXCELSORT = openDialog({"កៅ", "កុំ", "កូ", "កុ"}, "A1:A4")
            form.cmbRule.Text = "PAN Rule"
            form.cmdOK.PerformClick()
        End Using
        ' This is the same PAN order that EngineTests checks, here reached through the dialog.
        Assert.Equal({"កុ", "កុំ", "កូ", "កៅ"}, File.ReadAllLines(workbook))
        Using answers As New MessageBoxes, form As EXCELSORT = openDialog({"a" & vbTab & "២", "b", "c" & vbTab & "១០", "d", "e" & vbTab & "១"}, "B:B")
            form.cmbType1.Text = "Number"
            form.optDesc1.Checked = True
            form.cmdOK.PerformClick()
        End Using
        ' For the whole column B:B, rows b and d have no value. The numbers 10, 2 and 1 move to
        ' the top in descending order and the blanks go below. Column A stays as it was, because
        ' only B was selected.
        Assert.Equal({"a" & vbTab & "១០", "b" & vbTab & "២", "c" & vbTab & "១", "d", "e"}, File.ReadAllLines(workbook))
    End Sub

    <Fact>
    Public Sub AnEmptiedTypeOrRuleBringsTheDialogBackForASecondOK()
        Using answers As New MessageBoxes, form As EXCELSORT = openDialog(rows, "A1:C4")
            form.cmbType1.Text = ""
            ' An empty type stops the sort with a message. The dialog stays open and the file is
            ' untouched, so OK can be clicked again.
            form.cmdOK.PerformClick()
            Assert.Equal("Please select type before sorting process.", answers.Texts.Last())
            Assert.True(form.Visible)
            form.cmbType1.Text = "Text"
            form.cmbRule.Text = ""
            form.cmdOK.PerformClick()
            Assert.Equal("Please select the column number and rule before sorting.", answers.Texts.Last())
            Assert.True(form.Visible)
            Assert.Equal(rows, File.ReadAllLines(workbook))
            form.cmbRule.Text = "Chuon Nath Dictionary"
            form.cmdOK.PerformClick()
            Assert.Equal("The process has been successfully completed.", answers.Texts.Last())
        End Using
        ' With the default column A ascending, the two ក rows lead, and ១០ comes before ៣ as text,
        ' so row 2 ends up first.
        Assert.Equal("ក" & vbTab & "១០" & vbTab & "2", File.ReadAllLines(workbook)(0))
    End Sub

    <Fact>
    Public Sub CancelAsksFirst()
        ' With OK then No queued, the dialog is still open after Cancel. The Yes answer ends the
        ' program, so that case runs in a child, and the child's printed output must hold the
        ' question.
        Using answers As New MessageBoxes(DialogResult.OK, DialogResult.No), form As EXCELSORT = openDialog(rows, "A1:C4")
            form.cmdCancel.PerformClick()
            Assert.Equal("Are you sure you want to quit program?", answers.Texts.Last())
            Assert.True(form.Visible)
        End Using
        Dim output As String = ChildProcess.Run(settings("A1:C4"), "EXCELSORT", "click=cmdCancel", "reply=OK", "reply=Yes")
        Assert.Contains("Are you sure you want to quit program?", output)
    End Sub

    <Fact>
    Public Sub MistakesEndTheProgramWithTheirMessage()
        File.WriteAllLines(workbook, {"ក" & vbTab & "២", "ខ" & vbTab & "1"})
        ' Column B holds "1", a non-Khmer digit, so the number sort fails, the process ends and
        ' the file keeps its order.
        Dim output As String = ChildProcess.Run(settings("A1:B2"), "EXCELSORT", "cmbType1=Number", "cmbSortby=Column B", "click=cmdOK")
        Assert.Contains("Number sorting incompleted: There are non-Khmer numbers.", output)
        Assert.Equal({"ក" & vbTab & "២", "ខ" & vbTab & "1"}, File.ReadAllLines(workbook))
        ' A selection of a single row, A1:B1, gets the message asking for columns.
        Assert.Contains("Please select the columns for sorting...", ChildProcess.Run(settings("A1:B1"), "EXCELSORT"))
        ' An empty EXCEL_WORKBOOK makes the dialog report that no Excel was found.
        Assert.Contains("Microsoft Excel Application not found!", ChildProcess.Run(New Dictionary(Of String, String) From {{"EXCEL_WORKBOOK", ""}}, "EXCELSORT"))
    End Sub

End Class
