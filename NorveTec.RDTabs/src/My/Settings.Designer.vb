Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The program's own settings (My.Settings). Application-scoped values can be changed in
    ''' NorveTecRDTabs.exe.config beside the program.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8765/update/")>
        Public ReadOnly Property UpdateURL() As String
            Get
                Return CType(Me("UpdateURL"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8765/report/")>
        Public ReadOnly Property ErrorReportURL() As String
            Get
                Return CType(Me("ErrorReportURL"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & vbCrLf &
            "<ArrayOfKeys xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" & vbCrLf &
            "  <Keys>RMenu</Keys>" & vbCrLf &
            "  <Keys>LMenu</Keys>" & vbCrLf &
            "  <Keys>RControlKey</Keys>" & vbCrLf &
            "  <Keys>LControlKey</Keys>" & vbCrLf &
            "  <Keys>RShiftKey</Keys>" & vbCrLf &
            "  <Keys>LShiftKey</Keys>" & vbCrLf &
            "  <Keys>Apps</Keys>" & vbCrLf &
            "  <Keys>Scroll</Keys>" & vbCrLf &
            "  <Keys>Pause</Keys>" & vbCrLf &
            "</ArrayOfKeys>")>
        Public ReadOnly Property SysKey_FirstKeyList() As Global.System.Windows.Forms.Keys()
            Get
                Return CType(Me("SysKey_FirstKeyList"), Global.System.Windows.Forms.Keys())
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.NorveTec.RDTabs.My.MySettings
            Get
                Return Global.NorveTec.RDTabs.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
