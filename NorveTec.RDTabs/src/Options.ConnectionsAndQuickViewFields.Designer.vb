Partial Class Options
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownRedialPause As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMRUServers As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelMRUServers As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownThumbnailHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownThumbnailWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxDisableSplashScreen As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDownRedialTimes As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPageConnections As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LabelFavorite As System.Windows.Forms.Label
    Friend WithEvents LabelFolder As System.Windows.Forms.Label
    Friend WithEvents TextBoxStartupFavorite As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSelectFavorite As System.Windows.Forms.Button
    Friend WithEvents CheckBoxShowInTaskBar As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShowIconInTaskTray As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonClearFavoriteEntry As System.Windows.Forms.Button
    Friend WithEvents LabelMaximumReconnectAttempts As System.Windows.Forms.Label
    Friend WithEvents LabelReconnectTime As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownReconnectionAttemptSeconds As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownReconnectionAttempts As System.Windows.Forms.NumericUpDown
    Friend WithEvents LinkLabelHelpFavoriteFolder As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelHint As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAppStartAutomaticallyConnect As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxPromptBeforeClosingAllTabsExceptActiveTabInPane As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxPromptBeforeClosingAllTabsInATabPane As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxPromptBeforeClosingAllTabsAndTabPanes As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMenuBarRequiresClick As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPageThumbnailSelector As System.Windows.Forms.TabPage
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxTabSelectorAutoSelect As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTabSelectorKeyboardFocus As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxStealFocus As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxMiddleClickClose As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShowConsoleOnOutput As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutomaticallyCloseTabOnDisconnect As System.Windows.Forms.CheckBox

End Class
