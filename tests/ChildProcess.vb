Module ChildProcess
    Sub Main(ByVal args() As String)
        Console.WriteLine("child")
    End Sub
End Module
