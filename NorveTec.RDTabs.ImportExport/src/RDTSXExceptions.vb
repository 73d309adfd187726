''' <summary>
''' Groups the container's exception types under one outer class. RDTSXException derives from
''' Exception and the other types here derive from it, so catching the base handles any of them.
''' Each type only forwards an optional message to its base and adds no state of its own. The
''' builder throws the invalid-builder-data type when a queued script's name or path cannot be
''' resolved.
''' </summary>
Public Class RDTSXExceptions
    Public Class RDTSXException : Inherits Exception
#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
#End Region
    End Class

    Public Class InvalidRDTSXFileException : Inherits RDTSXException
#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
#End Region
    End Class

    Public Class RDTSXNewerVersionException : Inherits RDTSXException
#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
#End Region
    End Class

    Public Class RDTSXFileNotOpenException : Inherits RDTSXException
#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
#End Region
    End Class

    Public Class RDTSXEntryNotFoundException : Inherits RDTSXException
#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
#End Region
    End Class

    Public Class RDTSXInvalidBuilderDataException : Inherits RDTSXException
#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
#End Region
    End Class
End Class
