''' <summary>
''' TextBox subclass carrying two extra values, ScriptFileName and IsError; the constructor sets
''' them to an empty string and False, and neither property checks its input or changes the
''' control's behaviour.
''' </summary>
Public Class TextboxScript
    Inherits TextBox

    Sub New()
        MyBase.New()

        ScriptFileName = ""
        IsError = False
    End Sub

    Private _ScriptFileName As String
    Public Property ScriptFileName As String
        Get
            Return _ScriptFileName
        End Get
        Set(value As String)
            _ScriptFileName = value
        End Set
    End Property

    Private _IsError As Boolean
    Public Property IsError As Boolean
        Get
            Return _IsError
        End Get
        Set(value As Boolean)
            _IsError = value
        End Set
    End Property

End Class
