''' <summary>
''' Shown by SelectRedirectDrives while the drives are enumerated.
''' </summary>
Public Class PleaseWaitDriveEnumeration
    Inherits Form

    ''' <summary>
    ''' Builds the whole layout in code rather than in a designer file.
    ''' </summary>
    Public Sub New()
        ' The label fills the form and centres its text, so the message stays centred in the 320
        ' by 70 client area.
        Dim labelWait As New Label With {.Text = "Please wait while the drives are enumerated...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        Controls.Add(labelWait)
        Text = "RD Tabs"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 70)
        ' It stays out of the taskbar and above other windows while the drives are enumerated.
        ShowInTaskbar = False
        TopMost = True
    End Sub
End Class
