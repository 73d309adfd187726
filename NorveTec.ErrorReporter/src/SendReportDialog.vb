''' <summary>
''' Form that builds a plain-text crash report, lets the user read and add to it, and sends it from
''' a worker thread while a sending panel shows the result.
''' </summary>
Public Class SendReportDialog
    Public Delegate Sub UpdateStatusLabelDelegate(str As String)
    Public Delegate Sub CloseWindowDelegate()

    Private _URL As String = ""
    Private _appName As String = ""
    Private _appVersion As Version
    ''' <summary>
    ''' Set by the send button and read by the closing handler, so closing the form during a send
    ''' can abort the worker.
    ''' </summary>
    Private _thr As System.Threading.Thread = Nothing
    ''' <summary>
    ''' Built on the UI thread before the worker starts, so the worker reads this string and never
    ''' the text boxes.
    ''' </summary>
    Private _reportText As String = ""

    ''' <summary>
    ''' Created once so the worker can hand label and panel updates to the UI thread through
    ''' Me.Invoke.
    ''' </summary>
    Private delUpdateLabel As New UpdateStatusLabelDelegate(AddressOf UpdateStatusLabel)
    Private delClose As New CloseWindowDelegate(AddressOf CloseWindow)

    Public Sub New(reportURL As String, appName As String, ex As Exception, appVer As Version, assems As System.Collections.ObjectModel.ReadOnlyCollection(Of System.Reflection.Assembly), Optional otherInformation As String = "")
        ' Any statement that throws is skipped and construction goes on, so a failing section
        ' leaves only that part out of the report.
        On Error Resume Next
        InitializeComponent()


        _URL = reportURL
        _appName = appName
        _appVersion = appVer

        ' Replace leaves the designer text unchanged if it has no %app% placeholder.
        Me.Text = Me.Text.Replace("%app%", appName)
        Me.LabelMessage.Text = Me.LabelMessage.Text.Replace("%app%", appName)

        Me.TextBoxException.Text = "Application: " & appName & " " & appVer.ToString & vbCrLf
        Me.TextBoxException.Text &= "Framework: " & Environment.Version.ToString & vbCrLf
        ' The service-pack part is added only when that string is non-empty, giving a line such as
        ' "OS: <name> 6.1.7601, <pack> (<platform>)".
        Me.TextBoxException.Text &= "OS: " & My.Computer.Info.OSFullName & " " & Environment.OSVersion.Version.Major & "." & Environment.OSVersion.Version.Minor & "." & Environment.OSVersion.Version.Build & IIf(Environment.OSVersion.ServicePack IsNot Nothing AndAlso Environment.OSVersion.ServicePack.Length > 0, ", " & Environment.OSVersion.ServicePack, "") & " (" & My.Computer.Info.OSPlatform & ")" & vbCrLf & vbCrLf
        Me.TextBoxException.Text &= "Immediate Exception: " & vbCrLf & ex.ToString & vbCrLf & vbCrLf
        If ex.InnerException IsNot Nothing Then
            Me.TextBoxException.Text &= "Inner Exception: " & vbCrLf & ex.InnerException.ToString & vbCrLf & vbCrLf
        End If
        ' GetBaseException returns ex itself when there is no inner exception, so this section
        ' appears only when a deeper cause exists.
        If ex.GetBaseException IsNot ex Then
            Me.TextBoxException.Text &= "Base Exception: " & vbCrLf & ex.GetBaseException.ToString & vbCrLf & vbCrLf
        End If
        Me.TextBoxException.Text &= "Assemblies: " & vbCrLf
        ' Puts line breaks between assemblies but not before the first; if the collection is empty
        ' the flag stays True and "None" is written.
        Dim missedFirst As Boolean = True
        For Each a As Reflection.Assembly In assems
            If Not missedFirst Then Me.TextBoxException.Text &= vbCrLf
            Me.TextBoxException.Text &= a.FullName & ", " & a.ImageRuntimeVersion
            missedFirst = False
        Next
        If missedFirst Then
            Me.TextBoxException.Text &= "None"
        End If
        Me.TextBoxException.Text &= vbCrLf & vbCrLf
        If otherInformation.Length > 0 Then
            Me.TextBoxException.Text &= "Other Information: " & vbCrLf & otherInformation & vbCrLf & vbCrLf
        End If
    End Sub

    Private Sub SendReportDialog_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' The worker catches the ThreadAbortException and skips its UI update, so the abort does
        ' not invoke onto a closing form.
        If _thr IsNot Nothing Then
            _thr.Abort()
        End If
    End Sub

    Private Sub CheckBoxOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxOnTop.CheckedChanged
        Me.TopMost = Me.CheckBoxOnTop.Checked
    End Sub

    Private Sub ButtonSendErrorReport_Click(sender As Object, e As EventArgs) Handles ButtonSendErrorReport.Click
        Try
            ' Swaps the report panel for the sending panel and repaints at once, because the send
            ' itself runs on another thread.
            Me.PanelSending.BringToFront()
            Me.PanelReport.Enabled = False
            Me.PanelReport.Visible = False
            Me.PanelSending.Enabled = True
            Me.PanelSending.Visible = True
            Me.TopMost = False
            Me.Refresh()
            _reportText = CStr(IIf(Me.CheckBoxEmail.Checked, "PERMISSION TO EMAIL USER: " & Me.TextBoxEmail.Text & vbCrLf & vbCrLf, "")) & Me.TextBoxException.Text & vbCrLf & vbCrLf & "User Description:" & vbCrLf & Me.TextBoxUserDescription.Text
            _thr = New System.Threading.Thread(AddressOf Me.SendReportThread)
            _thr.Start()
        Catch
            MessageBox.Show("Unable to send error report: thread creation violation.  Please report this to the author via the website.", "Unable to send error report", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                Me.Close()
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Waits one second, then sends the app name, version and report as URL-encoded query values a,
    ''' v and e in one GET request.
    ''' </summary>
    Private Sub SendReportThread()
        Try
            System.Threading.Thread.Sleep(1000)
            Dim c As New Net.WebClient
            Dim res As String = c.DownloadString(_URL & "?a=" & System.Web.HttpUtility.UrlEncode(_appName) & "&v=" & System.Web.HttpUtility.UrlEncode(_appVersion.ToString) & "&e=" & System.Web.HttpUtility.UrlEncode(_reportText))
            ' The reply must be "STATUS|details": "failure|Bad input" gives "Details: Bad input",
            ' while a bare "SUCCESS" has no pipe and falls to failure (2).
            If res.Split("|"c).Length >= 2 Then
                ' ToUpper makes the status word case-insensitive.
                If res.Split("|"c)(0).ToUpper = "SUCCESS" Then
                    Me.Invoke(delUpdateLabel, "Error Report Successfully Transmitted" & vbCrLf & vbCrLf & "Thank you!")
                ElseIf res.Split("|"c)(0).ToUpper = "FAILURE" Then
                    Me.Invoke(delUpdateLabel, "Failed to Send Error Report" & vbCrLf & "Details: " & res.Split("|"c)(1))
                Else
                    Me.Invoke(delUpdateLabel, "Failed to Send Error Report" & vbCrLf & "Details: Communications Failure (1): Invalid response from server")
                End If
            Else
                Me.Invoke(delUpdateLabel, "Failed to Send Error Report" & vbCrLf & "Details: Communications Failure (2): Invalid response from server")
            End If
        Catch ex As System.Threading.ThreadAbortException
            'don't bother reporting anything
        Catch ex As Exception
            ' Network and HTTP errors from WebClient end up here with their message shown to the
            ' user.
            Me.Invoke(delUpdateLabel, "Failed to Send Error Report" & vbCrLf & "Details: Communications Failure (3): " & ex.Message)
        Finally
            ' Runs after success or failure, so the sending panel ends in its finished state.
            ' After an abort the form is closing, so nothing is invoked on it.
            If (System.Threading.Thread.CurrentThread.ThreadState And System.Threading.ThreadState.AbortRequested) = 0 Then Me.Invoke(delClose)
        End Try
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub UpdateStatusLabel(str As String)
        Me.LabelSendStatus.Text = str
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and does not close the form: it stops the progress bar, restores the
    ''' cursor and relabels Cancel, whose handler still closes the form.
    ''' </summary>
    Private Sub CloseWindow()
        Me.ProgressBarSending.Style = ProgressBarStyle.Blocks
        Me.ProgressBarSending.Value = 0
        Me.PanelSending.Cursor = Cursors.Arrow
        Me.ButtonCancel.Text = "&Close"
    End Sub

    Private Sub CheckBoxEmail_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxEmail.CheckedChanged
        Me.TextBoxEmail.Enabled = Me.CheckBoxEmail.Checked
    End Sub

    Private Sub TextBoxEmail_GotFocus(sender As Object, e As EventArgs) Handles TextBoxEmail.GotFocus
        ' Clears only when both the gray color and the exact placeholder text match, so real input
        ' in normal color is never wiped.
        If Me.TextBoxEmail.ForeColor = SystemColors.GrayText AndAlso Me.TextBoxEmail.Text = "Email address (optional)" Then
            Me.TextBoxEmail.ForeColor = SystemColors.WindowText
            Me.TextBoxEmail.Clear()
        End If
    End Sub

    Private Sub TextBoxEmail_LostFocus(sender As Object, e As EventArgs) Handles TextBoxEmail.LostFocus
        ' An empty box gets the gray placeholder back, which the focus handler above clears again.
        If Me.TextBoxEmail.Text.Length <= 0 Then
            Me.TextBoxEmail.ForeColor = SystemColors.GrayText
            Me.TextBoxEmail.Text = "Email address (optional)"
        End If
    End Sub
End Class
