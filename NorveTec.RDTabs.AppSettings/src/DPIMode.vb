Imports System.IO

''' <summary>
''' How the program treats high DPI screens. Kept per user and per machine in a file of its own in
''' the config folder (the machine name is part of the file name), not in Settings.xml, so it is
''' neither exported nor imported with the settings.
''' </summary>
Public Class DPIMode

    ''' <summary>
    ''' DPIAware (System): the program uses the full native resolution. DPIUnaware (Override):
    ''' Windows upscales the program's graphics.
    ''' </summary>
    Public Enum DPIModeEnum
        DPIAware = 0
        DPIUnaware = 1
        System = DPIAware
        Override = DPIUnaware
    End Enum

    Private Shared ReadOnly Property FilePath As String
        Get
            Return Path.Combine(ConfigInit.ConfigPath, "DPIMode." & Environment.MachineName & ".txt")
        End Get
    End Property

    ''' <summary>
    ''' DPIAware until another mode is stored; an unreadable file also reads as DPIAware.
    ''' </summary>
    Public Shared Property Mode As DPIModeEnum
        Get
            Dim result As DPIModeEnum = DPIModeEnum.DPIAware
            Try
                If File.Exists(FilePath) AndAlso [Enum].TryParse(File.ReadAllText(FilePath).Trim(), result) Then Return result
            Catch ex As IOException
            End Try
            Return DPIModeEnum.DPIAware
        End Get
        Set(value As DPIModeEnum)
            File.WriteAllText(FilePath, value.ToString())
        End Set
    End Property

End Class
