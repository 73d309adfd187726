<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HSLTest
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TrackBarHue = New System.Windows.Forms.TrackBar()
        Me.TrackBarSaturation = New System.Windows.Forms.TrackBar()
        Me.TrackBarLightness = New System.Windows.Forms.TrackBar()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.TrackBarHue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarSaturation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarLightness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(268, 100)
        Me.Panel1.TabIndex = 0
        '
        'TrackBarHue
        '
        Me.TrackBarHue.LargeChange = 45
        Me.TrackBarHue.Location = New System.Drawing.Point(12, 118)
        Me.TrackBarHue.Maximum = 360
        Me.TrackBarHue.Name = "TrackBarHue"
        Me.TrackBarHue.Size = New System.Drawing.Size(268, 45)
        Me.TrackBarHue.TabIndex = 1
        Me.TrackBarHue.TickFrequency = 10
        '
        'TrackBarSaturation
        '
        Me.TrackBarSaturation.LargeChange = 20
        Me.TrackBarSaturation.Location = New System.Drawing.Point(12, 169)
        Me.TrackBarSaturation.Maximum = 100
        Me.TrackBarSaturation.Name = "TrackBarSaturation"
        Me.TrackBarSaturation.Size = New System.Drawing.Size(268, 45)
        Me.TrackBarSaturation.SmallChange = 10
        Me.TrackBarSaturation.TabIndex = 1
        Me.TrackBarSaturation.TickFrequency = 10
        Me.TrackBarSaturation.Value = 50
        '
        'TrackBarLightness
        '
        Me.TrackBarLightness.LargeChange = 20
        Me.TrackBarLightness.Location = New System.Drawing.Point(12, 215)
        Me.TrackBarLightness.Maximum = 100
        Me.TrackBarLightness.Name = "TrackBarLightness"
        Me.TrackBarLightness.Size = New System.Drawing.Size(268, 45)
        Me.TrackBarLightness.SmallChange = 10
        Me.TrackBarLightness.TabIndex = 1
        Me.TrackBarLightness.TickFrequency = 10
        Me.TrackBarLightness.Value = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 273)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Label1"
        '
        'HSLTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 298)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TrackBarLightness)
        Me.Controls.Add(Me.TrackBarSaturation)
        Me.Controls.Add(Me.TrackBarHue)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "HSLTest"
        Me.Text = "Form1"
        CType(Me.TrackBarHue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarSaturation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarLightness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TrackBarHue As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarSaturation As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarLightness As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
