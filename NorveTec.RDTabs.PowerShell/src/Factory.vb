''' <summary>
''' Has a public constructor so scripts can create connection property objects for CreateRDPTab.
''' </summary>
Public Class Factory
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.new
    End Sub
    ''' <summary>
    ''' Create a new Remote Desktop connection options object.
    ''' </summary>
    ''' <returns>NorveTec.RDTabs.ConnectionProperties.IRDPConnectionProperties interface</returns>
    Public Function NewRDPConnectionPropertiesObject() As ConnectionProperties.IRDPConnectionProperties
        ' Seeded from AppSettings.Favorites.DefaultConnection, so unset values match the host's
        ' default connection.
        Return New NorveTec.RDTabs.ConnectionProperties.RemoteDesktopConnectionProperties(NorveTec.RDTabs.AppSettings.Favorites.DefaultConnection)
    End Function

    ''' <summary>
    ''' Create a new Remote Desktop connection options object.
    ''' </summary>
    ''' <param name="prop">NorveTec.RDTabs.ConnectionProperties.IRDPConnectionProperties</param>
    ''' <returns>NorveTec.RDTabs.ConnectionProperties.IRDPConnectionProperties interface</returns>
    Public Function NewRDPConnectionPropertiesObject(ByVal prop As ConnectionProperties.IRDPConnectionProperties) As ConnectionProperties.IRDPConnectionProperties
        ' Wraps the given properties in a new RemoteDesktopConnectionProperties.
        Return New NorveTec.RDTabs.ConnectionProperties.RemoteDesktopConnectionProperties(prop)
    End Function
End Class
