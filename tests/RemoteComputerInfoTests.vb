Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports NorveTec.RDTabs.RemoteComputerInfo
Imports Xunit

''' <summary>
''' Tests that open the remote computer info dialog against this machine and drive it through its
''' buttons, waiting on its labels, list and panels rather than on any return value, because its
''' results arrive asynchronously.
''' </summary>
Public Class RemoteComputerInfoTests

    ''' <summary>Settings as the program has them (Main inits the config folder), with a short clean-up delay.</summary>
    Private Shared Function Open(server As String, Optional port As Integer = 3389) As RemoteComputerInfoDialog
        ' The settings configuration is initialised and the clean-up delay is set before the
        ' dialog is constructed. FirstScanWaitsForTheCleanUpDelayAfterTheLastScanClosed changes
        ' this value before building a second dialog and expects that dialog to honour it.
        Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Directory.CreateDirectory(appData)
        NorveTec.RDTabs.AppSettings.ConfigInit.Init(appData, "NorveTec\RD Tabs")
        NorveTec.RDTabs.RemoteComputerInfo.My.MySettings.Default.SessionScanCleanupDelayValue = 200
        Dim d As New RemoteComputerInfoDialog(server, port)
        d.Show()
        Return d
    End Function

    ''' <summary>
    ''' Polls the condition every 20 ms and pumps the message loop with DoEvents, so the dialog's
    ''' UI-thread updates can run on this test thread. The final Assert evaluates the condition once
    ''' more, so a timeout fails the test with "timed out" instead of letting it carry on.
    ''' </summary>
    Private Shared Sub WaitFor(cond As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not cond() AndAlso DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Assert.True(cond(), "timed out")
    End Sub

    ''' <summary>
    ''' Columns as these tests use them: 1 is the session id, 2 the state, 3 the user as DOMAIN\name
    ''' and 4 the idle time. Returns the first row for the current user in the given state, or
    ''' Nothing if no row matches.
    ''' </summary>
    Private Shared Function OwnSession(c As RemoteComputerInfoControl, state As String) As ListViewItem
        For Each lvi As ListViewItem In c.ListViewTSEnumeration.Items
            If lvi.SubItems(3).Text.EndsWith("\" & Environment.UserName) AndAlso lvi.SubItems(2).Text = state Then Return lvi
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A scan counts as finished only once the scanning panel is hidden and at least one row is
    ''' listed, so a scan that lists nothing never satisfies this.
    ''' </summary>
    Private Shared Function Listed(c As RemoteComputerInfoControl) As Boolean
        Return c.ListViewTSEnumeration.Items.Count > 0 AndAlso Not c.PanelScanning.Visible
    End Function

    <Fact>
    Public Sub ScanOfThisMachineFillsNamePingPortAndSessions()
        ' Port 0 lets the OS choose a free port. The open listener is what makes the port status
        ' read "Accepting connections".
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim d = Open("127.0.0.1", port)
        Dim c = d.RemoteComputerInfoControl1
        Try
            ' The session rows and the ping counter fill separately, so the wait covers both
            ' before any label is checked.
            WaitFor(Function() Listed(c) AndAlso c.LabelSuccessfulPings.Text <> "0 / 0")
            Assert.Equal("Accepting connections", c.LabelServerPortStatus.Text)
            Assert.Equal("127.0.0.1", c.LabelServerIPAddress.Text)
            Assert.NotEqual("Cannot resolve server name", c.LabelServerDNSName.Text)
            Assert.Equal("0%", c.LabelPacketLoss.Text)
            Assert.NotNull(OwnSession(c, "Active"))
            Assert.False(c.PanelError.Visible)

            ' Stopping the listener before Reset closes the port, so the rescan of the same port
            ' must report "Cannot open".
            listener.Stop()
            d.Reset("127.0.0.1", port)
            WaitFor(Function() c.LabelServerPortStatus.Text = "Cannot open")
        Finally
            ' Stopping again here covers an assertion that fails before the first Stop is reached.
            listener.Stop()
            d.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnknownHostShowsTheErrorPanel()
        ' The .invalid domain is reserved and never resolves, so the dialog must reach its error
        ' state.
        Dim d = Open("no-such-host.invalid")
        Dim c = d.RemoteComputerInfoControl1
        Try
            WaitFor(Function() c.PanelError.Visible)
            Assert.Equal("Cannot resolve server name", c.LabelServerDNSName.Text)
            Assert.Equal("Cannot open", c.LabelServerPortStatus.Text)
            Assert.Equal(0, c.ListViewTSEnumeration.Items.Count)
        Finally
            d.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SentMessageIsAnsweredAndRestartsIdleTime()
        Dim d = Open("localhost")
        Dim c = d.RemoteComputerInfoControl1
        Try
            WaitFor(Function() Listed(c))
            ' Idle time is shown to the second, so waiting more than a second makes the next
            ' refresh show a nonzero idle time for the test's own session.
            Thread.Sleep(1100)
            c.RefreshSessions()
            WaitFor(Function() Listed(c))
            Dim row = OwnSession(c, "Active")
            Dim id As String = row.SubItems(1).Text
            Assert.NotEqual("0d 0h 0m 0s", row.SubItems(4).Text)
            row.Selected = True
            ' This must be armed before the click, because the click opens the input dialog that
            ' the timer then fills in and confirms.
            AnswerSendMessage("Notice", "Going down in 5 minutes")
            c.ButtonSendMessage.PerformClick()
            c.RefreshSessions()
            WaitFor(Function() Listed(c))
            row = OwnSession(c, "Active")
            Assert.Equal(id, row.SubItems(1).Text)
            ' The same session id is expected with its idle time back at zero after the message is
            ' sent.
            Assert.Equal("0d 0h 0m 0s", row.SubItems(4).Text)
        Finally
            d.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DisconnectThenLogOffEndsTheSession()
        Dim d = Open(Environment.MachineName)
        Dim c = d.RemoteComputerInfoControl1
        Try
            WaitFor(Function() Listed(c))
            Dim row = OwnSession(c, "Active")
            Dim id As String = row.SubItems(1).Text
            row.Selected = True
            ' This is primed before the click, so the confirmation prompt that the click raises
            ' gets Yes.
            ModalAnswer.NextMessageBox(DialogResult.Yes)
            c.ButtonDisconnect.PerformClick()
            WaitFor(Function() Listed(c) AndAlso OwnSession(c, "Disconnected") IsNot Nothing)
            row = OwnSession(c, "Disconnected")
            Assert.Equal(id, row.SubItems(1).Text)

            ' A disconnected session can only be logged off.
            row.Selected = True
            Assert.False(c.ButtonSendMessage.Enabled)
            Assert.False(c.ButtonDisconnect.Enabled)
            Assert.True(c.ButtonLogoff.Enabled)
            ModalAnswer.NextMessageBox(DialogResult.Yes)
            c.ButtonLogoff.PerformClick()
            WaitFor(Function() Listed(c))
            ' After the log-off, no row may carry the old session id.
            Assert.DoesNotContain(c.ListViewTSEnumeration.Items.Cast(Of ListViewItem), Function(i) i.SubItems(1).Text = id)
        Finally
            d.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FirstScanWaitsForTheCleanUpDelayAfterTheLastScanClosed()
        Dim d = Open("127.0.0.1")
        WaitFor(Function() Listed(d.RemoteComputerInfoControl1))
        d.Close()
        ' After closing the first scanned dialog, DelayNeeded must be set. Timing for the second
        ' dialog is measured from this close.
        d.Dispose()
        Dim closed As DateTime = DateTime.Now
        Assert.True(NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Properties.DelayNeeded)
        ' The delay is raised so the wait is measurable: the second dialog's first scan must not
        ' list anything until at least 1500 ms after the close.
        NorveTec.RDTabs.RemoteComputerInfo.My.MySettings.Default.SessionScanCleanupDelayValue = 1500
        d = New RemoteComputerInfoDialog("127.0.0.1")
        d.Show()
        Try
            WaitFor(Function() Listed(d.RemoteComputerInfoControl1))
            Assert.True(DateTime.Now.Subtract(closed).TotalMilliseconds >= 1500)
            Assert.False(NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Properties.DelayNeeded)
        Finally
            d.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AlternateCredentialsThatCannotLogOnAskAgain()
        ' The dialog is never shown. Reset is called directly with a user name, a password and a
        ' server.
        Dim d As New RemoteComputerInfoDialog()
        Try
            ModalAnswer.NextMessageBox(DialogResult.OK)
            Assert.True(d.Reset("nobody", "wrong", "127.0.0.1"))
        Finally
            d.Dispose()
        End Try
    End Sub

    ''' <summary>Fills in and sends the SendMessageInput dialog the next click opens.</summary>
    Private Shared Sub AnswerSendMessage(title As String, message As String)
        ' A WinForms timer ticks on the UI thread, which keeps pumping while the modal
        ' SendMessageInput runs its own loop. Every 50 ms it scans the open forms for a visible
        ' input dialog.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    Dim input = TryCast(f, SendMessageInput)
                    If input IsNot Nothing AndAlso input.Visible Then
                        ' The timer is stopped before the dialog is filled in, so a later tick
                        ' cannot fill it in and click OK a second time.
                        t.Stop()
                        input.TextBoxTitle.Text = title
                        input.TextBoxMessage.Text = message
                        input.ButtonOK.PerformClick()
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
    End Sub
End Class
