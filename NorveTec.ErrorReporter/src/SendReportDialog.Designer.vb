<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendReportDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SendReportDialog))
        Me.TextBoxException = New System.Windows.Forms.TextBox()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonSendErrorReport = New System.Windows.Forms.Button()
        Me.ImageListIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelMessage = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBoxOnTop = New System.Windows.Forms.CheckBox()
        Me.PanelSending = New System.Windows.Forms.Panel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.LabelSendStatus = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProgressBarSending = New System.Windows.Forms.ProgressBar()
        Me.PanelReport = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxUserDescription = New System.Windows.Forms.TextBox()
        Me.TextBoxEmail = New System.Windows.Forms.TextBox()
        Me.CheckBoxEmail = New System.Windows.Forms.CheckBox()
        Me.PanelSending.SuspendLayout()
        Me.PanelReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxException
        '
        Me.TextBoxException.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxException.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxException.Location = New System.Drawing.Point(12, 239)
        Me.TextBoxException.MaxLength = 65535
        Me.TextBoxException.Multiline = True
        Me.TextBoxException.Name = "TextBoxException"
        Me.TextBoxException.ReadOnly = True
        Me.TextBoxException.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxException.Size = New System.Drawing.Size(468, 138)
        Me.TextBoxException.TabIndex = 7
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonClose.Location = New System.Drawing.Point(350, 385)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(130, 28)
        Me.ButtonClose.TabIndex = 10
        Me.ButtonClose.Text = "&Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonSendErrorReport
        '
        Me.ButtonSendErrorReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSendErrorReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSendErrorReport.Location = New System.Drawing.Point(214, 385)
        Me.ButtonSendErrorReport.Name = "ButtonSendErrorReport"
        Me.ButtonSendErrorReport.Size = New System.Drawing.Size(130, 28)
        Me.ButtonSendErrorReport.TabIndex = 9
        Me.ButtonSendErrorReport.Text = "&Send Error Report"
        Me.ButtonSendErrorReport.UseVisualStyleBackColor = True
        '
        'ImageListIcons
        '
        Me.ImageListIcons.ImageStream = CType(resources.GetObject("ImageListIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListIcons.Images.SetKeyName(0, "bigerror.ico")
        Me.ImageListIcons.Images.SetKeyName(1, "Clock.ico")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.ImageIndex = 0
        Me.Label1.ImageList = Me.ImageListIcons
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 56)
        Me.Label1.TabIndex = 0
        '
        'LabelMessage
        '
        Me.LabelMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMessage.Location = New System.Drawing.Point(66, 9)
        Me.LabelMessage.Name = "LabelMessage"
        Me.LabelMessage.Size = New System.Drawing.Size(414, 119)
        Me.LabelMessage.TabIndex = 1
        Me.LabelMessage.Text = resources.GetString("LabelMessage.Text")
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 223)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(173, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Exception which caused the crash:"
        '
        'CheckBoxOnTop
        '
        Me.CheckBoxOnTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxOnTop.AutoSize = True
        Me.CheckBoxOnTop.Checked = True
        Me.CheckBoxOnTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOnTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxOnTop.Location = New System.Drawing.Point(12, 391)
        Me.CheckBoxOnTop.Name = "CheckBoxOnTop"
        Me.CheckBoxOnTop.Size = New System.Drawing.Size(139, 17)
        Me.CheckBoxOnTop.TabIndex = 8
        Me.CheckBoxOnTop.Text = "Keep this window ontop"
        Me.CheckBoxOnTop.UseVisualStyleBackColor = True
        '
        'PanelSending
        '
        Me.PanelSending.Controls.Add(Me.ButtonCancel)
        Me.PanelSending.Controls.Add(Me.Label3)
        Me.PanelSending.Controls.Add(Me.ProgressBarSending)
        Me.PanelSending.Controls.Add(Me.LabelSendStatus)
        Me.PanelSending.Cursor = System.Windows.Forms.Cursors.AppStarting
        Me.PanelSending.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSending.Enabled = False
        Me.PanelSending.Location = New System.Drawing.Point(0, 0)
        Me.PanelSending.Name = "PanelSending"
        Me.PanelSending.Size = New System.Drawing.Size(492, 423)
        Me.PanelSending.TabIndex = 7
        Me.PanelSending.Visible = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(181, 383)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(130, 28)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'LabelSendStatus
        '
        Me.LabelSendStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSendStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSendStatus.Location = New System.Drawing.Point(12, 9)
        Me.LabelSendStatus.Name = "LabelSendStatus"
        Me.LabelSendStatus.Size = New System.Drawing.Size(468, 301)
        Me.LabelSendStatus.TabIndex = 1
        Me.LabelSendStatus.Text = "Sending Error Report" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please Wait..."
        Me.LabelSendStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.ImageIndex = 1
        Me.Label3.ImageList = Me.ImageListIcons
        Me.Label3.Location = New System.Drawing.Point(9, 9)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 56)
        Me.Label3.TabIndex = 0
        '
        'ProgressBarSending
        '
        Me.ProgressBarSending.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarSending.Location = New System.Drawing.Point(12, 309)
        Me.ProgressBarSending.MarqueeAnimationSpeed = 20
        Me.ProgressBarSending.Name = "ProgressBarSending"
        Me.ProgressBarSending.Size = New System.Drawing.Size(468, 35)
        Me.ProgressBarSending.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarSending.TabIndex = 2
        '
        'PanelReport
        '
        Me.PanelReport.Controls.Add(Me.TextBoxEmail)
        Me.PanelReport.Controls.Add(Me.CheckBoxEmail)
        Me.PanelReport.Controls.Add(Me.Label4)
        Me.PanelReport.Controls.Add(Me.Label2)
        Me.PanelReport.Controls.Add(Me.LabelMessage)
        Me.PanelReport.Controls.Add(Me.Label1)
        Me.PanelReport.Controls.Add(Me.CheckBoxOnTop)
        Me.PanelReport.Controls.Add(Me.TextBoxUserDescription)
        Me.PanelReport.Controls.Add(Me.TextBoxException)
        Me.PanelReport.Controls.Add(Me.ButtonSendErrorReport)
        Me.PanelReport.Controls.Add(Me.ButtonClose)
        Me.PanelReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelReport.Location = New System.Drawing.Point(0, 0)
        Me.PanelReport.Name = "PanelReport"
        Me.PanelReport.Size = New System.Drawing.Size(492, 423)
        Me.PanelReport.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(346, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Please describe what you were doing when this error occured (optional):"
        '
        'TextBoxUserDescription
        '
        Me.TextBoxUserDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxUserDescription.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxUserDescription.Location = New System.Drawing.Point(12, 144)
        Me.TextBoxUserDescription.MaxLength = 65535
        Me.TextBoxUserDescription.Multiline = True
        Me.TextBoxUserDescription.Name = "TextBoxUserDescription"
        Me.TextBoxUserDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxUserDescription.Size = New System.Drawing.Size(468, 49)
        Me.TextBoxUserDescription.TabIndex = 3
        '
        'TextBoxEmail
        '
        Me.TextBoxEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxEmail.Enabled = False
        Me.TextBoxEmail.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TextBoxEmail.Location = New System.Drawing.Point(315, 197)
        Me.TextBoxEmail.Name = "TextBoxEmail"
        Me.TextBoxEmail.Size = New System.Drawing.Size(165, 20)
        Me.TextBoxEmail.TabIndex = 5
        Me.TextBoxEmail.Text = "Email address (optional)"
        '
        'CheckBoxEmail
        '
        Me.CheckBoxEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxEmail.AutoSize = True
        Me.CheckBoxEmail.Location = New System.Drawing.Point(12, 199)
        Me.CheckBoxEmail.Name = "CheckBoxEmail"
        Me.CheckBoxEmail.Size = New System.Drawing.Size(302, 17)
        Me.CheckBoxEmail.TabIndex = 4
        Me.CheckBoxEmail.Text = "It is okay to email me if the author has additional questions:"
        Me.CheckBoxEmail.UseVisualStyleBackColor = True
        '
        'SendReportDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 423)
        Me.Controls.Add(Me.PanelReport)
        Me.Controls.Add(Me.PanelSending)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 450)
        Me.Name = "SendReportDialog"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "An error has occurred in %app%"
        Me.TopMost = True
        Me.PanelSending.ResumeLayout(False)
        Me.PanelReport.ResumeLayout(False)
        Me.PanelReport.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TextBoxException As System.Windows.Forms.TextBox
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonSendErrorReport As System.Windows.Forms.Button
    Friend WithEvents ImageListIcons As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelMessage As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents PanelSending As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ProgressBarSending As System.Windows.Forms.ProgressBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelSendStatus As System.Windows.Forms.Label
    Friend WithEvents PanelReport As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxUserDescription As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEmail As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxEmail As System.Windows.Forms.CheckBox
End Class
