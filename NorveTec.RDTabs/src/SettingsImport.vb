' Imports application settings from an exported XML file, replacing current values one property at
' a time. ImportFromFile first saves the current settings. It then reads the root element's
' Version, Timestamp, Computer and User attributes to confirm with the user and to warn on a
' version mismatch. After that it walks each child element, checking its name, Type attribute and
' CDATA flag against the live settings before parsing or deserializing its text. A problem with
' one property becomes a warning and the walk continues, while an XML error or any other failure
' outside a single property aborts the import and offers a rollback through
' AppSettings.Settings.Reset.
Imports System.Xml
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Reflection

Public Class SettingsImport

    ''' <summary>
    ''' Elements with these names are skipped without reading their content, so a file that still
    ''' contains them imports without an unknown-property warning.
    ''' </summary>
    Private Shared DeprecatedProperties() As String = New String() {"MRUServers", "NextInstanceStartMaxRetries", "NextInstanceStartRetryDelay", "Favorites_EnableInlineFavorites", "SavePasswords"}

    ''' <summary>
    ''' Linear, culture-invariant, case-insensitive scan, so for example "savepasswords" returns
    ''' True.
    ''' </summary>
    Private Shared Function IsDeprecatedProperty(ByVal propName As String) As Boolean
        For Each prop In DeprecatedProperties
            If String.Equals(prop, propName, StringComparison.InvariantCultureIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Lets the user pick one existing .rdtas file and imports it with form-style prompts and the
    ''' version-mismatch override set to False; cancelling the dialog does nothing.
    ''' </summary>
    Public Shared Sub ImportDialog()
        Dim ofd As New OpenFileDialog
        ofd.AddExtension = True
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True
        ofd.DefaultExt = ".rdtas"
        ofd.Filter = "RD Tabs Application Settings|*.rdtas"
        ofd.Multiselect = False
        ofd.SupportMultiDottedExtensions = True
        ofd.Title = "Import RD Tabs Application Settings"
        If ofd.ShowDialog = DialogResult.OK Then
            ImportFromFile(ofd.FileName, New MessageShow(MessageShow.InvokedFrom.Forms), False)
        End If
    End Sub

    ''' <summary>
    ''' mb routes every prompt and warning, and its InvokedHow decides whether the user is asked to
    ''' confirm and to roll back; overrideVersionMismatch is passed as the last Display argument
    ''' only for the two version-mismatch questions.
    ''' </summary>
    Public Shared Sub ImportFromFile(ByVal filepath As String, ByVal mb As MessageShow, Optional ByVal overrideVersionMismatch As Boolean = Nothing)
        AppSettings.Settings.Save() ' Backup current settings before attempting import (in case a corrupted or zero-length file is imported which would mess everything up)
        Try
            ' Opening the file sits inside the outer Try, so a missing or locked file is reported
            ' by the generic handler below, which also offers the rollback.
            Dim fr As New System.IO.FileStream(filepath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Dim xmlr As New System.Xml.XmlTextReader(fr)
            ' With no resolver, external DTDs or entities referenced by the file are not fetched.
            xmlr.XmlResolver = Nothing
            Try
                ' Set False when the user declines a prompt, which stops the property loop before
                ' it reads anything.
                Dim proceed As Boolean = True
                ' Despite the name, this stays True only while no warning has been raised; every
                ' warning path sets it False, and it selects the final message.
                Dim finished_with_warnings As Boolean = True
                ' Scans forward to the RDT_Settings element and stops on it; if the file has none,
                ' the reader reaches the end here and the property loop changes no property.
                Do While xmlr.Read
                    If xmlr.Name = "RDT_Settings" Then
                        If xmlr.HasAttributes Then
                            ' A missing Version or Timestamp attribute makes these constructors
                            ' throw, which lands in the generic handler rather than the
                            ' XmlException one.
                            Dim ver As New Version(xmlr.GetAttribute("Version")) ' exporting_version
                            ' Timestamp is read as a DateTime tick count and is only shown to the
                            ' user.
                            Dim time As DateTime = New DateTime(Long.Parse(xmlr.GetAttribute("Timestamp")))
                            Dim comp As String = xmlr.GetAttribute("Computer")
                            Dim user As String = xmlr.GetAttribute("User")

                            ' Only the forms path asks for confirmation; the other path prints the
                            ' file details and continues.
                            If mb.InvokedHow = MessageShow.InvokedFrom.Forms Then
                                If mb.Display("Are you sure you want to overwrite all current application settings with the settings saved in this file? (Computer: " & comp & ", User: " & user & ", RD Tabs Version: " & ver.ToString(3) & ", Date: " & time.ToString & ")", "RD Tabs Settings Import", MessageBoxButtons.YesNo, MessageBoxIcon.Question, True) = DialogResult.No Then proceed = False
                            Else
                                mb.Display("Import File Details..." & vbNewLine & "Computer: " & comp & vbNewLine & "User: " & user & vbNewLine & "RD Tabs Version: " & ver.ToString(3) & vbNewLine & "Date: " & time.ToString & vbNewLine, "", MessageBoxButtons.OK, MessageBoxIcon.None, True)
                            End If

                            If ver > My.Application.Info.Version Then
                                If mb.Display("The import file appears to be from a newer version of RD Tabs. You may be able to import some settings from the newer version, but corruption may occur.  Are you absolutely SURE you want to continue?  This is your last chance to cancel!  (File Version: " & ver.ToString(3) & ", Application Version: " & My.Application.Info.Version.ToString(3) & ")", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, IIf(overrideVersionMismatch, True, False)) = DialogResult.No Then
                                    proceed = False
                                    If mb.InvokedHow = MessageShow.InvokedFrom.CommandLine Then mb.Display("Use the /V flag to override this behavior." & vbNewLine, "", MessageBoxButtons.OK, MessageBoxIcon.None, True)
                                End If
                            ElseIf ver < My.Application.Info.Version Then
                                If mb.Display("The import file appears to be from an older version of RD Tabs.  You likely will be able to import most settings from the older version, but there is still a small chance that corruption may occur.  It is much safer to upgrade RD Tabs, export a new settings file from the upgraded version, then import it into this instance.  Are you absolutely SURE you want to continue?  This is your last chance to cancel!  (File Version: " & ver.ToString(3) & ", Application Version: " & My.Application.Info.Version.ToString(3) & ")", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, IIf(overrideVersionMismatch, True, False)) = DialogResult.No Then
                                    proceed = False
                                    If mb.InvokedHow = MessageShow.InvokedFrom.CommandLine Then mb.Display("Use the /V flag to override this behavior." & vbNewLine, "", MessageBoxButtons.OK, MessageBoxIcon.None, True)
                                End If
                            End If
                            ' Leaves the reader on the root element, so the first Read of the
                            ' property loop steps into its children.
                            Exit Do
                        Else
                            ' Raised as XmlException so it reaches the XML-specific handler below.
                            Throw New XmlException("Missing attributes on root node")
                        End If
                    End If
                Loop

                ' False when the previous element's content read already left the reader on the
                ' next element, so Read must not be called again.
                Dim readNext As Boolean = True
                ' Runs while the import is still wanted and either no read is needed or Read finds
                ' another node; only element nodes are handled, so text, whitespace and end tags
                ' are passed over.
                Do Until Not (proceed AndAlso (Not readNext OrElse xmlr.Read))
                    If xmlr.NodeType = XmlNodeType.Element Then
                        ' The start position is used after processing to tell whether a content
                        ' read moved the reader onto a different element.
                        Dim elemLine As Integer = xmlr.LineNumber
                        Dim elemPos As Integer = xmlr.LinePosition
                        ' Anything thrown in here, including the unknown-property error, becomes a
                        ' warning for this element and the loop moves on.
                        Try
                            Dim propName As String = xmlr.Name
                            ' Type.GetType returns Nothing for a name it cannot resolve; for a
                            ' name that is neither deprecated nor DefaultConnection, that Nothing
                            ' ends in a warning on either path below.
                            Dim propType As Type = Type.GetType(xmlr.GetAttribute("Type"))
                            ' A missing or non-Boolean CDATA attribute throws here, so the element
                            ' is skipped with a warning even when its name is deprecated.
                            Dim cdata As Boolean = Boolean.Parse(xmlr.GetAttribute("CDATA"))

                            If IsDeprecatedProperty(propName) Then
                                ' Ignore deprecated properties
                            ElseIf String.Equals(propName, "DefaultConnection", StringComparison.InvariantCultureIgnoreCase) Then
                                ' Reads the text and moves past the end tag; the text is itself
                                ' XML, deserialized into the runtime type of the current
                                ' DefaultConnection object rather than the file's Type attribute.
                                Dim elemCont As String = xmlr.ReadElementContentAsString
                                Dim ser As New Xml.Serialization.XmlSerializer(AppSettings.Favorites.DefaultConnection.GetType)
                                Dim sr As New StringReader(elemCont)
                                Dim valueReader As New Xml.XmlTextReader(sr)
                                valueReader.XmlResolver = Nothing
                                Try
                                    AppSettings.Favorites.DefaultConnection = CType(ser.Deserialize(valueReader), ConnectionProperties.RDPConnectionProperties)
                                Catch ex As Exception
                                    mb.Display("Deserialization failed on property ""DefaultConnection.""  Property value will not be imported. Details: " & ex.Message & vbNewLine & vbNewLine & "Attempting to continue...", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning, True)
                                    finished_with_warnings = False
                                End Try
                            ElseIf Not AppSettings.Settings.PropertyExists(propName) Then
                                ' Caught by the per-element handler below, so an unknown name
                                ' gives a warning and the import continues.
                                Throw New Exception("Unknown property """ & propName & ".""  Import file may be from a different version of RD Tabs or file may be corrupt.")
                            ElseIf cdata Then
                                ' Here the element text is an XML fragment for propType,
                                ' deserialized through its own resolver-free reader.
                                Dim elemCont As String = xmlr.ReadElementContentAsString
                                Dim ser As New Xml.Serialization.XmlSerializer(propType)
                                Dim sr As New StringReader(elemCont)
                                Dim valueReader As New Xml.XmlTextReader(sr)
                                valueReader.XmlResolver = Nothing
                                ' Reference comparison of Type objects: the file's declared type
                                ' must be exactly the setting's type, or the value is skipped with
                                ' a warning before any deserializing.
                                If AppSettings.Settings.PropertyType(propName) Is propType Then
                                    Try
                                        Dim result As Object = ser.Deserialize(valueReader) ' Kept as Object, so a result of the wrong type is caught by the type check below
                                        ' Any runtime type other than propType goes to the warning
                                        ' below, and a Nothing result also throws at GetType and
                                        ' ends in the same warning.
                                        If result.GetType Is propType Then
                                            AppSettings.Settings.PropertyValue(propName) = result
                                        Else
                                            ' Need fake exception here to fail out and raise warning as covered by following Catch block
                                            ' Can get here if deserializer just returns the default property of the wrong type
                                            Throw New Exception()
                                        End If
                                    Catch
                                        mb.Display("Deserialization failed on property """ & propName & ".""  Property value will not be imported. Attempting to continue...", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning, True)
                                        finished_with_warnings = False
                                    End Try
                                Else
                                    mb.Display("The import type of the property """ & propName & """ does not match the actual type (possibly due to importing settings from an older version of RD Tabs). Property value will not be imported. Attempting to continue...", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning, True)
                                    finished_with_warnings = False
                                End If
                            Else
                                ' Plain values: each branch needs both the file's type and the
                                ' setting's type to be the named one, parses the element text and
                                ' stores it; reading the content moves the reader past the
                                ' element, which the readNext check after this block detects.
                                Try
                                    If propType Is GetType(Boolean) AndAlso AppSettings.Settings.PropertyType(propName) Is GetType(Boolean) Then
                                        Dim val As Boolean = Boolean.Parse(xmlr.ReadElementContentAsString)
                                        AppSettings.Settings.PropertyValue(propName) = val
                                    ElseIf propType Is GetType(Int32) AndAlso AppSettings.Settings.PropertyType(propName) Is GetType(Int32) Then
                                        Dim val As Integer = Integer.Parse(xmlr.ReadElementContentAsString)
                                        AppSettings.Settings.PropertyValue(propName) = val
                                    ElseIf propType Is GetType(Int32) AndAlso AppSettings.Settings.PropertyType(propName) Is GetType(Int32) Then
                                        Dim val As Integer = Integer.Parse(xmlr.ReadElementContentAsString)
                                        AppSettings.Settings.PropertyValue(propName) = val
                                    ElseIf propType Is GetType(Decimal) Then
                                        Dim val As Decimal = Decimal.Parse(xmlr.ReadElementContentAsString)

                                        If AppSettings.Settings.PropertyType(propName) Is GetType(Decimal) Then
                                            AppSettings.Settings.PropertyValue(propName) = val
                                        ElseIf AppSettings.Settings.PropertyType(propName) Is GetType(Integer) Then
                                            ' The conversion goes through the decimal's text, so
                                            ' scale matters: "5" becomes 5, while "5.0" keeps its
                                            ' trailing zero in ToString and fails
                                            ' Integer.TryParse, as does any value outside the
                                            ' Int32 range; both cases warn.
                                            Dim i As Integer = 0
                                            If Integer.TryParse(val.ToString, i) Then
                                                AppSettings.Settings.PropertyValue(propName) = i
                                            Else
                                                Throw New Exception("Integer property cannot be converted from type """ & propType.ToString & """")
                                            End If
                                        Else
                                            Throw New Exception("Property is of invalid type """ & propType.ToString & """")
                                        End If
                                    ElseIf propType Is GetType(String) AndAlso AppSettings.Settings.PropertyType(propName) Is GetType(String) Then
                                        Dim val As String = xmlr.ReadElementContentAsString
                                        AppSettings.Settings.PropertyValue(propName) = val
                                    ElseIf propType Is GetType(Keys) AndAlso AppSettings.Settings.PropertyType(propName) Is GetType(Keys) Then
                                        ' Enum.Parse accepts member names, comma-separated flag
                                        ' names or a numeric string, so "Control, F5" yields the
                                        ' combined Keys value.
                                        Dim val As Keys = CType([Enum].Parse(GetType(Keys), xmlr.ReadElementContentAsString), Keys)
                                        AppSettings.Settings.PropertyValue(propName) = val
                                    ElseIf propType Is GetType(FormWindowState) AndAlso AppSettings.Settings.PropertyType(propName) Is GetType(FormWindowState) Then
                                        Dim val As FormWindowState = CType([Enum].Parse(GetType(FormWindowState), xmlr.ReadElementContentAsString), FormWindowState)
                                        AppSettings.Settings.PropertyValue(propName) = val
                                    ElseIf propType Is GetType(Guid) AndAlso AppSettings.Settings.PropertyType(propName) Is GetType(Guid) Then
                                        ' Malformed text makes the Guid constructor throw, which
                                        ' becomes a warning.
                                        Dim val As New Guid(xmlr.ReadElementContentAsString)
                                        AppSettings.Settings.PropertyValue(propName) = val
                                    Else
                                        Throw New Exception("Property is of invalid type """ & propType.ToString & """")
                                    End If
                                Catch ex As Exception
                                    mb.Display("Unable to import property """ & propName & ". Property will be ignored. Details: " & ex.Message & vbNewLine & vbNewLine & "Attempting to continue...", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning, True)
                                    finished_with_warnings = False
                                End Try
                            End If
                        Catch ex As Exception
                            mb.Display("Unable to import property. Property will be ignored. Details: " & ex.Message & vbNewLine & vbNewLine & "Attempting to continue...", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning, True)
                            finished_with_warnings = False
                        End Try
                        ' Skip the next Read only when the reader now sits on an element that
                        ' starts elsewhere: with <A ...>1</A><B ...>2</B>, reading A's content
                        ' leaves the reader on B, and Read would pass over B unprocessed; a
                        ' skipped element leaves the position unchanged, so Read is still needed.
                        readNext = Not (xmlr.NodeType = XmlNodeType.Element AndAlso (xmlr.LineNumber <> elemLine OrElse xmlr.LinePosition <> elemPos))
                    End If
                Loop

                ' The MRU list is resized and saved after any completed import, even one where no
                ' property was applied.
                If proceed Then
                    AppSettings.MRU.Servers.ChangeSize(AppSettings.Settings.Properties.MRULength)
                    AppSettings.MRU.Save()
                    If finished_with_warnings Then
                        mb.Display("Settings were successfully imported.", "Import Settings", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                    Else
                        mb.Display("Settings were imported with one or more warnings (some settings may not have been imported).", "Import Settings", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                    End If
                Else
                    If mb.InvokedHow = MessageShow.InvokedFrom.CommandLine Then mb.Display("Import cancelled.", "", MessageBoxButtons.OK, MessageBoxIcon.None, True)
                End If
            Finally
                ' Each close has its own Try so that a failure closing the reader still lets the
                ' stream close, and neither failure hides the outcome already reported.
                Try
                    xmlr.Close()
                Catch
                End Try
                Try
                    fr.Close()
                Catch
                End Try
            End Try

        Catch ex As XmlException
            ' Malformed XML or a root without attributes ends here; values already applied stay
            ' unless a rollback is chosen, and the command-line path rolls back without asking.
            mb.Display("Cannot continue importing settings. The import file may be invalid or corrupt. The most likely cause appears to be XML formatting or schema issues. Details: " & ex.Message, "Import Settings", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            If mb.InvokedHow = MessageShow.InvokedFrom.Forms Then
                If mb.Display("Would you like RD Tabs to rollback changes made during the failed import process?", "Rollback changes?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, True) = DialogResult.Yes Then AppSettings.Settings.Reset()
            Else
                mb.Display("Rolling back changes made during the failed import process...", "", MessageBoxButtons.OK, MessageBoxIcon.None, True)
                AppSettings.Settings.Reset()
            End If
        Catch ex As Exception
            ' Every other failure outside a single property, such as a file that cannot be opened
            ' or an unreadable root attribute, gets the same rollback handling.
            mb.Display("Cannot continue importing settings. Details: " & ex.Message, "Import Settings", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            If mb.InvokedHow = MessageShow.InvokedFrom.Forms Then
                If mb.Display("Would you like RD Tabs to attempt to rollback changes made during the failed import process?", "Rollback changes?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, True) = DialogResult.Yes Then AppSettings.Settings.Reset()
            Else
                mb.Display("Rolling back changes made during the failed import process...", "", MessageBoxButtons.OK, MessageBoxIcon.None, True)
                AppSettings.Settings.Reset()
            End If
        End Try
    End Sub

End Class
