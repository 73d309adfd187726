''' <summary>
''' Exception type that only passes a message and an optional inner exception on to Exception.
''' </summary>
Public Class PowerShellAutomationRuntimeException
    Inherits Exception

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal ex As String)
        MyBase.New(ex)
    End Sub

    Public Sub New(ByVal ex As String, ByVal innerException As Exception)
        MyBase.New(ex, innerException)
    End Sub
End Class
