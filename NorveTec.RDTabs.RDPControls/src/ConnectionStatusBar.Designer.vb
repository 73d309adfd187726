<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectionStatusBar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.FlowLayoutPanelRight = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonClose = New NorveTec.Controls.AvianButton()
        Me.ButtonDisconnect = New NorveTec.Controls.AvianButton()
        Me.ButtonReconnect = New NorveTec.Controls.AvianButton()
        Me.ButtonScreenshotRegion = New NorveTec.Controls.AvianButton()
        Me.ButtonScreenshot = New NorveTec.Controls.AvianButton()
        Me.ButtonHistory = New NorveTec.Controls.AvianButton()
        Me.ButtonAddFavorite = New NorveTec.Controls.AvianButton()
        Me.FlowLayoutPanelLeft = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonConnectionStatus = New NorveTec.Controls.AvianButton()
        Me.VerticalLine1 = New NorveTec.Controls.VerticalLine()
        Me.ButtonClock = New NorveTec.Controls.AvianButton()
        Me.VerticalLine2 = New NorveTec.Controls.VerticalLine()
        Me.ButtonResolution = New NorveTec.Controls.AvianButton()
        Me.VerticalLine3 = New NorveTec.Controls.VerticalLine()
        Me.ButtonSecurity = New NorveTec.Controls.AvianButton()
        Me.VerticalLine4 = New NorveTec.Controls.VerticalLine()
        Me.ButtonShared = New NorveTec.Controls.AvianButton()
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.VerticalLine5 = New NorveTec.Controls.VerticalLine()
        Me.ButtonNotes = New NorveTec.Controls.AvianButton()
        Me.FlowLayoutPanelRight.SuspendLayout()
        Me.FlowLayoutPanelLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanelRight
        '
        Me.FlowLayoutPanelRight.BackColor = System.Drawing.SystemColors.Control
        Me.FlowLayoutPanelRight.Controls.Add(Me.ButtonClose)
        Me.FlowLayoutPanelRight.Controls.Add(Me.ButtonDisconnect)
        Me.FlowLayoutPanelRight.Controls.Add(Me.ButtonReconnect)
        Me.FlowLayoutPanelRight.Controls.Add(Me.ButtonScreenshotRegion)
        Me.FlowLayoutPanelRight.Controls.Add(Me.ButtonScreenshot)
        Me.FlowLayoutPanelRight.Controls.Add(Me.ButtonHistory)
        Me.FlowLayoutPanelRight.Controls.Add(Me.ButtonAddFavorite)
        Me.FlowLayoutPanelRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.FlowLayoutPanelRight.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanelRight.Location = New System.Drawing.Point(454, 1)
        Me.FlowLayoutPanelRight.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanelRight.Name = "FlowLayoutPanelRight"
        Me.FlowLayoutPanelRight.Size = New System.Drawing.Size(246, 20)
        Me.FlowLayoutPanelRight.TabIndex = 0
        Me.FlowLayoutPanelRight.WrapContents = False
        '
        'ButtonClose
        '
        Me.ButtonClose.AutoWidth = False
        Me.ButtonClose.AutoWidthSidePadding = 0
        Me.ButtonClose.Border = False
        Me.ButtonClose.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonClose.Highlight = True
        Me.ButtonClose.Image = Nothing
        Me.ButtonClose.ImageGray = Nothing
        Me.ButtonClose.LeftText = ""
        Me.ButtonClose.Location = New System.Drawing.Point(220, 0)
        Me.ButtonClose.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(26, 22)
        Me.ButtonClose.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.TabStop = False
        Me.ButtonClose.TextImagePadding = 0
        Me.ButtonClose.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonClose, "Close Tab")
        '
        'ButtonDisconnect
        '
        Me.ButtonDisconnect.AutoWidth = False
        Me.ButtonDisconnect.AutoWidthSidePadding = 0
        Me.ButtonDisconnect.Border = False
        Me.ButtonDisconnect.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonDisconnect.Highlight = True
        Me.ButtonDisconnect.Image = Nothing
        Me.ButtonDisconnect.ImageGray = Nothing
        Me.ButtonDisconnect.LeftText = ""
        Me.ButtonDisconnect.Location = New System.Drawing.Point(194, 0)
        Me.ButtonDisconnect.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonDisconnect.Name = "ButtonDisconnect"
        Me.ButtonDisconnect.Size = New System.Drawing.Size(26, 22)
        Me.ButtonDisconnect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonDisconnect.TabIndex = 0
        Me.ButtonDisconnect.TabStop = False
        Me.ButtonDisconnect.TextImagePadding = 0
        Me.ButtonDisconnect.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonDisconnect, "Disconnect")
        '
        'ButtonReconnect
        '
        Me.ButtonReconnect.AutoWidth = False
        Me.ButtonReconnect.AutoWidthSidePadding = 0
        Me.ButtonReconnect.Border = False
        Me.ButtonReconnect.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonReconnect.Highlight = True
        Me.ButtonReconnect.Image = Nothing
        Me.ButtonReconnect.ImageGray = Nothing
        Me.ButtonReconnect.LeftText = ""
        Me.ButtonReconnect.Location = New System.Drawing.Point(168, 0)
        Me.ButtonReconnect.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonReconnect.Name = "ButtonReconnect"
        Me.ButtonReconnect.Size = New System.Drawing.Size(26, 22)
        Me.ButtonReconnect.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonReconnect.TabIndex = 0
        Me.ButtonReconnect.TabStop = False
        Me.ButtonReconnect.TextImagePadding = 0
        Me.ButtonReconnect.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonReconnect, "Reconnect")
        '
        'ButtonScreenshotRegion
        '
        Me.ButtonScreenshotRegion.AutoWidth = False
        Me.ButtonScreenshotRegion.AutoWidthSidePadding = 0
        Me.ButtonScreenshotRegion.Border = False
        Me.ButtonScreenshotRegion.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonScreenshotRegion.Highlight = True
        Me.ButtonScreenshotRegion.Image = Nothing
        Me.ButtonScreenshotRegion.ImageGray = Nothing
        Me.ButtonScreenshotRegion.LeftText = ""
        Me.ButtonScreenshotRegion.Location = New System.Drawing.Point(142, 0)
        Me.ButtonScreenshotRegion.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonScreenshotRegion.Name = "ButtonScreenshotRegion"
        Me.ButtonScreenshotRegion.Size = New System.Drawing.Size(26, 22)
        Me.ButtonScreenshotRegion.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonScreenshotRegion.TabIndex = 0
        Me.ButtonScreenshotRegion.TabStop = False
        Me.ButtonScreenshotRegion.TextImagePadding = 0
        Me.ButtonScreenshotRegion.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonScreenshotRegion, "Screen Capture Region of Desktop")
        '
        'ButtonScreenshot
        '
        Me.ButtonScreenshot.AutoWidth = False
        Me.ButtonScreenshot.AutoWidthSidePadding = 0
        Me.ButtonScreenshot.Border = False
        Me.ButtonScreenshot.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonScreenshot.Highlight = True
        Me.ButtonScreenshot.Image = Nothing
        Me.ButtonScreenshot.ImageGray = Nothing
        Me.ButtonScreenshot.LeftText = ""
        Me.ButtonScreenshot.Location = New System.Drawing.Point(116, 0)
        Me.ButtonScreenshot.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonScreenshot.Name = "ButtonScreenshot"
        Me.ButtonScreenshot.Size = New System.Drawing.Size(26, 22)
        Me.ButtonScreenshot.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonScreenshot.TabIndex = 0
        Me.ButtonScreenshot.TabStop = False
        Me.ButtonScreenshot.TextImagePadding = 0
        Me.ButtonScreenshot.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonScreenshot, "Screen Capture Entire Desktop")
        '
        'ButtonHistory
        '
        Me.ButtonHistory.AutoWidth = False
        Me.ButtonHistory.AutoWidthSidePadding = 0
        Me.ButtonHistory.Border = False
        Me.ButtonHistory.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonHistory.Highlight = True
        Me.ButtonHistory.Image = Nothing
        Me.ButtonHistory.ImageGray = Nothing
        Me.ButtonHistory.LeftText = ""
        Me.ButtonHistory.Location = New System.Drawing.Point(90, 0)
        Me.ButtonHistory.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonHistory.Name = "ButtonHistory"
        Me.ButtonHistory.Size = New System.Drawing.Size(26, 22)
        Me.ButtonHistory.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonHistory.TabIndex = 0
        Me.ButtonHistory.TabStop = False
        Me.ButtonHistory.TextImagePadding = 0
        Me.ButtonHistory.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonHistory, "Connection History")
        '
        'ButtonAddFavorite
        '
        Me.ButtonAddFavorite.AutoWidth = False
        Me.ButtonAddFavorite.AutoWidthSidePadding = 0
        Me.ButtonAddFavorite.Border = False
        Me.ButtonAddFavorite.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonAddFavorite.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ButtonAddFavorite.Highlight = True
        Me.ButtonAddFavorite.Image = Nothing
        Me.ButtonAddFavorite.ImageGray = Nothing
        Me.ButtonAddFavorite.LeftText = ""
        Me.ButtonAddFavorite.Location = New System.Drawing.Point(64, 0)
        Me.ButtonAddFavorite.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonAddFavorite.Name = "ButtonAddFavorite"
        Me.ButtonAddFavorite.Size = New System.Drawing.Size(26, 22)
        Me.ButtonAddFavorite.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.ButtonAddFavorite.TabIndex = 0
        Me.ButtonAddFavorite.TabStop = False
        Me.ButtonAddFavorite.TextImagePadding = 0
        Me.ButtonAddFavorite.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.ToolTipMain.SetToolTip(Me.ButtonAddFavorite, "Save to Favorites")
        '
        'FlowLayoutPanelLeft
        '
        Me.FlowLayoutPanelLeft.BackColor = System.Drawing.SystemColors.Control
        Me.FlowLayoutPanelLeft.Controls.Add(Me.ButtonConnectionStatus)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.VerticalLine1)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.ButtonClock)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.VerticalLine2)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.ButtonResolution)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.VerticalLine3)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.ButtonSecurity)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.VerticalLine4)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.ButtonShared)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.VerticalLine5)
        Me.FlowLayoutPanelLeft.Controls.Add(Me.ButtonNotes)
        Me.FlowLayoutPanelLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanelLeft.Location = New System.Drawing.Point(0, 1)
        Me.FlowLayoutPanelLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanelLeft.Name = "FlowLayoutPanelLeft"
        Me.FlowLayoutPanelLeft.Size = New System.Drawing.Size(454, 20)
        Me.FlowLayoutPanelLeft.TabIndex = 1
        Me.FlowLayoutPanelLeft.WrapContents = False
        '
        'ButtonConnectionStatus
        '
        Me.ButtonConnectionStatus.AutoWidth = True
        Me.ButtonConnectionStatus.AutoWidthSidePadding = 2
        Me.ButtonConnectionStatus.Border = False
        Me.ButtonConnectionStatus.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonConnectionStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ButtonConnectionStatus.Highlight = True
        Me.ButtonConnectionStatus.Image = Nothing
        Me.ButtonConnectionStatus.ImageGray = Nothing
        Me.ButtonConnectionStatus.LeftText = ""
        Me.ButtonConnectionStatus.Location = New System.Drawing.Point(0, 0)
        Me.ButtonConnectionStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonConnectionStatus.Name = "ButtonConnectionStatus"
        Me.ButtonConnectionStatus.Size = New System.Drawing.Size(4, 22)
        Me.ButtonConnectionStatus.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.ButtonConnectionStatus.TabIndex = 0
        Me.ButtonConnectionStatus.TabStop = False
        Me.ButtonConnectionStatus.TextImagePadding = 0
        Me.ButtonConnectionStatus.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'VerticalLine1
        '
        Me.VerticalLine1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.VerticalLine1.LineVerticalPadding = 4
        Me.VerticalLine1.LineWidth = 1
        Me.VerticalLine1.Location = New System.Drawing.Point(4, 0)
        Me.VerticalLine1.Margin = New System.Windows.Forms.Padding(0)
        Me.VerticalLine1.Name = "VerticalLine1"
        Me.VerticalLine1.Size = New System.Drawing.Size(1, 20)
        Me.VerticalLine1.TabIndex = 1
        '
        'ButtonClock
        '
        Me.ButtonClock.AutoWidth = True
        Me.ButtonClock.AutoWidthSidePadding = 2
        Me.ButtonClock.Border = False
        Me.ButtonClock.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonClock.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ButtonClock.Highlight = False
        Me.ButtonClock.Image = Nothing
        Me.ButtonClock.ImageGray = Nothing
        Me.ButtonClock.LeftText = ""
        Me.ButtonClock.Location = New System.Drawing.Point(5, 0)
        Me.ButtonClock.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonClock.Name = "ButtonClock"
        Me.ButtonClock.Size = New System.Drawing.Size(4, 22)
        Me.ButtonClock.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.ButtonClock.TabIndex = 0
        Me.ButtonClock.TabStop = False
        Me.ButtonClock.TextImagePadding = 1
        Me.ButtonClock.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'VerticalLine2
        '
        Me.VerticalLine2.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.VerticalLine2.LineVerticalPadding = 4
        Me.VerticalLine2.LineWidth = 1
        Me.VerticalLine2.Location = New System.Drawing.Point(9, 0)
        Me.VerticalLine2.Margin = New System.Windows.Forms.Padding(0)
        Me.VerticalLine2.Name = "VerticalLine2"
        Me.VerticalLine2.Size = New System.Drawing.Size(1, 20)
        Me.VerticalLine2.TabIndex = 1
        '
        'ButtonResolution
        '
        Me.ButtonResolution.AutoWidth = True
        Me.ButtonResolution.AutoWidthSidePadding = 2
        Me.ButtonResolution.Border = False
        Me.ButtonResolution.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonResolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ButtonResolution.Highlight = False
        Me.ButtonResolution.Image = Nothing
        Me.ButtonResolution.ImageGray = Nothing
        Me.ButtonResolution.LeftText = ""
        Me.ButtonResolution.Location = New System.Drawing.Point(10, 0)
        Me.ButtonResolution.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonResolution.Name = "ButtonResolution"
        Me.ButtonResolution.Size = New System.Drawing.Size(4, 22)
        Me.ButtonResolution.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.ButtonResolution.TabIndex = 0
        Me.ButtonResolution.TabStop = False
        Me.ButtonResolution.TextImagePadding = 1
        Me.ButtonResolution.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'VerticalLine3
        '
        Me.VerticalLine3.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.VerticalLine3.LineVerticalPadding = 4
        Me.VerticalLine3.LineWidth = 1
        Me.VerticalLine3.Location = New System.Drawing.Point(14, 0)
        Me.VerticalLine3.Margin = New System.Windows.Forms.Padding(0)
        Me.VerticalLine3.Name = "VerticalLine3"
        Me.VerticalLine3.Size = New System.Drawing.Size(1, 20)
        Me.VerticalLine3.TabIndex = 1
        '
        'ButtonSecurity
        '
        Me.ButtonSecurity.AutoWidth = True
        Me.ButtonSecurity.AutoWidthSidePadding = 2
        Me.ButtonSecurity.Border = False
        Me.ButtonSecurity.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonSecurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ButtonSecurity.Highlight = False
        Me.ButtonSecurity.Image = Nothing
        Me.ButtonSecurity.ImageGray = Nothing
        Me.ButtonSecurity.LeftText = ""
        Me.ButtonSecurity.Location = New System.Drawing.Point(15, 0)
        Me.ButtonSecurity.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonSecurity.Name = "ButtonSecurity"
        Me.ButtonSecurity.Size = New System.Drawing.Size(4, 22)
        Me.ButtonSecurity.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.ButtonSecurity.TabIndex = 0
        Me.ButtonSecurity.TabStop = False
        Me.ButtonSecurity.TextImagePadding = 1
        Me.ButtonSecurity.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'VerticalLine4
        '
        Me.VerticalLine4.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.VerticalLine4.LineVerticalPadding = 4
        Me.VerticalLine4.LineWidth = 1
        Me.VerticalLine4.Location = New System.Drawing.Point(19, 0)
        Me.VerticalLine4.Margin = New System.Windows.Forms.Padding(0)
        Me.VerticalLine4.Name = "VerticalLine4"
        Me.VerticalLine4.Size = New System.Drawing.Size(1, 20)
        Me.VerticalLine4.TabIndex = 1
        '
        'ButtonShared
        '
        Me.ButtonShared.AutoWidth = True
        Me.ButtonShared.AutoWidthSidePadding = 2
        Me.ButtonShared.Border = False
        Me.ButtonShared.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonShared.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ButtonShared.Highlight = False
        Me.ButtonShared.Image = Nothing
        Me.ButtonShared.ImageGray = Nothing
        Me.ButtonShared.LeftText = ""
        Me.ButtonShared.Location = New System.Drawing.Point(20, 0)
        Me.ButtonShared.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonShared.Name = "ButtonShared"
        Me.ButtonShared.Size = New System.Drawing.Size(4, 22)
        Me.ButtonShared.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.ButtonShared.TabIndex = 0
        Me.ButtonShared.TabStop = False
        Me.ButtonShared.TextImagePadding = 1
        Me.ButtonShared.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'VerticalLine5
        '
        Me.VerticalLine5.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.VerticalLine5.LineVerticalPadding = 4
        Me.VerticalLine5.LineWidth = 1
        Me.VerticalLine5.Location = New System.Drawing.Point(24, 0)
        Me.VerticalLine5.Margin = New System.Windows.Forms.Padding(0)
        Me.VerticalLine5.Name = "VerticalLine5"
        Me.VerticalLine5.Size = New System.Drawing.Size(1, 20)
        Me.VerticalLine5.TabIndex = 2
        '
        'ButtonNotes
        '
        Me.ButtonNotes.AutoWidth = True
        Me.ButtonNotes.AutoWidthSidePadding = 2
        Me.ButtonNotes.Border = False
        Me.ButtonNotes.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ButtonNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ButtonNotes.Highlight = False
        Me.ButtonNotes.Image = Nothing
        Me.ButtonNotes.ImageGray = Nothing
        Me.ButtonNotes.LeftText = ""
        Me.ButtonNotes.Location = New System.Drawing.Point(25, 0)
        Me.ButtonNotes.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonNotes.Name = "ButtonNotes"
        Me.ButtonNotes.Size = New System.Drawing.Size(4, 22)
        Me.ButtonNotes.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.ButtonNotes.TabIndex = 3
        Me.ButtonNotes.TabStop = False
        Me.ButtonNotes.TextImagePadding = 1
        Me.ButtonNotes.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'ConnectionStatusBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Controls.Add(Me.FlowLayoutPanelLeft)
        Me.Controls.Add(Me.FlowLayoutPanelRight)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ConnectionStatusBar"
        Me.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Size = New System.Drawing.Size(700, 22)
        Me.FlowLayoutPanelRight.ResumeLayout(False)
        Me.FlowLayoutPanelLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanelRight As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanelLeft As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonClose As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonDisconnect As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonReconnect As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonScreenshotRegion As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonScreenshot As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonHistory As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonAddFavorite As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonConnectionStatus As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonClock As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonResolution As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonSecurity As NorveTec.Controls.AvianButton
    Friend WithEvents ButtonShared As NorveTec.Controls.AvianButton
    Friend WithEvents VerticalLine1 As NorveTec.Controls.VerticalLine
    Friend WithEvents VerticalLine2 As NorveTec.Controls.VerticalLine
    Friend WithEvents VerticalLine3 As NorveTec.Controls.VerticalLine
    Friend WithEvents VerticalLine4 As NorveTec.Controls.VerticalLine
    Friend WithEvents ToolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents VerticalLine5 As NorveTec.Controls.VerticalLine
    Friend WithEvents ButtonNotes As NorveTec.Controls.AvianButton
End Class
