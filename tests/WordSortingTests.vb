''' <summary>
''' Drives the Word sorting dialog against a text file of paragraphs named by WORD_DOCUMENT.
''' sortDocument writes the lines, shows the dialog, sets the type, lets the caller set any other
''' controls, clicks OK and returns the message texts. The test then reads the file back to check
''' the new order. Paths that end the program run in a child through ChildProcess.Run with the
''' variable passed in.
''' </summary>
Public Class WordSortingTests

    ''' <summary>
    ''' The Guid gives each test instance its own document.
    ''' </summary>
    Private ReadOnly document As String = Path.Combine(Path.GetTempPath(), "word-" & Guid.NewGuid().ToString("N") & ".txt")

    ' Opens the dialog over the stand-in Word's document, sets it up and clicks OK; returns the messages.
    Private Function sortDocument(ByVal lines() As String, ByVal type As String, ByVal setUp As Action(Of frmMain)) As List(Of String)
        File.WriteAllLines(document, lines)
        ' The variable is set before frmMain is created, so the new dialog is opened over this
        ' document.
        Environment.SetEnvironmentVariable("WORD_DOCUMENT", document)
        Using answers As New MessageBoxes, form As New frmMain
            form.Show()
            form.cmbType.Text = type
            setUp(form)
            form.bntOK.PerformClick()
            ' The texts list is returned, so the caller can still read it after Using disposes the
            ' MessageBoxes timer.
            Return answers.Texts
        End Using
    End Function

    <Fact>
    Public Sub SortsParagraphsUnderEachRuleAndDirection()
        Dim words() As String = {"កៅ", "កុំ", "កូ", "កុ"}
        sortDocument(words, "Text", Sub(f) f.cmbChooseRule.Text = "Chuon Nath Dictionary")
        Assert.Equal({"កុ", "កូ", "កៅ", "កុំ"}, File.ReadAllLines(document))
        sortDocument(words, "Text", Sub(f)
                                        f.cmbChooseRule.Text = "PAN Rule"
                                        f.rbDescending.Checked = True
                                    End Sub)
        ' Descending PAN gives the exact reverse of the ascending PAN order.
        Assert.Equal({"កៅ", "កូ", "កុំ", "កុ"}, File.ReadAllLines(document))
        ' No rule is chosen here, so the dialog's default rule applies; the output comes back
        ' normalised, with one success message.
        Dim messages = sortDocument({"ស្រ្ត", "កា្រ"}, "Text", Sub(f) f.chbNormalizedOutput.Checked = True)
        Assert.Equal({"ក្រា", "ស្ត្រ"}, File.ReadAllLines(document))
        Assert.Equal({"The process has been successfully completed."}, messages)
    End Sub

    <Fact>
    Public Sub SortsNumbersByValueAndRefusesOtherText()
        ' Sub(f) Return leaves every control at its default.
        sortDocument({"១០", "២", "១"}, "Number", Sub(f) Return)
        Assert.Equal({"១", "២", "១០"}, File.ReadAllLines(document))
        Assert.Equal({"Some data given is not number."}, sortDocument({"១", "x", "២"}, "Number", Sub(f) Return))
        ' A single non-number line refuses the whole sort and leaves the file as it was.
        Assert.Equal({"១", "x", "២"}, File.ReadAllLines(document))
    End Sub

    <Fact>
    Public Sub SortsTableRowsByTheChosenColumn()
        Dim table() As String = {"ក" & vbTab & "៣" & vbTab & "a", "ខ" & vbTab & "១០" & vbTab & "b", "គ" & vbTab & "២" & vbTab & "c"}
        sortDocument(table, "Text", Sub(f) f.cmbSortBy.Text = "Column 2")
        ' As text, column 2 orders ១០, ២, ៣, because only the first digits ១, ២ and ៣ are
        ' compared.
        Assert.Equal({"ខ" & vbTab & "១០" & vbTab & "b", "គ" & vbTab & "២" & vbTab & "c", "ក" & vbTab & "៣" & vbTab & "a"}, File.ReadAllLines(document))
        sortDocument(table, "Number", Sub(f)
                                          f.cmbSortBy.Text = "Column 2"
                                          f.rbDescending.Checked = True
                                      End Sub)
        ' As numbers in descending order, column 2 gives 10, 3, 2.
        Assert.Equal({"ខ" & vbTab & "១០" & vbTab & "b", "ក" & vbTab & "៣" & vbTab & "a", "គ" & vbTab & "២" & vbTab & "c"}, File.ReadAllLines(document))
        ' The table is written again, because the sorts above reordered the file.
        File.WriteAllLines(document, table)
        Dim output As String = ChildProcess.Run(New Dictionary(Of String, String) From {{"WORD_DOCUMENT", document}}, "frmMain", "cmbSortBy=Column 4", "click=bntOK")
        ' The table has only three columns, so Column 4 is refused with a message that ends the
        ' program, and the file must stay unchanged.
        Assert.Contains("Please check the column number and try again.", output)
        Assert.Equal(table, File.ReadAllLines(document))
    End Sub

    <Fact>
    Public Sub CancelClosesAndNoWordIsReported()
        File.WriteAllLines(document, {"ខ", "ក"})
        Environment.SetEnvironmentVariable("WORD_DOCUMENT", document)
        Using form As New frmMain
            form.Show()
            ' Cancel hides the dialog without touching the document.
            form.bntCancel.PerformClick()
            Assert.False(form.Visible)
        End Using
        Assert.Equal({"ខ", "ក"}, File.ReadAllLines(document))
        ' An empty WORD_DOCUMENT makes the dialog report that Word was not found.
        Dim output As String = ChildProcess.Run(New Dictionary(Of String, String) From {{"WORD_DOCUMENT", ""}}, "frmMain")
        Assert.Contains("Microsoft Word application not found!", output)
    End Sub

End Class
