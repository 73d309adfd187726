Imports NorveTec.RDTabs.ConnectionProperties

''' <summary>
''' A dialog around ConnectionPropertiesEditorControl: edits the default connection properties
''' (F2) or one favorite. Save closes it with OK, Cancel with Cancel; Properties then gives the
''' edited copy, and the properties handed to New stay untouched.
''' </summary>
Public Class RDPPropertiesEditor

    Private _properties As RDPConnectionProperties
    Private _requireServerName As Boolean

    ''' <param name="props">The properties to edit.</param>
    ''' <param name="automaticallyEnablePropertiesInContext">Enable and disable dependent choices as
    ''' the user changes the ones they depend on.</param>
    ''' <param name="overrideTSGatewayCheck">Expect a TS Gateway to be in use, overriding the
    ''' gateway support check.</param>
    ''' <param name="requireServerName">Refuse to save without a server name (a favorite); the
    ''' default connection properties have none.</param>
    Public Sub New(ByVal props As RDPConnectionProperties, ByVal automaticallyEnablePropertiesInContext As Boolean, ByVal overrideTSGatewayCheck As Boolean, ByVal requireServerName As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _properties = props
        _requireServerName = requireServerName
        EditorControl.AutomaticallyEnablePropertiesInContext = automaticallyEnablePropertiesInContext
        EditorControl.OverrideTSGatewayCheckingBehavior = overrideTSGatewayCheck
        EditorControl.InlineAutoComplete = AppSettings.Settings.Properties.InlineAutocomplete
        If AppSettings.MRU.Servers IsNot Nothing Then EditorControl.UpdateMRU(AppSettings.MRU.Servers.MRUList)
        EditorControl.SetProperties(props)
        If Global.NorveTec.Windows.GroupPolicy.RemoteDesktopPolicyCheck.DisablePasswordSaving() Then
            EditorControl.PasswordSavingIsDisabledNotification()
        End If
    End Sub

    ''' <summary>
    ''' The edited properties: a copy of baseProperties (Nothing: the properties given to New,
    ''' keeping their FavID) with every value taken from the dialog.
    ''' </summary>
    Public ReadOnly Property Properties(ByVal baseProperties As RDPConnectionProperties) As RDPConnectionProperties
        Get
            If baseProperties Is Nothing Then baseProperties = _properties
            Dim mask As New RDPConnectionProperties()
            mask.SetValuesToNONNullForMasking()
            Return EditorControl.GetProperties(baseProperties, mask)
        End Get
    End Property

    Private Sub EditorControl_SaveButtonClicked(sender As Object, e As EventArgs) Handles EditorControl.SaveButtonClicked
        If _requireServerName AndAlso String.IsNullOrEmpty(Properties(Nothing).ServerName) Then
            MessageBox.Show("Please enter the name or address of the remote computer.", "Server name missing", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' The script picker of the PowerShell part; the choice comes back through the ByRef arguments, which
    ''' stay as they are when none is made.
    ''' </summary>
    Private Sub EditorControl_RequestSelectScript(sender As Object, ByRef scriptFileName As String, ByRef scriptName As String) Handles EditorControl.RequestSelectScript
        Dim picker As New PowerShell.SelectScriptDialog(True)
        picker.ShowDialog(Me)
        If picker.ScriptFileName IsNot Nothing Then
            scriptFileName = picker.ScriptFileName
            scriptName = picker.ScriptName
        End If
    End Sub

    Private Sub EditorControl_RequestScriptNames(sender As Object, scriptFileName As String, ByRef scriptName As String) Handles EditorControl.RequestScriptNames
        If String.IsNullOrEmpty(scriptFileName) Then Return
        Dim script As AppSettings.Scripts.ScriptFileItem = AppSettings.Scripts.GetScriptByFileName(scriptFileName)
        If script IsNot Nothing Then scriptName = script.Name
    End Sub

    Private Sub EditorControl_CancelButtonClicked(sender As Object, e As EventArgs) Handles EditorControl.CancelButtonClicked
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
