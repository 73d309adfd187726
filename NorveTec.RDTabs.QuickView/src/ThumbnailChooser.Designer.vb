<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ThumbnailChooser
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FlowLayoutPanelMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.LabelMain = New System.Windows.Forms.Label()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.LabelLoading = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanelMain
        '
        Me.FlowLayoutPanelMain.AutoScroll = True
        Me.FlowLayoutPanelMain.AutoSize = True
        Me.FlowLayoutPanelMain.BackColor = System.Drawing.Color.White
        Me.FlowLayoutPanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanelMain.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanelMain.Name = "FlowLayoutPanelMain"
        Me.FlowLayoutPanelMain.Size = New System.Drawing.Size(600, 375)
        Me.FlowLayoutPanelMain.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonClose)
        Me.Panel1.Controls.Add(Me.LabelMain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(600, 25)
        Me.Panel1.TabIndex = 1
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ButtonClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonClose.Location = New System.Drawing.Point(524, 1)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.Text = "C&lose"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'LabelMain
        '
        Me.LabelMain.BackColor = System.Drawing.SystemColors.Control
        Me.LabelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMain.Location = New System.Drawing.Point(0, 0)
        Me.LabelMain.Name = "LabelMain"
        Me.LabelMain.Size = New System.Drawing.Size(600, 25)
        Me.LabelMain.TabIndex = 1
        Me.LabelMain.Text = "Tab Quick View"
        Me.LabelMain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.FlowLayoutPanelMain)
        Me.PanelBottom.Controls.Add(Me.LabelLoading)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBottom.Location = New System.Drawing.Point(0, 25)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(600, 375)
        Me.PanelBottom.TabIndex = 2
        '
        'LabelLoading
        '
        Me.LabelLoading.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelLoading.BackColor = System.Drawing.Color.Gainsboro
        Me.LabelLoading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelLoading.Enabled = False
        Me.LabelLoading.ForeColor = System.Drawing.Color.Black
        Me.LabelLoading.Location = New System.Drawing.Point(213, 176)
        Me.LabelLoading.Name = "LabelLoading"
        Me.LabelLoading.Size = New System.Drawing.Size(175, 23)
        Me.LabelLoading.TabIndex = 0
        Me.LabelLoading.Text = "Loading thumbnails.  Please wait."
        Me.LabelLoading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelLoading.Visible = False
        '
        'ThumbnailChooser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ThumbnailChooser"
        Me.Size = New System.Drawing.Size(600, 400)
        Me.Panel1.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FlowLayoutPanelMain As FlowLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ButtonClose As Button
    Friend WithEvents LabelMain As Label
    Friend WithEvents PanelBottom As Panel
    Friend WithEvents LabelLoading As Label
End Class
