<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1, which sorts a text file of CR LF lines into an output file, through its controls.
''' </summary>
Public Class SortingTextFileTests

    ''' <summary>
    ''' Each test instance makes its own folder when it is constructed, so the fixed names input.txt
    ''' and output.txt never clash between tests.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "form1-" & Guid.NewGuid().ToString("N"))).FullName

    ' Sorts a file of CR LF lines with the form's settings; returns the output file and the messages.
    Private Function sortFile(ByVal lines() As String, ByVal rule As String, ByVal format As String, ByVal descending As Boolean, Optional ByVal normalized As Boolean = False) As String
        Dim input As String = Path.Combine(folder, "input.txt")
        ' The lines are joined with no trailing CR LF, so each expected output is built with the
        ' same String.Join.
        File.WriteAllText(input, String.Join(vbCrLf, lines))
        Using answers As New MessageBoxes, form As New Form1
            form.Show()
            form.tbInputFile.Text = input
            form.tbOutputFile.Text = Path.Combine(folder, "output.txt")
            form.cmbRule.Text = rule
            form.cmbFormat.Text = format
            form.rbDescending.Checked = descending
            form.chbNormalizedOutput.Checked = normalized
            form.bntSort.PerformClick()
            ' A successful sort shows exactly one message box.
            Assert.Equal({"The process has been successfully completed."}, answers.Texts)
        End Using
        Return File.ReadAllText(Path.Combine(folder, "output.txt"))
    End Function

    <Fact>
    Public Sub SortsTextLinesUnderEachRuleAndDirection()
        Dim words() As String = {"កៅ", "កុំ", "កូ", "កុ"}
        Assert.Equal(String.Join(vbCrLf, {"កុ", "កូ", "កៅ", "កុំ"}), sortFile(words, "Chuon Nath Dictionary", "Text", False))
        ' Descending PAN gives the exact reverse of the ascending PAN order checked in
        ' EngineTests.
        Assert.Equal(String.Join(vbCrLf, {"កៅ", "កូ", "កុំ", "កុ"}), sortFile(words, "PAN Rule", "Text", True))
        ' The last argument asks for normalised output, so the misordered subscripts come back
        ' rewritten.
        Assert.Equal(String.Join(vbCrLf, {"ក្រា", "ស្ត្រ"}), sortFile({"ស្រ្ត", "កា្រ"}, "PAN Rule", "Text", False, True))
    End Sub

    <Fact>
    Public Sub SortsKhmerNumbersByValue()
        Assert.Equal(String.Join(vbCrLf, {"១", "២", "១០"}), sortFile({"១០", "២", "១"}, "PAN Rule", "Number", False))
    End Sub

    <Fact>
    Public Sub BrowseSuggestsTheOutputFileAndSaveToAndQuitWork()
        Dim input As String = Path.Combine(folder, "list.txt")
        File.WriteAllText(input, "ក")
        Using answers As New MessageBoxes, form As New Form1
            form.Show()
            answers.FileDialog = form.OpenFileDialog2
            answers.FileName = input
            form.Button1.PerformClick()
            Assert.Equal(input, form.tbInputFile.Text)
            ' Picking list.txt suggests an output file in the same folder, with (Sorted) inserted
            ' before the extension.
            Assert.Equal(Path.Combine(folder, "list(Sorted).txt"), form.tbOutputFile.Text)
            answers.FileDialog = form.SaveFileDialog1
            answers.FileName = Path.Combine(folder, "other.txt")
            form.Button2.PerformClick()
            Assert.Equal(Path.Combine(folder, "other.txt"), form.tbOutputFile.Text)
            form.Button3.PerformClick()
            ' Button3 hides the form.
            Assert.False(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub MissingInputFileIsReportedAndEndsTheProgram()
        ' A missing input file makes the program report it and end, so this test runs Form1 in a
        ' child process; no output file may be left behind.
        Dim output As String = ChildProcess.Run(New Dictionary(Of String, String), "Form1", "tbInputFile=" & Path.Combine(folder, "missing.txt"), "tbOutputFile=" & Path.Combine(folder, "out.txt"), "click=bntSort")
        Assert.Contains("The source file does not exist..", output)
        Assert.False(File.Exists(Path.Combine(folder, "out.txt")))
    End Sub

End Class
