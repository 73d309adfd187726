Imports System.Collections.ObjectModel
Imports NorveTec.RDTabs.ConnectionProperties

''' <summary>
''' Reads the arguments RD Tabs was started with (or that a later start handed to the running
''' copy) and turns them into the connections to open:
'''   server[:port]            a tab for that server, with the default connection properties
'''   file.rdp                 a tab with the settings of that Remote Desktop file
'''   /favorite:NAME           the favorite NAME, or \Folder\NAME for one in a given folder
'''   /folder:\Folder          every favorite directly in that folder (\ is the top folder)
'''   /noconnect               open the tabs without connecting them
'''   /import:FILE [/V]        import application settings from FILE (/V: even from another version), then exit
'''   /export:FILE             export the application settings to FILE, then exit
'''   /?                       list these arguments, then exit
''' Switches may also start with "-". ProcessCommandLine returns True when the program should
''' exit instead of opening tabs.
''' </summary>
Public Class CommandLine

    Private _args As ReadOnlyCollection(Of String)
    Private _startConnections As New List(Of RDPConnectionProperties)
    Private _autoStart As Boolean = True

    Public Sub New(ByVal args As ReadOnlyCollection(Of String))
        If args Is Nothing Then args = New ReadOnlyCollection(Of String)(New String() {})
        _args = args
    End Sub

    ''' <summary>
    ''' The connections named by the arguments, in argument order. Filled by ProcessCommandLine.
    ''' </summary>
    Public ReadOnly Property StartConnections As List(Of RDPConnectionProperties)
        Get
            Return _startConnections
        End Get
    End Property

    ''' <summary>
    ''' False when /noconnect was given: the tabs open without connecting.
    ''' </summary>
    Public ReadOnly Property AutoStart As Boolean
        Get
            Return _autoStart
        End Get
    End Property

    Public Function ProcessCommandLine() As Boolean
        Dim exitApplication As Boolean = False
        Dim overrideVersionMismatch As Boolean = False
        Dim importFile As String = Nothing
        Dim exportFile As String = Nothing

        _startConnections.Clear()
        For Each arg As String In _args
            If arg Is Nothing OrElse arg.Trim = "" Then Continue For
            arg = arg.Trim
            ' An existing .rdp file is checked first, since a path may itself start with "/".
            If arg.EndsWith(".rdp", StringComparison.OrdinalIgnoreCase) AndAlso IO.File.Exists(arg) Then
                AddRDPFile(arg)
            ElseIf arg.StartsWith("/") OrElse arg.StartsWith("-") Then
                Dim name As String = arg.Substring(1)
                Dim value As String = ""
                Dim colon As Integer = name.IndexOf(":"c)
                If colon >= 0 Then
                    value = name.Substring(colon + 1).Trim(""""c)
                    name = name.Substring(0, colon)
                End If
                Select Case name.ToLowerInvariant
                    Case "favorite", "f"
                        AddFavorite(value)
                    Case "folder"
                        AddFolder(value)
                    Case "noconnect", "n"
                        _autoStart = False
                    Case "import"
                        importFile = value
                    Case "export"
                        exportFile = value
                    Case "v"
                        overrideVersionMismatch = True
                    Case "?", "help", "h"
                        ShowUsage()
                        exitApplication = True
                    Case Else
                        WriteConsole("Unknown argument """ & arg & """ ignored. Use /? to list the arguments.")
                End Select
            Else
                AddServer(arg)
            End If
        Next

        If importFile IsNot Nothing Then
            SettingsImport.ImportFromFile(importFile, New MessageShow(MessageShow.InvokedFrom.CommandLine), overrideVersionMismatch)
            exitApplication = True
        End If
        If exportFile IsNot Nothing Then
            SettingsExport.ExportToFile(exportFile, New MessageShow(MessageShow.InvokedFrom.CommandLine))
            exitApplication = True
        End If

        Return exitApplication
    End Function

    Private Shared Function NewConnection() As RDPConnectionProperties
        Dim conn As RDPConnectionProperties = AppSettings.Favorites.DefaultConnection.Duplicate()
        conn.EncodedFavoriteFolderPath = ""
        conn.FavoriteName = Nothing
        Return conn
    End Function

    Private Sub AddServer(ByVal server As String)
        Dim conn As RDPConnectionProperties = NewConnection()
        Dim port As Integer = 0
        ' "host:port" sets the port; a name with more than one colon (an IPv6 address) is left whole.
        Dim colon As Integer = server.LastIndexOf(":"c)
        If colon > 0 AndAlso server.IndexOf(":"c) = colon AndAlso Integer.TryParse(server.Substring(colon + 1), port) Then
            conn.RDPPort = port
            server = server.Substring(0, colon)
        End If
        conn.ServerName = server
        _startConnections.Add(conn)
    End Sub

    Private Sub AddRDPFile(ByVal path As String)
        Try
            Using rdpImport As New RDPFile.Import(NewConnection())
                rdpImport.ImportSettings(path)
                _startConnections.Add(rdpImport.ConnectionProperties)
            End Using
        Catch ex As Exception
            WriteConsole("Cannot read the Remote Desktop file """ & path & """: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A value with a backslash is a path from the top favorites folder ("\Servers\Web" or
    ''' "Servers\Web"); a plain name matches the first favorite of that name in any folder. Names
    ''' compare without regard to case.
    ''' </summary>
    Private Sub AddFavorite(ByVal value As String)
        If AppSettings.Favorites.Collection IsNot Nothing Then
            For Each fav As RDPConnectionProperties In AppSettings.Favorites.Collection.SortedFavoritesList
                Dim matches As Boolean
                If value.Contains("\") Then
                    matches = fav.IsEqualByEncodedFullPath(EncodeUserPath(value))
                Else
                    matches = String.Equals(fav.FavoriteName, value, StringComparison.InvariantCultureIgnoreCase)
                End If
                If matches Then
                    _startConnections.Add(fav.Duplicate(True))
                    Return
                End If
            Next
        End If
        WriteConsole("No favorite named """ & value & """ was found.")
    End Sub

    Private Sub AddFolder(ByVal value As String)
        Dim folderPath As String = "ROOT" & EncodeUserPath(value)
        Dim found As Boolean = False
        If AppSettings.Favorites.Collection IsNot Nothing Then
            For Each fav As RDPConnectionProperties In AppSettings.Favorites.Collection.SortedFavoritesList
                If String.Equals(fav.EncodedFavoriteFolderPath, folderPath, StringComparison.InvariantCultureIgnoreCase) Then
                    _startConnections.Add(fav.Duplicate(True))
                    found = True
                End If
            Next
        End If
        If Not found Then WriteConsole("No favorites were found in the folder """ & value & """.")
    End Sub

    ''' <summary>
    ''' "Servers\Web 1" or "\Servers\Web 1" gives "\Servers\Web_x0020_1", the form
    ''' RDPConnectionProperties.EncodedFullPath uses; "" and "\" give "".
    ''' </summary>
    Private Shared Function EncodeUserPath(ByVal value As String) As String
        Dim parts As New List(Of String)
        For Each part As String In value.Split("\"c)
            If part <> "" Then parts.Add(part)
        Next
        If parts.Count = 0 Then Return ""
        Return "\" & RDPConnectionProperties.EncodePathArray(parts.ToArray)
    End Function

    Private Shared Sub ShowUsage()
        WriteConsole("Usage: RDTabs [server[:port]] [file.rdp] [/favorite:NAME] [/folder:\FOLDER] [/noconnect]" & vbCrLf &
                     "       RDTabs /import:FILE [/V]   |   RDTabs /export:FILE   |   RDTabs /?" & vbCrLf & vbCrLf &
                     "  server[:port]     open a tab for the server with the default connection properties" & vbCrLf &
                     "  file.rdp          open a tab with the settings of a Remote Desktop file" & vbCrLf &
                     "  /favorite:NAME    open a favorite (NAME, or \Folder\NAME)" & vbCrLf &
                     "  /folder:\FOLDER   open every favorite in a favorites folder" & vbCrLf &
                     "  /noconnect        open the tabs without connecting" & vbCrLf &
                     "  /import:FILE      import application settings (/V: also from another version), then exit" & vbCrLf &
                     "  /export:FILE      export the application settings, then exit" & vbCrLf)
    End Sub

    Private Shared Sub WriteConsole(ByVal text As String)
        My.Application.ConsoleWriteLine(text, False)
    End Sub

End Class
