Imports System.Drawing
Imports System.Windows.Forms
Imports NorveTec.Controls
Imports NorveTec.RDTabs.Display
Imports Xunit

Public Class ThemesTests
    <Fact>
    Public Sub HslConvertsToRgbAndBack()
        ' Hue 0 at full saturation and half lightness gives pure red. With saturation 0 the hue is
        ' ignored, and lightness 50 rounds to grey 128 on each channel.
        Assert.Equal(Color.FromArgb(255, 255, 0, 0), Themes.HSLToColor(0, 100, 50))
        Assert.Equal(Color.FromArgb(255, 128, 128, 128), Themes.HSLToColor(200, 0, 50))
        Dim back As HSL = Themes.ColorToHSL(Color.FromArgb(0, 0, 255))
        Assert.Equal({240, 100, 50}, {back.H, back.S, back.L})
        ' Values outside the ranges are held at their bounds.
        Dim h As New HSL(400, -5, 101)
        Assert.Equal({360, 0, 100}, {h.H, h.S, h.L})
    End Sub
End Class

Public Class PasswordDialogTests
    <Fact>
    Public Sub StrengthFollowsLengthAndCharacterClasses()
        ' An empty password rates NA rather than VeryWeak.
        Assert.Equal(EnterPasswordx2.PasswordStrength.NA, EnterPasswordx2.DetectPasswordStrength(""))
        Assert.Equal(EnterPasswordx2.PasswordStrength.VeryWeak, EnterPasswordx2.DetectPasswordStrength("abc"))
        ' A long password that mixes upper and lower case, digits and symbols only has to reach
        ' Strong or above, so the assertion still holds if the rating goes higher.
        Assert.True(EnterPasswordx2.DetectPasswordStrength("Tr0ub4dour&3-horse!") >= EnterPasswordx2.PasswordStrength.Strong)
    End Sub

    <Fact>
    Public Sub OkClosesOnlyWhenBothEntriesMatch()
        Dim dlg As New EnterPasswordx2("Export")
        dlg.Show()
        dlg.TextBoxPassword.Text = "Tr0ub4dour&3-horse!"
        dlg.TextBoxConfirm.Text = "other"
        ' The mismatch makes the dialog show a message box. Queuing the OK answer lets the click
        ' return instead of waiting on it, and the dialog stays open.
        ModalAnswer.NextMessageBox(DialogResult.OK)
        dlg.ButtonOK.PerformClick()
        Assert.True(dlg.Visible)
        dlg.TextBoxConfirm.Text = dlg.TextBoxPassword.Text
        dlg.ButtonOK.PerformClick()
        Assert.Equal(DialogResult.OK, dlg.DialogResult)
        Assert.Equal("Export", dlg.Text)
    End Sub
End Class
