Option Strict On
Option Explicit On


Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.3.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        '''<summary>
        '''  The first session scan of a dialog waits until SessionScanCleanupDelayValue ms have
        '''  passed since the last dialog that listed sessions was closed.
        '''</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property EnableSessionScanCleanupDelay() As Boolean
            Get
                Return CType(Me("EnableSessionScanCleanupDelay"), Boolean)
            End Get
            Set(value As Boolean)
                Me("EnableSessionScanCleanupDelay") = value
            End Set
        End Property

        '''<summary>
        '''  Milliseconds.
        '''</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("3000")> _
        Public Property SessionScanCleanupDelayValue() As Integer
            Get
                Return CType(Me("SessionScanCleanupDelayValue"), Integer)
            End Get
            Set(value As Integer)
                Me("SessionScanCleanupDelayValue") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.NorveTec.RDTabs.RemoteComputerInfo.My.MySettings
            Get
                Return Global.NorveTec.RDTabs.RemoteComputerInfo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
