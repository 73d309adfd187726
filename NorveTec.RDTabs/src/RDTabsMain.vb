#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports NorveTec.RDTabs.Display
Imports NorveTec.Windows.GroupPolicy

#End Region

Partial Public Class RDTabsMain
    Inherits System.Windows.Forms.Form
    Implements Display.IDPIAwareWindow

#Region "Designer"

    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(RDTabsMain))
        Me.MenuStripTop = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItemConnectionTopLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewTabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InActivePaneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.InNewPaneToTheRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InNewPaneToTheLeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InNewPaneAboveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InNewPaneBelowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.DetachedFloatingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewTabWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConnectionThumbnailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideMenuBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideTabsBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveActiveTabToFavoritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenCaptureActiveTabToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReconnectTheActiveTabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectFromActiveTabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseActiveTabToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllTabsInActivePaneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllTabsAndTabPanesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FavoritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteComputerInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MicrosoftTerminalServicesManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.PowerShellScriptManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PowerShellTaskManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PowerShellPromptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.DefaultConnectionPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomizeStatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfileCleanupUtilityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RDTabsUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListAllSysKeysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewConsoleWindowOutputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.NorveTecToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RDTabsWebsiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RDTabsForumsTechnicalSupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.DonateToSupportRDTabsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutRemoteDesktopTabsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerAutoCheck = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonCloseApplication = New NorveTec.Controls.AvianButton()
        Me.ButtonMinimize = New NorveTec.Controls.AvianButton()
        Me.ButtonHideMenuBar = New NorveTec.Controls.AvianButton()
        Me.ButtonFullScreen = New NorveTec.Controls.AvianButton()
        Me.ButtonQuickView = New NorveTec.Controls.AvianButton()
        Me.TimerHideEscapeNotify = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPostLoadOptions = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIconRDTabs = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStripNotifyIcon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NIShowRDTabsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NIToggleFullScreenStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NIRemoteComputerInformationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NIOptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.NIExitRDTabsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerDetectLatestRDP = New System.Windows.Forms.Timer(Me.components)
        Me.LabelEscapeNotify = New System.Windows.Forms.Label()
        Me.PanelMenu = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanelToolbar = New System.Windows.Forms.FlowLayoutPanel()
        Me.VerticalLine1 = New NorveTec.Controls.VerticalLine()
        Me.LinkLabelUpdate = New System.Windows.Forms.LinkLabel()
        Me.PanelMenuBottomLine = New System.Windows.Forms.Panel()
        Me.PanelTabContainer = New System.Windows.Forms.Panel()
        Me.TabManagerMain = New NorveTec.RDTabs.RDTabPanelManager()
        Me.ThumbnailChooserMain = New NorveTec.RDTabs.QuickView.ThumbnailChooser()
        Me.TimerResizeFixForAeroSnap = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCheckHover = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIconUpdate = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TimerUpdateRemindBalloonAgain = New System.Windows.Forms.Timer(Me.components)
        Me.PanelHiddenMenu = New NorveTec.Controls.TransparentPanel()
        Me.TimerProcessMonitoring = New System.Windows.Forms.Timer(Me.components)
        Me.TimerShowSysKeyHelp = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStripTop.SuspendLayout()
        Me.ContextMenuStripNotifyIcon.SuspendLayout()
        Me.PanelMenu.SuspendLayout()
        Me.FlowLayoutPanelToolbar.SuspendLayout()
        Me.PanelTabContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStripTop
        '
        Me.MenuStripTop.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStripTop.Dock = System.Windows.Forms.DockStyle.Left
        Me.MenuStripTop.GripMargin = New System.Windows.Forms.Padding(0)
        Me.MenuStripTop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemConnectionTopLevel, Me.FavoritesToolStripMenuItem, Me.ToolToolStripMenuItem, Me.TabsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStripTop.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStripTop.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripTop.Name = "MenuStripTop"
        Me.MenuStripTop.Padding = New System.Windows.Forms.Padding(0)
        Me.MenuStripTop.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStripTop.Size = New System.Drawing.Size(283, 19)
        Me.MenuStripTop.TabIndex = 0
        Me.MenuStripTop.Text = "MenuStripTop"
        '
        'ToolStripMenuItemConnectionTopLevel
        '
        Me.ToolStripMenuItemConnectionTopLevel.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItemConnectionTopLevel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewTabToolStripMenuItem, Me.NewTabWindowToolStripMenuItem, Me.ToolStripSeparator6, Me.ConnectionThumbnailsToolStripMenuItem, Me.FullScreenToolStripMenuItem, Me.ShowHideMenuBarToolStripMenuItem, Me.ShowHideTabsBarToolStripMenuItem, Me.ToolStripSeparator2, Me.SaveActiveTabToFavoritesToolStripMenuItem, Me.ScreenCaptureActiveTabToClipboardToolStripMenuItem, Me.ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem, Me.ReconnectTheActiveTabToolStripMenuItem, Me.DisconnectFromActiveTabToolStripMenuItem, Me.CloseActiveTabToolStripMenuItem1, Me.ToolStripSeparator1, Me.CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem, Me.CloseAllTabsInActivePaneToolStripMenuItem, Me.CloseAllTabsAndTabPanesToolStripMenuItem, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.ToolStripMenuItemConnectionTopLevel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripMenuItemConnectionTopLevel.Name = "ToolStripMenuItemConnectionTopLevel"
        Me.ToolStripMenuItemConnectionTopLevel.Size = New System.Drawing.Size(81, 19)
        Me.ToolStripMenuItemConnectionTopLevel.Text = "&Connection"
        '
        'NewTabToolStripMenuItem
        '
        Me.NewTabToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InActivePaneToolStripMenuItem, Me.ToolStripSeparator4, Me.InNewPaneToTheRightToolStripMenuItem, Me.InNewPaneToTheLeftToolStripMenuItem, Me.InNewPaneAboveToolStripMenuItem, Me.InNewPaneBelowToolStripMenuItem, Me.ToolStripSeparator5, Me.DetachedFloatingToolStripMenuItem})
        Me.NewTabToolStripMenuItem.Name = "NewTabToolStripMenuItem"
        Me.NewTabToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.NewTabToolStripMenuItem.Text = "&New Tab"
        '
        'InActivePaneToolStripMenuItem
        '
        Me.InActivePaneToolStripMenuItem.Name = "InActivePaneToolStripMenuItem"
        Me.InActivePaneToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.InActivePaneToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.InActivePaneToolStripMenuItem.Text = "&In Active Pane"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(274, 6)
        '
        'InNewPaneToTheRightToolStripMenuItem
        '
        Me.InNewPaneToTheRightToolStripMenuItem.Name = "InNewPaneToTheRightToolStripMenuItem"
        Me.InNewPaneToTheRightToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
        Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.InNewPaneToTheRightToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.InNewPaneToTheRightToolStripMenuItem.Text = "In New Pane to the &Right"
        '
        'InNewPaneToTheLeftToolStripMenuItem
        '
        Me.InNewPaneToTheLeftToolStripMenuItem.Name = "InNewPaneToTheLeftToolStripMenuItem"
        Me.InNewPaneToTheLeftToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
        Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.InNewPaneToTheLeftToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.InNewPaneToTheLeftToolStripMenuItem.Text = "In New Pane to the &Left"
        '
        'InNewPaneAboveToolStripMenuItem
        '
        Me.InNewPaneAboveToolStripMenuItem.Name = "InNewPaneAboveToolStripMenuItem"
        Me.InNewPaneAboveToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
        Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.InNewPaneAboveToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.InNewPaneAboveToolStripMenuItem.Text = "In New Pane &Above"
        '
        'InNewPaneBelowToolStripMenuItem
        '
        Me.InNewPaneBelowToolStripMenuItem.Name = "InNewPaneBelowToolStripMenuItem"
        Me.InNewPaneBelowToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
        Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.InNewPaneBelowToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.InNewPaneBelowToolStripMenuItem.Text = "In New Pane &Below"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(274, 6)
        '
        'DetachedFloatingToolStripMenuItem
        '
        Me.DetachedFloatingToolStripMenuItem.Name = "DetachedFloatingToolStripMenuItem"
        Me.DetachedFloatingToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
        Or System.Windows.Forms.Keys.D0), System.Windows.Forms.Keys)
        Me.DetachedFloatingToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.DetachedFloatingToolStripMenuItem.Text = "&Detached"
        '
        'NewTabWindowToolStripMenuItem
        '
        Me.NewTabWindowToolStripMenuItem.Name = "NewTabWindowToolStripMenuItem"
        Me.NewTabWindowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N Or System.Windows.Forms.Keys.Shift), System.Windows.Forms.Keys)
        Me.NewTabWindowToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.NewTabWindowToolStripMenuItem.Text = "New Tab &Window"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(363, 6)
        '
        'ConnectionThumbnailsToolStripMenuItem
        '
        Me.ConnectionThumbnailsToolStripMenuItem.Name = "ConnectionThumbnailsToolStripMenuItem"
        Me.ConnectionThumbnailsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ConnectionThumbnailsToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.ConnectionThumbnailsToolStripMenuItem.Text = "Remote Desktop &Quick View"
        '
        'FullScreenToolStripMenuItem
        '
        Me.FullScreenToolStripMenuItem.Name = "FullScreenToolStripMenuItem"
        Me.FullScreenToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.FullScreenToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.FullScreenToolStripMenuItem.Text = "Toggle &Full Screen"
        '
        'ShowHideMenuBarToolStripMenuItem
        '
        Me.ShowHideMenuBarToolStripMenuItem.Enabled = False
        Me.ShowHideMenuBarToolStripMenuItem.Name = "ShowHideMenuBarToolStripMenuItem"
        Me.ShowHideMenuBarToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.ShowHideMenuBarToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.ShowHideMenuBarToolStripMenuItem.Text = "Show/&Hide Menu Bar"
        '
        'ShowHideTabsBarToolStripMenuItem
        '
        Me.ShowHideTabsBarToolStripMenuItem.Name = "ShowHideTabsBarToolStripMenuItem"
        Me.ShowHideTabsBarToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.ShowHideTabsBarToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.ShowHideTabsBarToolStripMenuItem.Text = "Show/H&ide Tabs Bar"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(363, 6)
        '
        'SaveActiveTabToFavoritesToolStripMenuItem
        '
        Me.SaveActiveTabToFavoritesToolStripMenuItem.Enabled = False
        Me.SaveActiveTabToFavoritesToolStripMenuItem.Name = "SaveActiveTabToFavoritesToolStripMenuItem"
        Me.SaveActiveTabToFavoritesToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.SaveActiveTabToFavoritesToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.SaveActiveTabToFavoritesToolStripMenuItem.Text = "&Save Active Tab to Favorites"
        '
        'ScreenCaptureActiveTabToClipboardToolStripMenuItem
        '
        Me.ScreenCaptureActiveTabToClipboardToolStripMenuItem.Enabled = False
        Me.ScreenCaptureActiveTabToClipboardToolStripMenuItem.Name = "ScreenCaptureActiveTabToClipboardToolStripMenuItem"
        Me.ScreenCaptureActiveTabToClipboardToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.ScreenCaptureActiveTabToClipboardToolStripMenuItem.Text = "Screen Capture Active Tab to Clip&board"
        '
        'ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem
        '
        Me.ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem.Enabled = False
        Me.ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem.Name = "ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem"
        Me.ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem.Text = "Screen Capture Re&gion of Active Tab to Clipboard"
        '
        'ReconnectTheActiveTabToolStripMenuItem
        '
        Me.ReconnectTheActiveTabToolStripMenuItem.Enabled = False
        Me.ReconnectTheActiveTabToolStripMenuItem.Name = "ReconnectTheActiveTabToolStripMenuItem"
        Me.ReconnectTheActiveTabToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ReconnectTheActiveTabToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.ReconnectTheActiveTabToolStripMenuItem.Text = "&Reconnect Active Tab"
        '
        'DisconnectFromActiveTabToolStripMenuItem
        '
        Me.DisconnectFromActiveTabToolStripMenuItem.Enabled = False
        Me.DisconnectFromActiveTabToolStripMenuItem.Name = "DisconnectFromActiveTabToolStripMenuItem"
        Me.DisconnectFromActiveTabToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.DisconnectFromActiveTabToolStripMenuItem.Text = "&Disconnect Active Tab"
        '
        'CloseActiveTabToolStripMenuItem1
        '
        Me.CloseActiveTabToolStripMenuItem1.Name = "CloseActiveTabToolStripMenuItem1"
        Me.CloseActiveTabToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.CloseActiveTabToolStripMenuItem1.Size = New System.Drawing.Size(366, 22)
        Me.CloseActiveTabToolStripMenuItem1.Text = "&Close Active Tab"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(363, 6)
        '
        'CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem
        '
        Me.CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem.Name = "CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem"
        Me.CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem.Text = "Close All Tabs in Active Pane &Except Active Tab"
        '
        'CloseAllTabsInActivePaneToolStripMenuItem
        '
        Me.CloseAllTabsInActivePaneToolStripMenuItem.Name = "CloseAllTabsInActivePaneToolStripMenuItem"
        Me.CloseAllTabsInActivePaneToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
        Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.CloseAllTabsInActivePaneToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.CloseAllTabsInActivePaneToolStripMenuItem.Text = "Close All Tabs in Active &Pane"
        '
        'CloseAllTabsAndTabPanesToolStripMenuItem
        '
        Me.CloseAllTabsAndTabPanesToolStripMenuItem.Name = "CloseAllTabsAndTabPanesToolStripMenuItem"
        Me.CloseAllTabsAndTabPanesToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
        Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.CloseAllTabsAndTabPanesToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.CloseAllTabsAndTabPanesToolStripMenuItem.Text = "Close &All Tabs in All Tab Windows"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(363, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(366, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'FavoritesToolStripMenuItem
        '
        Me.FavoritesToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FavoritesToolStripMenuItem.Name = "FavoritesToolStripMenuItem"
        Me.FavoritesToolStripMenuItem.Size = New System.Drawing.Size(66, 19)
        Me.FavoritesToolStripMenuItem.Text = "&Favorites"
        '
        'ToolToolStripMenuItem
        '
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoteComputerInformationToolStripMenuItem, Me.MicrosoftTerminalServicesManagerToolStripMenuItem, Me.ToolStripSeparator8, Me.PowerShellScriptManagerToolStripMenuItem, Me.PowerShellTaskManagerToolStripMenuItem, Me.PowerShellPromptToolStripMenuItem, Me.ToolStripSeparator11, Me.DefaultConnectionPropertiesToolStripMenuItem, Me.CustomizeStatusBarToolStripMenuItem, Me.ProfileCleanupUtilityToolStripMenuItem, Me.RDTabsUpdateToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.ToolToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        Me.ToolToolStripMenuItem.Size = New System.Drawing.Size(47, 19)
        Me.ToolToolStripMenuItem.Text = "&Tools"
        '
        'RemoteComputerInformationToolStripMenuItem
        '
        Me.RemoteComputerInformationToolStripMenuItem.Name = "RemoteComputerInformationToolStripMenuItem"
        Me.RemoteComputerInformationToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.RemoteComputerInformationToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.RemoteComputerInformationToolStripMenuItem.Text = "&Remote Computer Information"
        '
        'MicrosoftTerminalServicesManagerToolStripMenuItem
        '
        Me.MicrosoftTerminalServicesManagerToolStripMenuItem.Name = "MicrosoftTerminalServicesManagerToolStripMenuItem"
        Me.MicrosoftTerminalServicesManagerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.MicrosoftTerminalServicesManagerToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.MicrosoftTerminalServicesManagerToolStripMenuItem.Text = "&Microsoft Remote Desktop Services Manager"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(353, 6)
        '
        'PowerShellScriptManagerToolStripMenuItem
        '
        Me.PowerShellScriptManagerToolStripMenuItem.Name = "PowerShellScriptManagerToolStripMenuItem"
        Me.PowerShellScriptManagerToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.PowerShellScriptManagerToolStripMenuItem.Text = "P&owerShell Script Manager..."
        '
        'PowerShellTaskManagerToolStripMenuItem
        '
        Me.PowerShellTaskManagerToolStripMenuItem.Name = "PowerShellTaskManagerToolStripMenuItem"
        Me.PowerShellTaskManagerToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.PowerShellTaskManagerToolStripMenuItem.Text = "PowerShell T&ask Manager..."
        '
        'PowerShellPromptToolStripMenuItem
        '
        Me.PowerShellPromptToolStripMenuItem.Name = "PowerShellPromptToolStripMenuItem"
        Me.PowerShellPromptToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.PowerShellPromptToolStripMenuItem.Text = "Po&werShell Prompt"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(353, 6)
        '
        'DefaultConnectionPropertiesToolStripMenuItem
        '
        Me.DefaultConnectionPropertiesToolStripMenuItem.Name = "DefaultConnectionPropertiesToolStripMenuItem"
        Me.DefaultConnectionPropertiesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.DefaultConnectionPropertiesToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.DefaultConnectionPropertiesToolStripMenuItem.Text = "&Default Connection Properties..."
        '
        'CustomizeStatusBarToolStripMenuItem
        '
        Me.CustomizeStatusBarToolStripMenuItem.Enabled = False
        Me.CustomizeStatusBarToolStripMenuItem.Name = "CustomizeStatusBarToolStripMenuItem"
        Me.CustomizeStatusBarToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.CustomizeStatusBarToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.CustomizeStatusBarToolStripMenuItem.Text = "&Customize Connection Status Bar..."
        Me.CustomizeStatusBarToolStripMenuItem.Visible = False
        '
        'ProfileCleanupUtilityToolStripMenuItem
        '
        Me.ProfileCleanupUtilityToolStripMenuItem.Name = "ProfileCleanupUtilityToolStripMenuItem"
        Me.ProfileCleanupUtilityToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.ProfileCleanupUtilityToolStripMenuItem.Text = "&Profile Clean-up Utility"
        '
        'RDTabsUpdateToolStripMenuItem
        '
        Me.RDTabsUpdateToolStripMenuItem.Name = "RDTabsUpdateToolStripMenuItem"
        Me.RDTabsUpdateToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.RDTabsUpdateToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.RDTabsUpdateToolStripMenuItem.Text = "RD Tabs &Update..."
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(356, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options..."
        '
        'TabsToolStripMenuItem
        '
        Me.TabsToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabsToolStripMenuItem.Name = "TabsToolStripMenuItem"
        Me.TabsToolStripMenuItem.Size = New System.Drawing.Size(43, 19)
        Me.TabsToolStripMenuItem.Text = "T&abs"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.ChangeLogToolStripMenuItem, Me.ListAllSysKeysToolStripMenuItem, Me.ViewConsoleWindowOutputToolStripMenuItem, Me.ToolStripSeparator9, Me.NorveTecToolStripMenuItem, Me.RDTabsWebsiteToolStripMenuItem, Me.RDTabsForumsTechnicalSupportToolStripMenuItem, Me.ToolStripSeparator10, Me.DonateToSupportRDTabsToolStripMenuItem, Me.AboutRemoteDesktopTabsToolStripMenuItem})
        Me.AboutToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(44, 19)
        Me.AboutToolStripMenuItem.Text = "&Help"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.HelpToolStripMenuItem.Text = "&Help Contents..."
        '
        'ChangeLogToolStripMenuItem
        '
        Me.ChangeLogToolStripMenuItem.Name = "ChangeLogToolStripMenuItem"
        Me.ChangeLogToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ChangeLogToolStripMenuItem.Text = "&View Change Log"
        '
        'ListAllSysKeysToolStripMenuItem
        '
        Me.ListAllSysKeysToolStripMenuItem.Name = "ListAllSysKeysToolStripMenuItem"
        Me.ListAllSysKeysToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.ListAllSysKeysToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ListAllSysKeysToolStripMenuItem.Text = "List all ""&System Key Shortcuts"""
        '
        'ViewConsoleWindowOutputToolStripMenuItem
        '
        Me.ViewConsoleWindowOutputToolStripMenuItem.Name = "ViewConsoleWindowOutputToolStripMenuItem"
        Me.ViewConsoleWindowOutputToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ViewConsoleWindowOutputToolStripMenuItem.Text = "View &Console Window Output"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(276, 6)
        '
        'NorveTecToolStripMenuItem
        '
        Me.NorveTecToolStripMenuItem.Name = "NorveTecToolStripMenuItem"
        Me.NorveTecToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.NorveTecToolStripMenuItem.Text = "A&vian Waves Website"
        '
        'RDTabsWebsiteToolStripMenuItem
        '
        Me.RDTabsWebsiteToolStripMenuItem.Name = "RDTabsWebsiteToolStripMenuItem"
        Me.RDTabsWebsiteToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.RDTabsWebsiteToolStripMenuItem.Text = "&RD Tabs Home Page"
        '
        'RDTabsForumsTechnicalSupportToolStripMenuItem
        '
        Me.RDTabsForumsTechnicalSupportToolStripMenuItem.Name = "RDTabsForumsTechnicalSupportToolStripMenuItem"
        Me.RDTabsForumsTechnicalSupportToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.RDTabsForumsTechnicalSupportToolStripMenuItem.Text = "RD Tabs &Forums"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(276, 6)
        '
        'DonateToSupportRDTabsToolStripMenuItem
        '
        Me.DonateToSupportRDTabsToolStripMenuItem.Name = "DonateToSupportRDTabsToolStripMenuItem"
        Me.DonateToSupportRDTabsToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.DonateToSupportRDTabsToolStripMenuItem.Text = "&Donate to Support RD Tabs"
        '
        'AboutRemoteDesktopTabsToolStripMenuItem
        '
        Me.AboutRemoteDesktopTabsToolStripMenuItem.Name = "AboutRemoteDesktopTabsToolStripMenuItem"
        Me.AboutRemoteDesktopTabsToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.AboutRemoteDesktopTabsToolStripMenuItem.Text = "&About RD Tabs..."
        '
        'TimerAutoCheck
        '
        Me.TimerAutoCheck.Interval = 10000
        '
        'ToolTipMain
        '
        Me.ToolTipMain.AutoPopDelay = 10000
        Me.ToolTipMain.InitialDelay = 500
        Me.ToolTipMain.ReshowDelay = 100
        '
        'ButtonCloseApplication
        '
        Me.ButtonCloseApplication.AutoWidth = False
        Me.ButtonCloseApplication.AutoWidthSidePadding = 3
        Me.ButtonCloseApplication.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCloseApplication.BackColorGray = System.Drawing.SystemColors.Control
        Me.ButtonCloseApplication.Border = False
        Me.ButtonCloseApplication.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonCloseApplication.Highlight = True
        Me.ButtonCloseApplication.Image = Nothing
        Me.ButtonCloseApplication.ImageGray = Nothing
        Me.ButtonCloseApplication.LeftText = ""
        Me.ButtonCloseApplication.Location = New System.Drawing.Point(473, 0)
        Me.ButtonCloseApplication.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonCloseApplication.Name = "ButtonCloseApplication"
        Me.ButtonCloseApplication.Size = New System.Drawing.Size(26, 26)
        Me.ButtonCloseApplication.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonCloseApplication.TabIndex = 5
        Me.ButtonCloseApplication.TextImagePadding = 3
        Me.ButtonCloseApplication.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonCloseApplication, "Exit RD Tabs")
        Me.ButtonCloseApplication.Visible = False
        '
        'ButtonMinimize
        '
        Me.ButtonMinimize.AutoWidth = False
        Me.ButtonMinimize.AutoWidthSidePadding = 3
        Me.ButtonMinimize.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonMinimize.BackColorGray = System.Drawing.SystemColors.Control
        Me.ButtonMinimize.Border = False
        Me.ButtonMinimize.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonMinimize.Highlight = True
        Me.ButtonMinimize.Image = Nothing
        Me.ButtonMinimize.ImageGray = Nothing
        Me.ButtonMinimize.LeftText = ""
        Me.ButtonMinimize.Location = New System.Drawing.Point(447, 0)
        Me.ButtonMinimize.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonMinimize.Name = "ButtonMinimize"
        Me.ButtonMinimize.Size = New System.Drawing.Size(26, 26)
        Me.ButtonMinimize.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonMinimize.TabIndex = 5
        Me.ButtonMinimize.TextImagePadding = 3
        Me.ButtonMinimize.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonMinimize, "Minimize")
        Me.ButtonMinimize.Visible = False
        '
        'ButtonHideMenuBar
        '
        Me.ButtonHideMenuBar.AutoWidth = False
        Me.ButtonHideMenuBar.AutoWidthSidePadding = 3
        Me.ButtonHideMenuBar.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonHideMenuBar.BackColorGray = System.Drawing.SystemColors.Control
        Me.ButtonHideMenuBar.Border = False
        Me.ButtonHideMenuBar.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonHideMenuBar.Highlight = True
        Me.ButtonHideMenuBar.Image = Nothing
        Me.ButtonHideMenuBar.ImageGray = Nothing
        Me.ButtonHideMenuBar.LeftText = ""
        Me.ButtonHideMenuBar.Location = New System.Drawing.Point(421, 0)
        Me.ButtonHideMenuBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonHideMenuBar.Name = "ButtonHideMenuBar"
        Me.ButtonHideMenuBar.Size = New System.Drawing.Size(26, 26)
        Me.ButtonHideMenuBar.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonHideMenuBar.TabIndex = 5
        Me.ButtonHideMenuBar.TextImagePadding = 3
        Me.ButtonHideMenuBar.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonHideMenuBar, "Show/Hide Menu Bar")
        Me.ButtonHideMenuBar.Visible = False
        '
        'ButtonFullScreen
        '
        Me.ButtonFullScreen.AutoWidth = False
        Me.ButtonFullScreen.AutoWidthSidePadding = 3
        Me.ButtonFullScreen.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFullScreen.BackColorGray = System.Drawing.SystemColors.Control
        Me.ButtonFullScreen.Border = False
        Me.ButtonFullScreen.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonFullScreen.Highlight = True
        Me.ButtonFullScreen.Image = Nothing
        Me.ButtonFullScreen.ImageGray = Nothing
        Me.ButtonFullScreen.LeftText = ""
        Me.ButtonFullScreen.Location = New System.Drawing.Point(376, 0)
        Me.ButtonFullScreen.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonFullScreen.Name = "ButtonFullScreen"
        Me.ButtonFullScreen.Size = New System.Drawing.Size(26, 26)
        Me.ButtonFullScreen.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonFullScreen.TabIndex = 5
        Me.ButtonFullScreen.TextImagePadding = 3
        Me.ButtonFullScreen.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonFullScreen, "Toggle Full Screen")
        '
        'ButtonQuickView
        '
        Me.ButtonQuickView.AutoWidth = False
        Me.ButtonQuickView.AutoWidthSidePadding = 3
        Me.ButtonQuickView.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonQuickView.BackColorGray = System.Drawing.SystemColors.Control
        Me.ButtonQuickView.Border = False
        Me.ButtonQuickView.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonQuickView.Highlight = True
        Me.ButtonQuickView.Image = Nothing
        Me.ButtonQuickView.ImageGray = Nothing
        Me.ButtonQuickView.LeftText = ""
        Me.ButtonQuickView.Location = New System.Drawing.Point(350, 0)
        Me.ButtonQuickView.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonQuickView.Name = "ButtonQuickView"
        Me.ButtonQuickView.Size = New System.Drawing.Size(26, 26)
        Me.ButtonQuickView.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonQuickView.TabIndex = 5
        Me.ButtonQuickView.TextImagePadding = 3
        Me.ButtonQuickView.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonQuickView, "Tab Quick View")
        '
        'TimerHideEscapeNotify
        '
        Me.TimerHideEscapeNotify.Interval = 1500
        '
        'TimerPostLoadOptions
        '
        Me.TimerPostLoadOptions.Interval = 10
        '
        'NotifyIconRDTabs
        '
        Me.NotifyIconRDTabs.BalloonTipTitle = "RD Tabs"
        Me.NotifyIconRDTabs.ContextMenuStrip = Me.ContextMenuStripNotifyIcon
        Me.NotifyIconRDTabs.Icon = CType(resources.GetObject("NotifyIconRDTabs.Icon"), System.Drawing.Icon)
        Me.NotifyIconRDTabs.Text = "RD Tabs"
        '
        'ContextMenuStripNotifyIcon
        '
        Me.ContextMenuStripNotifyIcon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NIShowRDTabsToolStripMenuItem, Me.NIToggleFullScreenStripMenuItem, Me.NIRemoteComputerInformationToolStripMenuItem1, Me.NIOptionsToolStripMenuItem1, Me.ToolStripSeparator7, Me.NIExitRDTabsToolStripMenuItem})
        Me.ContextMenuStripNotifyIcon.Name = "ContextMenuStripNotifyIcon"
        Me.ContextMenuStripNotifyIcon.Size = New System.Drawing.Size(239, 120)
        '
        'NIShowRDTabsToolStripMenuItem
        '
        Me.NIShowRDTabsToolStripMenuItem.Name = "NIShowRDTabsToolStripMenuItem"
        Me.NIShowRDTabsToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.NIShowRDTabsToolStripMenuItem.Text = "&Show RD Tabs"
        '
        'NIToggleFullScreenStripMenuItem
        '
        Me.NIToggleFullScreenStripMenuItem.Name = "NIToggleFullScreenStripMenuItem"
        Me.NIToggleFullScreenStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.NIToggleFullScreenStripMenuItem.Text = "Toggle &Full Screen"
        '
        'NIRemoteComputerInformationToolStripMenuItem1
        '
        Me.NIRemoteComputerInformationToolStripMenuItem1.Name = "NIRemoteComputerInformationToolStripMenuItem1"
        Me.NIRemoteComputerInformationToolStripMenuItem1.Size = New System.Drawing.Size(238, 22)
        Me.NIRemoteComputerInformationToolStripMenuItem1.Text = "&Remote Computer Information"
        '
        'NIOptionsToolStripMenuItem1
        '
        Me.NIOptionsToolStripMenuItem1.Name = "NIOptionsToolStripMenuItem1"
        Me.NIOptionsToolStripMenuItem1.Size = New System.Drawing.Size(238, 22)
        Me.NIOptionsToolStripMenuItem1.Text = "&Options"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(235, 6)
        '
        'NIExitRDTabsToolStripMenuItem
        '
        Me.NIExitRDTabsToolStripMenuItem.Name = "NIExitRDTabsToolStripMenuItem"
        Me.NIExitRDTabsToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.NIExitRDTabsToolStripMenuItem.Text = "E&xit RD Tabs"
        '
        'TimerDetectLatestRDP
        '
        Me.TimerDetectLatestRDP.Enabled = True
        Me.TimerDetectLatestRDP.Interval = 500
        '
        'LabelEscapeNotify
        '
        Me.LabelEscapeNotify.BackColor = System.Drawing.Color.PaleGreen
        Me.LabelEscapeNotify.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelEscapeNotify.Enabled = False
        Me.LabelEscapeNotify.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEscapeNotify.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.LabelEscapeNotify.Location = New System.Drawing.Point(39, 0)
        Me.LabelEscapeNotify.Name = "LabelEscapeNotify"
        Me.LabelEscapeNotify.Size = New System.Drawing.Size(56, 26)
        Me.LabelEscapeNotify.TabIndex = 0
        Me.LabelEscapeNotify.Text = "Sys Key"
        Me.LabelEscapeNotify.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelEscapeNotify.Visible = False
        '
        'PanelMenu
        '
        Me.PanelMenu.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelMenu.Controls.Add(Me.FlowLayoutPanelToolbar)
        Me.PanelMenu.Controls.Add(Me.MenuStripTop)
        Me.PanelMenu.Controls.Add(Me.PanelMenuBottomLine)
        Me.PanelMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMenu.Location = New System.Drawing.Point(0, 1)
        Me.PanelMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMenu.Name = "PanelMenu"
        Me.PanelMenu.Size = New System.Drawing.Size(782, 20)
        Me.PanelMenu.TabIndex = 0
        '
        'FlowLayoutPanelToolbar
        '
        Me.FlowLayoutPanelToolbar.AutoSize = True
        Me.FlowLayoutPanelToolbar.BackColor = System.Drawing.SystemColors.Control
        Me.FlowLayoutPanelToolbar.Controls.Add(Me.ButtonCloseApplication)
        Me.FlowLayoutPanelToolbar.Controls.Add(Me.ButtonMinimize)
        Me.FlowLayoutPanelToolbar.Controls.Add(Me.ButtonHideMenuBar)
        Me.FlowLayoutPanelToolbar.Controls.Add(Me.VerticalLine1)
        Me.FlowLayoutPanelToolbar.Controls.Add(Me.ButtonFullScreen)
        Me.FlowLayoutPanelToolbar.Controls.Add(Me.ButtonQuickView)
        Me.FlowLayoutPanelToolbar.Controls.Add(Me.LinkLabelUpdate)
        Me.FlowLayoutPanelToolbar.Controls.Add(Me.LabelEscapeNotify)
        Me.FlowLayoutPanelToolbar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanelToolbar.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanelToolbar.Location = New System.Drawing.Point(283, 0)
        Me.FlowLayoutPanelToolbar.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.FlowLayoutPanelToolbar.Name = "FlowLayoutPanelToolbar"
        Me.FlowLayoutPanelToolbar.Size = New System.Drawing.Size(499, 19)
        Me.FlowLayoutPanelToolbar.TabIndex = 3
        Me.FlowLayoutPanelToolbar.WrapContents = False
        '
        'VerticalLine1
        '
        Me.VerticalLine1.BackColor = System.Drawing.SystemColors.Control
        Me.VerticalLine1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.VerticalLine1.LineVerticalPadding = 6
        Me.VerticalLine1.LineWidth = 1
        Me.VerticalLine1.Location = New System.Drawing.Point(405, 0)
        Me.VerticalLine1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.VerticalLine1.Name = "VerticalLine1"
        Me.VerticalLine1.Size = New System.Drawing.Size(13, 26)
        Me.VerticalLine1.TabIndex = 6
        Me.VerticalLine1.Visible = False
        '
        'LinkLabelUpdate
        '
        Me.LinkLabelUpdate.AutoSize = True
        Me.LinkLabelUpdate.Enabled = False
        Me.LinkLabelUpdate.Location = New System.Drawing.Point(101, 3)
        Me.LinkLabelUpdate.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.LinkLabelUpdate.Name = "LinkLabelUpdate"
        Me.LinkLabelUpdate.Size = New System.Drawing.Size(246, 13)
        Me.LinkLabelUpdate.TabIndex = 7
        Me.LinkLabelUpdate.TabStop = True
        Me.LinkLabelUpdate.Text = "A new version of RD Tabs is available.  Click here."
        Me.LinkLabelUpdate.Visible = False
        '
        'PanelMenuBottomLine
        '
        Me.PanelMenuBottomLine.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelMenuBottomLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelMenuBottomLine.Location = New System.Drawing.Point(0, 19)
        Me.PanelMenuBottomLine.Name = "PanelMenuBottomLine"
        Me.PanelMenuBottomLine.Size = New System.Drawing.Size(782, 1)
        Me.PanelMenuBottomLine.TabIndex = 4
        Me.PanelMenuBottomLine.Visible = False
        '
        'PanelTabContainer
        '
        Me.PanelTabContainer.BackColor = System.Drawing.SystemColors.Control
        Me.PanelTabContainer.Controls.Add(Me.TabManagerMain)
        Me.PanelTabContainer.Controls.Add(Me.ThumbnailChooserMain)
        Me.PanelTabContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTabContainer.Location = New System.Drawing.Point(0, 21)
        Me.PanelTabContainer.Name = "PanelTabContainer"
        Me.PanelTabContainer.Size = New System.Drawing.Size(782, 541)
        Me.PanelTabContainer.TabIndex = 7
        '
        'TabManagerMain
        '
        Me.TabManagerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabManagerMain.IsPrimaryPanelActivated = False
        Me.TabManagerMain.Location = New System.Drawing.Point(0, 0)
        Me.TabManagerMain.Name = "TabManagerMain"
        Me.TabManagerMain.Size = New System.Drawing.Size(782, 541)
        Me.TabManagerMain.TabIndex = 1
        '
        'ThumbnailChooserMain
        '
        Me.ThumbnailChooserMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThumbnailChooserMain.Location = New System.Drawing.Point(0, 0)
        Me.ThumbnailChooserMain.Name = "ThumbnailChooserMain"
        Me.ThumbnailChooserMain.Size = New System.Drawing.Size(782, 541)
        Me.ThumbnailChooserMain.TabIndex = 2
        Me.ThumbnailChooserMain.ThumbnailSize = New System.Drawing.Size(150, 150)
        Me.ThumbnailChooserMain.Visible = False
        '
        'TimerResizeFixForAeroSnap
        '
        Me.TimerResizeFixForAeroSnap.Interval = 1
        '
        'NotifyIconUpdate
        '
        Me.NotifyIconUpdate.Icon = CType(resources.GetObject("NotifyIconUpdate.Icon"), System.Drawing.Icon)
        Me.NotifyIconUpdate.Text = "An update is available for RD Tabs"
        '
        'TimerUpdateRemindBalloonAgain
        '
        Me.TimerUpdateRemindBalloonAgain.Interval = 3600000
        '
        'PanelHiddenMenu
        '
        Me.PanelHiddenMenu.BackColor = System.Drawing.Color.White
        Me.PanelHiddenMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHiddenMenu.Location = New System.Drawing.Point(0, 0)
        Me.PanelHiddenMenu.Name = "PanelHiddenMenu"
        Me.PanelHiddenMenu.Size = New System.Drawing.Size(782, 1)
        Me.PanelHiddenMenu.TabIndex = 6
        Me.PanelHiddenMenu.Visible = False
        '
        'TimerProcessMonitoring
        '
        Me.TimerProcessMonitoring.Interval = 20000
        '
        'TimerShowSysKeyHelp
        '
        Me.TimerShowSysKeyHelp.Interval = 1
        '
        'RDTabsMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(782, 562)
        Me.Controls.Add(Me.PanelTabContainer)
        Me.Controls.Add(Me.PanelMenu)
        Me.Controls.Add(Me.PanelHiddenMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStripTop
        Me.MinimumSize = New System.Drawing.Size(700, 520)
        Me.Name = "RDTabsMain"
        Me.Text = "RD Tabs"
        Me.MenuStripTop.ResumeLayout(False)
        Me.MenuStripTop.PerformLayout()
        Me.ContextMenuStripNotifyIcon.ResumeLayout(False)
        Me.PanelMenu.ResumeLayout(False)
        Me.PanelMenu.PerformLayout()
        Me.FlowLayoutPanelToolbar.ResumeLayout(False)
        Me.FlowLayoutPanelToolbar.PerformLayout()
        Me.PanelTabContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
