Imports NorveTec.RDTabs.ConnectionProperties

''' <summary>
''' Is invoked when event is checking for default connection properties
''' </summary>
Public Class GetDefaultConnectionProperties_EventArgs
    Inherits EventArgs

    Private _prop As New RDPConnectionProperties

    Public Sub New()
    End Sub

    Public Property DefaultConnectionProperties As RDPConnectionProperties
        Get
            Return _prop
        End Get
        Set(value As RDPConnectionProperties)
            ' Stores a new instance built from value, not value itself; the getter returns the
            ' stored instance, so edits through it stick.
            _prop = New RDPConnectionProperties(value)
        End Set
    End Property


End Class
