Imports System.Text

''' <summary>
''' Tells the user which configuration files failed to load. The loaders add the technical
''' details (AddErrorDetail) as they fall back; the caller names the affected items
''' (ConfigItemsString) before showing the dialog.
''' </summary>
Public Class ConfigErrorDialog

    Private Shared ReadOnly _errorDetails As New StringBuilder

    ''' <summary>
    ''' Kept for the rest of the run and shown in every ConfigErrorDialog opened later.
    ''' </summary>
    Public Shared Sub AddErrorDetail(ByVal detail As String)
        SyncLock _errorDetails
            _errorDetails.AppendLine(detail)
            _errorDetails.AppendLine()
        End SyncLock
    End Sub

    Public Shared ReadOnly Property ErrorDetails As String
        Get
            SyncLock _errorDetails
                Return _errorDetails.ToString()
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' One line per configuration item, e.g. "- Favorites from 1/2/2020 10:00".
    ''' </summary>
    Public Property ConfigItemsString As String
        Get
            Return TextBoxItems.Text
        End Get
        Set(value As String)
            TextBoxItems.Text = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        TextBoxDetails.Text = ErrorDetails
    End Sub

End Class
