' Stand-in for the type library of the Remote Desktop ActiveX client (MSTSCLib), which this
' machine lacks. It holds only what RD Tabs calls: the scriptable-settings objects, the
' non-scriptable interfaces reached through GetOcx(), and the drive and device collections.
' The drive collection lists this machine's drives (DriveInfo); the device collection lists the
' USB devices the kernel reports under /sys/bus/usb/devices (empty where there is no such folder).
Imports System.IO

Namespace MSTSCLib

    Public Enum AutoReconnectContinueState
        autoReconnectContinueAutomatic = 0
        autoReconnectContinueStop = 1
        autoReconnectContinueManual = 2
    End Enum

    Public Interface IMsTscNonScriptable
        Sub ResetPassword()
    End Interface

    Public Interface IMsRdpClientNonScriptable3
        Property EnableCredSspSupport As Boolean
        Property RedirectDynamicDrives As Boolean
        Property RedirectDynamicDevices As Boolean
        ReadOnly Property DriveCollection As IMsRdpDriveCollection
        ReadOnly Property DeviceCollection As IMsRdpDeviceCollection
    End Interface

    ''' <summary>
    ''' The real interface has many more members, inherited from the earlier client interfaces; this
    ''' one holds only TransportSettings2.
    ''' </summary>
    Public Interface IMsRdpClient6
        ReadOnly Property TransportSettings2 As MsRdpClientTransportSettings
    End Interface

    Public Interface IMsRdpDrive
        ReadOnly Property Name As String
        Property RedirectionState As Boolean
    End Interface

    Public Interface IMsRdpDriveCollection
        Sub RescanDrives(vbDynRedir As Boolean)
        ReadOnly Property DriveCount As UInteger
        ReadOnly Property DriveByIndex(index As UInteger) As IMsRdpDrive
    End Interface

    Public Interface IMsRdpDevice
        ReadOnly Property DeviceInstanceId As String
        ReadOnly Property FriendlyName As String
        ReadOnly Property DeviceDescription As String
        Property RedirectionState As Boolean
    End Interface

    Public Interface IMsRdpDeviceCollection
        Sub RescanDevices(vbDynRedir As Boolean)
        ReadOnly Property DeviceCount As UInteger
        ReadOnly Property DeviceByIndex(index As UInteger) As IMsRdpDevice
    End Interface

    ''' <summary>One local drive (or device) and whether it is to be redirected.</summary>
    Public Class MsRdpRedirectable
        Implements IMsRdpDrive, IMsRdpDevice

        Private ReadOnly _name, _id, _description As String
        Private _redirect As Boolean

        Public Sub New(name As String, id As String, description As String)
            _name = name : _id = id : _description = description
        End Sub

        Public ReadOnly Property Name As String Implements IMsRdpDrive.Name
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property FriendlyName As String Implements IMsRdpDevice.FriendlyName
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property DeviceInstanceId As String Implements IMsRdpDevice.DeviceInstanceId
            Get
                Return _id
            End Get
        End Property
        Public ReadOnly Property DeviceDescription As String Implements IMsRdpDevice.DeviceDescription
            Get
                Return _description
            End Get
        End Property
        Public Property RedirectionState As Boolean Implements IMsRdpDrive.RedirectionState, IMsRdpDevice.RedirectionState
            Get
                Return _redirect
            End Get
            Set(value As Boolean)
                _redirect = value
            End Set
        End Property
    End Class

    ''' <summary>Drives of this machine; a rescan keeps the redirection state of drives still present.</summary>
    Public Class MsRdpDriveCollection
        Implements IMsRdpDriveCollection

        Private _drives As New List(Of MsRdpRedirectable)

        Public Sub New()
            RescanDrives(False)
        End Sub

        Public Sub RescanDrives(vbDynRedir As Boolean) Implements IMsRdpDriveCollection.RescanDrives
            Dim found As New List(Of MsRdpRedirectable)
            For Each d As DriveInfo In DriveInfo.GetDrives()
                Dim name As String = d.Name.TrimEnd("\"c)
                Dim old As MsRdpRedirectable = _drives.Find(Function(x) x.Name = name)
                found.Add(If(old, New MsRdpRedirectable(name, name, d.DriveType.ToString)))
            Next
            _drives = found
        End Sub

        Public ReadOnly Property DriveCount As UInteger Implements IMsRdpDriveCollection.DriveCount
            Get
                Return CUInt(_drives.Count)
            End Get
        End Property

        Public ReadOnly Property DriveByIndex(index As UInteger) As IMsRdpDrive Implements IMsRdpDriveCollection.DriveByIndex
            Get
                Return _drives(CInt(index))
            End Get
        End Property
    End Class

    ''' <summary>USB devices of this machine as the kernel lists them (vendor/product id, product, maker).</summary>
    Public Class MsRdpDeviceCollection
        Implements IMsRdpDeviceCollection

        Private Const UsbFolder As String = "/sys/bus/usb/devices"
        Private _devices As New List(Of MsRdpRedirectable)

        Public Sub New()
            RescanDevices(False)
        End Sub

        Public Sub RescanDevices(vbDynRedir As Boolean) Implements IMsRdpDeviceCollection.RescanDevices
            Dim found As New List(Of MsRdpRedirectable)
            If Directory.Exists(UsbFolder) Then
                For Each dir As String In Directory.GetDirectories(UsbFolder)
                    Dim product As String = ReadLine(dir, "product")
                    If product Is Nothing Then Continue For
                    Dim id As String = "USB\VID_" & ReadLine(dir, "idVendor") & "&PID_" & ReadLine(dir, "idProduct") & "\" & Path.GetFileName(dir)
                    Dim old As MsRdpRedirectable = _devices.Find(Function(x) x.DeviceInstanceId = id)
                    found.Add(If(old, New MsRdpRedirectable(product, id, If(ReadLine(dir, "manufacturer"), ""))))
                Next
            End If
            _devices = found
        End Sub

        Private Shared Function ReadLine(dir As String, name As String) As String
            Try
                Return File.ReadAllText(Path.Combine(dir, name)).Trim()
            Catch ex As IOException
                Return Nothing
            Catch ex As UnauthorizedAccessException
                Return Nothing
            End Try
        End Function

        Public ReadOnly Property DeviceCount As UInteger Implements IMsRdpDeviceCollection.DeviceCount
            Get
                Return CUInt(_devices.Count)
            End Get
        End Property

        Public ReadOnly Property DeviceByIndex(index As UInteger) As IMsRdpDevice Implements IMsRdpDeviceCollection.DeviceByIndex
            Get
                Return _devices(CInt(index))
            End Get
        End Property
    End Class

    ''' <summary>AdvancedSettings .. AdvancedSettings9 of the client: one object, as in the real control.</summary>
    Public Class MsRdpClientAdvancedSettings
        Public Property allowBackgroundInput As Integer
        Friend Property Password As String = ""
        Public WriteOnly Property ClearTextPassword As String
            Set(value As String)
                Password = If(value, "")
            End Set
        End Property
        Public Property RDPPort As Integer = 3389
        Public Property ConnectToServerConsole As Boolean
        Public Property ConnectToAdministerServer As Boolean
        Public Property EnableAutoReconnect As Boolean = True
        Public Property SmartSizing As Boolean
        Public Property RedirectDrives As Boolean
        Public Property RedirectPrinters As Boolean
        Public Property RedirectPorts As Boolean
        Public Property RedirectSmartCards As Boolean
        Public Property RedirectClipboard As Boolean = True
        Public Property BitmapPersistence As Integer
        Public Property Compress As Integer = 1
        Public Property PerformanceFlags As Integer
        Public Property AuthenticationLevel As UInteger
        Public Property PublicMode As Boolean
        Public Property RelativeMouseMode As Boolean
    End Class

    ''' <summary>SecuredSettings / SecuredSettings2: start program and redirection modes.</summary>
    Public Class MsRdpClientSecuredSettings
        Public Property StartProgram As String = ""
        Public Property WorkDir As String = ""
        Public Property AudioRedirectionMode As Integer
        Public Property KeyboardHookMode As Integer
    End Class

    ''' <summary>
    ''' TransportSettings2 / TransportSettings4. This stand-in connects directly only: it reports no
    ''' gateway support (GatewayIsSupported = 0) and just keeps the gateway values it is given.
    ''' </summary>
    Public Class MsRdpClientTransportSettings
        Public ReadOnly Property GatewayIsSupported As Integer
            Get
                Return 0
            End Get
        End Property
        Public Property GatewayHostname As String = ""
        Public Property GatewayUsageMethod As UInteger
        Public Property GatewayProfileUsageMethod As UInteger
        Public Property GatewayCredsSource As UInteger
        Public Property GatewayCredSharing As UInteger
        Public Property GatewayUsername As String = ""
        Public Property GatewayPassword As String = ""
        Public Property GatewayDomain As String = ""
    End Class

End Namespace
