' A dialog that holds a password and lets it be shown only after the workstation is locked and
' then unlocked while the dialog is open. A handler on the static SystemEvents.SessionSwitch event
' sets _locked on a lock and, on the first unlock after it, sets _unlocked and enables
' ButtonReveal. Clicking that button puts the stored password into the text box as plain text and
' disables the button again. Because SystemEvents is static, a Disposer component added to
' components calls OnDispose when the container is disposed, and OnDispose removes the handler.
Imports Microsoft.Win32

Public Class RevealPassword
    'Get the System Service event so we can trap the password form becoming active
    Private _sessionSwitchHandler As SessionSwitchEventHandler = Nothing

    Private Sub SysEventCheck(ByVal sender As Object, ByVal e As SessionSwitchEventArgs)
        Select Case e.Reason
            Case SessionSwitchReason.SessionLock
                _locked = True

            Case SessionSwitchReason.SessionUnlock
                ' An unlock with no earlier lock is ignored. Only the first lock-then-unlock pair
                ' counts, so later pairs never re-enable the button.
                If _locked AndAlso Not _unlocked Then
                    _unlocked = True
                    ButtonReveal.Enabled = True
                End If
        End Select
    End Sub

    Private _locked As Boolean = False
    Private _unlocked As Boolean = False

    Sub New()
        InitializeComponent()
        ' Creates the container if the designer left none, so the Disposer always has one to join.
        If components Is Nothing Then
            components = New System.ComponentModel.Container
        End If
        components.Add(New Disposer(AddressOf OnDispose))

        _sessionSwitchHandler = New SessionSwitchEventHandler(AddressOf SysEventCheck)
        AddHandler SystemEvents.SessionSwitch, AddressOf SysEventCheck
    End Sub

    Private Sub OnDispose(disposing As Boolean)
        If _sessionSwitchHandler IsNot Nothing Then
            ' A new delegate to the same method compares equal, so this removes the handler added
            ' in New; _sessionSwitchHandler only marks it attached.
            RemoveHandler SystemEvents.SessionSwitch, AddressOf SysEventCheck
            _sessionSwitchHandler = Nothing
        End If
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub


    Private _pw As String = String.Empty
    Private Sub ButtonReveal_Click(sender As Object, e As System.EventArgs) Handles ButtonReveal.Click
        ' Repeats the condition that enables the button, so a click does nothing unless both
        ' events have been seen.
        If (_locked AndAlso _unlocked) Then
            ' Clearing both password settings makes the text box show its text as typed.
            TextBoxPW.PasswordChar = Nothing
            TextBoxPW.UseSystemPasswordChar = False
            TextBoxPW.Text = _pw
            ButtonReveal.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Must be set before the reveal click, otherwise the empty default is shown.
    ''' </summary>
    Public WriteOnly Property Password As String
        Set(value As String)
            _pw = value
        End Set
    End Property

    Private Class Disposer
        Inherits System.ComponentModel.Component

        Private _dispose As DisposeDelegate = Nothing

        Public Sub New(del As DisposeDelegate)
            _dispose = del
        End Sub

        ''' <summary>
        ''' The base component is disposed first, and then the stored callback receives the same
        ''' disposing flag.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            If _dispose IsNot Nothing Then
                _dispose.Invoke(disposing)
            End If
        End Sub

        Public Delegate Sub DisposeDelegate(disposing As Boolean)
    End Class

End Class
