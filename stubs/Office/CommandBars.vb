' Stand-in for Office's command bars (Microsoft.Office.Core), which can't be had on this machine:
' bars, menus and buttons held in memory by the stand-in Word and Excel.
Namespace Microsoft.Office.Core

    Public Enum MsoControlType
        msoControlButton = 1
        msoControlPopup = 10
    End Enum

    Public Enum MsoButtonStyle
        msoButtonCaption = 2
    End Enum

    ''' <summary>
    ''' The application's command bars; a bar is made on the first use of its name.
    ''' </summary>
    Public Class CommandBars
        Private ReadOnly bars As New Dictionary(Of String, CommandBar)

        Default Public ReadOnly Property Item(ByVal name As String) As CommandBar
            Get
                If Not bars.ContainsKey(name) Then bars(name) = New CommandBar
                Return bars(name)
            End Get
        End Property
    End Class

    Public Class CommandBar
        Public ReadOnly Property Controls As New CommandBarControls

        ''' <summary>
        ''' The bar's first control whose tag is Tag; Nothing when there is none.
        ''' </summary>
        Public Function FindControl(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, Optional ByVal Tag As Object = Nothing, Optional ByVal Visible As Object = Nothing, Optional ByVal Recursive As Object = Nothing) As CommandBarControl
            Return Controls.list.Find(Function(c) c.Tag = CStr(Tag))
        End Function
    End Class

    Public Class CommandBarControls
        Friend ReadOnly list As New List(Of CommandBarControl)

        ''' <summary>
        ''' Adds a button, or a popup menu for msoControlPopup, at the end or at the 1-based Before.
        ''' </summary>
        Public Function Add(Optional ByVal Type As Object = MsoControlType.msoControlButton, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            Dim control As CommandBarControl
            If CInt(Type) = MsoControlType.msoControlPopup Then control = New CommandBarPopup(Me) Else control = New CommandBarButton(Me)
            If Before Is Nothing Then list.Add(control) Else list.Insert(Math.Min(CInt(Before), list.Count + 1) - 1, control)
            Return control
        End Function

        ''' <summary>
        ''' A control by its 1-based position or by its caption; an unknown caption raises an error.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As CommandBarControl
            Get
                If Not TypeOf index Is String Then Return list(CInt(index) - 1)
                Dim control As CommandBarControl = list.Find(Function(c) c.Caption = CStr(index))
                If control Is Nothing Then Throw New ArgumentException("No control has the caption " & CStr(index) & ".")
                Return control
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
    End Class

    Public Class CommandBarControl
        Private ReadOnly parent As CommandBarControls

        Friend Sub New(ByVal parent As CommandBarControls)
            Me.parent = parent
        End Sub

        Public Property Caption As String
        Public Property Tag As String
        Public Property Visible As Boolean

        Public ReadOnly Property Index As Integer
            Get
                Return parent.list.IndexOf(Me) + 1
            End Get
        End Property

        Public Sub Delete()
            parent.list.Remove(Me)
        End Sub
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Friend Sub New(ByVal parent As CommandBarControls)
            MyBase.New(parent)
        End Sub

        Public Property Style As MsoButtonStyle
        Public Property OnAction As String

        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        ''' <summary>
        ''' Clicks the button: raises Click as Office does.
        ''' </summary>
        Public Sub Execute()
            Dim cancelDefault As Boolean = False
            RaiseEvent Click(Me, cancelDefault)
        End Sub
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl

        Friend Sub New(ByVal parent As CommandBarControls)
            MyBase.New(parent)
        End Sub

        Public ReadOnly Property Controls As New CommandBarControls
    End Class

End Namespace
