' Holds the content, colours, state and optional context menu for one status-bar entry, and tells
' its owner through the Invalidate event when a visual setting changes. Content and appearance
' setters, and the menu's Closed handler, raise Invalidate. HitRectangle, DrawnRectangle,
' HotTrack, LastMouseState, ShowSeperatorBar, IsMenu, Menu and Name only store values for the
' caller. Menu is held WithEvents, so its Opened and Closed events keep IsMenuOpen and the close
' timestamp current, and HowLongAgoWasMenuClosed turns that timestamp into elapsed time.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class StatusBarItem

    ''' <summary>
    ''' Signature of the Invalidate event; every raise in this class passes the item itself as
    ''' sender and a new Invalidate_EventArgs.
    ''' </summary>
    Public Delegate Sub InvalidateEventHandler(sender As Object, e As Invalidate_EventArgs)
    ''' <summary>
    ''' Mouse button held over the item; None is the default, and Enabled and Visible reset the
    ''' stored state to None when they change.
    ''' </summary>
    Public Enum MouseState
        None
        LeftDown
        RightDown
    End Enum

    Public Enum StatusItemType
        Text = 1
        Image = 2
        ImageAndText = 3
    End Enum

    Public Enum VerticalAlign
        Top = 0
        Middle = 1
        Bottom = 2
    End Enum

    Private _name As String = ""

    Private _image As Bitmap = Nothing
    Private _imageLight As Bitmap = Nothing
    Private _imageDark As Bitmap = Nothing
    Private _imageDisabled As Bitmap = Nothing
    Private _text As String = ""
    Private _verticalAlignment As VerticalAlign = VerticalAlign.Middle

    ''' <summary>
    ''' Each item constructs its own 8.25-point regular generic sans-serif Font as the default.
    ''' </summary>
    Private _font As Font = New Font(FontFamily.GenericSansSerif, CSng(8.25), FontStyle.Regular)
    Private _enabled As Boolean = True

    Private _visible As Boolean = True
    Private _type As StatusItemType = StatusItemType.Text

    Private _foreColor As Color = SystemColors.WindowText
    Private _disabledTextColor As Color = SystemColors.GrayText
    Private _hotTrackForeColor As Color = SystemColors.HotTrack

    ''' <summary>
    ''' All three back colours default to Transparent, while the fore colours start from the system
    ''' WindowText, GrayText and HotTrack colours.
    ''' </summary>
    Private _backColor As Color = Color.Transparent
    Private _hotTrackBackColor As Color = Color.Transparent
    Private _mouseDownBackColor As Color = Color.Transparent

    ''' <summary>
    ''' Declared WithEvents, so assigning a new strip through Menu moves the Opened and Closed
    ''' handlers below from the old strip to the new one; with Nothing, no handlers are attached.
    ''' </summary>
    Private WithEvents _menu As ContextMenuStrip = Nothing
    Private _isMenu As Boolean = False
    Private _isMenuOpen As Boolean = False
    ''' <summary>
    ''' Date.MinValue means no Closed event since the menu was assigned; Menu resets it and
    ''' Menu_Closed stamps it.
    ''' </summary>
    Private _menuClosedAt As Date = Date.MinValue

    Private _hitRectangle As Rectangle = Rectangle.Empty
    Private _drawnRectangle As Rectangle = Rectangle.Empty
    Private _hotTrack As Boolean = False

    ''' <summary>
    ''' Written from outside through LastMouseState; Enabled and Visible force it back to None only
    ''' when their value actually changes.
    ''' </summary>
    Private _lastMouseState As MouseState = MouseState.None

    Private _showSeperatorBar As Boolean = True

    Private Sub Menu_Opened(sender As Object, e As EventArgs) Handles _menu.Opened
        _isMenuOpen = True
    End Sub

    ''' <summary>
    ''' The close time is stamped before Invalidate is raised, so a handler that repaints already
    ''' sees IsMenuOpen as False and a near-zero HowLongAgoWasMenuClosed.
    ''' </summary>
    Private Sub Menu_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles _menu.Closed
        _isMenuOpen = False
        _menuClosedAt = Date.Now

        RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
    End Sub

    ''' <summary>
    ''' Raised by content and appearance setters and by the menu closing; with no subscriber,
    ''' RaiseEvent does nothing.
    ''' </summary>
    Public Event Invalidate As InvalidateEventHandler

    Public Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property Image As Bitmap
        Get
            Return _image
        End Get
        Set(value As Bitmap)
            _image = value
            ' Raised on every assignment, even one that repeats the current bitmap; the same holds
            ' for each content and colour setter below.
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property ImageLight As Bitmap
        Get
            Return _imageLight
        End Get
        Set(value As Bitmap)
            _imageLight = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property ImageDisabled As Bitmap
        Get
            Return _imageDisabled
        End Get
        Set(value As Bitmap)
            _imageDisabled = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property ImageDark As Bitmap
        Get
            Return _imageDark
        End Get
        Set(value As Bitmap)
            _imageDark = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public WriteOnly Property ImageAsIcon As Icon
        Set(value As Icon)
            ' Converts the icon and goes through the Image setter, so Invalidate fires once;
            ' passing Nothing throws because ToBitmap is called on it.
            Image = value.ToBitmap()
        End Set
    End Property

    Public WriteOnly Property ImageLightAsIcon As Icon
        Set(value As Icon)
            ImageLight = value.ToBitmap()
        End Set
    End Property

    Public WriteOnly Property ImageDarkAsIcon As Icon
        Set(value As Icon)
            ImageDark = value.ToBitmap()
        End Set
    End Property

    Public Property Text As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property VerticalAlignment As VerticalAlign
        Get
            Return _verticalAlignment
        End Get
        Set(value As VerticalAlign)
            _verticalAlignment = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property Font As Font
        Get
            Return _font
        End Get
        Set(value As Font)
            _font = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return _enabled
        End Get
        Set(value As Boolean)
            ' The mouse state is cleared only on a real change, e.g. True to False, but Invalidate
            ' below is raised even when the value is unchanged.
            If (value <> _enabled) Then
                _lastMouseState = MouseState.None
                _enabled = value
            End If

            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            If (value <> _visible) Then
                _lastMouseState = MouseState.None
                _visible = value
            End If

            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property Type As StatusItemType
        Get
            Return _type
        End Get
        Set(value As StatusItemType)
            _type = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return _foreColor
        End Get
        Set(value As Color)
            _foreColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property DisabledTextColor As Color
        Get
            Return _disabledTextColor
        End Get
        Set(value As Color)
            _disabledTextColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property HotTrackForeColor As Color
        Get
            Return _hotTrackForeColor
        End Get
        Set(value As Color)
            _hotTrackForeColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property BackColor As Color
        Get
            Return _backColor
        End Get
        Set(value As Color)
            _backColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property HotTrackBackColor As Color
        Get
            Return _hotTrackBackColor
        End Get
        Set(value As Color)
            _hotTrackBackColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property MouseDownBackColor As Color
        Get
            Return _mouseDownBackColor
        End Get
        Set(value As Color)
            _mouseDownBackColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs)
        End Set
    End Property

    Public Property Menu As ContextMenuStrip
        Get
            Return _menu
        End Get
        Set(value As ContextMenuStrip)
            ' Resetting both fields makes the new menu start as closed and never closed before;
            ' unlike the appearance setters, this raises no Invalidate.
            _isMenuOpen = False
            _menuClosedAt = Date.MinValue
            _menu = value
        End Set
    End Property

    ''' <summary>
    ''' Elapsed time since the last Closed event; while the stamp is Date.MinValue the result spans
    ''' from year 1 to now, so any closed-within-N-ms test on it is false.
    ''' </summary>
    Public ReadOnly Property HowLongAgoWasMenuClosed As TimeSpan
        Get
            Return DateTime.Now.Subtract(_menuClosedAt)
        End Get
    End Property

    ''' <summary>
    ''' Plain flag kept apart from Menu; setting it needs no menu and raises no Invalidate.
    ''' </summary>
    Public Property IsMenu As Boolean
        Get
            Return _isMenu
        End Get
        Set(value As Boolean)
            _isMenu = value
        End Set
    End Property

    Public ReadOnly Property IsMenuOpen As Boolean
        Get
            Return _isMenuOpen
        End Get
    End Property

    ''' <summary>
    ''' This and the next four properties only store values and raise no Invalidate, so a caller
    ''' that changes them must trigger any repaint itself.
    ''' </summary>
    Public Property HitRectangle As Rectangle
        Get
            Return _hitRectangle
        End Get
        Set(value As Rectangle)
            _hitRectangle = value
        End Set
    End Property

    Public Property DrawnRectangle As Rectangle
        Get
            Return _drawnRectangle
        End Get
        Set(value As Rectangle)
            _drawnRectangle = value
        End Set
    End Property

    Public Property HotTrack As Boolean
        Get
            Return _hotTrack
        End Get
        Set(value As Boolean)
            _hotTrack = value
        End Set
    End Property

    Public Property LastMouseState As MouseState
        Get
            Return _lastMouseState
        End Get
        Set(value As MouseState)
            _lastMouseState = value
        End Set
    End Property

    Public Property ShowSeperatorBar As Boolean
        Get
            Return _showSeperatorBar
        End Get
        Set(value As Boolean)
            _showSeperatorBar = value
        End Set
    End Property

End Class
