' Designer-managed part of a Windows Forms UserControl for connection properties: it holds
' per-control state fields, optional callback delegates, and the script checkboxes and clear
' buttons. The constructor runs InitializeComponent, and Dispose releases the designer component
' container before the base control. The delegate fields all start as Nothing.
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports NorveTec.RDTabs.ConnectionProperties.Structures
Imports NorveTec.RDTabs.Display.RDPControls
Imports MSTSCLib
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms
Imports NorveTec.Controls.DataAnimated
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.RDTabs.AppSettings.Enums
Imports NorveTec.RDTabs.AppSettings.ListClasses
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.ConnectionProperties.Delegates
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.RDTabs.RDPFile

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ConnectionPropertiesControl
  Inherits System.Windows.Forms.UserControl

#Region " Variables "

  Private _threadLaunchRemoteComputerInfoServer As String = ""
  ''' <summary>
  ''' The port starts at 3389 and the server name starts empty.
  ''' </summary>
  Private _threadLaunchRemoteComputerInfoPort As Integer = 3389
  Private _overrideTSGatewayCheck As Boolean = False
  Private _tsGatewayIsSupported As Boolean = False
  Private _nameBoxesTied As Boolean = False
  Private _disableMRUUpdating As Boolean = False
  Private _rdpVersion As RDPVersionType = RDPVersionType.NotAvailable
  ''' <summary>
  ''' The drive selection starts as "*", while the device selection starts as an empty collection.
  ''' </summary>
  Private _selectedRedirectDrives As String = "*"
  Private _selectedRedirectDevices As New StringCollection
  ''' <summary>
  ''' -1 is the starting hue value, distinct from any hue that is set later.
  ''' </summary>
  Private _baseHue As Integer = -1
  Private _isFillingFormProperties As Boolean = False
  ''' <summary>
  ''' Typed As Object, so it can hold any value, although it starts as the Boolean True.
  ''' </summary>
  Private _automaticallyEnablePropertiesInContext As Object = True

#End Region

#Region " Event Handlers "

  ''' <summary>
  ''' Each handler field stays Nothing until assigned, so any caller must check for Nothing before
  ''' invoking it.
  ''' </summary>
  Private _doConnectHandler As DoConnect = Nothing
  Private _requestDevicesHandler As RequestDevices = Nothing
  Private _scaleDesktopHandler As ScaleDesktop = Nothing
  Private _requestCurrentMRUListHandler As RequestCurrentMRUList = Nothing
  Private _tabColorHueChangedHandler As TabColorHueChanged = Nothing
  Private _notesChangedHandler As NotesChanged = Nothing
  Private _requestScriptNamesHandler As RequestScriptName = Nothing
  Private _requestSelectScriptHandler As RequestSelectScript = Nothing

#End Region

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

  'UserControl overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(disposing As Boolean)
    ' Try/Finally makes the base Dispose run even if disposing the components throws.
    Try
      ' Components are released only on an explicit Dispose (disposing True) and only when the
      ' container was created.
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets handler methods attach to these controls with Handles clauses.
  ''' </summary>
  Friend WithEvents CheckBoxRunScriptBeforeConnecting As CheckBox
  Friend WithEvents CheckBoxIfScriptFailsContinue As CheckBox
  Friend WithEvents CheckBoxRunScriptAfterConnected As CheckBox
  Friend WithEvents ButtonAfterDisconnectedClear As Button
  Friend WithEvents ButtonAfterConnectedClear As Button
  Friend WithEvents ButtonBeforeConnectingClear As Button
End Class
