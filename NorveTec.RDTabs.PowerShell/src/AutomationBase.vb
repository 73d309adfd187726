Imports NorveTec.RDTabs.PowerShell.Enumerations
Imports System.Drawing

''' <summary>
''' Script-facing surface of the host. Every public member only forwards to a MustOverride stub, so
''' all behaviour lives in the derived class. The overloads fill in defaults: the active tab pane,
''' TabPaneRelativeLocation.InCurrentTabPane, the default connection properties and autoConnect
''' False.
''' </summary>
Public MustInherit Class AutomationBase
    Protected Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' Returns the concrete properties type. Callers wrap it in RemoteDesktopConnectionProperties
    ''' before setting ServerName, UserName, the password or RDPPort, so those setters run on the
    ''' wrapper.
    ''' </summary>
    Protected MustOverride Function GetDefaultConnectionPropertiesStub() As ConnectionProperties.RDPConnectionProperties
    ''' <summary>
    ''' Every CreateRDPTab overload ends here through one of the two overloads that take both tab
    ''' pane locations. Only the one with autoConnect can pass True.
    ''' </summary>
    Protected MustOverride Sub CreateRDPTabStub(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation, ByVal relativeTabPaneLocation As TabPaneRelativeLocation, ByVal rdpProperties As ConnectionProperties.RDPConnectionProperties, ByVal autoConnect As Boolean)
    Protected MustOverride Sub NextTabStub()
    Protected MustOverride Sub PreviousTabStub()
    Protected MustOverride Sub NextDetachedTabStub()
    Protected MustOverride Sub PreviousDetachedTabStub()
    Protected MustOverride Sub SetFocusToDetachedTabsStub()
    Protected MustOverride Sub SetFocusToTabWindowsStub()
    Protected MustOverride Sub ToggleDetachedDockedStub()
    Protected MustOverride Sub NextTabPaneStub()
    Protected MustOverride Sub PreviousTabPaneStub()
    Protected MustOverride Sub SetActiveTabIndexStub(ByVal index As Integer)
    ''' <summary>
    ''' The getters pass a local that is already set, so if an override never assigns the ByRef
    ''' argument, the caller gets that starting value.
    ''' </summary>
    Protected MustOverride Sub GetActiveTabIndexStub(ByRef index As Integer)
    Protected MustOverride Sub GetActiveTabPaneTabCountStub(ByRef count As Integer)
    Protected MustOverride Sub GetWindowStateStub(ByVal window As TargetWindow, ByRef state As WindowState)
    Protected MustOverride Sub SetWindowStateStub(ByVal window As TargetWindow, ByVal state As WindowState)
    Protected MustOverride Sub GetWindowRectangleStub(ByVal window As TargetWindow, ByRef rect As Rectangle)
    Protected MustOverride Sub SetWindowRectangleStub(ByVal window As TargetWindow, ByVal rect As Rectangle)
    Protected MustOverride Sub GetWindowHandleStub(ByVal window As TargetWindow, ByRef handle As IntPtr)
    Protected MustOverride Sub ConnectStub()
    Protected MustOverride Sub DisconnectStub()
    Protected MustOverride Sub ScreenCaptureRemoteDesktopToClipboardStub()
    Protected MustOverride Sub ScreenCaptureRemoteDesktopRegionToClipboardStub(ByVal rect As Rectangle)
  
#Region "Tabs"


    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="absoluteTabPaneLocation">Absolute location of the tab pane.</param>
    ''' <param name="relativeTabPaneLocation">Location relative to the current tab pane if the location is a tab pane..</param>
    ''' <param name="rdpProperties">Connection properties.</param>
    ''' <param name="autoConnect">Autoconnect after tab opens. True/False default:False</param>
    Public Sub CreateRDPTab(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation, ByVal relativeTabPaneLocation As TabPaneRelativeLocation, ByVal rdpProperties As ConnectionProperties.IRDPConnectionProperties, ByVal autoConnect As Boolean)
        ' Takes the interface and unwraps it to SourceProperties, because the stub accepts only
        ' the concrete RDPConnectionProperties type.
        CreateRDPTabStub(absoluteTabPaneLocation, relativeTabPaneLocation, New ConnectionProperties.RemoteDesktopConnectionProperties(rdpProperties).SourceProperties, autoConnect)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="absoluteTabPaneLocation">Absolute location of the tab pane.</param>
    ''' <param name="relativeTabPaneLocation">Location relative to the current tab pane if the location is a tab pane..</param>
    ''' <param name="rdpProperties">Connection properties.</param>
    Public Sub CreateRDPTab(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation, ByVal relativeTabPaneLocation As TabPaneRelativeLocation, ByVal rdpProperties As ConnectionProperties.IRDPConnectionProperties)
        ' Same path as the overload above, with autoConnect fixed to False.
        CreateRDPTabStub(absoluteTabPaneLocation, relativeTabPaneLocation, New ConnectionProperties.RemoteDesktopConnectionProperties(rdpProperties).SourceProperties, False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="absoluteTabPaneLocation">Absolute location of the tab pane.</param>
    ''' <param name="rdpProperties">Connection properties.</param>
    ''' <param name="autoConnect">Autoconnect after tab opens. True/False default:False</param>
    Public Sub CreateRDPTab(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation, ByVal rdpProperties As ConnectionProperties.IRDPConnectionProperties, ByVal autoConnect As Boolean)
        ' SourceProperties is handed back to the four-argument overload, which wraps and unwraps
        ' it a second time before the stub sees it.
        CreateRDPTab(absoluteTabPaneLocation, TabPaneRelativeLocation.InCurrentTabPane, New ConnectionProperties.RemoteDesktopConnectionProperties(rdpProperties).SourceProperties, autoConnect)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="absoluteTabPaneLocation">Absolute location of the tab pane.</param>
    ''' <param name="relativeTabPaneLocation">Location relative to the current tab pane if the location is a tab pane..</param>
    Public Sub CreateRDPTab(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation, ByVal relativeTabPaneLocation As TabPaneRelativeLocation)
        ' Passes the wrapper itself, not SourceProperties, because the called overload expects the
        ' interface.
        CreateRDPTab(absoluteTabPaneLocation, relativeTabPaneLocation, New ConnectionProperties.RemoteDesktopConnectionProperties(GetDefaultConnectionPropertiesStub), False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="absoluteTabPaneLocation">Absolute location of the tab pane.</param>
    ''' <param name="rdpProperties">Connection properties.</param>
    Public Sub CreateRDPTab(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation, ByVal rdpProperties As ConnectionProperties.IRDPConnectionProperties)
        CreateRDPTab(absoluteTabPaneLocation, TabPaneRelativeLocation.InCurrentTabPane, New ConnectionProperties.RemoteDesktopConnectionProperties(rdpProperties).SourceProperties, False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="absoluteTabPaneLocation">Absolute location of the tab pane.</param>
    Public Sub CreateRDPTab(ByVal absoluteTabPaneLocation As TabPaneAbsoluteLocation)
        ' Resolves to the three-argument overload, so the tab never auto-connects.
        CreateRDPTab(absoluteTabPaneLocation, TabPaneRelativeLocation.InCurrentTabPane, New ConnectionProperties.RemoteDesktopConnectionProperties(GetDefaultConnectionPropertiesStub))
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    Public Sub CreateRDPTab()
        ' Chain: this overload, then the overload that supplies the default properties, then the
        ' one that calls the stub, with the active pane, the current pane and no auto-connect.
        CreateRDPTab(TabPaneAbsoluteLocation.ActiveTabPane)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="computer">Remote server address. Alternatively in the notation address:port.</param>
    Public Sub CreateRDPTab(ByVal computer As String)
        ' The Boolean literal picks the (computer, autoConnect) overload. The (computer, port) and
        ' (computer, username) overloads differ only in the type of the second argument, so that
        ' type decides whether it becomes a port, a user name or the auto-connect flag.
        CreateRDPTab(computer, False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="rdpProperties">Connection properties.</param>
    Public Sub CreateRDPTab(ByVal rdpProperties As ConnectionProperties.IRDPConnectionProperties)
        CreateRDPTab(TabPaneAbsoluteLocation.ActiveTabPane, TabPaneRelativeLocation.InCurrentTabPane, New ConnectionProperties.RemoteDesktopConnectionProperties(rdpProperties).SourceProperties, False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="rdpProperties">Connection properties.</param>
    ''' <param name="autoConnect">Autoconnect after tab opens. True/False default:False</param>
    Public Sub CreateRDPTab(ByVal rdpProperties As ConnectionProperties.IRDPConnectionProperties, ByVal autoConnect As Boolean)
        CreateRDPTab(TabPaneAbsoluteLocation.ActiveTabPane, TabPaneRelativeLocation.InCurrentTabPane, New ConnectionProperties.RemoteDesktopConnectionProperties(rdpProperties).SourceProperties, autoConnect)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="computer">Remote server address. Alternatively in the notation address:port.</param>
    ''' <param name="autoConnect">Autoconnect after tab opens. True/False default:False</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal autoConnect As Boolean)
        ' Starts from the default connection properties, so every setting the caller does not give
        ' keeps its default value.
        Dim rdpCon As ConnectionProperties.IRDPConnectionProperties = New ConnectionProperties.RemoteDesktopConnectionProperties(GetDefaultConnectionPropertiesStub)
        rdpCon.ServerName = computer
        ' Goes through the (location, properties, autoConnect) overload, which adds
        ' InCurrentTabPane.
        CreateRDPTab(TabPaneAbsoluteLocation.ActiveTabPane, rdpCon, autoConnect)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="computer">Remote server address.</param>
    ''' <param name="port">Remote server port.</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal port As Integer)
        ' With an Integer second argument, the value is taken as the port, not as a user name.
        CreateRDPTab(computer, port, False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="computer">Remote server address.</param>
    ''' <param name="port">Remote server port.</param>
    ''' <param name="autoConnect">Autoconnect after tab opens. True/False default:False</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal port As Integer, ByVal autoConnect As Boolean)
        ' Only ServerName and RDPPort are changed. Everything else comes from the defaults.
        Dim rdpCon As ConnectionProperties.IRDPConnectionProperties = New ConnectionProperties.RemoteDesktopConnectionProperties(GetDefaultConnectionPropertiesStub)
        rdpCon.ServerName = computer
        rdpCon.RDPPort = port
        CreateRDPTab(TabPaneAbsoluteLocation.ActiveTabPane, rdpCon, autoConnect)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="computer">Remote server address.</param>
    ''' <param name="username">Remote server account user name.</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal username As String)
        ' With a String second argument, the value is taken as the user name, not as the port.
        CreateRDPTab(computer, username, False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="computer">Remote server address.</param>
    ''' <param name="username">Remote server account user name.</param>
    ''' <param name="autoConnect">Autoconnect after tab opens. True/False default:False</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal username As String, ByVal autoConnect As Boolean)
        Dim rdpCon As ConnectionProperties.IRDPConnectionProperties = New ConnectionProperties.RemoteDesktopConnectionProperties(GetDefaultConnectionPropertiesStub)
        rdpCon.ServerName = computer
        rdpCon.UserName = username
        CreateRDPTab(TabPaneAbsoluteLocation.ActiveTabPane, rdpCon, autoConnect)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="computer">Remote server address.</param>
    ''' <param name="username">Remote server account user name.</param>
    ''' <param name="password">Remote server account password.</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal username As String, ByVal password As String)
        ' Three strings resolve here. A Boolean or Integer third argument picks the auto-connect
        ' or port overloads instead.
        CreateRDPTab(computer, username, password, False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="computer">Remote server address.</param>
    ''' <param name="username">Remote server account user name.</param>
    ''' <param name="password">Remote server account password.</param>
    ''' <param name="autoConnect">Autoconnect after tab opens. True/False default:False</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal username As String, ByVal password As String, ByVal autoConnect As Boolean)
        Dim rdpCon As ConnectionProperties.IRDPConnectionProperties = New ConnectionProperties.RemoteDesktopConnectionProperties(GetDefaultConnectionPropertiesStub)
        rdpCon.ServerName = computer
        rdpCon.UserName = username
        ' The password is set through a method, not a property.
        rdpCon.SetPassword(password)
        CreateRDPTab(TabPaneAbsoluteLocation.ActiveTabPane, rdpCon, autoConnect)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab. The location of the tab is the active tab pane.
    ''' </summary>
    ''' <param name="computer">Remote server address</param>
    ''' <param name="username">Remote server account user name.</param>
    ''' <param name="password">Remote server account password.</param>
    ''' <param name="port">Remote server port.</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal username As String, ByVal password As String, ByVal port As Integer)
        ' The port comes last here, after the password, unlike the (computer, port) overload.
        CreateRDPTab(computer, username, password, port, False)
    End Sub

    ''' <summary>
    ''' Create a new remote desktop connection tab.
    ''' </summary>
    ''' <param name="computer">Remote server address.</param>
    ''' <param name="username">Remote server account user name.</param>
    ''' <param name="password">Remote server account password.</param>
    ''' <param name="port">Remote server port.</param>
    ''' <param name="autoConnect">Autoconnect after tab opens. True/False default:False</param>
    Public Sub CreateRDPTab(ByVal computer As String, ByVal username As String, ByVal password As String, ByVal port As Integer, ByVal autoConnect As Boolean)
        ' Builds the fullest property set. The other string overloads set a subset of these same
        ' four values.
        Dim rdpCon As ConnectionProperties.IRDPConnectionProperties = New ConnectionProperties.RemoteDesktopConnectionProperties(GetDefaultConnectionPropertiesStub)
        rdpCon.ServerName = computer
        rdpCon.UserName = username
        rdpCon.SetPassword(password)
        rdpCon.RDPPort = port
        CreateRDPTab(TabPaneAbsoluteLocation.ActiveTabPane, rdpCon, autoConnect)
    End Sub

    ''' <summary>
    ''' Go to the next tab in the active tab pane.
    ''' </summary>
    Public Sub NextTab()
        NextTabStub()
    End Sub

    ''' <summary>
    ''' Go to the previous tab in the active tab pane.
    ''' </summary>
    Public Sub PreviousTab()
        PreviousTabStub()
    End Sub

    ''' <summary>
    ''' Go to the next tab in the detached tabs.
    ''' </summary>
    Public Sub NextDetachedTab()
        NextDetachedTabStub()
    End Sub

    ''' <summary>
    ''' Go to the previous tab in the detached tabs.
    ''' </summary>
    Public Sub PreviousDetachedTab()
        PreviousDetachedTabStub()
    End Sub

    ''' <summary>
    ''' Set the detached tabs as the active notebook. Transfer all input to the detached tabs.
    ''' </summary>
    Public Sub SetFocusToDetachedTabs()
        SetFocusToDetachedTabsStub()
    End Sub

    ''' <summary>
    ''' Set the tab windows as the active notebook. Transfer all input to the tab windows.
    ''' </summary>
    Public Sub SetFocusToTabWindows()
        SetFocusToTabWindowsStub()
    End Sub

    ''' <summary>
    ''' Toggle the ActiveTabWindow to detached or docked tab windows.
    ''' </summary>
    Public Sub ToggleDetachedDocked()
        ToggleDetachedDockedStub()
    End Sub

    ''' <summary>
    ''' Goto to next tab pane
    ''' </summary>
    Public Sub NextTabPane()
        NextTabPaneStub()
    End Sub

    ''' <summary>
    ''' Goto to previous tab pane
    ''' </summary>
    Public Sub PreviousTabPane()
        PreviousTabPaneStub()
    End Sub

    ''' <summary>
    ''' Set the index of the active tab in the active tab pane.
    ''' </summary>
    ''' <param name="index">Tab index</param>
    Public Sub SetActiveTabIndex(ByVal index As Integer)
        ' The index is passed on unchecked. Its range and base are up to the override.
        SetActiveTabIndexStub(index)
    End Sub

    ''' <summary>
    ''' Get the index of the active tab in the active tab pane.
    ''' </summary>
    ''' <returns>Index of the active tab in the active tab pane.</returns>
    Public Function GetActiveTabIndex() As Integer
        ' Returns 0 when the override leaves the index unassigned.
        Dim index As Integer = 0
        GetActiveTabIndexStub(index)
        Return index
    End Function

    ''' <summary>
    ''' Get the number of tabs in the active tab pane.
    ''' </summary>
    ''' <returns>Number of tabs in the active tab pane.</returns>
    Public Function GetActiveTabPaneTabCount() As Integer
        ' Returns 1, not 0, when the override leaves the count unassigned.
        Dim count As Integer = 1
        GetActiveTabPaneTabCountStub(count)
        Return count
    End Function

#End Region

#Region "Window"


    ''' <summary>
    ''' Get the state of the window.
    ''' </summary>
    ''' <param name="window">Target window.</param>
    ''' <returns>WindowState enum</returns>
    Public Function GetWindowState(ByVal window As TargetWindow) As WindowState
        ' Starts from the default WindowState value, which is returned if the override does not
        ' assign one.
        Dim state As WindowState = New WindowState
        GetWindowStateStub(window, state)
        Return state
    End Function

    ''' <summary>
    ''' Get the state of the active window.
    ''' </summary>
    ''' <returns>WindowState enum</returns>
    Public Function GetWindowState() As Object
        ' Declared As Object, so the result reaches the caller boxed. The overload that takes a
        ' window returns the typed WindowState.
        Return GetWindowState(TargetWindow.ActiveWindow)
    End Function


    ''' <summary>
    ''' Minimize the targeted window
    ''' </summary>
    ''' <param name="window">Enumeration TargetWindow</param>
    Public Sub MinimizeWindow(ByVal window As TargetWindow)
        ' Minimize, restore, maximize and full screen all share one stub and differ only in the
        ' state passed.
        SetWindowStateStub(window, WindowState.Minimized)
    End Sub

    ''' <summary>
    ''' Minimize the active window.
    ''' </summary>
    Public Sub MinimizeWindow()
        MinimizeWindow(TargetWindow.ActiveWindow)
    End Sub

    ''' <summary>
    ''' Restore the targeted window
    ''' </summary>
    ''' <param name="window">Enumeration TargetWindow</param>
    Public Sub RestoreWindow(ByVal window As TargetWindow)
        SetWindowStateStub(window, WindowState.Normal)
    End Sub

    ''' <summary>
    ''' Restore the active window.
    ''' </summary>
    Public Sub RestoreWindow()
        RestoreWindow(TargetWindow.ActiveWindow)
    End Sub

    ''' <summary>
    ''' Maximize the targeted window
    ''' </summary>
    ''' <param name="window">Enumeration TargetWindow</param>
    Public Sub MaximizeWindow(window As TargetWindow)
        SetWindowStateStub(window, WindowState.Maximized)
    End Sub

    ''' <summary>
    ''' Maximize the active window.
    ''' </summary>
    Public Sub MaximizeWindow()
        MaximizeWindow(TargetWindow.ActiveWindow)
    End Sub


    ''' <summary>
    ''' Put the targeted window in fullscreen mode.
    ''' </summary>
    ''' <param name="window">Enumeration TargetWindow</param>
    Public Sub FullScreenWindow(ByVal window As TargetWindow)
        SetWindowStateStub(window, WindowState.FullScreen)
    End Sub

    ''' <summary>
    ''' Put the active window in fullscreen mode.
    ''' </summary>
    Public Sub FullScreenWindow()
        FullScreenWindow(TargetWindow.ActiveWindow)
    End Sub

    ''' <summary>
    ''' Get the position and size of the targeted window.
    ''' </summary>
    ''' <param name="window">Enumeration TargetWindow</param>
    ''' <returns>WindowRectangle</returns>
    Public Function GetWindowRectangle(ByVal window As TargetWindow) As Rectangle
        ' An empty rectangle (0, 0, 0, 0) comes back if the override leaves it unassigned.
        Dim rect As Rectangle = New Rectangle()
        GetWindowRectangleStub(window, rect)
        Return rect
    End Function

    ''' <summary>
    ''' Get the position and size of the targeted window.
    ''' </summary>
    ''' <returns>WindowRectangle</returns>
    Public Function GetWindowRectangle() As Rectangle
        Return GetWindowRectangle(TargetWindow.ActiveWindow)
    End Function

    ''' <summary>
    ''' Set the position and size of the the targeted window
    ''' </summary>
    ''' <param name="window">Enumeration TargetWindow</param>
    ''' <param name="rect">New window rectangle</param>
    Public Sub SetWindowRectangle(ByVal window As TargetWindow, ByVal rect As Rectangle)
        ' The rectangle is passed on unchecked. Zero or negative sizes reach the override as they
        ' are.
        SetWindowRectangleStub(window, rect)
    End Sub

    ''' <summary>
    ''' Set the position and size of the the active window.
    ''' </summary>
    ''' <param name="rect">New window rectangle</param>
    Public Sub SetWindowRectangle(ByVal rect As Rectangle)
        SetWindowRectangle(TargetWindow.ActiveWindow, rect)
    End Sub

    ''' <summary>
    ''' Get the handle of the targeted window.
    ''' </summary>
    ''' <param name="window">Enumeration TargetWindow</param>
    ''' <returns>Window handle</returns>
    Public Function GetWindowHandle(ByVal window As TargetWindow) As IntPtr
        ' IntPtr.Zero comes back if the override leaves the handle unassigned.
        Dim handle As IntPtr = New IntPtr
        GetWindowHandleStub(window, handle)
        Return handle
    End Function

    ''' <summary>
    ''' Get the handle of the active window.
    ''' </summary>
    ''' <returns>Window handle</returns>
    Public Function GetWindowHandle() As IntPtr
        Return GetWindowHandle(TargetWindow.ActiveWindow)
    End Function

#End Region

#Region "Tools"
    ''' <summary>
    ''' Initiate a connect of the remote desktop client.
    ''' </summary>
    ''' <remarks>The remote desktop client is already connected, does nothing.</remarks>
    Public Sub Connect()
        ' Whether an already connected client is left alone depends on the override.
        ConnectStub()
    End Sub

    ''' <summary>
    ''' Initiate a disconnect of the remote desktop client.
    ''' </summary>
    ''' <remarks>The remote desktop client is already disconnected, does nothing.</remarks>
    Public Sub Disconnect()
        DisconnectStub()
    End Sub

    ''' <summary>
    ''' Screen capture the remote desktop into the clipboard.
    ''' </summary>
    Public Sub ScreenCaptureRemoteDesktopToClipboard()
        ScreenCaptureRemoteDesktopToClipboardStub()
    End Sub

    ''' <summary>
    ''' Screen capture a portion of the remote desktop into the clipboard.
    ''' </summary>
    ''' <param name="rect">Rectangle within the Remote Desktop control to capture from.</param>
    Public Sub ScreenCaptureRemoteDesktopRegionToClipboard(ByVal rect As Rectangle)
        ' The rectangle is in Remote Desktop control coordinates and is passed on unchecked.
        ScreenCaptureRemoteDesktopRegionToClipboardStub(rect)
    End Sub

    ''' <summary>
    ''' Screen capture a portion of the remote desktop into the clipboard.
    ''' </summary>
    ''' <param name="x">Left</param>
    ''' <param name="y">Top</param>
    ''' <param name="width">Width</param>
    ''' <param name="height">Height</param>
    Public Sub ScreenCaptureRemoteDesktopRegionToClipboard(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        ' Width and height are sizes, not end points. For example, (10, 20, 300, 200) covers x 10
        ' to 309 and y 20 to 219.
        ScreenCaptureRemoteDesktopRegionToClipboard(New Rectangle(x, y, width, height))
    End Sub

#End Region

End Class
