''' <summary>
''' Writes the application settings to a file that SettingsImport reads back: one RDT_Settings
''' element with Version, Timestamp (DateTime ticks), Computer and User attributes, then one
''' element per setting with its Type (assembly-qualified, so Type.GetType finds it) and a CDATA
''' flag. Settings of a type SettingsImport parses from text are written as text; any other type
''' and the default connection properties are written as XML-serialized CDATA.
''' </summary>
Public Class SettingsExport

    ' The types SettingsImport reads from plain element text.
    Private Shared ReadOnly PlainTypes() As Type = {GetType(Boolean), GetType(Int32), GetType(Decimal), GetType(String), GetType(Keys), GetType(FormWindowState), GetType(Guid)}

    Public Shared Sub ExportDialog()
        Dim sfd As New SaveFileDialog
        sfd.AddExtension = True
        sfd.DefaultExt = ".rdtas"
        sfd.Filter = "RD Tabs Application Settings|*.rdtas"
        sfd.OverwritePrompt = True
        sfd.SupportMultiDottedExtensions = True
        sfd.Title = "Export RD Tabs Application Settings"
        If sfd.ShowDialog = DialogResult.OK Then
            ExportToFile(sfd.FileName, New MessageShow(MessageShow.InvokedFrom.Forms))
        End If
    End Sub

    Public Shared Sub ExportToFile(ByVal filepath As String, ByVal mb As MessageShow)
        Try
            Using xw As New System.Xml.XmlTextWriter(filepath, System.Text.Encoding.UTF8)
                ' Indented output matters: SettingsImport reads each value with
                ' ReadElementContentAsString and then calls Read, which would skip an element that
                ' followed directly without whitespace in between.
                xw.Formatting = System.Xml.Formatting.Indented
                xw.WriteStartDocument()
                xw.WriteStartElement("RDT_Settings")
                xw.WriteAttributeString("Version", My.Application.Info.Version.ToString)
                xw.WriteAttributeString("Timestamp", DateTime.Now.Ticks.ToString)
                xw.WriteAttributeString("Computer", Environment.MachineName)
                xw.WriteAttributeString("User", Environment.UserName)

                For Each propName As String In AppSettings.Settings.PropertyNameList
                    Dim propType As Type = AppSettings.Settings.PropertyType(propName)
                    Dim value As Object = AppSettings.Settings.PropertyValue(propName)
                    If Array.IndexOf(PlainTypes, propType) >= 0 Then
                        xw.WriteStartElement(propName)
                        xw.WriteAttributeString("Type", propType.AssemblyQualifiedName)
                        xw.WriteAttributeString("CDATA", "False")
                        If value IsNot Nothing Then xw.WriteString(value.ToString)
                        xw.WriteEndElement()
                    ElseIf value IsNot Nothing Then
                        xw.WriteStartElement(propName)
                        xw.WriteAttributeString("Type", propType.AssemblyQualifiedName)
                        xw.WriteAttributeString("CDATA", "True")
                        xw.WriteCData(AppSettings.Settings.PropertyValueXMLSerialized(propName))
                        xw.WriteEndElement()
                    End If
                Next

                ' The default connection lives in the favorites file; SettingsImport reads it back
                ' by this element name.
                Dim defaultConnection As ConnectionProperties.RDPConnectionProperties = AppSettings.Favorites.DefaultConnection
                Dim ser As New System.Xml.Serialization.XmlSerializer(defaultConnection.GetType)
                Dim sw As New IO.StringWriter()
                ser.Serialize(sw, defaultConnection)
                xw.WriteStartElement("DefaultConnection")
                xw.WriteAttributeString("Type", defaultConnection.GetType.AssemblyQualifiedName)
                xw.WriteAttributeString("CDATA", "True")
                xw.WriteCData(sw.ToString)
                xw.WriteEndElement()

                xw.WriteEndElement()
                xw.WriteEndDocument()
            End Using
            mb.Display("Settings were successfully exported.", "Export Settings", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
        Catch ex As Exception
            mb.Display("Cannot export settings. Details: " & ex.Message, "Export Settings", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
        End Try
    End Sub

End Class
