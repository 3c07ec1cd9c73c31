''' <summary>
''' Tests the Office add-in against Word and Excel application objects. It connects the add-in
''' through the ProgId KhmerCollation.Connect, checks that the toolbar button appears, clicks it
''' while a program is missing and again once it is installed, and checks that shutdown removes the
''' button. It also tests the MsOfficeControls helpers on Word's menu bar and Standard toolbar. The
''' programs are copied into a fixed absolute folder, and the process each click starts is found by
''' reading /proc. Finding the process that way needs a Linux process file system.
''' </summary>
Public Class KhmerCollationTests

    ''' <summary>
    ''' install() fills this absolute folder, and started() looks for it in the command lines of
    ''' running processes.
    ''' </summary>
    Private Const installFolder As String = "/Program Files/TALRITEC Software/Khmer Unicode Collation"
    Private ReadOnly document As String = Path.Combine(Path.GetTempPath(), "addin-" & Guid.NewGuid().ToString("N") & ".txt")

    ' The install step of the README: the programs and what they load, in the install folder.
    Private Shared Sub install()
        ' The built files sit beside the test assembly; CodeBase is a URI, so LocalPath turns it
        ' into a file path.
        Dim built As String = Path.GetDirectoryName(New Uri(GetType(KhmerCollationTests).Assembly.CodeBase).LocalPath)
        Directory.CreateDirectory(installFolder)
        For Each name As String In {"wordSorting.exe", "ExcelSorting.exe", "Office.dll", "PLCKhmerCollation.dll"}
            ' Overwrite is true, so install() can run again over an earlier install, as
            ' connectClickAndShutDown does.
            File.Copy(Path.Combine(built, name), Path.Combine(installFolder, name), True)
        Next
    End Sub

    ' Whether a process running the program from the install folder turns up within 20 seconds; it is ended.
    Private Shared Function started(ByVal program As String) As Boolean
        ' 100 tries with 200 ms sleeps gives the 20-second limit.
        For tries As Integer = 1 To 100
            ' Only /proc folders with all-digit names are processes, and the name is the process
            ' id.
            For Each folder As String In Directory.GetDirectories("/proc").Where(Function(d) Path.GetFileName(d).All(AddressOf Char.IsDigit))
                Try
                    ' A process can exit between the listing and the read; the IOException that
                    ' follows is skipped.
                    If File.ReadAllText(folder & "/cmdline").Contains(installFolder & "/" & program) Then
                        ' The program is killed as soon as it is found, so it does not outlive the
                        ' test.
                        Process.GetProcessById(CInt(Path.GetFileName(folder))).Kill()
                        Return True
                    End If
                Catch ex As IOException
                End Try
            Next
            Threading.Thread.Sleep(200)
        Next
        Return False
    End Function

    ' Connects the add-in as the host does, after a connection that left its button behind; the
    ' button's click shows an error while the program is missing, and starts it once installed.
    Private Sub connectClickAndShutDown(ByVal host As Object, ByVal bar As CommandBar, ByVal program As String)
        Dim custom As Array = New Object() {}
        CType(CreateObject("KhmerCollation.Connect"), IDTExtensibility2).OnConnection(host, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        Dim addIn As IDTExtensibility2 = CType(CreateObject("KhmerCollation.Connect"), IDTExtensibility2)
        ' The first add-in object connects and is never shut down. A second one connecting to the
        ' same host must reuse that button rather than add another, so the count stays 1.
        addIn.OnConnection(host, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        Assert.Equal(1, bar.Controls.Count)
        Dim button As CommandBarButton = CType(bar.FindControl(, , "Khmer Sorting"), CommandBarButton)
        ' The "!<ProgId>" form of OnAction routes the button's click to the KhmerCollation.Connect
        ' add-in.
        Assert.Equal("!<KhmerCollation.Connect>", button.OnAction)
        install()
        ' Installing and then deleting just this program leaves it missing, so the click must show
        ' exactly one message.
        File.Delete(Path.Combine(installFolder, program))
        Using answers As New MessageBoxes
            button.Execute()
            Assert.Single(answers.Texts)
        End Using
        install()
        button.Execute()
        Assert.True(started(program))
        ' Shutting down the second add-in alone removes the button, which takes the count from 1
        ' to 0.
        addIn.OnBeginShutdown(custom)
        Assert.Equal(0, bar.Controls.Count)
    End Sub

    <Fact>
    Public Sub WordGetsTheButtonThatStartsWordSorting()
        File.WriteAllLines(document, {"ខ", "ក"})
        Environment.SetEnvironmentVariable("WORD_DOCUMENT", document)
        Dim word As New Word.Application
        ' The Word side reads the document named by WORD_DOCUMENT, which was just written above.
        connectClickAndShutDown(word, word.CommandBars("Standard"), "wordSorting.exe")
    End Sub

    <Fact>
    Public Sub ExcelGetsTheButtonThatStartsExcelSorting()
        File.WriteAllLines(document, {"ខ", "ក"})
        Environment.SetEnvironmentVariable("EXCEL_WORKBOOK", document)
        ' The Excel side reads the sheet from EXCEL_WORKBOOK and the range from EXCEL_SELECTION.
        Environment.SetEnvironmentVariable("EXCEL_SELECTION", "A1:A2")
        Dim excel As New Excel.Application
        connectClickAndShutDown(excel, excel.CommandBars("Standard"), "ExcelSorting.exe")
    End Sub

    Private Shared Function captions(ByVal controls As CommandBarControls) As IEnumerable(Of String)
        ' Command bar controls are indexed from 1, so the range runs from 1 to Count.
        Return Enumerable.Range(1, controls.Count).Select(Function(i) controls(i).Caption)
    End Function

    <Fact>
    Public Sub MsOfficeControlsAddsAndDeletesMenusAndButtons()
        File.WriteAllLines(document, {"ក"})
        Environment.SetEnvironmentVariable("WORD_DOCUMENT", document)
        Dim word As New Word.Application
        Dim menuBar As CommandBar = word.CommandBars("Menu Bar")
        menuBar.Controls.Add(MsoControlType.msoControlPopup).Caption = "&File"
        menuBar.Controls.Add(MsoControlType.msoControlPopup).Caption = "&Help"
        Dim controls As New MsOfficeControls
        controls.SetApplicationObject = word
        Dim menu As CommandBarPopup = controls.AddMenu("&Help", "&Khmer Tools (TALRITEC)")
        ' Naming &Help places the new menu just before the Help popup.
        Assert.Equal({"&File", "&Khmer Tools (TALRITEC)", "&Help"}, captions(menuBar.Controls))
        ' Adding by position puts a second Khmer menu at index 1.
        Assert.Equal(1, controls.AddMenu(1, "&Khmer Tools (TALRITEC)").Index)
        Assert.Equal("act", controls.AddButtonInMenu(menu, "Sort", "act").OnAction)
        Assert.Null(controls.AddButtonInMenu(menu, "Plain").OnAction)
        ' Passing a control type as well as an action gives a caption-only button.
        Assert.Equal(MsoButtonStyle.msoButtonCaption, controls.AddButtonInMenu(menu, "Typed", MsoControlType.msoControlButton, "act").Style)
        Assert.IsType(Of CommandBarPopup)(controls.AddSubMenu(menu, "More"))
        Assert.Equal({"Sort", "Plain", "Typed", "More"}, captions(menu.Controls))
        Assert.Null(controls.AddButtonInToolBar("Standard", "One").OnAction)
        Assert.Equal("act", controls.AddButtonInToolBar("Standard", "Two", "act").OnAction)
        controls.DelButton("Standard", "One")
        ' The bar ends as File, Khmer, Help. So DelMenu removed only one of the two Khmer menus:
        ' the one added at index 1.
        controls.DelMenu("Menu Bar", "&Khmer Tools (TALRITEC)")
        Assert.Equal({"Two"}, captions(word.CommandBars("Standard").Controls))
        Assert.Equal({"&File", "&Khmer Tools (TALRITEC)", "&Help"}, captions(menuBar.Controls))
    End Sub

End Class
