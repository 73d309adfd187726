Imports System.Collections.Concurrent
Imports System.Xml.Serialization

''' <summary>
''' Serializes a string dictionary as a Dictionary element holding one Pair element, with Key and
''' Value, per entry.
''' </summary>
Public Class ConcurrentDictionaryXMLSerializable
    Implements IXmlSerializable

    Property Dictionary As New System.Collections.Concurrent.ConcurrentDictionary(Of String, String)

    Public Sub New()

    End Sub

    Public Sub New(dic As ConcurrentDictionary(Of String, String))
        Dictionary = dic

    End Sub

    Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function

    Public Sub ReadXml(reader As Xml.XmlReader) Implements IXmlSerializable.ReadXml
        ' Move to the root element.
        reader.ReadToFollowing("Dictionary")
        ' Existing entries are dropped before reading.
        Dictionary.Clear()
        If (reader.ReadToDescendant("Pair")) Then
            Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(Pair), "")
            Do
                Dim p As New Pair
                p = DirectCast(xs.Deserialize(reader), Pair)
                ' TryAdd keeps the first value when a key repeats.
                Dictionary.TryAdd(p.Key, p.Value)
            Loop While (reader.IsStartElement("Pair"))
            ' Consumes the closing Dictionary tag. An empty Dictionary element is skipped whole.
            reader.ReadEndElement()
        Else
            reader.Skip()
        End If

    End Sub

    ''' <summary>
    ''' The required root node class for the xml. 
    ''' </summary>
    <XmlRoot("Pair")>
    Public Class Pair
        Sub New()

        End Sub

        Sub New(k As String, v As String)
            Key = k
            Value = v

        End Sub

        <XmlElement("Key")> Public Key As String = String.Empty
        <XmlElement("Value")> Public Value As String = String.Empty

    End Class

    Public Sub WriteXml(writer As Xml.XmlWriter) Implements IXmlSerializable.WriteXml
        writer.WriteStartElement("Dictionary")

        Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(Pair), "")
        ' Namespace is empty to prevent it from being written out.
        Dim ns As New System.Xml.Serialization.XmlSerializerNamespaces()
        ns.Add("", "")

        ' Iterate and write out the pairs. 
        For Each p As KeyValuePair(Of String, String) In Me.Dictionary
            xs.Serialize(writer, New Pair(p.Key, p.Value), ns)
        Next


        writer.WriteEndElement()

    End Sub
End Class
