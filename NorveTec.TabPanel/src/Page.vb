Imports System.Drawing.Drawing2D
Imports NorveTec.RDTabs.ConnectionProperties
Imports NorveTec.RDTabs.RDPControls
Imports NorveTec.RDTabs.Display
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Page class for managing all interaction between pane and RDPControl
''' </summary>
Public Class Page

    Inherits UserControl
    Implements IComparable(Of Page)

    Public Event Closing(sender As Object, e As TabCloseDetachEventArgs)
    Public Event Closed(sender As Object, e As TabCloseDetachEventArgs)
    Public Event FocusToThisPage(sender As Object, e As EventArgs)
    Public Event SetThisPageAsActive(sender As Object, e As EventArgs)
    Public Event PageReceivedFocus(sender As Object, e As EventArgs)
    Public Event RedrawTabPanel(sender As Object, e As EventArgs)
    Public Event RequestMoveToNextPage(sender As Object, e As EventArgs)
    Public Event RequestMoveToPreviousPage(sender As Object, e As EventArgs)
    Public Event RequestMoveToNextPageGroup(sender As Object, e As EventArgs)
    Public Event RequestMoveToPreviousPageGroup(sender As Object, e As EventArgs)
    Public Event RequestOpenActiveTabContextMenu(sender As Object, e As EventArgs)
    Public Event RequestOpenActiveTabPaneContextMenu(sender As Object, e As EventArgs)
    Public Event RequestAppWindowSize(sender As Object, e As RDPControlEventArgs_RequestAppWindowSize)

    'Private storage areas
    Private _tabHitRectangle As Rectangle
    Private _tabDragRectangle As Rectangle
    Private _minTabHeight As Integer = 16
    Private _rdpRef As RDPControl = Nothing
    Private _creationStamp As Date = Date.Now
    Private _isClosing As Boolean = False
    Private _isClosed As Boolean = False
    Private _isScreenShotting As Boolean = False

    Private _tabColorHue As Integer = -1
    Private _tabColorNormal As Color = Color.Black
    Private _tabColorActive As Color = Color.Black
    Private _tabColorHover As Color = Color.Black
    Private _tabBrushNormal As Brush = Brushes.Black
    Private _tabBrushActive As Brush = Brushes.Black
    Private _tabBrushHover As Brush = Brushes.Black

    ''' <summary>
    ''' Standard Page constructor
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Setting the hue here replaces the black field defaults with the theme colours.
        TabColorHue = -1
    End Sub

    ''' <summary>
    ''' Page constructor given a name.
    ''' </summary>
    Public Sub New(newName As String)
        Me.New()
        'Initialize the name of this page control.
        Me.Name = newName
    End Sub

    Public Property MinTabHeight As Integer
        Get
            Return _minTabHeight
        End Get
        Set(value As Integer)
            _minTabHeight = value
        End Set
    End Property

    Public ReadOnly Property isClosing() As Boolean
        Get
            Return _isClosing
        End Get
    End Property

    ''' <summary>
    ''' Call the prep to purge all objects in this Page
    ''' </summary>
    Public Overridable Sub Close(Optional ByVal raiseClosingEvent As Boolean = True, Optional ByVal enqueueRDPControl As Boolean = True)
        ' A detach (enqueueRDPControl False) never sets _isClosed, so the same page can still be
        ' closed for real later. Only a full close disconnects the session and drops RDPRef.
        If _isClosed Then Return

        ' isClosing stays True after a successful close. Only a cancelled Closing event or
        ' UnClosePage resets it.
        _isClosing = True

        If enqueueRDPControl Then
             'Indecate that this page has deviated from its active state.
            _isClosed = True
        End If

         'Create the event args object to track any cancellation by the receiver of the closing events, then call the page Closing event.
        Dim e As TabCloseDetachEventArgs = New TabCloseDetachEventArgs(Me, Not enqueueRDPControl)

        If raiseClosingEvent Then RaiseEvent Closing(Me, e)
        If Not e.Cancel Then
            'Suspend and disconnect the underlying session.
            If enqueueRDPControl Then RDPRef?.SuspendTimersAndRDPAndDisconnect()
            ' Closed is raised before RDPRef is cleared, so its handlers can still reach the
            ' session. Clearing RDPRef through the property also unhooks every session event
            ' handler.
            RaiseEvent Closed(Me, e)
             'Free the resources for this instance so the underlying objects can be removed from memory.
            If enqueueRDPControl Then RDPRef = Nothing
        Else
             'Indecate that the close event has been cancelled meaning this page is still active.
            _isClosed = False
            _isClosing = False
        End If
    End Sub

    ''' <summary>
    ''' Only the flags are reset. If an earlier full close already cleared RDPRef, it is not
    ''' restored.
    ''' </summary>
    Public Sub UnClosePage()
        _isClosed = False
        _isClosing = False
    End Sub

    Public Property RDPRef As RDPControl
        Get
            Return _rdpRef
        End Get
        Set(value As RDPControl)

            ' Handlers are removed from the old control before the new one is hooked. This stops a
            ' replaced session from still driving this page, and assigning the same control again
            ' does not subscribe it twice.
            If _rdpRef IsNot Nothing Then
                RemoveHandler _rdpRef.CloseTabClicked, AddressOf RDP_CloseTabClicked
                RemoveHandler _rdpRef.SetFocusToMeNow, AddressOf RDP_SetFocusToMeNow
                RemoveHandler _rdpRef.ConnectionStateChanged, AddressOf RDP_ConnectionStateChanged
                RemoveHandler _rdpRef.TitleBarChanged, AddressOf RDP_TitleBarChanged
                RemoveHandler _rdpRef.RequestAppWindowSize, AddressOf RDP_RequestAppWindowSize
                RemoveHandler _rdpRef.TabColorHueChanged, AddressOf RDP_TabColorHueChanged
            End If

            _rdpRef = value
            If _rdpRef IsNot Nothing Then
                AddHandler _rdpRef.CloseTabClicked, AddressOf RDP_CloseTabClicked
                AddHandler _rdpRef.SetFocusToMeNow, AddressOf RDP_SetFocusToMeNow
                AddHandler _rdpRef.ConnectionStateChanged, AddressOf RDP_ConnectionStateChanged
                AddHandler _rdpRef.TitleBarChanged, AddressOf RDP_TitleBarChanged
                AddHandler _rdpRef.RequestAppWindowSize, AddressOf RDP_RequestAppWindowSize
                AddHandler _rdpRef.TabColorHueChanged, AddressOf RDP_TabColorHueChanged

                'Set our color hue based on the color hue selection of the RDP object tied to us.
                TabColorHue = _rdpRef.CurrentTabColorHue
            End If
        End Set
    End Property

    Public Property TabHitRectangle As Rectangle
        Get
            Return _tabHitRectangle
        End Get
        Set(value As Rectangle)
            _tabHitRectangle = value
        End Set
    End Property

    Public Property TabDragRectangle As Rectangle
        Get
            Return _tabDragRectangle
        End Get
        Set(value As Rectangle)
            _tabDragRectangle = value
        End Set
    End Property

    Public ReadOnly Property PageIcon As Icon
        Get
            ' Static locals in an instance member are kept per page instance. The cached icon is
            ' rebuilt only when the connection state changes or nothing is cached yet.
            Static lastConnectionState As Enums.RDPConnectionState = Nothing
            Static currentIcon As Icon = Nothing

             'See if we need to load in our master icon.
            If _rdpRef IsNot Nothing AndAlso (lastConnectionState <> _rdpRef.CurrentConnectionState OrElse currentIcon Is Nothing) Then
                 'Grab the icon from the RDPControl object tied to us.
                Select Case _rdpRef.CurrentConnectionState
                    Case Enums.RDPConnectionState.Connecting
                        currentIcon = DisplayProperties.NormalizeIconSize(_rdpRef.AnimatableConnectingIcon, _minTabHeight)
                    Case Enums.RDPConnectionState.Connected
                        currentIcon = DisplayProperties.NormalizeIconSize(_rdpRef.ConnectedIcon, _minTabHeight)
                    Case Else
                        currentIcon = DisplayProperties.NormalizeIconSize(_rdpRef.DisconnectedIcon, _minTabHeight)
                End Select
                lastConnectionState = _rdpRef.CurrentConnectionState
            End If

            ' With no session ever attached, currentIcon stays Nothing and the theme's blank icon
            ' is returned.
            If currentIcon IsNot Nothing Then
                Return currentIcon
            Else
                Return Themes.BlankIcon
            End If
        End Get
    End Property

    ''' <summary>
    ''' The exact-type checks mean subclasses of Panel or PageGroup do not match, and in that case
    ''' Nothing is returned.
    ''' </summary>
    Public ReadOnly Property MyParentPageGroup As PageGroup
        Get
             'Safely typecast our panels parent control into a PageGroup object so we can operate on it's properties without the overhead of individual try/catch statements.
            If Me.Parent IsNot Nothing AndAlso Me.Parent.GetType Is GetType(Panel) AndAlso
                    Me.Parent.Parent IsNot Nothing AndAlso Me.Parent.Parent.GetType Is GetType(PageGroup) Then
                 'The current parent is a PageGroup object contained in the current page group panel.
                Return DirectCast(Me.Parent.Parent, PageGroup)
            End If
             'If we fall through then we are a tab not attached to the pane.
            Return Nothing
        End Get
    End Property

    Public Property TabColorHue As Integer
        Get
            Return _tabColorHue
        End Get
        Set(value As Integer)
            'Do our best to insure that our hue value is none (-1) or from 0 to 359.
            If value < -1 Then
                ' Out-of-range hues are clamped, not wrapped. For example, -5 becomes -1 (no
                ' colour) and 400 becomes 359.
                _tabColorHue = -1
            ElseIf value > 359 Then
                _tabColorHue = 359
            Else
                _tabColorHue = value
            End If

             'Change the tab brush selection to reflect our Hue value.
            If _tabColorHue = -1 Then
                _tabColorNormal = Themes.ControlDark3
                _tabColorActive = Themes.ControlLight3
                _tabColorHover = Themes.ControlLight1
            Else
                ' All three colours share the hue and saturation and differ only in lightness:
                ' active is lightest, hover is in between, and normal is darkest.
                _tabColorNormal = Themes.HSLToColor(_tabColorHue, Themes.HSL_TAB_SATURATION, Themes.HSL_TAB_LIGHTNESS_NORMAL)
                _tabColorActive = Themes.HSLToColor(_tabColorHue, Themes.HSL_TAB_SATURATION, Themes.HSL_TAB_LIGHTNESS_ACTIVE)
                _tabColorHover = Themes.HSLToColor(_tabColorHue, Themes.HSL_TAB_SATURATION, Themes.HSL_TAB_LIGHTNESS_HOVER)
            End If
            ' New brushes are built and RedrawTabPanel is raised on every set, even when the hue
            ' is unchanged.
            If _tabBrushNormal IsNot Brushes.Black Then _tabBrushNormal.Dispose()
            If _tabBrushActive IsNot Brushes.Black Then _tabBrushActive.Dispose()
            If _tabBrushHover IsNot Brushes.Black Then _tabBrushHover.Dispose()
            _tabBrushNormal = New SolidBrush(_tabColorNormal)
            _tabBrushActive = New SolidBrush(_tabColorActive)
            _tabBrushHover = New SolidBrush(_tabColorHover)

             'Raise an event to redraw the tab panel since our tab color Hue changed.
            RaiseEvent RedrawTabPanel(Me, EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property TabColorNormal As Color
        Get
            Return _tabColorNormal
        End Get
    End Property

    Public ReadOnly Property TabColorActive As Color
        Get
            Return _tabColorActive
        End Get
    End Property

    Public ReadOnly Property TabColorHover As Color
        Get
            Return _tabColorHover
        End Get
    End Property

    Public ReadOnly Property TabBrushNormal As Brush
        Get
            Return _tabBrushNormal
        End Get
    End Property

    Public ReadOnly Property TabBrushActive As Brush
        Get
            Return _tabBrushActive
        End Get
    End Property

    Public ReadOnly Property TabBrushHover As Brush
        Get
            Return _tabBrushHover
        End Get
    End Property

    'We override the WndProc so we can detect when we get a mouse down and focus to the underlying RDP session.
    Protected Overrides Sub WndProc(ByRef m As Message)
        'Watch for a mouse activation or a child mouse down notification and pass focus to RDPControl child.
        Const WmParentNotify As Integer = &H210
        Const WmMouseActivate As Integer = &H21
        Const WmLButtonDown As Integer = &H201
        Const WmRButtonDown As Integer = &H204

        ' This reacts to a mouse activation, or to a child reporting a left or right button down
        ' through WM_PARENTNOTIFY. Message 7 below is WM_SETFOCUS.
        If m.Msg = WmMouseActivate OrElse (m.Msg = WmParentNotify AndAlso (m.WParam = CType(WmLButtonDown, IntPtr) OrElse m.WParam = CType(WmRButtonDown, IntPtr))) Then
            'Detect if our mouse is over the page when it detects a MouseDown or MouseActivate event.
            If Me.ClientRectangle.Contains(Me.PointToClient(MousePosition)) Then
                ' No focus request is raised when the session already holds input focus, or while
                ' the page is closing or closed.
                If _rdpRef IsNot Nothing AndAlso Not _rdpRef.IsInputFocusOnThisSession AndAlso Not _isClosing AndAlso Not _isClosed Then RaiseEvent FocusToThisPage(Me, EventArgs.Empty)
            End If
        ElseIf m.Msg = 7 AndAlso Not _isClosed Then
            'Detect when we get the focus.
            RaiseEvent PageReceivedFocus(Me, EventArgs.Empty)
        End If

        ' The base handler always runs, so these messages are only observed, never consumed.
        MyBase.WndProc(m)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Masking with KeyCode drops the modifiers, so Shift+Tab and Ctrl+Tab also count. The key
        ' is still passed on to the base handler.
        If (keyData And Keys.KeyCode) = Keys.Tab Then
            RaiseEvent PageReceivedFocus(Me, EventArgs.Empty)
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Mono asks every page of the window for an Alt shortcut, in turn from the focus, and the
    ''' first button that has it claims it, clicking only if shown: only the page that holds the
    ''' focus answers, so the shortcut acts on its own sheet.
    ''' </summary>
    Protected Overrides Function ProcessMnemonic(charCode As Char) As Boolean
        Return Me.ContainsFocus AndAlso MyBase.ProcessMnemonic(charCode)
    End Function

    ''' <summary>
    ''' Because we need to avoid setting focus to this control when
    ''' we are busy taking a screenshot, we need to create a private keyword sub
    ''' overload for the focus sub that doesn't do anything if we are screen shotting.
    ''' </summary>
    Public Overloads Sub Focus()
        ' This hides Control.Focus rather than overriding it, so code calling Focus through a
        ' Control reference bypasses the screenshot check.
        If _isScreenShotting Then Return
        MyBase.Focus()
    End Sub


    Public Sub RaiseSetFocusToMeEvent()
        ' Closed pages raise no focus request.
        If _isClosed Then Return
        RaiseEvent FocusToThisPage(Me, EventArgs.Empty)
    End Sub

    Public Sub RaiseOpenContextMenuEvent()
        RaiseEvent RequestOpenActiveTabContextMenu(Me, EventArgs.Empty)
    End Sub

    Public Sub RaiseOpenPaneContextMenuEvent()
        RaiseEvent RequestOpenActiveTabPaneContextMenu(Me, EventArgs.Empty)
    End Sub

    Public Sub SetMeAsActivePage()
        ' Closed pages cannot be made active.
        If _isClosed Then Return
        RaiseEvent SetThisPageAsActive(Me, EventArgs.Empty)
    End Sub

    Public ReadOnly Property CreationTimeStamp As Date
        Get
            Return _creationStamp
        End Get
    End Property

#Region "Keyboard shortcut handlers"
    Public Sub MoveToNextPage()
        RaiseEvent RequestMoveToNextPage(Me, EventArgs.Empty)
    End Sub
    Public Sub MoveToPreviousPage()
        RaiseEvent RequestMoveToPreviousPage(Me, EventArgs.Empty)
    End Sub

    Public Sub MoveToNextPageGroup()
        RaiseEvent RequestMoveToNextPageGroup(Me, EventArgs.Empty)
    End Sub
    Public Sub MoveToPreviousPageGroup()
        RaiseEvent RequestMoveToPreviousPageGroup(Me, EventArgs.Empty)
    End Sub
#End Region

    Public Function GetPageGroupSize() As Size
        ' When there is no session, a fixed 10 by 10 size is returned.
        If _rdpRef IsNot Nothing Then Return _rdpRef.GetConnectionWindowSize() Else Return New Size(10, 10)
    End Function

    Public Function GetStatusBarHeight() As Integer
        If _rdpRef IsNot Nothing Then Return _rdpRef.GetStatusBarHeight() Else Return 0
    End Function

    Public Property TerminalVisibility As Boolean
        Get
            If _rdpRef IsNot Nothing Then Return _rdpRef.TerminalVisibility Else Return False
        End Get
        Set(value As Boolean)
            If _rdpRef IsNot Nothing Then _rdpRef.TerminalVisibility = value
        End Set
    End Property

    Public Property PrepareForScreenShot As Boolean
        Get
            Return _isScreenShotting
        End Get
        Set(value As Boolean)
            'Set the internal state.
            If _rdpRef IsNot Nothing Then
                ' These session flags are set before _isClosing-free state is recorded. The
                ' session is set to hide its status bar, show a scaled view and refuse focus for
                ' the whole screenshot.
                _rdpRef.ForceStatusBarInvisible = value
                _rdpRef.ForceScaledView = value
                _rdpRef.AllowedToFocus = Not value
            End If
            _isScreenShotting = value
        End Set
    End Property

    '                        Code handlers to pass requests to pane.                       '
    Private Sub RDP_RequestAppWindowSize(sender As Object, e As RDPControlEventArgs_RequestAppWindowSize)
        ' The original sender, the RDPControl, is passed on rather than this page.
        RaiseEvent RequestAppWindowSize(sender, e)
    End Sub

    Private Sub RDP_CloseTabClicked(sender As Object, e As EventArgs)
        ' The session's close button always performs a full close, raising Closing and
        ' disconnecting the session.
        Close(True, True)
    End Sub

    Private Sub RDP_SetFocusToMeNow(sender As Object, e As EventArgs)
        'Instruct the pane to focus us as the active page.
        RaiseEvent SetThisPageAsActive(Me, EventArgs.Empty)

        'Instruct the RDPControl to request that the input focus be given to itself.
        RaiseEvent FocusToThisPage(Me, EventArgs.Empty)
    End Sub

    Private Sub RDP_ConnectionStateChanged(sender As Object, e As RDPControlEventArgs_ConnectionStateChanged)
        RaiseEvent RedrawTabPanel(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Changing Name here can change this page's sort position under CompareTo.
    ''' </summary>
    Private Sub RDP_TitleBarChanged(sender As Object, e As RDPControlEventArgs_TitleBarChanged)
        'Update the page's name with the current connection's name.
        MyBase.Name = e.TitleBarText
        RaiseEvent RedrawTabPanel(Me, EventArgs.Empty)
    End Sub

    Private Sub RDP_TabColorHueChanged(sender As Object, e As RDPControlEventArgs_TabColorHueChanged)
        'Update our Hue selection.
        TabColorHue = e.Hue
    End Sub

    '                        Page to next/previous navigation.                       '
#Region "Next/Previous Implementations"

    Public Overloads Function CompareTo(other As Page) As Integer Implements IComparable(Of Page).CompareTo
        ' Pages are ordered by name first. Equal names fall back to creation time, oldest first,
        ' and a result of 0 needs both the name and the stamp to match.
        Dim result As Integer = Me.Name.CompareTo(other.Name)
        If result = 0 Then
            Return Me.CreationTimeStamp.CompareTo(other.CreationTimeStamp)
        Else
            Return result
        End If
    End Function

#End Region

End Class
