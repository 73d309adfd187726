<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportFavorites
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
        Me.ListViewFavorites = New System.Windows.Forms.ListView()
        Me.ColumnDisplayName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnFolder = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnEncodedFolder = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TextBoxExportFile = New System.Windows.Forms.TextBox()
        Me.ButtonBrowse = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.SaveFileDialogExport = New System.Windows.Forms.SaveFileDialog()
        Me.LinkLabelSelectAll = New System.Windows.Forms.LinkLabel()
        Me.LinkLabelSelectNone = New System.Windows.Forms.LinkLabel()
        Me.CheckBoxExportSavedPasswords = New System.Windows.Forms.CheckBox()
        Me.TimerShowFileNameDialog = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ListViewFavorites
        '
        Me.ListViewFavorites.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewFavorites.CheckBoxes = True
        Me.ListViewFavorites.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnDisplayName, Me.ColumnFolder, Me.ColumnEncodedFolder})
        Me.ListViewFavorites.Location = New System.Drawing.Point(12, 68)
        Me.ListViewFavorites.Name = "ListViewFavorites"
        Me.ListViewFavorites.Size = New System.Drawing.Size(493, 259)
        Me.ListViewFavorites.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewFavorites.TabIndex = 6
        Me.ListViewFavorites.UseCompatibleStateImageBehavior = False
        Me.ListViewFavorites.View = System.Windows.Forms.View.Details
        '
        'ColumnDisplayName
        '
        Me.ColumnDisplayName.Text = "Display Name"
        Me.ColumnDisplayName.Width = 190
        '
        'ColumnFolder
        '
        Me.ColumnFolder.Text = "Favorite Folder"
        Me.ColumnFolder.Width = 277
        '
        'ColumnEncodedFolder
        '
        Me.ColumnEncodedFolder.Text = "Encoded Folder Path"
        Me.ColumnEncodedFolder.Width = 0
        '
        'TextBoxExportFile
        '
        Me.TextBoxExportFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxExportFile.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TextBoxExportFile.Location = New System.Drawing.Point(12, 25)
        Me.TextBoxExportFile.Name = "TextBoxExportFile"
        Me.TextBoxExportFile.ReadOnly = True
        Me.TextBoxExportFile.Size = New System.Drawing.Size(427, 20)
        Me.TextBoxExportFile.TabIndex = 1
        '
        'ButtonBrowse
        '
        Me.ButtonBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBrowse.Location = New System.Drawing.Point(445, 24)
        Me.ButtonBrowse.Name = "ButtonBrowse"
        Me.ButtonBrowse.Size = New System.Drawing.Size(60, 22)
        Me.ButtonBrowse.TabIndex = 2
        Me.ButtonBrowse.Text = "&Browse..."
        Me.ButtonBrowse.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Export selected favorites to..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Select favorites to export..."
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(430, 333)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 8
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonExport
        '
        Me.ButtonExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExport.Location = New System.Drawing.Point(349, 333)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(75, 23)
        Me.ButtonExport.TabIndex = 7
        Me.ButtonExport.Text = "&Export"
        Me.ButtonExport.UseVisualStyleBackColor = True
        '
        'SaveFileDialogExport
        '
        Me.SaveFileDialogExport.DefaultExt = "rdtsf"
        Me.SaveFileDialogExport.Filter = "RD Tabs Secure Exported Favorites (*.rdtsf)|*.rdtsf|Unencrypted XML (*.xml)|*.xm" & _
    "l"
        Me.SaveFileDialogExport.Title = "Export Favorites..."
        '
        'LinkLabelSelectAll
        '
        Me.LinkLabelSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabelSelectAll.AutoSize = True
        Me.LinkLabelSelectAll.Location = New System.Drawing.Point(382, 52)
        Me.LinkLabelSelectAll.Name = "LinkLabelSelectAll"
        Me.LinkLabelSelectAll.Size = New System.Drawing.Size(51, 13)
        Me.LinkLabelSelectAll.TabIndex = 4
        Me.LinkLabelSelectAll.TabStop = True
        Me.LinkLabelSelectAll.Text = "Select All"
        '
        'LinkLabelSelectNone
        '
        Me.LinkLabelSelectNone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabelSelectNone.AutoSize = True
        Me.LinkLabelSelectNone.Location = New System.Drawing.Point(439, 52)
        Me.LinkLabelSelectNone.Name = "LinkLabelSelectNone"
        Me.LinkLabelSelectNone.Size = New System.Drawing.Size(66, 13)
        Me.LinkLabelSelectNone.TabIndex = 5
        Me.LinkLabelSelectNone.TabStop = True
        Me.LinkLabelSelectNone.Text = "Select None"
        '
        'CheckBoxExportSavedPasswords
        '
        Me.CheckBoxExportSavedPasswords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckBoxExportSavedPasswords.AutoSize = True
        Me.CheckBoxExportSavedPasswords.Enabled = False
        Me.CheckBoxExportSavedPasswords.Location = New System.Drawing.Point(15, 337)
        Me.CheckBoxExportSavedPasswords.Name = "CheckBoxExportSavedPasswords"
        Me.CheckBoxExportSavedPasswords.Size = New System.Drawing.Size(141, 17)
        Me.CheckBoxExportSavedPasswords.TabIndex = 9
        Me.CheckBoxExportSavedPasswords.Text = "Export saved passwords"
        Me.CheckBoxExportSavedPasswords.UseVisualStyleBackColor = True
        '
        'TimerShowFileNameDialog
        '
        Me.TimerShowFileNameDialog.Enabled = True
        Me.TimerShowFileNameDialog.Interval = 5
        '
        'ExportFavorites
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(517, 368)
        Me.Controls.Add(Me.CheckBoxExportSavedPasswords)
        Me.Controls.Add(Me.LinkLabelSelectNone)
        Me.Controls.Add(Me.LinkLabelSelectAll)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonBrowse)
        Me.Controls.Add(Me.TextBoxExportFile)
        Me.Controls.Add(Me.ListViewFavorites)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(425, 250)
        Me.Name = "ExportFavorites"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Favorites..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListViewFavorites As ListView
    Friend WithEvents TextBoxExportFile As TextBox
    Friend WithEvents ButtonBrowse As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonExport As Button
    Friend WithEvents ColumnDisplayName As ColumnHeader
    Friend WithEvents ColumnFolder As ColumnHeader
    Friend WithEvents SaveFileDialogExport As SaveFileDialog
    Friend WithEvents LinkLabelSelectAll As LinkLabel
    Friend WithEvents LinkLabelSelectNone As LinkLabel
    Friend WithEvents ColumnEncodedFolder As ColumnHeader
    Friend WithEvents CheckBoxExportSavedPasswords As CheckBox
    Friend WithEvents TimerShowFileNameDialog As Timer
End Class
