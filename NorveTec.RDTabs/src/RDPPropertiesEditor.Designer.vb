<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RDPPropertiesEditor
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.EditorControl = New NorveTec.RDTabs.RDPControls.ConnectionPropertiesEditorControl()
        Me.SuspendLayout()
        '
        'EditorControl
        '
        Me.EditorControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EditorControl.Location = New System.Drawing.Point(0, 0)
        Me.EditorControl.Name = "EditorControl"
        Me.EditorControl.Size = New System.Drawing.Size(526, 326)
        Me.EditorControl.TabIndex = 0
        '
        'RDPPropertiesEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 326)
        Me.Controls.Add(Me.EditorControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RDPPropertiesEditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Remote Desktop Connection Properties"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents EditorControl As NorveTec.RDTabs.RDPControls.ConnectionPropertiesEditorControl
End Class
