''' <summary>
''' Lists the script files (*.rdtscr) in the Scripts folder under the config path and creates that
''' folder when it is missing. It loads each file to read its display name, and a load failure is
''' stored on that file's item instead of being thrown. The helpers convert between bare script
''' names, file names and full paths by adding or stripping the ".rdtscr" extension.
''' </summary>
Public Class Scripts

    Public Const __FILE_EXTENSION As String = "rdtscr"

    ''' <summary>
    ''' Represents the UI information for a script file.
    ''' </summary>
    Public Class ScriptFileItem

        ''' <summary>
        ''' Set when loading failed; IsError is derived from it, and a later failure overwrites it.
        ''' </summary>
        Private _ex As Exception = Nothing
        Public Property FilePath As String
        Public Property Name As String

        ReadOnly Property IsError
            Get
                Return _ex IsNot Nothing
            End Get
        End Property

        ReadOnly Property Exception
            Get
                Return _ex
            End Get
        End Property


#Region "Friend"
        Friend Sub SetException(ex As Exception)
            _ex = ex
        End Sub
#End Region

        ''' <summary>
        ''' Returns Nothing on failure, recording the error so the caller can check IsError.
        ''' </summary>
        Public Function LoadFile() As RDTScriptFile
            Try
                Return RDTScriptFile.LoadFile(FilePath)

            Catch ex As Exception
                SetException(ex)
                Return Nothing
            End Try

        End Function
    End Class

    ''' <summary>
    ''' Adds an item for every matching file, even an unreadable one, whose Name then stays Nothing.
    ''' </summary>
    Public Shared Function GetScriptList() As List(Of ScriptFileItem)

        Dim result As List(Of ScriptFileItem) = New List(Of ScriptFileItem)

        Dim path As String = ConfigInit.ConfigPath & "\Scripts"
        If (Not IO.Directory.Exists(path)) Then IO.Directory.CreateDirectory(path)

        ' Just iterate over directory entries.
        For Each sf As String In IO.Directory.GetFiles(ConfigInit.ConfigPath & "\Scripts", "*.rdtscr", IO.SearchOption.TopDirectoryOnly)
            Dim sfi As New ScriptFileItem

            sfi.FilePath = sf
            Try
                Dim scriptFile = RDTScriptFile.LoadFile(sf)
                sfi.Name = scriptFile.Name

            Catch ex As Exception
                ' If an error occurs then tag it in the list gracefully.
                sfi.SetException(ex)
            End Try
            result.Add(sfi)

        Next

        Return result

    End Function

    ''' <summary>
    ''' The name is used as a GetFiles search pattern after the extension is added, and only the
    ''' first match is returned; Nothing means no file matched.
    ''' </summary>
    Public Shared Function GetScriptByFileName(ScriptFileName As String) As ScriptFileItem

        Dim path As String = ConfigInit.ConfigPath & "\Scripts"
        If (Not IO.Directory.Exists(path)) Then IO.Directory.CreateDirectory(path)

        ' Just iterate over directory entries.
        For Each sf As String In IO.Directory.GetFiles(ConfigInit.ConfigPath & "\Scripts", ScriptNameToFileName(ScriptFileName), IO.SearchOption.TopDirectoryOnly)
            Dim sfi As New ScriptFileItem

            sfi.FilePath = sf
            Try
                Dim scriptFile = RDTScriptFile.LoadFile(sf)
                sfi.Name = scriptFile.Name

            Catch ex As Exception
                ' If an error occurs then tag it in the list gracefully.
                sfi.SetException(ex)
            End Try
            Return sfi

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' For example, "C:\cfg\Scripts\foo.rdtscr" gives "foo". The name is only cut from the path
    ''' when at least two characters follow the last backslash, so "C:\a" is returned whole. The
    ''' extension is stripped case-insensitively, but only when something precedes it.
    ''' </summary>
    Public Shared Function ScriptPathToNameOnly(path As String) As String
        Dim sep = path.LastIndexOf("\")
        If (sep > 0) Then
            If (sep + 1 < path.Length - 1) Then
                path = path.Substring(sep + 1)
            End If
        End If

        If (path.Length > 7) Then
            If (path.Substring(path.Length - 7).ToLower() = ".rdtscr") Then
                path = path.Substring(0, path.Length - 7)
            End If
        End If
        Return path
    End Function

    ''' <summary>
    ''' This extension check is case-sensitive, so "foo.RDTSCR" gets a second ".rdtscr" appended,
    ''' and "foo" becomes "&lt;config&gt;\Scripts\foo.rdtscr".
    ''' </summary>
    Public Shared Function ScriptNameToFullPath(name As String) As String
        If (Right(name, 1 + __FILE_EXTENSION.Length) = ".rdtscr") Then
            Return ConfigInit.ConfigPath & "\Scripts\" & name
        Else
            Return ConfigInit.ConfigPath & "\Scripts\" & name & ".rdtscr"
        End If
    End Function
    Public Shared Function ScriptNameToFileName(name As String) As String
        If (Right(name, 1 + __FILE_EXTENSION.Length) = ".rdtscr") Then
            Return name
        Else
            Return name & ".rdtscr"
        End If
    End Function
End Class
