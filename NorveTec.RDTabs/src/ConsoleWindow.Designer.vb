<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConsoleWindow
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
        Me.TextBoxOutput = New System.Windows.Forms.TextBox()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.ButtonCopy = New System.Windows.Forms.Button()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.PanelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxOutput
        '
        Me.TextBoxOutput.BackColor = System.Drawing.Color.Black
        Me.TextBoxOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxOutput.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.TextBoxOutput.ForeColor = System.Drawing.Color.Silver
        Me.TextBoxOutput.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxOutput.MaxLength = 0
        Me.TextBoxOutput.Multiline = True
        Me.TextBoxOutput.Name = "TextBoxOutput"
        Me.TextBoxOutput.ReadOnly = True
        Me.TextBoxOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxOutput.Size = New System.Drawing.Size(684, 326)
        Me.TextBoxOutput.TabIndex = 0
        Me.TextBoxOutput.WordWrap = False
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.ButtonCopy)
        Me.PanelButtons.Controls.Add(Me.ButtonClear)
        Me.PanelButtons.Controls.Add(Me.ButtonClose)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButtons.Location = New System.Drawing.Point(0, 326)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(684, 35)
        Me.PanelButtons.TabIndex = 1
        '
        'ButtonCopy
        '
        Me.ButtonCopy.Location = New System.Drawing.Point(6, 6)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(110, 23)
        Me.ButtonCopy.TabIndex = 0
        Me.ButtonCopy.Text = "&Copy All"
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(122, 6)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(110, 23)
        Me.ButtonClear.TabIndex = 1
        Me.ButtonClear.Text = "C&lear"
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(568, 6)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(110, 23)
        Me.ButtonClose.TabIndex = 2
        Me.ButtonClose.Text = "Cl&ose"
        '
        'ConsoleWindow
        '
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(684, 361)
        Me.Controls.Add(Me.TextBoxOutput)
        Me.Controls.Add(Me.PanelButtons)
        Me.MinimumSize = New System.Drawing.Size(360, 200)
        Me.Name = "ConsoleWindow"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RD Tabs Console Output"
        Me.PanelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBoxOutput As System.Windows.Forms.TextBox
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents ButtonCopy As System.Windows.Forms.Button
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
