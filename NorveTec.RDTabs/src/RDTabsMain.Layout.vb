' Part of the main form that handles window layout and menus. It builds DPI-scaled menu and
' toolbar images and stores the form's normal window geometry. It also opens the console window,
' clamps the auto-update timer, switches between windowed and borderless full screen, and builds
' the favorites menu tree. Full-screen changes go through StickyHideMenuBar, which in turn calls
' TemporarilyHideMenuBar to show or hide PanelMenu. The favorites menu is built in two passes:
' AddToFavoriteFolder creates the folder items first, then PutFavoriteInFolder places each
' favorite by matching folder text. Several of these methods reuse the icon size computed by
' UpdateAllGraphics.
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.Display
Imports NorveTec.RDTabs.Favorites
Imports NorveTec.TabPanel

Partial Public Class RDTabsMain
    Inherits Form

#Region "Form Size and Position"
#Region "Graphics"
    ''' <summary>
    ''' Recomputes _iconSize and _toolbarSize from a 16x16 base through DisplayProperties scaling,
    ''' then rebuilds every image from its icon resource at that size. StickyHideMenuBar,
    ''' AddToFavoriteFolder and PutFavoriteInFolder also build images from _iconSize, so they use
    ''' whatever size was last set here.
    ''' </summary>
    Private Sub UpdateAllGraphics()
        _iconSize = New Size(DisplayProperties.DPIScaledX(16), DisplayProperties.DPIScaledY(16))
        _toolbarSize = New Size(DisplayProperties.DPIScaledX(16), DisplayProperties.DPIScaledY(16))
        ' The Icon(Icon, Size) constructor picks the image in the icon resource that best matches
        ' the requested size, and ToBitmap converts it into the Image type that ToolStripItem
        ' expects.
        NewTabToolStripMenuItem.Image = New Icon(My.Resources.M_NewTab, _iconSize).ToBitmap
        InActivePaneToolStripMenuItem.Image = New Icon(My.Resources.M_NewTab, _iconSize).ToBitmap
        InNewPaneAboveToolStripMenuItem.Image = New Icon(My.Resources.M_NewTab, _iconSize).ToBitmap
        InNewPaneBelowToolStripMenuItem.Image = New Icon(My.Resources.M_NewTab, _iconSize).ToBitmap
        InNewPaneToTheLeftToolStripMenuItem.Image = New Icon(My.Resources.M_NewTab, _iconSize).ToBitmap
        InNewPaneToTheRightToolStripMenuItem.Image = New Icon(My.Resources.M_NewTab, _iconSize).ToBitmap
        DetachedFloatingToolStripMenuItem.Image = New Icon(My.Resources.M_NewTab, _iconSize).ToBitmap
        NewTabWindowToolStripMenuItem.Image = New Icon(My.Resources.M_NewWindow, _iconSize).ToBitmap
        ConnectionThumbnailsToolStripMenuItem.Image = New Icon(My.Resources.M_ThumbnailSelector, _iconSize).ToBitmap
        FullScreenToolStripMenuItem.Image = New Icon(My.Resources.M_FullScreen, _iconSize).ToBitmap
        ShowHideMenuBarToolStripMenuItem.Image = New Icon(My.Resources.M_CollapseMenuBar, _iconSize).ToBitmap
        ShowHideTabsBarToolStripMenuItem.Image = New Icon(My.Resources.M_CollapseTabBar, _iconSize).ToBitmap
        SaveActiveTabToFavoritesToolStripMenuItem.Image = New Icon(My.Resources.M_AddFavorite, _iconSize).ToBitmap
        ScreenCaptureActiveTabToClipboardToolStripMenuItem.Image = New Icon(My.Resources.M_ScreenCapture, _iconSize).ToBitmap
        ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem.Image = New Icon(My.Resources.M_ScreenCaptureRegion, _iconSize).ToBitmap
        ReconnectTheActiveTabToolStripMenuItem.Image = New Icon(My.Resources.M_Reconnect, _iconSize).ToBitmap
        DisconnectFromActiveTabToolStripMenuItem.Image = New Icon(My.Resources.M_Disconnect, _iconSize).ToBitmap
        CloseActiveTabToolStripMenuItem1.Image = New Icon(My.Resources.M_CloseTab, _iconSize).ToBitmap
        CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem.Image = New Icon(My.Resources.M_CloseMultiple, _iconSize).ToBitmap
        CloseAllTabsInActivePaneToolStripMenuItem.Image = New Icon(My.Resources.M_CloseMultiple, _iconSize).ToBitmap
        CloseAllTabsAndTabPanesToolStripMenuItem.Image = New Icon(My.Resources.M_CloseMultiple, _iconSize).ToBitmap
        ExitToolStripMenuItem.Image = New Icon(My.Resources.M_CloseApp, _iconSize).ToBitmap
        itemManageFavorites.Image = New Icon(My.Resources.M_Favorite, _iconSize).ToBitmap
        RemoteComputerInformationToolStripMenuItem.Image = New Icon(My.Resources.M_RemoteComputerInformation, _iconSize).ToBitmap
        MicrosoftTerminalServicesManagerToolStripMenuItem.Image = New Icon(My.Resources.W_TSAdmin, _iconSize).ToBitmap
        RDTabsUpdateToolStripMenuItem.Image = New Icon(My.Resources.M_RDTabsUpdate, _iconSize).ToBitmap
        ProfileCleanupUtilityToolStripMenuItem.Image = New Icon(My.Resources.M_ProfileCleanup, _iconSize).ToBitmap
        PowerShellScriptManagerToolStripMenuItem.Image = New Icon(My.Resources.M_PowerShellScriptManager, _iconSize).ToBitmap
        PowerShellTaskManagerToolStripMenuItem.Image = New Icon(My.Resources.M_PowerShellTaskManager, _iconSize).ToBitmap
        PowerShellPromptToolStripMenuItem.Image = New Icon(My.Resources.M_PowerShellPrompt, _iconSize).ToBitmap
        DefaultConnectionPropertiesToolStripMenuItem.Image = New Icon(My.Resources.M_DefaultConnectionProperties, _iconSize).ToBitmap
        OptionsToolStripMenuItem.Image = New Icon(My.Resources.M_Options, _iconSize).ToBitmap
        HelpToolStripMenuItem.Image = New Icon(My.Resources.M_Help, _iconSize).ToBitmap
        ViewConsoleWindowOutputToolStripMenuItem.Image = New Icon(My.Resources.M_Console, _iconSize).ToBitmap
        ChangeLogToolStripMenuItem.Image = New Icon(My.Resources.M_Info, _iconSize).ToBitmap
        ListAllSysKeysToolStripMenuItem.Image = New Icon(My.Resources.M_Info, _iconSize).ToBitmap
        NorveTecToolStripMenuItem.Image = New Icon(My.Resources.NorveTecLogo, _iconSize).ToBitmap
        RDTabsWebsiteToolStripMenuItem.Image = New Icon(My.Resources.ApplicationLogo, _iconSize).ToBitmap
        RDTabsForumsTechnicalSupportToolStripMenuItem.Image = New Icon(My.Resources.ApplicationLogo, _iconSize).ToBitmap
        DonateToSupportRDTabsToolStripMenuItem.Image = New Icon(My.Resources.M_Donate, _iconSize).ToBitmap
        AboutRemoteDesktopTabsToolStripMenuItem.Image = New Icon(My.Resources.M_Info, _iconSize).ToBitmap
        NIShowRDTabsToolStripMenuItem.Image = New Icon(My.Resources.ApplicationLogo, _iconSize).ToBitmap
        NIToggleFullScreenStripMenuItem.Image = New Icon(My.Resources.M_FullScreen, _iconSize).ToBitmap
        NIRemoteComputerInformationToolStripMenuItem1.Image = New Icon(My.Resources.M_RemoteComputerInformation, _iconSize).ToBitmap
        NIOptionsToolStripMenuItem1.Image = New Icon(My.Resources.M_Options, _iconSize).ToBitmap
        NIExitRDTabsToolStripMenuItem.Image = New Icon(My.Resources.M_CloseApp, _iconSize).ToBitmap

        ' Each toolbar button takes the menu panel's height and adds 10 pixels of width. For
        ' example, a PanelMenu 24 pixels high gives 24x34 buttons. If the panel height changes
        ' later, this sizing must be rerun.
        ButtonQuickView.Height = PanelMenu.Height
        ButtonQuickView.Width = ButtonQuickView.Height + 10
        ButtonQuickView.Image = New Icon(My.Resources.M_ThumbnailSelector, _toolbarSize).ToBitmap
        ButtonFullScreen.Height = PanelMenu.Height
        ButtonFullScreen.Width = ButtonFullScreen.Height + 10
        ButtonFullScreen.Image = New Icon(My.Resources.M_FullScreen, _toolbarSize).ToBitmap
        ButtonMinimize.Height = PanelMenu.Height
        ButtonMinimize.Width = ButtonMinimize.Height + 10
        ButtonMinimize.Image = New Icon(My.Resources.M_Minimize, _toolbarSize).ToBitmap
        ButtonHideMenuBar.Height = PanelMenu.Height
        ButtonHideMenuBar.Width = ButtonHideMenuBar.Height + 10
        ButtonHideMenuBar.Image = New Icon(My.Resources.M_CollapseMenuBar, _toolbarSize).ToBitmap
        ButtonCloseApplication.Height = PanelMenu.Height
        ButtonCloseApplication.Width = ButtonCloseApplication.Height + 10
        ButtonCloseApplication.Image = New Icon(My.Resources.M_CloseApp, _toolbarSize).ToBitmap

        ' The tab strip gets the raw icon resources rather than bitmaps scaled to _iconSize.
        PageGroup.TD_CloseIcon = My.Resources.M_CloseTab
        PageGroup.TD_AddIcon = My.Resources.M_NewTab
    End Sub
#End Region

#Region "Form Size Saving"
    ''' <summary>
    ''' Only the normal, bordered, visible state is recorded. Maximized, minimized and borderless
    ''' full-screen bounds therefore never overwrite the stored restore geometry.
    ''' </summary>
    Private Sub SaveWindowSize()
        'Save only if it the form is shown and loaded after the app is settled in, I apply this to skip all the form's resize events the happen before the 'startup'
        If My.Application.FinishedLoading AndAlso FormBorderStyle = FormBorderStyle.Sizable AndAlso Visible AndAlso WindowState = FormWindowState.Normal Then
            ' Position and size are written together, so the four stored values always describe
            ' the same window placement.
            AppSettings.Settings.Properties.WindowX = Left
            AppSettings.Settings.Properties.WindowY = Top
            AppSettings.Settings.Properties.WindowWidth = Width
            AppSettings.Settings.Properties.WindowHeight = Height
        End If

    End Sub

    ''' <summary>
    ''' The left and top edges are inclusive, so a point such as 0,0 on a screen whose top-left
    ''' is 0,0 returns True.
    ''' </summary>
    Public Function IsPointOnScreen(x As Integer, y As Integer) As Boolean
        ' Rectangle.Right and Bottom are the first pixels outside the screen, so those edges are
        ' exclusive. On a 1920x1080 screen at 0,0, x=1919 returns True and x=1920 returns False
        ' unless another screen starts there. A point outside every screen falls through to False.
        For Each s As Screen In Screen.AllScreens
            If x < s.Bounds.Right AndAlso x >= s.Bounds.Left AndAlso y >= s.Bounds.Top AndAlso y < s.Bounds.Bottom Then Return True
        Next
        Return False
    End Function
#End Region

#End Region

#Region "Console Window"

    ''' <summary>
    ''' Process.Start opens the stored update URL through the shell's default handler. Any exception
    ''' it throws is caught and shown in a message box instead of propagating to the caller.
    ''' </summary>
    Public Sub DownloadUpdateLink()
        Try
            Process.Start(AppSettings.Settings.Properties.Update_LastUpdateURL)
        Catch ex As Exception
            MessageBox.Show("Unable to download the new version of RD Tabs.  Error is: " & ex.Message & vbNewLine & vbNewLine & "You can manually download the update at https://www.norvetec.com", "RD Tabs")
        End Try

    End Sub

    ''' <summary>
    ''' The console window is reused while it is alive and recreated only if it was never created or
    ''' has been disposed, as happens after it is closed. Before the form has loaded, the request is
    ''' only recorded and no window is created.
    ''' </summary>
    Public Sub ShowConsoleWindow()
        If IsLoaded Then
            If _console Is Nothing OrElse _console.IsDisposed Then _console = New ConsoleWindow
            _console.Show()
            ' A failure to activate is ignored, so the window remains shown even if it cannot take
            ' focus.
            Try
                _console.Activate()
            Catch ex As Exception

            End Try
        Else
            ' No window exists yet at this point; only the request is remembered in
            ' _showConsoleAfterLoading.
            _showConsoleAfterLoading = True
        End If

    End Sub

    ''' <summary>
    ''' Clamps the delay to between 1 and 3600 seconds before converting to milliseconds. For
    ''' example, 0 gives 1000 ms, 90 gives 90000 ms and 7200 gives 3600000 ms.
    ''' </summary>
    Private Sub SetAutoUpdateCheckerInterval()
        'Seconds to Milliseconds.  Use 1 hour max to stay within int32 bounds
        If AppSettings.Settings.Properties.AutoUpdateDelay < 1 Then
            TimerAutoCheck.Interval = 1000
        ElseIf AppSettings.Settings.Properties.AutoUpdateDelay > 3600 Then
            TimerAutoCheck.Interval = 3600 * 1000
        Else
            TimerAutoCheck.Interval = AppSettings.Settings.Properties.AutoUpdateDelay * 1000
        End If
    End Sub
#End Region

#Region "Sticky Hide Menu"
    ''' <summary>
    ''' Sticky hiding only applies to the borderless form. In windowed mode, a request for True is
    ''' forced to False, so the menu bar stays visible. Both paths end in TemporarilyHideMenuBar,
    ''' which actually sets PanelMenu's visibility.
    ''' </summary>
    Private Sub StickyHideMenuBar(enabled As Boolean)
        ' Both operands are Boolean, so And gives the same result as AndAlso here.
        enabled = enabled And (FormBorderStyle = FormBorderStyle.None)
        If enabled Then
            _isMenuHidden = True
            ShowHideMenuBarToolStripMenuItem.Image = New Icon(My.Resources.M_ExpandMenuBar, _iconSize).ToBitmap
            ' The toolbar button shares the menu item's new bitmap, so the two controls always
            ' show the same expand or collapse icon.
            ButtonHideMenuBar.Image = ShowHideMenuBarToolStripMenuItem.Image
            PanelHiddenMenu.Visible = True
            PanelMenuBottomLine.Visible = True
            ' The order matters: PanelMenu comes forward first and PanelHiddenMenu second, so the
            ' hidden-menu strip ends up on top of the menu panel.
            PanelMenu.BringToFront()
            PanelHiddenMenu.BringToFront()
        Else
            ' TimerCheckHover is stopped every time sticky hiding turns off, before the
            ' hidden-menu strip is removed.
            TimerCheckHover.Stop()
            _isMenuHidden = False
            ShowHideMenuBarToolStripMenuItem.Image = New Icon(My.Resources.M_CollapseMenuBar, _iconSize).ToBitmap
            ButtonHideMenuBar.Image = ShowHideMenuBarToolStripMenuItem.Image

            PanelHiddenMenu.Visible = False
            PanelMenuBottomLine.Visible = False

            ' PanelMenu is sent to the back so it returns to its normal z-order behind the other
            ' controls.
            PanelMenu.BorderStyle = BorderStyle.None
            PanelMenu.SendToBack()
        End If
        TemporarilyHideMenuBar(enabled)
    End Sub

    ''' <summary>
    ''' Open dropdowns are closed before the panel is hidden so they don't remain on screen without
    ''' their menu bar. The GetType Is test matches the exact type only, so items of derived menu
    ''' types are not closed.
    ''' </summary>
    Private Sub TemporarilyHideMenuBar(enabled As Boolean)
        If enabled Then
            'Hide any open menu dropdowns that are opened
            For Each menuItem As ToolStripItem In MenuStripTop.Items
                If menuItem.GetType Is GetType(ToolStripMenuItem) Then DirectCast(menuItem, ToolStripMenuItem).HideDropDown()
            Next

            PanelMenu.Visible = False
        Else
            PanelMenu.Visible = True
        End If
    End Sub


#End Region

#Region "FullScreen"
    ''' <summary>
    ''' A sizable border is treated as windowed mode. Any other border style is treated as full
    ''' screen and restored.
    ''' </summary>
    Public Sub ToggleFullScreen()
        If FormBorderStyle = FormBorderStyle.Sizable Then
            FullScreen(True)
        Else
            FullScreen(False)
        End If
    End Sub

    ''' <summary>
    ''' Sticky hiding is cleared first so that both branches start with the menu bar panels in their
    ''' non-hidden state.
    ''' </summary>
    Public Sub FullScreen(enabled As Boolean)
        StickyHideMenuBar(False)
        If enabled Then
            _lastWindowState = WindowState
            FormBorderStyle = FormBorderStyle.None
            ' Going to Normal before Maximized makes the Maximized assignment a real state change
            ' even if the form was already maximized, so the window is re-laid out without its
            ' border.
            WindowState = FormWindowState.Normal
            WindowState = FormWindowState.Maximized
            AppSettings.Settings.Properties.WindowFullScreen = True
            ' The saved WindowState is the state from before full screen, not Maximized, so
            ' leaving full screen returns to that state.
            AppSettings.Settings.Properties.WindowState = _lastWindowState

            ' The hide-menu toggle is only usable in full screen, which matches the border check
            ' in StickyHideMenuBar.
            ShowHideMenuBarToolStripMenuItem.Enabled = True

            ' Without a border there are no caption buttons, so close, minimize and hide-menu
            ' buttons appear on the menu bar instead.
            ButtonCloseApplication.Visible = True
            ButtonMinimize.Visible = True
            ButtonHideMenuBar.Visible = True
            VerticalLine1.Visible = True


            ' The user's hide preference is applied last, after the border is None, so the check
            ' inside StickyHideMenuBar lets it take effect.
            StickyHideMenuBar(AppSettings.Settings.Properties.FullScreenHideMenuBar)
        Else
            PanelMenu.Visible = True
            PanelMenu.Enabled = True
            ' The border is restored before WindowState, so the previous state is applied to the
            ' sizable window.
            FormBorderStyle = FormBorderStyle.Sizable
            WindowState = _lastWindowState
            AppSettings.Settings.Properties.WindowFullScreen = False
            AppSettings.Settings.Properties.WindowState = _lastWindowState

            ' The same call as at the start, now made with the sizable border restored, so sticky
            ' hiding stays off in windowed mode.
            StickyHideMenuBar(False)
            ShowHideMenuBarToolStripMenuItem.Enabled = False


            ButtonCloseApplication.Visible = False
            ButtonMinimize.Visible = False
            ButtonHideMenuBar.Visible = False
            VerticalLine1.Visible = False


        End If
    End Sub
#End Region

#Region "Favorites Menu"

    ''' <summary>
    ''' Builds folder items depth first to mirror FavoritesFolder.Children. Each item is keyed by
    ''' its encoded path array and labeled with the folder name. A folder whose Children is Nothing
    ''' is a leaf and adds nothing. Favorites are not added here; PutFavoriteInFolder later finds
    ''' these folders by their Text.
    ''' </summary>
    Private Sub AddToFavoriteFolder(ByRef curMenuFolder As ToolStripMenuItem, ByRef curFavFolder As FavoritesFolder)
        If curFavFolder.Children IsNot Nothing Then
            For Each favoritesFolder In curFavFolder.Children
                Dim toolStripMenuItemFolder As New ToolStripMenuItem_Folder(RDPConnectionProperties.EncodePathArray(favoritesFolder.PathArray), favoritesFolder.FolderName)
                AddHandler toolStripMenuItemFolder.Click_ContextMenuOpened, AddressOf FolderHandler_Context
                AddHandler toolStripMenuItemFolder.Click_LaunchFolder, AddressOf FolderHandler_Launch
                toolStripMenuItemFolder.Image = New Icon(My.Resources.M_Folder, _iconSize).ToBitmap

                curMenuFolder.DropDownItems.Add(toolStripMenuItemFolder)

                ' The recursion runs after the item is added, so each subfolder hangs under its
                ' newly created parent. The recursion depth equals the nesting depth of the
                ' folders.
                AddToFavoriteFolder(toolStripMenuItemFolder, favoritesFolder)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Drops a leading "ROOT" segment. For example, {"ROOT","Servers","Lab"} becomes
    ''' {"Servers","Lab"}. A lone {"ROOT"}, a path not starting with "ROOT", or Nothing all return
    ''' Nothing, which PutFavoriteInFolder treats as "place directly in the given menu".
    ''' </summary>
    Private Function StripRootNode(pathArray As String()) As String()
        If pathArray IsNot Nothing AndAlso pathArray.Length >= 2 AndAlso pathArray(0) = "ROOT" Then
            Dim output(pathArray.Length - 2) As String
            For i = 0 To output.Length - 1
                output(i) = pathArray(i + 1)
            Next

            Return output
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Detaches the launch and context handlers from favorite and folder items, then recurses into
    ''' their dropdowns. Each RemoveHandler is wrapped in its own Try, so a failure on one does not
    ''' stop the other or the walk.
    ''' </summary>
    Public Sub RecurseRemoveFavoriteHandler(mi As Object)
        If mi.GetType Is GetType(ToolStripMenuItem_Favorite) Then
            Try
                RemoveHandler DirectCast(mi, ToolStripMenuItem_Favorite).Click_LaunchFavorite, AddressOf FavoriteHandler_Launch
            Catch
            End Try
            Try
                RemoveHandler DirectCast(mi, ToolStripMenuItem_Favorite).Click_ContextMenuOpened, AddressOf FavoriteHandler_Context
            Catch
            End Try
        ElseIf mi.GetType Is GetType(ToolStripMenuItem_Folder) Then
            Try
                RemoveHandler DirectCast(mi, ToolStripMenuItem_Folder).Click_LaunchFolder, AddressOf FolderHandler_Launch
            Catch
            End Try
            Try
                RemoveHandler DirectCast(mi, ToolStripMenuItem_Folder).Click_ContextMenuOpened, AddressOf FolderHandler_Context
            Catch
            End Try
        End If

        ' Only these three exact types are walked. Plain ToolStripMenuItem containers are
        ' traversed without removing any handlers, and separators or other item types are skipped.
        ' The DirectCast relies on the two custom types deriving from ToolStripMenuItem.
        If mi.GetType Is GetType(ToolStripMenuItem) OrElse mi.GetType Is GetType(ToolStripMenuItem_Favorite) OrElse mi.GetType Is GetType(ToolStripMenuItem_Folder) Then

            For Each item In DirectCast(mi, ToolStripMenuItem).DropDownItems
                RecurseRemoveFavoriteHandler(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Walks the path one segment at a time through folder items. An empty or Nothing path is the
    ''' base case: the favorite gets its icon and handlers and is added at the current level. For
    ''' example, {"Servers","Lab"} finds "Servers", recurses with {"Lab"}, finds "LAB" and then adds
    ''' the favorite there. If no folder matches, it returns False and the favorite is neither added
    ''' nor wired.
    ''' </summary>
    Private Function PutFavoriteInFolder(ByRef curMenuFolder As ToolStripMenuItem, ByRef favorite As ToolStripMenuItem_Favorite, pathArray As String()) As Boolean
        If pathArray Is Nothing OrElse pathArray.Length <= 0 Then
            favorite.Image = New Icon(My.Resources.M_RemoteDesktopFavorite, _iconSize).ToBitmap
            curMenuFolder.DropDownItems.Add(favorite)
            AddHandler favorite.Click_LaunchFavorite, AddressOf FavoriteHandler_Launch
            AddHandler favorite.Click_ContextMenuOpened, AddressOf FavoriteHandler_Context
            Return True
        End If

        If pathArray.Length > 0 Then
            For Each menuItem In curMenuFolder.DropDownItems
                ' The comparison ignores case through ToUpper, and the first matching folder wins.
                If menuItem.GetType Is GetType(ToolStripMenuItem_Folder) AndAlso DirectCast(menuItem, ToolStripMenuItem_Folder).Text.ToUpper = pathArray(0).ToUpper Then

                    If pathArray.Length >= 2 Then
                        Dim subPath(pathArray.Length - 2) As String
                        For i = 0 To subPath.Length - 1
                            subPath(i) = pathArray(i + 1)
                        Next

                        Return PutFavoriteInFolder(DirectCast(menuItem, ToolStripMenuItem), favorite, subPath)
                    End If
                    ' A single-segment path recurses with Nothing, which reaches the base case
                    ' inside the matched folder.
                    Return PutFavoriteInFolder(DirectCast(menuItem, ToolStripMenuItem), favorite, Nothing)
                End If
            Next
        End If

        ' No folder at this level matched the first segment, so the favorite is left unplaced and
        ' unwired for the caller to handle.
        Return False
    End Function
#End Region

End Class
