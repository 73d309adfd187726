Namespace Global.NorveTec.Windows.InputHook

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
        ''' <summary>Setting e.Handled keeps the message from the control under the mouse.</summary>
        Public Event OnMouseActivity(ByVal sender As Object, ByVal e As HandledMouseEventArgs)

        Private _mouse As Boolean
        Private _keyboard As Boolean
        Private _installed As Boolean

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
                    Dim e As New KeyEventArgs(SidedKey(m))
                    If m.Msg = WM_KEYDOWN OrElse m.Msg = WM_SYSKEYDOWN Then
                        RaiseEvent KeyDown(Me, e)
                    Else
                        RaiseEvent KeyUp(Me, e)
                    End If
                    Return e.Handled OrElse e.SuppressKeyPress
                Case WM_MOUSEWHEEL
                    If Not _mouse Then Return False
                    Dim wParam As Long = m.WParam.ToInt64
                    Dim lParam As Long = m.LParam.ToInt64
                    ' Each value is a signed 16-bit word; shifting it to the top of the Long and
                    ' back keeps its sign, where CShort would overflow for a negative one.
                    Dim delta As Integer = CInt((wParam << 32) >> 48)
                    Dim x As Integer = CInt((lParam << 48) >> 48)
                    Dim y As Integer = CInt((lParam << 32) >> 48)
                    Dim e As New HandledMouseEventArgs(MouseButtons.None, 0, x, y, delta)
                    RaiseEvent OnMouseActivity(Me, e)
                    Return e.Handled
            End Select
            Return False
        End Function

        ''' <summary>
        ''' The window messages name Alt, Ctrl and Shift without a side. Windows puts the scan code
        ''' in bits 16-23 and marks the right-hand Alt and Ctrl with the extended-key bit (bit 24),
        ''' the right Shift with scan code 0x36. Mono's X11 driver puts the X key code there (right
        ''' Alt 108, right Ctrl 105, right Shift 62) and sets bit 24 on every Alt or Ctrl key-down.
        ''' </summary>
        Private Shared Function SidedKey(ByVal m As Message) As Keys
            Dim key As Keys = CType(CInt(m.WParam.ToInt64 And &HFFFF), Keys)
            Dim lParam As Long = m.LParam.ToInt64
            Dim extended As Boolean = ((lParam >> 24) And 1) = 1
            Dim scan As Long = (lParam >> 16) And &HFF
            Select Case key
                Case Keys.Menu : Return If(scan = 108 OrElse (extended AndAlso scan = &H38), Keys.RMenu, Keys.LMenu)
                Case Keys.ControlKey : Return If(scan = 105 OrElse (extended AndAlso scan = &H1D), Keys.RControlKey, Keys.LControlKey)
                Case Keys.ShiftKey : Return If(scan = &H36 OrElse scan = 62, Keys.RShiftKey, Keys.LShiftKey)
            End Select
            Return key
        End Function
    End Class

End Namespace
