' Registers the mstscax.dll in the Windows system directory as a COM server through RegCOMServer.
Imports System.IO
Imports System.Security

Public Class COMRepair

    Public Shared Sub RegisterWindowsMSTSCAX()
        Dim path As String
        path = Environment.SystemDirectory & "\mstscax.dll"
        NorveTec.RDTabs.SelfRepair.RegCOMServer.RegisterServer(path, True)
    End Sub

End Class
