Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Represents an RDT script.
''' </summary>
Public Class RDTScriptFile

    Enum ScriptLanguage
        PowerShell

    End Enum

    ''' <summary>
    ''' Set only by NewFile and LoadFile. Save writes to this path.
    ''' </summary>
    Private _filePath As String = ""

    ''' <summary>
    ''' Represents the name of the script, this is a UI friendly name. 
    ''' </summary>
    Public Property Name As String = ""

    ''' <summary>
    ''' Represents the language of the script.
    ''' </summary>
    Public Property Language As ScriptLanguage = ScriptLanguage.PowerShell

    ''' <summary>
    ''' Represents the actual script.
    ''' </summary>
    Public Property Source As String = ""

    ''' <summary>
    ''' Represents the location of the file being synconized with this object.
    ''' </summary>
    Public ReadOnly Property FilePath As String
        Get
            Return _filePath
        End Get
    End Property

    ''' <summary>
    ''' Private so that outside code gets instances only from NewFile or LoadFile.
    ''' </summary>
    Private Sub New()

    End Sub


    ''' <summary>
    ''' Saves the current script to the disk.
    ''' </summary>
    Public Sub Save()

        ' Errors are shown in a message box and are not rethrown, so callers cannot tell that a
        ' save failed.
        Try
            ' Now setup an xml document 
            Dim settings = New XmlWriterSettings() With {
                .NewLineHandling = NewLineHandling.Entitize,
                .Indent = True
            }

            ' Creates or overwrites the file. The Scripts folder must already exist.
            Using writer As XmlWriter = XmlWriter.Create(FilePath, settings)
                Dim xs As New XmlSerializer(GetType(RDTScriptFile), "")
                ' FilePath has no setter, so it is not written into the file.
                xs.Serialize(writer, Me)
            End Using

        Catch ex As Exception
            MessageBox.Show("Error saving script file: " & ex.Message & " (" & ex.GetType.ToString() & ")", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a new RDT script file. Used by the editor when creating a new script and then needing to save it.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function NewFile() As RDTScriptFile
        ' Create the new object.
        Dim result = New RDTScriptFile With {
            ._filePath = ConfigInit.ConfigPath & "\Scripts\" & Guid.NewGuid().ToString("N") & ".rdtscr",
            .Name = "Untitled",
            .Source = "",
            .Language = ScriptLanguage.PowerShell
        }
        ' The name is a 32-character GUID in "N" format plus .rdtscr, and nothing is written until
        ' Save.
        Return result
    End Function
    ''' <summary>
    ''' This method loads the entire script file from the disk and returns as a new object.
    ''' </summary>
    ''' <param name="fn">File to load.</param>
    ''' <returns></returns>
    Public Shared Function LoadFile(fn As String) As RDTScriptFile
        Using reader As New IO.StreamReader(fn)
            Dim xs As New XmlSerializer(GetType(RDTScriptFile), "")
            Dim result = DirectCast(xs.Deserialize(reader), RDTScriptFile)
            ' The path is not serialized, so it is restored from the argument.
            result._filePath = fn
            Return result
        End Using
    End Function

    Public Shared Sub DeleteFile(fn As String)
        Dim path = ConfigInit.ConfigPath & "\Scripts\"
        ' Deletes only when fn starts with the Scripts folder path, ignoring case. Any other path
        ' is silently ignored.
        Dim ext As String = Left(fn, path.Length)
        If String.Equals(path, ext, StringComparison.InvariantCultureIgnoreCase) Then
            IO.File.Delete(fn)
        End If
    End Sub
End Class
