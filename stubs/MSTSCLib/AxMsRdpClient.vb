' Stand-in for the Remote Desktop ActiveX client (AxMSTSCLib.AxMsRdpClient*), which this machine
' lacks. It is a plain Windows Forms control, not an ActiveX host, with only the members RD Tabs
' uses. It does the part of a session this machine allows for real: Connect() raises OnConnecting,
' resolves Server and opens a TCP connection to it on AdvancedSettings2.RDPPort, then sets
' Connected = 1 and raises OnConnected. A name that does not resolve (reason 260), a refused or
' unreachable port (516) or a time-out (264) raises OnDisconnected with that reason, whose text
' GetErrorDescription gives. Disconnect() closes the socket, sets Connected = 0 and raises
' OnDisconnected (reason 1); the remote side closing or breaking the socket raises it with
' reason 2308 (connection lost), or OnAutoReconnecting first when EnableAutoReconnect is set. It speaks no RDP: its surface shows the server, the state and the
' socket's end points instead of a remote desktop. Events are raised on the thread that called
' Connect() (the UI thread), through its synchronization context, while that thread pumps messages.
Imports System.ComponentModel
Imports MSTSCLib

Namespace AxMSTSCLib

    Public Class IMsTscAxEvents_OnDisconnectedEvent
        Public discReason As Integer
        Public Sub New(discReason As Integer)
            Me.discReason = discReason
        End Sub
    End Class

    Public Class IMsTscAxEvents_OnRemoteDesktopSizeChangeEvent
        Public width As Integer
        Public height As Integer
        Public Sub New(width As Integer, height As Integer)
            Me.width = width
            Me.height = height
        End Sub
    End Class

    Public Class IMsTscAxEvents_OnWarningEvent
        Public warningCode As Integer
        Public Sub New(warningCode As Integer)
            Me.warningCode = warningCode
        End Sub
    End Class

    Public Class IMsTscAxEvents_OnFatalErrorEvent
        Public errorCode As Integer
        Public Sub New(errorCode As Integer)
            Me.errorCode = errorCode
        End Sub
    End Class

    Public Class IMsTscAxEvents_OnAutoReconnectingEvent
        Public disconnectReason As Integer
        Public attemptCount As Integer
        Public pArcContinueStatus As AutoReconnectContinueState = AutoReconnectContinueState.autoReconnectContinueAutomatic
        Public Sub New(disconnectReason As Integer, attemptCount As Integer)
            Me.disconnectReason = disconnectReason
            Me.attemptCount = attemptCount
        End Sub
    End Class

    Public Delegate Sub IMsTscAxEvents_OnDisconnectedEventHandler(sender As Object, e As IMsTscAxEvents_OnDisconnectedEvent)
    Public Delegate Sub IMsTscAxEvents_OnRemoteDesktopSizeChangeEventHandler(sender As Object, e As IMsTscAxEvents_OnRemoteDesktopSizeChangeEvent)
    Public Delegate Sub IMsTscAxEvents_OnWarningEventHandler(sender As Object, e As IMsTscAxEvents_OnWarningEvent)
    Public Delegate Sub IMsTscAxEvents_OnFatalErrorEventHandler(sender As Object, e As IMsTscAxEvents_OnFatalErrorEvent)
    Public Delegate Sub IMsTscAxEvents_OnAutoReconnectingEventHandler(sender As Object, e As IMsTscAxEvents_OnAutoReconnectingEvent)

    ''' <summary>The oldest client version; every later version inherits its behaviour.</summary>
    Public Class AxMsRdpClient2
        Inherits Control
        Implements ISupportInitialize, IMsTscNonScriptable, IMsRdpClientNonScriptable3, IMsRdpClient6

        Private Const ConnectTimeoutMs As Integer = 20000

        Public Event OnConnecting As EventHandler
        Public Event OnConnected As EventHandler
        Public Event OnAutoReconnected As EventHandler
        ''' <summary>
        ''' OnWarning and OnAuthenticationWarningDisplayed are never raised by this stub, and
        ''' OnFatalError is raised only with code 0, after a connection attempt fails with an
        ''' exception other than a socket error; the real control raises these events for the
        ''' warnings and fatal errors its session reports.
        ''' </summary>
        Public Event OnAuthenticationWarningDisplayed As EventHandler
        Public Event OnDisconnected As IMsTscAxEvents_OnDisconnectedEventHandler
        Public Event OnAutoReconnecting As IMsTscAxEvents_OnAutoReconnectingEventHandler
        Public Event OnRemoteDesktopSizeChange As IMsTscAxEvents_OnRemoteDesktopSizeChangeEventHandler
        Public Event OnWarning As IMsTscAxEvents_OnWarningEventHandler
        Public Event OnFatalError As IMsTscAxEvents_OnFatalErrorEventHandler

        Private ReadOnly _advanced As New MsRdpClientAdvancedSettings
        Private ReadOnly _secured As New MsRdpClientSecuredSettings
        Private ReadOnly _transport As New MsRdpClientTransportSettings
        Private _drives As MsRdpDriveCollection
        Private _devices As MsRdpDeviceCollection
        Private _ui As SynchronizationContext
        Private _client As TcpClient
        Private _attempt As Integer     ' bumped by every Connect/Disconnect; stale results are dropped
        Private _connected As Short
        Private _closing As Boolean
        Private _lastReason As Integer = -1

        Public Sub New()
            BackColor = Color.Black
            ForeColor = Color.White
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Server As String = ""
        Public Property UserName As String = ""
        Public Property Domain As String = ""
        Public Property DesktopWidth As Integer
        Public Property DesktopHeight As Integer
        Public Property ColorDepth As Integer = 16
        Public Property ConnectingText As String = ""
        Public Property DisconnectedText As String = ""
        ''' <summary>
        ''' This stub only stores OcxState; in an AxHost-based control it carries the persisted
        ''' state of the ActiveX object.
        ''' </summary>
        Public Property OcxState As Object

        ''' <summary>0 = not connected, 1 = connected, 2 = connecting.</summary>
        Public ReadOnly Property Connected As Short
            Get
                Return _connected
            End Get
        End Property

        Public ReadOnly Property AdvancedSettings As MsRdpClientAdvancedSettings
            Get
                Return _advanced
            End Get
        End Property
        Public ReadOnly Property AdvancedSettings2 As MsRdpClientAdvancedSettings
            Get
                Return _advanced
            End Get
        End Property
        Public ReadOnly Property AdvancedSettings4 As MsRdpClientAdvancedSettings
            Get
                Return _advanced
            End Get
        End Property
        Public ReadOnly Property AdvancedSettings6 As MsRdpClientAdvancedSettings
            Get
                Return _advanced
            End Get
        End Property
        Public ReadOnly Property AdvancedSettings7 As MsRdpClientAdvancedSettings
            Get
                Return _advanced
            End Get
        End Property
        Public ReadOnly Property AdvancedSettings9 As MsRdpClientAdvancedSettings
            Get
                Return _advanced
            End Get
        End Property
        Public ReadOnly Property SecuredSettings As MsRdpClientSecuredSettings
            Get
                Return _secured
            End Get
        End Property
        Public ReadOnly Property SecuredSettings2 As MsRdpClientSecuredSettings
            Get
                Return _secured
            End Get
        End Property
        Public ReadOnly Property TransportSettings2 As MsRdpClientTransportSettings Implements IMsRdpClient6.TransportSettings2
            Get
                Return _transport
            End Get
        End Property
        Public ReadOnly Property TransportSettings4 As MsRdpClientTransportSettings
            Get
                Return _transport
            End Get
        End Property

        ''' <summary>The object behind the non-scriptable interfaces: this control itself.</summary>
        Public Function GetOcx() As Object
            ' Returns this control itself, unlike AxHost.GetOcx, which returns the underlying
            ' ActiveX object; here the control implements the non-scriptable interfaces directly,
            ' so casting the result to them still works.
            Return Me
        End Function

        Public Sub ResetPassword() Implements IMsTscNonScriptable.ResetPassword
            _advanced.Password = ""
        End Sub

        ''' <summary>
        ''' This stub only stores these three values and never reads them, whereas the real control
        ''' applies them to authentication and to redirecting drives and devices that appear during
        ''' a session.
        ''' </summary>
        Public Property EnableCredSspSupport As Boolean Implements IMsRdpClientNonScriptable3.EnableCredSspSupport
        Public Property RedirectDynamicDrives As Boolean Implements IMsRdpClientNonScriptable3.RedirectDynamicDrives
        Public Property RedirectDynamicDevices As Boolean Implements IMsRdpClientNonScriptable3.RedirectDynamicDevices

        Public ReadOnly Property DriveCollection As IMsRdpDriveCollection Implements IMsRdpClientNonScriptable3.DriveCollection
            Get
                If _drives Is Nothing Then _drives = New MsRdpDriveCollection
                Return _drives
            End Get
        End Property

        Public ReadOnly Property DeviceCollection As IMsRdpDeviceCollection Implements IMsRdpClientNonScriptable3.DeviceCollection
            Get
                If _devices Is Nothing Then _devices = New MsRdpDeviceCollection
                Return _devices
            End Get
        End Property

        ''' <summary>
        ''' This pair is empty here; AxHost uses BeginInit and EndInit to hold back creating the
        ''' ActiveX object and applying OcxState until initialization ends.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Text of a state, by the values Connected takes.</summary>
        Public Function GetStatusText(statusCode As UInteger) As String
            Select Case statusCode
                Case 0UI : Return "Not connected"
                Case 1UI : Return "Connected"
                Case 2UI : Return "Connecting"
                Case Else : Return "Unknown status " & statusCode
            End Select
        End Function

        ''' <summary>Text of a disconnect reason this control raises.</summary>
        Public Function GetErrorDescription(disconnectReason As UInteger, extendedDisconnectReason As UInteger) As String
            Select Case disconnectReason
                Case 0UI : Return "An internal error occurred."
                Case 1UI : Return "The session was ended on this computer."
                Case 2308UI : Return "The connection to the remote computer was lost (closed or broken by the other side)."
                Case 260UI : Return "The remote computer's name could not be resolved to an address."
                Case 264UI : Return "The connection attempt timed out."
                Case 516UI : Return "The remote computer could not be reached on this port (connection refused or unreachable)."
                Case Else : Return "Unknown disconnect reason " & disconnectReason & "."
            End Select
        End Function

        Public Sub Connect()
            If _connected <> 0 Then Exit Sub
            _ui = If(SynchronizationContext.Current, New WindowsFormsSynchronizationContext())
            _lastReason = -1
            _connected = 2
            Invalidate()
            RaiseEvent OnConnecting(Me, EventArgs.Empty)
            StartConnect(False)
        End Sub

        Public Sub Disconnect()
            If _connected = 0 OrElse _closing Then Exit Sub
            _closing = True
            _attempt += 1
            CloseSocket()
            _ui.Post(Sub(state) Finish(1), Nothing)
        End Sub

        ''' <summary>Resolves and connects on a worker thread; the result comes back to the UI thread.</summary>
        Private Sub StartConnect(isReconnect As Boolean)
            _attempt += 1
            Dim attempt As Integer = _attempt
            Dim host As String = Server
            Dim port As Integer = _advanced.RDPPort
            Task.Run(Sub()
                         Dim client As TcpClient = Nothing
                         Dim reason As Integer = OpenSocket(host, port, client)
                         _ui.Post(Sub(state) Opened(attempt, client, reason, isReconnect), Nothing)
                     End Sub)
        End Sub

        Private Shared Function OpenSocket(host As String, port As Integer, ByRef client As TcpClient) As Integer
            Dim addresses As IPAddress()
            Try
                addresses = Dns.GetHostAddresses(host)
            Catch ex As Exception
                Return 260
            End Try
            If addresses.Length = 0 Then Return 260
            Dim reason As Integer = 516
            For Each address As IPAddress In addresses
                Dim c As New TcpClient(address.AddressFamily)
                Try
                    Dim ar As IAsyncResult = c.BeginConnect(address, port, Nothing, Nothing)
                    If ar.AsyncWaitHandle.WaitOne(ConnectTimeoutMs) Then
                        c.EndConnect(ar)
                        client = c
                        Return 0
                    End If
                    reason = 264
                Catch ex As SocketException
                    reason = If(ex.SocketErrorCode = SocketError.TimedOut, 264, 516)
                Catch ex As Exception
                    reason = 0
                End Try
                c.Close()
            Next
            Return reason
        End Function

        Private Sub Opened(attempt As Integer, client As TcpClient, reason As Integer, isReconnect As Boolean)
            If attempt <> _attempt OrElse IsDisposed Then
                If client IsNot Nothing Then client.Close()
                Exit Sub
            End If
            If client Is Nothing Then
                If reason = 0 Then RaiseEvent OnFatalError(Me, New IMsTscAxEvents_OnFatalErrorEvent(0))
                Finish(reason)
                Exit Sub
            End If
            _client = client
            _connected = 1
            Invalidate()
            If isReconnect Then
                RaiseEvent OnAutoReconnected(Me, EventArgs.Empty)
            Else
                RaiseEvent OnConnected(Me, EventArgs.Empty)
            End If
            If DesktopWidth > 0 AndAlso DesktopHeight > 0 Then
                ' This stub raises the event once, right after connecting, from the requested
                ' DesktopWidth and DesktopHeight; the real control raises it when the server
                ' reports a different desktop size.
                RaiseEvent OnRemoteDesktopSizeChange(Me, New IMsTscAxEvents_OnRemoteDesktopSizeChangeEvent(DesktopWidth, DesktopHeight))
            End If
            Watch(attempt, client)
        End Sub

        ''' <summary>Reads (and drops) what the server sends until it closes or breaks the connection.</summary>
        Private Sub Watch(attempt As Integer, client As TcpClient)
            Dim stream As NetworkStream = client.GetStream()
            Task.Run(Sub()
                         Try
                             Dim buffer(4095) As Byte
                             While stream.Read(buffer, 0, buffer.Length) > 0
                             End While
                         Catch ex As Exception
                         End Try
                         _ui.Post(Sub(state) Lost(attempt), Nothing)
                     End Sub)
        End Sub

        Private Sub Lost(attempt As Integer)
            If attempt <> _attempt OrElse IsDisposed Then Exit Sub
            Const reason As Integer = 2308
            CloseSocket()
            If _advanced.EnableAutoReconnect Then
                ' The attempt count is always 1, and a reconnect that fails goes straight to
                ' OnDisconnected through Opened and Finish, whereas the real control can retry
                ' several times and counts each attempt.
                Dim e As New IMsTscAxEvents_OnAutoReconnectingEvent(reason, 1)
                RaiseEvent OnAutoReconnecting(Me, e)
                If e.pArcContinueStatus = AutoReconnectContinueState.autoReconnectContinueAutomatic Then
                    _connected = 2
                    Invalidate()
                    StartConnect(True)
                    Exit Sub
                End If
            End If
            Finish(reason)
        End Sub

        Private Sub Finish(reason As Integer)
            _closing = False
            _connected = 0
            _lastReason = reason
            Invalidate()
            RaiseEvent OnDisconnected(Me, New IMsTscAxEvents_OnDisconnectedEvent(reason))
        End Sub

        Private Sub CloseSocket()
            If _client IsNot Nothing Then
                _client.Close()
                _client = Nothing
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim lines As New List(Of String)
            lines.Add(GetStatusText(CUInt(_connected)) & ": " & Server & ":" & _advanced.RDPPort)
            If UserName.Length > 0 Then lines.Add("User: " & If(Domain.Length > 0, Domain & "\", "") & UserName)
            Dim client As TcpClient = _client
            If _connected = 1 AndAlso client IsNot Nothing AndAlso client.Client IsNot Nothing Then
                Try
                    lines.Add(client.Client.LocalEndPoint.ToString & " -> " & client.Client.RemoteEndPoint.ToString)
                Catch ex As ObjectDisposedException
                End Try
                If DesktopWidth > 0 Then lines.Add("Desktop " & DesktopWidth & " x " & DesktopHeight & ", " & ColorDepth & " bit")
            ElseIf _connected = 2 AndAlso ConnectingText.Length > 0 Then
                lines.Add(ConnectingText)
            ElseIf _connected = 0 Then
                If DisconnectedText.Length > 0 Then lines.Add(DisconnectedText)
                If _lastReason >= 0 Then lines.Add(GetErrorDescription(CUInt(_lastReason), 0UI))
            End If
            Using b As New SolidBrush(ForeColor)
                e.Graphics.DrawString(String.Join(Environment.NewLine, lines), Font, b, New RectangleF(8, 8, Math.Max(1, Width - 16), Math.Max(1, Height - 16)))
            End Using
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                _attempt += 1
                CloseSocket()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class AxMsRdpClient3
        Inherits AxMsRdpClient2
    End Class

    Public Class AxMsRdpClient4
        Inherits AxMsRdpClient3
    End Class

    Public Class AxMsRdpClient5
        Inherits AxMsRdpClient4
    End Class

    Public Class AxMsRdpClient6NotSafeForScripting
        Inherits AxMsRdpClient5
    End Class

    Public Class AxMsRdpClient7NotSafeForScripting
        Inherits AxMsRdpClient6NotSafeForScripting
    End Class

    Public Class AxMsRdpClient8NotSafeForScripting
        Inherits AxMsRdpClient7NotSafeForScripting
    End Class

    Public Class AxMsRdpClient9NotSafeForScripting
        Inherits AxMsRdpClient8NotSafeForScripting
    End Class

End Namespace
