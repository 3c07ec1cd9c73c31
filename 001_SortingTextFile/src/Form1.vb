' A Windows Forms tool that reads a text file, sorts its lines with a SortingEngine under a chosen
' rule and format, and writes the result to a second file in ascending or descending order. The
' form builds the engine on load and fills the rule and format combo boxes. The two browse buttons
' fill the input and output path boxes, and picking an input also proposes an output path. The
' sort button ties these together: read, split into trimmed lines, sort, join, write. Each handler
' except quit shows any exception in a message box and ends the program.
#Region "Libraried to use"
Imports System
Imports System.IO
Imports PLCKhmerSorting
Imports System.Windows.Forms
#End Region

#Region "Form1 Class"
Public Class Form1

#Region "Variables and Instance"
    ''' <summary>
    ''' Created once in Form1_Load. If that fails the program ends, so the sort handler can use it
    ''' without a null check.
    ''' </summary>
    Public sortEng As SortingEngine
#End Region

#Region "Sub Main()"
    'The main entry point for the application.
    <STAThread()> Public Shared Sub main()
        Application.EnableVisualStyles()
        ' Blocks until the form is closed.
        Application.Run(New Form1)
    End Sub
#End Region

#Region "Constructor - Form Load"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' No sort can run without the engine, so a failure here ends the program rather than
            ' leaving the form open.
            sortEng = New SortingEngine
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & "Exception Source : " & ex.Source, MsgBoxStyle.Critical, "Example Language Lab")
            End
        End Try

        'Call Add Sort Rule into the ComboBox
        cmbRule.Items.Add("Chuon Nath Dictionary")
        ' These strings must match the Case labels in bntSort_Click exactly; otherwise that
        ' handler reports the rule as invalid and exits.
        cmbRule.Items.Add("PAN Rule")

        'Call Add Format into the ComboBox
        cmbFormat.Items.Add("Text")
        ' These strings must match the inner Case labels in bntSort_Click in the same way.
        cmbFormat.Items.Add("Number")
    End Sub

#End Region

#Region "getFileContent - Read file"
    Private Function getFileContent(ByVal fileName As String) As String
        Dim tmpStr As String = ""

        Try
            ' Any failure, including a bad path or denied access, is reported by the Catch below
            ' with the same "does not exist" message.
            Dim myReader As New StreamReader(fileName)
            tmpStr = myReader.ReadToEnd()
            myReader.Close()
        Catch
            Throw New Exception("The source file does not exist..")
        End Try

        Return tmpStr
    End Function
#End Region

#Region "writeToFile - write file with content"
    Private Sub writeToFile(ByVal fileWrite As String, ByVal output As String)
        Try
            ' StreamWriter creates the file or overwrites it. Any error, such as a missing folder,
            ' is reported with the same message.
            Dim writer As New StreamWriter(fileWrite)
            writer.Write(output)
            writer.Close()
        Catch
            Throw New Exception("The destination file does not exist...")
        End Try
    End Sub
#End Region

#Region "CheckFilesExist - check if file exist"

    ''' <summary>
    ''' Returns True only when both dialogs have CheckFileExists set. Only the first check shows a
    ''' message.
    ''' </summary>
    Private Function checkFilesExist() As Boolean
        Try
            If Me.OpenFileDialog2.CheckFileExists = False Then
                MsgBox("File does not exists. Please insert text file document and try again!", MsgBoxStyle.Information, "Example Language Lab")
                Return False
            End If

            If Me.SaveFileDialog1.CheckFileExists = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

#End Region

#Region "getPathWithoutExtension - get the file's path without its extension"

    'to get the file's path without its extension
    Private Function getPathWithoutExtension(ByVal filename As String) As String
        Dim tmpPath As String
        Dim tmpStr() As String = Nothing
        Dim i As Integer

        Try
            'the text after the last dot is the extension
            tmpStr = filename.Split(".")

            ' A name with no dot comes back unchanged.
            If tmpStr.Length = 1 Then
                Return tmpStr(0)
            Else
                ' Rejoins every piece except the last, each with a trailing dot. "C:\in\a.b.txt"
                ' splits into "C:\in\a", "b" and "txt", giving "C:\in\a.b.", and the Remove below
                ' drops the final dot to return "C:\in\a.b".
                For i = 0 To tmpStr.Length - 2
                    tmpPath += tmpStr(i) + "."
                Next
            End If

            tmpPath = tmpPath.Remove(tmpPath.Length - 1, 1)

            Return tmpPath

        Catch exp As Exception
            Throw New Exception(exp.Message)
        End Try

    End Function

#End Region

#Region "Button1 - To Browse a file"

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim tmpString As String = ""

        Try
            tmpString = Me.tbInputFile.Text()

            If tbInputFile.Text <> "" Then
                ' Only text with a colon at index 1, like "C:\...", is used as the start folder;
                ' other text is ignored.
                If tmpString.Length > 1 AndAlso tmpString.Chars(1) = ":" Then
                    OpenFileDialog2.InitialDirectory = tmpString
                End If
            End If

            OpenFileDialog2.Filter = "txt files (*.txt)|*.txt"

            If OpenFileDialog2.ShowDialog() = DialogResult.OK Then
                tbInputFile.Text = OpenFileDialog2.FileName
                ' For "C:\in\words.txt" this proposes "C:\in\words(Sorted).txt" as the output.
                tmpString = getPathWithoutExtension(OpenFileDialog2.FileName)
                'Since output file has not been set yet, do it for the user
                tmpString += "(Sorted).txt"
                tbOutputFile.Text = tmpString
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & "Error Source: " & ex.Source, MsgBoxStyle.Critical, "Example Language Lab")
            End
        End Try
    End Sub
#End Region

#Region "Button2 - To set output file..."

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim previousOutputFile As String
        Try
            Me.SaveFileDialog1.Filter = "txt files (*.txt)|*.txt"

            If Me.tbOutputFile.Text <> "" Then
                previousOutputFile = Me.tbOutputFile.Text
                SaveFileDialog1.InitialDirectory = Me.tbOutputFile.Text
            End If

            ' On cancel the box keeps its earlier path. If it was empty, previousOutputFile is
            ' Nothing and the box stays empty.
            If Me.SaveFileDialog1.ShowDialog() = DialogResult.Cancel Then
                Me.tbOutputFile.Text = previousOutputFile
                Exit Sub
            Else
                Me.tbOutputFile.Text = Me.SaveFileDialog1.FileName
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & "Error Source: " & ex.Source, MsgBoxStyle.Critical, "Example Language Lab")
            End
        End Try
    End Sub
#End Region

#Region "Button3 - Quit"
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
#End Region

#Region "bntSort - To call sorting process in terms of ascending/descending"
    Private Sub bntSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntSort.Click
        Dim i As Integer
        Dim sortWords() As String
        Dim theoutput As String

        Try
            'Read the file
            theoutput = getFileContent(tbInputFile.Text)
            ' vbNewLine is passed where a Char is expected, so only its first character, the
            ' carriage return, is used as the separator. Each piece after the first then starts
            ' with a line feed.
            sortWords = theoutput.Split(vbNewLine)

            'In this to removes all leading and trailing
            'occurrences of the characters in the given array.
            For i = 0 To sortWords.Length - 1
                ' Trim removes that leading line feed together with any spaces, so the engine sees
                ' bare words.
                sortWords(i) = sortWords(i).Trim
            Next

            'call sorting process
            'case 1 - Chuon Nath Rule else - PAN Rule
            Select Case cmbRule.Text
                Case "Chuon Nath Dictionary"
                    Select Case cmbFormat.Text
                        Case "Text"
                            'Sort method 1
                            'normalized output or not input text
                            If chbNormalizedOutput.Checked = True Then
                                ' The engine's return value is not used; the array passed in is
                                ' what gets joined and written afterwards. The checkbox picks
                                ' sortWithNormalisedOutput over sort.
                                sortEng.sortWithNormalisedOutput(sortWords, RULE.CHUON_NATH)
                            Else
                                'Sort method 2
                                sortEng.sort(sortWords, RULE.CHUON_NATH)
                            End If
                        Case "Number"
                            ' Number format passes a FORMAT value instead of a RULE value.
                            sortEng.sortNumber(sortWords, FORMAT.UNDER_CHUON_NATH)
                        Case Else
                            ' Exits before anything is written, so the output file is left
                            ' untouched.
                            MsgBox("Format for sorting given is invalid.", MsgBoxStyle.Information, "Example Language Lab") : Exit Sub
                    End Select
                Case "PAN Rule"
                    Select Case cmbFormat.Text
                        Case "Text"
                            'Sort method 1
                            'normalized output or not input text
                            If chbNormalizedOutput.Checked = True Then
                                sortEng.sortWithNormalisedOutput(sortWords, RULE.PAN)
                            Else
                                'Sort method 2
                                sortEng.sort(sortWords, RULE.PAN)
                            End If
                        Case "Number"
                            sortEng.sortNumber(sortWords, FORMAT.PAN)
                        Case Else
                            MsgBox("Format for sorting given is invalid.", MsgBoxStyle.Information, "Example Language Lab") : Exit Sub
                    End Select
                Case Else
                    MsgBox("Rule for sorting given is invalid.", MsgBoxStyle.Information, "Example Language Lab") : Exit Sub
            End Select

            ' Reused as the accumulator for the joined result.
            theoutput = ""

            'Check what are choose: ascending or desending
            If Me.rbAscending.Checked = True Then
                'Ascending
                For i = 0 To sortWords.Length - 1
                    ' No line break after the last entry, so "a","b","c" becomes "a", "b" and "c"
                    ' on three lines with nothing after "c".
                    If i = sortWords.Length - 1 Then
                        theoutput += sortWords(i)
                    Else
                        theoutput += sortWords(i) & vbNewLine
                    End If
                Next
            Else
                'Descending
                For i = 0 To sortWords.Length - 1
                    ' Descending reverses by prepending. The first element goes in with no break
                    ' and ends up last, so "a","b","c" yields "c", "b", "a" on three lines.
                    If i = 0 Then
                        theoutput = sortWords(i) & theoutput
                    Else
                        'adding vbnewline symbol
                        theoutput = sortWords(i) & vbNewLine & theoutput
                    End If
                Next
            End If

            'Write the file
            writeToFile(Me.tbOutputFile.Text, theoutput.Trim())
            ' Reached only after the write succeeds. The written text was trimmed, so blank lines
            ' at either end of the output are dropped.
            MsgBox("The process has been successfully completed.", MsgBoxStyle.Information, "Example Language Lab")
        Catch ex As Exception
            ' Any failure while reading, sorting or writing ends the program after the message.
            MsgBox(ex.Message & ControlChars.NewLine & "Error Source: " & ex.Source, MsgBoxStyle.Critical, "Example Language Lab")
            End
        End Try
    End Sub

#End Region

End Class
#End Region
