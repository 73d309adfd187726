Imports System.Collections.ObjectModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices
Imports NorveTec.RDTabs
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.PowerShell
Imports Xunit

''' <summary>
''' The main window's tools: the background update check, the error report, scripts through
''' Automation and per-connection scripts.
''' </summary>
Public Class MainToolsTests
    Implements IDisposable

    ''' <summary>
    ''' One listener per test instance: xUnit makes a new instance for each test and disposes it
    ''' afterwards, so closing it here stops whatever Serve started and makes a waiting GetContext
    ''' throw, which ends the server thread.
    ''' </summary>
    Private ReadOnly _listener As New HttpListener()

    Public Sub Dispose() Implements IDisposable.Dispose
        _listener.Close()
    End Sub

    ''' <summary>
    ''' Opens RDTabsMain with settings that ask no questions (settingsChange may alter them) and waits until it has loaded.
    ''' </summary>
    Friend Shared Function StartMain(Optional settingsChange As Action(Of Settings) = Nothing) As RDTabsMain
        ' Points the configuration at the user's application-data folder under "NorveTec\RD Tabs",
        ' the same place RDTSXArchiveTests uses, so the settings loaded and saved below and any
        ' scripts live there.
        ConfigInit.Init(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "NorveTec\RD Tabs")
        ' Reflection sets the application framework's non-public command line to an empty list, so
        ' the main window sees no arguments instead of the test runner's.
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).
            SetValue(NorveTec.RDTabs.My.MyProject.Application, New ReadOnlyCollection(Of String)(New String() {}))
        ' Loading first keeps every stored setting except the ones forced below, which turn off
        ' the splash screen, the update check and the confirmation prompts that would stop a test
        ' waiting on a dialog.
        Settings.Load()
        With Settings.Properties
            .HideSplashScreen = True
            .AutoUpdateCheck = False
            .WarnTSGatewayDisabled = False
            .WarnClosingApplication = False
            .WarnClosingTab = False
            .WarnBeforeClosingAllTabsEverywhere = False
            .AutomaticallyShowConsoleWindowOnOutput = False
        End With
        ' The caller's change runs after the forced values, so it can turn one back on, as the
        ' update test does with AutoUpdateCheck.
        If settingsChange IsNot Nothing Then settingsChange(Settings.Properties)
        ' Saved before the window is created, so the stored file matches Settings.Properties by
        ' the time RDTabsMain starts.
        Settings.Save()
        ' As in a new process, no message filter of an earlier main window is left.
        CType(GetType(Application).GetField("message_filters", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), System.Collections.IList).Clear()
        Dim f As New RDTabsMain()
        f.Show()
        ' IsLoaded is polled rather than assumed after Show, because loading finishes during
        ' message processing, which WaitFor drives.
        WaitFor(Function() f.IsLoaded)
        Return f
    End Function

    ''' <summary>
    ''' Polls on the calling UI thread and pumps messages between tries, so forms, timers and Invoke
    ''' calls keep running; after 20 seconds it stops and fails the test through one final check, so
    ''' a condition that turns true right at the deadline still passes.
    ''' </summary>
    Friend Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(20)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    ''' <summary>
    ''' A one-request web server on a free loopback port: answer() gets the query and gives the
    ''' body. Returns the base URL; the query it received lands in received.
    ''' </summary>
    Private Function Serve(answer As Func(Of String, String), received As List(Of String)) As String
        ' Binding to port 0 lets the system choose a free loopback port; the probe is stopped at
        ' once so HttpListener can take that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim url As String = "http://127.0.0.1:" & port & "/service/"
        ' HttpListener needs a prefix that ends in a slash; this prefix is also the base URL
        ' handed back to the test.
        _listener.Prefixes.Add(url)
        _listener.Start()
        Dim t As New Thread(
            Sub()
                Dim c As HttpListenerContext
                Try
                    ' Blocks for the single request; when Dispose closes the listener this throws
                    ' HttpListenerException, so the thread also ends in a test that never calls.
                    c = _listener.GetContext()
                Catch ex As HttpListenerException
                    Return ' the test ended without a request
                End Try
                ' Uri.Query keeps its leading question mark; decoding lets answer() and the
                ' asserts match plain text such as "silent=true".
                Dim query As String = WebUtility.UrlDecode(c.Request.Url.Query)
                Dim body As Byte() = Text.Encoding.UTF8.GetBytes(answer(query))
                ' Setting the length before writing sends a fixed-length body instead of a chunked
                ' one.
                c.Response.ContentLength64 = body.Length
                c.Response.OutputStream.Write(body, 0, body.Length)
                c.Response.Close()
                ' The query is recorded only after the response is closed, so once a test sees an
                ' entry, the program has already been sent its answer; the lock is needed because
                ' the test thread reads the list.
                SyncLock received
                    received.Add(query)
                End SyncLock
            End Sub) With {.IsBackground = True}
        ' As a background thread it cannot keep the test process alive.
        t.Start()
        Return url
    End Function

    <Fact>
    Public Sub BackgroundUpdateCheckShowsTheUpdateNotice()
        Dim received As New List(Of String)
        ' Points the update URL at the local server, which answers with a "NewVersion" line
        ' carrying the download address checked below.
        NorveTec.RDTabs.My.MySettings.Default("UpdateURL") = Serve(Function(q) "NewVersion http://127.0.0.1/rdtabs-new.msi", received)
        ' This test turns the check back on; a zero delay and a last check at Date.MinValue make
        ' the check due at once when the window loads.
        Using f As RDTabsMain = StartMain(Sub(p)
                                               p.AutoUpdateCheck = True
                                               p.AutoUpdateDelay = 0
                                               p.Update_LastCheckTimestamp = Date.MinValue
                                           End Sub)
            ' Checked right after load, so the notice must come from the background check's answer
            ' and not from start-up.
            Assert.False(f.LinkLabelUpdate.Visible)
            WaitFor(Function() f.LinkLabelUpdate.Visible)
            Assert.True(f.NotifyIconUpdate.Visible)
            ' Single() also shows that exactly one request was made.
            Assert.Contains("silent=true", received.Single())
            ' The download address from the answer is stored in the settings.
            Assert.Equal("http://127.0.0.1/rdtabs-new.msi", Settings.Properties.Update_LastUpdateURL)
            ' Mono's balloon, left up, breaks the runner's shutdown once the display is gone.
            f.NotifyIconUpdate.Visible = False
        End Using
    End Sub

    <Fact>
    Public Sub UnhandledExceptionReachesTheReportServer()
        Dim received As New List(Of String)
        ' An answer starting "SUCCESS|" makes the reporter show the success text asserted in the
        ' timer.
        NorveTec.RDTabs.My.MySettings.Default("ErrorReportURL") = Serve(Function(q) "SUCCESS|stored", received)
        Using f As RDTabsMain = StartMain()
            ' The user sends the report, then closes the dialog once it is sent.
            Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler t.Tick,
                Sub()
                    ' ToArray takes a snapshot, so closing a dialog inside the loop does not
                    ' change the collection being enumerated.
                    For Each d As ErrorReporter.SendReportDialog In Application.OpenForms.OfType(Of ErrorReporter.SendReportDialog).ToArray()
                        ' On the first tick the report panel is showing and the report is sent;
                        ' once the Cancel button reads "&Close" the send is over, so the status is
                        ' checked and the timer stopped, which the wait below looks for.
                        If d.PanelReport.Visible Then
                            d.ButtonSendErrorReport.PerformClick()
                        ElseIf d.ButtonCancel.Text = "&Close" Then
                            t.Stop()
                            Assert.StartsWith("Error Report Successfully Transmitted", d.LabelSendStatus.Text)
                            d.Close()
                        End If
                    Next
                End Sub
            t.Start()
            ' The program's handler is hooked only for this test and removed in Finally, so later
            ' tests in the same process see no report dialog.
            AddHandler Application.ThreadException, AddressOf NorveTec.RDTabs.My.MyProject.Application.UnhandledThreadException
            Try
                ' A fault in a window's own message handling reaches Application.ThreadException.
                Dim thrown As Boolean = False
                ' The flag makes only the first paint throw; without it every repaint would throw
                ' again and open another report.
                AddHandler f.Paint, Sub()
                                        If thrown Then Return
                                        thrown = True
                                        Throw New InvalidOperationException("test failure 4711")
                                    End Sub
                ' Invalidate only queues a paint, so the throw happens inside message dispatch
                ' while WaitFor pumps.
                f.Invalidate()
                ' Done only when the server has recorded the report and the timer has stopped
                ' after closing the dialog.
                WaitFor(Function() received.Count = 1 AndAlso Not t.Enabled)
            Finally
                RemoveHandler Application.ThreadException, AddressOf NorveTec.RDTabs.My.MyProject.Application.UnhandledThreadException
                t.Stop()
            End Try
            ' The query carries the application name and the exception message.
            Assert.Contains("a=RD Tabs", received(0))
            Assert.Contains("test failure 4711", received(0))
        End Using
    End Sub

    <Fact>
    Public Sub RDPNotRegisteredStartsTheSelfRepairProgram()
        ' An error report dialog instead would be closed, so the test fails rather than waits.
        ' Start-up wraps the exception in two breadcrumbs.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of ErrorReporter.SendReportDialog).ToList().ForEach(Sub(d) d.Close())
        ' Called directly with no sender; the RDPNotRegisteredException sits two InnerException
        ' levels down, so the handler has to look through the chain to find it.
        NorveTec.RDTabs.My.MyProject.Application.UnhandledThreadException(Nothing, New ThreadExceptionEventArgs(
            New Exception("start-up breadcrumb", New Exception("RDPControl.New breadcrumb", New RDPControls.RDPNotRegisteredException()))))
        t.Dispose()
        ' Under Mono the started program is "mono <path> REGISTER_AUTO"; it waits on a message box, so it is ended here.
        Dim expected As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NorveTecRDTabsSelfRepair.exe") & vbNullChar & "REGISTER_AUTO" & vbNullChar
        Dim repair As Process = Nothing
        WaitFor(Function()
                    For Each p As Process In Process.GetProcesses()
                        Try
                            ' A process that has ended meanwhile throws when its file is read; the
                            ' last match found wins.
                            If IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").EndsWith(expected) Then repair = p
                        Catch ex As IO.IOException ' the process has ended meanwhile
                        End Try
                    Next
                    Return repair IsNot Nothing
                End Function)
        ' The repair program is killed so it does not outlive the test.
        repair.Kill()
    End Sub

    <Fact>
    Public Sub ScriptCreatesATabToTheRightThroughAutomation()
        Using f As RDTabsMain = StartMain()
            ' The window starts with one tab, so this page is the one the script's new tab must
            ' lie beside.
            Dim first As TabPanel.Page = f.TabManagerMain.ActivePage
            ' The script runs on an engine thread, so the test waits for it; ActiveTabPane with
            ' ToTheRight asks for the tab in a new pane right of the active one.
            Dim run As Engine.EngineThread = Engine.ExecuteScriptCode("NewTab", "$RDTabs.Automation.CreateRDPTab([NorveTec.RDTabs.PowerShell.Enumerations.TabPaneAbsoluteLocation]::ActiveTabPane, [NorveTec.RDTabs.PowerShell.Enumerations.TabPaneRelativeLocation]::ToTheRight)")
            WaitFor(Function() run.IsFinished)
            ' The script's output is the assert message, so an error shows in the failure.
            Assert.False(run.HadErrors, run.Result)
            Assert.Equal(2, f.TabManagerMain.NumberOfOpenTabs)
            Dim second As TabPanel.Page = f.TabManagerMain.OpenPages.Single(Function(p) p IsNot first)
            ' Comparing the screen X of the two pages' parent groups shows the new pane's left
            ' edge lies right of the first one's.
            Assert.True(second.MyParentPageGroup.PointToScreen(Point.Empty).X > first.MyParentPageGroup.PointToScreen(Point.Empty).X)
        End Using
    End Sub

    <Fact>
    Public Sub ScriptCreatesATabInTheActivePaneWithNoTabOpen()
        Using f As RDTabsMain = StartMain()
            ' Closing every tab and pane leaves no active pane, which InCurrentTabPane must still
            ' handle by creating one.
            f.CloseAllTabsAndTabPanesToolStripMenuItem.PerformClick()
            WaitFor(Function() f.TabManagerMain.NumberOfOpenTabs = 0)
            Dim run As Engine.EngineThread = Engine.ExecuteScriptCode("NewTabNoActive", "$RDTabs.Automation.CreateRDPTab([NorveTec.RDTabs.PowerShell.Enumerations.TabPaneAbsoluteLocation]::ActiveTabPane, [NorveTec.RDTabs.PowerShell.Enumerations.TabPaneRelativeLocation]::InCurrentTabPane)")
            WaitFor(Function() run.IsFinished)
            Assert.False(run.HadErrors, run.Result)
            Assert.Equal(1, f.TabManagerMain.NumberOfOpenTabs)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionScriptRunsAfterConnect()
        ' Nothing is ever accepted; a loopback connect completes in the listen backlog, which is
        ' enough for the tab to count as connected.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using f As RDTabsMain = StartMain()
            Scripts.GetScriptList()
            Dim script As RDTScriptFile = RDTScriptFile.NewFile()
            script.Name = "AfterConnect"
            script.Source = "$RDTabs.ExecutingTabConnectionProperties.Notes = 'after connect'"
            script.Save()
            ' Starts from a copy of the default connection and points it at the local listener.
            Dim props As New ConnectionProperties.RDPConnectionProperties(Favorites.DefaultConnection)
            props.ServerName = "127.0.0.1"
            props.RDPPort = CType(listener.LocalEndpoint, IPEndPoint).Port
            ' Only the script's file name is stored in the connection, not its full path.
            props.ScriptAfterConnected = IO.Path.GetFileName(script.FilePath)
            props.ScriptEnabledAfterConnected = True
            f.TabManagerMain.CreateTab(Nothing, False, props, True)
            ' The script changes the tab's connection properties; the tab's sheet shows them when it ends.
            WaitFor(Function() f.TabManagerMain.ActivePage.RDPRef.GetPropertiesFromConnectToDialog().Notes = "after connect")
            Assert.True(f.TabManagerMain.ActivePage.RDPRef.IsConnected)
        End Using
        ' Stopped after the window is disposed, so the tab is gone before its server.
        listener.Stop()
    End Sub

End Class
