<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
        Me.LabelProduct = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.LabelRDPVersion = New System.Windows.Forms.Label()
        Me.LabelOpenTabs = New System.Windows.Forms.Label()
        Me.LabelCachedTabs = New System.Windows.Forms.Label()
        Me.ButtonClearTabCache = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelProduct
        '
        Me.LabelProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelProduct.Location = New System.Drawing.Point(12, 12)
        Me.LabelProduct.Name = "LabelProduct"
        Me.LabelProduct.Size = New System.Drawing.Size(356, 24)
        Me.LabelProduct.TabIndex = 0
        Me.LabelProduct.Text = "RD Tabs"
        '
        'LabelVersion
        '
        Me.LabelVersion.Location = New System.Drawing.Point(12, 42)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(356, 18)
        Me.LabelVersion.TabIndex = 1
        Me.LabelVersion.Text = "Version"
        '
        'LabelCopyright
        '
        Me.LabelCopyright.Location = New System.Drawing.Point(12, 62)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(356, 18)
        Me.LabelCopyright.TabIndex = 2
        Me.LabelCopyright.Text = "Copyright"
        '
        'LabelRDPVersion
        '
        Me.LabelRDPVersion.Location = New System.Drawing.Point(12, 92)
        Me.LabelRDPVersion.Name = "LabelRDPVersion"
        Me.LabelRDPVersion.Size = New System.Drawing.Size(356, 18)
        Me.LabelRDPVersion.TabIndex = 3
        Me.LabelRDPVersion.Text = "Remote Desktop client:"
        '
        'LabelOpenTabs
        '
        Me.LabelOpenTabs.Location = New System.Drawing.Point(12, 112)
        Me.LabelOpenTabs.Name = "LabelOpenTabs"
        Me.LabelOpenTabs.Size = New System.Drawing.Size(356, 18)
        Me.LabelOpenTabs.TabIndex = 4
        Me.LabelOpenTabs.Text = "Open tabs:"
        '
        'LabelCachedTabs
        '
        Me.LabelCachedTabs.Location = New System.Drawing.Point(12, 132)
        Me.LabelCachedTabs.Name = "LabelCachedTabs"
        Me.LabelCachedTabs.Size = New System.Drawing.Size(200, 18)
        Me.LabelCachedTabs.TabIndex = 5
        Me.LabelCachedTabs.Text = "Cached tabs:"
        '
        'ButtonClearTabCache
        '
        Me.ButtonClearTabCache.Location = New System.Drawing.Point(218, 129)
        Me.ButtonClearTabCache.Name = "ButtonClearTabCache"
        Me.ButtonClearTabCache.Size = New System.Drawing.Size(150, 23)
        Me.ButtonClearTabCache.TabIndex = 6
        Me.ButtonClearTabCache.Text = "Clear Tab &Cache"
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(293, 170)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 7
        Me.ButtonOK.Text = "OK"
        '
        'About
        '
        Me.AcceptButton = Me.ButtonOK
        Me.CancelButton = Me.ButtonOK
        Me.ClientSize = New System.Drawing.Size(380, 205)
        Me.Controls.Add(Me.LabelProduct)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.LabelCopyright)
        Me.Controls.Add(Me.LabelRDPVersion)
        Me.Controls.Add(Me.LabelOpenTabs)
        Me.Controls.Add(Me.LabelCachedTabs)
        Me.Controls.Add(Me.ButtonClearTabCache)
        Me.Controls.Add(Me.ButtonOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About RD Tabs"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelProduct As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents LabelRDPVersion As System.Windows.Forms.Label
    Friend WithEvents LabelOpenTabs As System.Windows.Forms.Label
    Friend WithEvents LabelCachedTabs As System.Windows.Forms.Label
    Friend WithEvents ButtonClearTabCache As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
