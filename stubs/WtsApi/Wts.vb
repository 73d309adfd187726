' Stand-in for the Windows terminal-services session API (wtsapi32.dll: WTSOpenServer,
' WTSEnumerateSessions, WTSQuerySessionInformation, WTSSendMessage, WTSDisconnectSession,
' WTSLogoffSession, WTSCloseServer), which this machine lacks. Plain managed code, no DllImport.
' It answers for this machine only (its own name, localhost, 127.0.0.1): the sessions are the
' logins that `who` lists plus the current user's own session. Any other server fails the way an
' unreachable one does (RPC_S_SERVER_UNAVAILABLE). Send message, disconnect and log off act on the
' stand-in's own record of the sessions (kept for this process), so the next query shows them.

Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>One entry of WTSEnumerateSessions, as the native WTS_SESSION_INFO.</summary>
Public Structure WTS_SESSION_INFO
    Public SessionId As Integer
    Public pWinStationName As String
    ''' <summary>A WTS_CONNECTSTATE_CLASS value (0 Active, 4 Disconnected).</summary>
    Public State As Integer
End Structure

''' <summary>The native WTS_INFO_CLASS values this stand-in answers.</summary>
Public Enum WTS_INFO_CLASS
    WTSUserName = 5
    WTSDomainName = 7
    WTSClientName = 10
    WTSSessionInfo = 24
End Enum

''' <summary>As the native WTSINFO: times are FILETIMEs (UTC, 100 ns since 1601).</summary>
Public Structure WTSINFO
    Public State As Integer
    Public SessionId As Integer
    Public WinStationName As String
    Public UserName As String
    Public Domain As String
    Public LogonTime As Long
    Public LastInputTime As Long
    Public CurrentTime As Long
End Structure

Public NotInheritable Class Wts

    Public Const ERROR_INVALID_HANDLE As Integer = 6
    Public Const ERROR_INVALID_PARAMETER As Integer = 87
    Public Const RPC_S_SERVER_UNAVAILABLE As Integer = 1722
    Public Const IDOK As Integer = 1
    Public Const IDASYNC As Integer = 32001

    Private Const STATE_ACTIVE As Integer = 0
    Private Const STATE_DISCONNECTED As Integer = 4

    Private Class Session
        Public Id As Integer
        Public Key As String
        Public Station As String
        Public User As String
        Public Client As String
        Public State As Integer = STATE_ACTIVE
        Public LogonTime As DateTime
        Public LastInput As DateTime
        Public LoggedOff As Boolean
        Public Own As Boolean
        Public Messages As New List(Of String)
    End Class

    Private Shared ReadOnly _lock As New Object
    Private Shared ReadOnly _sessions As New Dictionary(Of String, Session)
    Private Shared ReadOnly _handles As New Dictionary(Of Long, String)
    Private Shared _nextId As Integer = 1
    Private Shared _nextHandle As Long = 1
    Private Shared _ownLogoff As Boolean
    <ThreadStatic> Private Shared _lastError As Integer

    ''' <summary>What GetLastError would give after a call that returned False.</summary>
    Public Shared ReadOnly Property LastError As Integer
        Get
            Return _lastError
        End Get
    End Property

    ''' <summary>Like the native call, it does not contact the server: any name gets a handle.</summary>
    Public Shared Function WTSOpenServer(serverName As String) As IntPtr
        SyncLock _lock
            Dim h As Long = _nextHandle
            _nextHandle += 1
            _handles(h) = If(serverName, "")
            Return New IntPtr(h)
        End SyncLock
    End Function

    Public Shared Sub WTSCloseServer(hServer As IntPtr)
        SyncLock _lock
            _handles.Remove(hServer.ToInt64)
        End SyncLock
    End Sub

    Public Shared Function WTSEnumerateSessions(hServer As IntPtr, reserved As Integer, version As Integer, ByRef ppSessionInfo As WTS_SESSION_INFO(), ByRef pCount As Integer) As Boolean
        SyncLock _lock
            If Not Reachable(hServer) Then Return False
            Refresh()
            Dim list = _sessions.Values.Where(Function(s) Not s.LoggedOff).OrderBy(Function(s) s.Id).
                Select(Function(s) New WTS_SESSION_INFO With {.SessionId = s.Id, .pWinStationName = s.Station, .State = s.State}).ToArray
            ppSessionInfo = list
            pCount = list.Length
            Return True
        End SyncLock
    End Function

    Public Shared Function WTSQuerySessionInformation(hServer As IntPtr, sessionId As Integer, infoClass As WTS_INFO_CLASS, ByRef ppBuffer As Object) As Boolean
        SyncLock _lock
            Dim s As Session = Nothing
            If Not Find(hServer, sessionId, s) Then Return False
            Select Case infoClass
                Case WTS_INFO_CLASS.WTSUserName : ppBuffer = s.User
                Case WTS_INFO_CLASS.WTSDomainName : ppBuffer = Environment.MachineName
                Case WTS_INFO_CLASS.WTSClientName : ppBuffer = s.Client
                Case WTS_INFO_CLASS.WTSSessionInfo
                    ppBuffer = New WTSINFO With {.State = s.State, .SessionId = s.Id, .WinStationName = s.Station,
                        .UserName = s.User, .Domain = Environment.MachineName, .LogonTime = s.LogonTime.ToFileTimeUtc,
                        .LastInputTime = s.LastInput.ToFileTimeUtc, .CurrentTime = DateTime.UtcNow.ToFileTimeUtc}
                Case Else
                    _lastError = ERROR_INVALID_PARAMETER
                    Return False
            End Select
            Return True
        End SyncLock
    End Function

    ''' <summary>
    ''' There is no screen to show the message on: it is kept in the session's record and counts as
    ''' answered with OK at once, which is input in that session (its idle time starts again).
    ''' </summary>
    Public Shared Function WTSSendMessage(hServer As IntPtr, sessionId As Integer, pTitle As String, pMessage As String, style As Integer, timeout As Integer, ByRef pResponse As Integer, bWait As Boolean) As Boolean
        SyncLock _lock
            Dim s As Session = Nothing
            If Not Find(hServer, sessionId, s) Then Return False
            s.Messages.Add(pTitle & ": " & pMessage)
            s.LastInput = DateTime.UtcNow
            pResponse = If(bWait, IDOK, IDASYNC)
            Return True
        End SyncLock
    End Function

    Public Shared Function WTSDisconnectSession(hServer As IntPtr, sessionId As Integer, bWait As Boolean) As Boolean
        SyncLock _lock
            Dim s As Session = Nothing
            If Not Find(hServer, sessionId, s) Then Return False
            s.State = STATE_DISCONNECTED
            s.Client = ""
            Return True
        End SyncLock
    End Function

    ''' <summary>
    ''' The login itself goes on (the stand-in cannot end it), but the session is gone from its
    ''' record. The current user, who runs this program, is found logged on again in a new session.
    ''' </summary>
    Public Shared Function WTSLogoffSession(hServer As IntPtr, sessionId As Integer, bWait As Boolean) As Boolean
        SyncLock _lock
            Dim s As Session = Nothing
            If Not Find(hServer, sessionId, s) Then Return False
            s.LoggedOff = True
            If s.Own Then
                _sessions.Remove(s.Key)
                _ownLogoff = True
            End If
            Return True
        End SyncLock
    End Function

    Private Shared Function Reachable(hServer As IntPtr) As Boolean
        Dim name As String = Nothing
        If Not _handles.TryGetValue(hServer.ToInt64, name) Then
            _lastError = ERROR_INVALID_HANDLE
            Return False
        End If
        Dim n As String = name.Trim
        If n.Equals("localhost", StringComparison.OrdinalIgnoreCase) OrElse n = "127.0.0.1" OrElse
            n.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase) OrElse
            n.Equals(Dns.GetHostName(), StringComparison.OrdinalIgnoreCase) Then Return True
        _lastError = RPC_S_SERVER_UNAVAILABLE
        Return False
    End Function

    Private Shared Function Find(hServer As IntPtr, sessionId As Integer, ByRef s As Session) As Boolean
        If Not Reachable(hServer) Then Return False
        s = _sessions.Values.FirstOrDefault(Function(x) x.Id = sessionId AndAlso Not x.LoggedOff)
        If s Is Nothing Then _lastError = ERROR_INVALID_PARAMETER
        Return s IsNot Nothing
    End Function

    ''' <summary>
    ''' Brings the record up to date with `who`: new logins get the next session ID, ended logins
    ''' leave the record. The current user always has a session; without a login of their own in
    ''' `who`, it is a "Console" session that began when this program started.
    ''' </summary>
    Private Shared Sub Refresh()
        Dim seen As New HashSet(Of String)
        ' In the C locale `who` writes the login time as "Dec  5 09:30" (no year).
        Dim lineRx As New Regex("^(\S+)\s+(\S+)\s+(\w{3}\s+\d{1,2} \d\d:\d\d)(?:\s+\((.*)\))?")
        For Each line As String In RunWho()
            Dim m = lineRx.Match(line)
            If Not m.Success Then Continue For
            Dim key As String = m.Groups(1).Value & "|" & m.Groups(2).Value & "|" & m.Groups(3).Value
            seen.Add(key)
            If _sessions.ContainsKey(key) Then Continue For
            Dim logon As DateTime = DateTime.ParseExact(DateTime.Now.Year & " " & Regex.Replace(m.Groups(3).Value, "\s+", " "), "yyyy MMM d HH:mm", Globalization.CultureInfo.InvariantCulture)
            If logon > DateTime.Now Then logon = logon.AddYears(-1)
            logon = logon.ToUniversalTime
            Dim tty As String = "/dev/" & m.Groups(2).Value
            Add(New Session With {.Key = key, .Station = m.Groups(2).Value, .User = m.Groups(1).Value, .Client = m.Groups(4).Value,
                .LogonTime = logon, .LastInput = If(File.Exists(tty), File.GetLastAccessTimeUtc(tty), logon)})
        Next
        For Each key In _sessions.Keys.Where(Function(k) Not seen.Contains(k) AndAlso Not _sessions(k).Own).ToList
            _sessions.Remove(key)
        Next
        If Not _sessions.Values.Any(Function(s) s.User = Environment.UserName AndAlso Not s.LoggedOff) Then
            ' The first one began when this program started; after a log off it begins now.
            Dim started As DateTime = DateTime.UtcNow
            If Not _ownLogoff Then
                Try
                    started = Process.GetCurrentProcess.StartTime.ToUniversalTime
                Catch
                End Try
            End If
            Add(New Session With {.Key = "own|" & _nextId, .Own = True, .Station = "Console", .User = Environment.UserName,
                .Client = "", .LogonTime = started, .LastInput = started})
        End If
    End Sub

    Private Shared Sub Add(s As Session)
        s.Id = _nextId
        _nextId += 1
        _sessions(s.Key) = s
    End Sub

    Private Shared Function RunWho() As List(Of String)
        Dim lines As New List(Of String)
        Try
            Dim psi As New ProcessStartInfo("who") With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True}
            psi.EnvironmentVariables("LC_ALL") = "C"
            Using p As Process = Process.Start(psi)
                Dim l As String = p.StandardOutput.ReadLine
                While l IsNot Nothing
                    lines.Add(l)
                    l = p.StandardOutput.ReadLine
                End While
                p.WaitForExit()
            End Using
        Catch
            ' No `who` on this machine: only the current user's own session is known.
        End Try
        Return lines
    End Function

End Class
