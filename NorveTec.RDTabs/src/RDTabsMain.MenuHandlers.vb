' Event handlers for the main window's menus, run on the UI thread. Most connection commands go to
' the active page's RDPRef and do nothing when there is no active page or it has no RDPRef; pane
' and tab layout commands go to TabManagerMain. The favorite and folder launch handlers read the
' OpenWhere value from their event arguments and the favorites settings in Settings.Properties to
' choose between reusing the active tab, adding tabs to a pane, splitting a pane or opening a
' floating tab. The Options handler applies the saved settings after its modal dialog closes, and
' the Tabs menu rebuilds its page list each time it opens.
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.Display
Imports NorveTec.RDTabs.QuickView
Imports NorveTec.RDTabs.RDPControls.ComImports
Imports NorveTec.TabPanel

Partial Public Class RDTabsMain
    Inherits System.Windows.Forms.Form
    Implements IDPIAwareWindow

    ''' <summary>
    ''' Declared WithEvents so that handlers in this class can bind to it with Handles clauses.
    ''' </summary>
    Friend WithEvents MenuStripTop As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Selected again by the favorite and folder context handlers when a context action was started
    ''' from the keyboard.
    ''' </summary>
    Friend WithEvents FavoritesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Started or stopped by the Options handler according to the AutoUpdateCheck setting.
    ''' </summary>
    Friend WithEvents TimerAutoCheck As System.Windows.Forms.Timer
    ''' <summary>
    ''' Its dropdown is cleared and refilled with one item per open page each time it opens.
    ''' </summary>
    Friend WithEvents TabsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Its Enabled flag is read as the sign that the chooser is showing: the toggle closes it when
    ''' Enabled and opens it otherwise.
    ''' </summary>
    Friend WithEvents ThumbnailChooserMain As NorveTec.RDTabs.QuickView.ThumbnailChooser
    ''' <summary>
    ''' Its visibility follows the ShowIconInTaskTray setting, applied after the Options dialog
    ''' closes.
    ''' </summary>
    Friend WithEvents NotifyIconRDTabs As System.Windows.Forms.NotifyIcon

#Region " Menu Click Handlers"

    ''' <summary>
    ''' Opens an empty floating tab panel. Unlike the favorite launch handlers, it does not close
    ''' the thumbnail chooser first.
    ''' </summary>
    Private Sub NewDetachedFloatingTabPaneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewTabWindowToolStripMenuItem.Click
        Me.TabManagerMain.NewFloatingTabPanel()
    End Sub

    Private Sub ViewConsoleWindowOutputToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewConsoleWindowOutputToolStripMenuItem.Click
        Me.ShowConsoleWindow()
    End Sub

    ''' <summary>
    ''' If the chooser is showing, this closes it. Otherwise it calls ToggleThumbnailChooser, which
    ''' opens it here because it is hidden.
    ''' </summary>
    Private Sub ConnectionThumbnailSelectorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConnectionThumbnailsToolStripMenuItem.Click
        If Me.ThumbnailChooserMain.Enabled Then
            Me.CloseThumbnailChooser()
        Else
            Me.ToggleThumbnailChooser()
        End If
    End Sub
    ''' <summary>
    ''' Passes the inverse of the current hidden flag, so each click flips the menu bar between
    ''' shown and hidden.
    ''' </summary>
    Private Sub ShowHideMenuBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowHideMenuBarToolStripMenuItem.Click
        Me.StickyHideMenuBar(Not Me._isMenuHidden)
    End Sub

    Private Sub ScreenCaptureActiveTabToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScreenCaptureActiveTabToClipboardToolStripMenuItem.Click
        Me.TabManagerMain.CaptureActiveTabScreenToClipboard()
    End Sub

    Private Sub ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem.Click
        ' Region capture belongs to the connection object, not the tab manager, so it needs both
        ' an active page and its RDPRef. With either one missing, the click does nothing.
        If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
            Me.TabManagerMain.ActivePage.RDPRef.CallScreenRegionCapture()
        End If
    End Sub

    ''' <summary>
    ''' Evaluated on hover, before the submenu opens, so the item's state matches the active pane at
    ''' that moment. For example, with 3 tabs in the pane it is enabled; with 1 or 0 it is disabled,
    ''' since there would be nothing else to close.
    ''' </summary>
    Private Sub ToolStripMenuItemConnectionTopLevel_MouseEnter(sender As Object, e As EventArgs) Handles ToolStripMenuItemConnectionTopLevel.MouseEnter
        If Me.TabManagerMain.ActivePanePageCount > 1 Then
            Me.CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem.Enabled = True
        Else
            Me.CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem.Click
        ' Goes through the active page's own page group, so only the pane holding the active tab
        ' is affected and other panes keep their tabs.
        Me.TabManagerMain.ActivePage.MyParentPageGroup.CloseAllOtherTabsExceptActiveTabInThisPane()
    End Sub

    Private Sub CloseAllTabsInActivePaneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseAllTabsInActivePaneToolStripMenuItem.Click
        Me.TabManagerMain.ActivePage.MyParentPageGroup.CloseAllTabsInThisPane(True)
    End Sub

    Private Sub ListAllSysKeysToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListAllSysKeysToolStripMenuItem.Click
        ' The Options form is created only to call ShowCurrentSysKeys on it. It is never shown
        ' with ShowDialog here.
        Dim frm As New Options()
        frm.ShowCurrentSysKeys()
    End Sub

    Private Sub SaveActiveTabToFavoritesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveActiveTabToFavoritesToolStripMenuItem.Click
        ' Saving needs the live connection object of the active tab, so it has the same guard as
        ' the other active-tab commands.
        If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
            Me.TabManagerMain.ActivePage.RDPRef.CallSaveToFavorites()
        End If
    End Sub

    Private Sub ReconnectTheActiveTabToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReconnectTheActiveTabToolStripMenuItem.Click
        If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
            Me.TabManagerMain.ActivePage.RDPRef.CallReconnect()
        End If
    End Sub

    Private Sub DisconnectFromActiveTabToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DisconnectFromActiveTabToolStripMenuItem.Click
        If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
            Me.TabManagerMain.ActivePage.RDPRef.CallDisconnect()
        End If
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click
        ' Cleared before the modal dialog opens, so the flag starts out false while the dialog has
        ' focus.
        Me._KEYHOOK_SysKey = False

        Dim frm As New Options()
        frm.ShowDialog()

        ' Everything from here on runs only after the modal dialog has closed, and it reads the
        ' values the dialog left in Settings.Properties.
        Me.NotifyIconRDTabs.Visible = Settings.Properties.ShowIconInTaskTray

        ' The taskbar setting is reapplied only when it differs from the current one. The form is
        ' hidden while ShowInTaskbar changes and shown again afterwards, and this window flicker
        ' is avoided when nothing changed.
        If Me.ShowInTaskbar <> Settings.Properties.ShowInTaskBar Then
            Me.Hide()
            Me.ShowInTaskbar = Settings.Properties.ShowInTaskBar
            Me.Show()
        End If

        ' Turning the check on resets the timer interval from settings before starting it. Turning
        ' it off stops the timer and also hides and disables the update link, so any notice
        ' already showing goes away.
        If Settings.Properties.AutoUpdateCheck Then
            Me.SetAutoUpdateCheckerInterval()
            Me.TimerAutoCheck.Start()
        Else
            Me.TimerAutoCheck.Stop()
            Me.LinkLabelUpdate.Enabled = False
            Me.LinkLabelUpdate.Visible = False
        End If

        ' Pushes the new options into every open tab, because each tab holds its own copy of the
        ' option values.
        Me.TabManagerMain.UpdateOptionsOnAllTabs()
        ' These flags mark changes that only take effect after a restart. They are cleared once
        ' the warning has been shown, so the next close of Options does not repeat it unless
        ' something changes again.
        If My.Application.KeyboardHookChanged OrElse My.Application.MouseHookChanged OrElse My.Application.DPIModeChanged Then
            MessageBox.Show("Some settings that were changed require RD Tabs to be restarted to take effect.", "Restart required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            My.Application.KeyboardHookChanged = False
            My.Application.MouseHookChanged = False
            My.Application.DPIModeChanged = False
        End If
    End Sub

    Private Sub DefaultConnectionPropertiesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DefaultConnectionPropertiesToolStripMenuItem.Click
        ' Opens the properties editor on the stored default connection. Cancelling leaves both the
        ' in-memory default and the saved file untouched.
        Dim frmProperties As New RDPPropertiesEditor(AppSettings.Favorites.DefaultConnection, True, False, False)
        If frmProperties.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' On OK, the edited properties replace the default and the favorites store is written
            ' to disk immediately, so the new default outlives a crash or restart.
            AppSettings.Favorites.DefaultConnection = frmProperties.Properties(Nothing)
            AppSettings.Favorites.Save()
        End If
    End Sub

    Private Sub RDTabsUpdateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RDTabsUpdateToolStripMenuItem.Click
        Dim cAppVersion As Version = New Version(Application.ProductVersion)
        Dim frmUpdate As New Update.CheckForUpdate(cAppVersion.Major, cAppVersion.Minor, cAppVersion.Build, My.Settings.UpdateURL, My.Application.CompiledPlatform)
        frmUpdate.ShowDialog()
    End Sub

    Private Sub RDTabsForumsTechnicalSupportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RDTabsForumsTechnicalSupportToolStripMenuItem.Click
        ' Process.Start with a web address opens the user's default browser. Any exception, such
        ' as having no browser registered, is caught and the user is shown the address to visit by
        ' hand.
        Try
            System.Diagnostics.Process.Start("https://www.norvetec.com/Forums")
        Catch
            System.Windows.Forms.MessageBox.Show("Unable to open the NorveTec Forums website.  You can visit the website manually by browsing to the following URL: https://www.norvetec.com/Forums", "Cannot open web browser", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NorveTecToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NorveTecToolStripMenuItem.Click
        ' Same pattern as the forums link: try to open the site in the default browser and fall
        ' back to a message box that shows the address.
        Try
            System.Diagnostics.Process.Start("https://www.norvetec.com")
        Catch
            System.Windows.Forms.MessageBox.Show("Unable to open the Music section on the NorveTec website.  You can visit the website manually by browsing to the following URL: https://www.norvetec.com", "Cannot open web browser", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub DonateToSupportRDTabsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DonateToSupportRDTabsToolStripMenuItem.Click
        ' Same browser pattern: any failure to start the browser ends in a message that carries
        ' the address, not an exception.
        Try
            System.Diagnostics.Process.Start("https://www.norvetec.com/Go.aspx?Donate")
        Catch
            System.Windows.Forms.MessageBox.Show("Unable to open the Donation section on the NorveTec website.  You can visit the website manually by browsing to the following URL: https://www.norvetec.com/Go.aspx?Donate", "Cannot open web browser", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub RDTabsWebsiteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RDTabsWebsiteToolStripMenuItem.Click
        ' Same browser pattern as the other site links.
        Try
            System.Diagnostics.Process.Start("https://www.norvetec.com/Software/Tools/RDTabs")
        Catch
            System.Windows.Forms.MessageBox.Show("Unable to open RD Tabs home page on the NorveTec website.  You can visit the website manually by browsing to the following URL: https://www.norvetec.com/Software/Tools/RDTabs/", "Cannot open web browser", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region


#Region " Menu Status Strip - Favorites/Favorite Handlers"

    ''' <summary>
    ''' Once the favorites management dialog closes, the favorites menu is rebuilt so that favorites
    ''' added, renamed or deleted in it show up at once.
    ''' </summary>
    Public Sub ManageFavoritesHandler_Click(sender As Object, e As EventArgs)
        Dim frm As New ManageFavorites()
        ManageFavorites.ShowDialog()

        RebuildFavoritesMenu()

    End Sub

    ''' <summary>
    ''' Opens every favorite stored directly in the chosen folder. Paths are compared as upper-case
    ''' strings, so the match ignores case but must otherwise be exact. Favorites are taken in the
    ''' order of SortedFavoritesList. If the folder is empty, nothing happens.
    ''' </summary>
    Public Sub FolderHandler_Launch(sender As Object, e As Favorites.EventArgsLaunchFolder)
        Me.CloseThumbnailChooser()

        ' Collected first so the placement code below can tell whether there is anything to open
        ' before it touches the layout.
        Dim cProperties As New List(Of RDPConnectionProperties)
        For Each favorite As RDPConnectionProperties In AppSettings.Favorites.Collection.SortedFavoritesList
            If favorite.EncodedFavoriteFolderPath.ToUpper = e.EncodedFolderPath.ToUpper Then
                cProperties.Add(favorite)
            End If
        Next

        ' Stays Nothing until the first tab of a split-pane launch has made its new pane. After
        ' that, every remaining favorite is added to that same pane.
        Dim cCreatedPageGroup As PageGroup = Nothing
        Dim cCreatedPage As Page
        If cProperties.Count > 0 Then
            Select Case e.OpenWhere
                ' Passing Nothing as the group puts every favorite of the folder into the active
                ' pane, one tab after another.
                Case Favorites.EventArgsLaunchFolder.RDPOpenWhere.NewTabInActivePane
                    For Each Properties As RDPConnectionProperties In cProperties
                        Me.TabManagerMain.CreateTab(Nothing, False, Properties, Settings.Properties.Favorites_AutoConnect)
                    Next
                Case Favorites.EventArgsLaunchFolder.RDPOpenWhere.NewPaneToTheRight
                    For Each Properties As RDPConnectionProperties In cProperties
                        ' The first favorite makes the new pane: its tab is created with the extra
                        ' True argument and handed to NewTabAndPaneToTheRight, and the group that
                        ' page lands in is remembered for the rest. For example, with 3 favorites,
                        ' one pane is made and all 3 tabs end up in it.
                        If cCreatedPageGroup Is Nothing Then
                            If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then
                                cCreatedPage = Me.TabManagerMain.CreateTab(Nothing, False, Properties, Settings.Properties.Favorites_AutoConnect, True)
                                Me.TabManagerMain.ActivePage.MyParentPageGroup.NewTabAndPaneToTheRight(cCreatedPage)
                                cCreatedPageGroup = cCreatedPage.MyParentPageGroup
                            Else
                                ' Exit Select leaves both the loop and the Select, so without an
                                ' active page in a page group no tab is opened for any favorite.
                                Exit Select
                            End If
                        Else
                            'tab was already created, so now we add to this section.
                            Me.TabManagerMain.CreateTab(cCreatedPageGroup, False, Properties, Settings.Properties.Favorites_AutoConnect)
                        End If
                    Next
                Case Favorites.EventArgsLaunchFolder.RDPOpenWhere.NewPaneToTheLeft
                    For Each Properties As RDPConnectionProperties In cProperties
                        If cCreatedPageGroup Is Nothing Then
                            If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then
                                ' Same pattern as the right-hand split: the first favorite creates
                                ' the left pane and the others are added to it.
                                cCreatedPage = Me.TabManagerMain.CreateTab(Nothing, False, Properties, Settings.Properties.Favorites_AutoConnect, True)
                                Me.TabManagerMain.ActivePage.MyParentPageGroup.NewTabAndPaneToTheLeft(cCreatedPage)
                                cCreatedPageGroup = cCreatedPage.MyParentPageGroup
                            Else
                                Exit Select
                            End If
                        Else
                            'tab was already created, so now we add to this section.
                            Me.TabManagerMain.CreateTab(cCreatedPageGroup, False, Properties, Settings.Properties.Favorites_AutoConnect)
                        End If
                    Next
                Case Favorites.EventArgsLaunchFolder.RDPOpenWhere.NewPaneAbove
                    For Each Properties As RDPConnectionProperties In cProperties
                        If cCreatedPageGroup Is Nothing Then
                            If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then
                                ' Same first-tab-creates-pane pattern, with the new pane placed
                                ' above the active one.
                                cCreatedPage = Me.TabManagerMain.CreateTab(Nothing, False, Properties, Settings.Properties.Favorites_AutoConnect, True)
                                Me.TabManagerMain.ActivePage.MyParentPageGroup.NewTabAndPaneAbove(cCreatedPage)
                                cCreatedPageGroup = cCreatedPage.MyParentPageGroup
                            Else
                                Exit Select
                            End If
                        Else
                            'tab was already created, so now we add to this section.
                            Me.TabManagerMain.CreateTab(cCreatedPageGroup, False, Properties, Settings.Properties.Favorites_AutoConnect)
                        End If
                    Next
                Case Favorites.EventArgsLaunchFolder.RDPOpenWhere.NewPaneBelow
                    For Each Properties As RDPConnectionProperties In cProperties
                        If cCreatedPageGroup Is Nothing Then
                            If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then
                                ' Same first-tab-creates-pane pattern, with the new pane placed
                                ' below the active one.
                                cCreatedPage = Me.TabManagerMain.CreateTab(Nothing, False, Properties, Settings.Properties.Favorites_AutoConnect, True)
                                Me.TabManagerMain.ActivePage.MyParentPageGroup.NewTabAndPaneBelow(cCreatedPage)
                                cCreatedPageGroup = cCreatedPage.MyParentPageGroup
                            Else
                                Exit Select
                            End If
                        Else
                            'tab was already created, so now we add to this section.
                            Me.TabManagerMain.CreateTab(cCreatedPageGroup, False, Properties, Settings.Properties.Favorites_AutoConnect)
                        End If
                    Next
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Opens one favorite. Default placement follows the favorites settings. The other OpenWhere
    ''' values name the target directly: the active tab, a new tab in the active pane, a new pane
    ''' beside, above or below the active pane, or a floating tab.
    ''' </summary>
    Public Sub FavoriteHandler_Launch(sender As Object, e As Favorites.EventArgsLaunchFavorite)
        Me.CloseThumbnailChooser()

        Select Case e.OpenWhere
            Case Favorites.EventArgsLaunchFavorite.RDPOpenWhere.[Default]
                ' Decides whether Default reuses the active tab. With OpenInNewTab off, it always
                ' reuses it. With it on, it reuses the tab only when an exception setting applies,
                ' and the never-connected exception is checked before the not-connected one.
                Dim cOpenInActiveTab As Boolean = False
                If Settings.Properties.Favorites_OpenInNewTab Then
                    ' The active tab counts as unused when it has never connected and is not
                    ' connecting right now. With no active page or RDPRef, the flag is also set.
                    If Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected Then
                        If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
                            If Me.TabManagerMain.ActivePage.RDPRef.HasEverConnected = False AndAlso Me.TabManagerMain.ActivePage.RDPRef.IsConnecting = False Then
                                cOpenInActiveTab = True
                            End If
                        Else
                            cOpenInActiveTab = True
                        End If
                    ElseIf Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected Then
                        If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
                            If Me.TabManagerMain.ActivePage.RDPRef.IsConnected = False AndAlso Me.TabManagerMain.ActivePage.RDPRef.IsConnecting = False Then
                                cOpenInActiveTab = True
                            End If
                        Else
                            cOpenInActiveTab = True
                        End If
                    End If

                Else
                    cOpenInActiveTab = True
                End If

                If cOpenInActiveTab Then
                    If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
                        ' AndAlso binds tighter than OrElse, so the rule reads: proceed when the
                        ' warning is off, or when the tab is not connected, or else ask, and go on
                        ' unless the user answers No. Only a connected tab with the warning on
                        ' ever shows the prompt.
                        If Settings.Properties.WarnClosingTab = False OrElse _
                            (Settings.Properties.WarnClosingTab AndAlso Me.TabManagerMain.ActivePage.RDPRef.IsConnected = False OrElse _
                            MessageBox.Show("This tab/window is currently connected to a remote computer. Are you sure you want to disconnect from this session to open the selected favorite?", "Warning: Tab is already connected", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.No) Then

                            ' Reset loads the favorite's properties into the existing connection
                            ' object. Connecting is a separate step, done only when the
                            ' auto-connect setting is on.
                            Me.TabManagerMain.ActivePage.RDPRef.Reset(e.FavoriteProperties, False)
                            If Settings.Properties.Favorites_AutoConnect Then
                                Me.TabManagerMain.ActivePage.RDPRef.CallConnect()
                            End If
                        End If
                    End If
                Else
                    ' Reached when the active tab is to be kept, so the favorite goes into a new
                    ' tab in the active pane instead.
                    Me.TabManagerMain.CreateTab(Nothing, False, e.FavoriteProperties, Settings.Properties.Favorites_AutoConnect)
                    Exit Select
                End If

            ' Explicit request to reuse the active tab. It uses the same confirmation rule as the
            ' default case but ignores the new-tab settings.
            Case Favorites.EventArgsLaunchFavorite.RDPOpenWhere.ActiveTab
                If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
                    If Settings.Properties.WarnClosingTab = False OrElse _
                        (Settings.Properties.WarnClosingTab AndAlso Me.TabManagerMain.ActivePage.RDPRef.IsConnected = False OrElse _
                        MessageBox.Show("This tab/window is currently connected to a remote computer. Are you sure you want to disconnect from this session to open the selected favorite?", "Warning: Tab is already connected", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> System.Windows.Forms.DialogResult.No) Then

                        Me.TabManagerMain.ActivePage.RDPRef.Reset(e.FavoriteProperties, False)
                        If Settings.Properties.Favorites_AutoConnect Then
                            Me.TabManagerMain.ActivePage.RDPRef.CallConnect()
                        End If
                    End If
                End If

            Case Favorites.EventArgsLaunchFavorite.RDPOpenWhere.NewTabInActivePane
                Me.TabManagerMain.CreateTab(Nothing, False, e.FavoriteProperties, Settings.Properties.Favorites_AutoConnect)

            Case Favorites.EventArgsLaunchFavorite.RDPOpenWhere.NewPaneToTheRight
                ' The parent group is captured before the new tab is created, so the split is made
                ' relative to the pane that was active when the launch began. No tab is created
                ' when there is no active page in a page group.
                If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then
                    Dim cPageGroup As PageGroup = Me.TabManagerMain.ActivePage.MyParentPageGroup
                    Dim NewPage As Page = Me.TabManagerMain.CreateTab(Nothing, False, e.FavoriteProperties, Settings.Properties.Favorites_AutoConnect, True)
                    cPageGroup.NewTabAndPaneToTheRight(NewPage)
                End If
            Case Favorites.EventArgsLaunchFavorite.RDPOpenWhere.NewPaneToTheLeft
                ' Same capture-then-split pattern, with the new pane on the left.
                If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then
                    Dim cPageGroup As PageGroup = Me.TabManagerMain.ActivePage.MyParentPageGroup
                    Dim NewPage As Page = Me.TabManagerMain.CreateTab(Nothing, False, e.FavoriteProperties, Settings.Properties.Favorites_AutoConnect, True)
                    cPageGroup.NewTabAndPaneToTheLeft(NewPage)
                End If
            Case Favorites.EventArgsLaunchFavorite.RDPOpenWhere.NewPaneAbove
                ' Same capture-then-split pattern, with the new pane above.
                If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then
                    Dim cPageGroup As PageGroup = Me.TabManagerMain.ActivePage.MyParentPageGroup
                    Dim NewPage As Page = Me.TabManagerMain.CreateTab(Nothing, False, e.FavoriteProperties, Settings.Properties.Favorites_AutoConnect, True)
                    cPageGroup.NewTabAndPaneAbove(NewPage)
                End If
            Case Favorites.EventArgsLaunchFavorite.RDPOpenWhere.NewPaneBelow
                ' Same capture-then-split pattern, with the new pane below.
                If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then
                    Dim cPageGroup As PageGroup = Me.TabManagerMain.ActivePage.MyParentPageGroup
                    Dim NewPage As Page = Me.TabManagerMain.CreateTab(Nothing, False, e.FavoriteProperties, Settings.Properties.Favorites_AutoConnect, True)
                    cPageGroup.NewTabAndPaneBelow(NewPage)
                End If
            Case Favorites.EventArgsLaunchFavorite.RDPOpenWhere.Detached
                ' Opens the favorite in a new floating tab rather than in any pane of the main
                ' window.
                Me.TabManagerMain.CreateNewFloatingTab(e.FavoriteProperties, Settings.Properties.Favorites_AutoConnect, True)

        End Select
    End Sub
    ''' <summary>
    ''' Runs after a favorite's context action. When it was started from the keyboard, focus goes
    ''' back to the menu strip with the Favorites item selected, so keyboard navigation can go on
    ''' from there. The tab manager is then repainted.
    ''' </summary>
    Private Sub FavoriteHandler_Context(sender As Object, e As Favorites.EventArgsLaunchFavorite)
        If e.InvokedByKeyboard Then
            Me.MenuStripTop.Focus()
            Me.MenuStripTop.Select()
            Me.FavoritesToolStripMenuItem.Select()
        End If
        Me.TabManagerMain.Refresh()
    End Sub
    ''' <summary>
    ''' The folder version of the context handler, with the same focus handling and repaint.
    ''' </summary>
    Private Sub FolderHandler_Context(sender As Object, e As Favorites.EventArgsLaunchFolder)
        If e.InvokedByKeyboard Then
            Me.MenuStripTop.Focus()
            Me.MenuStripTop.Select()
            Me.FavoritesToolStripMenuItem.Select()
        End If
        Me.TabManagerMain.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Closes the thumbnail chooser first, then opens a blank tab in the active pane. It passes no
    ''' connection properties and False where the favorite launches pass the auto-connect setting.
    ''' </summary>
    Private Sub NewTabInActivePaneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InActivePaneToolStripMenuItem.Click
        Me.CloseThumbnailChooser()
        Me.TabManagerMain.CreateTab(Nothing, False, Nothing, False, False, True)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub AboutRemoteDesktopTabsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutRemoteDesktopTabsToolStripMenuItem.Click

        Dim cRDPversionString As String = ""
        ' Turns the detected client control version into a display label. A value not listed shows
        ' as "Unknown" followed by its number, which string concatenation converts to text.
        Select Case My.Application.RDPVersion
            Case RDPVersionType.AX9 : cRDPversionString = "Client 9"
            Case RDPVersionType.AX8 : cRDPversionString = "Client 8"
            Case RDPVersionType.AX7 : cRDPversionString = "Client 7"
            Case RDPVersionType.AX6 : cRDPversionString = "Client 6"
            Case RDPVersionType.AX5 : cRDPversionString = "Client 5"
            Case RDPVersionType.AX4 : cRDPversionString = "Client 4"
            Case RDPVersionType.AX3 : cRDPversionString = "Client 3"
            Case RDPVersionType.AX2 : cRDPversionString = "Client 2"
            Case Else : cRDPversionString = "Unknown (" & My.Application.RDPVersion & ")"
        End Select

        ' Hands the form the cached and open tab counts and a delegate to the tab manager's
        ' ClearTabCache, so the About form can clear the cache without a reference to the main
        ' window.
        Dim frmAbout As New About(cRDPversionString, NumberOfCachedTabs, NumberOfOpenTabs, New NorveTec.RDTabs.About.ClearTabCacheCallbackDelegate(AddressOf TabManagerMain.ClearTabCache))
        frmAbout.ShowDialog()

    End Sub
    Private Sub FullScreenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FullScreenToolStripMenuItem.Click
        Me.ToggleFullScreen()
    End Sub

    Private Sub CloseActiveTabToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseActiveTabToolStripMenuItem1.Click
        ' Closing goes through the connection object, so the same active page and RDPRef guard
        ' applies. Nothing happens when no tab is active.
        If Me.TabManagerMain.ActivePage IsNot Nothing AndAlso Me.TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
            Me.TabManagerMain.ActivePage.RDPRef.CallClose()
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Try
            ' Starts the compiled help file from the program's install folder with the shell's
            ' default handler. Any failure is shown with the exception message rather than raised.
            Process.Start(My.Application.Info.DirectoryPath & "\RDTabsHelp.chm")
        Catch exc As Exception
            MessageBox.Show("Cannot open RD Tabs Help: " & exc.Message, "RD Tabs Help", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ChangeLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeLogToolStripMenuItem.Click
        Try
            ' Opens the change log text file from the install folder with its default viewer,
            ' using the same error display as Help.
            Process.Start(My.Application.Info.DirectoryPath & "\changelog.txt")
        Catch exc As Exception
            MessageBox.Show("Cannot open RD Tabs Help: " & exc.Message, "RD Tabs Help", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#Region " Tab Management Menu Handlers "

    ''' <summary>
    ''' Rebuilds the Tabs dropdown from scratch each time it opens, so it always lists the pages
    ''' open at that moment, with their current state icons and the active page in bold.
    ''' </summary>
    Private Sub TabsToolStripMenuItem_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles TabsToolStripMenuItem.DropDownOpening

        ' The form's click handler is detached from every old page item first, so items that are
        ' about to be disposed no longer reference this form. GetType Is matches the exact type
        ' only, so subclasses are skipped.
        For Each item As System.Windows.Forms.ToolStripItem In Me.TabsToolStripMenuItem.DropDownItems
            If item.GetType Is GetType(ToolStripMenuItemWithPageRef) Then
                RemoveHandler DirectCast(item, ToolStripMenuItemWithPageRef).Click, AddressOf MenuItemIn_TabsToolStripMenuItem_Click
            End If
        Next
        ' The array's upper bound is Count - 1, so 5 items give indexes 0 to 4, and an empty menu
        ' gives an empty array. Copying before Clear keeps references to items that are no longer
        ' in the collection, so they can still be disposed.
        Dim cOldItems(Me.TabsToolStripMenuItem.DropDownItems.Count - 1) As System.Windows.Forms.ToolStripItem
        Me.TabsToolStripMenuItem.DropDownItems.CopyTo(cOldItems, 0)
        Me.TabsToolStripMenuItem.DropDownItems.Clear()
        ' Clear removes every item. Only page items are disposed, together with the bitmaps they
        ' own; any other item is simply dropped from the menu.
        For Each oldItem As System.Windows.Forms.ToolStripItem In cOldItems
            If oldItem.GetType Is GetType(ToolStripMenuItemWithPageRef) Then
                If oldItem.Image IsNot Nothing Then oldItem.Image.Dispose()
                oldItem.Dispose()
            End If
        Next

        ' One item is added per open page, in the order given by SortedOpenPagesArray.
        For Each cPage As Page In Me.TabManagerMain.SortedOpenPagesArray
            Dim cMenuItem As New ToolStripMenuItemWithPageRef()
            cMenuItem.Text = cPage.Name

            ' The page reference on the item is how the click handler finds which page to act on.
            cMenuItem.PageRef = cPage

            If cPage.RDPRef IsNot Nothing Then
                ' The icon follows the connection state: Connecting uses the static connecting
                ' icon, Connected uses the connected icon, and every other state uses the
                ' disconnected icon.
                Select Case cPage.RDPRef.CurrentConnectionState
                    Case RDPConnectionState.Connecting
                        ' Each icon is resized to _iconSize and turned into a bitmap. Both the
                        ' source and resized icons are disposed by Using, and the bitmap stays
                        ' with the menu item until the next rebuild disposes it.
                        Using cSource As Drawing.Icon = cPage.RDPRef.StaticConnectingIcon, cIcon As New Drawing.Icon(cSource, Me._iconSize)
                            cMenuItem.Image = cIcon.ToBitmap
                        End Using
                    Case RDPConnectionState.Connected
                        Using cSource As Drawing.Icon = cPage.RDPRef.ConnectedIcon, cIcon As New Drawing.Icon(cSource, Me._iconSize)
                            cMenuItem.Image = cIcon.ToBitmap
                        End Using
                    Case Else
                        Using cSource As Drawing.Icon = cPage.RDPRef.DisconnectedIcon, cIcon As New Drawing.Icon(cSource, Me._iconSize)
                            cMenuItem.Image = cIcon.ToBitmap
                        End Using
                End Select
            End If
            ' Only the active page is marked, by setting a bold font on its item.
            If Me.TabManagerMain.IsThisPageActive(cPage) Then
                Try
                    ' The Font constructor throws ArgumentException when the family does not
                    ' support the requested style. The fallbacks are plain sans-serif and then
                    ' monospace at the same point size, so in that case the active item is not
                    ' bold.
                    cMenuItem.Font = New System.Drawing.Font(cMenuItem.Font, Drawing.FontStyle.Bold)
                Catch exc As ArgumentException
                    Try
                        cMenuItem.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, cMenuItem.Font.SizeInPoints)
                    Catch exc2 As ArgumentException
                        cMenuItem.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, cMenuItem.Font.SizeInPoints)
                    End Try
                End Try
            End If
            ' Attached here and detached at the start of the next rebuild, so each item holds
            ' exactly one click subscription while it is alive.
            AddHandler DirectCast(cMenuItem, ToolStripMenuItemWithPageRef).Click, AddressOf MenuItemIn_TabsToolStripMenuItem_Click
            Me.TabsToolStripMenuItem.DropDownItems.Add(cMenuItem)
        Next

    End Sub

#End Region

End Class
