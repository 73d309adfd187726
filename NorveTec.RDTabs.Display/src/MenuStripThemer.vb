' Applies a dark theme to a MenuStrip. It installs a renderer backed by DarkColorTable, then sets
' dark background and light text colors on the strip and, recursively, on each item and its
' drop-down items.
Imports System
Imports System.Windows.Forms

Public Class MenuStripThemer
    Public Shared Sub ApplyTheme(ms As MenuStrip)

        ms.Renderer = New ToolStripProfessionalRenderer(New DarkColorTable())

        ms.BackColor = System.Drawing.SystemColors.ControlDarkDark
        ms.ForeColor = System.Drawing.SystemColors.ControlLightLight

        ' Only top-level items are visited here; the overload below descends into drop-downs.
        For Each tsi As ToolStripItem In ms.Items
            ApplyTheme(tsi)
        Next

    End Sub

    Private Shared Sub ApplyTheme(tsi As ToolStripItem)
        tsi.BackColor = System.Drawing.SystemColors.ControlDarkDark
        tsi.ForeColor = System.Drawing.SystemColors.ControlLightLight

        ' Compares exact types, so subclasses of ToolStripMenuItem get colored but their drop-down
        ' items are not visited.
        If tsi.[GetType]() = GetType(ToolStripMenuItem) Then
            Dim tsmi As ToolStripMenuItem = DirectCast(tsi, ToolStripMenuItem)
            If tsmi.HasDropDownItems Then
                For Each tsi2 As ToolStripItem In tsmi.DropDownItems
                    ApplyTheme(tsi2)
                Next
            End If
        End If

    End Sub

End Class
