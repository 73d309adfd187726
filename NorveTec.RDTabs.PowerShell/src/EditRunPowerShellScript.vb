' Runs PowerShell script text through the engine and shows the result in an output box, either as
' a script editor with Save or, through the interactive constructor, as a prompt window. Run
' passes the text to Engine.ExecuteScriptCode. If the returned thread has not finished, Waiting
' locks the controls and starts a poll timer, and the ThreadFinished event, marshalled onto the UI
' thread, writes the result and clears the shared _engineThread field. Cancel, Escape and closing
' the form each cancel that same thread.
Imports System.Runtime.InteropServices
Imports NorveTec.RDTabs.PowerShell.Engine

Public Class EditRunPowerShellScript

    Public Sub New()
        Me.InitializeComponent()

        'Set title
        ScriptName = ScriptName
    End Sub

    Public Sub New(interactivePrompt As Boolean)
        '!!! First main constructor should be called.
        Me.New()

        If interactivePrompt Then
            ButtonSave.Visible = False
            ButtonSave.Enabled = False
            ButtonClose.Text = "&Close"
            MinimizeBox = True
            ShowInTaskbar = True

            ' The field is set directly rather than through ScriptName, so the setter's title
            ' suffix is not added; this name is also what ExecuteScriptCode receives.
            _scriptName = "PowerShell Prompt - RD Tabs"
            Me.Text = "PowerShell Prompt - RD Tabs"
        End If
    End Sub

    Private _scriptName As String = "Untitled"
    Property ScriptName As String
        Get
            Return _scriptName
        End Get
        Set(value As String)
            _scriptName = value
            Me.Text = _scriptName & " - RD Tabs PowerShell Script"
        End Set
    End Property

    Private Sub CheckBoxWrap_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxWrap.CheckedChanged
        TextBoxScript.WordWrap = CheckBoxWrap.Checked
        TextBoxOutput.WordWrap = CheckBoxWrap.Checked
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' WithEvents lets ThreadFinished handle this object's event; Nothing here means no run is in
    ''' progress to the timer, Cancel and OnClosing.
    ''' </summary>
    Private WithEvents _engineThread As EngineThread
    Private Sub ButtonRun_Click(sender As Object, e As EventArgs) Handles ButtonRun.Click
        TextBoxOutput.Text = String.Empty

        _engineThread = Engine.ExecuteScriptCode(_scriptName, TextBoxScript.Text, Nothing)

        ' A script may already be finished when ExecuteScriptCode returns; then the result is
        ' shown at once and Waiting is never set.
        If _engineThread.IsFinished Then
            TextBoxOutput.Text = _engineThread.Result
        Else
            Waiting = True
        End If
    End Sub


    Private Sub ThreadFinished() Handles _engineThread.ThreadFinished
        ' The event may be raised off the UI thread, so Invoke re-enters this method on the UI
        ' thread before any control is touched.
        If Me.InvokeRequired Then
            Dim d As New EngineThread.ThreadFinishedDelegate(AddressOf ThreadFinished)
            Me.Invoke(d)
        Else
            TimerPollWorkerThread.Stop()
            Waiting = False
            TextBoxOutput.Text = _engineThread.Result

            'Cleanup
            _engineThread = Nothing
        End If
    End Sub


    Private Sub TextBoxOutput_TextChanged(sender As Object, e As EventArgs) Handles TextBoxOutput.TextChanged
        If TextBoxOutput.TextLength > 0 Then
            ' Puts the caret on the last character and scrolls to it, so the end of the output
            ' stays in view after each change.
            TextBoxOutput.SelectionStart = TextBoxOutput.TextLength - 1
            TextBoxOutput.SelectionLength = 0
            TextBoxOutput.ScrollToCaret()
        End If
    End Sub


    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' F5 runs only while Run is enabled, that is, not Waiting; Escape cancels only while the
        ' progress panel is enabled; True marks the key as handled.
        If (keyData = Keys.F5) AndAlso ButtonRun.Enabled Then
            ButtonRun_Click(Me, EventArgs.Empty)
            Return True
        ElseIf (keyData = Keys.Escape) And PanelProgress.Enabled Then
            ButtonCancel_Click(Me, EventArgs.Empty)
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function


    Private _waitCount As Integer = 0

    Private Sub TimerPollWorkerThread_Tick(sender As Object, e As EventArgs) Handles TimerPollWorkerThread.Tick
        ' Counts ticks while a run continues: ticks one to five raise _waitCount from 0 to 5, and
        ' the sixth enables, shows and raises the panel and stops the timer.
        If _engineThread Is Nothing Then
            TimerPollWorkerThread.Stop()
            Waiting = False
        ElseIf _waitCount < 5 Then
            _waitCount += 1
        ElseIf _waitCount = 5 Then
            PanelProgress.Enabled = True
            PanelProgress.Visible = True
            PanelProgress.BringToFront()
            TimerPollWorkerThread.Stop()
        End If
    End Sub

    Private Property Waiting As Boolean
        Get
            ' Has no field of its own; the Run button's enabled state holds it.
            Return Not ButtonRun.Enabled
        End Get
        Set(value As Boolean)
            SetButtonStatus(Not value)
            SplitContainer1.Enabled = Not value

            PanelProgress.Enabled = value
            PanelProgress.Visible = value

            If value Then
                ' Restarting at zero gives each run its own six-tick count.
                _waitCount = 0
                TimerPollWorkerThread.Start()
            Else
                TimerPollWorkerThread.Stop()
                PanelProgress.SendToBack()
                PanelProgress.Enabled = False
                PanelProgress.Visible = False
            End If
        End Set
    End Property


    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        ' Asks any running engine thread to cancel before the form closes.
        If Not (_engineThread Is Nothing) Then
            _engineThread.Cancel()
        End If

        MyBase.OnClosing(e)
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        If _engineThread IsNot Nothing Then
            _engineThread.Cancel()
        End If

        ' Clears Waiting at once, without waiting for ThreadFinished.
        Waiting = False
        TextBoxOutput.Text = "The PowerShell script execution was aborted by the user." & vbCrLf
    End Sub

    Private Sub ButtonGlobalVariables_Click(sender As Object, e As EventArgs) Handles ButtonGlobalVariables.Click
        ' Both viewer buttons pass a dictionary from RDTabsPSVariables with a caption and block
        ' this form until the viewer closes.
        Dim varViewer As New VariableViewer(RDTabsPSVariables.GlobalVariables.Dictionary, "Global Variables")
        varViewer.ShowDialog()
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        ' Setting OK tells the code that showed this form that the script was saved rather than
        ' dismissed.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonPersistentStorage_Click(sender As Object, e As EventArgs) Handles ButtonPersistentStorage.Click
        Dim varViewer As New VariableViewer(RDTabsPSVariables.PersistentStorage.Dictionary, "Persistent Storage")
        varViewer.ShowDialog()
    End Sub

    Private Sub SetButtonStatus(ByVal enabled As Boolean)
        ' Cancel always gets the opposite of the other controls, so it is usable only while a run
        ' is in progress.
        ButtonCancel.Enabled = Not enabled
        ButtonClose.Enabled = enabled
        ButtonSave.Enabled = enabled
        ButtonGlobalVariables.Enabled = enabled
        ButtonPersistentStorage.Enabled = enabled
        ButtonRun.Enabled = enabled
        CheckBoxWrap.Enabled = enabled
    End Sub

    Public Sub Restore()
        ' Restores a minimized or maximized window. BeginInvoke returns at once, without waiting
        ' for the window to handle it.
        Me.BeginInvoke(New MethodInvoker(Sub() Me.WindowState = FormWindowState.Normal))
    End Sub

    Private Sub TextBoxScript_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxScript.KeyDown
        ' Selects all of the script text on Ctrl+A; the output box below does the same.
        If (e.Control And e.KeyCode = Keys.A) Then
            TextBoxScript.SelectAll()
        End If
    End Sub

    Private Sub TextBoxOutput_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxOutput.KeyDown
        If (e.Control And e.KeyCode = Keys.A) Then
            TextBoxOutput.SelectAll()
        End If
    End Sub
End Class
