' Object placed in each script's session as $RDTabs. It gives script code the automation object, a
' factory, shared global and persistent variables, the calling tab's connection properties and the
' application version. EngineThread fills in the automation object and tab properties through the
' Friend setters before the script starts.
Imports NorveTec.RDTabs.ConnectionProperties

Public Class RDTabsPSShim

#Region " Properties "
    Private _automation As AutomationBase = Nothing
    Private _executingTabConnectionProperties As RemoteDesktopConnectionProperties = Nothing
    Private _factory As New Factory
#End Region

#Region " Methods "
    Friend Sub SetAutomation(ByVal a As AutomationBase)
        _automation = a
    End Sub

    ''' <summary>
    ''' Stores a new RemoteDesktopConnectionProperties built from the tab's properties, or Nothing
    ''' when no tab started the run.
    ''' </summary>
    Friend Sub SetExecutingTabConnectionProperties(prop As RDPConnectionProperties)
        If prop IsNot Nothing Then
            _executingTabConnectionProperties = New RemoteDesktopConnectionProperties(prop)
        Else
            _executingTabConnectionProperties = Nothing
        End If

    End Sub

#End Region

#Region " PowerShell Accessible Methods and Properties "
    Public ReadOnly Property Automation() As AutomationBase
        Get
            Return _automation
        End Get
    End Property

    Public ReadOnly Property Factory() As Factory
        Get
            Return _factory
        End Get
    End Property

    Public ReadOnly Property GlobalVariables() As GlobalVariables
        Get
            ' Comes from the shared RDTabsPSVariables, so every run sees the same instance.
            Return NorveTec.RDTabs.PowerShell.RDTabsPSVariables.GlobalVariables
        End Get
    End Property

    Public ReadOnly Property PersistentStorage() As PersistentStorage
        Get
            Return NorveTec.RDTabs.PowerShell.RDTabsPSVariables.PersistentStorage
        End Get
    End Property

    Public ReadOnly Property ExecutingTabConnectionProperties() As IRDPConnectionProperties
        Get
            Return _executingTabConnectionProperties
        End Get
    End Property

    Public ReadOnly Property Version() As Version
        Get
            Dim v As Version = My.Application.Info.Version
            ' Returns a new Version built from the four parts of the application version.
            Return New Version(v.Major, v.Minor, v.Build, v.Revision)
        End Get
    End Property
#End Region
End Class
