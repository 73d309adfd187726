<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfileCleaner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProfileCleaner))
        Me.ListViewMain = New System.Windows.Forms.ListView()
        Me.ColumnHeaderVersion = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.LinkLabelSelectAll = New System.Windows.Forms.LinkLabel()
        Me.LinkLabelSelectNone = New System.Windows.Forms.LinkLabel()
        Me.LinkLabelInvert = New System.Windows.Forms.LinkLabel()
        Me.LabelWait = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ListViewMain
        '
        Me.ListViewMain.AllowColumnReorder = True
        Me.ListViewMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewMain.CheckBoxes = True
        Me.ListViewMain.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderVersion, Me.ColumnHeaderType, Me.ColumnHeaderPath})
        Me.ListViewMain.FullRowSelect = True
        Me.ListViewMain.HideSelection = False
        Me.ListViewMain.LabelWrap = False
        Me.ListViewMain.Location = New System.Drawing.Point(12, 65)
        Me.ListViewMain.MultiSelect = False
        Me.ListViewMain.Name = "ListViewMain"
        Me.ListViewMain.ShowGroups = False
        Me.ListViewMain.Size = New System.Drawing.Size(930, 359)
        Me.ListViewMain.TabIndex = 1
        Me.ListViewMain.UseCompatibleStateImageBehavior = False
        Me.ListViewMain.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderVersion
        '
        Me.ColumnHeaderVersion.Text = "Version"
        Me.ColumnHeaderVersion.Width = 75
        '
        'ColumnHeaderType
        '
        Me.ColumnHeaderType.Text = "Type"
        Me.ColumnHeaderType.Width = 200
        '
        'ColumnHeaderPath
        '
        Me.ColumnHeaderPath.Text = "Path"
        Me.ColumnHeaderPath.Width = 620
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(933, 53)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(867, 430)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClose.TabIndex = 6
        Me.ButtonClose.Text = "&Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonDelete.Location = New System.Drawing.Point(786, 430)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDelete.TabIndex = 5
        Me.ButtonDelete.Text = "&Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'LinkLabelSelectAll
        '
        Me.LinkLabelSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabelSelectAll.AutoSize = True
        Me.LinkLabelSelectAll.Location = New System.Drawing.Point(9, 435)
        Me.LinkLabelSelectAll.Name = "LinkLabelSelectAll"
        Me.LinkLabelSelectAll.Size = New System.Drawing.Size(51, 13)
        Me.LinkLabelSelectAll.TabIndex = 2
        Me.LinkLabelSelectAll.TabStop = True
        Me.LinkLabelSelectAll.Text = "Select &All"
        '
        'LinkLabelSelectNone
        '
        Me.LinkLabelSelectNone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabelSelectNone.AutoSize = True
        Me.LinkLabelSelectNone.Location = New System.Drawing.Point(76, 435)
        Me.LinkLabelSelectNone.Name = "LinkLabelSelectNone"
        Me.LinkLabelSelectNone.Size = New System.Drawing.Size(66, 13)
        Me.LinkLabelSelectNone.TabIndex = 3
        Me.LinkLabelSelectNone.TabStop = True
        Me.LinkLabelSelectNone.Text = "Select &None"
        '
        'LinkLabelInvert
        '
        Me.LinkLabelInvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabelInvert.AutoSize = True
        Me.LinkLabelInvert.Location = New System.Drawing.Point(158, 435)
        Me.LinkLabelInvert.Name = "LinkLabelInvert"
        Me.LinkLabelInvert.Size = New System.Drawing.Size(81, 13)
        Me.LinkLabelInvert.TabIndex = 4
        Me.LinkLabelInvert.TabStop = True
        Me.LinkLabelInvert.Text = "&Invert Selection"
        '
        'LabelWait
        '
        Me.LabelWait.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelWait.AutoSize = True
        Me.LabelWait.BackColor = System.Drawing.Color.LightGreen
        Me.LabelWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelWait.Enabled = False
        Me.LabelWait.Location = New System.Drawing.Point(436, 218)
        Me.LabelWait.Name = "LabelWait"
        Me.LabelWait.Padding = New System.Windows.Forms.Padding(5)
        Me.LabelWait.Size = New System.Drawing.Size(82, 25)
        Me.LabelWait.TabIndex = 7
        Me.LabelWait.Text = "Please wait..."
        Me.LabelWait.Visible = False
        '
        'ProfileCleaner
        '
        Me.AcceptButton = Me.ButtonDelete
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(954, 461)
        Me.Controls.Add(Me.LinkLabelInvert)
        Me.Controls.Add(Me.LinkLabelSelectNone)
        Me.Controls.Add(Me.LinkLabelSelectAll)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListViewMain)
        Me.Controls.Add(Me.LabelWait)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(700, 245)
        Me.Name = "ProfileCleaner"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RD Tabs Profile Clean-up Utility"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents ListViewMain As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderVersion As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents LinkLabelSelectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabelSelectNone As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabelInvert As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelWait As System.Windows.Forms.Label
    Friend WithEvents ColumnHeaderType As System.Windows.Forms.ColumnHeader

End Class
