<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigErrorDialog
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelMessage = New System.Windows.Forms.Label()
        Me.TextBoxItems = New System.Windows.Forms.TextBox()
        Me.LabelDetails = New System.Windows.Forms.Label()
        Me.TextBoxDetails = New System.Windows.Forms.TextBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelMessage
        '
        Me.LabelMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMessage.Location = New System.Drawing.Point(12, 9)
        Me.LabelMessage.Name = "LabelMessage"
        Me.LabelMessage.Size = New System.Drawing.Size(460, 42)
        Me.LabelMessage.TabIndex = 0
        Me.LabelMessage.Text = "Some configuration files could not be loaded. The last good copy of each was restored (or the defaults were used, if none was found):"
        '
        'TextBoxItems
        '
        Me.TextBoxItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxItems.Location = New System.Drawing.Point(12, 54)
        Me.TextBoxItems.Multiline = True
        Me.TextBoxItems.Name = "TextBoxItems"
        Me.TextBoxItems.ReadOnly = True
        Me.TextBoxItems.Size = New System.Drawing.Size(460, 60)
        Me.TextBoxItems.TabIndex = 1
        '
        'LabelDetails
        '
        Me.LabelDetails.AutoSize = True
        Me.LabelDetails.Location = New System.Drawing.Point(12, 123)
        Me.LabelDetails.Name = "LabelDetails"
        Me.LabelDetails.Size = New System.Drawing.Size(42, 13)
        Me.LabelDetails.TabIndex = 2
        Me.LabelDetails.Text = "Details:"
        '
        'TextBoxDetails
        '
        Me.TextBoxDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDetails.Location = New System.Drawing.Point(12, 139)
        Me.TextBoxDetails.Multiline = True
        Me.TextBoxDetails.Name = "TextBoxDetails"
        Me.TextBoxDetails.ReadOnly = True
        Me.TextBoxDetails.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxDetails.Size = New System.Drawing.Size(460, 150)
        Me.TextBoxDetails.TabIndex = 3
        Me.TextBoxDetails.WordWrap = False
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(397, 298)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ConfigErrorDialog
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.ButtonOK
        Me.ClientSize = New System.Drawing.Size(484, 333)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TextBoxDetails)
        Me.Controls.Add(Me.LabelDetails)
        Me.Controls.Add(Me.TextBoxItems)
        Me.Controls.Add(Me.LabelMessage)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "ConfigErrorDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuration Error"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelMessage As System.Windows.Forms.Label
    Friend WithEvents TextBoxItems As System.Windows.Forms.TextBox
    Friend WithEvents LabelDetails As System.Windows.Forms.Label
    Friend WithEvents TextBoxDetails As System.Windows.Forms.TextBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
