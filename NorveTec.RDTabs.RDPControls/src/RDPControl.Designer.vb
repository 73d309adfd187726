Partial Public Class RDPControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim MultilabelItem1 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem2 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem3 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem4 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem5 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem6 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItemCancelButton As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItemReconnectingCover As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem15 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem16 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem17 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem18 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim WaitCircle As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Dim MultilabelItem13 As NorveTec.Controls.MultilabelItem = New NorveTec.Controls.MultilabelItem()
        Me.ContextMenuStripMainMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveToFavoritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectionHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeDisplayNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenCaptureEntireDesktopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenCaptureRegionOfDesktopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScaleDesktopToFitPaneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaintainAspectRatioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseTabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelTerminal = New System.Windows.Forms.Panel()
        Me.PanelCoverAxControl = New System.Windows.Forms.Panel()
        Me.MultilabelConnectTo = New NorveTec.Controls.Multilabel()
        Me.ButtonConnectToConnect = New System.Windows.Forms.Button()
        Me.ButtonCloseTab = New System.Windows.Forms.Button()
        Me.ButtonImport = New System.Windows.Forms.Button()
        Me.MultilabelConnecting = New NorveTec.Controls.Multilabel()
        Me.MultilabelConnectingCircle = New NorveTec.Controls.Multilabel()
        Me.TimerConnectToAfterInitialize = New System.Windows.Forms.Timer(Me.components)
        Me.TimerStatusStripUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.TimerRedial = New System.Windows.Forms.Timer(Me.components)
        Me.TimerErrorBlink = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStripScreenCapture = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerDisconnect = New System.Windows.Forms.Timer(Me.components)
        Me.ConnectionStatusBarRDP = New NorveTec.RDTabs.RDPControls.ConnectionStatusBar()
        Me.TimerDisplayTickleWorkaround = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDeferredScaleWorkOnResize = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStripMainMenu.SuspendLayout()
        Me.PanelTerminal.SuspendLayout()
        Me.PanelCoverAxControl.SuspendLayout()
        Me.MultilabelConnectTo.SuspendLayout()
        Me.ContextMenuStripScreenCapture.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStripMainMenu
        '
        Me.ContextMenuStripMainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToFavoritesToolStripMenuItem, Me.ConnectionHistoryToolStripMenuItem, Me.ChangeDisplayNameToolStripMenuItem, Me.ScreenCaptureEntireDesktopToolStripMenuItem, Me.ScreenCaptureRegionOfDesktopToolStripMenuItem, Me.ToolStripSeparator2, Me.ScaleDesktopToFitPaneToolStripMenuItem, Me.MaintainAspectRatioToolStripMenuItem, Me.ToolStripSeparator1, Me.ReconnectToolStripMenuItem, Me.DisconnectToolStripMenuItem, Me.CloseTabToolStripMenuItem})
        Me.ContextMenuStripMainMenu.Name = "ContextMenuStripMainMenu"
        Me.ContextMenuStripMainMenu.Size = New System.Drawing.Size(296, 236)
        '
        'SaveToFavoritesToolStripMenuItem
        '
        Me.SaveToFavoritesToolStripMenuItem.Name = "SaveToFavoritesToolStripMenuItem"
        Me.SaveToFavoritesToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.SaveToFavoritesToolStripMenuItem.Text = "&Save to Favorites"
        '
        'ConnectionHistoryToolStripMenuItem
        '
        Me.ConnectionHistoryToolStripMenuItem.Enabled = False
        Me.ConnectionHistoryToolStripMenuItem.Name = "ConnectionHistoryToolStripMenuItem"
        Me.ConnectionHistoryToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ConnectionHistoryToolStripMenuItem.Text = "C&onnection History"
        '
        'ChangeDisplayNameToolStripMenuItem
        '
        Me.ChangeDisplayNameToolStripMenuItem.Name = "ChangeDisplayNameToolStripMenuItem"
        Me.ChangeDisplayNameToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ChangeDisplayNameToolStripMenuItem.Text = "C&hange Display Name"
        '
        'ScreenCaptureEntireDesktopToolStripMenuItem
        '
        Me.ScreenCaptureEntireDesktopToolStripMenuItem.Name = "ScreenCaptureEntireDesktopToolStripMenuItem"
        Me.ScreenCaptureEntireDesktopToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ScreenCaptureEntireDesktopToolStripMenuItem.Text = "Screen Capture &Entire Desktop"
        '
        'ScreenCaptureRegionOfDesktopToolStripMenuItem
        '
        Me.ScreenCaptureRegionOfDesktopToolStripMenuItem.Name = "ScreenCaptureRegionOfDesktopToolStripMenuItem"
        Me.ScreenCaptureRegionOfDesktopToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ScreenCaptureRegionOfDesktopToolStripMenuItem.Text = "Screen Capture Re&gion of Desktop"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(292, 6)
        '
        'ScaleDesktopToFitPaneToolStripMenuItem
        '
        Me.ScaleDesktopToFitPaneToolStripMenuItem.CheckOnClick = True
        Me.ScaleDesktopToFitPaneToolStripMenuItem.Name = "ScaleDesktopToFitPaneToolStripMenuItem"
        Me.ScaleDesktopToFitPaneToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ScaleDesktopToFitPaneToolStripMenuItem.Text = "Sc&ale Oversized Desktop to Fit in Tab Pane"
        '
        'MaintainAspectRatioToolStripMenuItem
        '
        Me.MaintainAspectRatioToolStripMenuItem.CheckOnClick = True
        Me.MaintainAspectRatioToolStripMenuItem.Enabled = False
        Me.MaintainAspectRatioToolStripMenuItem.Name = "MaintainAspectRatioToolStripMenuItem"
        Me.MaintainAspectRatioToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.MaintainAspectRatioToolStripMenuItem.Text = "&Maintain Aspect Ratio"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(292, 6)
        '
        'ReconnectToolStripMenuItem
        '
        Me.ReconnectToolStripMenuItem.Name = "ReconnectToolStripMenuItem"
        Me.ReconnectToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ReconnectToolStripMenuItem.Text = "&Reconnect"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.DisconnectToolStripMenuItem.Text = "&Disconnect"
        '
        'CloseTabToolStripMenuItem
        '
        Me.CloseTabToolStripMenuItem.Name = "CloseTabToolStripMenuItem"
        Me.CloseTabToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.CloseTabToolStripMenuItem.Text = "&Close Tab"
        '
        'PanelTerminal
        '
        Me.PanelTerminal.AutoScroll = True
        Me.PanelTerminal.BackColor = System.Drawing.SystemColors.Window
        Me.PanelTerminal.Controls.Add(Me.PanelCoverAxControl)
        Me.PanelTerminal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTerminal.Location = New System.Drawing.Point(0, 21)
        Me.PanelTerminal.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTerminal.Name = "PanelTerminal"
        Me.PanelTerminal.Size = New System.Drawing.Size(700, 479)
        Me.PanelTerminal.TabIndex = 1
        '
        'PanelCoverAxControl
        '
        Me.PanelCoverAxControl.BackColor = System.Drawing.SystemColors.Window
        Me.PanelCoverAxControl.Controls.Add(Me.MultilabelConnectTo)
        Me.PanelCoverAxControl.Controls.Add(Me.MultilabelConnecting)
        Me.PanelCoverAxControl.Controls.Add(Me.MultilabelConnectingCircle)
        Me.PanelCoverAxControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCoverAxControl.Location = New System.Drawing.Point(0, 0)
        Me.PanelCoverAxControl.Name = "PanelCoverAxControl"
        Me.PanelCoverAxControl.Size = New System.Drawing.Size(700, 479)
        Me.PanelCoverAxControl.TabIndex = 0
        '
        'MultilabelConnectTo
        '
        Me.MultilabelConnectTo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MultilabelConnectTo.BackColor = System.Drawing.SystemColors.Window
        Me.MultilabelConnectTo.Controls.Add(Me.ButtonConnectToConnect)
        Me.MultilabelConnectTo.Controls.Add(Me.ButtonCloseTab)
        Me.MultilabelConnectTo.Controls.Add(Me.ButtonImport)
        MultilabelItem1.Align = System.Drawing.ContentAlignment.TopLeft
        MultilabelItem1.BackColor = System.Drawing.SystemColors.ControlDark
        MultilabelItem1.BackColorDark = System.Drawing.SystemColors.ControlDark
        MultilabelItem1.BackColorLight = System.Drawing.SystemColors.ControlDark
        MultilabelItem1.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem1.DrawBorder = True
        MultilabelItem1.DrawBorderHover = False
        MultilabelItem1.Enabled = True
        MultilabelItem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        MultilabelItem1.ForeColor = System.Drawing.SystemColors.ControlDark
        MultilabelItem1.ForeColor2 = System.Drawing.SystemColors.ControlDark
        MultilabelItem1.Image = Nothing
        MultilabelItem1.IsButton = False
        MultilabelItem1.LastMouseHovering = False
        MultilabelItem1.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem1.Location = New System.Drawing.Point(0, 0)
        MultilabelItem1.Name = "TitleBG"
        MultilabelItem1.Size = New System.Drawing.Size(599, 27)
        MultilabelItem1.Text = ""
        MultilabelItem1.Type = NorveTec.Controls.MultilabelItem.LabelType.Rectangle
        MultilabelItem1.Visible = True
        MultilabelItem2.Align = System.Drawing.ContentAlignment.TopCenter
        MultilabelItem2.BackColor = System.Drawing.Color.Transparent
        MultilabelItem2.BackColorDark = System.Drawing.Color.Transparent
        MultilabelItem2.BackColorLight = System.Drawing.Color.Transparent
        MultilabelItem2.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem2.DrawBorder = False
        MultilabelItem2.DrawBorderHover = False
        MultilabelItem2.Enabled = True
        MultilabelItem2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MultilabelItem2.ForeColor = System.Drawing.SystemColors.Window
        MultilabelItem2.ForeColor2 = System.Drawing.SystemColors.Window
        MultilabelItem2.Image = Nothing
        MultilabelItem2.IsButton = False
        MultilabelItem2.LastMouseHovering = False
        MultilabelItem2.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem2.Location = New System.Drawing.Point(3, 2)
        MultilabelItem2.Name = "Title"
        MultilabelItem2.Size = New System.Drawing.Size(599, 25)
        MultilabelItem2.Text = "New Connection"
        MultilabelItem2.Type = NorveTec.Controls.MultilabelItem.LabelType.Text
        MultilabelItem2.Visible = True
        MultilabelItem3.Align = System.Drawing.ContentAlignment.MiddleCenter
        MultilabelItem3.BackColor = System.Drawing.Color.Transparent
        MultilabelItem3.BackColorDark = System.Drawing.Color.Transparent
        MultilabelItem3.BackColorLight = System.Drawing.Color.Transparent
        MultilabelItem3.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem3.DrawBorder = False
        MultilabelItem3.DrawBorderHover = False
        MultilabelItem3.Enabled = True
        MultilabelItem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        MultilabelItem3.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItem3.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItem3.Image = Nothing
        MultilabelItem3.IsButton = False
        MultilabelItem3.LastMouseHovering = False
        MultilabelItem3.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem3.Location = New System.Drawing.Point(0, 0)
        MultilabelItem3.Name = "ErrorIcon"
        MultilabelItem3.Size = New System.Drawing.Size(32, 32)
        MultilabelItem3.Text = ""
        MultilabelItem3.Type = NorveTec.Controls.MultilabelItem.LabelType.Image
        MultilabelItem3.Visible = False
        MultilabelItem4.Align = System.Drawing.ContentAlignment.TopLeft
        MultilabelItem4.BackColor = System.Drawing.SystemColors.ControlLightLight
        MultilabelItem4.BackColorDark = System.Drawing.Color.Transparent
        MultilabelItem4.BackColorLight = System.Drawing.Color.Transparent
        MultilabelItem4.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem4.DrawBorder = True
        MultilabelItem4.DrawBorderHover = False
        MultilabelItem4.Enabled = True
        MultilabelItem4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        MultilabelItem4.ForeColor = System.Drawing.SystemColors.ControlDark
        MultilabelItem4.ForeColor2 = System.Drawing.SystemColors.ControlDark
        MultilabelItem4.Image = Nothing
        MultilabelItem4.IsButton = False
        MultilabelItem4.LastMouseHovering = False
        MultilabelItem4.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem4.Location = New System.Drawing.Point(0, 24)
        MultilabelItem4.Name = "Box"
        MultilabelItem4.Size = New System.Drawing.Size(599, 120)
        MultilabelItem4.Text = ""
        MultilabelItem4.Type = NorveTec.Controls.MultilabelItem.LabelType.Rectangle
        MultilabelItem4.Visible = True
        MultilabelItem5.Align = System.Drawing.ContentAlignment.MiddleCenter
        MultilabelItem5.BackColor = System.Drawing.Color.Transparent
        MultilabelItem5.BackColorDark = System.Drawing.Color.Transparent
        MultilabelItem5.BackColorLight = System.Drawing.Color.Transparent
        MultilabelItem5.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem5.DrawBorder = False
        MultilabelItem5.DrawBorderHover = False
        MultilabelItem5.Enabled = True
        MultilabelItem5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MultilabelItem5.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItem5.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItem5.Image = Nothing
        MultilabelItem5.IsButton = False
        MultilabelItem5.LastMouseHovering = False
        MultilabelItem5.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem5.Location = New System.Drawing.Point(3, 24)
        MultilabelItem5.Name = "Message"
        MultilabelItem5.Size = New System.Drawing.Size(599, 120)
        MultilabelItem5.Text = ""
        MultilabelItem5.Type = NorveTec.Controls.MultilabelItem.LabelType.Text
        MultilabelItem5.Visible = True
        MultilabelItem6.Align = System.Drawing.ContentAlignment.TopLeft
        MultilabelItem6.BackColor = System.Drawing.Color.Red
        MultilabelItem6.BackColorDark = System.Drawing.Color.Transparent
        MultilabelItem6.BackColorLight = System.Drawing.Color.Transparent
        MultilabelItem6.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem6.DrawBorder = True
        MultilabelItem6.DrawBorderHover = False
        MultilabelItem6.Enabled = True
        MultilabelItem6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        MultilabelItem6.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItem6.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItem6.Image = Nothing
        MultilabelItem6.IsButton = False
        MultilabelItem6.LastMouseHovering = False
        MultilabelItem6.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem6.Location = New System.Drawing.Point(0, 145)
        MultilabelItem6.Name = "Control"
        MultilabelItem6.Size = New System.Drawing.Size(599, 240)
        MultilabelItem6.Text = ""
        MultilabelItem6.Type = NorveTec.Controls.MultilabelItem.LabelType.Rectangle
        MultilabelItem6.Visible = False
        Me.MultilabelConnectTo.Items.Add(MultilabelItem1)
        Me.MultilabelConnectTo.Items.Add(MultilabelItem2)
        Me.MultilabelConnectTo.Items.Add(MultilabelItem3)
        Me.MultilabelConnectTo.Items.Add(MultilabelItem4)
        Me.MultilabelConnectTo.Items.Add(MultilabelItem5)
        Me.MultilabelConnectTo.Items.Add(MultilabelItem6)
        Me.MultilabelConnectTo.Location = New System.Drawing.Point(50, 30)
        Me.MultilabelConnectTo.Name = "MultilabelConnectTo"
        Me.MultilabelConnectTo.PaintBackground = True
        Me.MultilabelConnectTo.Size = New System.Drawing.Size(600, 420)
        Me.MultilabelConnectTo.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.MultilabelConnectTo.TabIndex = 1
        Me.MultilabelConnectTo.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.MultilabelConnectTo.TextRenderMode = NorveTec.Controls.Multilabel.TextRenderingMode.GDI
        Me.MultilabelConnectTo.UseSelfDoubleBuffer = False
        Me.MultilabelConnectTo.UseSystemDoubleBuffer = False
        '
        'ButtonConnectToConnect
        '
        Me.ButtonConnectToConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonConnectToConnect.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonConnectToConnect.Location = New System.Drawing.Point(419, 395)
        Me.ButtonConnectToConnect.Name = "ButtonConnectToConnect"
        Me.ButtonConnectToConnect.Size = New System.Drawing.Size(88, 23)
        Me.ButtonConnectToConnect.TabIndex = 2
        Me.ButtonConnectToConnect.Text = "C&onnect"
        Me.ButtonConnectToConnect.UseVisualStyleBackColor = True
        '
        'ButtonCloseTab
        '
        Me.ButtonCloseTab.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCloseTab.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCloseTab.Location = New System.Drawing.Point(513, 395)
        Me.ButtonCloseTab.Name = "ButtonCloseTab"
        Me.ButtonCloseTab.Size = New System.Drawing.Size(88, 23)
        Me.ButtonCloseTab.TabIndex = 3
        Me.ButtonCloseTab.Text = "C&lose Tab"
        Me.ButtonCloseTab.UseVisualStyleBackColor = True
        '
        'ButtonImport
        '
        Me.ButtonImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonImport.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonImport.Location = New System.Drawing.Point(0, 395)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(107, 23)
        Me.ButtonImport.TabIndex = 1
        Me.ButtonImport.Text = "&Import RDP File..."
        Me.ButtonImport.UseVisualStyleBackColor = True
        '
        'MultilabelConnecting
        '
        Me.MultilabelConnecting.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MultilabelConnecting.BackColor = System.Drawing.SystemColors.Window
        MultilabelItemCancelButton.Align = System.Drawing.ContentAlignment.MiddleCenter
        MultilabelItemCancelButton.BackColor = System.Drawing.SystemColors.Control
        MultilabelItemCancelButton.BackColorDark = System.Drawing.SystemColors.ControlDark
        MultilabelItemCancelButton.BackColorLight = System.Drawing.SystemColors.ControlLightLight
        MultilabelItemCancelButton.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItemCancelButton.DrawBorder = True
        MultilabelItemCancelButton.DrawBorderHover = False
        MultilabelItemCancelButton.Enabled = False
        MultilabelItemCancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MultilabelItemCancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        MultilabelItemCancelButton.ForeColor2 = System.Drawing.SystemColors.ControlText
        MultilabelItemCancelButton.Image = Nothing
        MultilabelItemCancelButton.IsButton = True
        MultilabelItemCancelButton.LastMouseHovering = False
        MultilabelItemCancelButton.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItemCancelButton.Location = New System.Drawing.Point(90, 320)
        MultilabelItemCancelButton.Name = "CancelButton"
        MultilabelItemCancelButton.Size = New System.Drawing.Size(206, 30)
        MultilabelItemCancelButton.Text = "Cancel Connection (ESC)"
        MultilabelItemCancelButton.Type = NorveTec.Controls.MultilabelItem.LabelType.Text
        MultilabelItemCancelButton.Visible = True
        MultilabelItemReconnectingCover.Align = System.Drawing.ContentAlignment.TopLeft
        MultilabelItemReconnectingCover.BackColor = System.Drawing.SystemColors.Window
        MultilabelItemReconnectingCover.BackColorDark = System.Drawing.SystemColors.Window
        MultilabelItemReconnectingCover.BackColorLight = System.Drawing.SystemColors.Window
        MultilabelItemReconnectingCover.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItemReconnectingCover.DrawBorder = False
        MultilabelItemReconnectingCover.DrawBorderHover = False
        MultilabelItemReconnectingCover.Enabled = True
        MultilabelItemReconnectingCover.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        MultilabelItemReconnectingCover.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItemReconnectingCover.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItemReconnectingCover.Image = Nothing
        MultilabelItemReconnectingCover.IsButton = False
        MultilabelItemReconnectingCover.LastMouseHovering = False
        MultilabelItemReconnectingCover.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItemReconnectingCover.Location = New System.Drawing.Point(0, 0)
        MultilabelItemReconnectingCover.Name = "ReconnectingCover"
        MultilabelItemReconnectingCover.Size = New System.Drawing.Size(386, 356)
        MultilabelItemReconnectingCover.Text = ""
        MultilabelItemReconnectingCover.Type = NorveTec.Controls.MultilabelItem.LabelType.Rectangle
        MultilabelItemReconnectingCover.Visible = False
        MultilabelItem15.Align = System.Drawing.ContentAlignment.MiddleCenter
        MultilabelItem15.BackColor = System.Drawing.Color.Transparent
        MultilabelItem15.BackColorDark = System.Drawing.Color.Transparent
        MultilabelItem15.BackColorLight = System.Drawing.Color.Transparent
        MultilabelItem15.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem15.DrawBorder = False
        MultilabelItem15.DrawBorderHover = False
        MultilabelItem15.Enabled = True
        MultilabelItem15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MultilabelItem15.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItem15.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItem15.Image = Nothing
        MultilabelItem15.IsButton = False
        MultilabelItem15.LastMouseHovering = False
        MultilabelItem15.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem15.Location = New System.Drawing.Point(0, 35)
        MultilabelItem15.Name = "LastResult"
        MultilabelItem15.Size = New System.Drawing.Size(385, 275)
        MultilabelItem15.Text = ""
        MultilabelItem15.Type = NorveTec.Controls.MultilabelItem.LabelType.Text
        MultilabelItem15.Visible = False
        MultilabelItem16.Align = System.Drawing.ContentAlignment.TopCenter
        MultilabelItem16.BackColor = System.Drawing.Color.Transparent
        MultilabelItem16.BackColorDark = System.Drawing.Color.Transparent
        MultilabelItem16.BackColorLight = System.Drawing.Color.Transparent
        MultilabelItem16.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem16.DrawBorder = False
        MultilabelItem16.DrawBorderHover = False
        MultilabelItem16.Enabled = True
        MultilabelItem16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MultilabelItem16.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItem16.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItem16.Image = Nothing
        MultilabelItem16.IsButton = False
        MultilabelItem16.LastMouseHovering = False
        MultilabelItem16.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem16.Location = New System.Drawing.Point(0, 8)
        MultilabelItem16.Name = "ReconnectingText"
        MultilabelItem16.Size = New System.Drawing.Size(386, 60)
        MultilabelItem16.Text = "Reconnecting..."
        MultilabelItem16.Type = NorveTec.Controls.MultilabelItem.LabelType.Text
        MultilabelItem16.Visible = False
        MultilabelItem17.Align = System.Drawing.ContentAlignment.MiddleCenter
        MultilabelItem17.BackColor = System.Drawing.SystemColors.Control
        MultilabelItem17.BackColorDark = System.Drawing.SystemColors.ControlDark
        MultilabelItem17.BackColorLight = System.Drawing.SystemColors.ControlLightLight
        MultilabelItem17.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem17.DrawBorder = True
        MultilabelItem17.DrawBorderHover = False
        MultilabelItem17.Enabled = False
        MultilabelItem17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MultilabelItem17.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItem17.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItem17.Image = Nothing
        MultilabelItem17.IsButton = True
        MultilabelItem17.LastMouseHovering = False
        MultilabelItem17.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem17.Location = New System.Drawing.Point(90, 320)
        MultilabelItem17.Name = "CancelRedialButton"
        MultilabelItem17.Size = New System.Drawing.Size(206, 30)
        MultilabelItem17.Text = "Cancel (ESC)"
        MultilabelItem17.Type = NorveTec.Controls.MultilabelItem.LabelType.Text
        MultilabelItem17.Visible = False
        MultilabelItem18.Align = System.Drawing.ContentAlignment.MiddleCenter
        MultilabelItem18.BackColor = System.Drawing.SystemColors.Window
        MultilabelItem18.BackColorDark = System.Drawing.SystemColors.Window
        MultilabelItem18.BackColorLight = System.Drawing.SystemColors.Window
        MultilabelItem18.DisabledTextColor = System.Drawing.SystemColors.WindowText
        MultilabelItem18.DrawBorder = False
        MultilabelItem18.DrawBorderHover = False
        MultilabelItem18.Enabled = True
        MultilabelItem18.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!)
        MultilabelItem18.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItem18.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItem18.Image = Nothing
        MultilabelItem18.IsButton = False
        MultilabelItem18.LastMouseHovering = False
        MultilabelItem18.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem18.Location = New System.Drawing.Point(0, 0)
        MultilabelItem18.Name = "DisconnectingText"
        MultilabelItem18.Size = New System.Drawing.Size(386, 356)
        MultilabelItem18.Text = "Disconnecting... Please wait."
        MultilabelItem18.Type = NorveTec.Controls.MultilabelItem.LabelType.Text
        MultilabelItem18.Visible = False
        Me.MultilabelConnecting.Items.Add(MultilabelItemCancelButton)
        Me.MultilabelConnecting.Items.Add(MultilabelItemReconnectingCover)
        Me.MultilabelConnecting.Items.Add(MultilabelItem15)
        Me.MultilabelConnecting.Items.Add(MultilabelItem16)
        Me.MultilabelConnecting.Items.Add(MultilabelItem17)
        Me.MultilabelConnecting.Items.Add(MultilabelItem18)
        Me.MultilabelConnecting.Location = New System.Drawing.Point(157, 61)
        Me.MultilabelConnecting.Name = "MultilabelConnecting"
        Me.MultilabelConnecting.PaintBackground = False
        Me.MultilabelConnecting.Size = New System.Drawing.Size(386, 356)
        Me.MultilabelConnecting.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.MultilabelConnecting.TabIndex = 1
        Me.MultilabelConnecting.TabStop = False
        Me.MultilabelConnecting.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.MultilabelConnecting.TextRenderMode = NorveTec.Controls.Multilabel.TextRenderingMode.Forms
        Me.MultilabelConnecting.UseSelfDoubleBuffer = True
        Me.MultilabelConnecting.UseSystemDoubleBuffer = False
        '
        'MultilabelConnectingCircle
        '
        Me.MultilabelConnectingCircle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MultilabelConnectingCircle.BackColor = System.Drawing.SystemColors.Window
        WaitCircle.Align = System.Drawing.ContentAlignment.TopCenter
        WaitCircle.BackColor = System.Drawing.Color.Transparent
        WaitCircle.BackColorDark = System.Drawing.Color.Transparent
        WaitCircle.BackColorLight = System.Drawing.Color.Transparent
        WaitCircle.DisabledTextColor = System.Drawing.SystemColors.GrayText
        WaitCircle.DrawBorder = False
        WaitCircle.DrawBorderHover = False
        WaitCircle.Enabled = True
        WaitCircle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        WaitCircle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(135, Byte), Integer))
        WaitCircle.ForeColor2 = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(22, Byte), Integer))
        WaitCircle.Image = Nothing
        WaitCircle.IsButton = False
        WaitCircle.LastMouseHovering = False
        WaitCircle.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        WaitCircle.Location = New System.Drawing.Point(143, 0)
        WaitCircle.Name = "WaitCircle"
        WaitCircle.Size = New System.Drawing.Size(100, 100)
        WaitCircle.Text = ""
        WaitCircle.Type = NorveTec.Controls.MultilabelItem.LabelType.WaitCircle
        WaitCircle.Visible = True
        MultilabelItem13.Align = System.Drawing.ContentAlignment.MiddleCenter
        MultilabelItem13.BackColor = System.Drawing.Color.Transparent
        MultilabelItem13.BackColorDark = System.Drawing.Color.Transparent
        MultilabelItem13.BackColorLight = System.Drawing.Color.Transparent
        MultilabelItem13.DisabledTextColor = System.Drawing.SystemColors.GrayText
        MultilabelItem13.DrawBorder = False
        MultilabelItem13.DrawBorderHover = False
        MultilabelItem13.Enabled = True
        MultilabelItem13.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MultilabelItem13.ForeColor = System.Drawing.SystemColors.WindowText
        MultilabelItem13.ForeColor2 = System.Drawing.SystemColors.WindowText
        MultilabelItem13.Image = Nothing
        MultilabelItem13.IsButton = False
        MultilabelItem13.LastMouseHovering = False
        MultilabelItem13.LastMouseState = NorveTec.Controls.MultilabelItem.MouseState.None
        MultilabelItem13.Location = New System.Drawing.Point(0, 0)
        MultilabelItem13.Name = "ConnectingText"
        MultilabelItem13.Size = New System.Drawing.Size(385, 100)
        MultilabelItem13.Text = "Connecting to server..."
        MultilabelItem13.Type = NorveTec.Controls.MultilabelItem.LabelType.Text
        MultilabelItem13.Visible = True
        Me.MultilabelConnectingCircle.Items.Add(WaitCircle)
        Me.MultilabelConnectingCircle.Items.Add(MultilabelItem13)
        Me.MultilabelConnectingCircle.Location = New System.Drawing.Point(157, 189)
        Me.MultilabelConnectingCircle.Name = "MultilabelConnectingCircle"
        Me.MultilabelConnectingCircle.PaintBackground = False
        Me.MultilabelConnectingCircle.Size = New System.Drawing.Size(386, 100)
        Me.MultilabelConnectingCircle.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.MultilabelConnectingCircle.TabIndex = 4
        Me.MultilabelConnectingCircle.TabStop = False
        Me.MultilabelConnectingCircle.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.MultilabelConnectingCircle.TextRenderMode = NorveTec.Controls.Multilabel.TextRenderingMode.Forms
        Me.MultilabelConnectingCircle.UseSelfDoubleBuffer = True
        Me.MultilabelConnectingCircle.UseSystemDoubleBuffer = False
        '
        'TimerStatusStripUpdate
        '
        Me.TimerStatusStripUpdate.Interval = 500
        '
        'TimerRedial
        '
        Me.TimerRedial.Interval = 1000
        '
        'TimerErrorBlink
        '
        Me.TimerErrorBlink.Interval = 300
        '
        'ContextMenuStripScreenCapture
        '
        Me.ContextMenuStripScreenCapture.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem, Me.CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem})
        Me.ContextMenuStripScreenCapture.Name = "ContextMenuStripScreenCapture"
        Me.ContextMenuStripScreenCapture.Size = New System.Drawing.Size(299, 48)
        '
        'CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem
        '
        Me.CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem.Enabled = False
        Me.CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem.Name = "CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem"
        Me.CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem.Size = New System.Drawing.Size(298, 22)
        Me.CONTEXTScreenCaptureEntireRemoteDesktopToolStripMenuItem.Text = "Screen Capture &Entire Remote Desktop"
        '
        'CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem
        '
        Me.CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem.Enabled = False
        Me.CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem.Name = "CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem"
        Me.CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem.Size = New System.Drawing.Size(298, 22)
        Me.CONTEXTScreenCaptureRegionOfRemoteDesktopToolStripMenuItem.Text = "Screen Capture Re&gion of Remote Desktop"
        '
        'TimerDisconnect
        '
        Me.TimerDisconnect.Interval = 900
        '
        'ConnectionStatusBarRDP
        '
        Me.ConnectionStatusBarRDP.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ConnectionStatusBarRDP.ConnectionMenuText = ""
        Me.ConnectionStatusBarRDP.ConnectionNotesText = ""
        Me.ConnectionStatusBarRDP.ConnectionResolutionText = ""
        Me.ConnectionStatusBarRDP.ConnectionSecurityText = ""
        Me.ConnectionStatusBarRDP.ConnectionSharedResourcesText = ""
        Me.ConnectionStatusBarRDP.ConnectionTimerText = ""
        Me.ConnectionStatusBarRDP.Dock = System.Windows.Forms.DockStyle.Top
        Me.ConnectionStatusBarRDP.Location = New System.Drawing.Point(0, 0)
        Me.ConnectionStatusBarRDP.Margin = New System.Windows.Forms.Padding(0)
        Me.ConnectionStatusBarRDP.Name = "ConnectionStatusBarRDP"
        Me.ConnectionStatusBarRDP.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ConnectionStatusBarRDP.RightButtonAddFavoriteEnabled = True
        Me.ConnectionStatusBarRDP.RightButtonCloseEnabeld = True
        Me.ConnectionStatusBarRDP.RightButtonDisconnectEnabled = True
        Me.ConnectionStatusBarRDP.RightButtonHistoryEnabled = True
        Me.ConnectionStatusBarRDP.RightButtonReconnectEnabled = True
        Me.ConnectionStatusBarRDP.RightButtonScreenshotEnabled = True
        Me.ConnectionStatusBarRDP.RightButtonScreenshotRegionEnabled = True
        Me.ConnectionStatusBarRDP.Size = New System.Drawing.Size(700, 21)
        Me.ConnectionStatusBarRDP.TabIndex = 7
        Me.ConnectionStatusBarRDP.TabStop = False
        '
        'TimerDisplayTickleWorkaround
        '
        Me.TimerDisplayTickleWorkaround.Interval = 500
        '
        'TimerDeferredScaleWorkOnResize
        '
        Me.TimerDeferredScaleWorkOnResize.Interval = 50
        '
        'RDPControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelTerminal)
        Me.Controls.Add(Me.ConnectionStatusBarRDP)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "RDPControl"
        Me.Size = New System.Drawing.Size(700, 500)
        Me.ContextMenuStripMainMenu.ResumeLayout(False)
        Me.PanelTerminal.ResumeLayout(False)
        Me.PanelCoverAxControl.ResumeLayout(False)
        Me.MultilabelConnectTo.ResumeLayout(False)
        Me.ContextMenuStripScreenCapture.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
