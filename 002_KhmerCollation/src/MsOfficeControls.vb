' Adds and removes Office command bar controls (menu bar popups, submenus and toolbar or menu
' buttons) on one host application object held in ObjApp. The object is late bound, so the same
' class serves Word and Excel. Each Add call creates a temporary control. Every button and
' top-level menu gets its Tag set to its caption, which is how DelButton and DelMenu, looking
' controls up by tag, find them again by caption.
Imports Microsoft.Office.Core
Public Class MsOfficeControls

    ''' <summary>
    ''' Must be set through the constructor or SetApplicationObject before any other member is
    ''' called; every method dereferences it and would fail on Nothing.
    ''' </summary>
    Dim ObjApp As Object

    Public WriteOnly Property SetApplicationObject() As Object
        Set(ByVal value As Object)
            ObjApp = value
        End Set
    End Property

    Public Sub DelMenu(ByVal ComBarCtrlName As String, ByVal CtrlName As String)
        'remove a special popup menu
        Dim ComBarCtrl As CommandBarControl
        ' FindControl's third argument is the Tag, and it returns the first match or Nothing. A
        ' missing control is silently skipped, and only one control is deleted per call even if
        ' several share the tag.
        ComBarCtrl = CType(ObjApp.CommandBars(ComBarCtrlName).FindControl(, , CtrlName, , ), CommandBarControl)
        If IsNothing(ComBarCtrl) Then
        Else : ComBarCtrl.Delete()
        End If
    End Sub

    Public Sub DelButton(ByVal ComBarName As String, ByVal CtrlName As String)
        'dele of command bars control from top of the programe
        Dim ComBarCtrl As CommandBarControl
        ' Same tag lookup as DelMenu. Connect calls this before adding its button so a leftover
        ' button is never duplicated.
        ComBarCtrl = CType(ObjApp.CommandBars(ComBarName).FindControl(, , CtrlName, , ), CommandBarControl)

        If IsNothing(ComBarCtrl) Then
        Else : ComBarCtrl.Delete()
        End If
    End Sub

    Public Function AddMenu(ByVal AfterMenu As String, ByVal ctlname As String) As CommandBarPopup

        'add new menu on specail end menu 
        Dim mnuCtrl As CommandBarPopup

        Dim MyCtlLast As Integer

        ' The named menu's index is passed as the Before position. The new popup takes that index
        ' and the named menu moves right. For example, a menu at index 5 leaves the popup at 5 and
        ' the named menu at 6.
        MyCtlLast = ObjApp.CommandBars("Menu Bar").Controls(AfterMenu).Index()
        mnuCtrl = CType( _
                       ObjApp.CommandBars("Menu Bar").Controls.Add(MsoControlType.msoControlPopup, , , MyCtlLast, True), _
                   CommandBarPopup)
        With mnuCtrl
            .Caption = ctlname
            .Visible = True
            ' Tag mirrors the caption so DelMenu can later find the popup by its caption.
            .Tag = .Caption
        End With
        Return mnuCtrl
    End Function

    ''' <summary>
    ''' The integer is used directly as the Before index in the menu bar.
    ''' </summary>
    Public Function AddMenu(ByVal AfterMenu As Integer, ByVal ctlname As String) As CommandBarPopup
        'add new menu on specail end menu 
        Dim mnuCtrl As CommandBarPopup

        mnuCtrl = CType( _
                       ObjApp.CommandBars("Menu Bar").Controls.Add(MsoControlType.msoControlPopup, , , AfterMenu, True), _
                   CommandBarPopup)
        With mnuCtrl
            .Caption = ctlname
            .Visible = True
            .Tag = .Caption
        End With
        Return mnuCtrl
    End Function

    Public Function AddButtonInMenu(ByVal myctl As CommandBarPopup, ByVal btnname As String, ByVal ActionString As String) As CommandBarButton
        'Add a button to new menu add function
        Dim MybtnControl As CommandBarButton

        ' Before is omitted, so the button is appended at the end of the popup.
        MybtnControl = CType( _
                          myctl.Controls.Add(MsoControlType.msoControlButton, , , , True), _
                                                     CommandBarButton)
        With MybtnControl

            .Caption = btnname
            .Tag = .Caption
            .Style = MsoButtonStyle.msoButtonCaption
            .OnAction = ActionString
            .Visible = True
        End With
        Return MybtnControl
    End Function

    ''' <summary>
    ''' No OnAction is set. A click does nothing unless the caller handles the button's Click event.
    ''' </summary>
    Public Function AddButtonInMenu(ByVal myctl As CommandBarPopup, ByVal btnname As String) As CommandBarButton
        'Add a button to new menu add function
        Dim MybtnControl As CommandBarButton

        MybtnControl = CType( _
                          myctl.Controls.Add(MsoControlType.msoControlButton, , , , True), _
                                                     CommandBarButton)
        With MybtnControl

            .Caption = btnname
            .Tag = .Caption
            .Style = MsoButtonStyle.msoButtonCaption
            .Visible = True

        End With
        Return MybtnControl
    End Function

    ''' <summary>
    ''' MyType must create a button-type control, or the CType to CommandBarButton throws.
    ''' </summary>
    Public Function AddButtonInMenu(ByVal myctl As CommandBarPopup, ByVal btnname As String, ByVal MyType As MsoControlType, ByVal ActionString As String) As CommandBarButton
        'Add a button to new menu add function
        Dim MybtnControl As CommandBarButton

        MybtnControl = CType( _
                          myctl.Controls.Add(MyType, , , , True), _
                                                     CommandBarButton)
        With MybtnControl

            .Caption = btnname
            .Tag = .Caption
            .Style = MsoButtonStyle.msoButtonCaption
            .OnAction = ActionString
            .Visible = True
        End With
        Return MybtnControl
    End Function

    Public Function AddButtonInToolBar(ByVal BasicToolBarName As String, ByVal btnname As String) As CommandBarButton
        'Add a button to new menu add function
        Dim MyBtnCtlr As CommandBarButton

        ' msoControlButton is a plain button. The final True makes it temporary, so it is not saved
        ' with the host's toolbars.
        MyBtnCtlr = CType(ObjApp.CommandBars(BasicToolBarName).Controls.Add(MsoControlType.msoControlButton, , , , True), CommandBarButton)
        With MyBtnCtlr
            .Caption = btnname
            .Tag = .Caption
            .Style = MsoButtonStyle.msoButtonCaption
            .Visible = True
        End With
        Return MyBtnCtlr
    End Function

    ''' <summary>
    ''' Connect passes "!&lt;" plus its ProgId plus "&gt;" as Action, so clicks route to the add-in,
    ''' whose WithEvents handler reacts.
    ''' </summary>
    Public Function AddButtonInToolBar(ByVal BasicToolBarName As String, ByVal btnname As String, ByVal Action As String) As CommandBarButton
        'Add a button to new menu add function
        Dim MyBtnCtlr As CommandBarButton

        MyBtnCtlr = CType(ObjApp.CommandBars(BasicToolBarName).Controls.Add(MsoControlType.msoControlButton, , , , True), CommandBarButton)
        With MyBtnCtlr
            .Caption = btnname
            .Tag = .Caption
            .Style = MsoButtonStyle.msoButtonCaption
            .OnAction = Action
            .Visible = True

        End With
        Return MyBtnCtlr
    End Function

    Public Function AddSubMenu(ByVal myctl As CommandBarPopup, ByVal ctlname As String) As CommandBarControl
        'define if it submenu so the fuction return command bar controls
        Dim mySubCtlCtlr As CommandBarControl
        ' No Tag is set here, so DelMenu cannot find this submenu by its caption.
        mySubCtlCtlr = myctl.Controls.Add(MsoControlType.msoControlPopup, , , , True)

        With mySubCtlCtlr

            .Caption = ctlname
            .Visible = True

        End With
        Return mySubCtlCtlr
    End Function

    Public Sub New(ByVal OfficeApplication As Object)
        'send office application object
        ObjApp = OfficeApplication
    End Sub

    ''' <summary>
    ''' Leaves ObjApp as Nothing; SetApplicationObject must be assigned before use.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
