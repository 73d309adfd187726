' Holds one shared instance of remote-computer state, a delay flag and the last exit timestamp,
' and persists it through the inherited Load and Save using a fixed file name, node title and
' version 1. The shared Load replaces the held instance with whatever the base loader returns, and
' the shared Save writes the current instance. Both the upgrade callback and the legacy callback
' return Nothing, so there is nothing older to convert.
Imports System.Xml
Imports System.Xml.Serialization

<XmlRoot("RemoteComputerInfo")>
<XmlType("RemoteComputerInfo")>
Public Class RemoteComputerInfo
    Inherits RDTConfigFileBase


#Region "Static"

    Private Const RCI_VERSION = 1
    Private Const RCI_NODE_TITLE = "RemoteComputerInfo"
    Private Const RCI_FILENAME = "RemoteComputerInfo"

    ''' <summary>
    ''' Starts from a default instance, so Properties is never Nothing even before Load runs.
    ''' </summary>
    Private Shared _rci As RemoteComputerInfo = New RemoteComputerInfo()

    <XmlIgnore>
    Public Shared ReadOnly Property Properties As RemoteComputerInfo
        Get
            Return _rci
        End Get
    End Property


#Region "Static-Hoisted properties"
    <XmlIgnore>
    Public Shared ReadOnly Property LoadedFrom As RDTConfigFileBase.SettingsLoadedFrom
        Get
            Return DirectCast(_rci, RDTConfigFileBase).LoadedFrom
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Shallow copy; with only value-type members, the copy does not share any state with the
    ''' original.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return DirectCast(MemberwiseClone(), RemoteComputerInfo)
    End Function


    ''' <summary>
    ''' The current instance goes in as the default, and the result is cast back, so the base loader
    ''' must return a RemoteComputerInfo.
    ''' </summary>
    Public Overloads Shared Sub Load()

        ' Because we normally load from the current unit, we can safely punt the 
        ' original into the load call. 

        _rci = DirectCast(Load(RCI_FILENAME, RCI_NODE_TITLE, RCI_VERSION, _rci,
                               AddressOf UpgradeSettings, AddressOf LoadFromLegacyMySettings), RemoteComputerInfo)


    End Sub

    Public Overloads Shared Sub Save()
        _rci.Save(RCI_FILENAME, RCI_NODE_TITLE, RCI_VERSION, _rci)

    End Sub

    ''' <summary>
    ''' Passed to LoadConfigFile, a Nothing result makes the loader read the file in the current
    ''' layout.
    ''' </summary>
    Private Shared Function UpgradeSettings(fileVer As Integer) As Object
        ' No older version. 
        Return Nothing
    End Function

#End Region


    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor, and any element missing from a loaded
    ''' file keeps these defaults.
    ''' </summary>
    Public Sub New()
        DelayNeeded = False
        LastExitTimeStamp = DateTime.MinValue
    End Sub

    Private Shared Function LoadFromLegacyMySettings(config As RemoteComputerInfo) As RemoteComputerInfo
        Return Nothing
    End Function

    Private Shared Function LoadFromLegacyMySettings(config As RemoteComputerInfo, file As String) As String
        ' Returns an empty string because the files should not be removed.

        Return String.Empty
    End Function

    <XmlElement("DelayNeeded")>
    Public Property DelayNeeded As Boolean

    <XmlElement("LastExitTimeStamp")>
    Public Property LastExitTimeStamp As DateTime


End Class
