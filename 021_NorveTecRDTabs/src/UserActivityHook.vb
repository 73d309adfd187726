Namespace Global.NorveTec.Windows.InputHook

    ''' <summary>
    ''' Mouse data of OnMouseActivity. Setting Handled keeps the message from the control under the
    ''' mouse.
    ''' </summary>
    Public Class MouseEventArgsX
        Inherits MouseEventArgs

        Public Sub New(ByVal buttons As MouseButtons, ByVal clicks As Integer, ByVal x As Integer, ByVal y As Integer, ByVal delta As Integer)
            MyBase.New(buttons, clicks, x, y, delta)
        End Sub

        Public Property Handled As Boolean = False
    End Class

    ''' <summary>
    ''' Reports the keyboard and mouse-wheel input of this program before its windows get it. There
    ''' is no system-wide hook here: it is an Application message filter, so it sees input only
    ''' while a window of this program has the focus. KeyDown/KeyUp carry the bare key (no modifier
    ''' bits), as a low-level hook does; Handled or SuppressKeyPress drops the key.
    ''' </summary>
    Public Class UserActivityHook
        Implements IMessageFilter

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_KEYUP As Integer = &H101
        Private Const WM_SYSKEYDOWN As Integer = &H104
        Private Const WM_SYSKEYUP As Integer = &H105
        Private Const WM_MOUSEWHEEL As Integer = &H20A

        Public Event KeyDown As KeyEventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event OnMouseActivity(ByVal sender As Object, ByVal e As MouseEventArgsX)

        Private _mouse As Boolean
        Private _keyboard As Boolean
        Private _installed As Boolean
        Private _keysDown As New Dictionary(Of IntPtr, Keys)

        Public Sub New(ByVal installMouseHook As Boolean, ByVal installKeyboardHook As Boolean)
            Start(installMouseHook, installKeyboardHook)
        End Sub

        Public Sub Start(ByVal installMouseHook As Boolean, ByVal installKeyboardHook As Boolean)
            _mouse = installMouseHook
            _keyboard = installKeyboardHook
            If (_mouse OrElse _keyboard) AndAlso Not _installed Then
                Application.AddMessageFilter(Me)
                _installed = True
            End If
        End Sub

        ''' <summary>
        ''' Removing a filter cannot fail here, so throwExceptions has nothing to report.
        ''' </summary>
        Public Sub [Stop](ByVal uninstallMouseHook As Boolean, ByVal uninstallKeyboardHook As Boolean, ByVal throwExceptions As Boolean)
            If uninstallMouseHook Then _mouse = False
            If uninstallKeyboardHook Then _keyboard = False
            If Not _mouse AndAlso Not _keyboard AndAlso _installed Then
                Application.RemoveMessageFilter(Me)
                _installed = False
            End If
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Select Case m.Msg
                Case WM_KEYDOWN, WM_SYSKEYDOWN, WM_KEYUP, WM_SYSKEYUP
                    If Not _keyboard Then Return False
                    Dim down As Boolean = m.Msg = WM_KEYDOWN OrElse m.Msg = WM_SYSKEYDOWN
                    ' A key-up is reported as the key its key-down was (see SidedKey).
                    If down OrElse Not _keysDown.ContainsKey(m.WParam) Then _keysDown(m.WParam) = SidedKey(m)
                    Dim e As New KeyEventArgs(_keysDown(m.WParam))
                    If down Then
                        RaiseEvent KeyDown(Me, e)
                    Else
                        RaiseEvent KeyUp(Me, e)
                    End If
                    Return e.Handled OrElse e.SuppressKeyPress
                Case WM_MOUSEWHEEL
                    If Not _mouse Then Return False
                    Dim wParam As Long = m.WParam.ToInt64
                    Dim lParam As Long = m.LParam.ToInt64
                    Dim delta As Integer = CShort((wParam >> 16) And &HFFFF)
                    Dim x As Integer = CShort(lParam And &HFFFF)
                    Dim y As Integer = CShort((lParam >> 16) And &HFFFF)
                    Dim e As New MouseEventArgsX(MouseButtons.None, 0, x, y, delta)
                    RaiseEvent OnMouseActivity(Me, e)
                    Return e.Handled
            End Select
            Return False
        End Function

        ''' <summary>
        ''' The window messages name Alt, Ctrl and Shift without a side; the extended-key bit
        ''' (bit 24 of lParam) marks the right-hand Alt and Ctrl, scan code 0x36 the right Shift.
        ''' Mono's X11 driver sets the bit while an Alt or Ctrl key is down after the message: either
        ''' Alt or Ctrl reads as the right-hand one on its key-down and the left-hand one on its key-up.
        ''' </summary>
        Private Shared Function SidedKey(ByVal m As Message) As Keys
            Dim key As Keys = CType(CInt(m.WParam.ToInt64 And &HFFFF), Keys)
            Dim lParam As Long = m.LParam.ToInt64
            Dim extended As Boolean = ((lParam >> 24) And 1) = 1
            Select Case key
                Case Keys.Menu : Return If(extended, Keys.RMenu, Keys.LMenu)
                Case Keys.ControlKey : Return If(extended, Keys.RControlKey, Keys.LControlKey)
                Case Keys.ShiftKey : Return If(((lParam >> 16) And &HFF) = &H36, Keys.RShiftKey, Keys.LShiftKey)
            End Select
            Return key
        End Function
    End Class

End Namespace
