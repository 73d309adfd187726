Imports System.IO
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.RDPFile
Imports Xunit

Public Class RDPFileImportTests

    Private Shared Function Import(p As RDPConnectionProperties, ParamArray lines As String()) As RDPConnectionProperties
        Dim fn As String = Path.GetTempFileName()
        File.WriteAllLines(fn, lines)
        Using r As New Import(p)
            r.ImportSettings(fn)
            Return r.ConnectionProperties
        End Using
    End Function

    <Fact>
    Public Sub RdpFileFillsTheConnectionProperties()
        Dim p As New RDPConnectionProperties() With {.RDPPort = 3391, .UserName = "old"}
        Dim c = Import(p, "screen mode id:i:1", "desktopwidth:i:1280", "desktopheight:i:800", "session bpp:i:24",
                       "full address:s:LocalHost:3390", "audiomode:i:1", "keyboardhook:i:1", "authentication level:i:2",
                       "gatewayhostname:s:GW.Local", "gatewayusagemethod:i:1", "gatewaycredentialssource:i:1",
                       "username:s:bob", "drivestoredirect:s:C:\;D:\;DynamicDrives")
        Assert.Equal("localhost:3390", c.ServerName)
        Assert.Equal("localhost:3390", c.FavoriteName)
        Assert.Equal(3391, c.RDPPort)
        Assert.Equal(Enums.DisplayMode.Custom, c.DesktopDisplayMode)
        Assert.Equal(1280, c.DesktopWidth)
        Assert.Equal(800, c.DesktopHeight)
        Assert.Equal(Enums.RDPColorDepth.TwentyFourBit, c.BitDepth)
        Assert.Equal(Enums.RDPAudioRedirection.PlayAtRemote, c.AudioRedirectionMode)
        Assert.Equal(Enums.RDPKeyboardHookMode.AlwaysRemote, c.KeyboardHookMode)
        Assert.Equal(Enums.RDPAuthLevel.Attempt, c.AuthenticationLevel)
        Assert.Equal("gw.local", c.TSGatewayServer)
        Assert.True(c.TSGatewayEnabled)
        Assert.False(c.TSGatewayAutoDetect)
        Assert.Equal(Enums.TSGatewayLogonMethod.SmartCard, c.TSGatewayLogonAuthMethod)
        Assert.Equal("bob", c.UserName)
        Assert.Equal("CD%", c.ResourceDrivesList)
        Assert.Equal("old", p.UserName)
    End Sub

    <Fact>
    Public Sub MalformedLinesAreSkippedAndOtherValuesKeepTheirMeaning()
        Dim p As New RDPConnectionProperties() With {.BitDepth = Enums.RDPColorDepth.FifteenBit, .DesktopWidth = 640}
        Dim c = Import(p, "no colon here", "session bpp:i:many", "desktopwidth:i:", "screen mode id:i:2",
                       "keyboardhook:i:2", "audiomode:i:2", "authentication level:i:1", "gatewaycredentialssource:i:7",
                       "gatewayprofileusagemethod:i:0", "gatewayusagemethod:i:4")
        Assert.Equal(Enums.RDPColorDepth.FifteenBit, c.BitDepth)
        Assert.Equal(640, c.DesktopWidth)
        Assert.Equal(Enums.DisplayMode.FitAppWindow, c.DesktopDisplayMode)
        Assert.Equal(Enums.RDPKeyboardHookMode.OnlyLocal, c.KeyboardHookMode)
        Assert.Equal(Enums.RDPAudioRedirection.DisableSound, c.AudioRedirectionMode)
        Assert.Equal(Enums.RDPAuthLevel.Require, c.AuthenticationLevel)
        Assert.Equal(Enums.TSGatewayLogonMethod.SelectLater, c.TSGatewayLogonAuthMethod)
        Assert.True(c.TSGatewayEnabled AndAlso c.TSGatewayAutoDetect AndAlso c.TSGatewayBypassForLocal)
    End Sub

    <Fact>
    Public Sub MissingFileIsAnError()
        Using r As New Import(New RDPConnectionProperties())
            Assert.Throws(Of FileNotFoundException)(Sub() r.ImportSettings(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".rdp")))
        End Using
    End Sub
End Class
