''' <summary>
''' Exception types raised while loading or saving XML config files; only the save-failure type has
''' its own constructor, which wraps the underlying error as its inner exception.
''' </summary>
Public Class ConfigFileVersionIsNewerException
    Inherits Exception
End Class

Public Class ConfigFileInvalidRootElementException
    Inherits Exception

End Class

Public Class ConfigFileInvalidConfigElementException
    Inherits Exception

End Class

Public Class ConfigFileSerializerConfigElementMissing
    Inherits Exception

End Class

Public Class ConfigFileUnableToSaveFileException
    Inherits Exception

    Sub New(ex As System.Exception)
        MyBase.New("", ex)
    End Sub
End Class
