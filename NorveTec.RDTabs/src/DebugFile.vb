''' <summary>
''' Appends a line of a UTC timestamp and the message, in ASCII, to RDTABS_DEBUG.TXT on the user's
''' desktop.
''' </summary>
Public Class DebugFile
    Public Shared Sub WriteEntry(ByVal msg As String)
        My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.Desktop & "\RDTABS_DEBUG.TXT", DateTime.UtcNow.ToString + " - " + msg + vbNewLine, True, System.Text.Encoding.ASCII)
    End Sub
End Class
