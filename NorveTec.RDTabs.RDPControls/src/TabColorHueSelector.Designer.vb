<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabColorHueSelector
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
        Me.TrackBarHue = New System.Windows.Forms.TrackBar()
        Me.PanelGradient = New System.Windows.Forms.Panel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumericUpDownHue = New System.Windows.Forms.NumericUpDown()
        Me.LabelHueNormal = New System.Windows.Forms.Label()
        Me.LabelHueLight = New System.Windows.Forms.Label()
        Me.CheckBoxSystemColor = New System.Windows.Forms.CheckBox()
        CType(Me.TrackBarHue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownHue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrackBarHue
        '
        Me.TrackBarHue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBarHue.LargeChange = 20
        Me.TrackBarHue.Location = New System.Drawing.Point(12, 84)
        Me.TrackBarHue.Maximum = 359
        Me.TrackBarHue.Name = "TrackBarHue"
        Me.TrackBarHue.Size = New System.Drawing.Size(386, 45)
        Me.TrackBarHue.TabIndex = 5
        Me.TrackBarHue.TickFrequency = 10
        Me.TrackBarHue.Value = 180
        '
        'PanelGradient
        '
        Me.PanelGradient.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelGradient.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelGradient.Location = New System.Drawing.Point(25, 113)
        Me.PanelGradient.Name = "PanelGradient"
        Me.PanelGradient.Size = New System.Drawing.Size(360, 14)
        Me.PanelGradient.TabIndex = 6
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(301, 141)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(84, 23)
        Me.ButtonCancel.TabIndex = 8
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(211, 141)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(84, 23)
        Me.ButtonOK.TabIndex = 7
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Hue:"
        '
        'NumericUpDownHue
        '
        Me.NumericUpDownHue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDownHue.Location = New System.Drawing.Point(84, 47)
        Me.NumericUpDownHue.Maximum = New Decimal(New Integer() {359, 0, 0, 0})
        Me.NumericUpDownHue.Name = "NumericUpDownHue"
        Me.NumericUpDownHue.Size = New System.Drawing.Size(84, 26)
        Me.NumericUpDownHue.TabIndex = 2
        '
        'LabelHueNormal
        '
        Me.LabelHueNormal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHueNormal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelHueNormal.Location = New System.Drawing.Point(194, 12)
        Me.LabelHueNormal.Name = "LabelHueNormal"
        Me.LabelHueNormal.Size = New System.Drawing.Size(96, 64)
        Me.LabelHueNormal.TabIndex = 3
        Me.LabelHueNormal.Text = "Background Tab Color"
        Me.LabelHueNormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelHueLight
        '
        Me.LabelHueLight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHueLight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelHueLight.Location = New System.Drawing.Point(289, 12)
        Me.LabelHueLight.Name = "LabelHueLight"
        Me.LabelHueLight.Size = New System.Drawing.Size(96, 64)
        Me.LabelHueLight.TabIndex = 4
        Me.LabelHueLight.Text = "Active Foreground Tab Color"
        Me.LabelHueLight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBoxSystemColor
        '
        Me.CheckBoxSystemColor.AutoSize = True
        Me.CheckBoxSystemColor.Location = New System.Drawing.Point(31, 18)
        Me.CheckBoxSystemColor.Name = "CheckBoxSystemColor"
        Me.CheckBoxSystemColor.Size = New System.Drawing.Size(146, 17)
        Me.CheckBoxSystemColor.TabIndex = 0
        Me.CheckBoxSystemColor.Text = "Use Default System Color"
        Me.CheckBoxSystemColor.UseVisualStyleBackColor = True
        '
        'TabColorHueSelector
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(410, 180)
        Me.Controls.Add(Me.CheckBoxSystemColor)
        Me.Controls.Add(Me.LabelHueLight)
        Me.Controls.Add(Me.LabelHueNormal)
        Me.Controls.Add(Me.PanelGradient)
        Me.Controls.Add(Me.NumericUpDownHue)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.TrackBarHue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TabColorHueSelector"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Tab Color"
        CType(Me.TrackBarHue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownHue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TrackBarHue As System.Windows.Forms.TrackBar
    Friend WithEvents PanelGradient As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownHue As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelHueNormal As System.Windows.Forms.Label
    Friend WithEvents LabelHueLight As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSystemColor As System.Windows.Forms.CheckBox
End Class
