Partial Class RDTabsMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents NIExitRDTabsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloseAllTabsInActivePaneExceptActiveTabToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloseAllTabsInActivePaneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListAllSysKeysToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InActivePaneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InNewPaneToTheRightToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents InNewPaneToTheLeftToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InNewPaneAboveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InNewPaneBelowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents DetachedFloatingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ScreenCaptureActiveTabToClipboardToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TimerDetectLatestRDP As Timer
    Friend WithEvents ConnectionThumbnailsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowHideMenuBarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ProfileCleanupUtilityToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NIOptionsToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents NIRemoteComputerInformationToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ScreenCaptureRegionOfActiveTabToClipboardToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewConsoleWindowOutputToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewTabWindowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents MicrosoftTerminalServicesManagerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CustomizeStatusBarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PowerShellScriptManagerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PanelHiddenMenu As NorveTec.Controls.TransparentPanel
    Friend WithEvents LabelEscapeNotify As Label
    Friend WithEvents PanelMenu As Panel
    Friend WithEvents PanelTabContainer As Panel
    Friend WithEvents FlowLayoutPanelToolbar As FlowLayoutPanel
    Friend WithEvents ButtonFullScreen As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonQuickView As NorveTec.Controls.AvianButton
    Friend WithEvents TimerResizeFixForAeroSnap As Timer
    Friend WithEvents VerticalLine1 As NorveTec.Controls.VerticalLine
    Friend WithEvents ButtonCloseApplication As NorveTec.Controls.AvianButton
End Class
