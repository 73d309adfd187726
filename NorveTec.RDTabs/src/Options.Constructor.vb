Partial Public Class Options
    Inherits System.Windows.Forms.Form

    ' True while the dialog fills its controls, so their Changed events do not enable Apply.
    Private _disableApply As Boolean = True

    ' The hook and DPI states when the dialog opened; SaveSettings compares against them to tell
    ' the application that a restart is needed.
    Private _oldKeyboardHookState As Boolean
    Private _oldMouseHookState As Boolean
    Private _oldDPIMode As AppSettings.DPIMode.DPIModeEnum

    ' Every System Key Shortcut that RDTabsMain's keyboard hook handles. [KEY] stands for the
    ' first key stroke and is replaced by its name when shown.
    Private _allSysKeys As String =
        "Hold [KEY] down and press one of these keys:" & vbCrLf & vbCrLf &
        "[KEY], T" & vbTab & "Close the Quick View and return to the active tab" & vbCrLf &
        "[KEY], F2" & vbTab & "Show this list of System Key Shortcuts" & vbCrLf &
        "[KEY], F8" & vbTab & "Disconnect the active tab" & vbCrLf &
        "[KEY], F9" & vbTab & "Show or hide the Quick View" & vbCrLf &
        "[KEY], F10" & vbTab & "Open the Connection menu" & vbCrLf &
        "[KEY], F11" & vbTab & "Full screen on or off" & vbCrLf &
        "[KEY], F12" & vbTab & "Hide or show the menu bar" & vbCrLf &
        "[KEY], -" & vbTab & "Previous tab" & vbCrLf &
        "[KEY], +" & vbTab & "Next tab" & vbCrLf &
        "[KEY], Page Up" & vbTab & "Previous tab pane" & vbCrLf &
        "[KEY], Page Down" & vbTab & "Next tab pane" & vbCrLf &
        "[KEY], [" & vbTab & "Previous detached tab" & vbCrLf &
        "[KEY], ]" & vbTab & "Next detached tab" & vbCrLf &
        "[KEY], /" & vbTab & "Switch between detached and docked tabs" & vbCrLf &
        "[KEY], \" & vbTab & "Open the active tab's menu" & vbCrLf &
        "[KEY], Insert" & vbTab & "Open the active tab pane's menu" & vbCrLf &
        "[KEY], Print Screen" & vbTab & "Copy the active tab's screen to the clipboard"

    ' Parallel tables: a Keys name and the text shown for it in the first-key list.
    Private _xlateKeys() As String = {"RMenu", "LMenu", "RControlKey", "LControlKey", "RShiftKey", "LShiftKey",
                                      "RWin", "LWin", "Apps", "Scroll", "Pause", "Capital", "NumLock", "Insert"}
    Private _xlateStrings() As String = {"Right Alt", "Left Alt", "Right Ctrl", "Left Ctrl", "Right Shift", "Left Shift",
                                         "Right Windows", "Left Windows", "Application Menu", "Scroll Lock", "Pause/Break", "Caps Lock", "Num Lock", "Insert"}

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _oldKeyboardHookState = AppSettings.Settings.Properties.EnableKeyboardHook
        _oldMouseHookState = AppSettings.Settings.Properties.EnableMouseHook
        _oldDPIMode = AppSettings.DPIMode.Mode
    End Sub

End Class
