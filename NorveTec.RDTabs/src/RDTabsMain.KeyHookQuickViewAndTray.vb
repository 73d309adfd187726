Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.AppSettings
Imports System.Threading
Imports NorveTec.Windows.InputHook
Imports System.ComponentModel

Partial Public Class RDTabsMain
    Inherits Form
    Implements Display.IDPIAwareWindow

    ''' <summary>
    ''' This holds the most recent update-check thread and is replaced on every tick.
    ''' </summary>
    Private _autoCheckThread As Thread

    Friend WithEvents ToolStripMenuItemConnectionTopLevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerHideEscapeNotify As System.Windows.Forms.Timer
    Friend WithEvents TimerPostLoadOptions As System.Windows.Forms.Timer


#Region "Menu"

    ''' <summary>
    ''' The chooser is closed before the page is activated. Its close handler reactivates the
    ''' pages it remembered, and doing it first lets the chosen page end up active.
    ''' </summary>
    Private Sub MenuItemIn_TabsToolStripMenuItem_Click(sender As Object, e As EventArgs)

        'The following handles the "in tabs" data - Jumps the user to the specified hosted RDP itself.
        If sender.GetType Is GetType(ToolStripMenuItemWithPageRef) Then
            If CType(sender, ToolStripMenuItemWithPageRef).PageRef IsNot Nothing Then
                CloseThumbnailChooser()
                CType(sender, ToolStripMenuItemWithPageRef).PageRef.Focus()
                CType(sender, ToolStripMenuItemWithPageRef).PageRef.SetMeAsActivePage()
                CType(sender, ToolStripMenuItemWithPageRef).PageRef.RaiseSetFocusToMeEvent()
            End If

        End If

    End Sub

    Private Sub RemoteComputerInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoteComputerInformationToolStripMenuItem.Click

        ' The dialog runs modally on its own thread, so the main window keeps processing
        ' input. The thread is a foreground thread by default, so the process stays alive
        ' until the dialog closes. Windows Forms needs it to be a single-threaded apartment.
        Dim CriticalInfoThread As New Thread(AddressOf ThreadRemoteComputerInfoLaunch)
        CriticalInfoThread.SetApartmentState(ApartmentState.STA)
        CriticalInfoThread.Start()

    End Sub

    Private Sub ThreadRemoteComputerInfoLaunch()
        Dim infoDialog As New RemoteComputerInfo.RemoteComputerInfoDialog
        infoDialog.ShowDialog()
        ' ShowDialog leaves the dialog undisposed; disposing it stops its scan and ping threads.
        infoDialog.Dispose()

    End Sub

    ''' <summary>
    ''' Handles the click event of the "Close all tabs and tab panes" menu item.
    ''' </summary>
    Private Sub CloseAllTabsAndTabPanesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseAllTabsAndTabPanesToolStripMenuItem.Click
        TabManagerMain.CloseAllTabs()
    End Sub

    Private Sub InNewPaneToTheRightToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        InNewPaneToTheRightToolStripMenuItem.Click

        If TabManagerMain.ActivePage IsNot Nothing Then
            If TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then _
                TabManagerMain.ActivePage.MyParentPageGroup.NewTabAndPaneToTheRight(Nothing)
        End If
    End Sub

    Private Sub InNewPaneToTheLeftToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
       InNewPaneToTheLeftToolStripMenuItem.Click

        If TabManagerMain.ActivePage IsNot Nothing Then
            If TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then _
                TabManagerMain.ActivePage.MyParentPageGroup.NewTabAndPaneToTheLeft(Nothing)
        End If
    End Sub

    Private Sub InNewPaneAboveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
       InNewPaneAboveToolStripMenuItem.Click

        If TabManagerMain.ActivePage IsNot Nothing Then
            If TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then _
                TabManagerMain.ActivePage.MyParentPageGroup.NewTabAndPaneAbove(Nothing)
        End If
    End Sub

    Private Sub InNewPaneBelowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
       InNewPaneBelowToolStripMenuItem.Click

        If TabManagerMain.ActivePage IsNot Nothing Then
            If TabManagerMain.ActivePage.MyParentPageGroup IsNot Nothing Then _
                TabManagerMain.ActivePage.MyParentPageGroup.NewTabAndPaneBelow(Nothing)
        End If
    End Sub

    Private Sub DetachedFloatingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        DetachedFloatingToolStripMenuItem.Click

        TabManagerMain.CreateNewFloatingTab(Nothing, False, True)

    End Sub

    ' 3.0.1.19: added profile cleanup utility
    ' 3.0.2.95: update for new name
    Private Sub ProfileCleanupUtilityToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        ProfileCleanupUtilityToolStripMenuItem.Click

        Try
            ' The utility is looked for next to the executable first, then under Program
            ' Files. A message is shown only if both starts fail.
            ' Path.Combine keeps the path plain, so the utility finds its .exe.config under Mono too.
            Process.Start(IO.Path.Combine(My.Application.Info.DirectoryPath, "rdprofclean.exe"))

        Catch ex As Exception
            'Try evaluating from Program Files...

            Try
                Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\NorveTec\RD Tabs\rdprofclean.exe")
            Catch ex2 As Exception
                MessageBox.Show("Unable to open the RD Tabs Profile Clean-up Utility (rdprofclean.exe)", "Unable to open", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Handles the "Open Remote Desktop Services Manager" menu item.
    ''' </summary>
    ''' <param name="sender">Sender.</param>
    ''' <param name="e">Event arguments.</param>
    ''' <remarks>
    ''' 3.0.3.155: added to launch RD Tabs elevated so we can run the other UI component
    ''' </remarks>
    Private Sub MicrosoftTerminalServicesManagerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        MicrosoftTerminalServicesManagerToolStripMenuItem.Click

        Dim tProc As New Process
        tProc.StartInfo.FileName = IO.Path.Combine(My.Application.Info.DirectoryPath, "Launch Remote Desktop Services Manager.exe")
        ' The "runas" verb asks the shell to start the launcher elevated. The elevation prompt
        ' appears before the process starts.
        tProc.StartInfo.Verb = "runas"

        Try
            Try
                tProc.Start()
            Catch ex As Win32Exception
                ' 1223 is the Win32 "operation canceled" code, raised when the user declines
                ' the elevation prompt. It is swallowed silently. Any other Win32 error is
                ' rethrown to the outer handler, which shows it.
                If ex.NativeErrorCode = 1223 Then
                    ' SKIP doing anything, user canceled the dialogue
                Else
                    Throw
                End If
            End Try

        Catch ex As Exception
            MessageBox.Show("Cannot start Remote Desktop Services Manager." & "  Details: " & ex.Message, "RD Tabs", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

#Region "Button Events"

    Private Sub ButtonFullScreen_ButtonClicked(sender As Object, e As EventArgs) Handles ButtonFullScreen.ButtonClicked
        ToggleFullScreen()
    End Sub

    Private Sub ButtonQuickView_ButtonClicked(sender As Object, e As EventArgs) Handles ButtonQuickView.ButtonClicked
        ToggleThumbnailChooser()
    End Sub

    Private Sub ButtonCloseApplication_ButtonClicked(sender As Object, e As EventArgs) Handles ButtonCloseApplication.ButtonClicked
        Me.Close()
    End Sub

    Private Sub ButtonMinimize_ButtonClicked(sender As Object, e As EventArgs) Handles ButtonMinimize.ButtonClicked
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub ButtonMenuBar_ButtonClicked(sender As Object, e As EventArgs) Handles ButtonHideMenuBar.ButtonClicked
        If _isMenuHidden = True Then
            StickyHideMenuBar(False)
        Else
            StickyHideMenuBar(True)
        End If
    End Sub

    Private Sub LinkLabelUpdate_ButtonClicked(sender As Object, e As EventArgs) Handles LinkLabelUpdate.Click
        DownloadUpdateLink()
    End Sub

#End Region

#Region "Key Hook"

    'KeyHook Events

    Private Sub InputHook_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles _inputHook.KeyDown
        If _appActive = True Then
            If AppSettings.Settings.Properties.SysKey_UseSysKeys = True Then

                'Check if the user hit the main control key
                If e.KeyData = AppSettings.Settings.Properties.SysKey_FirstKey Then
                    '3.0.1.2:
                    'Added key hook
                    If AppSettings.Settings.Properties.SysKey_ShowNotification = True Then
                        LabelEscapeNotify.ForeColor = Color.MediumSeaGreen
                        LabelEscapeNotify.Visible = True
                        LabelEscapeNotify.Enabled = True
                    End If
                    ' The combination is now armed. KeyDown tells the key-up handler to
                    ' swallow the release, and SubsequentKeyPress stays False until a command
                    ' key follows.
                    _KEYHOOK_SysKey = True
                    _KEYHOOK_KeyDown = True
                    _KEYHOOK_SubsequentKeyPress = False
                    ' The first key is swallowed so it never reaches the remote session.
                    e.Handled = True
                    e.SuppressKeyPress = True

                    If _isMenuHidden = True Then
                        TemporarilyHideMenuBar(False)
                        TimerCheckHover.Start()
                    End If
                    ' Keyboard focus is moved off a connected session's control while the
                    ' combination is active.
                    If TabManagerMain.ActivePage IsNot Nothing AndAlso
                        TabManagerMain.ActivePage.RDPRef IsNot Nothing AndAlso
                        TabManagerMain.ActivePage.RDPRef.IsConnected = True Then
                        FlowLayoutPanelToolbar.Focus()
                    End If
                ElseIf _KEYHOOK_SysKey Then
                    'This means that the system key combination is active, but another key has been hit!
                    'Check if we hit any commands...
                    _KEYHOOK_SubsequentKeyPress = True
                    'This is so we can catch the stupid repeat events of holding the key combo OVER...

                    Select Case e.KeyData
                        ' Commands that clear _KEYHOOK_SysKey end the combination after one
                        ' use. F10, F11, F12, the question/divide key and Snapshot leave it
                        ' set, so they can be repeated while the first key is still held.
                        Case Keys.T
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            ' The T command closes the main and floating quick views, then
                            ' returns focus to the active page.
                            CloseThumbnailChooser()
                            For Each Floater As FloatingPanel In TabManagerMain.FloatingPanels
                                Floater.CloseThumbnailChooser()
                            Next
                            TabManagerMain.FocusToActivePage()

                        Case Keys.F2
                            'Show syskey notifications
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            ' Opening the help is deferred to the timer tick, which stops
                            ' itself so the options dialog opens once.
                            TimerShowSysKeyHelp.Start()

                        Case Keys.F8
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            If TabManagerMain.ActivePage IsNot Nothing AndAlso TabManagerMain.ActivePage.RDPRef IsNot Nothing Then
                                TabManagerMain.ActivePage.RDPRef.CallDisconnect()
                            End If

                        Case Keys.F9
                            _KEYHOOK_SysKey = False
                            e.Handled = True
                            ShowSysKeyNotification()
                            ' In the main panel this toggles the main chooser. In a floating
                            ' panel it toggles that panel's quick view, and it does nothing if
                            ' no floating panel is active.
                            If TabManagerMain.IsPrimaryPanelActivated = True Then
                                'But we must call the toggle thumnail chooser!
                                If ThumbnailChooserMain.Enabled = True Then
                                    CloseThumbnailChooser()
                                Else
                                    ToggleThumbnailChooser()
                                End If
                            Else
                                'The user is in the floating tab manager...
                                Dim _activePanel As FloatingPanel = TabManagerMain.ActiveFloatingTabPanel
                                If _activePanel IsNot Nothing Then
                                    _activePanel.ToggleQuickView()
                                End If
                            End If

                        Case Keys.F10
                            e.Handled = True
                            ShowSysKeyNotification()

                            MenuStripTop.Select()
                            ToolStripMenuItemConnectionTopLevel.Select()
                            ToolStripMenuItemConnectionTopLevel.ShowDropDown()

                        Case Keys.F11
                            e.Handled = True
                            ShowSysKeyNotification()
                            ToggleFullScreen()
                            TabManagerMain.FocusToActivePage()

                        Case Keys.F12
                            e.Handled = True
                            ShowSysKeyNotification()
                            StickyHideMenuBar(Not _isMenuHidden)
                            TabManagerMain.FocusToActivePage()

                        Case Keys.OemMinus, Keys.Subtract
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            TabManagerMain.MoveToPreviousTab()

                        Case Keys.Oemplus, Keys.Add
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            TabManagerMain.MoveToNextTab()

                        Case Keys.PageUp
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            TabManagerMain.MoveToPreviousTabPane()

                        Case Keys.PageDown
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            TabManagerMain.MoveToNextTabPane()

                        Case Keys.OemOpenBrackets
                            ' 3.0.0.66: These six were [ / e / \ / : / ? / F8 - changed to laptop compatible versions
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            TabManagerMain.MoveToPreviousFloatingTab()


                        Case Keys.OemCloseBrackets
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            TabManagerMain.MoveToNextFloatingTab()


                        Case Keys.OemQuestion, Keys.Divide
                            e.Handled = True
                            ShowSysKeyNotification()
                            TabManagerMain.ToggleDetachedDocked()

                        Case Keys.OemPipe
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            MenuStripTop.Select()
                            TabManagerMain.OpenActiveTabContextMenu()

                        Case Keys.Insert
                            e.Handled = True
                            ShowSysKeyNotification()
                            _KEYHOOK_SysKey = False
                            MenuStripTop.Select()
                            TabManagerMain.OpenActiveTabPaneContextMenu()

                        Case Keys.Snapshot
                            'Capture a screenshot from the currently active tab
                            e.Handled = True
                            ShowSysKeyNotification()
                            TabManagerMain.CaptureActiveTabScreenToClipboard()
                            TabManagerMain.FocusToActivePage()

                        ' An unmapped key disarms the combination and hides the label. Handled
                        ' is not set here, so the key is not suppressed by this method.
                        Case Else
                            _KEYHOOK_SysKey = False
                            LabelEscapeNotify.Visible = False
                            LabelEscapeNotify.Enabled = False
                    End Select
                    If e.Handled = True Then
                        e.SuppressKeyPress = True

                        ' After any handled command, every quick view is closed. F9 is
                        ' excluded because it just toggled the quick view itself, and closing
                        ' here would undo that.
                        If e.KeyData <> Keys.F9 Then
                            For Each Floater As FloatingPanel In TabManagerMain.FloatingPanels
                                Floater.CloseThumbnailChooser()
                            Next
                            CloseThumbnailChooser()
                        End If
                    End If
                End If

            Else
                _KEYHOOK_SysKey = False
            End If
        End If

    End Sub

    Private Sub ShowSysKeyNotification()
        'Makes the little black key box on the top right to be visible -  (You can set the delay in the options)
        If AppSettings.Settings.Properties.SysKey_ShowNotification = True Then
            LabelEscapeNotify.ForeColor = Color.Black
            LabelEscapeNotify.Visible = True
            LabelEscapeNotify.Enabled = True
            ' Stop followed by Start restarts the countdown, so each command keeps the label
            ' up for the full delay.
            TimerHideEscapeNotify.Stop()
            ' Timer.Interval throws for values below 1, so this setting must be at least 1 ms.
            TimerHideEscapeNotify.Interval = AppSettings.Settings.Properties.SysKey_HideDelay
            TimerHideEscapeNotify.Start()
        End If
    End Sub

    Private Sub InputHook_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles _inputHook.KeyUp
        If _appActive = True Then
            If e.KeyData = AppSettings.Settings.Properties.SysKey_FirstKey Then
                If AppSettings.Settings.Properties.SysKey_UseSysKeys = True Then
                    'If the system key key-up was "stopped" due to a keydown, make sure that it does not propogate through to the RDP session
                    If _KEYHOOK_KeyDown = True Then
                        e.SuppressKeyPress = True
                        e.Handled = True
                    End If

                    'Reset the keyhook
                    If _KEYHOOK_SysKey = True AndAlso _KEYHOOK_SubsequentKeyPress = False Then
                        ' The label is hidden on release only if no command followed. After a
                        ' command, TimerHideEscapeNotify hides it once the flag below is
                        ' cleared.
                        LabelEscapeNotify.Visible = False
                        LabelEscapeNotify.Enabled = False
                    End If
                End If
                ' The flag is cleared on release of the first key even when system keys are
                ' turned off.
                _KEYHOOK_SysKey = False
            End If
        End If

    End Sub

    Public Sub InputHook_OnMouseActivity(sender As Object, e As HandledMouseEventArgs) Handles _inputHook.OnMouseActivity
        'Pass mouse wheel movement on to the tab manager while the application is active
        If ActiveForm IsNot Nothing AndAlso e.Delta <> 0 Then
            e.Handled = TabManagerMain.InformMouseWheel(e.Delta, MousePosition)
        End If
    End Sub
#End Region

#Region "Quick Tabs"

#Region "Thumbnail Chooser"
    ''' <summary>
    ''' ThumbnailChooserMain.Enabled doubles as the "chooser open" state. This method opens it
    ''' when disabled and closes it otherwise.
    ''' </summary>
    Private Sub ToggleThumbnailChooser()
        'First, we must check if the enabled state of the chooser is true.  If so, the same key closes the form...
        If ThumbnailChooserMain.Enabled = False Then
            'Now, set the main control to be disabled, and make the form visible.
            TabManagerMain.Enabled = False

            'Set the form to be the correct size, then position it in the correct spot since it changes size based on user settings.
            ThumbnailChooserMain.ThumbnailSize = New Size(AppSettings.Settings.Properties.TabSelector_ThumbnailWidth, AppSettings.Settings.Properties.TabSelector_ThumbnailHeight)

            'Clear the control
            ThumbnailChooserMain.Clear()

            'Enable the control
            ThumbnailChooserMain.Enabled = True
            ThumbnailChooserMain.Visible = True
            ThumbnailChooserMain.BringToFront()
            ThumbnailChooserMain.ShowLoading()
            ThumbnailChooserMain.Focus()

            ' Pumping messages here lets the loading indicator paint before the thumbnails are
            ' built.
            Application.DoEvents()

            'Now we must create a list of the pages we wish to display from the tab control.  We ask the tab control to give us a list
            'so that it hand-picks the most recently used tabs.

            'Now, we must add all of the tabs into the user control...

            _activePagesThumbnail.Clear()

            Dim ThumbnailCollection As New List(Of QuickView.ThumbnailChooser.QuickViewPage)

            ' Only pages with an RDP session get a thumbnail. Pages inside a group are
            ' deactivated and remembered so the close handler can reactivate each one.
            For Each _Page As TabPanel.Page In TabManagerMain.SortedOpenPagesInThisPanelArray
                If _Page.RDPRef IsNot Nothing Then

                    'I must take note that if a solitary page is being maximized, and that page is detached, the quick view will not show everything correctly...
                    'So what I am going to do is take all of the pages that are and are not visible, show them "offscreen" and put them in the active pages thumbnail list so 
                    'handlers are run correctly...

                    If _Page.Parent IsNot Nothing AndAlso _Page.MyParentPageGroup IsNot Nothing Then
                        'Here, we know the page is at least part of this system.
                        _Page.MyParentPageGroup.ActivePage = Nothing
                        'Now, we know to restore it - so remember the page...
                        _activePagesThumbnail.Add(_Page)
                    End If

                    'Create a thumbnail from the page: note that the page handles the thumbnail creation and caching for UI speed.
                    Dim PageThumbnail As New QuickView.ThumbnailChooser.QuickViewPage(_Page, TabManagerMain.IsThisPageActive(_Page))
                    ThumbnailCollection.Add(PageThumbnail)
                End If
            Next

            ThumbnailChooserMain.AddThumbnails(ThumbnailCollection)
            ThumbnailChooserMain.HideLoading()
            ThumbnailChooserMain.Focus()
            ' 3.0.0.67: Add logic so the select is set first, then it's highlighted.  The selection index should be the same as the active item, which is at zeroth
            ' Otherwise it causes a painted double because the keyboard highlight is at the active item (eg, zeroth) and at the selectedindex is at zeroth unless something else was highlighted the previous time...

            If AppSettings.Settings.Properties.TabSelector_AutoSelectActiveTab = True Then
                ' The keyboard selection is placed first and highlighted after. This avoids a
                ' second highlight drawn at the previous selection.
                ThumbnailChooserMain.SetKeyboardSelectedItemToActiveItem()
            End If

            If AppSettings.Settings.Properties.TabSelector_AlwaysHighlightKeyboardFocus = True Then
                If AppSettings.Settings.Properties.TabSelector_AutoSelectActiveTab = False Then
                    ThumbnailChooserMain.SetKeyboardSelectedItemToZerothItem()
                End If
                ThumbnailChooserMain.ChangeKeyboardSelectedItemHighlight(True)
            End If

        Else
            'And re-focus on the active tab!

            CloseThumbnailChooser()

        End If

    End Sub

    ''' <summary>
    ''' This undoes everything the open path changed: it hides the chooser, reactivates the
    ''' remembered pages, and re-enables and raises the tab manager.
    ''' </summary>
    Private Sub ThumbnailChooserMain_Closing(sender As Object, e As EventArgs) Handles ThumbnailChooserMain.Closing

        ThumbnailChooserMain.Enabled = False
        ThumbnailChooserMain.Visible = False

        For Each tPage As TabPanel.Page In _activePagesThumbnail
            tPage.Focus()
            tPage.SetMeAsActivePage()
            tPage.RaiseSetFocusToMeEvent()
        Next

        ' The list is cleared so a later close doesn't reactivate the same pages again.
        _activePagesThumbnail.Clear()

        TabManagerMain.Enabled = True
        ' 2.00.1215.72: Put this line below the "tabmanager.enabled" code because this graphical glitch occurs when control is re-enabled.
        TabManagerMain.BringToFront()

        ' 3.0.1.27: There was an error here - "RunPostFocusChange" was not properly worked into the active show code around here in the thumbnail chooser close (esc)
        TabManagerMain.FocusToActivePage()

    End Sub

    Private Sub ThumbnailChooserMain_ThumbnailClicked(sender As Object, e As EventArgs) Handles ThumbnailChooserMain.ThumbnailClicked

        'Before we do anything, we must make sure that we are clicking on the REAL thumbnail and NOT just the polygon filling the default image when loading...
        If sender.GetType Is GetType(QuickView.ThumbnailItem) Then
            Dim tPage As Object = CType(sender, QuickView.ThumbnailItem).GetPage
            If tPage.GetType Is GetType(TabPanel.Page) Then

                'When we click the tab, we must close the thumbnail chooser and focus, then move to the new tab.  New code 2/15/2011 to make sure that this works correctly,
                'as the thumbnails are clsoe to the dimensions of the regular full-fledged RDP sessions...
                CloseThumbnailChooser()
                ' The chooser was closed first, so its restore of remembered pages can't
                ' override the clicked page.
                CType(tPage, TabPanel.Page).Focus()
                CType(tPage, TabPanel.Page).SetMeAsActivePage()
                CType(tPage, TabPanel.Page).RaiseSetFocusToMeEvent()

                'Everything is handled automatically.  Yay!
            End If

        End If
    End Sub

    Private Sub CloseThumbnailChooser()

        ' Closing is a no-op when the chooser is not open. This makes the many calls from the
        ' key hook and menus harmless.
        If ThumbnailChooserMain.Enabled = True Then
            ThumbnailChooserMain.Clear()
            ThumbnailChooserMain_Closing(Me, EventArgs.Empty)
        End If

    End Sub
#End Region

#End Region

#Region "Timer Events"

    Private Sub TimerShowSysKeyHelp_Tick(sender As Object, e As EventArgs) Handles TimerShowSysKeyHelp.Tick

        TimerShowSysKeyHelp.Stop()
        Dim tOptions As New Options
        tOptions.ShowCurrentSysKeys()

    End Sub

    Private Sub TimerDetectLatestRDP_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerDetectLatestRDP.Tick

        ' The timer keeps polling until a version has been detected. It stops first, so the
        ' warning below is shown at most once.
        If My.Application.RDPVersion <> RDPVersionType.NotAvailable Then
            TimerDetectLatestRDP.Stop()

            If My.Application.RDPVersion < RDPVersionType.AX5 Then
                MessageBox.Show("RD Tabs detected that the latest version of Microsoft's Remote Desktop Client is either not installed or may not be registered correctly on your computer.  Some RD Tabs features may not be available or may not work correctly as a result!  To fix this, simply ""repair"" the RD Tabs installation in Add/Remove Programs (Windows XP) or Programs and Features (Windows Vista).", "Older version of RDP detected", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If

    End Sub

    Private Sub TimerAutoCheck_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerAutoCheck.Tick

        Try
            'This is ONLY RUN if we need to recall an automatic update pass.
            If AppSettings.Settings.Properties.AutoUpdateRecheckDelay > 0 Then
                Try
                    ' The setting is in hours and Interval is in milliseconds. For example, 12
                    ' hours gives 12 * 60 * 60 * 1000 = 43,200,000 ms. If the product
                    ' overflows or the timer rejects the value, the catch below falls back to
                    ' 12 hours.
                    TimerAutoCheck.Interval = AppSettings.Settings.Properties.AutoUpdateRecheckDelay * 60 * 60 * 1000
                Catch x As Exception
                    'Something wrong - default interval of 12 hours
                    TimerAutoCheck.Interval = 12 * 60 * 60 * 1000
                End Try
            Else
                ' A zero or negative delay stops further ticks, but this tick still runs one
                ' check below.
                TimerAutoCheck.Stop()
            End If

            'Add the code for a thread to pick up
            _autoCheckThread = New Thread(AddressOf AutoCheckThread)
            ' Each tick replaces the field with a new thread. The check runs at lowest
            ' priority so it doesn't compete with the sessions.
            _autoCheckThread.Priority = ThreadPriority.Lowest
            _autoCheckThread.IsBackground = True
            _autoCheckThread.Start()

        Catch
            'Ignore errors at this point - it is unlikely that they would occur
        End Try


    End Sub

    Private Sub TimerHideEscapeNotify_Tick(sender As Object, e As EventArgs) Handles TimerHideEscapeNotify.Tick

        TimerHideEscapeNotify.Stop()

        ' Green marks the combination as held, and black marks a command just run. While the
        ' key is still held, the label is rechecked every 15 ms instead of being hidden.
        LabelEscapeNotify.ForeColor = Color.MediumSeaGreen
        If _KEYHOOK_SysKey = True AndAlso AppSettings.Settings.Properties.SysKey_ShowNotification = True Then
            TimerHideEscapeNotify.Interval = 15
            TimerHideEscapeNotify.Start()
        Else
            LabelEscapeNotify.Visible = False
            LabelEscapeNotify.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Handles the post-load (three second) tick.
    ''' </summary>
    ''' <param name="sender">Sender/</param>
    ''' <param name="e">Event arguments.</param>
    ''' <remarks>
    ''' 3.0.3.3: re-calculates DPI settings - to address some rare issues with Windows RDP sessions not sizing unless connectinos are closed
    ''' </remarks>
    Private Sub TimerPostLoadOptions_Tick(sender As Object, e As EventArgs) Handles TimerPostLoadOptions.Tick

        ' The timer is stopped before DoEvents is pumped below, so a second tick can't
        ' re-enter this method. The post-load work runs only once.
        Me.TimerPostLoadOptions.Stop()

        UpdateAllGraphics()


        Dim TimerLoadCount As Integer = 0
        ' Each step appends a line here. On failure the whole log is folded into the rethrown
        ' exception.
        Dim LoadException As New AppSettings.DebugLog.ExceptionLogBuilder

        Try
            LoadException.AppendLine("TimerPostLoadOptions_Tick: METHOD ENTERED AND TIMER STOPPED.")
            Application.DoEvents()
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Invoked ""DoEvents"" to make sure other modules are fully initialized.")

            'Sometimes it needs to wait for RDP control initialization.  Once every 50 ms, it will exit if it looks like it is loaded.
            'This is to stop a hang in case an error occurs and the tab control does not get initialized.  It will always exit if there is a larger initialization problem.
            'It will perform these checks for 60 seconds max before it exits, so it's unlikely it will timeout if the system is running really slow.
            While TabManagerMain Is Nothing AndAlso TimerLoadCount < 1200
                If TimerLoadCount = 0 Then LoadException.AppendLine("TimerPostLoadOptions_Tick: Tab Manager is not yet initialized, re-invoking DoEvents in a loop and pausing timer thread.")
                Thread.Sleep(50)
                Application.DoEvents()
                TimerLoadCount += 1
            End While

            'Good, we are now loaded!!!  Now, first we must make sure that the tab control was properly initialized.  This is a major source of errors.

            If TabManagerMain IsNot Nothing Then
                LoadException.AppendLine("TimerPostLoadOptions_Tick: Tab Manager is initailized.")
            Else
                ' The reported time is polls * 50. After a full wait that is 1200 * 50 = 60000
                ' ms.
                Throw New Exception("Tab Manager did not initialize after " & TimerLoadCount * 50 & "ms.  System may be low on resources.")
            End If

            ' The chooser starts closed, which matches the Enabled-as-open-state rule used by
            ' ToggleThumbnailChooser.
            ThumbnailChooserMain.Enabled = False
            ThumbnailChooserMain.Visible = False
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Thumbnail Chooser initialized.")

            TabManagerMain.Enabled = True
            TabManagerMain.BringToFront()
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Tab control moved to front of z-order.")

            'Maximizing always occurs on load.  I put it here instead of start event since loading form makes task bar as well, so you do not see the trough of the tab bar...
            'This allows the control to set the correct sizes and offsets first before starting to show
            If AppSettings.Settings.Properties.WindowFullScreen = True Then
                LoadException.AppendLine("TimerPostLoadOptions_Tick: Attempting to enter full screen mode.")
                ' Full screen is entered only after the tab manager is enabled and in front.
                FullScreen(True)
                LoadException.AppendLine("TimerPostLoadOptions_Tick: Entered full screen mode.")
            End If
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Default full screen mode selected.")

            If Me.DesignMode = False Then
                ' An empty list gets one blank tab at the root. A populated list skips it,
                ' because the loop below opens a tab for each buffered connection instead.
                If _defaultConnections IsNot Nothing AndAlso _defaultConnections.Count <= 0 Then
                    'Don't create a connection if the list is populated from the Options dialog...
                    TabManagerMain.CreateTabAtRoot()
                    LoadException.AppendLine("TimerPostLoadOptions_Tick: Design mode not enabled; default tab created.")
                Else
                    LoadException.AppendLine("TimerPostLoadOptions_Tick: Design mode not enabled; tabs buffered for open-on-start.")
                End If

            Else
                LoadException.AppendLine("TimerPostLoadOptions_Tick: DESIGN MODE DETECTED: No default tab created.")
            End If
            Dim c As Integer = 0

            ' Each buffered connection gets its own tab. _autoStartDefaultConnections decides
            ' whether it connects at once.
            For Each rvFoundProp As ConnectionProperties.RDPConnectionProperties In _defaultConnections
                LoadException.AppendLine("TimerPostLoadOptions_Tick: Starting looking for default connections.")
                c += 1
                'Create a tab with the custom settings and then start the default connection
                TabManagerMain.CreateTab(Nothing, True, rvFoundProp, _autoStartDefaultConnections, False, False)
                LoadException.AppendLine("TimerPostLoadOptions_Tick: Opening default connection (" & c.ToString & ").")
            Next

            LoadException.AppendLine("TimerPostLoadOptions_Tick: Finished opening default connections, if any. Total: " & c.ToString & ".")
            '1.96.0809.328:
            ' Added Code to pre-populate tabs
            ' This is to prevent a "redraw" from happening later and causing the form to bring itself to top when clicking on a connection and favorite

            TabsToolStripMenuItem_DropDownOpening(Me, EventArgs.Empty)
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Finished pre-populating ""tabs"" menu.")
            Me.Activate()
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Activated main form to bring it into view.")

            Me.Focus()
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Set input focus to main form.")

            ' This flag is only reached once tabs, menus and focus are set up. An exception
            ' above leaves it False.
            _isLoaded = True
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Loading flag set.")

            If _showConsoleAfterLoading = True Then
                'NEW - 2.00.1044.214:
                LoadException.AppendLine("TimerPostLoadOptions_Tick: Showing console window after loading.")
                ShowConsoleWindow()
            Else
                LoadException.AppendLine("TimerPostLoadOptions_Tick: Console window will not be shown.")
            End If

            'We must check for an error to display in the app-set...

            Dim ErrorMessage As String = ""
            If Settings.InitialErrorLoading = True Then
                ErrorMessage &= "- Main application settings from "
                ' Date.MinValue means no load date is known, so the older-version wording is
                ' used.
                If Settings.LoadedConfigDate > Date.MinValue Then
                    ErrorMessage &= Settings.LoadedConfigDate.ToShortDateString & " " & Settings.LoadedConfigDate.ToShortTimeString & vbCrLf
                Else
                    ErrorMessage &= "previous version" & vbCrLf
                End If
            End If

            If AppSettings.Favorites.InitialErrorLoading = True Then
                ErrorMessage &= "- Favorites from "
                If AppSettings.Favorites.LoadedConfigDate > Date.MinValue Then
                    ErrorMessage &= AppSettings.Favorites.LoadedConfigDate.ToShortDateString & " " & AppSettings.Favorites.LoadedConfigDate.ToShortTimeString & vbCrLf
                Else
                    ErrorMessage &= "previous version" & vbCrLf
                End If

            End If

            If PersistentStorage.InitialErrorLoading = True Then
                ErrorMessage &= "- Script persistent storage from " & vbCrLf
                If PersistentStorage.LoadedConfigDate > Date.MinValue Then
                    ErrorMessage &= PersistentStorage.LoadedConfigDate.ToShortDateString & " " & PersistentStorage.LoadedConfigDate.ToShortTimeString & vbCrLf
                Else
                    ErrorMessage &= "previous version" & vbCrLf

                End If
            End If

            ' The dialog appears only if at least one of the three stores reported a loading
            ' error.
            If ErrorMessage.Length > 0 Then
                Dim err As New ConfigErrorDialog With {.ConfigItemsString = ErrorMessage}
                err.ShowDialog()

                LoadException.AppendLine("TimerPostLoadOptions_Tick: Config file error list: " & vbCrLf & ErrorMessage)


            End If

            'That should be the end of the tasks...
            LoadException.AppendLine("TimerPostLoadOptions_Tick: Finished initialization.")

        Catch ex As Exception

            ' Any failure is rethrown with the breadcrumb log as the message and the original
            ' error as the inner exception. The last logged step shows how far loading got.
            Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & vbCrLf & LoadException.ToString, ex)

        End Try

    End Sub

#End Region

#Region "NotifyIcon"

    ' 3.0.1.8: fixed notifyicon menus (for linking two items with the same handler, have to add the "handles" operator

    Private Sub NIRemoteComputerInformationToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles NIRemoteComputerInformationToolStripMenuItem1.Click
        ' 3.0.1.15: reworked notifyicon system menu
        NotifyIconOpen()

        ' The tray item restores the window first, then reuses the main menu's handler.
        RemoteComputerInformationToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub NIOptionsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles NIOptionsToolStripMenuItem1.Click
        ' 3.0.1.15: reworked notifyicon system menu
        NotifyIconOpen()

        ' The tray item restores the window first, then reuses the main menu's handler.
        OptionsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub NIShowRDTabsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NIShowRDTabsToolStripMenuItem.Click
        NotifyIconOpen()
    End Sub

    Private Sub NIToggleFullScreenStripMenuItem_Click(sender As Object, e As EventArgs) Handles NIToggleFullScreenStripMenuItem.Click
        ToggleFullScreen()
    End Sub

    Private Sub NINotifyIconRDTabs_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NotifyIconRDTabs.MouseDoubleClick
        NotifyIconOpen()

    End Sub


#End Region

End Class
