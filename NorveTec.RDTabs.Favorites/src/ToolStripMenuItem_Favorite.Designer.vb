Partial Class ToolStripMenuItem_Favorite
    Inherits System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ContextMenuStripFavorite As System.Windows.Forms.ContextMenuStrip
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelToolStripMenuItem As ToolStripMenuItem_BlackEnabled
    Friend WithEvents OpenInActiveTabToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInNewTabInActiveTabPaneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenInNewTabPaneToTheRightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInNewTabPaneToTheLeftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInNewTabPaneAboveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInNewTabPaneBelowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenInADetachedFloatingWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuStripFavorite = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LabelToolStripMenuItem = New ToolStripMenuItem_BlackEnabled()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenInActiveTabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInNewTabInActiveTabPaneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenInNewTabPaneToTheRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInNewTabPaneToTheLeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInNewTabPaneAboveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInNewTabPaneBelowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInADetachedFloatingWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStripFavorite.SuspendLayout()
        '
        'ContextMenuStripFavorite
        '
        Me.ContextMenuStripFavorite.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelToolStripMenuItem, Me.ToolStripSeparator1, Me.OpenInActiveTabToolStripMenuItem, Me.OpenInNewTabInActiveTabPaneToolStripMenuItem, Me.ToolStripSeparator7, Me.OpenInNewTabPaneToTheRightToolStripMenuItem, Me.OpenInNewTabPaneToTheLeftToolStripMenuItem, Me.OpenInNewTabPaneAboveToolStripMenuItem, Me.OpenInNewTabPaneBelowToolStripMenuItem, Me.ToolStripSeparator2, Me.OpenInADetachedFloatingWindowToolStripMenuItem})
        Me.ContextMenuStripFavorite.Name = "ContextMenuStripFavorite"
        Me.ContextMenuStripFavorite.ShowImageMargin = False
        Me.ContextMenuStripFavorite.Size = New System.Drawing.Size(246, 192)
        '
        'LabelToolStripMenuItem
        '
        Me.LabelToolStripMenuItem.Enabled = False
        Me.LabelToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelToolStripMenuItem.Name = "LabelToolStripMenuItem"
        Me.LabelToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(242, 6)
        '
        'OpenInActiveTabToolStripMenuItem
        '
        Me.OpenInActiveTabToolStripMenuItem.Name = "OpenInActiveTabToolStripMenuItem"
        Me.OpenInActiveTabToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenInActiveTabToolStripMenuItem.Text = "&Open in Active Tab"
        '
        'OpenInNewTabInActiveTabPaneToolStripMenuItem
        '
        Me.OpenInNewTabInActiveTabPaneToolStripMenuItem.Name = "OpenInNewTabInActiveTabPaneToolStripMenuItem"
        Me.OpenInNewTabInActiveTabPaneToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenInNewTabInActiveTabPaneToolStripMenuItem.Text = "Open in &New Tab in Active Tab Pane"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(242, 6)
        '
        'OpenInNewTabPaneToTheRightToolStripMenuItem
        '
        Me.OpenInNewTabPaneToTheRightToolStripMenuItem.Name = "OpenInNewTabPaneToTheRightToolStripMenuItem"
        Me.OpenInNewTabPaneToTheRightToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenInNewTabPaneToTheRightToolStripMenuItem.Text = "Open in New Tab Pane to the &Right"
        '
        'OpenInNewTabPaneToTheLeftToolStripMenuItem
        '
        Me.OpenInNewTabPaneToTheLeftToolStripMenuItem.Name = "OpenInNewTabPaneToTheLeftToolStripMenuItem"
        Me.OpenInNewTabPaneToTheLeftToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenInNewTabPaneToTheLeftToolStripMenuItem.Text = "Open in New Tab Pane to the &Left"
        '
        'OpenInNewTabPaneAboveToolStripMenuItem
        '
        Me.OpenInNewTabPaneAboveToolStripMenuItem.Name = "OpenInNewTabPaneAboveToolStripMenuItem"
        Me.OpenInNewTabPaneAboveToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenInNewTabPaneAboveToolStripMenuItem.Text = "Open in New Tab Pane &Above"
        '
        'OpenInNewTabPaneBelowToolStripMenuItem
        '
        Me.OpenInNewTabPaneBelowToolStripMenuItem.Name = "OpenInNewTabPaneBelowToolStripMenuItem"
        Me.OpenInNewTabPaneBelowToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenInNewTabPaneBelowToolStripMenuItem.Text = "Open in New Tab Pane &Below"
        '
        'OpenInADetachedFloatingWindowToolStripMenuItem
        '
        Me.OpenInADetachedFloatingWindowToolStripMenuItem.Name = "OpenInADetachedFloatingWindowToolStripMenuItem"
        Me.OpenInADetachedFloatingWindowToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenInADetachedFloatingWindowToolStripMenuItem.Text = "Open in a &Detached (Floating) Window"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 6)
        Me.ContextMenuStripFavorite.ResumeLayout(False)

    End Sub
End Class
