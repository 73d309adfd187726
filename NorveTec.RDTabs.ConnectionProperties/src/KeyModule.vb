''' <summary>
''' Holds one shared ProtectedPasswordKey that Reinitialize replaces, rereading the key file.
''' </summary>
Module KeyModule

    Public key As New ProtectedPasswordKey

    Public Sub Reinitialize()
        key = New ProtectedPasswordKey
    End Sub

End Module
