Imports System
Imports Extensibility
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop

''' <summary>
''' The ProgId here must match the "!&lt;KhmerCollation.Connect&gt;" OnAction string set on the
''' toolbar buttons. That string is how Office routes a button click to this add-in.
''' </summary>
<Guid("413A8690-7354-49EB-811D-6B28DEE38820"), ProgId("KhmerCollation.Connect")> _
Public Class Connect

    Implements IDTExtensibility2

    Dim applicationObject As Object
    Dim addInInstance As Object
    Dim WrdApp As Microsoft.Office.Interop.Word.Application
    Dim XlsApp As Microsoft.Office.Interop.Excel.Application


    ''' <summary>
    ''' WithEvents fields keep the button objects referenced so Click keeps firing. Only the one
    ''' that matches the host is ever set.
    ''' </summary>
    Private WithEvents BtnWrdSort As CommandBarButton

    Private WithEvents BtnXlsSort As CommandBarButton

    Dim Path, RootPath, OrigPath As String


    ''' <summary>
    ''' Removes the toolbar button by its tag. The host is identified by the type of the object
    ''' stored in OnConnection.
    ''' </summary>
    Public Sub OnBeginShutdown(ByRef custom As Array) Implements IDTExtensibility2.OnBeginShutdown
        If TypeOf applicationObject Is Word.Application Then
            Dim MsOfficeControl As New MsOfficeControls(WrdApp)
            MsOfficeControl.DelButton("Standard", "Khmer Sorting") 'remove a special tollbar button
        ElseIf TypeOf applicationObject Is Excel.Application Then
            Dim MsOfficeControl As New MsOfficeControls(XlsApp)
            MsOfficeControl.DelButton("Standard", "Khmer Sorting") 'remove a special tollbar button
        End If
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As Array) Implements IDTExtensibility2.OnAddInsUpdate

    End Sub

    Public Sub OnStartupComplete(ByRef custom As Array) Implements IDTExtensibility2.OnStartupComplete

    End Sub

    Public Sub OnDisconnection(ByVal RemoveMode As ext_DisconnectMode, ByRef custom As Array) Implements IDTExtensibility2.OnDisconnection

    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As ext_ConnectMode, ByVal addInInst As Object, ByRef custom As Array) Implements IDTExtensibility2.OnConnection
        applicationObject = application
        addInInstance = addInInst

        If TypeOf applicationObject Is Word.Application Then
            WrdApp = CType(applicationObject, Microsoft.Office.Interop.Word.Application)
            'Add Control on the Toolbar button
            Dim MsOfficeControl As New MsOfficeControls(WrdApp)
            ' A leftover button tagged "Khmer Sorting" is removed first, so reconnecting does
            ' not add a second one. Only the first match is removed.
            MsOfficeControl.DelButton("Standard", "Khmer Sorting") 'remove a special tollbar button
            BtnWrdSort = MsOfficeControl.AddButtonInToolBar("Standard", "Khmer Sorting", _
                       "!<" & "KhmerCollation.Connect" & ">")
        ElseIf TypeOf applicationObject Is Excel.Application Then
            XlsApp = CType(applicationObject, Microsoft.Office.Interop.Excel.Application)
            'Add Control on the Toolbar button
            Dim MsOfficeControl As New MsOfficeControls(XlsApp)
            MsOfficeControl.DelButton("Standard", "Khmer Sorting") 'remove a special tollbar button
            BtnXlsSort = MsOfficeControl.AddButtonInToolBar("Standard", "Khmer Sorting", _
                       "!<" & "KhmerCollation.Connect" & ">")
        End If
    End Sub

    Private Sub BtnWrdSort_Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean) Handles BtnWrdSort.Click
        Try
            'sets the root path of the MS Windows, Normal C/Windows folder
            Dim tmp() As String
            'sets the first string in root path array to the only root path without the windows derectory
            tmp = Environment.SystemDirectory.Split("\"c)
            ' The first segment of the system path is the drive. For example,
            ' "C:\Windows\system32" gives "C:", so the tool folder becomes "C:\Program
            ' Files\...".
            RootPath = tmp(0)

            OrigPath = Environment.CurrentDirectory
            ' The tool starts with its install folder as the working directory. The previous
            ' directory is restored after launch, or after a failed one.
            Environment.CurrentDirectory = RootPath + "\Program Files\TALRITEC Software\Khmer Unicode Collation"

            Path = RootPath + "\Program Files\TALRITEC Software\Khmer Unicode Collation"
            ' Wait is False, so Shell returns once the process starts. The directory is
            ' restored without waiting for the tool to exit.
            Call Shell(Path & "\wordSorting.exe", AppWinStyle.NormalFocus, False)
        Catch ex As Exception
            ' Any failure, such as a missing executable, is shown in a message box instead of
            ' reaching the host.
            MsgBox(ex.Message, MsgBoxStyle.Information, "PAN Localization Cambodia of TELRIVIK")
        Finally
            Environment.CurrentDirectory = OrigPath
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the Word handler, but this one starts ExcelSorting.exe.
    ''' </summary>
    Private Sub BtnXlsSort_Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean) Handles BtnXlsSort.Click
        Try
            'sets the root path of the MS Windows, Normal C/Windows folder
            Dim tmp() As String
            'sets the first string in root path array to the only root path without the windows derectory
            tmp = Environment.SystemDirectory.Split("\"c)
            RootPath = tmp(0)


            OrigPath = Environment.CurrentDirectory
            Environment.CurrentDirectory = RootPath + "\Program Files\TALRITEC Software\Khmer Unicode Collation"


            Path = RootPath + "\Program Files\TALRITEC Software\Khmer Unicode Collation"
            Call Shell(Path & "\ExcelSorting.exe", AppWinStyle.NormalFocus, False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "PAN Localization Cambodia of TELRIVIK")
        Finally
            Environment.CurrentDirectory = OrigPath
        End Try
    End Sub
End Class
