''' <summary>
''' Holds the layout, look and mouse-tracking state of one item drawn by a Multilabel. Its bounds
''' are Rectangle, 32×32 at the origin by default, and only Location and Size change them. Most
''' setters raise Invalidate with the current Rectangle and a flag, which is True for layout,
''' alignment, border and type changes and False for content, colour and state changes. Name,
''' DrawBorderHover and the two LastMouse properties raise nothing. Setting Enabled, Visible or
''' IsButton to a new value clears the press and hover tracking. BringToFront and SendToBack only
''' raise events, so listeners do any reordering.
''' </summary>
Public Class MultilabelItem

    Private _name As String = ""
    Private _image As Bitmap = Nothing
    Private _text As String = ""
    Private _font As Font = New Font(FontFamily.GenericSansSerif, 8.25F, FontStyle.Regular)
    Private _align As ContentAlignment = ContentAlignment.TopLeft
    Private _enabled As Boolean = True
    Private _visible As Boolean = True
    Private _drawBorder As Boolean = True
    Private _drawBorderHover As Boolean = False
    Private _isButton As Boolean = False
    Private _type As LabelType = LabelType.Text
    Private _foreColor As Color = SystemColors.WindowText
    Private _foreColor2 As Color = SystemColors.WindowText
    Private _disabledTextColor As Color = SystemColors.GrayText
    Private _backColor As Color = Color.Transparent
    Private _backColorLight As Color = Color.Transparent
    Private _backColorDark As Color = Color.Transparent
    Private _rectangle As Rectangle = New Rectangle(0, 0, 32, 32)
    Private _lastMouseState As MouseState = MouseState.None
    Private _lastMouseHovering As Boolean = False

    Public Enum LabelType
        Text = 0
        Image = 1
        Rectangle = 2
        WaitCircle = 3
    End Enum

    Public Enum MouseState
        None = 0
        LeftDown = 1
        RightDown = 2
    End Enum


    'INVALIDATE CALLBACK EVENT
    Public Event Invalidate(sender As Object, e As Invalidate_EventArgs)
    Public Event BringThisItemToFront(sender As Object, e As EventArgs)
    Public Event SendThisItemToBack(sender As Object, e As EventArgs)


    Public Sub New()

    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property Image() As Bitmap
        Get
            Return _image
        End Get
        Set(value As Bitmap)
            _image = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property


    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property


    Public Property Location() As Point
        Get
            Return _rectangle.Location
        End Get
        Set(value As Point)
            _rectangle.Location = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, True))
        End Set
    End Property

    Public Property Size() As Size
        Get
            Return _rectangle.Size
        End Get
        Set(value As Size)
            _rectangle.Size = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, True))
        End Set
    End Property

    Public ReadOnly Property Rectangle() As Rectangle
        Get
            Return _rectangle
        End Get
    End Property

    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(ByVal value As Font)
            _font = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property Align() As ContentAlignment
        Get
            Return _align
        End Get
        Set(ByVal value As ContentAlignment)
            _align = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, True))
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            If value <> _enabled Then
                _enabled = value
                _lastMouseState = MouseState.None
                _lastMouseHovering = False
            End If
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            If value <> _visible Then
                _visible = value
                _lastMouseState = MouseState.None
                _lastMouseHovering = False
            End If
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property DrawBorder() As Boolean
        Get
            Return _drawBorder
        End Get
        Set(ByVal value As Boolean)
            ' Like the text, colour and font setters, this raises Invalidate, of the whole control,
            ' since the border's right and bottom lines fall just outside Rectangle.
            _drawBorder = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, True))
        End Set
    End Property

    Public Property DrawBorderHover() As Boolean
        Get
            Return _drawBorderHover
        End Get
        Set(ByVal value As Boolean)
            _drawBorderHover = value
        End Set
    End Property

    Public Property IsButton() As Boolean
        Get
            Return _isButton
        End Get
        Set(ByVal value As Boolean)
            If value <> _isButton Then
                _isButton = value
                _lastMouseState = MouseState.None
                _lastMouseHovering = False
            End If
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property Type() As LabelType
        Get
            Return _type
        End Get
        Set(ByVal value As LabelType)
            _type = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, True))
        End Set
    End Property

    Public Property ForeColor() As Color
        Get
            Return _foreColor
        End Get
        Set(ByVal value As Color)
            _foreColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property ForeColor2() As Color
        Get
            Return _foreColor2
        End Get
        Set(ByVal value As Color)
            _foreColor2 = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property DisabledTextColor() As Color
        Get
            Return _disabledTextColor
        End Get
        Set(ByVal value As Color)
            _disabledTextColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property BackColor() As Color
        Get
            Return _backColor
        End Get
        Set(ByVal value As Color)
            _backColor = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property BackColorLight() As Color
        Get
            Return _backColorLight
        End Get
        Set(ByVal value As Color)
            _backColorLight = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property BackColorDark() As Color
        Get
            Return _backColorDark
        End Get
        Set(ByVal value As Color)
            _backColorDark = value
            RaiseEvent Invalidate(Me, New Invalidate_EventArgs(Rectangle, False))
        End Set
    End Property

    Public Property LastMouseState() As MouseState
        Get
            Return _lastMouseState
        End Get
        Set(ByVal value As MouseState)
            _lastMouseState = value
        End Set
    End Property

    Public Property LastMouseHovering() As Boolean
        Get
            Return _lastMouseHovering
        End Get
        Set(ByVal value As Boolean)
            _lastMouseHovering = value
        End Set
    End Property

    Public Sub BringToFront()
        RaiseEvent BringThisItemToFront(Me, EventArgs.Empty)
    End Sub

    Public Sub SendToBack()
        RaiseEvent SendThisItemToBack(Me, EventArgs.Empty)
    End Sub

End Class
