' Handles the main window's own events: applying saved position, size and state at load, writing
' them back on move and resize, confirming exit while sessions are connected, moving focus on
' activation, showing and hiding the hidden menu bar, and running the toolbar menu commands.
' AppSettings.Settings.Properties is the shared state: RDTabs_Load reads it, the move, resize and
' close handlers update it, and the update check caches its result there across runs. RDTabs_Load
' sets My.Application.FinishedLoading near its end, so RDTabs_Resize records no window state while
' the saved size and state are still being applied. The update check marshals to
' EnableAndVisibleUpdateButton through Invoke, and a reminder timer and session unlock call that
' same method again. RebuildFavoritesMenu runs at load and again whenever TabManagerMain raises
' UpdateFavoritesMenu, along with each floating panel's own rebuild.
Option Strict On
Option Explicit On
Option Infer Off

Imports NorveTec.RDTabs.RDPControls
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.CommandLineCommon
Imports NorveTec.RDTabs.Favorites
Imports NorveTec.RDTabs.ConnectionProperties
Imports RDP = NorveTec.RDTabs.RDPControls
Imports NorveTec.TabPanel
Imports Microsoft.Win32
Imports AxMSTSCLib
Imports MSTSCLib
Imports System.Threading
Imports System.Text
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports NorveTec.RDTabs.Display

Partial Public Class RDTabsMain
    Inherits System.Windows.Forms.Form
    Implements IDPIAwareWindow

#Region "Favorites Menu Construction"
    ''' <summary>
    ''' Time at which RebuildFavoritesMenu last finished, whether or not that rebuild succeeded,
    ''' because the timestamp is written in its Finally block.
    ''' </summary>
    Public ReadOnly Property LastFavoritesRebuild As DateTime
        Get
            Return _lastFavoritesRebuild
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the Favorites drop-down in this order: the Manage Favorites item, an optional
    ''' separator, the folder tree, then each favorite in SortedFavoritesList order, placed in its
    ''' folder or at the top level. Exactly one separator follows the Manage item when there are
    ''' folders or favorites, and none when both are empty.
    ''' </summary>
    Private Sub RebuildFavoritesMenu()
        Dim separatorPresent As Boolean = False
        Dim newNodeArray As String() = Nothing

        ' Handlers are detached from the old items before the list is cleared, so the discarded
        ' items keep no handler attached.
        Me.RecurseRemoveFavoriteHandler(Me.FavoritesToolStripMenuItem)
        Me.FavoritesToolStripMenuItem.DropDownItems.Clear()
        Me.FavoritesToolStripMenuItem.DropDownItems.Add(Me.itemManageFavorites)

        'Load folders
        If RDTabs.AppSettings.Favorites.Folders.ChildrenCount > 0 Then
            ' The separator goes in before the folders. Setting the flag stops the favorites loop
            ' from adding a second one.
            Me.FavoritesToolStripMenuItem.DropDownItems.Add(New ToolStripSeparator)
            separatorPresent = True
        End If
        Me.AddToFavoriteFolder(Me.FavoritesToolStripMenuItem, RDTabs.AppSettings.Favorites.Folders)

        'Load favorites
        Try
            ' Any exception stops the loop, so the favorites added so far stay in the menu and the
            ' rest are left out.
            For Each fav As RDPConnectionProperties In RDTabs.AppSettings.Favorites.Collection.SortedFavoritesList
                Dim tsmiFav As New ToolStripMenuItem_Favorite(fav)
                If Not (separatorPresent) Then
                    ' With no folders, the first favorite adds the separator. The flag set at the
                    ' end of this pass blocks the rest from adding more.
                    Me.FavoritesToolStripMenuItem.DropDownItems.Add(New ToolStripSeparator)
                End If

                'Do a healthy check on encoded favorite path strings
                'Make sure that an invalid character doesn't pop up in a saved string
                'If the path's not valid, we'll drop the ToolStripMenuItem corresponding
                'to the RDPConnectionProperties instance in the ROOT of the menu.
                Dim placedInFolder As Boolean = False
                ' StripRootNode may return Nothing, for example for a path with nothing below the
                ' root. That case and a failed PutFavoriteInFolder both take the fallback below.
                newNodeArray = Me.StripRootNode(fav.GetFavoriteFolderPathArray)
                If newNodeArray IsNot Nothing Then
                    If Me.PutFavoriteInFolder(Me.FavoritesToolStripMenuItem, tsmiFav, newNodeArray) = True Then
                        placedInFolder = True
                    End If
                End If
                If Not placedInFolder Then
                    ' The fallback rewrites the stored path on the favorite itself, not just its
                    ' menu entry, so later rebuilds find it at the root directly.
                    fav.EncodedFavoriteFolderPath = "ROOT"
                    ' Passing Nothing as the node array puts the item at the top level of the
                    ' Favorites menu.
                    Me.PutFavoriteInFolder(Me.FavoritesToolStripMenuItem, tsmiFav, Nothing)
                End If

                separatorPresent = True
            Next
        Catch ex As Exception
            ' The error box appears whenever loading favorites fails.
            MessageBox.Show("An error occurred while loading your favorites.  The RDTabs configuration may be corrupt!  Details: " & ex.Message, "Error loading favorites", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs even after the error box, so LastFavoritesRebuild also moves forward on a
            ' failed rebuild.
            Me._lastFavoritesRebuild = Date.Now
        End Try
    End Sub
#End Region

    Public Sub ForcedTabCleanup()
        ' Disposes the whole tab manager, so all of its tabs and panels go with it.
        Me.TabManagerMain.Dispose()
    End Sub

    ''' <summary>
    ''' Opens one tab per entry, in list order. The same autoStart flag applies to every entry.
    ''' </summary>
    Public Sub StartNewTabsFromList(ByVal tabsList As List(Of RDPConnectionProperties), ByVal autoStart As Boolean)
        For Each rdpConnProp As RDPConnectionProperties In tabsList
            Me.TabManagerMain.CreateTab(Nothing, True, rdpConnProp, autoStart, False, False)
        Next
    End Sub
    Public Sub StartNewTabsFromCommandLine(ByVal cmdline As ReadOnlyCollection(Of String))
        ' When called from another thread, the call goes back through this same method on the
        ' form's thread. Invoke waits until that call has finished.
        If Me.InvokeRequired Then
            Dim invokeMe As StartNewTabsFromCommandLineOnMainThreadDelegate
            invokeMe = New StartNewTabsFromCommandLineOnMainThreadDelegate(AddressOf Me.StartNewTabsFromCommandLine)
            Me.Invoke(invokeMe, New Object() {cmdline})
        Else
            Dim newCommandLine As New CommandLine(cmdline)
            ' Tabs are opened only when ProcessCommandLine returns False. Otherwise
            ' StartConnections is not read.
            If Not newCommandLine.ProcessCommandLine Then
                Me.StartNewTabsFromList(newCommandLine.StartConnections, newCommandLine.AutoStart)
            End If
        End If
    End Sub

    Private Sub SysEventCheck(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionSwitchEventArgs)
        Select Case e.Reason
            ' After an unlock, the update balloon is shown again, but only while the update tray
            ' icon is visible, meaning an update was already found. All other switch reasons are
            ' ignored.
            Case SessionSwitchReason.SessionUnlock
                If Me.NotifyIconUpdate.Visible Then
                    Me.EnableAndVisibleUpdateButton()
                End If
            Case Else
        End Select
    End Sub

    Public Sub RecalculateDPI() Implements IDPIAwareWindow.RecalculateDPI
        ' When the window is full screen, it leaves and re-enters that mode after the graphics
        ' update, so full screen is applied again under the new DPI.
        UpdateAllGraphics()
        If AppSettings.Settings.Properties.WindowFullScreen Then
            Me.FullScreen(False)
            Me.FullScreen(True)
        End If
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        ' All of the work is skipped when TabManagerMain is Nothing.
        MyBase.OnActivated(e)
        If TabManagerMain IsNot Nothing Then
            ' This flag mirrors the form's activation. OnDeactivate clears it.
            Me.TabManagerMain.IsPrimaryPanelActivated = True
            ' The thumbnail chooser takes focus when it is enabled. Otherwise focus moves down the
            ' chain: the splitter's top control first, then the active page.
            If Me.ThumbnailChooserMain.Enabled Then
                'Thumbnail chooser's on screen
                Me.ThumbnailChooserMain.Focus()
            Else
                'The RDP control can't have focus until the parent contorl has focus.
                If Me.TabManagerMain.PageGroupSplitter1 IsNot Nothing Then
                    Me.TabManagerMain.PageGroupSplitter1.SetFocusFromTopControl()
                End If
                If Me.TabManagerMain.ActivePage IsNot Nothing Then
                    Me.TabManagerMain.ActivePage.RaiseSetFocusToMeEvent()
                End If
            End If
            ' Every tab panel is refreshed on each activation, whichever branch took focus.
            Me.TabManagerMain.RefreshAllTabPanels()
        End If
    End Sub
    Protected Overrides Sub OnDeactivate(ByVal e As System.EventArgs)
        MyBase.OnDeactivate(e)
        If TabManagerMain IsNot Nothing Then
            Me.TabManagerMain.IsPrimaryPanelActivated = False
        End If
    End Sub

    ' Handle an alt-f4 when there are no tabs open and the focus is on the tab container
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' The whole key combination must equal exactly Alt+F4, so Ctrl+Alt+F4 or Shift+Alt+F4 fall
        ' through to the base class. Returning True marks the key as handled.
        If keyData = (System.Windows.Forms.Keys.F4 Or System.Windows.Forms.Keys.Alt) Then
            Me.Close()
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    ''' <summary>
    ''' Decides whether the window may close. If it may, it saves the window size, removes both tray
    ''' icons, clears the main form reference and exits the application. If the user declines, it
    ''' undoes the shutdown flag and cancels the close.
    ''' </summary>
    Private Sub RDTabs_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim closeRDTabs As Boolean

        ' The shutdown flag is raised before any prompt and is lowered again only if the close is
        ' cancelled.
        My.Application.ShuttingDown = True

        closeRDTabs = True
        'Verify that we're not closing the application with active connections
        If AppSettings.Settings.Properties.WarnClosingApplication AndAlso e.CloseReason <> System.Windows.Forms.CloseReason.WindowsShutDown Then
            For Each openPage As TabPanel.Page In TabManagerMain.OpenPages
                If openPage IsNot Nothing AndAlso openPage.RDPRef IsNot Nothing Then
                    If openPage.RDPRef.IsConnected Then
                        ' Only the first connected page triggers the question, so the user is
                        ' asked at most once. Any answer other than No lets the close go ahead.
                        closeRDTabs = MessageBox.Show("You are currently connected to one or more Remote Desktop sessions.  Are you sure you want to exit RD Tabs?", "Exit RD Tabs: Are you sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.No
                        Exit For
                    End If
                End If
            Next
        End If

        If Not closeRDTabs Then
            My.Application.ShuttingDown = False
            ' Cancelling the event keeps the form open, and nothing is saved or disposed.
            e.Cancel = True
            Return
        End If

        If My.Application.ShuttingDown Then
            SaveWindowSize()
            ' Application.Exit does not dispose the form under Mono, and a tray icon left to the
            ' finalizer waits on the ended UI thread, so both icons are removed here.
            Me.NotifyIconRDTabs.Dispose()
            Me.NotifyIconUpdate.Dispose()
            My.Application.MainFormReference = Nothing
            My.Application.ExitRDTabs(False)
        End If
    End Sub
    Private Sub RDTabs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each step appends a line to this builder. If any step throws an exception that is not
        ' caught locally, the lines so far become the message of the rethrown exception, showing
        ' how far loading got.
        Dim exceptionInfoBuilder As New DebugLog.ExceptionLogBuilder
        Try
            exceptionInfoBuilder.AppendLine("RDTabs_Load: METHOD ENTERED.")

            Me.SuspendLayout()
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Layout logic suspended.")

            If AppDomain.MonitoringIsEnabled Then
                ' Process monitoring writes a resource log line on each TimerProcessMonitoring
                ' tick, and only when AppDomain monitoring is already enabled.
                Me.TimerProcessMonitoring.Start()
                exceptionInfoBuilder.AppendLine("RDTabs_Load: Process monitoring enabled.")
            End If

            Me.Text = "RD Tabs"
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Titlebar set.")

            ' A saved position that is off every screen is not applied. Instead the form's current
            ' position is written back to the settings, so the next save starts from a visible
            ' point.
            If IsPointOnScreen(AppSettings.Settings.Properties.WindowX, AppSettings.Settings.Properties.WindowY) Then
                Me.Left = Settings.Properties.WindowX
                Me.Top = Settings.Properties.WindowY
                exceptionInfoBuilder.AppendLine("RDTabs_Load: Window position set.")
            Else
                Settings.Properties.WindowX = Me.Left
                Settings.Properties.WindowY = Me.Top
                exceptionInfoBuilder.AppendLine("RDTabs_Load: Window position is off-screen, using default position.")
            End If

            ' Size and state are applied before FinishedLoading is set. The resize events they
            ' cause therefore take the early branch of RDTabs_Resize and do not overwrite the
            ' saved WindowState.
            Me.Width = Settings.Properties.WindowWidth
            Me.Height = Settings.Properties.WindowHeight
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Window size set.")

            Me.WindowState = Settings.Properties.WindowState
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Window state set.")

            Me.RebuildFavoritesMenu()
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Favorites menu rebuilt.")

            Try
                ' Hook setup has its own Try. On failure the user sees the error, the failure goes
                ' into the breadcrumb, and loading continues without the hook.
                Me._inputHook = New NorveTec.Windows.InputHook.UserActivityHook(Settings.Properties.EnableMouseHook, Settings.Properties.EnableKeyboardHook)
                exceptionInfoBuilder.AppendLine("RDTabs_Load: Input hook initialized (Mouse: " & Settings.Properties.EnableMouseHook.ToString & ", Keyboard: " & Settings.Properties.EnableKeyboardHook.ToString & ").")
            Catch ex As Exception
                MessageBox.Show("RD Tabs was unable to initialize user input hooks.  This may affect some enabled features of RD Tabs.  If your system does not support user input hooking, please disable those features in the options.  For more information on user input hooking, click on Tools -> Options, select the General tab, and click on ""More Info"" next to the mouse and keyboard user input hook options." & vbNewLine & vbNewLine & "Returned error: " & ex.GetType.ToString & " : " & ex.Message, "Error Initializing Input Hooks", MessageBoxButtons.OK, MessageBoxIcon.Error)
                exceptionInfoBuilder.AppendLine("RDTabs_Load: Input hook initialization failed [" & ex.GetType.ToString & " : " & ex.Message & "] (Mouse: " & Settings.Properties.EnableMouseHook.ToString & ", Keyboard: " & Settings.Properties.EnableKeyboardHook.ToString & ").")
            End Try

            ' The update timer is started only when automatic checking is on. The breadcrumb line
            ' after it is written either way.
            If AppSettings.Settings.Properties.AutoUpdateCheck Then
                Me.SetAutoUpdateCheckerInterval()
                Me.TimerAutoCheck.Start()
            End If
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Automatic update timer started.")

            ' The menu panel's full height is stored before any menu hiding can shrink the panel.
            Me._normalPanelMenuHeight = Me.PanelMenu.Height
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Normal menu bar height set.")

            ' Both tray icons are built at the system small icon size from their resources.
            Me.NotifyIconUpdate.Icon = New System.Drawing.Icon(My.Resources.M_RDTabsUpdate, SystemInformation.SmallIconSize)
            Me.NotifyIconRDTabs.Icon = New System.Drawing.Icon(My.Resources.ApplicationLogo, SystemInformation.SmallIconSize)

            Me.NotifyIconRDTabs.Visible = AppSettings.Settings.Properties.ShowIconInTaskTray
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Task tray visibility set.")

            Me.ShowInTaskbar = AppSettings.Settings.Properties.ShowInTaskBar
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Taskbar visibility set.")

            ' From here on, RDTabs_Resize may record window state changes in the settings.
            My.Application.FinishedLoading = True

            Me.ResumeLayout()
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Application loading flag unset and layout logic resumed.")

            My.Application.HideRDTabsSplashScreen()
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Splashscreen hidden (if applicable).")

            ' TimerPostLoadOptions is started only after the layout has resumed and the splash
            ' screen is hidden.
            Me.TimerPostLoadOptions.Start()
            exceptionInfoBuilder.AppendLine("RDTabs_Load: Post-load events timer started.")
        Catch ex As Exception
            ' The original exception is kept as InnerException. The new message carries only the
            ' breadcrumb text.
            Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbNewLine & exceptionInfoBuilder.ToString, ex)
        End Try
    End Sub
    Private Sub RDTabs_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Every move saves the window size and position.
        SaveWindowSize()
    End Sub
    Private Sub RDTabs_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        SaveWindowSize()
    End Sub
    ''' <summary>
    ''' Window state is recorded only after loading, while the window is visible, not minimized and
    ''' has a sizable border. This keeps minimized state and the borderless modes out of the saved
    ''' setting.
    ''' </summary>
    Private Sub RDTabs_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If My.Application.FinishedLoading AndAlso Me.WindowState <> FormWindowState.Minimized AndAlso Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable AndAlso Me.Visible Then
            ' A jump from saved Maximized to Normal triggers the one-shot timer, which puts the
            ' window back at the saved position after the system has finished restoring it.
            If RDTabs.AppSettings.Settings.Properties.WindowState = FormWindowState.Maximized AndAlso Me.WindowState = FormWindowState.Normal Then
                'Let the system unmaximize before trying to reset the window location. The aero snap effect flags the window as 'maximized',
                'but does not actually change the window state, and we interpret that flag to avoid starting in the aero-snapped state.
                Me.TimerResizeFixForAeroSnap.Start()
            End If
            RDTabs.AppSettings.Settings.Properties.WindowState = Me.WindowState
        Else
            ' Minimizing while the taskbar button is turned off hides the form, so only the tray
            ' icon remains.
            If Not (RDTabs.AppSettings.Settings.Properties.ShowInTaskBar) AndAlso Me.WindowState = FormWindowState.Minimized Then
                Me.Hide()
            End If
        End If
    End Sub
    Private Sub TimerResizeFixForAeroSnap_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerResizeFixForAeroSnap.Tick
        ' Stopping the timer on its first tick makes it run only once for each start.
        Me.TimerResizeFixForAeroSnap.Stop()
        ' Moves the window back to the saved X and Y. Its size is not changed.
        Me.Location = New Point(Settings.Properties.WindowX, Settings.Properties.WindowY)
    End Sub

    Private Sub PanelHiddenMenu_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PanelHiddenMenu.MouseHover
        ' In hover mode, which applies only to the borderless window with its menu hidden, the
        ' menu is shown and the hover timer is started to hide it again later.
        If Not (AppSettings.Settings.Properties.HiddenMenuBarRequiesClickToReturn) AndAlso Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None AndAlso Me._isMenuHidden Then
            Me.TemporarilyHideMenuBar(False)
            Me.TimerCheckHover.Start()
        End If
    End Sub

    Private Sub PanelHiddenMenu_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelHiddenMenu.MouseClick
        ' In click mode, the same borderless, menu-hidden conditions apply, but
        ' StickyHideMenuBar(False) brings the menu back instead of a temporary show.
        If AppSettings.Settings.Properties.HiddenMenuBarRequiesClickToReturn AndAlso Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None AndAlso Me._isMenuHidden Then
            Me.StickyHideMenuBar(False)
        End If
    End Sub
    Private Sub TimerCheckHover_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerCheckHover.Tick
        Dim menuFound As Boolean
        ' While _KEYHOOK_SysKey is set, each tick does nothing, so the menu stays shown.
        If Not (Me._KEYHOOK_SysKey) Then
            menuFound = False
            Dim obj As Object
            For Each obj In Me.MenuStripTop.Items
                ' A pressed top-level item means one of the drop-downs is open, so the menu must
                ' not be hidden yet.
                If CType(obj, ToolStripItem).Pressed Then
                    menuFound = True
                End If
            Next
            ' The menu is hidden again, and the timer stopped, only when the pointer is outside
            ' PanelMenu and no top-level item is pressed.
            If Not (Me.PanelMenu.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition))) AndAlso Not (menuFound) Then
                Me.TimerCheckHover.Stop()
                Me.TemporarilyHideMenuBar(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes two log lines on each tick: one with memory and CPU time for this process, and one
    ''' with system memory and per-processor CPU load.
    ''' </summary>
    Private Sub TimerProcessMonitoring_Tick(sender As Object, e As EventArgs) Handles TimerProcessMonitoring.Tick
        Dim appdomainMemorySurvivedFromCollectionInMB As Long
        Dim appdomainMemoryAllocatedSinceInMB As Long
        Dim appdomainMemorySurvivedFromLastSuccessfulCollectionInMB As Long
        Dim gcTotalMemoryInMB As Long
        Dim cpuSplitOutput As New System.Text.StringBuilder
        Dim searcher As ManagementObjectSearcher

        ' Byte counts are divided by 1048576 (1024 × 1024) to get MB. The division gives a Double,
        ' and CType rounds it to the nearest whole number with halves going to even, so 2,621,440
        ' bytes gives 2.5 and logs as 2.
        appdomainMemorySurvivedFromCollectionInMB = CType(AppDomain.CurrentDomain.MonitoringSurvivedMemorySize / 1048576, Long)
        appdomainMemoryAllocatedSinceInMB = CType(AppDomain.CurrentDomain.MonitoringTotalAllocatedMemorySize / 1048576, Long)
        appdomainMemorySurvivedFromLastSuccessfulCollectionInMB = CType(AppDomain.MonitoringSurvivedProcessMemorySize / 1048576, Long)
        gcTotalMemoryInMB = CType(GC.GetTotalMemory(False) / 1048576, Long)
        Dim processWorkingSetInMB As Long = CType(System.Diagnostics.Process.GetCurrentProcess.WorkingSet64 / 1048576, Long)
        Dim processVirtualMemoryInMB As Long = CType(System.Diagnostics.Process.GetCurrentProcess.VirtualMemorySize64 / 1048576, Long)
        Dim processPrivateMemoryInMB As Long = CType(System.Diagnostics.Process.GetCurrentProcess.PrivateMemorySize64 / 1048576, Long)
        Dim processPagedMemoryInMB As Long = CType(System.Diagnostics.Process.GetCurrentProcess.PagedMemorySize64 / 1048576, Long)

        Dim windowsFreePhysicalMemoryInMB As ULong = CType(My.Computer.Info.AvailablePhysicalMemory / 1048576, ULong)
        Dim windowsTotalPhysicalMemoryInMB As ULong = CType(My.Computer.Info.TotalPhysicalMemory / 1048576, ULong)
        Dim windowsFreeVirtualMemoryInMB As ULong = CType(My.Computer.Info.AvailableVirtualMemory / 1048576, ULong)
        Dim systemTotalVirtualMemoryInMB As ULong = CType(My.Computer.Info.TotalVirtualMemory / 1048576, ULong)

        Try
            searcher = New ManagementObjectSearcher("SELECT Name,PercentProcessorTime FROM Win32_PerfFormattedData_PerfOS_Processor")
            Using searcher
                ' Despite its name, isFirst becomes True after the first processor is written.
                ' From then on, each entry is preceded by ", ", giving "0:12, 1:7, _Total:9".
                Dim isFirst As Boolean = False
                Using results As ManagementObjectCollection = searcher.Get
                    For Each obj As ManagementObject In results
                        ' Each result object is disposed right after its name and percentage are
                        ' read.
                        Using obj
                            If isFirst Then
                                cpuSplitOutput.Append(", ")
                            Else
                                isFirst = True
                            End If
                            cpuSplitOutput.Append(obj("Name").ToString & ":" & obj("PercentProcessorTime").ToString)
                        End Using
                    Next
                End Using
            End Using
        Catch
            ' Any partial output is thrown away, so the CPU field reads just ERROR. The memory
            ' figures are still logged.
            cpuSplitOutput.Clear()
            cpuSplitOutput.Append("ERROR")
            DebugLog.WriteToLogFile("Win32_PerfFormattedData_PerfOS_Processor query failed with an exception.")
        End Try

        DebugLog.WriteToLogFile("PROCESS :: Memory [ CD " & appdomainMemorySurvivedFromCollectionInMB & "/" & appdomainMemoryAllocatedSinceInMB & ", AD " & appdomainMemorySurvivedFromLastSuccessfulCollectionInMB & ", GC " & gcTotalMemoryInMB & ", WS " & processWorkingSetInMB & ", VM " & processVirtualMemoryInMB & ", PM " & processPrivateMemoryInMB & ", PA " & processPagedMemoryInMB & " ], CPU Time [ CD " & AppDomain.CurrentDomain.MonitoringTotalProcessorTime.ToString & ", TP " & Process.GetCurrentProcess.TotalProcessorTime.ToString & " ]")
        DebugLog.WriteToLogFile("SYSTEM :: Memory [ Phy " & windowsTotalPhysicalMemoryInMB & " (" & windowsFreePhysicalMemoryInMB & "), Vir " & systemTotalVirtualMemoryInMB & " (" & windowsFreeVirtualMemoryInMB & ") ], CPU [ " & cpuSplitOutput.ToString & " ]")
    End Sub

#Region "Menu management"
    Private Sub MenuStripTop_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MenuStripTop.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' While the menu bar is hidden, an Escape that reaches the menu strip sends one more
            ' Escape.
            If Me._isMenuHidden Then
                System.Windows.Forms.SendKeys.Send("{ESC}")
            End If
        End If
    End Sub
    Private Sub MenuStripTop_MenuActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStripTop.MenuActivate
        ' The thumbnail chooser is closed whenever the menu strip activates. The Tabs drop-down
        ' handler then runs here as well as when that drop-down opens.
        Me.CloseThumbnailChooser()
        Me.TabsToolStripMenuItem_DropDownOpening(sender, e)
    End Sub
#End Region

#Region "Update Checking and Download Actions"
    ''' <summary>
    ''' Checks for an update at most about every 12 hours and caches the result in the settings, so
    ''' a found update is shown again on later runs without checking again.
    ''' </summary>
    Private Sub AutoCheckThread()
        Dim newVersion As String

        'Clean up the settings if there was a version change
        newVersion = (New Version(Application.ProductVersion)).ToString
        ' A new program version clears all cached update state. Resetting the timestamp to
        ' MinValue makes the elapsed-time test below pass, so the new version checks right away.
        If newVersion <> Settings.Properties.Update_LastVersion Then
            Settings.Properties.Update_LastCheckTimestamp = DateTime.MinValue
            Settings.Properties.Update_LastUpdateReady = False
            Settings.Properties.Update_LastUpdateURL = ""
            Settings.Properties.Update_LastVersion = ""
        End If


        'Only check the update URL at most once every 12 hours
        If DateTime.Now.Subtract(Settings.Properties.Update_LastCheckTimestamp).TotalMinutes >= 715 Then
            ' The timestamp and cleared results are stored before the request. A failed request
            ' therefore still waits out the full interval.
            Settings.Properties.Update_LastCheckTimestamp = Date.Now
            Settings.Properties.Update_LastUpdateReady = False
            Settings.Properties.Update_LastUpdateURL = ""
            Settings.Properties.Update_LastVersion = newVersion

            Try
                Dim curVer As Version = New Version(Application.ProductVersion)
                Dim downloadURL As String = NorveTec.RDTabs.Update.CheckForUpdate.DoBackgroundCheck(curVer.Major, curVer.Minor, curVer.Build, My.Settings.UpdateURL, My.Application.CompiledPlatform)
                ' An empty download URL means no newer version. Only a non-empty URL marks an
                ' update as ready.
                If downloadURL.Length > 0 Then
                    Settings.Properties.Update_LastUpdateURL = downloadURL
                    Settings.Properties.Update_LastUpdateReady = True
                End If
            Catch ex As Exception
                'Don't really care if it failed.  At this point, failure isn't really a cause of concern
            End Try
        End If

        'If an update was found, turn on all of the update UI controls
        If Settings.Properties.Update_LastUpdateReady Then
            ' This method runs off the UI thread, so the controls are changed through Invoke on
            ' the form, whose handle exists (the hidden link may have none yet).
            Dim tmpDelegate As New EnableAndVisibleUpdateButtonDelegate(AddressOf EnableAndVisibleUpdateButton)
            Me.Invoke(tmpDelegate)
        End If
    End Sub
    ''' <summary>
    ''' Shows every update prompt: the link label, the tray icon and a balloon. It also stops the
    ''' periodic check and starts the reminder timer. Any exception is swallowed, so a failure here
    ''' never reaches the calling thread or timer.
    ''' </summary>
    Private Sub EnableAndVisibleUpdateButton()
        Try
            Me.TimerAutoCheck.Stop()
            Me.TimerUpdateRemindBalloonAgain.Start()
            Me.LinkLabelUpdate.Enabled = True
            Me.LinkLabelUpdate.Visible = True
            Me.NotifyIconUpdate.Visible = True
            Me.NotifyIconUpdate.ShowBalloonTip(0, "A new version of RD Tabs is available!", "To download, click the update icon in the task tray or the download link in the upper right corner of the RD Tabs window.", ToolTipIcon.Info)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TimerUpdateRemindBalloonAgain_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerUpdateRemindBalloonAgain.Tick
        ' Each reminder tick runs the whole method again, so the balloon reappears on every tick
        ' while the reminder timer runs.
        Me.EnableAndVisibleUpdateButton()
    End Sub
#End Region

    ''' <summary>
    ''' Keeps every toolbar control at the top and full toolbar height.
    ''' </summary>
    Private Sub FlowLayoutPanelToolbar_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlowLayoutPanelToolbar.SizeChanged
        Dim fieldControl As Control
        For Each fieldControl In Me.FlowLayoutPanelToolbar.Controls
            fieldControl.Top = 0
            fieldControl.Height = Me.FlowLayoutPanelToolbar.Height
        Next
    End Sub

#Region "KeyHook"
    ''' <summary>
    ''' Split view disables the show/hide tabs command and forces all group tabs visible, because
    ''' the toggle only handles the single unsplit panel.
    ''' </summary>
    Private Sub TabManagerMain_SplitStatusChanged(ByVal sender As Object, ByVal e As TabPanel.PageGroupSplitStatusChangedEventArgs) Handles TabManagerMain.SplitStatusChanged
        Me.ShowHideTabsBarToolStripMenuItem.Enabled = Not (e.IsSplit)
        If e.IsSplit Then
            Me.TabManagerMain.PageGroupSplitter1.SetAllPageGroupTabsVisibility(True)
        End If
    End Sub

    Private Sub TabManagerMain_ConnectionMenuChanged(sender As Object, e As RDPControlEventArgs_ConnectionMenuChanged) Handles TabManagerMain.ConnectionMenuChanged
        Me.ReconnectTheActiveTabToolStripMenuItem.Enabled = e.Reconnect
        Me.ScreenCaptureActiveTabToClipboardToolStripMenuItem.Enabled = e.ScreenCapture
        Me.ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem.Enabled = e.ScreenCapture
        Me.DisconnectFromActiveTabToolStripMenuItem.Enabled = e.Disconnect
        Me.SaveActiveTabToFavoritesToolStripMenuItem.Enabled = e.SaveToFavorites

        ' The first 10 characters of ReconnectText are replaced by "Reconnect Active Tab" and the
        ' rest is kept. A text shorter than 10 characters makes Substring throw.
        Me.ReconnectTheActiveTabToolStripMenuItem.Text = "Reconnect Active Tab" & e.ReconnectText.Substring(10)
    End Sub

#End Region

    ''' <summary>
    ''' The main menu is rebuilt first, then each floating panel rebuilds its own Favorites menu, so
    ''' every window's copy matches.
    ''' </summary>
    Private Sub TabManagerMain_UpdateFavoritesMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabManagerMain.UpdateFavoritesMenu
        Me.RebuildFavoritesMenu()

        Dim tempfloatingpanel As FloatingPanel
        For Each tempfloatingpanel In Me.TabManagerMain.FloatingPanels
            tempfloatingpanel.RebuildFavoritesMenu()
        Next
    End Sub

#Region "Toolbar menu"

    Private Sub TabManagerMain_MainWindowActiveTabChanged(ByVal sender As Object, ByRef title As String) Handles TabManagerMain.MainWindowActiveTabChanged
        ' A tab title such as "Server01" makes the window title "Server01 - RD Tabs".
        Me.Text = title & " - RD Tabs"
    End Sub
    Private Sub ShowHideTabsBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowHideTabsBarToolStripMenuItem.Click
        ' The toggle works only when the view is not split and Panel1 is exactly a PageGroup,
        ' because GetType Is does not match subclasses. Otherwise the click does nothing.
        If Me.TabManagerMain.PageGroupSplitter1.IsSplit = False Then
            If Me.TabManagerMain.PageGroupSplitter1.GetPanel1 IsNot Nothing Then
                If Me.TabManagerMain.PageGroupSplitter1.GetPanel1.GetType Is GetType(PageGroup) Then
                    CType(Me.TabManagerMain.PageGroupSplitter1.GetPanel1, PageGroup).TabsVisible = Not CType(Me.TabManagerMain.PageGroupSplitter1.GetPanel1, PageGroup).TabsVisible
                    ' After the toggle, the icon shows the next action: collapse while tabs are
                    ' visible, expand while they are hidden.
                    If CType(Me.TabManagerMain.PageGroupSplitter1.GetPanel1, PageGroup).TabsVisible Then
                        Me.ShowHideTabsBarToolStripMenuItem.Image = New System.Drawing.Icon(My.Resources.M_CollapseTabBar, _iconSize).ToBitmap
                    Else
                        Me.ShowHideTabsBarToolStripMenuItem.Image = New System.Drawing.Icon(My.Resources.M_ExpandTabBar, _iconSize).ToBitmap
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub PowerShellScriptManagerToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles PowerShellScriptManagerToolStripMenuItem.Click
        ' A new modal script dialog is created on each click.
        Dim PSOpenDialog As New PowerShell.SelectScriptDialog(False)
        PSOpenDialog.ShowDialog()
    End Sub

    Private Sub PowerShellPromptToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles PowerShellPromptToolStripMenuItem.Click
        ' The Static variable keeps one prompt window across clicks. A new one is created only
        ' when the old one was closed and disposed. Restore and BringToFront then bring that
        ' window back into view.
        Static prompt As PowerShell.EditRunPowerShellScript = Nothing
        If prompt Is Nothing OrElse prompt.IsDisposed Then prompt = New PowerShell.EditRunPowerShellScript(True)
        prompt.Show()
        prompt.Restore()
        prompt.BringToFront()
    End Sub

    Private Sub PowerShellTaskManagerToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles PowerShellTaskManagerToolStripMenuItem.Click
        ' The task manager and the status bar dialog below are both new modal instances on each
        ' click.
        Dim tskMan As New PowerShell.ScriptTaskManager
        tskMan.ShowDialog()
    End Sub

    Private Sub CustomizeStatusBarToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CustomizeStatusBarToolStripMenuItem.Click
        Dim mydialog As New RDPControls.CustomizeStatusBar
        mydialog.ShowDialog()
    End Sub

#End Region

End Class
