' Stand-in for two members of Visual Basic's run-time that fail under Mono: GetObject with no path
' (attach to a running application) and Shell with a Windows path. Unqualified calls in the
' project's files reach these before Microsoft.VisualBasic's.
Public Module Automation

    ''' <summary>
    ''' With no path, "attaches" to the running application: the stand-in that CreateObject makes
    ''' for the class, which fails when its document setting is missing.
    ''' </summary>
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If String.IsNullOrEmpty(PathName) Then Return CreateObject([Class])
        Return Microsoft.VisualBasic.Interaction.GetObject(PathName, [Class])
    End Function

    ''' <summary>
    ''' Starts the whole command line as one program, its backslashes read as slashes.
    ''' </summary>
    Public Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional ByVal Wait As Boolean = False, Optional ByVal Timeout As Integer = -1) As Integer
        Return Process.Start(PathName.Replace("\"c, "/"c)).Id
    End Function

End Module
