''' <summary>
''' Answers the message boxes (and a file dialog) that a form shows, on the form's own thread, and
''' keeps their texts. Replies are given in order; a message box with no reply left gets OK.
''' </summary>
Friend Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public FileDialog As FileDialog
    Public FileName As String
    Private ReadOnly replies As Queue(Of DialogResult)
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub New(ParamArray replies() As DialogResult)
        Me.replies = New Queue(Of DialogResult)(replies)
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If form.GetType().Name = "MessageBoxForm" AndAlso form.Visible AndAlso answered.Add(form) Then
                Texts.Add(CStr(form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)))
                Console.WriteLine(Texts.Last())
                form.DialogResult = If(replies.Count > 0, replies.Dequeue(), DialogResult.OK)
            End If
        Next
        If FileDialog IsNot Nothing Then
            Dim name As Control = dialogControl("fileNameComboBox")
            If name.FindForm() IsNot Nothing AndAlso name.FindForm().Visible Then
                name.Text = FileName
                CType(dialogControl("openSaveButton"), Button).PerformClick()
                FileDialog = Nothing
            End If
        End If
    End Sub

    Private Function dialogControl(ByVal field As String) As Control
        Return CType(GetType(FileDialog).GetField(field, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(FileDialog), Control)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' A program's path that ends the process (End) runs here, in a child process: the program starts
''' from its own Main, its message boxes are answered and printed a line each, and once its window is
''' up and loaded, the steps are done on it: "control=text" sets a control's text, "click=control" clicks it, and
''' "reply=Yes" answers a message box (in order).
''' </summary>
Module ChildProcess

    Sub Main(ByVal args() As String)
        Dim replies = args.Where(Function(a) a.StartsWith("reply=")).Select(Function(a) CType([Enum].Parse(GetType(DialogResult), a.Substring(6)), DialogResult))
        Dim answers As New MessageBoxes(replies.ToArray())
        Dim steps As New Timer With {.Interval = 100}
        AddHandler steps.Tick, Sub()
                                   Dim main As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = args(0) AndAlso f.Visible)
                                   If main Is Nothing OrElse New StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "OnLoad") Then Return
                                   steps.Stop()
                                   For Each [step] As String In args.Skip(1).Where(Function(a) Not a.StartsWith("reply="))
                                       Dim parts() As String = [step].Split({"="c}, 2)
                                       If parts(0) = "click" Then
                                           CType(main.Controls.Find(parts(1), True)(0), Button).PerformClick()
                                       Else
                                           main.Controls.Find(parts(0), True)(0).Text = parts(1)
                                       End If
                                   Next
                               End Sub
        steps.Start()
        Select Case args(0)
            Case "Form1" : SortingTextFile.Form1.main()
            Case "frmMain" : Word_Automation_with_Collation.frmMain.Main()
            Case "EXCELSORT" : Excel_Collation.EXCELSORT.main()
        End Select
    End Sub

    ''' <summary>
    ''' Runs the child with the given settings, waits for it to end, and returns what it printed.
    ''' </summary>
    Public Function Run(ByVal settings As Dictionary(Of String, String), ParamArray args() As String) As String
        Dim start As New ProcessStartInfo("mono", """" & New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath & """ " & String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        For Each setting In settings
            start.EnvironmentVariables(setting.Key) = setting.Value
        Next
        Using child As Process = Process.Start(start)
            Dim output As Task(Of String) = child.StandardOutput.ReadToEndAsync()
            Dim ended As Boolean = child.WaitForExit(60000)
            If Not ended Then child.Kill()
            Assert.True(ended, "the program did not end")
            Return output.Result
        End Using
    End Function

End Module
