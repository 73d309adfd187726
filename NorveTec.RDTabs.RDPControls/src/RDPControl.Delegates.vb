' Declares, inside the partial RDPControl user control, public delegate types that serve as
' handler signatures, each taking the sender as Object plus an arguments object.
#Region " Imports "


Imports AxMSTSCLib
Imports MSTSCLib
Imports System.Windows.Forms
Imports NorveTec.RDTabs.Display
Imports NorveTec.RDTabs.Protocol
Imports System.Drawing
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.RDPFile
Imports NorveTec.RDTabs.PowerShell
Imports NorveTec.RDTabs.AppSettings
Imports NorveTec.Windows.GroupPolicy

#End Region

Partial Public Class RDPControl
    Inherits System.Windows.Forms.UserControl
    Implements IGenericTerminalProtocol

    ''' <summary>
    ''' Each delegate pairs an untyped sender with its own RDPControlEventArgs_ class, so handlers
    ''' get their data through that argument object rather than through extra parameters.
    ''' </summary>
    Public Delegate Sub AddToMRUServersEventHandler(sender As Object, e As RDPControlEventArgs_AddToMRUServers)
    Public Delegate Sub BadConnectionEventHandler(sender As Object, e As RDPControlEventArgs_BadConnection)
    Public Delegate Sub CannotInitializeRDPEventHandler(sender As Object, e As RDPControlEventArgs_CannotInitializeRDP)
    ''' <summary>
    ''' Unlike the others, this signature uses plain System.EventArgs, so handlers receive no extra
    ''' data through the arguments.
    ''' </summary>
    Public Delegate Sub CloseTabClickedEventHandler(sender As Object, e As System.EventArgs)
    Public Delegate Sub ConnectionMenuChangedEventHandler(sender As Object, e As RDPControlEventArgs_ConnectionMenuChanged)
    Public Delegate Sub ConnectionStateChangedEventHandler(sender As Object, e As RDPControlEventArgs_ConnectionStateChanged)
    Public Delegate Sub DoIHaveInputFocusEventHandler(sender As Object, e As RDPControlEventArgs_DoIHaveInputFocus)
    ''' <summary>
    ''' The Request delegates have the same two-parameter shape; because these are Subs and return
    ''' nothing, any reply must travel back through the argument object.
    ''' </summary>
    Public Delegate Sub RequestAppWindowSizeEventHandler(sender As Object, e As RDPControlEventArgs_RequestAppWindowSize)
    Public Delegate Sub RequestCurrentMRUListEventHandler(sender As Object, e As RDPControlEventArgs_RequestCurrentMRUList)
    Public Delegate Sub RequestMiscApplicationSettingsEventHandler(sender As Object, e As RDPControlEventArgs_RequestMiscApplicationSettings)
End Class
