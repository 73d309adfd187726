<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScriptTaskManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScriptTaskManager))
        Me.ListViewRunning = New System.Windows.Forms.ListView()
        Me.ColumnHeaderName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderStartTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStripRunning = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CancelScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainerProcesses = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ButtonView = New System.Windows.Forms.Button()
        Me.ListViewStopped = New System.Windows.Forms.ListView()
        Me.ColumnHeaderName2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderStartTime2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderEndTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderHadErrors = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStripStopped = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewOutputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStripRunning.SuspendLayout()
        CType(Me.SplitContainerProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerProcesses.Panel1.SuspendLayout()
        Me.SplitContainerProcesses.Panel2.SuspendLayout()
        Me.SplitContainerProcesses.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ContextMenuStripStopped.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListViewRunning
        '
        Me.ListViewRunning.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewRunning.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderName, Me.ColumnHeaderStartTime})
        Me.ListViewRunning.ContextMenuStrip = Me.ContextMenuStripRunning
        Me.ListViewRunning.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewRunning.FullRowSelect = True
        Me.ListViewRunning.HideSelection = False
        Me.ListViewRunning.Location = New System.Drawing.Point(0, 0)
        Me.ListViewRunning.Name = "ListViewRunning"
        Me.ListViewRunning.Size = New System.Drawing.Size(678, 155)
        Me.ListViewRunning.TabIndex = 0
        Me.ListViewRunning.UseCompatibleStateImageBehavior = False
        Me.ListViewRunning.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderName
        '
        Me.ColumnHeaderName.Text = "Running Script Name"
        Me.ColumnHeaderName.Width = 240
        '
        'ColumnHeaderStartTime
        '
        Me.ColumnHeaderStartTime.Text = "Start Time"
        Me.ColumnHeaderStartTime.Width = 140
        '
        'ContextMenuStripRunning
        '
        Me.ContextMenuStripRunning.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CancelScriptToolStripMenuItem})
        Me.ContextMenuStripRunning.Name = "ContextMenuStripRunning"
        Me.ContextMenuStripRunning.Size = New System.Drawing.Size(144, 26)
        '
        'CancelScriptToolStripMenuItem
        '
        Me.CancelScriptToolStripMenuItem.Enabled = False
        Me.CancelScriptToolStripMenuItem.Name = "CancelScriptToolStripMenuItem"
        Me.CancelScriptToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CancelScriptToolStripMenuItem.Text = "C&ancel Script"
        '
        'SplitContainerProcesses
        '
        Me.SplitContainerProcesses.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainerProcesses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerProcesses.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerProcesses.Name = "SplitContainerProcesses"
        Me.SplitContainerProcesses.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerProcesses.Panel1
        '
        Me.SplitContainerProcesses.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainerProcesses.Panel1.Controls.Add(Me.ListViewRunning)
        Me.SplitContainerProcesses.Panel1MinSize = 50
        '
        'SplitContainerProcesses.Panel2
        '
        Me.SplitContainerProcesses.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainerProcesses.Panel2.Controls.Add(Me.ListViewStopped)
        Me.SplitContainerProcesses.Panel2MinSize = 50
        Me.SplitContainerProcesses.Size = New System.Drawing.Size(682, 472)
        Me.SplitContainerProcesses.SplitterDistance = 159
        Me.SplitContainerProcesses.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ButtonCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 125)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(678, 30)
        Me.Panel2.TabIndex = 1
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Enabled = False
        Me.ButtonCancel.Location = New System.Drawing.Point(540, 4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(138, 23)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "C&ancel Script"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ButtonView)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 275)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(678, 30)
        Me.Panel3.TabIndex = 1
        '
        'ButtonView
        '
        Me.ButtonView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonView.Enabled = False
        Me.ButtonView.Location = New System.Drawing.Point(537, 4)
        Me.ButtonView.Name = "ButtonView"
        Me.ButtonView.Size = New System.Drawing.Size(138, 23)
        Me.ButtonView.TabIndex = 0
        Me.ButtonView.Text = "&View Output"
        Me.ButtonView.UseVisualStyleBackColor = True
        '
        'ListViewStopped
        '
        Me.ListViewStopped.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewStopped.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderName2, Me.ColumnHeaderStartTime2, Me.ColumnHeaderEndTime, Me.ColumnHeaderHadErrors})
        Me.ListViewStopped.ContextMenuStrip = Me.ContextMenuStripStopped
        Me.ListViewStopped.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewStopped.FullRowSelect = True
        Me.ListViewStopped.HideSelection = False
        Me.ListViewStopped.Location = New System.Drawing.Point(0, 0)
        Me.ListViewStopped.MultiSelect = False
        Me.ListViewStopped.Name = "ListViewStopped"
        Me.ListViewStopped.Size = New System.Drawing.Size(678, 305)
        Me.ListViewStopped.TabIndex = 0
        Me.ListViewStopped.UseCompatibleStateImageBehavior = False
        Me.ListViewStopped.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderName2
        '
        Me.ColumnHeaderName2.Text = "Stopped Script Name"
        Me.ColumnHeaderName2.Width = 220
        '
        'ColumnHeaderStartTime2
        '
        Me.ColumnHeaderStartTime2.Text = "Start Time"
        Me.ColumnHeaderStartTime2.Width = 140
        '
        'ColumnHeaderEndTime
        '
        Me.ColumnHeaderEndTime.Text = "End Time"
        Me.ColumnHeaderEndTime.Width = 140
        '
        'ColumnHeaderHadErrors
        '
        Me.ColumnHeaderHadErrors.Text = "Had Errors"
        Me.ColumnHeaderHadErrors.Width = 120
        '
        'ContextMenuStripStopped
        '
        Me.ContextMenuStripStopped.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewOutputToolStripMenuItem})
        Me.ContextMenuStripStopped.Name = "ContextMenuStripStopped"
        Me.ContextMenuStripStopped.Size = New System.Drawing.Size(141, 26)
        '
        'ViewOutputToolStripMenuItem
        '
        Me.ViewOutputToolStripMenuItem.Enabled = False
        Me.ViewOutputToolStripMenuItem.Name = "ViewOutputToolStripMenuItem"
        Me.ViewOutputToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.ViewOutputToolStripMenuItem.Text = "&View Output"
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(539, 4)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(138, 23)
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.Text = "&Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'TimerUpdate
        '
        Me.TimerUpdate.Enabled = True
        Me.TimerUpdate.Interval = 1000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ButtonClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 472)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(682, 30)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(242, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Script status refreshes automatically every second"
        '
        'ScriptTaskManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(682, 502)
        Me.Controls.Add(Me.SplitContainerProcesses)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "ScriptTaskManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PowerShell Task Manager"
        Me.ContextMenuStripRunning.ResumeLayout(False)
        Me.SplitContainerProcesses.Panel1.ResumeLayout(False)
        Me.SplitContainerProcesses.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerProcesses.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ContextMenuStripStopped.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ListViewRunning As ListView
    Friend WithEvents SplitContainerProcesses As SplitContainer
    Friend WithEvents ColumnHeaderName As ColumnHeader
    Friend WithEvents ColumnHeaderStartTime As ColumnHeader
    Friend WithEvents ListViewStopped As ListView
    Friend WithEvents ColumnHeaderName2 As ColumnHeader
    Friend WithEvents ColumnHeaderStartTime2 As ColumnHeader
    Friend WithEvents ColumnHeaderEndTime As ColumnHeader
    Friend WithEvents TimerUpdate As Timer
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonClose As Button
    Friend WithEvents ButtonView As Button
    Friend WithEvents ContextMenuStripRunning As ContextMenuStrip
    Friend WithEvents CancelScriptToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStripStopped As ContextMenuStrip
    Friend WithEvents ViewOutputToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ColumnHeaderHadErrors As ColumnHeader
    Friend WithEvents Label1 As Label
End Class
