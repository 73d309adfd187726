Option Strict On
Option Explicit On

Imports System.IO

Public Class ConfigInit
	Private Shared _configPath As String = Nothing

	''' <summary>
	''' Only the first call with both arguments non-null takes effect, and later calls are
	''' ignored. The base folder and the config subfolder are created if missing.
	''' </summary>
	Public Shared Sub Init(basePath As String, appConfigPath As String)
		If _configPath Is Nothing And basePath IsNot Nothing AndAlso appConfigPath IsNot Nothing Then
			_configPath = Path.Combine(basePath, appConfigPath)
			Directory.CreateDirectory(_configPath)
		End If
	End Sub

	Public Shared ReadOnly Property ConfigPath As String
		Get
			' Every settings path goes through here, so nothing can load or save before Init
			' succeeds.
			If _configPath Is Nothing Then Throw New ConfigNotInitializedException
			Return _configPath
		End Get
	End Property
End Class

Public Class ConfigNotInitializedException : Inherits Exception : End Class
Public Class BadConfigBasePathException : Inherits Exception : End Class
