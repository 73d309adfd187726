''' <summary>
''' Records which window is active by asking the manager in priority order: the primary panel first,
''' then each floating panel, then each floating tab, stopping at the first one that reports itself
''' activated. Refresh rebuilds this record and runs once in the constructor. The properties only
''' read the cached flags and references, so callers must call Refresh again after focus changes.
''' When nothing matches, every flag is false, both references are Nothing, and WindowType still
''' reports Main.
''' </summary>
Public Class ActiveWindowClass
    Private _manager As RDTabPanelManager = Nothing
    Private _useMain As Boolean = False
    Private _useFloatingPanel As Boolean = False
    Private _useFloatingTab As Boolean = False
    Private _fp As FloatingPanel = Nothing
    Private _ft As FloatingTab = Nothing
    Sub New(ByVal mgr As RDTabPanelManager)
        _manager = mgr
        Refresh()
    End Sub
    Public Sub Refresh()
        _useMain = False
        _useFloatingPanel = False
        _useFloatingTab = False
        _fp = Nothing
        _ft = Nothing
        ' Returning here leaves both references Nothing, even if a floating window also reports
        ' itself activated.
        If _manager.IsPrimaryPanelActivated Then
            _useMain = True
            Return
        End If
        For Each fp As FloatingPanel In _manager.FloatingPanels
            If fp.IsThisPanelActivated Then
                _useFloatingPanel = True
                _fp = fp
                Exit For
            End If
        Next
        ' Floating tabs are checked only when no floating panel matched, so a panel takes
        ' precedence over a tab.
        If Not _useFloatingPanel Then
            For Each ft As FloatingTab In _manager.FloatingTabs
                If ft.IsThisTabActivated Then
                    _useFloatingTab = True
                    _ft = ft
                    Return
                End If
            Next
        End If
    End Sub
    Public Enum WindowTypeEnum
        Main
        FloatingPanel
        FloatingTab
    End Enum
    Public ReadOnly Property WindowType As WindowTypeEnum
        Get
            ' The Else branch never checks _useMain, so it also covers the case where no window
            ' matched.
            If _useFloatingPanel Then
                Return WindowTypeEnum.FloatingPanel
            ElseIf _useFloatingTab Then
                Return WindowTypeEnum.FloatingTab
            Else
                Return WindowTypeEnum.Main
            End If
        End Get
    End Property
    Public ReadOnly Property IsMain As Boolean
        Get
            Return _useMain
        End Get
    End Property
    Public ReadOnly Property IsFloatingPanel As Boolean
        Get
            Return _useFloatingPanel
        End Get
    End Property
    Public ReadOnly Property IsFloatingTab As Boolean
        Get
            Return _useFloatingTab
        End Get
    End Property
    Public ReadOnly Property ActiveFloatingPanel As FloatingPanel
        Get
            Return _fp
        End Get
    End Property
    Public ReadOnly Property ActiveFloatingTab As FloatingTab
        Get
            Return _ft
        End Get
    End Property
End Class
