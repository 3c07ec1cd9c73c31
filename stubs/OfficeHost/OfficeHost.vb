' Stand-in for the Office host's part (not Office): makes the stand-in Word or Excel, loads the
' add-in by its ProgId as Office does, connects it, clicks its button and shuts it down on Enter.
Module OfficeHost

    Sub Main(ByVal args() As String)
        Dim application As Object = CreateObject(args(0) & ".Application")
        Dim addIn As IDTExtensibility2 = CType(CreateObject("KhmerCollation.Connect"), IDTExtensibility2)
        Dim custom As Array = New Object() {}
        addIn.OnConnection(application, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        Dim standard As CommandBar = CType(application.CommandBars("Standard"), CommandBar)
        printBar(standard)
        CType(standard.FindControl(, , "Khmer Sorting"), CommandBarButton).Execute()
        Console.WriteLine("Press Enter to shut down.")
        Console.ReadLine()
        addIn.OnBeginShutdown(custom)
        printBar(standard)
    End Sub

    Private Sub printBar(ByVal bar As CommandBar)
        Console.WriteLine("Standard bar: " & bar.Controls.Count & " button(s)")
        For i As Integer = 1 To bar.Controls.Count
            Console.WriteLine("  " & bar.Controls(i).Caption)
        Next
    End Sub

End Module
