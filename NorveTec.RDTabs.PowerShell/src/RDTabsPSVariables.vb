''' <summary>
''' Holds one global-variables object and one persistent-storage object, built from the saved
''' application variables, which every script run reaches through RDTabsPSShim.
''' </summary>
Public Class RDTabsPSVariables
    Private Shared _globalVariables As New GlobalVariables()
    Private Shared _persistentStorage As New PersistentStorage(AppSettings.PersistentStorage.Variables)

    Public Shared ReadOnly Property GlobalVariables() As GlobalVariables
        Get
            Return _globalVariables
        End Get
    End Property

    Public Shared ReadOnly Property PersistentStorage() As PersistentStorage
        Get
            Return _persistentStorage
        End Get
    End Property
End Class
