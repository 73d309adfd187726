<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomizeStatusBar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Connection Status / Menu")
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Time Connected")
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Resolution / Bit Depth")
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Security Layer")
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Shared Resources")
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Notes (First Line)")
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Save to Favorites", 0)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Connection History", 1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Screen Capture", 2)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Screen Capture (Region)", "camera_region.ico")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Edit Notes")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Disconnect and then Reconnect")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Reconnect", 4)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Disconnect", 3)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Close Tab", 5)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomizeStatusBar))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PanelBottomLeft = New System.Windows.Forms.Panel()
        Me.ButtonLeftUp = New System.Windows.Forms.Button()
        Me.ButtonLeftDown = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.LabelBottomLeft = New System.Windows.Forms.Label()
        Me.LabelTitleLeft = New System.Windows.Forms.Label()
        Me.ListViewLeft = New NorveTec.Controls.DragListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PanelInsertLeft = New System.Windows.Forms.Panel()
        Me.PanelBottomRight = New System.Windows.Forms.Panel()
        Me.ButtonRightUp = New System.Windows.Forms.Button()
        Me.ButtonRightDown = New System.Windows.Forms.Button()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.LabelBottomRight = New System.Windows.Forms.Label()
        Me.LabelTitleRight = New System.Windows.Forms.Label()
        Me.ListViewRight = New NorveTec.Controls.DragListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageListRight = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelInsertRight = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TimerSetUpDownArrowsEnabled = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PanelBottomLeft.SuspendLayout()
        Me.PanelBottomRight.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelBottomLeft)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelTitleLeft)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListViewLeft)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelInsertLeft)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelBottomRight)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelTitleRight)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ListViewRight)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanelInsertRight)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(493, 264)
        Me.SplitContainer1.SplitterDistance = 243
        Me.SplitContainer1.TabIndex = 0
        '
        'PanelBottomLeft
        '
        Me.PanelBottomLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBottomLeft.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottomLeft.Controls.Add(Me.ButtonLeftUp)
        Me.PanelBottomLeft.Controls.Add(Me.ButtonLeftDown)
        Me.PanelBottomLeft.Controls.Add(Me.Button4)
        Me.PanelBottomLeft.Controls.Add(Me.LabelBottomLeft)
        Me.PanelBottomLeft.Location = New System.Drawing.Point(0, 234)
        Me.PanelBottomLeft.Name = "PanelBottomLeft"
        Me.PanelBottomLeft.Size = New System.Drawing.Size(241, 32)
        Me.PanelBottomLeft.TabIndex = 2
        '
        'ButtonLeftUp
        '
        Me.ButtonLeftUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLeftUp.Enabled = False
        Me.ButtonLeftUp.Location = New System.Drawing.Point(176, 3)
        Me.ButtonLeftUp.Name = "ButtonLeftUp"
        Me.ButtonLeftUp.Size = New System.Drawing.Size(30, 23)
        Me.ButtonLeftUp.TabIndex = 1
        Me.ButtonLeftUp.UseVisualStyleBackColor = True
        '
        'ButtonLeftDown
        '
        Me.ButtonLeftDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLeftDown.Enabled = False
        Me.ButtonLeftDown.Location = New System.Drawing.Point(208, 3)
        Me.ButtonLeftDown.Name = "ButtonLeftDown"
        Me.ButtonLeftDown.Size = New System.Drawing.Size(30, 23)
        Me.ButtonLeftDown.TabIndex = 2
        Me.ButtonLeftDown.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(3, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(55, 23)
        Me.Button4.TabIndex = 0
        Me.Button4.Text = "Reset"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'LabelBottomLeft
        '
        Me.LabelBottomLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelBottomLeft.Location = New System.Drawing.Point(0, 0)
        Me.LabelBottomLeft.Name = "LabelBottomLeft"
        Me.LabelBottomLeft.Size = New System.Drawing.Size(241, 32)
        Me.LabelBottomLeft.TabIndex = 3
        '
        'LabelTitleLeft
        '
        Me.LabelTitleLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitleLeft.BackColor = System.Drawing.SystemColors.Control
        Me.LabelTitleLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitleLeft.Location = New System.Drawing.Point(0, 0)
        Me.LabelTitleLeft.Name = "LabelTitleLeft"
        Me.LabelTitleLeft.Size = New System.Drawing.Size(241, 21)
        Me.LabelTitleLeft.TabIndex = 0
        Me.LabelTitleLeft.Text = "Left side of status bar"
        Me.LabelTitleLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListViewLeft
        '
        Me.ListViewLeft.AllowDrop = True
        Me.ListViewLeft.AutoArrange = False
        Me.ListViewLeft.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewLeft.CheckBoxes = True
        Me.ListViewLeft.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.ListViewLeft.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewLeft.HideSelection = False
        ListViewItem12.StateImageIndex = 0
        ListViewItem12.Tag = "ConnectionStatusMenu"
        ListViewItem13.StateImageIndex = 0
        ListViewItem13.Tag = "TimeConnected"
        ListViewItem14.StateImageIndex = 0
        ListViewItem14.Tag = "ResolutionBitDepth"
        ListViewItem15.StateImageIndex = 0
        ListViewItem15.Tag = "SecurityLayer"
        ListViewItem16.StateImageIndex = 0
        ListViewItem16.Tag = "SharedResources"
        ListViewItem17.StateImageIndex = 0
        Me.ListViewLeft.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem15, ListViewItem16, ListViewItem17})
        Me.ListViewLeft.Location = New System.Drawing.Point(2, 24)
        Me.ListViewLeft.MultiSelect = False
        Me.ListViewLeft.Name = "ListViewLeft"
        Me.ListViewLeft.Size = New System.Drawing.Size(240, 208)
        Me.ListViewLeft.TabIndex = 1
        Me.ListViewLeft.UseCompatibleStateImageBehavior = False
        Me.ListViewLeft.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 200
        '
        'PanelInsertLeft
        '
        Me.PanelInsertLeft.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.PanelInsertLeft.Location = New System.Drawing.Point(0, 0)
        Me.PanelInsertLeft.Name = "PanelInsertLeft"
        Me.PanelInsertLeft.Size = New System.Drawing.Size(300, 1)
        Me.PanelInsertLeft.TabIndex = 100
        Me.PanelInsertLeft.Visible = False
        '
        'PanelBottomRight
        '
        Me.PanelBottomRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBottomRight.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottomRight.Controls.Add(Me.ButtonRightUp)
        Me.PanelBottomRight.Controls.Add(Me.ButtonRightDown)
        Me.PanelBottomRight.Controls.Add(Me.ButtonReset)
        Me.PanelBottomRight.Controls.Add(Me.LabelBottomRight)
        Me.PanelBottomRight.Location = New System.Drawing.Point(0, 234)
        Me.PanelBottomRight.Name = "PanelBottomRight"
        Me.PanelBottomRight.Size = New System.Drawing.Size(245, 32)
        Me.PanelBottomRight.TabIndex = 2
        '
        'ButtonRightUp
        '
        Me.ButtonRightUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRightUp.Enabled = False
        Me.ButtonRightUp.Location = New System.Drawing.Point(179, 3)
        Me.ButtonRightUp.Name = "ButtonRightUp"
        Me.ButtonRightUp.Size = New System.Drawing.Size(30, 23)
        Me.ButtonRightUp.TabIndex = 1
        Me.ButtonRightUp.UseVisualStyleBackColor = True
        '
        'ButtonRightDown
        '
        Me.ButtonRightDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRightDown.Enabled = False
        Me.ButtonRightDown.Location = New System.Drawing.Point(211, 3)
        Me.ButtonRightDown.Name = "ButtonRightDown"
        Me.ButtonRightDown.Size = New System.Drawing.Size(30, 23)
        Me.ButtonRightDown.TabIndex = 2
        Me.ButtonRightDown.UseVisualStyleBackColor = True
        '
        'ButtonReset
        '
        Me.ButtonReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonReset.Location = New System.Drawing.Point(3, 3)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(55, 23)
        Me.ButtonReset.TabIndex = 0
        Me.ButtonReset.Text = "Reset"
        Me.ButtonReset.UseVisualStyleBackColor = True
        '
        'LabelBottomRight
        '
        Me.LabelBottomRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelBottomRight.Location = New System.Drawing.Point(0, 0)
        Me.LabelBottomRight.Name = "LabelBottomRight"
        Me.LabelBottomRight.Size = New System.Drawing.Size(245, 32)
        Me.LabelBottomRight.TabIndex = 4
        '
        'LabelTitleRight
        '
        Me.LabelTitleRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitleRight.BackColor = System.Drawing.SystemColors.Control
        Me.LabelTitleRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitleRight.Location = New System.Drawing.Point(0, 0)
        Me.LabelTitleRight.Name = "LabelTitleRight"
        Me.LabelTitleRight.Size = New System.Drawing.Size(245, 21)
        Me.LabelTitleRight.TabIndex = 0
        Me.LabelTitleRight.Text = "Right side of status bar"
        Me.LabelTitleRight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListViewRight
        '
        Me.ListViewRight.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.ListViewRight.AllowDrop = True
        Me.ListViewRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewRight.AutoArrange = False
        Me.ListViewRight.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewRight.CheckBoxes = True
        Me.ListViewRight.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListViewRight.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewRight.HideSelection = False
        ListViewItem1.StateImageIndex = 0
        ListViewItem1.Tag = "SaveToFavorites"
        ListViewItem2.StateImageIndex = 0
        ListViewItem2.Tag = "ConnectionHistory"
        ListViewItem3.StateImageIndex = 0
        ListViewItem3.Tag = "RemoteDesktopScreenshot"
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.StateImageIndex = 0
        ListViewItem6.StateImageIndex = 0
        ListViewItem8.StateImageIndex = 0
        ListViewItem8.Tag = "Reconnect"
        ListViewItem9.StateImageIndex = 0
        ListViewItem9.Tag = "Disconnect"
        ListViewItem10.StateImageIndex = 0
        ListViewItem10.Tag = "CloseTab"
        Me.ListViewRight.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem8, ListViewItem9, ListViewItem10})
        Me.ListViewRight.LargeImageList = Me.ImageListRight
        Me.ListViewRight.Location = New System.Drawing.Point(2, 24)
        Me.ListViewRight.MultiSelect = False
        Me.ListViewRight.Name = "ListViewRight"
        Me.ListViewRight.Size = New System.Drawing.Size(242, 208)
        Me.ListViewRight.SmallImageList = Me.ImageListRight
        Me.ListViewRight.TabIndex = 1
        Me.ListViewRight.UseCompatibleStateImageBehavior = False
        Me.ListViewRight.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 200
        '
        'ImageListRight
        '
        Me.ImageListRight.ImageStream = CType(resources.GetObject("ImageListRight.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListRight.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListRight.Images.SetKeyName(0, "15_button_addtofav.ico")
        Me.ImageListRight.Images.SetKeyName(1, "ConnHistory_bt_nm.ico")
        Me.ImageListRight.Images.SetKeyName(2, "15_button_camera.ico")
        Me.ImageListRight.Images.SetKeyName(3, "15_button_disconnect.ico")
        Me.ImageListRight.Images.SetKeyName(4, "15_button_reconnect.ico")
        Me.ImageListRight.Images.SetKeyName(5, "CloseTab_15.ico")
        Me.ImageListRight.Images.SetKeyName(6, "camera_region.ico")
        '
        'PanelInsertRight
        '
        Me.PanelInsertRight.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.PanelInsertRight.Location = New System.Drawing.Point(0, 0)
        Me.PanelInsertRight.Name = "PanelInsertRight"
        Me.PanelInsertRight.Size = New System.Drawing.Size(300, 1)
        Me.PanelInsertRight.TabIndex = 99
        Me.PanelInsertRight.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonSave)
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 264)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(493, 29)
        Me.Panel1.TabIndex = 1
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Location = New System.Drawing.Point(333, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSave.TabIndex = 0
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(414, 3)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'TimerSetUpDownArrowsEnabled
        '
        Me.TimerSetUpDownArrowsEnabled.Interval = 50
        '
        'CustomizeStatusBar
        '
        Me.AcceptButton = Me.ButtonSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(493, 293)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(360, 280)
        Me.Name = "CustomizeStatusBar"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customize Status Bar"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelBottomLeft.ResumeLayout(False)
        Me.PanelBottomRight.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LabelTitleLeft As System.Windows.Forms.Label
    Friend WithEvents ListViewLeft As NorveTec.Controls.DragListView
    Friend WithEvents LabelTitleRight As System.Windows.Forms.Label
    Friend WithEvents ListViewRight As NorveTec.Controls.DragListView
    Friend WithEvents ImageListRight As System.Windows.Forms.ImageList
    Friend WithEvents PanelBottomRight As System.Windows.Forms.Panel
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonRightDown As System.Windows.Forms.Button
    Friend WithEvents ButtonRightUp As System.Windows.Forms.Button
    Friend WithEvents PanelBottomLeft As System.Windows.Forms.Panel
    Friend WithEvents ButtonLeftUp As System.Windows.Forms.Button
    Friend WithEvents ButtonLeftDown As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelBottomLeft As System.Windows.Forms.Label
    Friend WithEvents LabelBottomRight As System.Windows.Forms.Label
    Friend WithEvents PanelInsertRight As System.Windows.Forms.Panel
    Friend WithEvents PanelInsertLeft As System.Windows.Forms.Panel
    Friend WithEvents TimerSetUpDownArrowsEnabled As Timer
End Class
