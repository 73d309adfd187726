Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ImportExport
Imports NorveTec.RDTabs.RDPFile
Imports Xunit

Public Class RDPFileImportTests

    ''' <summary>
    ''' Writes the lines to a temporary file and imports them over p, returning the importer's
    ''' properties.
    ''' </summary>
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
        ' The preset port 3391 survives even though the address names 3390: "full address" becomes
        ' ServerName as "localhost:3390" and does not set RDPPort.
        Dim p As New RDPConnectionProperties() With {.RDPPort = 3391, .UserName = "old"}
        Dim c = Import(p, "screen mode id:i:1", "desktopwidth:i:1280", "desktopheight:i:800", "session bpp:i:24",
                       "full address:s:LocalHost:3390", "audiomode:i:1", "keyboardhook:i:1", "authentication level:i:2",
                       "gatewayhostname:s:GW.Local", "gatewayusagemethod:i:1", "gatewaycredentialssource:i:1",
                       "username:s:bob", "drivestoredirect:s:C:\;D:\;DynamicDrives")
        ' Names are lowercased: "LocalHost" becomes "localhost" and "GW.Local" "gw.local"; the
        ' favorite name is taken from the server.
        Assert.Equal("localhost:3390", c.ServerName)
        Assert.Equal("localhost:3390", c.FavoriteName)
        Assert.Equal(3391, c.RDPPort)
        ' Screen mode 1 with a width and height gives Custom at 1280 by 800.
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
        ' "C:\;D:\;DynamicDrives" becomes "CD%": one letter per drive, with DynamicDrives stored
        ' as "%".
        Assert.Equal("CD%", c.ResourceDrivesList)
        ' The passed-in properties keep their old user name, so the import does not change them.
        Assert.Equal("old", p.UserName)
    End Sub

    <Fact>
    Public Sub MalformedLinesAreSkippedAndOtherValuesKeepTheirMeaning()
        ' The preset depth and width show that "many" and an empty number are skipped and the
        ' earlier values kept.
        Dim p As New RDPConnectionProperties() With {.BitDepth = Enums.RDPColorDepth.FifteenBit, .DesktopWidth = 640}
        Dim c = Import(p, "no colon here", "session bpp:i:many", "desktopwidth:i:", "screen mode id:i:2",
                       "keyboardhook:i:2", "audiomode:i:2", "authentication level:i:1", "gatewaycredentialssource:i:7",
                       "gatewayprofileusagemethod:i:0", "gatewayusagemethod:i:4")
        Assert.Equal(Enums.RDPColorDepth.FifteenBit, c.BitDepth)
        Assert.Equal(640, c.DesktopWidth)
        ' Mapped as asserted: screen mode 2 to FitAppWindow, keyboardhook 2 to OnlyLocal,
        ' audiomode 2 to DisableSound, authentication level 1 to Require, credentials source 7 to
        ' SelectLater, and usage method 4 with profile usage 0 to enabled, auto-detect and bypass
        ' for local.
        Assert.Equal(Enums.DisplayMode.FitAppWindow, c.DesktopDisplayMode)
        Assert.Equal(Enums.RDPKeyboardHookMode.OnlyLocal, c.KeyboardHookMode)
        Assert.Equal(Enums.RDPAudioRedirection.DisableSound, c.AudioRedirectionMode)
        Assert.Equal(Enums.RDPAuthLevel.Require, c.AuthenticationLevel)
        Assert.Equal(Enums.TSGatewayLogonMethod.SelectLater, c.TSGatewayLogonAuthMethod)
        Assert.True(c.TSGatewayEnabled AndAlso c.TSGatewayAutoDetect AndAlso c.TSGatewayBypassForLocal)
    End Sub

    <Fact>
    Public Sub QuotedProgramPathWithArgumentsIsKeptWhole()
        ' The whole value is kept with its quotes and argument, lowercased, and setting it turns
        ' StartProgramAfterLogon on.
        Dim c = Import(New RDPConnectionProperties(), "alternate shell:s:""C:\Program Files\App\app.exe"" -x")
        Assert.True(c.StartProgramAfterLogon)
        Assert.Equal("""c:\program files\app\app.exe"" -x", c.StartProgramPath)
    End Sub

    <Fact>
    Public Sub MissingFileIsAnError()
        Using r As New Import(New RDPConnectionProperties())
            ' A new GUID file name ensures the file does not exist.
            Assert.Throws(Of FileNotFoundException)(Sub() r.ImportSettings(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".rdp")))
        End Using
    End Sub
End Class

Public Class RDTSXArchiveTests

    ''' <summary>Saves scripts in the program's config folder (as Main inits it) and returns their file names.</summary>
    Private Shared Function SaveScripts(ParamArray names As String()) As List(Of String)
        ' The folder is created in case the test environment lacks it, then the configuration is
        ' pointed there.
        Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Directory.CreateDirectory(appData)
        NorveTec.RDTabs.AppSettings.ConfigInit.Init(appData, "NorveTec\RD Tabs")
        ' The Scripts folder must exist before Save writes into it.
        Directory.CreateDirectory(NorveTec.RDTabs.AppSettings.ConfigInit.ConfigPath & "\Scripts")
        Dim result As New List(Of String)
        For Each n As String In names
            Dim s = NorveTec.RDTabs.AppSettings.RDTScriptFile.NewFile()
            s.Name = n
            s.Source = "Write-Output '" & n & "'"
            s.Save()
            ' Only the name without folder or extension is kept; the archive's table of contents
            ' adds ".rdtscr".
            result.Add(NorveTec.RDTabs.AppSettings.Scripts.ScriptPathToNameOnly(s.FilePath))
        Next
        Return result
    End Function

    Private Shared Function Build(password As String, scripts As List(Of String)) As String
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".rdtsx")
        ' Scripts are added by name and the file is written only at Commit, encrypted with the
        ' password.
        Dim b As New RDTSXBuilder(fn)
        For Each s In scripts
            b.AddScript(s)
        Next
        b.Commit(password)
        Return fn
    End Function

    <Fact>
    Public Sub ArchiveIsReadBackWithItsPassword()
        Dim scripts = SaveScripts("Backup job")
        ' A password with a space and non-ASCII letters checks that such text is handled the same
        ' on build and read.
        Dim fn As String = Build("pa55 wörd", scripts)
        Using r As New RDTSXReader(fn, "pa55 wörd")
            Assert.Equal(1, r.RDTSXFormatVersion)
            Dim toc = r.GetTOC()
            Assert.Single(toc)
            Assert.Equal(RDTSXReader.EntryType.Script, toc(0).Type)
            Assert.Equal(scripts(0) & ".rdtscr", toc(0).FileName)
            Assert.Equal("Backup job", toc(0).DisplayName)
            Dim outFile As String = Path.GetTempFileName()
            r.WriteEntryToFile(outFile, toc(0))
            Dim original As String = NorveTec.RDTabs.AppSettings.Scripts.ScriptNameToFullPath(scripts(0))
            ' The extracted entry is byte for byte the saved script file.
            Assert.Equal(File.ReadAllBytes(original), File.ReadAllBytes(outFile))
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordCannotDecryptTheEntries()
        ' Three entries: a wrong key passes the padding check of all three only by rare chance.
        Dim fn As String = Build("right", SaveScripts("One", "Two", "Three"))
        Using r As New RDTSXReader(fn, "wrong")
            ' Decryption fails as CryptographicException or a subclass, hence ThrowsAny.
            Assert.ThrowsAny(Of CryptographicException)(Sub() r.GetTOC())
        End Using
    End Sub

    <Fact>
    Public Sub UnknownScriptStopsTheBuildAndLeavesNoFile()
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".rdtsx")
        ' Called with no names it only sets up the configuration and Scripts folder for the
        ' lookup.
        SaveScripts()
        Dim b As New RDTSXBuilder(fn)
        b.AddScript("no-such-script")
        ' The unknown script is found at Commit, not at AddScript, and no archive file is left
        ' behind.
        Assert.Throws(Of RDTSXExceptions.RDTSXInvalidBuilderDataException)(Sub() b.Commit("pw"))
        Assert.False(File.Exists(fn))
    End Sub

    <Fact>
    Public Sub ZipWithoutTheFormatIdIsRefused()
        Dim fn As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".rdtsx")
        ' A zip holding only a "Version" entry lacks the format ID the reader checks for.
        Using z As New ZipArchive(File.Create(fn), ZipArchiveMode.Create)
            z.CreateEntry("Version")
        End Using
        ' The reader refuses the file in its constructor; Dispose is called only if construction
        ' succeeds.
        Assert.Throws(Of RDTSXExceptions.InvalidRDTSXFileException)(Sub() Call New RDTSXReader(fn, "pw").Dispose())
    End Sub
End Class
