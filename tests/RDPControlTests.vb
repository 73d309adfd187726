Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.RDPControls
Imports Xunit
Imports States = NorveTec.RDTabs.RDPControls.RDPControlEventArgs_ConnectionStateChanged.RDPConnectionStates

''' <summary>
''' One RDPControl in a form, with the properties sheet attached and the events a tab manager
''' listens to recorded, as the main window hosts a tab.
''' </summary>
Friend Class RDPTabHost
    Implements IDisposable

    ''' <summary>
    ''' The lists keep events in the order raised, so tests can check Last(); Menu keeps only the
    ''' latest menu event.
    ''' </summary>
    Public ReadOnly Form As New Form With {.Width = 900, .Height = 700}
    Public ReadOnly Tab As RDPControl
    Public ReadOnly Sheet As New ConnectionPropertiesControl
    Public ReadOnly States As New List(Of States)
    Public ReadOnly Titles As New List(Of String)
    Public ReadOnly Bad As New List(Of RDPControlEventArgs_BadConnection)
    Public Menu As RDPControlEventArgs_ConnectionMenuChanged
    Public Closed As Boolean

    Public Sub New(props As RDPConnectionProperties)
        ' Docked to fill, the control takes the form's whole client area.
        Tab = New RDPControl(props) With {.Dock = DockStyle.Fill}
        Form.Controls.Add(Tab)
        Form.Show()
        ' With the sheet attached, tests type into its boxes and expect Connect to use those
        ' values.
        Tab.AttachConnectionPropertiesControl(Sheet)
        Tab.AllowedToScreenCaptureOrChangeDisplayName = True
        AddHandler Tab.ConnectionStateChanged, Sub(s, e) States.Add(e.RDPConnectionState)
        AddHandler Tab.TitleBarChanged, Sub(s, e) Titles.Add(e.TitleBarText)
        AddHandler Tab.BadConnection, Sub(s, e) Bad.Add(e)
        AddHandler Tab.ConnectionMenuChanged, Sub(s, e) Menu = e
        AddHandler Tab.CloseTabClicked, Sub(s, e) Closed = True
    End Sub

    Public Shared Function Props(server As String, port As Integer) As RDPConnectionProperties
        ' AutoRedial is off, so a failed attempt is left as it is for the test to inspect.
        Return New RDPConnectionProperties With {.ServerName = server, .RDPPort = port, .AutoRedial = False}
    End Function

    ''' <summary>
    ''' Same pumping loop as the main-window tests, with a 15 second limit and a final assert.
    ''' </summary>
    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(15)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub
End Class

Public Class RDPControlTests

    ''' <summary>
    ''' The port is free when checked and nothing listens on it afterwards, so a connect to it is
    ''' refused.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    <Fact>
    Public Sub ConnectToLocalListenerReachesConnected()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using h As New RDPTabHost(RDPTabHost.Props("127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port))
            h.Sheet.TextBoxDisplayName.Text = "Lab server"
            ' The display name typed into the sheet becomes the tab title once connected.
            h.Tab.CallConnect()
            h.WaitFor(Function() h.Tab.IsConnected)
            ' Pending shows the control's TCP connect reached the listener; it is never accepted.
            Assert.True(listener.Pending())
            Assert.Contains(States.Connecting, h.States)
            ' Connecting appears earlier in the list, and Connected is the last state.
            Assert.Equal(States.Connected, h.States.Last())
            Assert.Equal("Lab server", h.Titles.Last())
            ' After connecting the menu offers Disconnect.
            Assert.True(h.Menu.Disconnect)
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub ServerTypedWithItsPortConnectsToThatPort()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' The properties hold an empty server and an unused port, so the connect succeeds only if
        ' the port typed after the server is used.
        Using h As New RDPTabHost(RDPTabHost.Props("", FreePort()))
            ' Enter connects without leaving the box, so the port is still in its text.
            h.Sheet.ComboBoxComputer.Text = "127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port
            h.Tab.CallConnect()
            h.WaitFor(Function() h.Tab.IsConnected)
            Assert.True(listener.Pending())
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub RefusedPortReachesBadConnectionWithItsText()
        Using h As New RDPTabHost(RDPTabHost.Props("127.0.0.1", FreePort()))
            h.Tab.CallConnect()
            h.WaitFor(Function() h.Bad.Count > 0)
            ' The asserted code and reason text are the ones raised for the refused port.
            Assert.Equal(516, h.Bad(0).ErrorCode)
            Assert.StartsWith("Unable to communicate with remote server", h.Bad(0).ErrorReason)
            Assert.Equal(States.DisconnectedError, h.States.Last())
            Assert.False(h.Tab.IsConnected)
            ' The reconnect menu text names the server.
            Assert.Equal("&Reconnect to 127.0.0.1", h.Tab.ReconnectStateText)
        End Using
    End Sub

    <Fact>
    Public Sub DisconnectReconnectAndCloseRaiseWhatTheTabManagerListensTo()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using h As New RDPTabHost(RDPTabHost.Props("127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port))
            h.Tab.CallConnect()
            h.WaitFor(Function() h.Tab.IsConnected)
            h.Tab.CallDisconnect()
            ' Waits for both the Disconnected event and IsConnected turning false; the menu then
            ' offers Reconnect and no longer Disconnect.
            h.WaitFor(Function() h.States.Last() = States.Disconnected AndAlso Not h.Tab.IsConnected)
            Assert.True(h.Menu.Reconnect)
            Assert.False(h.Menu.Disconnect)
            ' Reconnect reuses the same properties, and the listener is still there to take the
            ' new connect.
            h.Tab.CallReconnect()
            h.WaitFor(Function() h.Tab.IsConnected)
            Assert.Equal(States.Connected, h.States.Last())
            ' CloseTabClicked is raised before CallClose returns, so Closed is already set.
            h.Tab.CallClose()
            Assert.True(h.Closed)
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub HistoryRecordsTheAttemptsAndTheDroppedSession()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim p As RDPConnectionProperties = RDPTabHost.Props("127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port)
        ' AutoReconnect is off, so the dropped session ends in DisconnectedError instead of a
        ' retry.
        p.AutoReconnect = False
        Using h As New RDPTabHost(p)
            h.Tab.CallConnect()
            h.WaitFor(Function() h.Tab.IsConnected)
            ' Accepting the pending connection and closing it drops the session from the server
            ' side.
            listener.AcceptTcpClient().Close()
            h.WaitFor(Function() h.States.Last() = States.DisconnectedError)
            ' The history opens as its own form; Last() takes the newest.
            h.Tab.CallHistory()
            Dim history As ConnectionHistory = Application.OpenForms.OfType(Of ConnectionHistory)().Last()
            ' Sorting by DefaultOrder gives the events in the order they happened, whatever sort
            ' the list view shows; sub item 2 is the state and 3 the details.
            Dim items = history.ListViewHistory.Items.Cast(Of ConnectionHistory.ConnectionHistoryListViewItem)().OrderBy(Function(i) i.DefaultOrder).ToList()
            Assert.Equal({"Connecting", "Connected", "Disconnected"}, items.Select(Function(i) i.SubItems(2).Text).ToArray())
            Assert.Contains("Connection was lost due to network problems.", items(2).SubItems(3).Text)
            history.Close()
        End Using
        listener.Stop()
    End Sub

    <Fact>
    Public Sub PropertiesSheetRoundTripKeepsTheSettings()
        ' Each value set here must come back unchanged after passing through the sheet's controls.
        Dim p As RDPConnectionProperties = RDPTabHost.Props("srv01", 3390)
        p.FavoriteName = "Web"
        p.DesktopDisplayMode = Enums.DisplayMode.RDPAutomatic
        p.BitDepth = Enums.RDPColorDepth.ThirtyTwoBit
        p.AudioRedirectionMode = Enums.RDPAudioRedirection.PlayAtRemote
        p.KeyboardHookMode = Enums.RDPKeyboardHookMode.AlwaysRemote
        p.AuthenticationLevel = Enums.RDPAuthLevel.Require
        p.ResourcePrinters = False
        p.AutoReconnect = False
        p.StartProgramAfterLogon = False
        p.ScriptBeforeConnecting = "before.ps1"
        p.StartProgramPath = "notepad.exe"
        p.TSGatewayLogonAuthMethod = Enums.TSGatewayLogonMethod.SmartCard
        Using h As New RDPTabHost(p)
            Dim back As RDPConnectionProperties = h.Tab.GetPropertiesFromConnectToDialog()
            Assert.Equal({"srv01", "Web", "notepad.exe"}, {back.ServerName, back.FavoriteName, back.StartProgramPath})
            Assert.Equal(3390, back.RDPPort)
            Assert.Equal(Enums.DisplayMode.RDPAutomatic, back.DesktopDisplayMode)
            Assert.Equal(Enums.RDPColorDepth.ThirtyTwoBit, back.BitDepth)
            Assert.Equal(Enums.RDPAudioRedirection.PlayAtRemote, back.AudioRedirectionMode)
            Assert.Equal(Enums.RDPKeyboardHookMode.AlwaysRemote, back.KeyboardHookMode)
            Assert.Equal(Enums.RDPAuthLevel.Require, back.AuthenticationLevel)
            Assert.Equal(Enums.TSGatewayLogonMethod.SmartCard, back.TSGatewayLogonAuthMethod)
            Assert.False(back.ResourcePrinters OrElse back.AutoReconnect OrElse back.StartProgramAfterLogon)
            ' The sheet's own printer and alternate-shell flags follow ResourcePrinters and
            ' StartProgramAfterLogon.
            Assert.False(h.Sheet.RedirectPrinters OrElse h.Sheet.AlternateShellEnabled)
            Assert.Equal("before.ps1", h.Sheet.ScriptBeforeConnecting)
        End Using
    End Sub

    <Fact>
    Public Sub ChangeDisplayNameRenamesTheConnectedTab()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Using h As New RDPTabHost(RDPTabHost.Props("127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port))
            h.Tab.CallConnect()
            h.WaitFor(Function() h.Tab.IsConnected)
            h.Tab.CallChangeDisplayName()
            ' The rename panel is a child control of the tab, not a separate form; Single() shows
            ' only one is open.
            Dim rename As ChangeDisplayName = h.Tab.Controls.OfType(Of ChangeDisplayName)().Single()
            Assert.Equal("127.0.0.1", rename.TextBoxName.Text)
            ' Leading and trailing spaces are trimmed, as the asserted title shows.
            rename.TextBoxName.Text = "  Renamed "
            rename.ButtonOK.PerformClick()
            Assert.Equal("Renamed", h.Titles.Last())
            Assert.Equal("Renamed", h.Sheet.DisplayName)
            ' OK removes the panel from the tab again.
            Assert.Empty(h.Tab.Controls.OfType(Of ChangeDisplayName)())
            Assert.True(h.Tab.AllowedToScreenCaptureOrChangeDisplayName)
        End Using
        listener.Stop()
    End Sub

End Class
