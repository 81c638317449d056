' Stand-in for the maker's OzKMHook: the real one is a system-wide Windows hook, which these
' machines lack. This one sees only this program's own input, through a message filter.
Public Class MyHookEventArgs
    Inherits EventArgs

    ''' <summary>Set by a handler to eat the message.</summary>
    Public Property Handled As Boolean
End Class

Public Class MyKeyMouseHook
    Implements IMessageFilter

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_KEYUP As Integer = &H101
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_LBUTTONUP As Integer = &H202

    Public Event KeyDown(ByVal sender As Object, ByVal e As MyHookEventArgs)
    Public Event KeyUp(ByVal sender As Object, ByVal e As MyHookEventArgs)
    Public Event LButtonDown(ByVal sender As Object, ByVal e As MyHookEventArgs)
    Public Event LButtonUp(ByVal sender As Object, ByVal e As MyHookEventArgs)

    Private _CheckKey As Boolean
    Private _CheckMouse As Boolean
    Private _Filtering As Boolean

    Public Property ButtonEvent As Boolean

    Public Property CheckKey As Boolean
        Get
            Return _CheckKey
        End Get
        Set(ByVal value As Boolean)
            _CheckKey = value
            _SetFilter()
        End Set
    End Property

    Public Property CheckMouse As Boolean
        Get
            Return _CheckMouse
        End Get
        Set(ByVal value As Boolean)
            _CheckMouse = value
            _SetFilter()
        End Set
    End Property

    ''' <summary>The filter is in place while keys or the mouse are watched.</summary>
    Private Sub _SetFilter()
        If (_CheckKey OrElse _CheckMouse) = _Filtering Then Exit Sub
        _Filtering = Not _Filtering
        If _Filtering Then Application.AddMessageFilter(Me) Else Application.RemoveMessageFilter(Me)
    End Sub

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Dim e As New MyHookEventArgs
        Select Case m.Msg
            Case WM_KEYDOWN
                If _CheckKey Then RaiseEvent KeyDown(Me, e)
            Case WM_KEYUP
                If _CheckKey Then RaiseEvent KeyUp(Me, e)
            Case WM_LBUTTONDOWN
                If _CheckMouse Then RaiseEvent LButtonDown(Me, e)
            Case WM_LBUTTONUP
                If _CheckMouse Then RaiseEvent LButtonUp(Me, e)
        End Select
        Return e.Handled
    End Function

End Class
