' Scans one remote host and shows its name, address, RDP port state, ping statistics and remote
' desktop sessions, and lets the user message, disconnect or log off a selected session. The
' public ScanTerminalServer stores the target and starts a scan thread. That thread resolves DNS,
' starts a ping thread that loops until aborted, probes the TCP port, and then starts a session
' thread. Workers never touch controls directly: each Thread* helper marshals to the UI thread
' with the generation number the worker captured from _threadInvokeCount, and the UI side drops
' the change if a newer scan has begun. Alternate credentials are turned into a logon token and
' impersonated around each remote call. On disposal, a timestamp saved in app settings makes a
' later control's first session scan wait out a clean-up delay.
Imports System.Threading
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.Net.Sockets
Imports System.ComponentModel
Imports NorveTec.Windows
Imports System.Diagnostics

Public Class RemoteComputerInfoControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Stays True until this instance's first session scan has loaded settings and got past the
    ''' clean-up delay; Disposed only records a new exit timestamp once it is False.
    ''' </summary>
    Dim _firstRun As Boolean = True
    ''' <summary>
    ''' Written by the ping thread and reset by the scan thread before each ping thread starts;
    ''' successes only grow after attempts, so the UInteger difference used for packet loss stays
    ''' non-negative.
    ''' </summary>
    Dim _pingAttempts As UInteger = 0
    Dim _pingSuccesses As UInteger = 0
    ''' <summary>
    ''' Host name read by all three worker threads and by the action buttons, so it must be set
    ''' before any thread is started.
    ''' </summary>
    Dim _scanServer As String = ""
    Dim _rdpPort As Integer = 3389
    ''' <summary>
    ''' Milliseconds passed to each Ping.Send; the ping thread reads it on every send, so a change
    ''' made from the timeout dialog applies to the next ping without a restart.
    ''' </summary>
    Dim _pingTimeout As Integer = 500
    Dim _scanThread As System.Threading.Thread = Nothing
    Dim _pingThread As System.Threading.Thread = Nothing
    Dim _sessionThread As System.Threading.Thread = Nothing
    Dim _username As String = ""
    Dim _password As String = ""
    ''' <summary>
    ''' Scan generation: bumped once per ScanTerminalServer call, captured by each worker at start
    ''' and compared on the UI thread by every Invoke* method, so updates from aborted or superseded
    ''' workers are discarded. RefreshSessions reuses the current value rather than bumping it.
    ''' </summary>
    Dim _threadInvokeCount As Integer = 0
    ''' <summary>
    ''' Raised only after the elevated helper process has been started, so the host can close this
    ''' control.
    ''' </summary>
    Public Event Close(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' An already elevated process hides the alternate-credentials link; if elevation
            ' cannot be detected, the link stays visible.
            If DetectUAC.IsElevated Then
                Me.LinkLabel1.Enabled = False
                Me.LinkLabel1.Visible = False
            End If
        Catch ex As UACDetectException
            'Don't throw the exception, link label will be enabled
        End Try

    End Sub

    Public Sub New(ByVal server As String, Optional ByVal port As Integer = 3389)

        ' Runs the designer setup first, because the scan immediately disables buttons and writes
        ' the port label.
        MyClass.New()

        ScanTerminalServer(server, port)

    End Sub

    ''' <summary>
    ''' Stops all workers before the control goes away, so no worker keeps marshalling to a disposed
    ''' control.
    ''' </summary>
    Public Sub Me_Disposed(ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles Me.Disposed
        KillThreads()
        ' After a session scan, the next first scan waits for the clean-up delay from now.
        If Not _firstRun Then
            Try
                ' A settings failure is swallowed, so the next control then gets no clean-up
                ' delay.
                NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Properties.DelayNeeded = True
                NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Properties.LastExitTimeStamp = DateTime.Now
                NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Save()
            Catch
                'Settings not available
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Aborts whichever worker threads exist; On Error Resume Next lets one failed Abort not stop
    ''' the rest. When the ping thread calls this, aborting itself ends its own loop.
    ''' </summary>
    Private Sub KillThreads()
        On Error Resume Next
        If Not (_scanThread Is Nothing) Then _scanThread.Abort()
        If Not (_pingThread Is Nothing) Then _pingThread.Abort()
        If Not (_sessionThread Is Nothing) Then _sessionThread.Abort()
    End Sub

    Sub ScanTerminalServer(ByVal server As String, Optional ByVal port As Integer = 3389)
        ' Passing empty strings clears any alternate credentials stored earlier, so a plain rescan
        ' runs under the process identity.
        ScanTerminalServer("", "", server, port)
    End Sub

    ''' <summary>
    ''' Must run on the UI thread, since it writes button and label properties directly. Killing old
    ''' threads before bumping the generation means anything they still marshal carries the old
    ''' number and is ignored.
    ''' </summary>
    Sub ScanTerminalServer(ByVal newUsername As String, ByVal newPassword As String, ByVal server As String, Optional ByVal port As Integer = 3389)

        _username = newUsername
        _password = newPassword

        'Disable all buttons
        Me.ButtonSendMessage.Enabled = False
        Me.ButtonDisconnect.Enabled = False
        Me.ButtonLogoff.Enabled = False

        'First, kill all the existing threads
        KillThreads()

        'Increment the thread count, which prevents old threads 
        'from clobbering the new ones
        _threadInvokeCount += 1

        'Create the new scanner threads
        _scanThread = New System.Threading.Thread(AddressOf ScanTerminalServer)
        ' The target and port are stored before Start, because the new thread reads these fields
        ' rather than taking parameters.
        _scanServer = server

        ' Out-of-range ports fall back to the default: 70000 or -1 becomes 3389, while 0 and 65535
        ' are kept.
        If (port > 65535 Or port < 0) Then _rdpPort = 3389 Else _rdpPort = port

        LabelPort.Text = "Port " & _rdpPort & " Status:"
        ' Started last, so the worker sees the server, port and generation already in place.
        _scanThread.Start()

    End Sub

    ''' <summary>
    ''' Scan worker: resets the display, resolves DNS, starts pinging, probes the port, then chains
    ''' to the session scan.
    ''' </summary>
    Private Sub ScanTerminalServer()

        ' Captured once, so every update this run makes is dropped on the UI thread if a newer
        ' scan has begun.
        Dim threadNumber As Integer = _threadInvokeCount

        Try
            'Initialize all items in the list view and info labels
            ThreadClearListViewItems(ListViewTSEnumeration, threadNumber)
            ThreadTSScanPanels(False, True, threadNumber)
            ThreadSetText(LabelServerDNSName, "Scanning...", threadNumber)
            ThreadSetText(LabelServerIPAddress, "Scanning...", threadNumber)
            ThreadSetText(LabelServerPortStatus, "Scanning...", threadNumber)
            ThreadSetText(LabelLastResponseTime, "N/A", threadNumber)
            ThreadSetText(LabelPacketLoss, "0%", threadNumber)
            ThreadSetText(LabelSuccessfulPings, "0 / 0", threadNumber)

            Dim hostEntry As IPHostEntry

            Try
                'Try to resolve DNS name and IP Address of server
                hostEntry = Dns.GetHostEntry(_scanServer)
                ThreadSetText(LabelServerDNSName, hostEntry.HostName, threadNumber)
                ' Shows only the first resolved address; an empty address list throws here and
                ' falls into the catch, which overwrites both labels.
                ThreadSetText(LabelServerIPAddress, hostEntry.AddressList(0).ToString, threadNumber)
            Catch ex As Exception
                'Cannot resolve DNS name and IP Address
                ThreadSetText(LabelServerDNSName, "Cannot resolve server name", threadNumber)
                ThreadSetText(LabelServerIPAddress, "Cannot resolve server IP Address", threadNumber)
            End Try

            ' Counters are zeroed before the new ping thread starts, so the shown ratio covers
            ' only this scan.
            _pingAttempts = 0
            _pingSuccesses = 0
            ' Pinging runs alongside the port probe and the session scan, and continues until
            ' KillThreads aborts it.
            _pingThread = New System.Threading.Thread(AddressOf PingServer)
            _pingThread.Start()

            Try
                'Try to establish a TCP/IP connection to the RDP port
                Using myTcpClient As New TcpClient(_scanServer, _rdpPort)

                    If myTcpClient.Connected Then
                        'Capability to connect
                        ThreadSetText(LabelServerPortStatus, "Accepting connections", threadNumber)
                    Else
                        'No ability to connect
                        ThreadSetText(LabelServerPortStatus, "Cannot open", threadNumber)
                    End If
                End Using
            Catch ex As Exception
                'No ability to connect
                ThreadSetText(LabelServerPortStatus, "Cannot open", threadNumber)
            End Try

            ' The session scan starts only after the port probe has finished, whatever its result.
            _sessionThread = New System.Threading.Thread(AddressOf ScanTerminalServerSessions)
            _sessionThread.Start()
        Catch ex As ThreadAbortException
            'Reset screen with error message
            Try
                ' An abort during the scan tries to show the error state; after a rescan these
                ' updates carry the old generation and are discarded.
                ThreadTSScanPanels(True, False, threadNumber)
                ThreadSetText(LabelServerDNSName, "Cannot resolve server name", threadNumber)
                ThreadSetText(LabelServerIPAddress, "Cannot resolve server IP Address", threadNumber)
                ThreadSetText(LabelServerPortStatus, "Cannot open", threadNumber)
            Catch
                'Do nothing
            End Try
        Catch ex As Exception
            'Reset screen with error message
            ThreadTSScanPanels(True, False, threadNumber)
        End Try

    End Sub

    ''' <summary>
    ''' Session worker: checks UAC, applies the one-time clean-up delay, optionally impersonates the
    ''' alternate user, then fills the list from the remote session query.
    ''' </summary>
    Private Sub ScanTerminalServerSessions()

        ' Sessions started by RefreshSessions share the current generation, so their list updates
        ' are still applied.
        Dim threadNumber As Integer = _threadInvokeCount
        Dim userToken As NorveTec.Windows.UserToken.UserToken
        Dim uacException As NorveTec.Windows.UACDetectException

        Try
            'Check to see if running under UAC and non-elevated
            Try
                ' Enumeration is skipped when UAC is on and the process is not elevated: the
                ' elevate panel is shown and all four buttons, Refresh included, are disabled. If
                ' detection throws, the scan carries on as if not blocked.
                If (DetectUAC.IsUACEnabled AndAlso Not (DetectUAC.IsElevated)) Then
                    'Display Vista UAC Blocked notice
                    ThreadTSScanPanelsElevateNeeded(threadNumber)
                    ThreadTSSDisableAllButtons(threadNumber)
                    Exit Sub
                End If
            Catch ex As UACDetectException
                'Continue 
                uacException = ex
                'No error
            End Try

            If _firstRun Then
                NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Load()
                'Need to evaluate the need for a cleanup delay
                If NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Properties.DelayNeeded = True AndAlso _
                My.Settings.EnableSessionScanCleanupDelay = True Then
                    ' 480 sleeps of 250 ms cap the wait near 120 seconds. With
                    ' SessionScanCleanupDelayValue at 5000 and the last exit 2000 ms ago, the loop
                    ' sleeps about 12 times before continuing. Exceeding the cap throws into the
                    ' outer catch, which shows the error panel and leaves _firstRun True.
                    Dim maxIterations As Integer = 480
                    Dim i As Integer = 0

                    While DateTime.Now.Subtract(NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Properties.LastExitTimeStamp).TotalMilliseconds < _
                    My.Settings.SessionScanCleanupDelayValue
                        Threading.Thread.Sleep(250)
                        i += 1

                        If (i > maxIterations) Then
                            Throw New Exception("Maximum time exceeded on clean-up delay")
                        End If
                    End While
                End If

                'We've delayed the requisite time to clean up WTSEnumerateSessions
                NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Properties.DelayNeeded = False
                ' The flag is cleared and saved whether or not a wait happened; Disposed sets it
                ' again once this instance is done.
                NorveTec.RDTabs.AppSettings.RemoteComputerInfo.Save()
                _firstRun = False
            End If

            ' Starts as Nothing so the Finally can tell whether a query object exists to close.
            Dim remoteInfo As NorveTec.RDTabs.RemoteInfo.RDInfo = Nothing

            'Check to see if we have any alternative credentials
            userToken = New NorveTec.Windows.UserToken.UserToken

            ' Zero means no impersonation, so the query runs under the process identity. A
            ' username that is blank after trimming skips the logon; the password is passed
            ' untrimmed.
            Dim userHandle As IntPtr = IntPtr.Zero
            Dim impersonationContext As System.Security.Principal.WindowsImpersonationContext = Nothing

            If Me._username.Trim <> "" Then
                userHandle = userToken.UserLogon(_username.Trim, _password)
            End If

            Try
                'If I'm using alternative credentials...
                If (userHandle <> IntPtr.Zero) Then
                    'Impersonate the user
                    impersonationContext = (New System.Security.Principal.WindowsIdentity(userHandle)).Impersonate()

                End If

                ' Querying and closing happen under the impersonated identity if one was set; the
                ' Finally calls CloseServer again and ignores any error from that.
                remoteInfo = New NorveTec.RDTabs.RemoteInfo.RDInfo(_scanServer)
                remoteInfo.QueryServer()
                remoteInfo.CloseServer()

                'No error screens
                ThreadTSScanPanels(False, False, threadNumber)

                ' No session collection means the query gave no usable result, so the error panel
                ' is shown instead.
                If Not (remoteInfo.Sessions Is Nothing) Then
                    For Each lsi As NorveTec.RDTabs.RemoteInfo.RDInfo.SessionInformation In remoteInfo.Sessions
                        Dim lvi As New ListViewItem

                        ' Column order matters elsewhere: column 1 is parsed as the session ID by
                        ' the action buttons, and column 2 is matched against state names in
                        ' SelectedIndexChanged.
                        lvi.Text = lsi.SessionName
                        lvi.SubItems.Add(CStr(lsi.SessionID))
                        lvi.SubItems.Add(lsi.State)
                        ' Adds the domain prefix only when one is present: domain "LAB" and user
                        ' "admin" give "LAB\admin", while an empty domain shows just "admin".
                        lvi.SubItems.Add(CStr(IIf(lsi.Domain <> "", lsi.Domain & "\", "")) & lsi.User)
                        ' A zero idle time shows "-"; otherwise 1 day, 2 hours, 3 minutes and 4
                        ' seconds shows "1d 2h 3m 4s".
                        lvi.SubItems.Add(CStr(IIf(lsi.IdleTime <> New System.TimeSpan, String.Format("{0}d {1}h {2}m {3}s", lsi.IdleTime.Days, lsi.IdleTime.Hours, lsi.IdleTime.Minutes, lsi.IdleTime.Seconds), "-")))
                        ' A time-only VB date literal sits on the default date, so an unset
                        ' DateTime shows "-". The trailing "t" keeps only the first letter of the
                        ' AM/PM designator, so 14:05:09 ends in "2:05:09P".
                        lvi.SubItems.Add(CStr(IIf(lsi.LogonTime <> #12:00:00 AM#, lsi.LogonTime.ToString("MM/dd/yyyy h:mm:sst"), "-")))
                        lvi.SubItems.Add(lsi.ClientName)

                        ' Each row is marshalled separately, so the list grows row by row and
                        ' stops filling once the generation moves on.
                        ThreadAddListViewItem(ListViewTSEnumeration, lvi, threadNumber)

                    Next
                Else
                    ThreadTSScanPanels(True, False, threadNumber)
                End If

            Catch ex As Threading.ThreadAbortException
                Try
                    ThreadTSScanPanels(True, False, threadNumber)
                Catch
                    'Do nothing
                End Try
            Catch ex As Exception
                ThreadTSScanPanels(True, False, threadNumber)
            Finally
                Try
                    If Not (remoteInfo Is Nothing) Then remoteInfo.CloseServer()
                Catch
                    'Do nothing
                End Try
                Try
                    ' Undo restores the thread's own identity; skipping it would leave this worker
                    ' running as the alternate user.
                    If Not (impersonationContext Is Nothing) Then impersonationContext.Undo()
                Catch
                    'Not impersonating
                End Try
            End Try

        Catch ex As Threading.ThreadAbortException
            Try
                ThreadTSScanPanels(True, False, threadNumber)
            Catch
                'Do nothing
            End Try
        Catch ex As Exception
            ThreadTSScanPanels(True, False, threadNumber)
        End Try

    End Sub

    ''' <summary>
    ''' Ping worker: loops forever at about one ping per 2 seconds and updates the response, success
    ''' and loss labels. It ends only by an exception, usually an abort.
    ''' </summary>
    Private Sub PingServer()
        ' Captured once; after a rescan its label updates are ignored even if this thread has not
        ' yet been aborted.
        Dim threadNumber As Integer = _threadInvokeCount
        Dim frequency As New TimeSpan(0)

        Try
            Do
                Dim timeStarted As DateTime = DateTime.Now
                Dim pingSender As Ping = Nothing

                Try
                    ' A fresh Ping per round, disposed in the Finally, so no instance outlives one
                    ' send.
                    pingSender = New Ping
                    ' Counted before sending, so a send that throws still counts as an attempt and
                    ' raises the loss figure.
                    _pingAttempts += 1

                    Dim pingReply As PingReply = pingSender.Send(_scanServer, _pingTimeout)

                    Select Case pingReply.Status
                        Case IPStatus.Success
                            ' A 0 or 1 ms round trip shows "<1 ms"; 23 ms shows "23 ms".
                            ThreadSetText(Me.LabelLastResponseTime, IIf(pingReply.RoundtripTime <= 1, "<1", pingReply.RoundtripTime) & " ms", threadNumber)
                            _pingSuccesses += 1
                        Case IPStatus.TimedOut
                            ThreadSetText(Me.LabelLastResponseTime, "Timed Out", threadNumber)
                        Case IPStatus.TimeExceeded, IPStatus.TtlExpired
                            ThreadSetText(Me.LabelLastResponseTime, "TTL Expired", threadNumber)
                        Case IPStatus.BadDestination, IPStatus.BadHeader, IPStatus.BadOption, IPStatus.BadRoute
                            ThreadSetText(Me.LabelLastResponseTime, "Bad Ping", threadNumber)
                        Case IPStatus.DestinationHostUnreachable, IPStatus.DestinationNetworkUnreachable, IPStatus.DestinationPortUnreachable, IPStatus.DestinationProtocolUnreachable, IPStatus.DestinationScopeMismatch, IPStatus.DestinationUnreachable
                            ThreadSetText(Me.LabelLastResponseTime, "Unreachable", threadNumber)
                        Case Else
                            ' Any other status is treated as an error: it shows "Error" and counts
                            ' as a lost ping.
                            Throw New Exception
                    End Select

                Catch ex As Threading.ThreadAbortException
                    ' Rethrown so an abort leaves the loop through the outer catch instead of
                    ' being shown as "Error".
                    Throw
                Catch ex As Exception
                    'Error situations
                    ThreadSetText(Me.LabelLastResponseTime, "Error", threadNumber)

                Finally
                    If Not (pingSender Is Nothing) Then pingSender.Dispose()
                    pingSender = Nothing
                End Try

                ThreadSetText(Me.LabelSuccessfulPings, _pingSuccesses & " / " & _pingAttempts, threadNumber)
                ' Loss is a Double ratio rounded by CInt: 6 successes out of 8 attempts gives
                ' 2/8*100 = 25, shown as "25%"; 1 lost of 3 gives 33.3, shown as "33%".
                If _pingAttempts > 0 Then ThreadSetText(Me.LabelPacketLoss, CInt((_pingAttempts - _pingSuccesses) / _pingAttempts * 100) & "%", threadNumber)

                'Ping every 2 seconds
                Dim timeFinished As DateTime = DateTime.Now
                frequency = timeFinished.Subtract(timeStarted)

                If frequency.TotalMilliseconds >= 0 AndAlso frequency.TotalMilliseconds < 2000 Then
                    ' Sleeps only the rest of the 2-second slot: a 500 ms round sleeps 1500 ms. A
                    ' round of 2000 ms or more, such as a long timeout, goes straight to the next
                    ' ping, and so does a negative span from a clock change.
                    Threading.Thread.Sleep(2000 - CInt(frequency.TotalMilliseconds))
                End If

                ' Visibility is polled once per round. A hidden control kills all workers, and
                ' aborting this thread raises ThreadAbortException here, which the outer catch
                ' absorbs.
                If Not Me.Visible Then
                    'Make sure we kill the thread if the control is not visible
                    'for whatever reason.  This isn't full-proof, and we can't 
                    'subscribe to a visibility changed event without creating
                    ' a dependency on a specific TabControl implementation.
                    KillThreads()
                End If

            Loop While True
        Catch
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so the worker waits until the UI thread has applied both panel
    ''' changes; On Error Resume Next ignores an Invoke that fails, for example once the control is
    ''' disposed.
    ''' </summary>
    Private Sub ThreadTSScanPanels(ByVal errorVisible As Boolean, ByVal scanningVisible As Boolean, ByVal threadCount As Integer)
        On Error Resume Next
        ' The panels are updated through the control itself: under Mono an Invoke through a
        ' hidden panel can be lost, and the worker then waits for ever.
        Me.Invoke(New DelegateInvokeTSScanPanel(AddressOf InvokeTSScanPanel), PanelError, errorVisible, threadCount)
        Me.Invoke(New DelegateInvokeTSScanPanel(AddressOf InvokeTSScanPanel), PanelScanning, scanningVisible, threadCount)

    End Sub

    ''' <summary>
    ''' Hides the error and scanning panels before showing the UAC panel, so it ends up alone on
    ''' top.
    ''' </summary>
    Private Sub ThreadTSScanPanelsElevateNeeded(ByVal threadCount As Integer)
        On Error Resume Next
        Me.Invoke(New DelegateInvokeTSScanPanel(AddressOf InvokeTSScanPanel), PanelError, False, threadCount)
        Me.Invoke(New DelegateInvokeTSScanPanel(AddressOf InvokeTSScanPanel), PanelScanning, False, threadCount)
        Me.Invoke(New DelegateInvokeTSScanPanel(AddressOf InvokeTSScanPanel), PanelVistaUAC, True, threadCount)

    End Sub

    Private Delegate Sub DelegateInvokeTSScanPanel(ByRef myPanel As Panel, ByVal isVisible As Boolean, ByVal threadCount As Integer)
    ''' <summary>
    ''' Runs on the UI thread. Showing enables the panel and brings it to the front over the list;
    ''' hiding sends it back and disables it. Both are skipped for a stale generation.
    ''' </summary>
    Private Sub InvokeTSScanPanel(ByRef myPanel As Panel, ByVal panelVisible As Boolean, ByVal threadCount As Integer)
        If threadCount = _threadInvokeCount Then
            If panelVisible Then
                myPanel.Enabled = True
                myPanel.Visible = True
                myPanel.BringToFront()
            Else
                myPanel.SendToBack()
                myPanel.Visible = False
                myPanel.Enabled = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Refresh is disabled along with the action buttons, so a UAC-blocked scan cannot be retried
    ''' from that button; the context-menu items are not touched here.
    ''' </summary>
    Private Sub ThreadTSSDisableAllButtons(ByVal threadCount As Integer)
        On Error Resume Next
        ButtonDisconnect.Invoke(New DelegateInvokeTSSDisableButton(AddressOf InvokeTSSDisableButton), ButtonDisconnect, threadCount)
        ButtonLogoff.Invoke(New DelegateInvokeTSSDisableButton(AddressOf InvokeTSSDisableButton), ButtonLogoff, threadCount)
        ButtonRefresh.Invoke(New DelegateInvokeTSSDisableButton(AddressOf InvokeTSSDisableButton), ButtonRefresh, threadCount)
        ButtonSendMessage.Invoke(New DelegateInvokeTSSDisableButton(AddressOf InvokeTSSDisableButton), ButtonSendMessage, threadCount)

    End Sub

    Private Delegate Sub DelegateInvokeTSSDisableButton(ByRef myButton As Button, ByVal threadCount As Integer)
    Private Sub InvokeTSSDisableButton(ByRef myButton As Button, ByVal threadCount As Integer)
        ' Stale generations leave the button state alone.
        If threadCount = _threadInvokeCount Then
            myButton.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Called from both worker threads and the UI thread; Invoke from the UI thread runs the clear
    ''' at once.
    ''' </summary>
    Private Sub ThreadClearListViewItems(ByRef control As ListView, ByVal threadCount As Integer)
        On Error Resume Next
        control.Invoke(New DelegateInvokeClearListViewItems(AddressOf InvokeClearListViewItems), control, threadCount)

    End Sub

    Private Delegate Sub DelegateInvokeClearListViewItems(ByRef control As ListView, ByVal threadCount As Integer)
    Private Sub InvokeClearListViewItems(ByRef control As ListView, ByVal threadCount As Integer)
        ' The clear happens only for the current generation, so an old worker cannot empty a list
        ' a newer scan is filling.
        If threadCount = _threadInvokeCount Then
            control.Items.Clear()
        End If

    End Sub

    Private Sub ThreadAddListViewItem(ByRef control As ListView, ByVal lvi As ListViewItem, ByVal threadCount As Integer)

        On Error Resume Next
        control.Invoke(New DelegateAddListViewItem(AddressOf AddListViewItem), control, lvi, threadCount)

    End Sub

    Private Delegate Sub DelegateAddListViewItem(ByRef control As ListView, ByVal lvi As ListViewItem, ByVal threadCount As Integer)
    Private Sub AddListViewItem(ByRef control As ListView, ByVal lvi As ListViewItem, ByVal threadCount As Integer)
        ' Rows from a superseded scan are dropped, which keeps old and new results from mixing.
        If threadCount = _threadInvokeCount Then
            control.Items.Add(lvi)
        End If

    End Sub

    ''' <summary>
    ''' Shared by all label updates; a failed Invoke is silently ignored.
    ''' </summary>
    Private Sub ThreadSetText(ByRef control As Control, ByVal str As String, ByVal threadCount As Integer)
        On Error Resume Next
        control.Invoke(New DelegateInvokeSetText(AddressOf InvokeSetText), control, str, threadCount)

    End Sub

    Private Delegate Sub DelegateInvokeSetText(ByRef control As Control, ByVal str As String, ByVal threadCount As Integer)

    Private Sub InvokeSetText(ByRef control As Control, ByVal str As String, ByVal threadCount As Integer)
        ' The generation check is what keeps an aborted scan or an old ping thread from
        ' overwriting newer label text.
        If threadCount = _threadInvokeCount Then
            control.Text = str
        End If
    End Sub

    ''' <summary>
    ''' Clears selection-dependent actions first, since the list is about to be emptied. A new
    ''' session scan starts only when the session thread is not alive. The counter is not bumped,
    ''' so the ping thread and its labels keep running.
    ''' </summary>
    Public Sub RefreshSessions()
        ' Errors are ignored, so a refresh on a torn-down control does nothing.
        On Error Resume Next
        Me.ButtonSendMessage.Enabled = False
        Me.ButtonDisconnect.Enabled = False
        Me.ButtonLogoff.Enabled = False
        Me.SendMessageToolStripMenuItem.Enabled = False
        Me.DisconnectToolStripMenuItem.Enabled = False
        Me.LogOffToolStripMenuItem.Enabled = False

        ' A session scan already running is not duplicated; the click is simply ignored until it
        ' ends.
        If (_sessionThread Is Nothing OrElse _
        Not _sessionThread.IsAlive) Then
            ' Uses the live generation, so these UI-thread updates apply together with those of
            ' the new session thread.
            ThreadClearListViewItems(Me.ListViewTSEnumeration, _threadInvokeCount)
            ThreadTSScanPanels(False, True, _threadInvokeCount)

            _sessionThread = New System.Threading.Thread(AddressOf ScanTerminalServerSessions)
            _sessionThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' One-shot: stops itself first so the list gets focus only once per start.
    ''' </summary>
    Private Sub TimerSetFocus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSetFocus.Tick
        TimerSetFocus.Stop()
        ListViewTSEnumeration.Focus()
    End Sub

    ''' <summary>
    ''' Lets only the credentials change, since name, port and the checkbox are locked. Credentials
    ''' are stored before they are tested; a failed test reopens the dialog, and Cancel ends the
    ''' loop with whatever was last stored.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim tryAgain As Boolean
        Do
            tryAgain = False

            'Specify alternative credentials for server connection
            Dim myNewComputerInput As New NewComputerInput(Me._scanServer, Me._rdpPort, True, Me._username, Me._password, "Alternate Credentials", True)
            myNewComputerInput.TextBoxComputerName.Enabled = False
            myNewComputerInput.NumericUpDownPort.Enabled = False
            myNewComputerInput.CheckBoxAltCred.Enabled = False

            If myNewComputerInput.ShowDialog = DialogResult.OK Then
                _username = myNewComputerInput.TextBoxUsername.Text
                _password = myNewComputerInput.TextBoxPassword.Text

                'Verify that we can authenticate properly
                Dim userToken As New NorveTec.Windows.UserToken.UserToken(_username, _password)

                ' A non-zero token means the logon worked. It is closed at once because this is
                ' only a test; the session scan logs on again itself.
                If Not (userToken.Token = IntPtr.Zero) Then
                    userToken.Close()

                    'Re-enumerate the sessions
                    RefreshSessions()
                Else
                    MessageBox.Show("Unable to log on using the alternate credentials you specified.  The username or password may be incorrect.", "Unable to authenticate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    tryAgain = True
                End If
            End If
            ' Disposed on every pass, whether the dialog was accepted or cancelled.
            myNewComputerInput.Dispose()
        Loop While tryAgain

    End Sub

    ''' <summary>
    ''' Setting this does not rescan; the next session scan or action button picks it up. The
    ''' ScanTerminalServer overload without credentials clears it.
    ''' </summary>
    Public Property Username() As String
        Get
            Return _username
        End Get
        Set(ByVal value As String)
            _username = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property

    ''' <summary>
    ''' Both the button and the context-menu item rescan sessions only, leaving the ping statistics
    ''' running.
    ''' </summary>
    Private Sub ButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRefresh.Click, RefreshToolStripMenuItem.Click
        RefreshSessions()
    End Sub

    ''' <summary>
    ''' The logon uses the stored credentials; impersonation starts only after the message dialog
    ''' returns OK, so the dialog itself runs under the process identity.
    ''' </summary>
    Private Sub ButtonSendMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSendMessage.Click, SendMessageToolStripMenuItem.Click
        'Check to see if we have any alternative credentials
        Dim userToken As New NorveTec.Windows.UserToken.UserToken
        Dim userHandle As IntPtr = IntPtr.Zero
        Dim impersonationContext As System.Security.Principal.WindowsImpersonationContext = Nothing

        If Me._username.Trim <> "" Then
            userHandle = userToken.UserLogon(_username.Trim, _password)
        End If

        If ListViewTSEnumeration.SelectedItems.Count > 0 Then
            Dim remoteInfo As NorveTec.RDTabs.RemoteInfo.RDInfo = Nothing

            Try
                Dim myInput As New SendMessageInput
                If myInput.ShowDialog = DialogResult.OK Then
                    'If I'm using alternative credentials...
                    If (userHandle <> IntPtr.Zero) Then
                        'Impersonate the user
                        impersonationContext = (New System.Security.Principal.WindowsIdentity(userHandle)).Impersonate()
                    End If

                    remoteInfo = New NorveTec.RDTabs.RemoteInfo.RDInfo(_scanServer)
                    ' The session ID comes from column 1 of the first selected row, which the
                    ' session scan wrote as a plain integer.
                    remoteInfo.SendMessage(Integer.Parse(ListViewTSEnumeration.SelectedItems(0).SubItems(1).Text), myInput.TextBoxTitle.Text, myInput.TextBoxMessage.Text)
                End If
            Catch ex As Exception
                ' Any failure, permission or otherwise, gets this single message.
                MessageBox.Show("Unable to send message to terminal session.  You may not have permission.", "Unable to send message", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Finally
                Try
                    If Not (remoteInfo Is Nothing) Then remoteInfo.CloseServer()
                Catch
                End Try

                Try
                    If Not (impersonationContext Is Nothing) Then impersonationContext.Undo()
                Catch
                    'Not impersonating
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, disconnects the selected session under the optional alternate
    ''' identity, then rescans so the list shows the new state.
    ''' </summary>
    Private Sub ButtonDisconnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDisconnect.Click, DisconnectToolStripMenuItem.Click
        'Check to see if we have any alternative credentials
        Dim userToken As New NorveTec.Windows.UserToken.UserToken
        Dim userHandle As IntPtr = IntPtr.Zero
        Dim impersonationContext As System.Security.Principal.WindowsImpersonationContext = Nothing

        If Me._username.Trim <> "" Then
            userHandle = userToken.UserLogon(_username.Trim, _password)
        End If

        If ListViewTSEnumeration.SelectedItems.Count > 0 Then
            If MessageBox.Show("Are you sure you want to disconnect the selected terminal session?", "Disconnect Session", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Dim remoteInfo As NorveTec.RDTabs.RemoteInfo.RDInfo = Nothing

                Try
                    'If I'm using alternative credentials...
                    If (userHandle <> IntPtr.Zero) Then
                        'Impersonate the user
                        impersonationContext = (New System.Security.Principal.WindowsIdentity(userHandle)).Impersonate()
                    End If

                    remoteInfo = New NorveTec.RDTabs.RemoteInfo.RDInfo(_scanServer)
                    ' Uses column 1 of the first selected row as the session ID, as the other
                    ' actions do.
                    remoteInfo.DisconnectSession(Integer.Parse(ListViewTSEnumeration.SelectedItems(0).SubItems(1).Text))

                Catch ex As Exception
                    MessageBox.Show("Unable to disconnect terminal session.  You may not have permission.", "Unable to disconnect", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Finally
                    Try
                        If Not (remoteInfo Is Nothing) Then remoteInfo.CloseServer()
                    Catch
                    End Try

                    Try
                        If Not (impersonationContext Is Nothing) Then impersonationContext.Undo()
                    Catch
                        'Not impersonating
                    End Try
                    ' Runs in the Finally after the Undo, so the list is refreshed even when the
                    ' disconnect failed, and the UI thread is already back to its own identity.
                    RefreshSessions()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as disconnect: confirm, optional impersonation, log off by the ID in column 1,
    ''' then always rescan.
    ''' </summary>
    Private Sub ButtonLogoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLogoff.Click, LogOffToolStripMenuItem.Click
        'Check to see if we have any alternative credentials
        Dim userToken As New NorveTec.Windows.UserToken.UserToken
        Dim userHandle As IntPtr = IntPtr.Zero
        Dim impersonationContext As System.Security.Principal.WindowsImpersonationContext = Nothing

        If Me._username.Trim <> "" Then
            userHandle = userToken.UserLogon(_username.Trim, _password)
        End If

        If ListViewTSEnumeration.SelectedItems.Count > 0 Then
            If MessageBox.Show("Are you sure you want to log the selected terminal session off?", "Log off Session", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Dim remoteInfo As NorveTec.RDTabs.RemoteInfo.RDInfo = Nothing

                Try
                    'If I'm using alternative credentials...
                    If (userHandle <> IntPtr.Zero) Then
                        'Impersonate the user
                        impersonationContext = (New System.Security.Principal.WindowsIdentity(userHandle)).Impersonate()
                    End If

                    remoteInfo = New NorveTec.RDTabs.RemoteInfo.RDInfo(_scanServer)
                    remoteInfo.LogoffSession(Integer.Parse(ListViewTSEnumeration.SelectedItems(0).SubItems(1).Text))
                Catch ex As Exception
                    MessageBox.Show("Unable to log terminal session off.  You may not have permission.", "Unable to log off", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Finally
                    Try
                        If Not (remoteInfo Is Nothing) Then remoteInfo.CloseServer()
                    Catch
                    End Try

                    Try
                        If Not (impersonationContext Is Nothing) Then impersonationContext.Undo()
                    Catch
                        'Not impersonating
                    End Try
                    ' Refreshes after both success and failure, so the list never keeps showing a
                    ' session whose state may have changed.
                    RefreshSessions()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets every action, then enables them by the State column text: Active or Connected enables
    ''' all three, Disconnected enables only log off, and any other state leaves all disabled.
    ''' </summary>
    Private Sub ListViewTSEnumeration_SelectedIndexChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles _
        ListViewTSEnumeration.SelectedIndexChanged

        'If a selection is made, enable buttons, else disable
        Me.ButtonSendMessage.Enabled = False
        Me.ButtonDisconnect.Enabled = False
        Me.ButtonLogoff.Enabled = False
        Me.SendMessageToolStripMenuItem.Enabled = False
        Me.DisconnectToolStripMenuItem.Enabled = False
        Me.LogOffToolStripMenuItem.Enabled = False

        Try
            If ListViewTSEnumeration.SelectedItems.Count > 0 Then

                ' The column text must match the enum member names exactly, since it is compared
                ' with their ToString values.
                If ListViewTSEnumeration.SelectedItems(0).SubItems(2).Text = NorveTec.RDTabs.RemoteInfo.RDInfo.WTS_CONNECTSTATE_CLASS.Active.ToString OrElse _
                    ListViewTSEnumeration.SelectedItems(0).SubItems(2).Text = NorveTec.RDTabs.RemoteInfo.RDInfo.WTS_CONNECTSTATE_CLASS.Connected.ToString Then
                    Me.ButtonSendMessage.Enabled = True
                    Me.ButtonDisconnect.Enabled = True
                    Me.ButtonLogoff.Enabled = True
                    Me.SendMessageToolStripMenuItem.Enabled = True
                    Me.DisconnectToolStripMenuItem.Enabled = True
                    Me.LogOffToolStripMenuItem.Enabled = True
                End If

                If ListViewTSEnumeration.SelectedItems(0).SubItems(2).Text = NorveTec.RDTabs.RemoteInfo.RDInfo.WTS_CONNECTSTATE_CLASS.Disconnected.ToString Then
                    Me.ButtonLogoff.Enabled = True
                    Me.LogOffToolStripMenuItem.Enabled = True
                End If

            End If

        Catch
            'This is a dirty hack.  Selecting a different selection in the
            'listview will raise events on a different thread, which is 
            'impossible to predict.  This ensures that we handle the case
            'where the listview is inadvertently wiped after the selection
            'is lost
        End Try

    End Sub

    ''' <summary>
    ''' Any result other than Cancel applies the new timeout; the running ping thread uses it from
    ''' its next send.
    ''' </summary>
    Private Sub LinkLabelSetTimeout_LinkClicked(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
        Handles LinkLabelSetTimeout.LinkClicked

        Dim myPingTimeout As New SetPingTimeout(_pingTimeout)
        If myPingTimeout.ShowDialog <> DialogResult.Cancel Then
            _pingTimeout = Convert.ToInt32(myPingTimeout.NumericUpDown1.Value)
        End If
    End Sub

    Private Sub LinkLabelUACElevate_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelUACElevate.LinkClicked
        Dim myProcess As New Process
        Dim elevate As Boolean = True

        ' Starts the helper from the application folder with the "runas" verb, which asks Windows
        ' for elevation through the default shell-execute start.
        myProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\rdrci.exe"
        myProcess.StartInfo.Verb = "runas"
        ' Embedded quotes are removed before the server is wrapped in quotes: server my"host with
        ' port 3390 gives the arguments "myhost" 3390.
        myProcess.StartInfo.Arguments = """" & Replace(Me._scanServer, """", "") & """ " & Me._rdpPort.ToString

        Try
            myProcess.Start()
        Catch ex As Win32Exception
            'Catches ERROR_CANCELLED, if the user decides *not* to elevate, or a failed start
            elevate = False
        End Try
        ' Disposing the Process object releases only this handle; the launched helper keeps
        ' running.
        myProcess.Dispose()

        If elevate Then
            ' Close is raised only when the helper started, so a refused elevation leaves this
            ' control open.
            RaiseEvent Close(Me, EventArgs.Empty)
        End If

    End Sub

End Class
