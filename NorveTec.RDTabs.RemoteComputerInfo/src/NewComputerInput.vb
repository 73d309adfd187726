' Shows a dialog that collects a remote computer name, a port and optional alternate credentials,
' with the constructor's arguments filling the fields. When DetectUAC reports IsVista and
' IsUACEnabled, the credential fields are hidden behind a mask panel and the checkbox is
' relabelled as an elevation request. If the process is already elevated, that checkbox is also
' cleared and disabled. The Load handler can start a timer whose first tick moves focus to the
' username box. OK and Cancel each set DialogResult before closing.
Imports NorveTec.Windows
Imports System.Security.Principal

Public Class NewComputerInput
    Private _focusToUsername As Boolean = False

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LabelCurrentUser.Text = "Current User: " & WindowsIdentity.GetCurrent.Name

    End Sub

    Sub New(ByVal server As String, Optional port As Integer = 3389, Optional useAltCred As Boolean = False, Optional username As String = "", Optional password As String = "", Optional titleBar As String = "", Optional focusToUsername As Boolean = False)

        ' Chaining to the parameterless constructor runs InitializeComponent first, so every
        ' control exists before the assignments below.
        Me.New

        If titleBar <> "" Then
            Me.Text = titleBar
        End If

        Me.TextBoxComputerName.Text = server
        ' NumericUpDown throws ArgumentOutOfRangeException if port lies outside the control's
        ' Minimum and Maximum.
        Me.NumericUpDownPort.Value = port
        ' Changing Checked raises CheckedChanged, which enables or disables the credential
        ' controls to match.
        Me.CheckBoxAltCred.Checked = useAltCred
        Me.TextBoxUsername.Text = username
        Me.TextBoxPassword.Text = password
        Me._focusToUsername = focusToUsername

        ' A UACDetectException is swallowed, which leaves the normal credential layout in place.
        Try
            If DetectUAC.IsVista AndAlso DetectUAC.IsUACEnabled Then
                PanelVistaMask.BringToFront()
                PanelVistaMask.Visible = True
                PanelVistaMask.Enabled = True
                TextBoxUsername.Enabled = False
                TextBoxUsername.Visible = False
                TextBoxPassword.Enabled = False
                TextBoxPassword.Visible = False
                LabelUsername.Enabled = False
                LabelUsername.Visible = False
                LabelPassword.Enabled = False
                LabelPassword.Visible = False
                CheckBoxAltCred.Text = "&Elevate to an administrator account (UAC)"

                If DetectUAC.IsElevated Then
                    CheckBoxAltCred.Enabled = False
                    CheckBoxAltCred.Checked = False
                    LabelVistaMask.Text = "You are currently running under an elevated account and UAC is enabled.  If you wish you use a different administrator account, you must close and re-open Remote Computer Information."
                End If
            End If
        Catch ex As UACDetectException

        End Try

    End Sub

    ''' <summary>
    ''' Focus is deferred to the timer because a control cannot take focus while the form is not yet
    ''' visible during Load.
    ''' </summary>
    Public Sub NewComputerInput_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Me._focusToUsername = True Then
            TimerFocusNow.Start()
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CheckBoxAltCred_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAltCred.CheckedChanged
        With Me
            .LabelUsername.Enabled = .CheckBoxAltCred.Checked
            .LabelPassword.Enabled = .CheckBoxAltCred.Checked
            .TextBoxUsername.Enabled = .CheckBoxAltCred.Checked
            .TextBoxPassword.Enabled = .CheckBoxAltCred.Checked
        End With
    End Sub

    Private Sub TimerFocusNow_Tick(sender As Object, e As EventArgs) Handles TimerFocusNow.Tick
        ' Stopping first makes the focus move happen only once.
        TimerFocusNow.Stop()
        TextBoxUsername.Focus()
    End Sub
End Class
