<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckForUpdate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CheckForUpdate))
        Me.LabelWait = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.WebBrowserUpdater = New System.Windows.Forms.WebBrowser()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.TimerCheck = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelWait
        '
        Me.LabelWait.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelWait.AutoSize = True
        Me.LabelWait.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelWait.Location = New System.Drawing.Point(88, 113)
        Me.LabelWait.Name = "LabelWait"
        Me.LabelWait.Padding = New System.Windows.Forms.Padding(5)
        Me.LabelWait.Size = New System.Drawing.Size(249, 25)
        Me.LabelWait.TabIndex = 1
        Me.LabelWait.Text = "Please wait while RD Tabs checks for updates..."
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelWait)
        Me.SplitContainer1.Panel1.Controls.Add(Me.WebBrowserUpdater)
        Me.SplitContainer1.Panel1MinSize = 75
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ButtonClose)
        Me.SplitContainer1.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainer1.Panel2MinSize = 5
        Me.SplitContainer1.Size = New System.Drawing.Size(424, 294)
        Me.SplitContainer1.SplitterDistance = 267
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 2
        '
        'WebBrowserUpdater
        '
        Me.WebBrowserUpdater.AllowWebBrowserDrop = False
        Me.WebBrowserUpdater.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowserUpdater.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowserUpdater.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserUpdater.Name = "WebBrowserUpdater"
        Me.WebBrowserUpdater.ScriptErrorsSuppressed = True
        Me.WebBrowserUpdater.Size = New System.Drawing.Size(424, 267)
        Me.WebBrowserUpdater.TabIndex = 1
        Me.WebBrowserUpdater.WebBrowserShortcutsEnabled = False
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(325, -1)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(96, 23)
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.Text = "&Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'TimerCheck
        '
        Me.TimerCheck.Interval = 1000
        '
        'CheckForUpdate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(424, 294)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(432, 228)
        Me.Name = "CheckForUpdate"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RD Tabs Update"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelWait As Label
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents WebBrowserUpdater As WebBrowser
    Friend WithEvents ButtonClose As Button
    Friend WithEvents TimerCheck As Timer
End Class
