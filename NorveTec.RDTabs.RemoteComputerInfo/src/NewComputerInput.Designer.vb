<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewComputerInput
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewComputerInput))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxComputerName = New System.Windows.Forms.TextBox()
        Me.NumericUpDownPort = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBoxAltCred = New System.Windows.Forms.CheckBox()
        Me.LabelUsername = New System.Windows.Forms.Label()
        Me.LabelPassword = New System.Windows.Forms.Label()
        Me.TextBoxUsername = New System.Windows.Forms.TextBox()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.TimerFocusNow = New System.Windows.Forms.Timer(Me.components)
        Me.PanelVistaMask = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelVistaMask = New System.Windows.Forms.Label()
        Me.LabelCurrentUser = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NumericUpDownPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelVistaMask.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(177, 156)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(193, 29)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(90, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "&OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(99, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(90, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "&Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Remote computer name or IP address:"
        '
        'TextBoxComputerName
        '
        Me.TextBoxComputerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxComputerName.Location = New System.Drawing.Point(12, 25)
        Me.TextBoxComputerName.Name = "TextBoxComputerName"
        Me.TextBoxComputerName.Size = New System.Drawing.Size(266, 20)
        Me.TextBoxComputerName.TabIndex = 1
        '
        'NumericUpDownPort
        '
        Me.NumericUpDownPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDownPort.Location = New System.Drawing.Point(284, 25)
        Me.NumericUpDownPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDownPort.Name = "NumericUpDownPort"
        Me.NumericUpDownPort.Size = New System.Drawing.Size(82, 20)
        Me.NumericUpDownPort.TabIndex = 3
        Me.NumericUpDownPort.Value = New Decimal(New Integer() {3389, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(281, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Port:"
        '
        'CheckBoxAltCred
        '
        Me.CheckBoxAltCred.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxAltCred.AutoSize = True
        Me.CheckBoxAltCred.Location = New System.Drawing.Point(12, 75)
        Me.CheckBoxAltCred.Name = "CheckBoxAltCred"
        Me.CheckBoxAltCred.Size = New System.Drawing.Size(347, 17)
        Me.CheckBoxAltCred.TabIndex = 6
        Me.CheckBoxAltCred.Text = "&Use alternate domain credentials to query Remote Desktop sessions"
        Me.CheckBoxAltCred.UseVisualStyleBackColor = True
        '
        'LabelUsername
        '
        Me.LabelUsername.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelUsername.AutoSize = True
        Me.LabelUsername.Enabled = False
        Me.LabelUsername.Location = New System.Drawing.Point(28, 101)
        Me.LabelUsername.Name = "LabelUsername"
        Me.LabelUsername.Size = New System.Drawing.Size(99, 13)
        Me.LabelUsername.TabIndex = 7
        Me.LabelUsername.Text = "Domain\Username:"
        '
        'LabelPassword
        '
        Me.LabelPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelPassword.AutoSize = True
        Me.LabelPassword.Enabled = False
        Me.LabelPassword.Location = New System.Drawing.Point(28, 124)
        Me.LabelPassword.Name = "LabelPassword"
        Me.LabelPassword.Size = New System.Drawing.Size(56, 13)
        Me.LabelPassword.TabIndex = 9
        Me.LabelPassword.Text = "Password:"
        '
        'TextBoxUsername
        '
        Me.TextBoxUsername.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxUsername.Enabled = False
        Me.TextBoxUsername.Location = New System.Drawing.Point(133, 98)
        Me.TextBoxUsername.MaxLength = 128
        Me.TextBoxUsername.Name = "TextBoxUsername"
        Me.TextBoxUsername.Size = New System.Drawing.Size(232, 20)
        Me.TextBoxUsername.TabIndex = 8
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxPassword.Enabled = False
        Me.TextBoxPassword.Location = New System.Drawing.Point(133, 121)
        Me.TextBoxPassword.MaxLength = 128
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPassword.Size = New System.Drawing.Size(232, 20)
        Me.TextBoxPassword.TabIndex = 10
        Me.TextBoxPassword.UseSystemPasswordChar = True
        '
        'TimerFocusNow
        '
        Me.TimerFocusNow.Interval = 1
        '
        'PanelVistaMask
        '
        Me.PanelVistaMask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelVistaMask.Controls.Add(Me.PictureBox1)
        Me.PanelVistaMask.Controls.Add(Me.LabelVistaMask)
        Me.PanelVistaMask.Location = New System.Drawing.Point(12, 90)
        Me.PanelVistaMask.Name = "PanelVistaMask"
        Me.PanelVistaMask.Size = New System.Drawing.Size(354, 63)
        Me.PanelVistaMask.TabIndex = 10
        Me.PanelVistaMask.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.W_UAC_48
        Me.PictureBox1.ImageLocation = ""
        Me.PictureBox1.Location = New System.Drawing.Point(0, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'LabelVistaMask
        '
        Me.LabelVistaMask.Dock = System.Windows.Forms.DockStyle.Right
        Me.LabelVistaMask.Location = New System.Drawing.Point(49, 0)
        Me.LabelVistaMask.Name = "LabelVistaMask"
        Me.LabelVistaMask.Size = New System.Drawing.Size(305, 63)
        Me.LabelVistaMask.TabIndex = 0
        Me.LabelVistaMask.Text = resources.GetString("LabelVistaMask.Text")
        Me.LabelVistaMask.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCurrentUser
        '
        Me.LabelCurrentUser.Location = New System.Drawing.Point(9, 52)
        Me.LabelCurrentUser.Name = "LabelCurrentUser"
        Me.LabelCurrentUser.Size = New System.Drawing.Size(357, 20)
        Me.LabelCurrentUser.TabIndex = 4
        Me.LabelCurrentUser.Text = "Current User: <Unknown>"
        '
        'NewComputerInput
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(378, 194)
        Me.Controls.Add(Me.LabelCurrentUser)
        Me.Controls.Add(Me.TextBoxPassword)
        Me.Controls.Add(Me.TextBoxUsername)
        Me.Controls.Add(Me.LabelPassword)
        Me.Controls.Add(Me.LabelUsername)
        Me.Controls.Add(Me.CheckBoxAltCred)
        Me.Controls.Add(Me.NumericUpDownPort)
        Me.Controls.Add(Me.TextBoxComputerName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PanelVistaMask)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewComputerInput"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scan New Computer"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.NumericUpDownPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelVistaMask.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxComputerName As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDownPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAltCred As System.Windows.Forms.CheckBox
    Friend WithEvents LabelUsername As System.Windows.Forms.Label
    Friend WithEvents LabelPassword As System.Windows.Forms.Label
    Friend WithEvents TextBoxUsername As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents TimerFocusNow As System.Windows.Forms.Timer
    Friend WithEvents PanelVistaMask As System.Windows.Forms.Panel
    Friend WithEvents LabelVistaMask As System.Windows.Forms.Label
    Friend WithEvents LabelCurrentUser As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
