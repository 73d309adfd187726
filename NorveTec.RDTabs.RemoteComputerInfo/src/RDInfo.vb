Namespace Global.NorveTec.RDTabs.RemoteInfo

    ''' <summary>
    ''' The remote desktop sessions of one server, read through the terminal-services API. The
    ''' server handle is opened in New and kept until CloseServer; Sessions keeps the last query.
    ''' </summary>
    Public Class RDInfo

        Public Enum WTS_CONNECTSTATE_CLASS
            Active
            Connected
            ConnectQuery
            Shadow
            Disconnected
            Idle
            Listen
            Reset
            Down
            Init
        End Enum

        Public Class SessionInformation
            Public Property SessionName As String = ""
            Public Property SessionID As Integer
            ''' <summary>The name of the session's WTS_CONNECTSTATE_CLASS value.</summary>
            Public Property State As String = ""
            Public Property Domain As String = ""
            Public Property User As String = ""
            Public Property IdleTime As TimeSpan
            Public Property LogonTime As DateTime
            Public Property ClientName As String = ""
        End Class

        Private Const MB_OK As Integer = 0

        Private _server As IntPtr = IntPtr.Zero
        Private _sessions As List(Of SessionInformation) = Nothing

        Public Sub New(server As String)
            _server = WtsApi.Wts.WTSOpenServer(server)
        End Sub

        ''' <summary>
        ''' Nothing until QueryServer has run, or when the server could not be queried.
        ''' </summary>
        Public ReadOnly Property Sessions As List(Of SessionInformation)
            Get
                Return _sessions
            End Get
        End Property

        Public Sub QueryServer()
            Dim info As WtsApi.WTS_SESSION_INFO() = Nothing
            Dim count As Integer = 0

            _sessions = Nothing
            If Not WtsApi.Wts.WTSEnumerateSessions(_server, 0, 1, info, count) Then Exit Sub

            Dim list As New List(Of SessionInformation)
            For i As Integer = 0 To count - 1
                Dim si As New SessionInformation
                si.SessionID = info(i).SessionId
                si.SessionName = info(i).pWinStationName
                si.State = CType(info(i).State, WTS_CONNECTSTATE_CLASS).ToString
                si.User = QueryString(si.SessionID, WtsApi.WTS_INFO_CLASS.WTSUserName)
                si.Domain = QueryString(si.SessionID, WtsApi.WTS_INFO_CLASS.WTSDomainName)
                si.ClientName = QueryString(si.SessionID, WtsApi.WTS_INFO_CLASS.WTSClientName)

                Dim buffer As Object = Nothing
                If WtsApi.Wts.WTSQuerySessionInformation(_server, si.SessionID, WtsApi.WTS_INFO_CLASS.WTSSessionInfo, buffer) Then
                    Dim wi As WtsApi.WTSINFO = CType(buffer, WtsApi.WTSINFO)
                    If wi.LogonTime <> 0 Then si.LogonTime = DateTime.FromFileTime(wi.LogonTime)
                    ' No input time recorded means no idle time.
                    If wi.LastInputTime <> 0 AndAlso wi.CurrentTime > wi.LastInputTime Then
                        si.IdleTime = TimeSpan.FromTicks(wi.CurrentTime - wi.LastInputTime)
                    End If
                End If
                list.Add(si)
            Next
            _sessions = list
        End Sub

        Private Function QueryString(sessionId As Integer, infoClass As WtsApi.WTS_INFO_CLASS) As String
            Dim buffer As Object = Nothing
            If WtsApi.Wts.WTSQuerySessionInformation(_server, sessionId, infoClass, buffer) AndAlso buffer IsNot Nothing Then
                Return CStr(buffer)
            End If
            Return ""
        End Function

        ''' <summary>
        ''' Safe to call more than once: the handle is closed only the first time.
        ''' </summary>
        Public Sub CloseServer()
            If _server <> IntPtr.Zero Then
                WtsApi.Wts.WTSCloseServer(_server)
                _server = IntPtr.Zero
            End If
        End Sub

        ''' <summary>
        ''' Shows an OK message box in the session and returns without waiting for the answer.
        ''' </summary>
        Public Sub SendMessage(sessionId As Integer, title As String, message As String)
            Dim response As Integer = 0
            If Not WtsApi.Wts.WTSSendMessage(_server, sessionId, title, message, MB_OK, 0, response, False) Then
                Throw New System.ComponentModel.Win32Exception(WtsApi.Wts.LastError)
            End If
        End Sub

        Public Sub DisconnectSession(sessionId As Integer)
            If Not WtsApi.Wts.WTSDisconnectSession(_server, sessionId, False) Then
                Throw New System.ComponentModel.Win32Exception(WtsApi.Wts.LastError)
            End If
        End Sub

        Public Sub LogoffSession(sessionId As Integer)
            If Not WtsApi.Wts.WTSLogoffSession(_server, sessionId, False) Then
                Throw New System.ComponentModel.Win32Exception(WtsApi.Wts.LastError)
            End If
        End Sub

    End Class

End Namespace
