<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditRunPowerShellScript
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditRunPowerShellScript))
        Me.TextBoxScript = New System.Windows.Forms.TextBox()
        Me.CheckBoxWrap = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TextBoxOutput = New System.Windows.Forms.TextBox()
        Me.TimerPollWorkerThread = New System.Windows.Forms.Timer(Me.components)
        Me.PanelProgress = New System.Windows.Forms.Panel()
        Me.LabelRunning = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ButtonGlobalVariables = New System.Windows.Forms.Button()
        Me.ButtonPersistentStorage = New System.Windows.Forms.Button()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanelBottomRight = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.VerticalLine1 = New NorveTec.Controls.VerticalLine()
        Me.ButtonRun = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PanelProgress.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanelBottomRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxScript
        '
        Me.TextBoxScript.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxScript.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxScript.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxScript.MaxLength = 0
        Me.TextBoxScript.Multiline = True
        Me.TextBoxScript.Name = "TextBoxScript"
        Me.TextBoxScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxScript.Size = New System.Drawing.Size(880, 317)
        Me.TextBoxScript.TabIndex = 0
        Me.TextBoxScript.Text = resources.GetString("TextBoxScript.Text")
        Me.TextBoxScript.WordWrap = False
        '
        'CheckBoxWrap
        '
        Me.CheckBoxWrap.AutoSize = True
        Me.CheckBoxWrap.Location = New System.Drawing.Point(245, 3)
        Me.CheckBoxWrap.Name = "CheckBoxWrap"
        Me.CheckBoxWrap.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.CheckBoxWrap.Size = New System.Drawing.Size(99, 21)
        Me.CheckBoxWrap.TabIndex = 2
        Me.CheckBoxWrap.Text = "&Wrap long lines"
        Me.CheckBoxWrap.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBoxScript)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxOutput)
        Me.SplitContainer1.Size = New System.Drawing.Size(884, 573)
        Me.SplitContainer1.SplitterDistance = 321
        Me.SplitContainer1.TabIndex = 3
        '
        'TextBoxOutput
        '
        Me.TextBoxOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.TextBoxOutput.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxOutput.ForeColor = System.Drawing.Color.White
        Me.TextBoxOutput.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxOutput.MaxLength = 0
        Me.TextBoxOutput.Multiline = True
        Me.TextBoxOutput.Name = "TextBoxOutput"
        Me.TextBoxOutput.ReadOnly = True
        Me.TextBoxOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxOutput.Size = New System.Drawing.Size(880, 244)
        Me.TextBoxOutput.TabIndex = 0
        Me.TextBoxOutput.WordWrap = False
        '
        'TimerPollWorkerThread
        '
        '
        'PanelProgress
        '
        Me.PanelProgress.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PanelProgress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelProgress.Controls.Add(Me.LabelRunning)
        Me.PanelProgress.Controls.Add(Me.ButtonCancel)
        Me.PanelProgress.Controls.Add(Me.ProgressBar1)
        Me.PanelProgress.Enabled = False
        Me.PanelProgress.Location = New System.Drawing.Point(279, 256)
        Me.PanelProgress.Name = "PanelProgress"
        Me.PanelProgress.Size = New System.Drawing.Size(327, 85)
        Me.PanelProgress.TabIndex = 4
        Me.PanelProgress.Visible = False
        '
        'LabelRunning
        '
        Me.LabelRunning.Location = New System.Drawing.Point(3, 1)
        Me.LabelRunning.Name = "LabelRunning"
        Me.LabelRunning.Size = New System.Drawing.Size(319, 23)
        Me.LabelRunning.TabIndex = 2
        Me.LabelRunning.Text = "Running script..."
        Me.LabelRunning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonCancel.Location = New System.Drawing.Point(125, 56)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "C&ancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 27)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(319, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 0
        '
        'ButtonGlobalVariables
        '
        Me.ButtonGlobalVariables.Location = New System.Drawing.Point(3, 3)
        Me.ButtonGlobalVariables.Name = "ButtonGlobalVariables"
        Me.ButtonGlobalVariables.Size = New System.Drawing.Size(115, 23)
        Me.ButtonGlobalVariables.TabIndex = 0
        Me.ButtonGlobalVariables.Text = "&Global Variables..."
        Me.ButtonGlobalVariables.UseVisualStyleBackColor = True
        '
        'ButtonPersistentStorage
        '
        Me.ButtonPersistentStorage.Location = New System.Drawing.Point(124, 3)
        Me.ButtonPersistentStorage.Name = "ButtonPersistentStorage"
        Me.ButtonPersistentStorage.Size = New System.Drawing.Size(115, 23)
        Me.ButtonPersistentStorage.TabIndex = 1
        Me.ButtonPersistentStorage.Text = "&Persistent Storage..."
        Me.ButtonPersistentStorage.UseVisualStyleBackColor = True
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelBottom.Controls.Add(Me.FlowLayoutPanelBottomRight)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 573)
        Me.PanelBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(884, 28)
        Me.PanelBottom.TabIndex = 7
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.ButtonGlobalVariables)
        Me.FlowLayoutPanel1.Controls.Add(Me.ButtonPersistentStorage)
        Me.FlowLayoutPanel1.Controls.Add(Me.CheckBoxWrap)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(367, 28)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'FlowLayoutPanelBottomRight
        '
        Me.FlowLayoutPanelBottomRight.Controls.Add(Me.ButtonClose)
        Me.FlowLayoutPanelBottomRight.Controls.Add(Me.ButtonSave)
        Me.FlowLayoutPanelBottomRight.Controls.Add(Me.VerticalLine1)
        Me.FlowLayoutPanelBottomRight.Controls.Add(Me.ButtonRun)
        Me.FlowLayoutPanelBottomRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanelBottomRight.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanelBottomRight.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanelBottomRight.Name = "FlowLayoutPanelBottomRight"
        Me.FlowLayoutPanelBottomRight.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanelBottomRight.Size = New System.Drawing.Size(884, 28)
        Me.FlowLayoutPanelBottomRight.TabIndex = 7
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(766, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(115, 23)
        Me.ButtonClose.TabIndex = 2
        Me.ButtonClose.Text = "&Cancel"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonSave.Location = New System.Drawing.Point(645, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(115, 23)
        Me.ButtonSave.TabIndex = 1
        Me.ButtonSave.Text = "&Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'VerticalLine1
        '
        Me.VerticalLine1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VerticalLine1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.VerticalLine1.LineVerticalPadding = 1
        Me.VerticalLine1.LineWidth = 1
        Me.VerticalLine1.Location = New System.Drawing.Point(632, 6)
        Me.VerticalLine1.Name = "VerticalLine1"
        Me.VerticalLine1.Size = New System.Drawing.Size(7, 20)
        Me.VerticalLine1.TabIndex = 5
        '
        'ButtonRun
        '
        Me.ButtonRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRun.Location = New System.Drawing.Point(511, 3)
        Me.ButtonRun.Name = "ButtonRun"
        Me.ButtonRun.Size = New System.Drawing.Size(115, 23)
        Me.ButtonRun.TabIndex = 0
        Me.ButtonRun.Text = "&Run Script (F5)"
        Me.ButtonRun.UseVisualStyleBackColor = True
        '
        'EditRunPowerShellScript
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(884, 601)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelProgress)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(780, 400)
        Me.Name = "EditRunPowerShellScript"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PowerShell Script"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelProgress.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanelBottomRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBoxScript As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxWrap As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TextBoxOutput As System.Windows.Forms.TextBox
    Friend WithEvents TimerPollWorkerThread As System.Windows.Forms.Timer
    Friend WithEvents PanelProgress As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ButtonGlobalVariables As System.Windows.Forms.Button
    Friend WithEvents ButtonPersistentStorage As System.Windows.Forms.Button
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanelBottomRight As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents VerticalLine1 As NorveTec.Controls.VerticalLine
    Friend WithEvents ButtonRun As System.Windows.Forms.Button
    Friend WithEvents LabelRunning As Label
End Class
