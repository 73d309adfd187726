' Runs the options dialog. On load it snapshots the current settings, fills the controls through
' ImportSettingsToDialog, and only then starts treating control changes as edits that enable
' Apply. OK and Apply both go through SaveSettings, which writes the settings, favorites and MRU
' list and raises flags on My.Application for hook or DPI changes that the application handles
' after the dialog closes. Cancel reverts settings to the snapshot taken on load. The
' _disableApply field is the guard shared between loading and the change handlers, and KeyToString
' and StringToKey translate between key names and display text through two parallel arrays.
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.TabPanel
Imports NorveTec.Windows.GroupPolicy
Imports NorveTec.RDTabs.RDPControls
Imports NorveTec.RDTabs.MRU
Imports NorveTec.RDTabs.Favorites
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.KeysCollection
Imports NorveTec.Controls

Partial Public Class Options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so that the Handles clauses below can attach to them;
    ''' most of their change events feed AnyDataChanged.
    ''' </summary>
    Friend WithEvents CheckBoxWarnTSGSupport As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonExport As System.Windows.Forms.Button
    Friend WithEvents ButtonImport As System.Windows.Forms.Button
    Friend WithEvents RadioButtonOpenNeverConnected As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonOpenNotConnected As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAlwaysOpenCurrentTab As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAlwaysOpenNewTab As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxFavoriteLinkBehavior As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonNewTabTab As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLeftCornerButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxInputHooks As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxEnableLowLevelMouseHook As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxEnableLowLevelKeyboardHook As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabelMouseHookInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabelKeyboardHookInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelHookWarning As System.Windows.Forms.Label
    Friend WithEvents CheckBoxCacheConnectionProperties As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabelCacheConnectionProperties As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelReconnectIndefinite As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxUseMicrosoftReconnect As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabelMicrosoftReconnectMoreInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBoxDPIMode As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabelDPIMode As System.Windows.Forms.LinkLabel

    Private Sub Options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Apply starts disabled and _disableApply is raised before any control is filled, so the
        ' change events fired while populating are not mistaken for user edits.
        ButtonApply.Enabled = False
        _disableApply = True

        ' Saving here records the values as they were when the dialog opened, which is what
        ' Settings.Reset in the Cancel handler returns to.
        Settings.Save()

        '==Sys Key Menu==

        For Each key As Keys In My.Settings.SysKey_FirstKeyList
            ' Each combo item is the translated display text when KeyToString knows the key,
            ' otherwise the enum name itself; items are added in the order of SysKey_FirstKeyList.
            ComboBoxSysKeyFirstKeyStroke.Items.Add(IIf(KeyToString(key.ToString) IsNot Nothing, KeyToString(key.ToString), key.ToString))
        Next

        ' This runs while _disableApply is still True, so setting every control from the stored
        ' settings leaves Apply disabled and suppresses the reconnect notice.
        ImportSettingsToDialog()

        '==For some reason IC Control images don't always draw correctly.
        '==This forces them to redraw.
        For Each tb As TabPage In TabControlSettings.TabPages
            ' Cycling happens before _disableApply is cleared, so any change events raised as
            ' pages are first shown do not enable Apply.
            TabControlSettings.SelectedTab = tb
        Next

        '==Reset selected tab==
        TabControlSettings.SelectedTab = TabControlSettings.TabPages(0)

        ' From here on, any handled control change counts as an edit.
        _disableApply = False


        ' Full opacity is set as the last step, so any lower starting opacity keeps the population
        ' and tab cycling above out of view.
        Opacity = 1

    End Sub

    ''' <summary>
    ''' One handler covers every editable control; it only switches Apply on and never off, so Apply
    ''' is turned off again by ButtonApply_Click.
    ''' </summary>
    Private Sub AnyDataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxWarnTSGSupport.CheckedChanged, CheckBoxInlineAutoComplete.CheckedChanged, TextBoxStartupFolder.TextChanged, CheckBoxHideMenuBar.CheckedChanged, CheckBoxAutoUpdate.CheckedChanged, RadioButtonLeft.CheckedChanged, RadioButtonRight.CheckedChanged, TextBoxDisconnected.TextChanged, TextBoxConnected.TextChanged, TextBoxConnecting.TextChanged, TextBoxNewConnection.TextChanged, NumericUpDownLimitTitleLength.ValueChanged, CheckBoxLimitTitleLength.CheckedChanged, CheckBoxFavoritesAutoConnect.CheckedChanged, CheckBoxWarningClosingTab.CheckedChanged, CheckBoxWarningClosingApp.CheckedChanged, ComboBoxSysKeyFirstKeyStroke.SelectionChangeCommitted, CheckBoxShowNotificationSysKey.CheckedChanged, CheckBoxUseSysKeyShortcuts.CheckedChanged, CheckBoxRemoveFromMRUOnFailure.CheckedChanged, CheckBoxFavoriteOnStartup.CheckedChanged, NumericUpDownDetachedHeight.ValueChanged, NumericUpDownDetachedWidth.ValueChanged, NumericUpDownRedialPause.ValueChanged, NumericUpDownMRUServers.ValueChanged, NumericUpDownThumbnailHeight.ValueChanged, NumericUpDownThumbnailWidth.ValueChanged, CheckBoxDisableSplashScreen.CheckedChanged, NumericUpDownRedialTimes.ValueChanged, TextBoxStartupFavorite.TextChanged, CheckBoxShowInTaskBar.CheckedChanged, CheckBoxShowIconInTaskTray.CheckedChanged, NumericUpDownReconnectionAttemptSeconds.ValueChanged, NumericUpDownReconnectionAttempts.ValueChanged, CheckBoxAppStartAutomaticallyConnect.CheckedChanged, CheckBoxPromptBeforeClosingAllTabsExceptActiveTabInPane.CheckedChanged, CheckBoxPromptBeforeClosingAllTabsInATabPane.CheckedChanged, CheckBoxPromptBeforeClosingAllTabsAndTabPanes.CheckedChanged, CheckBoxMenuBarRequiresClick.CheckedChanged, CheckBoxTabSelectorAutoSelect.CheckedChanged, CheckBoxTabSelectorKeyboardFocus.CheckedChanged, CheckBoxStealFocus.CheckedChanged, CheckBoxMiddleClickClose.CheckedChanged, CheckBoxShowConsoleOnOutput.CheckedChanged, CheckBoxAutomaticallyCloseTabOnDisconnect.CheckedChanged, RadioButtonOpenNeverConnected.CheckedChanged, RadioButtonOpenNotConnected.CheckedChanged, RadioButtonAlwaysOpenCurrentTab.CheckedChanged, RadioButtonAlwaysOpenNewTab.CheckedChanged, RadioButtonNewTabTab.CheckedChanged, RadioButtonLeftCornerButton.CheckedChanged, CheckBoxEnableLowLevelMouseHook.CheckedChanged, CheckBoxEnableLowLevelKeyboardHook.CheckedChanged, CheckBoxCacheConnectionProperties.CheckedChanged, CheckBoxUseMicrosoftReconnect.CheckedChanged, CheckBoxDPIMode.CheckedChanged

        If _disableApply Then Return
        ButtonApply.Enabled = True

    End Sub

    ''' <summary>
    ''' Cancel discards both edits in the controls and any values already applied during this
    ''' session, because Reset goes back to the snapshot saved on load.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        '==Tell settings to revert to stored values
        Settings.Reset()

        Close()

    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        SaveSettings()

        Close()

    End Sub

    Private Sub ButtonApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonApply.Click

        SaveSettings()

        ' Disabling Apply after saving marks the dialog as having no pending edits, which
        ' ButtonExport_Click relies on.
        ButtonApply.Enabled = False

    End Sub

    Private Sub SaveSettings()

        ' The settings file is written before the in-memory stores are saved.
        ExportSettingsToFile()

        '==Save application settings
        Settings.Save()
        AppSettings.Favorites.Save()
        ' The MRU list is resized to the new length before it is saved, so a smaller MRU count
        ' trims the persisted list too.
        AppSettings.MRU.Servers.ChangeSize(Settings.Properties.MRULength)
        AppSettings.MRU.Save()

        'Ask the application to update itself after the dialog is closed.
        If Settings.Properties.EnableKeyboardHook <> _oldKeyboardHookState Then My.Application.KeyboardHookChanged = True
        ' Each flag is raised only when the value differs from the state recorded in the matching
        ' _old field, so unchanged hooks or DPI mode cause no update.
        If Settings.Properties.EnableMouseHook <> _oldMouseHookState Then My.Application.MouseHookChanged = True
        If DPIMode.Mode <> _oldDPIMode Then My.Application.DPIModeChanged = True

    End Sub

    Private Sub UpdateEnabledItems()
        ' With On Error Resume Next, a failure on one assignment skips only that line and the
        ' remaining controls are still updated.
        On Error Resume Next

        TextBoxStartupFolder.Enabled = CheckBoxFavoriteOnStartup.Checked
        ' IIf returns Object, so the chosen system color must be cast back to Color.
        TextBoxStartupFolder.BackColor = CType(IIf(CheckBoxFavoriteOnStartup.Checked, SystemColors.Window, SystemColors.Control), Color)
        TextBoxStartupFavorite.Enabled = CheckBoxFavoriteOnStartup.Checked
        TextBoxStartupFavorite.BackColor = CType(IIf(CheckBoxFavoriteOnStartup.Checked, SystemColors.Window, SystemColors.Control), Color)

        LabelFolder.Enabled = CheckBoxFavoriteOnStartup.Checked
        LabelFavorite.Enabled = CheckBoxFavoriteOnStartup.Checked
        ButtonSelectFavoriteFolder.Enabled = CheckBoxFavoriteOnStartup.Checked
        ButtonSelectFavorite.Enabled = CheckBoxFavoriteOnStartup.Checked
        ButtonClearFavoriteEntry.Enabled = CheckBoxFavoriteOnStartup.Checked
        LinkLabelHelpFavoriteFolder.Enabled = CheckBoxFavoriteOnStartup.Checked
        CheckBoxAppStartAutomaticallyConnect.Enabled = CheckBoxFavoriteOnStartup.Checked
        LabelHint.Enabled = CheckBoxFavoriteOnStartup.Checked

        CheckBoxShowNotificationSysKey.Enabled = CheckBoxUseSysKeyShortcuts.Checked
        LabelFirstKeyStroke.Enabled = CheckBoxUseSysKeyShortcuts.Checked
        ComboBoxSysKeyFirstKeyStroke.Enabled = CheckBoxUseSysKeyShortcuts.Checked

        NumericUpDownLimitTitleLength.Enabled = CheckBoxLimitTitleLength.Checked

        ' These reconnect controls are inverted: they are enabled only while the built-in
        ' reconnect option is unchecked, because its own behavior replaces the attempt count and
        ' interval.
        LabelMaximumReconnectAttempts.Enabled = Not CheckBoxUseMicrosoftReconnect.Checked
        LabelReconnectIndefinite.Enabled = Not CheckBoxUseMicrosoftReconnect.Checked
        LabelReconnectTime.Enabled = Not CheckBoxUseMicrosoftReconnect.Checked
        NumericUpDownReconnectionAttempts.Enabled = Not CheckBoxUseMicrosoftReconnect.Checked
        NumericUpDownReconnectionAttemptSeconds.Enabled = Not CheckBoxUseMicrosoftReconnect.Checked

    End Sub

    Private Sub LinkLabelShowSysKeys_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelShowSysKeys.LinkClicked

        ShowCurrentSysKeys()

    End Sub

    Public Sub ShowCurrentSysKeys()

        ' The [KEY] placeholder in _allSysKeys becomes the bracketed display name of the first
        ' key, falling back to the enum name; for example, a key with no translation such as Pause
        ' shows as [Pause].
        MessageBox.Show(_allSysKeys.Replace("[KEY]", "[" & CStr(IIf(KeyToString(Settings.Properties.SysKey_FirstKey.ToString) IsNot Nothing, KeyToString(Settings.Properties.SysKey_FirstKey.ToString), Settings.Properties.SysKey_FirstKey.ToString)) & "]"), "System Key Shortcuts", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)


    End Sub

    Private Sub CheckBoxFavoriteOnStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxFavoriteOnStartup.CheckedChanged
        UpdateEnabledItems()

    End Sub

    Private Sub CheckBoxUseSysKeyShortcuts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxUseSysKeyShortcuts.CheckedChanged

        UpdateEnabledItems()

    End Sub

    Private Sub CheckBoxLimitTitleLength_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxLimitTitleLength.CheckedChanged

        UpdateEnabledItems()

    End Sub

    Private Sub CheckBoxUseMicrosoftReconnect_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxUseMicrosoftReconnect.CheckedChanged
        UpdateEnabledItems()

        ' The notice is skipped while the dialog is loading, so it appears only when the user
        ' changes the box.
        If Not _disableApply Then
            MessageBox.Show("Please note that changing this setting will only affect new connections from this point forward.  Connections that are currently established will not use the new settings unless you disconnect and reconnect manually.", "Auto-Reconnector Choice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The search is case-insensitive and returns the entry at the same index in _xlateStrings, so
    ''' both arrays must stay aligned; for example, "pause" matches an entry "Pause". Nothing is
    ''' returned when there is no match, and callers then use the raw key name.
    ''' </summary>
    Private Function KeyToString(ByVal key As String) As String
        'returns xlated control character.  key must be value of specialkey to translate

        For i As Integer = 0 To _xlateKeys.Length - 1
            If key.ToUpper = _xlateKeys(i).ToUpper Then
                Return _xlateStrings(i)
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' This is the reverse of KeyToString: it matches display text case-insensitively and returns
    ''' the key name at the same index, or Nothing.
    ''' </summary>
    Private Function StringToKey(ByVal str As String) As String

        For i As Integer = 0 To _xlateStrings.Length - 1
            If str.ToUpper = _xlateStrings(i).ToUpper Then
                Return _xlateKeys(i)
            End If
        Next

        Return Nothing

    End Function

    Private Sub ButtonResetToDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetToDefault.Click

        ' The default templates use %D for the connected, connecting and disconnected states, so
        ' those states are not told apart by text.
        TextBoxConnected.Text = "%D"
        TextBoxConnecting.Text = "%D"
        TextBoxDisconnected.Text = "%D"
        TextBoxNewConnection.Text = "New Connection"

    End Sub

    Private Sub ButtonResetToClassic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetToClassic.Click

        ' The classic templates mark each state with its own text around %D.
        TextBoxConnected.Text = "%D"
        TextBoxConnecting.Text = "* Connecting..."
        TextBoxDisconnected.Text = "(%D)"
        TextBoxNewConnection.Text = "(New Tab)"

    End Sub

    Private Sub ButtonSelectFavoriteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFavoriteFolder.Click

        Dim form As New ManageFavorites_Move
        form.Text = "Select Default Folder"

        ' A cancelled picker leaves the startup folder text unchanged.
        If form.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim s As String
        s = RDPConnectionProperties.EncodePathArray(form.GetPathArray)

        ' The encoded path is made relative to the root. "ROOT" alone becomes empty, and Mid from
        ' position 5 keeps the separator, so "ROOT\Servers\Web" becomes "\Servers\Web".
        If s.ToUpper = "ROOT" Then '==Single character
            s = ""
        ElseIf Strings.Left(s, 5).ToUpper = "ROOT\" Then
            s = Mid(s, 5)
        End If

        TextBoxStartupFolder.Text = s

    End Sub

    Private Sub LinkLabelHelpFavoriteFolder_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelHelpFavoriteFolder.LinkClicked
        MessageBox.Show("This option allows you to open default connections when RD Tabs starts.  If you leave ""Favorites"" blank, all immediate children of the selected Favorite Folder will be opened when RD Tabs starts.  If you select a specific favorite, only that single favorite will open when RD Tabs starts.", _
                        "Help", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonClearFavoriteEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClearFavoriteEntry.Click
        TextBoxStartupFavorite.Text = ""
    End Sub

    Private Sub ButtonSelectFavorite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFavorite.Click
        ' The picker is limited to the folder currently typed in the startup folder box, so a
        ' favorite should be chosen after its folder.
        Dim form As New SelectFavoritesFromFolder(TextBoxStartupFolder.Text)
        If form.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        TextBoxStartupFavorite.Text = form.SelectedFavorite

    End Sub

    Private Sub ButtonExport_Click(sender As Object, e As EventArgs) Handles ButtonExport.Click

        ' An enabled Apply button is the dialog's marker for unapplied edits, so export is refused
        ' until they are applied or cancelled.
        If ButtonApply.Enabled Then
            MessageBox.Show("You have made changes to the settings and have not yet applied them.  You must apply or discard all outstanding changes before exporting settings to a file.", "Cannot export", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        SettingsExport.ExportDialog()

    End Sub
End Class
