Partial Class RDTabsMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents AboutRemoteDesktopTabsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloseActiveTabToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents CloseAllTabsAndTabPanesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStripNotifyIcon As ContextMenuStrip
    Friend WithEvents DefaultConnectionPropertiesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DisconnectFromActiveTabToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DonateToSupportRDTabsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FullScreenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NIShowRDTabsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewTabToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NorveTecToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RDTabsForumsTechnicalSupportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RDTabsUpdateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RDTabsWebsiteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReconnectTheActiveTabToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoteComputerInformationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveActiveTabToFavoritesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolTipMain As ToolTip
    Friend WithEvents ToolToolStripMenuItem As ToolStripMenuItem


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
