' Captures a tab page's pixels into a bitmap and can put that bitmap on the clipboard. The page is
' moved into a staging form at the screen origin, sized to its page-group size and redrawn. It is
' then copied with BitBlt, leaving out the top rows that match its status-bar height. Afterwards
' the page goes back to its parent or has its terminal hidden again, and the staging form is
' closed.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Public Class RDPScreenCap
    Public Shared Sub SnapshotToClipboard(p As NorveTec.TabPanel.Page)
        Try
            Using bmp As Bitmap = GetSnapshotOfTabPane(p)
                If bmp IsNot Nothing Then
                    My.Computer.Clipboard.SetImage(bmp)
                End If
            End Using
        Catch ex As ExternalException
            ' The clipboard throws ExternalException when it cannot be opened, and only that error
            ' is reported here; other errors still propagate.
            System.Windows.Forms.MessageBox.Show("RD Tabs was unable to save a snapshot of the screen onto the clipboard.  The clipboard may be busy copying or pasting in another application at this time.  Please try again in a few moments.", "Cannot perform screen capture", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    Public Shared Function GetSnapshotOfTabPane(p As NorveTec.TabPanel.Page) As Bitmap
        Dim bmp As Bitmap = Nothing
        Dim frmHelper As New BitBltStagingForm()
        Try
            frmHelper.Show()


            ' A parentless page has its terminal shown only for the capture; a parented page keeps
            ' its visibility.
            If p.Parent Is Nothing Then
                'Single screen mode
                frmHelper.Size = p.GetPageGroupSize()
                frmHelper.Location = New Point(0, 0)
                frmHelper.Refresh()
                frmHelper.Controls.Add(p)
                p.TerminalVisibility = True
                p.Dock = DockStyle.Fill
                p.BringToFront()
                ' The form is refreshed both before and after the page is added, so both are
                ' painted before the pixels are copied.
                frmHelper.Refresh()
                Using g As Graphics = p.CreateGraphics()
                    bmp = GetImage(g, frmHelper.Width, frmHelper.Height, p.GetStatusBarHeight())
                End Using
                p.TerminalVisibility = False
                frmHelper.Controls.Clear()
            Else
                Dim parent As Control = p.Parent
                parent.SuspendLayout()
                Try
                    ' The page must leave its parent to enter the staging form; the Finally
                    ' returns it even if the capture throws.
                    parent.Controls.Remove(p)
                    frmHelper.Size = p.GetPageGroupSize()
                    frmHelper.Location = New Point(0, 0)
                    frmHelper.Refresh()
                    frmHelper.Controls.Add(p)
                    p.BringToFront()
                    frmHelper.Refresh()
                    Using g As Graphics = p.CreateGraphics()
                        bmp = GetImage(g, frmHelper.Width, frmHelper.Height, p.GetStatusBarHeight())
                    End Using
                Finally
                    frmHelper.Controls.Clear()
                    parent.Controls.Add(p)
                    p.BringToFront()
                    p.Dock = DockStyle.Fill
                    parent.ResumeLayout()
                End Try
            End If
        Catch
            Throw
        Finally
            ' Errors while hiding or closing are swallowed so the captured bitmap is still
            ' returned.
            Try : frmHelper.Hide() : Catch : End Try
            Try : frmHelper.Close() : Catch : End Try
        End Try
        Return bmp
    End Function

    Private Shared Function GetImage(formGraphics As Graphics, w As Integer, h As Integer, yOffset As Integer) As Bitmap
        ' With h 600 and yOffset 22, this makes a 578-row bitmap filled from source rows 22 to
        ' 599.
        Dim bmp As New Bitmap(w, h - yOffset)
        Using bitmapGraphics As Graphics = Graphics.FromImage(bmp)
            Dim formHdc As IntPtr = formGraphics.GetHdc
            Dim bmpDC As IntPtr = bitmapGraphics.GetHdc
            Try
                BitBlt.BitBlt(bmpDC, 0, 0, w, h - yOffset, formHdc, 0, yOffset, BitBlt.TernaryRasterOperations.SRCCOPY)
                Return bmp
            Catch
                Throw
            Finally
                ' Both HDCs are released even on failure, because a Graphics holding its HDC
                ' cannot be used again.
                Try : formGraphics.ReleaseHdc(formHdc) : Catch : End Try
                Try : bitmapGraphics.ReleaseHdc(bmpDC) : Catch : End Try
            End Try
        End Using
    End Function
End Class
