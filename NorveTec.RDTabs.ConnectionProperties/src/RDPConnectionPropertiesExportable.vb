Imports System.Xml.Serialization
''' <summary>
''' Serializes connection properties with passwords as decrypted text under the root element
''' RDPConnectionPropertiesExportable.
''' </summary>
<XmlRoot("RDPConnectionPropertiesExportable")> _
Public Class RDPConnectionPropertiesExportable
    Inherits RDPConnectionProperties
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal p As RDPConnectionProperties)
        MyBase.New(p)
        ' Copies the decrypted password from the source through this class's Password setter.
        Me.Password = p.GetDecryptedPassword
    End Sub

    <XmlElement("password")> _
    Public Overrides Property Password As String
        Get
            ' Serialized as the password element, so the output holds the decrypted text.
            Return MyBase.GetDecryptedPassword()
        End Get
        Set(ByVal value As String)
            MyBase.SetPassword(value)
        End Set
    End Property

    <XmlElement("encryptedPassword")> _
    Public Overrides Property EncryptedPassword As Byte()
        Get
            ' Always returns an empty array and ignores sets, so no encrypted bytes are written or
            ' read back.
            Return {}
        End Get
        Set(ByVal value As Byte())

        End Set
    End Property

    <XmlElement("salt")> _
    Public Overrides Property Salt As Byte()
        Get
            ' Same empty, write-ignoring pattern as EncryptedPassword.
            Return {}
        End Get
        Set(ByVal value As Byte())

        End Set
    End Property

    <XmlElement("TSGatewayPassword")> _
    Public Overrides Property TSGatewayPassword As String
        Get
            ' The gateway password is handled like Password: decrypted on output and passed to
            ' SetTSGatewayPassword on input.
            Return MyBase.GetDecryptedTSGatewayPassword()
        End Get
        Set(ByVal value As String)
            MyBase.SetTSGatewayPassword(value)
        End Set
    End Property

    <XmlElement("TSGatewayEncryptedPassword")> _
    Public Overrides Property TSGatewayEncryptedPassword As Byte()
        Get
            Return {}
        End Get
        Set(ByVal value As Byte())

        End Set
    End Property

    <XmlElement("TSGatewaySalt")> _
    Public Overrides Property TSGatewaySalt As Byte()
        Get
            Return {}
        End Get
        Set(ByVal value As Byte())

        End Set
    End Property

    Public Function ToRDPConnectionProperties() As RDPConnectionProperties
        ' Converts back through the base copy constructor, so the export-only overrides are
        ' dropped.
        Return New RDPConnectionProperties(Me)
    End Function
End Class
