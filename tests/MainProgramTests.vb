Imports System.Collections.ObjectModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports NorveTec.RDTabs
Imports Xunit
Imports NorveTec.Tests.MainToolsTests

''' <summary>
''' The main window (RDTabs) started as Main starts it, driven through its menus and its tab manager.
''' </summary>
Public Class MainProgramTests

    <Fact>
    Public Sub StartCreatesOneNewTab()
        ' A fresh start opens exactly one empty tab, named New Connection. The window title is
        ' built from the active tab's name.
        Using f As RDTabsMain = StartMain()
            Assert.Equal(1, f.TabManagerMain.NumberOfOpenTabs)
            Assert.Equal("New Connection", f.TabManagerMain.ActivePage.Name)
            Assert.Equal("New Connection - RD Tabs", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TabConnectsToLocalListenerAndDisconnects()
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint. The
        ' listener never accepts; Pending only shows that the tab's TCP connection reached it.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Using f As RDTabsMain = StartMain()
            ' A host:port argument opens a tab and connects it, just as it would from the command
            ' line.
            f.StartNewTabsFromCommandLine(New ReadOnlyCollection(Of String)(New String() {"127.0.0.1:" & port}))
            MainToolsTests.WaitFor(Function() f.TabManagerMain.ActivePage.RDPRef.IsConnected)
            Assert.True(listener.Pending())
            ' Disconnect is enabled while the active tab is connected.
            Assert.True(f.DisconnectFromActiveTabToolStripMenuItem.Enabled)
            f.DisconnectFromActiveTabToolStripMenuItem.PerformClick()
            MainToolsTests.WaitFor(Function() Not f.TabManagerMain.ActivePage.RDPRef.IsConnected)
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub ATabOpenedAfterAClosedOneConnects()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using f As RDTabsMain = StartMain()
            ' A second tab is opened in the active pane and then closed, which puts it in the
            ' cache of closed tabs.
            f.InActivePaneToolStripMenuItem.PerformClick()
            f.TabManagerMain.ActivePage.RDPRef.CallClose()
            MainToolsTests.WaitFor(Function() f.TabManagerMain.NumberOfCachedTabs = 1)
            f.StartNewTabsFromCommandLine(New ReadOnlyCollection(Of String)(New String() {"127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port}))
            ' The call empties the cache at once, before the new tab's connection completes.
            Assert.Equal(0, f.TabManagerMain.NumberOfCachedTabs)
            MainToolsTests.WaitFor(Function() f.TabManagerMain.ActivePage.RDPRef.IsConnected)
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub NewPaneSplitsAndClosingItMerges()
        Using f As RDTabsMain = StartMain()
            Dim first As TabPanel.Page = f.TabManagerMain.ActivePage
            ' A tab in a new pane to the right splits the tab area. The show/hide tabs bar item is
            ' disabled while the area is split.
            f.InNewPaneToTheRightToolStripMenuItem.PerformClick()
            Assert.True(f.TabManagerMain.PageGroupSplitter1.IsSplit)
            Assert.False(f.ShowHideTabsBarToolStripMenuItem.Enabled)
            Dim second As TabPanel.Page = f.TabManagerMain.OpenPages.Single(Function(p) p IsNot first)
            Assert.NotSame(first.MyParentPageGroup, second.MyParentPageGroup)
            ' The new tab becomes the active one and receives keyboard focus.
            Assert.Same(second, f.TabManagerMain.ActivePage)
            Assert.True(second.ContainsFocus)

            ' Closing the only tab in the right pane removes that pane. The closed tab goes to the
            ' cache.
            second.RDPRef.CallClose()
            MainToolsTests.WaitFor(Function() Not f.TabManagerMain.PageGroupSplitter1.IsSplit)
            Assert.Equal(1, f.TabManagerMain.NumberOfOpenTabs)
            Assert.Equal(1, f.TabManagerMain.NumberOfCachedTabs)
        End Using
    End Sub

    <Fact>
    Public Sub ActiveTabDetachesAndDocksAgain()
        Using f As RDTabsMain = StartMain()
            f.InActivePaneToolStripMenuItem.PerformClick()
            Dim page As TabPanel.Page = f.TabManagerMain.ActivePage

            ' Detaching moves the active page into a floating window. The floating window holds
            ' the same Page object.
            f.TabManagerMain.ToggleDetachedDocked()
            Assert.Single(f.TabManagerMain.FloatingTabs)
            Assert.Same(page, f.TabManagerMain.FloatingTabs(0).Page)
            ' Two tabs were open, so one stays docked.
            Assert.Single(f.TabManagerMain.PageGroupSplitter1.PagesInThisPageGroupSplitter)

            f.TabManagerMain.ToggleDetachedDocked()
            Assert.Empty(f.TabManagerMain.FloatingTabs)
            Assert.Equal(2, f.TabManagerMain.PageGroupSplitter1.PagesInThisPageGroupSplitter.Count)
            ' Docking again puts the page back into the first page group.
            Assert.Same(page.MyParentPageGroup, f.TabManagerMain.FindFirstPageGroup())
        End Using
    End Sub

    <Fact>
    Public Sub CloseAllClosesTabsInEveryWindow()
        Using f As RDTabsMain = StartMain()
            f.InActivePaneToolStripMenuItem.PerformClick()
            f.DetachedFloatingToolStripMenuItem.PerformClick()
            ' The start tab, one added in the active pane and one floating tab make three.
            Assert.Equal(3, f.TabManagerMain.NumberOfOpenTabs)

            f.CloseAllTabsAndTabPanesToolStripMenuItem.PerformClick()
            ' Closing finishes asynchronously. The floating windows close too, and every closed
            ' tab is cached.
            MainToolsTests.WaitFor(Function() f.TabManagerMain.NumberOfOpenTabs = 0)
            Assert.Empty(f.TabManagerMain.FloatingTabs)
            Assert.Equal(3, f.TabManagerMain.NumberOfCachedTabs)
        End Using
    End Sub

    ''' <summary>
    ''' Right Alt tapped as Mono's X11 driver reports it (lParam bit 24 set on the key-down only),
    ''' then "=": the release ends the system-key combination and "=" is left to the session.
    ''' </summary>
    <Fact>
    Public Sub ReleasingTheSystemKeyEndsTheCombination()
        Using f As RDTabsMain = StartMain(Sub(s)
                                              s.SysKey_UseSysKeys = True
                                              s.SysKey_FirstKey = Keys.RMenu
                                          End Sub)
            ' &H104 and &H105 are the Windows system key-down and key-up messages, and &H100 is a
            ' plain key-down. &H12 is the Alt virtual key, and &HBB is the = key.
            Dim msgs As Message() = {Message.Create(f.Handle, &H104, New IntPtr(&H12), New IntPtr(&H616C0001)),
                Message.Create(f.Handle, &H105, New IntPtr(&H12), New IntPtr(&HC06C0001)),
                Message.Create(f.Handle, &H100, New IntPtr(&HBB), New IntPtr(&H150001))}
            ' FilterMessage returns True when the main form's message filter swallows a message,
            ' so it never reaches the session.
            Assert.True(Application.FilterMessage(msgs(0)))
            Assert.True(Application.FilterMessage(msgs(1)))
            ' The tap leaves no system-key notice showing.
            Assert.False(f.LabelEscapeNotify.Visible)
            Assert.False(Application.FilterMessage(msgs(2)))
        End Using
    End Sub

    ''' <summary>
    ''' Key-downs of each side as Mono's X11 driver reports them (X key code in bits 16-23, bit 24
    ''' on every Alt/Ctrl key-down) and as Windows does (scan code, bit 24 on the right Alt/Ctrl):
    ''' only the chosen side arms the system key.
    ''' </summary>
    <Fact>
    Public Sub TheSystemKeyIsTakenFromItsOwnSide()
        Using f As RDTabsMain = StartMain(Sub(s) s.SysKey_UseSysKeys = True)
            ' Each case pairs the side a key-down belongs to with its virtual key and its lParam,
            ' in the two reporting layouts the summary describes.
            For Each c In {Tuple.Create(Keys.LMenu, &H12, &H61400001), Tuple.Create(Keys.RMenu, &H12, &H616C0001),
                           Tuple.Create(Keys.LControlKey, &H11, &H41250001), Tuple.Create(Keys.RControlKey, &H11, &H41690001),
                           Tuple.Create(Keys.LShiftKey, &H10, &H40320001), Tuple.Create(Keys.RShiftKey, &H10, &H403E0001),
                           Tuple.Create(Keys.LMenu, &H12, &H20380001), Tuple.Create(Keys.RMenu, &H12, &H21380001),
                           Tuple.Create(Keys.RShiftKey, &H10, &H360001)}
                ' Each case is tried against all six choices, so both the match and every mismatch
                ' are checked.
                For Each chosen As Keys In {Keys.LMenu, Keys.RMenu, Keys.LControlKey, Keys.RControlKey, Keys.LShiftKey, Keys.RShiftKey}
                    AppSettings.Settings.Properties.SysKey_FirstKey = chosen
                    Dim down As Message = Message.Create(f.Handle, &H104, New IntPtr(c.Item2), New IntPtr(c.Item3))
                    ' &HC0000000 sets bits 30 and 31, the previous-state and transition flags
                    ' Windows sets on a key release.
                    Dim up As Message = Message.Create(f.Handle, &H105, New IntPtr(c.Item2), New IntPtr(c.Item3 Or &HC0000000))
                    Assert.Equal(chosen = c.Item1, Application.FilterMessage(down))
                    ' A release is sent after each try so that no combination stays armed into the
                    ' next one.
                    Application.FilterMessage(up)
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A wheel turn towards the user (delta -120 in the high word) over a pane's tab strip, as the
    ''' message loop hands it on: the pane steps on to its next tab, from the last to the first.
    ''' </summary>
    <Fact>
    Public Sub WheelDownOverATabStripStepsToTheNextTab()
        Using f As RDTabsMain = StartMain()
            Dim first As TabPanel.Page = f.TabManagerMain.ActivePage
            ' Two more tabs in the first pane make three. The first tab is no longer the active
            ' one.
            f.InActivePaneToolStripMenuItem.PerformClick()
            f.InActivePaneToolStripMenuItem.PerformClick()
            MainToolsTests.WaitFor(Function() Form.ActiveForm Is f)
            ' The message's lParam is zero and carries no position, so the cursor is moved over
            ' the pane's tab strip, 5 pixels in from its corner.
            Cursor.Position = first.MyParentPageGroup.PointToScreen(New Drawing.Point(5, 5))
            Dim wheel As Message = Message.Create(f.Handle, &H20A, New IntPtr(&HFF880000), IntPtr.Zero)
            Assert.True(Application.FilterMessage(wheel))
            Assert.Same(first, f.TabManagerMain.ActivePage)
        End Using
    End Sub

    ''' <summary>
    ''' Hands a key message to the focused control in c, as the window's message loop does.
    ''' </summary>
    Private Shared Function SendKey(c As Control, msg As Integer, key As Integer) As Boolean
        If c.Focused Then
            Dim m As Message = Message.Create(c.Handle, msg, New IntPtr(key), IntPtr.Zero)
            ' PreProcessMessage applies the same handling the message loop does before dispatching
            ' a message, including mnemonic keys.
            c.PreProcessMessage(m)
            Return True
        End If
        Return c.Controls.Cast(Of Control)().Any(Function(child) SendKey(child, msg, key))
    End Function

    <Fact>
    Public Sub AltShortcutOfTheConnectSheetActsOnTheActiveTab()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using f As RDTabsMain = StartMain()
            Dim first As TabPanel.Page = f.TabManagerMain.ActivePage
            f.InNewPaneToTheRightToolStripMenuItem.PerformClick()
            Dim right As TabPanel.Page = f.TabManagerMain.OpenPages.Single(Function(p) p IsNot first)
            ' Focusing the left pane's page makes it active, so the next tab opens in that pane.
            first.RaiseSetFocusToMeEvent()
            f.InActivePaneToolStripMenuItem.PerformClick()
            Dim rdp As RDPControls.RDPControl = f.TabManagerMain.ActivePage.RDPRef
            Assert.Same(first.MyParentPageGroup, f.TabManagerMain.ActivePage.MyParentPageGroup)
            ' The connect sheet's computer and port fields are found by name, with a search that
            ' reaches nested controls.
            rdp.Controls.Find("ComboBoxComputer", True)(0).Text = "127.0.0.1"
            DirectCast(rdp.Controls.Find("NumericUpDownPort", True)(0), NumericUpDown).Value = CType(listener.LocalEndpoint, IPEndPoint).Port
            ' &H106 is the Windows system-character message, so this sends Alt+O to whatever has
            ' focus.
            SendKey(f, &H106, AscW("o"c))
            MainToolsTests.WaitFor(Function() rdp.IsConnected)
            ' Close Tab (Alt+L) in the other pane; the closed quick view has a C&lose of its own.
            right.RaiseSetFocusToMeEvent()
            ' Alt+L closes the tab of the focused right pane, leaving the two tabs of the left
            ' pane.
            SendKey(f, &H106, AscW("l"c))
            MainToolsTests.WaitFor(Function() f.TabManagerMain.NumberOfOpenTabs = 2 AndAlso Not f.TabManagerMain.OpenPages.Contains(right))
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub EscapeCancelsARegionCapture()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using f As RDTabsMain = StartMain()
            f.StartNewTabsFromCommandLine(New ReadOnlyCollection(Of String)(New String() {"127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port}))
            Dim rdp As RDPControls.RDPControl = f.TabManagerMain.ActivePage.RDPRef
            MainToolsTests.WaitFor(Function() rdp.IsConnected)
            Dim page As TabPanel.Page = f.TabManagerMain.ActivePage
            Clipboard.SetText("before")
            ' Starting a region capture puts a single RegionSelection overlay on the tab.
            rdp.CallScreenRegionCapture()
            Dim overlay As Control = rdp.Controls.OfType(Of RDPControls.RegionSelection)().Single()
            ' Half a second of message pumping lets the overlay finish coming up before Escape is
            ' sent.
            Dim until As Date = Date.Now.AddSeconds(0.5)
            While Date.Now < until
                Application.DoEvents()
            End While
            ' Escape hides the overlay without copying anything, so the clipboard still holds
            ' before, and focus returns to the same page.
            SendKey(f, &H100, Keys.Escape)
            Assert.False(overlay.Visible)
            Assert.Equal("before", Clipboard.GetText())
            Assert.Same(page, f.TabManagerMain.ActivePage)
            Assert.True(page.ContainsFocus)
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub FocusHandedBackToTheTabPanesKeepsTheActiveTab()
        Using f As RDTabsMain = StartMain()
            f.InActivePaneToolStripMenuItem.PerformClick()
            Dim second As TabPanel.Page = f.TabManagerMain.ActivePage
            ' What Mono does when the window gets the focus back after a dialog or a screen
            ' capture: it focuses the tab panes, which pass it on to a page.
            f.TabManagerMain.PageGroupSplitter1.Focus()
            Assert.Same(second, f.TabManagerMain.ActivePage)
            Assert.True(second.ContainsFocus)
        End Using
    End Sub

    <Fact>
    Public Sub StatusBarsComeBackAfterQuickView()
        Using f As RDTabsMain = StartMain()
            f.InActivePaneToolStripMenuItem.PerformClick()
            ' Quick view is switched on, given a second of message pumping, then switched off
            ' again.
            f.ConnectionThumbnailsToolStripMenuItem.PerformClick()
            Dim until As Date = Date.Now.AddSeconds(1)
            While Date.Now < until
                Application.DoEvents()
            End While
            f.ConnectionThumbnailsToolStripMenuItem.PerformClick()
            ' Each page is made active in turn, because the status bar is checked on the active
            ' tab.
            For Each p As TabPanel.Page In f.TabManagerMain.OpenPages
                p.SetMeAsActivePage()
                Assert.True(p.RDPRef.Controls("ConnectionStatusBarRDP").Visible)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SecondStartHandsItsArgumentsToTheFirst()
        ' This is the application object that handles the program's startup.
        Dim app = NorveTec.RDTabs.My.MyProject.Application
        Using f As RDTabsMain = StartMain()
            ' With no arguments StartUp returns True.
            Assert.True(app.StartUp(New ReadOnlyCollection(Of String)(New String() {})))
            Try
                ' With arguments StartUp returns False and hands them to the window that is
                ' already open.
                Assert.False(app.StartUp(New ReadOnlyCollection(Of String)(New String() {"127.0.0.1:3390", "/noconnect"})))
                ' The handed arguments open a second tab named after the server. /noconnect leaves
                ' it unconnected.
                MainToolsTests.WaitFor(Function() f.TabManagerMain.NumberOfOpenTabs = 2)
                Assert.Equal("127.0.0.1", f.TabManagerMain.ActivePage.Name)
            Finally
                ' The Finally shuts the application down even when an assertion fails, so later
                ' tests do not inherit it.
                app.ExitRDTabs(False)
            End Try
        End Using
    End Sub

End Class
