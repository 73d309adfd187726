<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportCSV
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
        Me.ListViewImport = New System.Windows.Forms.ListView()
        Me.ColumnName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnServer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnPort = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnUser = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnPassword = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDomain = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnConsole = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnAuthentication = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnNLA = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonImport = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListViewImport
        '
        Me.ListViewImport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewImport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnName, Me.ColumnServer, Me.ColumnPort, Me.ColumnUser, Me.ColumnPassword, Me.ColumnDomain, Me.ColumnConsole, Me.ColumnAuthentication, Me.ColumnNLA})
        Me.ListViewImport.FullRowSelect = True
        Me.ListViewImport.Location = New System.Drawing.Point(12, 38)
        Me.ListViewImport.Name = "ListViewImport"
        Me.ListViewImport.Size = New System.Drawing.Size(660, 250)
        Me.ListViewImport.TabIndex = 1
        Me.ListViewImport.UseCompatibleStateImageBehavior = False
        Me.ListViewImport.View = System.Windows.Forms.View.Details
        '
        'ColumnName
        '
        Me.ColumnName.Text = "Name"
        Me.ColumnName.Width = 110
        '
        'ColumnServer
        '
        Me.ColumnServer.Text = "Server"
        Me.ColumnServer.Width = 110
        '
        'ColumnPort
        '
        Me.ColumnPort.Text = "Port"
        Me.ColumnPort.Width = 45
        '
        'ColumnUser
        '
        Me.ColumnUser.Text = "User"
        Me.ColumnUser.Width = 70
        '
        'ColumnPassword
        '
        Me.ColumnPassword.Text = "Password"
        Me.ColumnPassword.Width = 0
        '
        'ColumnDomain
        '
        Me.ColumnDomain.Text = "Domain"
        Me.ColumnDomain.Width = 70
        '
        'ColumnConsole
        '
        Me.ColumnConsole.Text = "Console"
        Me.ColumnConsole.Width = 55
        '
        'ColumnAuthentication
        '
        Me.ColumnAuthentication.Text = "Authentication"
        Me.ColumnAuthentication.Width = 130
        '
        'ColumnNLA
        '
        Me.ColumnNLA.Text = "NLA"
        Me.ColumnNLA.Width = 45
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "These favorites will be imported from the CSV file:"
        '
        'ButtonImport
        '
        Me.ButtonImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonImport.Location = New System.Drawing.Point(516, 298)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(75, 23)
        Me.ButtonImport.TabIndex = 2
        Me.ButtonImport.Text = "&Import"
        Me.ButtonImport.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(597, 298)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ImportCSV
        '
        Me.AcceptButton = Me.ButtonImport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(684, 333)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonImport)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListViewImport)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(425, 250)
        Me.Name = "ImportCSV"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Favorites from CSV..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListViewImport As System.Windows.Forms.ListView
    Friend WithEvents ColumnName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnServer As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnPort As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnUser As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnPassword As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDomain As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnConsole As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnAuthentication As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnNLA As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonImport As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
