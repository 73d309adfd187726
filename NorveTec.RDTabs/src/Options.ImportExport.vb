' Moves application settings between the stored settings object and the Options dialog's controls,
' and handles the dialog's import button, help links and hook confirmation prompts.
' ImportSettingsToDialog copies each stored property into its control, and ExportSettingsToFile
' copies the controls back into AppSettings.Settings.Properties and AppSettings.DPIMode. The
' enabled state of ButtonApply acts as the pending-changes flag, so an import is refused while it
' is on. After an import the dialog is refreshed from the stored settings, those settings are
' saved, and Apply is switched off. Numeric values are loaded through SetNumericUpDownValue, which
' clamps them to each control's range.
Imports AW = NorveTec
Imports System.Windows.Forms
Imports NorveTec.RDTabs.RDPControls

Partial Public Class Options
    Inherits Form

    ''' <summary>
    ''' ButtonApply being enabled means there are edits not yet applied. ImportSettingsToDialog
    ''' overwrites every control from the stored settings, so importing at this point would silently
    ''' throw those edits away; the user must first apply or discard them.
    ''' </summary>
    Private Sub ButtonImport_Click(sender As Object, e As EventArgs) Handles ButtonImport.Click
        If ButtonApply.Enabled Then
            MessageBox.Show(
                "You have made changes to the settings and have not yet applied them.  You must apply or discard " &
                "all outstanding changes before importing settings from a file.",
                "Cannot import",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error)
        Else
            ' The controls are refreshed from AppSettings only after the import call returns, so
            ' they show the settings as they stand at that point rather than the values from
            ' before the import.
            SettingsImport.ImportDialog()
            ImportSettingsToDialog()
            ' Saving comes after ImportSettingsToDialog because that routine can rewrite the
            ' favorites new-tab exception flags in the stored properties, and the saved state
            ' should include that change.
            AppSettings.Settings.Save()
            ' Disabled last, once every control has been assigned, so the dialog finishes with no
            ' pending changes marked.
            ButtonApply.Enabled = False
        End If
    End Sub 'ButtonImport_Click

    ''' <summary>
    ''' Shows an explanation only and changes no state; the checkbox it describes is read and
    ''' written through AppSettings.DPIMode, not through Settings.Properties.
    ''' </summary>
    Private Sub LinkLabelDPIModeInfo_LinkClicked(sender As Object,
                                                 e As LinkLabelLinkClickedEventArgs) _
    Handles LinkLabelDPIMode.LinkClicked
        MessageBox.Show(
            "At DPI modes higher than 100%, when this is checked, RD Tabs will natively use the full resolution " &
            "available to it, so none of the graphics will be upscaled.  If this is not checked, RD Tabs will let " &
            "Windows upscale the graphics.  This may be useful to disable if you have a very high resolution monitor " &
            "and the graphics in your remote connections appear too small.  If it is unchecked, graphics may appear " &
            "blurry or blocky since graphics will be upscaled by Windows.  " &
            "NOTE: This setting per-machine, per-user specific and is not exported or imported with the rest of the settings.",
            "Use full native resolution of screen",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
    End Sub 'LinkLabelDPIModeInfo_LinkClicked

    ''' <summary>
    ''' Help text only; the setting it explains is the EnableKeyboardHook property tied to
    ''' CheckBoxEnableLowLevelKeyboardHook.
    ''' </summary>
    Private Sub LinkLabelKeyboardHookInfo_LinkClicked(sender As Object,
                                                      e As LinkLabelLinkClickedEventArgs) _
    Handles LinkLabelKeyboardHookInfo.LinkClicked
        MessageBox.Show(
            "Low-level input hooking is a way for an application to examine all input from the mouse and keyboard " &
            "before it is dispatched to applications.  Generally, multiple applications examining the low-level input " &
            "causes no problems, but occasionally there are conflicts." & vbCrLf & vbCrLf &
            "If you are noticing strange behavior when typing on your computer, you can disable the keyboard hook to " &
            "see if it is the culprit.  The low-level keyboard hook is REQUIRED for the System Key Shortcut feature. " &
            " Changing this setting requires a restart of RD Tabs.",
            "Low-level input hook",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
    End Sub 'LinkLabelKeyboardHookInfo_LinkClicked

    ''' <summary>
    ''' Help text only; the setting it explains is the EnableMouseHook property tied to
    ''' CheckBoxEnableLowLevelMouseHook.
    ''' </summary>
    Private Sub LinkLabelMouseHookInfo_LinkClicked(sender As Object,
                                                   e As LinkLabelLinkClickedEventArgs) _
    Handles LinkLabelMouseHookInfo.LinkClicked
        MessageBox.Show(
            "Application input hooking is a way for an application to examine all input directed to any form hosted " &
            "by the application for mouse and keyboard events before they are dispatched to the target control.  " &
            "Generally, examining the input causes no problems, but occasionally there are conflicts." & vbCrLf & vbCrLf &
            "If you are noticing strange behavior when using your mouse, you can disable the mouse hook to see if it " &
            "is the culprit.  The application mouse hook is REQUIRED if you want to be able to scroll the tab title " &
            "bar using your mouse wheel.  Changing this setting requires a restart of RD Tabs.",
            "Application input hook",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
    End Sub 'LinkLabelMouseHookInfo_LinkClicked

    ''' <summary>
    ''' Help text only; the matching checkbox maps to the CacheConnectionProperties property.
    ''' </summary>
    Private Sub LinkLabelCacheConnectionProperties_LinkClicked(sender As Object,
                                                               e As LinkLabelLinkClickedEventArgs) _
    Handles LinkLabelCacheConnectionProperties.LinkClicked
        MessageBox.Show(
            "By default, RD Tabs runs the Remote Desktop Protocol in ""Public Mode"" which prevents Windows from " &
            "caching various parameters, such as username and domain name.  This " &
            "is done as a security measure to prevent unintended information disclosure.  When ""Public Mode"" is " &
            "turned off, if you connect to a server you have previously connected to, the username and domain name " &
            "will be ""remembered"" and a third party could use that to aid in an attack.  However, ""Public Mode"" " &
            "also changes the behavior of the warning boxes that RDP displays.  For example, running in public mode " &
            "does not let you specify that you do not want to receive a certificate warning from an untrusted root " &
            "authority.  If you wish to disable ""Public Mode"" and enable all these RDP features, check this box.",
            "Cache connection properties",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
    End Sub 'LinkLabelCacheConnectionProperties_LinkClicked

    ''' <summary>
    ''' Keeps the hook warning label in step with the checkbox. The label is shown whenever the
    ''' keyboard hook is unchecked. WinForms raises CheckedChanged for changes made in code as well
    ''' as by the user, so this also runs during ImportSettingsToDialog when the value actually
    ''' changes.
    ''' </summary>
    Private Sub CheckBoxEnableLowLevelKeyboardHook_CheckedChanged(sender As Object, e As EventArgs) _
    Handles CheckBoxEnableLowLevelKeyboardHook.CheckedChanged
        LabelHookWarning.Visible = Not CheckBoxEnableLowLevelKeyboardHook.Checked
    End Sub 'CheckBoxEnableLowLevelKeyboardHook_CheckedChanged

    ''' <summary>
    ''' Click is used rather than CheckedChanged so the prompt appears only for a user click, not
    ''' when ImportSettingsToDialog sets the box in code. With the default AutoCheck, Checked
    ''' already holds the new state when Click is raised, so Not Checked means the user has just
    ''' cleared it.
    ''' </summary>
    Private Sub CheckBoxEnableLowLevelKeyboardHook_Click(sender As Object, e As EventArgs) _
    Handles CheckBoxEnableLowLevelKeyboardHook.Click
        If Not CheckBoxEnableLowLevelKeyboardHook.Checked Then
            If MessageBox.Show(
                "Disabling the low-level keyboard input hook will prevent the System Key Shortcut feature from working." &
                " Are you sure you want to continue?",
                "Are you sure",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question) = DialogResult.No Then
                ' Answering No restores the check. That raises CheckedChanged, which hides the
                ' warning label again, but it does not raise Click, so the prompt does not repeat.
                CheckBoxEnableLowLevelKeyboardHook.Checked = True
            End If
        End If
    End Sub 'CheckBoxEnableLowLevelKeyboardHook_Click

    ''' <summary>
    ''' Same confirm-or-revert pattern as the keyboard hook. The mouse hook has no warning label, so
    ''' only this Click handler is involved.
    ''' </summary>
    Private Sub CheckBoxEnableLowLevelMouseHook_Click(sender As Object, e As EventArgs) _
    Handles CheckBoxEnableLowLevelMouseHook.Click
        If Not CheckBoxEnableLowLevelMouseHook.Checked Then
            If MessageBox.Show(
                "Disabling the application mouse input hook will prevent RD Tabs from being able to scroll through " &
                "the tab title list using the scroll wheel. Are you sure you want to continue?",
                "Are you sure",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question) = DialogResult.No Then
                CheckBoxEnableLowLevelMouseHook.Checked = True
            End If
        End If
    End Sub 'CheckBoxEnableLowLevelMouseHook_Click

    ''' <summary>
    ''' Help text only; the matching checkbox maps to the UseMicrosoftAutoReconnector property.
    ''' </summary>
    Private Sub LinkLabelMicrosoftReconnectMoreInfo_LinkClicked(sender As Object,
                                                                e As LinkLabelLinkClickedEventArgs) _
    Handles LinkLabelMicrosoftReconnectMoreInfo.LinkClicked
        MessageBox.Show(
            "This option gives you the choice between using RD Tabs' auto-reconnector (same behavior as RD Tabs 2.1) or " &
            "Microsoft's auto-reconnector (same behavior as the standard Remote Desktop application)." & vbCrLf & vbCrLf &
            "Microsoft's built-in auto-reconnector will only make 20 reconnection attempts with a 5 second pause " &
            "inbetween each attempt.  RD Tab's auto-reconnector has more flexible timing settings.  However, " &
            "Microsoft's has the ability to preserve connection state during network interruption, so there would be " &
            "no need to re-enter your username and password upon reconnection.  RD Tabs can only support auto-logon " &
            "in this scenario if your username and password are entered in the Remote Desktop Connection Properties " &
            "dialog before connecting." & vbCrLf & vbCrLf &
            "Note that this setting will only affect new connections from this point forward.  Connections that are " &
            "currently established will not use the new settings unless you disconnect and reconnect manually.",
            "Auto-Reconnector Choice",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information)
    End Sub

#Region "Shared Procedures"

    ''' <summary>
    ''' Loads every control from the stored settings and so discards any unapplied edits in the
    ''' dialog. It is not purely a read: for the favorites new-tab options it also rewrites
    ''' exception flags in AppSettings.Settings.Properties so they agree with the radio button that
    ''' is shown. UpdateEnabledItems runs last, once every control holds its final value.
    ''' </summary>
    Private Sub ImportSettingsToDialog()
        CheckBoxShowInTaskBar.Checked = AppSettings.Settings.Properties.ShowInTaskBar
        CheckBoxShowIconInTaskTray.Checked = AppSettings.Settings.Properties.ShowIconInTaskTray
        ' The checkbox is checked only when the mode is System. ExportSettingsToFile writes an
        ' unchecked box back as Override, so any mode other than System comes back as Override
        ' after a load and save.
        CheckBoxDPIMode.Checked = AppSettings.DPIMode.Mode = AppSettings.DPIMode.DPIModeEnum.System
        CheckBoxMenuBarRequiresClick.Checked = AppSettings.Settings.Properties.HiddenMenuBarRequiesClickToReturn
        CheckBoxHideMenuBar.Checked = AppSettings.Settings.Properties.FullScreenHideMenuBar
        CheckBoxEnableLowLevelKeyboardHook.Checked = AppSettings.Settings.Properties.EnableKeyboardHook
        CheckBoxEnableLowLevelMouseHook.Checked = AppSettings.Settings.Properties.EnableMouseHook
        CheckBoxInlineAutoComplete.Checked = AppSettings.Settings.Properties.InlineAutocomplete
        CheckBoxDisableSplashScreen.Checked = AppSettings.Settings.Properties.HideSplashScreen
        CheckBoxAutoUpdate.Checked = AppSettings.Settings.Properties.AutoUpdateCheck
        CheckBoxShowConsoleOnOutput.Checked = AppSettings.Settings.Properties.AutomaticallyShowConsoleWindowOnOutput
        CheckBoxCacheConnectionProperties.Checked = AppSettings.Settings.Properties.CacheConnectionProperties
        CheckBoxRemoveFromMRUOnFailure.Checked = AppSettings.Settings.Properties.RemoveServerFromMRUOnFailure
        ' CDec matches the Decimal type of NumericUpDown.Value. The helper clamps the value, so a
        ' stored length outside the control's Minimum to Maximum range is shown at the nearest
        ' bound instead of throwing.
        SetNumericUpDownValue(NumericUpDownMRUServers, CDec(AppSettings.Settings.Properties.MRULength))
        SetNumericUpDownValue(NumericUpDownRedialPause, CDec(AppSettings.Settings.Properties.RedialPauseInSeconds))
        SetNumericUpDownValue(NumericUpDownRedialTimes, CDec(AppSettings.Settings.Properties.RedialRetryMax))
        SetNumericUpDownValue(
            NumericUpDownReconnectionAttemptSeconds,
            CDec(AppSettings.Settings.Properties.ReconnectionPauseInSeconds))
        SetNumericUpDownValue(
            NumericUpDownReconnectionAttempts,
            CDec(AppSettings.Settings.Properties.ReconnectionRetryMax))
        CheckBoxUseMicrosoftReconnect.Checked = AppSettings.Settings.Properties.UseMicrosoftAutoReconnector
        CheckBoxStealFocus.Checked = AppSettings.Settings.Properties.StealFocusAfterSuccessfullyConnecting
        CheckBoxFavoriteOnStartup.Checked = AppSettings.Settings.Properties.Favorites_AppStartEnabled
        TextBoxStartupFolder.Text = AppSettings.Settings.Properties.Favorites_AppStartFolder
        TextBoxStartupFavorite.Text = AppSettings.Settings.Properties.Favorites_AppStartFavorite
        CheckBoxAppStartAutomaticallyConnect.Checked = AppSettings.Settings.Properties.Favorites_AppStartAutoConnect
        CheckBoxFavoritesAutoConnect.Checked = AppSettings.Settings.Properties.Favorites_AutoConnect

        ' Three stored booleans map onto four radio buttons. OpenInNewTab False selects the
        ' current-tab button. True with NeverConnected selects the never-connected button. True
        ' with only NotConnected selects the not-connected button. True with neither selects
        ' always-new-tab. NeverConnected wins when both exception flags are set. For example,
        ' True/True/True shows the never-connected button and clears NotConnected in the stored
        ' properties.
        If AppSettings.Settings.Properties.Favorites_OpenInNewTab Then
            If AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected Then
                ' Each branch sets all four buttons explicitly, so the result does not depend on
                ' which button was checked before.
                RadioButtonAlwaysOpenCurrentTab.Checked = False
                RadioButtonAlwaysOpenNewTab.Checked = False
                RadioButtonOpenNeverConnected.Checked = True
                RadioButtonOpenNotConnected.Checked = False
                ' Writes back to the stored settings so that only one exception flag stays set,
                ' matching the single radio button shown.
                AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected = False
            ElseIf AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected Then
                RadioButtonAlwaysOpenCurrentTab.Checked = False
                RadioButtonAlwaysOpenNewTab.Checked = False
                RadioButtonOpenNeverConnected.Checked = False
                RadioButtonOpenNotConnected.Checked = True
            Else
                RadioButtonAlwaysOpenCurrentTab.Checked = False
                RadioButtonAlwaysOpenNewTab.Checked = True
                RadioButtonOpenNeverConnected.Checked = False
                RadioButtonOpenNotConnected.Checked = False
                AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected = False
            End If
        Else
            ' Both exception flags only qualify opening in a new tab. When that option is off they
            ' are cleared in the stored settings, so a later export or save does not carry a stale
            ' exception.
            RadioButtonAlwaysOpenCurrentTab.Checked = True
            RadioButtonAlwaysOpenNewTab.Checked = False
            RadioButtonOpenNeverConnected.Checked = False
            RadioButtonOpenNotConnected.Checked = False
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected = False
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected = False
        End If

        TextBoxNewConnection.Text = AppSettings.Settings.Properties.DisplayNameNewConnection
        TextBoxConnecting.Text = AppSettings.Settings.Properties.DisplayNameConnecting
        TextBoxConnected.Text = AppSettings.Settings.Properties.DisplayNameConnected
        TextBoxDisconnected.Text = AppSettings.Settings.Properties.DisplayNameDisconnected
        CheckBoxLimitTitleLength.Checked = AppSettings.Settings.Properties.LimitLengthOfTabTitle
        SetNumericUpDownValue(NumericUpDownLimitTitleLength, CDec(AppSettings.Settings.Properties.TabTitleLength))
        ' Two radio buttons are driven by one boolean, set as complements so exactly one of them
        ' ends up checked.
        RadioButtonLeftCornerButton.Checked = AppSettings.Settings.Properties.UseLeftNewTabButton
        RadioButtonNewTabTab.Checked = Not AppSettings.Settings.Properties.UseLeftNewTabButton
        CheckBoxMiddleClickClose.Checked = AppSettings.Settings.Properties.MiddleClickClosesTab
        CheckBoxAutomaticallyCloseTabOnDisconnect.Checked = AppSettings.Settings.Properties.AutomaticallyCloseTabOnDisconnection
        SetNumericUpDownValue(
            NumericUpDownDetachedWidth,
            CDec(AppSettings.Settings.Properties.DetachedTabDefaultWidth))
        SetNumericUpDownValue(
            NumericUpDownDetachedHeight,
            CDec(AppSettings.Settings.Properties.DetachedTabDefaultHeight))
        ' Same one-boolean, two-button pattern: NewTabsOnRight True checks Right, and False checks
        ' Left.
        RadioButtonLeft.Checked = Not AppSettings.Settings.Properties.NewTabsOnRight
        RadioButtonRight.Checked = AppSettings.Settings.Properties.NewTabsOnRight
        SetNumericUpDownValue(
            NumericUpDownThumbnailWidth,
            CDec(AppSettings.Settings.Properties.TabSelector_ThumbnailWidth))
        SetNumericUpDownValue(
            NumericUpDownThumbnailHeight,
            CDec(AppSettings.Settings.Properties.TabSelector_ThumbnailHeight))
        CheckBoxTabSelectorAutoSelect.Checked = AppSettings.Settings.Properties.TabSelector_AutoSelectActiveTab
        CheckBoxTabSelectorKeyboardFocus.Checked = AppSettings.Settings.Properties.TabSelector_AlwaysHighlightKeyboardFocus
        CheckBoxUseSysKeyShortcuts.Checked = AppSettings.Settings.Properties.SysKey_UseSysKeys
        CheckBoxShowNotificationSysKey.Checked = AppSettings.Settings.Properties.SysKey_ShowNotification
        ' The combo items hold the strings produced by KeyToString. When KeyToString returns
        ' Nothing, the raw Keys name is looked up instead. IIf evaluates all of its arguments, so
        ' KeyToString runs twice here. IndexOf returns -1 when nothing matches, and the first item
        ' in the list is then selected.
        Try
            ' IndexOf compares the Object returned by IIf with each item by equality, so the text
            ' must match an item's string exactly, including case.
            ComboBoxSysKeyFirstKeyStroke.SelectedIndex =
                ComboBoxSysKeyFirstKeyStroke.Items.IndexOf(
                    IIf(
                        KeyToString(AppSettings.Settings.Properties.SysKey_FirstKey.ToString) IsNot Nothing,
                        KeyToString(AppSettings.Settings.Properties.SysKey_FirstKey.ToString),
                        AppSettings.Settings.Properties.SysKey_FirstKey.ToString))
            If ComboBoxSysKeyFirstKeyStroke.SelectedIndex < 0 Then
                ComboBoxSysKeyFirstKeyStroke.SelectedIndex = 0
            End If
        Catch ex As Exception
            ' Any exception raised while converting or looking up the stored key also falls back
            ' to the first item in the list.
            ComboBoxSysKeyFirstKeyStroke.SelectedIndex = 0
        End Try
        CheckBoxWarningClosingTab.Checked = AppSettings.Settings.Properties.WarnClosingTab
        CheckBoxPromptBeforeClosingAllTabsAndTabPanes.Checked =
            AppSettings.Settings.Properties.WarnBeforeClosingAllTabsEverywhere
        CheckBoxPromptBeforeClosingAllTabsInATabPane.Checked =
            AppSettings.Settings.Properties.WarnBeforeClosingAllTabsInATabPane
        CheckBoxPromptBeforeClosingAllTabsExceptActiveTabInPane.Checked =
            AppSettings.Settings.Properties.WarnBeforeClosingAllTabsExceptActiveTabInATabPane
        CheckBoxWarningClosingApp.Checked = AppSettings.Settings.Properties.WarnClosingApplication
        CheckBoxWarnTSGSupport.Checked = AppSettings.Settings.Properties.WarnTSGatewayDisabled

        ' Set explicitly because CheckedChanged only fires when the value actually changes. If the
        ' checkbox already held the stored value, the label would otherwise keep whatever
        ' visibility it had before.
        LabelHookWarning.Visible = Not CheckBoxEnableLowLevelKeyboardHook.Checked
        UpdateEnabledItems()
    End Sub 'ImportSettingsToDialog

    ''' <summary>
    ''' The reverse of ImportSettingsToDialog: each control's value is assigned into
    ''' AppSettings.Settings.Properties, and the DPI choice into AppSettings.DPIMode. It calls no
    ''' Save itself. The field order follows the import routine, so a setting added to one routine
    ''' should be added to the other.
    ''' </summary>
    Private Sub ExportSettingsToFile()
        AppSettings.Settings.Properties.ShowInTaskBar = CheckBoxShowInTaskBar.Checked
        AppSettings.Settings.Properties.ShowIconInTaskTray = CheckBoxShowIconInTaskTray.Checked
        ' Checked maps to System and unchecked maps to Override; this pairs with the load logic,
        ' which treats only System as checked.
        AppSettings.DPIMode.Mode =
            If(
                CheckBoxDPIMode.Checked,
                AppSettings.DPIMode.DPIModeEnum.System,
                AppSettings.DPIMode.DPIModeEnum.Override)
        AppSettings.Settings.Properties.HiddenMenuBarRequiesClickToReturn = CheckBoxMenuBarRequiresClick.Checked
        AppSettings.Settings.Properties.FullScreenHideMenuBar = CheckBoxHideMenuBar.Checked
        AppSettings.Settings.Properties.EnableKeyboardHook = CheckBoxEnableLowLevelKeyboardHook.Checked
        AppSettings.Settings.Properties.EnableMouseHook = CheckBoxEnableLowLevelMouseHook.Checked
        AppSettings.Settings.Properties.InlineAutocomplete = CheckBoxInlineAutoComplete.Checked
        AppSettings.Settings.Properties.HideSplashScreen = CheckBoxDisableSplashScreen.Checked
        AppSettings.Settings.Properties.AutoUpdateCheck = CheckBoxAutoUpdate.Checked
        AppSettings.Settings.Properties.AutomaticallyShowConsoleWindowOnOutput = CheckBoxShowConsoleOnOutput.Checked
        AppSettings.Settings.Properties.CacheConnectionProperties = CheckBoxCacheConnectionProperties.Checked
        AppSettings.Settings.Properties.RemoveServerFromMRUOnFailure = CheckBoxRemoveFromMRUOnFailure.Checked
        ' Convert.ToInt32 on a Decimal rounds to the nearest integer, with halves going to the
        ' even neighbour; for example 2.5 gives 2 and 3.5 gives 4.
        AppSettings.Settings.Properties.MRULength = Convert.ToInt32(NumericUpDownMRUServers.Value)
        AppSettings.Settings.Properties.RedialPauseInSeconds = Convert.ToInt32(NumericUpDownRedialPause.Value)
        AppSettings.Settings.Properties.RedialRetryMax = Convert.ToInt32(NumericUpDownRedialTimes.Value)
        AppSettings.Settings.Properties.ReconnectionPauseInSeconds =
            Convert.ToInt32(NumericUpDownReconnectionAttemptSeconds.Value)
        AppSettings.Settings.Properties.ReconnectionRetryMax = Convert.ToInt32(NumericUpDownReconnectionAttempts.Value)
        AppSettings.Settings.Properties.UseMicrosoftAutoReconnector = CheckBoxUseMicrosoftReconnect.Checked
        AppSettings.Settings.Properties.StealFocusAfterSuccessfullyConnecting = CheckBoxStealFocus.Checked
        AppSettings.Settings.Properties.Favorites_AppStartEnabled = CheckBoxFavoriteOnStartup.Checked
        AppSettings.Settings.Properties.Favorites_AppStartFolder = TextBoxStartupFolder.Text
        AppSettings.Settings.Properties.Favorites_AppStartFavorite = TextBoxStartupFavorite.Text
        AppSettings.Settings.Properties.Favorites_AppStartAutoConnect = CheckBoxAppStartAutomaticallyConnect.Checked
        AppSettings.Settings.Properties.Favorites_AutoConnect = CheckBoxFavoritesAutoConnect.Checked
        ' This is the inverse of the radio-button mapping in ImportSettingsToDialog. Each branch
        ' writes all three flags, so no stale exception survives a change. For example, moving
        ' from never-connected to always-new-tab sets OpenInNewTab True and clears NeverConnected.
        ' If no button is checked, none of the three flags is written.
        If RadioButtonAlwaysOpenCurrentTab.Checked Then
            AppSettings.Settings.Properties.Favorites_OpenInNewTab = False
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected = False
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected = False
        ElseIf RadioButtonAlwaysOpenNewTab.Checked Then
            AppSettings.Settings.Properties.Favorites_OpenInNewTab = True
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected = False
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected = False
        ElseIf RadioButtonOpenNotConnected.Checked Then
            AppSettings.Settings.Properties.Favorites_OpenInNewTab = True
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected = True
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected = False
        ElseIf RadioButtonOpenNeverConnected.Checked Then
            AppSettings.Settings.Properties.Favorites_OpenInNewTab = True
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNotConnected = False
            AppSettings.Settings.Properties.Favorites_OpenInNewTabException_ActiveTabNeverConnected = True
        End If
        AppSettings.Settings.Properties.DisplayNameNewConnection = TextBoxNewConnection.Text
        AppSettings.Settings.Properties.DisplayNameConnecting = TextBoxConnecting.Text
        AppSettings.Settings.Properties.DisplayNameConnected = TextBoxConnected.Text
        AppSettings.Settings.Properties.DisplayNameDisconnected = TextBoxDisconnected.Text
        AppSettings.Settings.Properties.LimitLengthOfTabTitle = CheckBoxLimitTitleLength.Checked
        AppSettings.Settings.Properties.TabTitleLength = Convert.ToInt32(NumericUpDownLimitTitleLength.Value)
        ' Only the left-corner button is stored; RadioButtonNewTabTab is implied as its complement
        ' when the settings are loaded.
        AppSettings.Settings.Properties.UseLeftNewTabButton = RadioButtonLeftCornerButton.Checked
        AppSettings.Settings.Properties.MiddleClickClosesTab = CheckBoxMiddleClickClose.Checked
        AppSettings.Settings.Properties.AutomaticallyCloseTabOnDisconnection = CheckBoxAutomaticallyCloseTabOnDisconnect.Checked
        AppSettings.Settings.Properties.DetachedTabDefaultWidth = Convert.ToInt32(NumericUpDownDetachedWidth.Value)
        AppSettings.Settings.Properties.DetachedTabDefaultHeight = Convert.ToInt32(NumericUpDownDetachedHeight.Value)
        ' Only the Right button is stored; Left is restored as its complement on load.
        AppSettings.Settings.Properties.NewTabsOnRight = RadioButtonRight.Checked
        AppSettings.Settings.Properties.TabSelector_ThumbnailWidth = Convert.ToInt32(NumericUpDownThumbnailWidth.Value)
        AppSettings.Settings.Properties.TabSelector_ThumbnailHeight = Convert.ToInt32(NumericUpDownThumbnailHeight.Value)
        AppSettings.Settings.Properties.TabSelector_AutoSelectActiveTab = CheckBoxTabSelectorAutoSelect.Checked
        AppSettings.Settings.Properties.TabSelector_AlwaysHighlightKeyboardFocus = CheckBoxTabSelectorKeyboardFocus.Checked
        AppSettings.Settings.Properties.SysKey_UseSysKeys = CheckBoxUseSysKeyShortcuts.Checked
        AppSettings.Settings.Properties.SysKey_ShowNotification = CheckBoxShowNotificationSysKey.Checked
        ' Converts the selected item's display text back into a Keys value, the reverse of
        ' KeyToString on load. StringToKey is tried first, and when it returns Nothing the item
        ' text is used as-is. As on load, IIf evaluates StringToKey twice. The resulting string
        ' must name a Keys member, or Enum.Parse throws ArgumentException.
        AppSettings.Settings.Properties.SysKey_FirstKey =
            CType(
                [Enum].Parse(
                    GetType(Keys),
                    CStr(IIf(
                        StringToKey(ComboBoxSysKeyFirstKeyStroke.SelectedItem.ToString) IsNot Nothing,
                        StringToKey(ComboBoxSysKeyFirstKeyStroke.SelectedItem.ToString),
                        ComboBoxSysKeyFirstKeyStroke.SelectedItem.ToString))), Keys)
        AppSettings.Settings.Properties.WarnClosingTab = CheckBoxWarningClosingTab.Checked
        AppSettings.Settings.Properties.WarnBeforeClosingAllTabsEverywhere =
            CheckBoxPromptBeforeClosingAllTabsAndTabPanes.Checked
        AppSettings.Settings.Properties.WarnBeforeClosingAllTabsInATabPane =
            CheckBoxPromptBeforeClosingAllTabsInATabPane.Checked
        AppSettings.Settings.Properties.WarnBeforeClosingAllTabsExceptActiveTabInATabPane =
            CheckBoxPromptBeforeClosingAllTabsExceptActiveTabInPane.Checked
        AppSettings.Settings.Properties.WarnClosingApplication = CheckBoxWarningClosingApp.Checked
        AppSettings.Settings.Properties.WarnTSGatewayDisabled = CheckBoxWarnTSGSupport.Checked

    End Sub 'ExportSettingsToFile

    ''' <summary>
    ''' Assigning a NumericUpDown a Value outside its Minimum to Maximum range throws
    ''' ArgumentOutOfRangeException, so the value is clamped first. With Minimum 0 and Maximum 50, a
    ''' value of 120 is set to 50, -3 is set to 0, and 20 is kept. The control's range must already
    ''' be configured before this is called.
    ''' </summary>
    Private Sub SetNumericUpDownValue(ByVal nud As NumericUpDown, ByVal val As Decimal)
        If val < nud.Minimum Then
            nud.Value = nud.Minimum
        ElseIf val > nud.Maximum Then
            nud.Value = nud.Maximum
        Else
            nud.Value = val
        End If
    End Sub 'SetNumericUpDownValue

#End Region

End Class 'Options
