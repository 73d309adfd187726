''' <summary>
''' Hosts a two-sided button bar that shows connection details on the left and action buttons on the
''' right, and it resizes itself to its own height. The constructor and every size change call
''' ResetHeights, which picks an icon size from the left panel's height, reloads every button image
''' from resources at that size, squares the right-hand buttons and sizes that panel to fit them,
''' and builds a left font scaled from the bar's height. Clicks on the inner buttons are re-raised
''' as the bar's own events with the bar as sender. Pass-through properties let a host set the
''' left-side texts and the right-side enabled states without touching the inner buttons.
''' </summary>
Public Class ConnectionStatusBar

    ''' <summary>
    ''' Height at which the layout was last rebuilt; the initial -1 never equals a real height, so
    ''' the first call with a positive height always rebuilds.
    ''' </summary>
    Private _lastHeight As Integer = -1

    ''' <summary>
    ''' Font shared by the left-side buttons, created on each rebuild.
    ''' </summary>
    Private _leftFont As Drawing.Font

    ''' <summary>
    ''' Disposes the button's previous image, then draws the resource icon at iconSize square and
    ''' returns it as a new bitmap; the icon passed in is disposed by the Using block, so each call
    ''' needs a fresh icon from the resources.
    ''' </summary>
    Private Shared Function SwapIcon(ByVal old As System.Drawing.Image, ByVal icon As System.Drawing.Icon, ByVal iconSize As Integer) As System.Drawing.Bitmap
        If old IsNot Nothing Then old.Dispose()
        Using icon
            Using sized As New System.Drawing.Icon(icon, New System.Drawing.Size(iconSize, iconSize))
                Return sized.ToBitmap
            End Using
        End Using
    End Function

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent because it reads and resizes the designer-created panels
        ' and buttons.
        ResetHeights()
    End Sub

    Private Sub ResetHeights()

        ' Skips the rebuild when the height is unchanged, so repeated size events that only change
        ' the width do not reload images and fonts, and when the height is zero, as it is for a
        ' minimised or not-yet-laid-out control.
        If _lastHeight <> Me.Height AndAlso Me.Height > 0 Then
            Dim iconSize As Integer = 16
            Dim LeftPanelHeight = FlowLayoutPanelLeft.Height
            ' Picks the largest of 48, 32, 24 or 16 that does not exceed the left panel's height.
            ' For example, a 30-pixel panel gives 24 and a 20-pixel panel falls through to the
            ' default 16.
            If LeftPanelHeight >= 48 Then
                iconSize = 48
            ElseIf LeftPanelHeight >= 32 Then
                iconSize = 32
            ElseIf LeftPanelHeight >= 24 Then
                iconSize = 24
            End If

            ButtonConnectionStatus.Image = SwapIcon(ButtonConnectionStatus.Image, My.Resources.M_DropDownMenu, iconSize)
            ButtonAddFavorite.Image = SwapIcon(ButtonAddFavorite.Image, My.Resources.M_AddFavorite, iconSize)
            ButtonHistory.Image = SwapIcon(ButtonHistory.Image, My.Resources.M_History, iconSize)
            ButtonScreenshot.Image = SwapIcon(ButtonScreenshot.Image, My.Resources.M_ScreenCapture, iconSize)
            ButtonScreenshotRegion.Image = SwapIcon(ButtonScreenshotRegion.Image, My.Resources.M_ScreenCaptureRegion, iconSize)
            ButtonReconnect.Image = SwapIcon(ButtonReconnect.Image, My.Resources.M_Reconnect, iconSize)
            ButtonDisconnect.Image = SwapIcon(ButtonDisconnect.Image, My.Resources.M_Disconnect, iconSize)
            ButtonClose.Image = SwapIcon(ButtonClose.Image, My.Resources.M_CloseTab, iconSize)

            ' The gray variants are rebuilt at the same size, so a button looks the same size
            ' whether it is drawn enabled or gray. ButtonConnectionStatus and ButtonClose get no
            ' gray image here.
            ButtonAddFavorite.ImageGray = SwapIcon(ButtonAddFavorite.ImageGray, My.Resources.M_AddFavorite_Gray, iconSize)
            ButtonHistory.ImageGray = SwapIcon(ButtonHistory.ImageGray, My.Resources.M_History_Gray, iconSize)
            ButtonScreenshot.ImageGray = SwapIcon(ButtonScreenshot.ImageGray, My.Resources.M_ScreenCapture_Gray, iconSize)
            ButtonScreenshotRegion.ImageGray = SwapIcon(ButtonScreenshotRegion.ImageGray, My.Resources.M_ScreenCaptureRegion_Gray, iconSize)
            ButtonReconnect.ImageGray = SwapIcon(ButtonReconnect.ImageGray, My.Resources.M_Reconnect_Gray, iconSize)
            ButtonDisconnect.ImageGray = SwapIcon(ButtonDisconnect.ImageGray, My.Resources.M_Disconnect_Gray, iconSize)


            Dim rightSideWidth As Integer = 0

            ' Uses Segoe UI when it is installed, matched by exact name, and falls back to the
            ' generic sans-serif family otherwise.
            Dim fontfamily As Drawing.FontFamily = Drawing.FontFamily.GenericSansSerif
            For Each t As Drawing.FontFamily In Drawing.FontFamily.Families
                If String.Equals(t.Name, "Segoe UI") Then
                    fontfamily = t
                    Exit For
                End If
            Next

            ' Every control is stretched to the panel height, but only controls whose exact type
            ' is AvianButton are made square and counted toward the width. For example, a 30-pixel
            ' panel with four such buttons ends 120 pixels wide.
            For Each ctrl As Control In FlowLayoutPanelRight.Controls
                ctrl.Height = FlowLayoutPanelRight.Height
                ' The comparison is on the exact runtime type, so a subclass of AvianButton is
                ' neither squared nor counted.
                If ctrl.GetType = GetType(Controls.AvianButton) Then
                    Dim btn As Controls.AvianButton = ctrl
                    btn.Width = btn.Height
                    rightSideWidth += btn.Width
                End If
            Next
            FlowLayoutPanelRight.Width = rightSideWidth

            ' Scales a 12-pixel font from a base bar height of 22. A 33-pixel bar gives 33 / 22 =
            ' 1.5 and 18 pixels. A 27-pixel bar gives about 1.227, then 14.73, which rounds to 15.
            Dim fraction As Single = MyBase.Height / 22.0F
            Dim charHeight As Single = 12 * fraction
            charHeight = Math.Round(charHeight, 0, MidpointRounding.AwayFromZero)

            ' The old font is held and disposed only after every left button has switched to the
            ' new one, so no button is left pointing at a disposed font.
            Dim oldFont As Drawing.Font = _leftFont
            _leftFont = New Drawing.Font(fontfamily, charHeight, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
            For Each ctrl As Control In FlowLayoutPanelLeft.Controls
                ctrl.Height = FlowLayoutPanelLeft.Height
                If ctrl.GetType = GetType(Controls.AvianButton) Then
                    Dim btn As Controls.AvianButton = ctrl
                    btn.Font = _leftFont
                End If
            Next
            If oldFont IsNot Nothing Then oldFont.Dispose()
            ' Records the height only once the rebuild has finished, which is what the guard above
            ' compares against.
            _lastHeight = Me.Height

            ' Forces a repaint so the new images and font appear without waiting for another paint
            ' trigger.
            Me.Invalidate()

        End If

    End Sub

    Protected Overrides Sub OnSizeChanged(e As System.EventArgs)
        ' The base call runs first so SizeChanged subscribers are notified before the layout is
        ' rebuilt for the new height.
        MyBase.OnSizeChanged(e)
        ResetHeights()

    End Sub

    ''' <summary>
    ''' Reacts on mouse-down rather than on a click, and only to the left button, so a menu can open
    ''' as soon as the button is pressed. MenuPosition gives the screen point for such a menu.
    ''' </summary>
    Private Sub ButtonConnectionStatus_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonConnectionStatus.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            RaiseEvent ButtonConnectionMenuClicked(Me, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub ButtonAddFavorite_ButtonClicked(sender As System.Object, e As System.EventArgs) Handles ButtonAddFavorite.ButtonClicked
        ' Each handler in this group re-raises the inner button's event with the bar as sender, so
        ' subscribers never see the inner button.
        RaiseEvent ButtonAddFavoriteClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub ButtonHistory_ButtonClicked(sender As System.Object, e As System.EventArgs) Handles ButtonHistory.ButtonClicked
        RaiseEvent ButtonHistoryClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub ButtonScreenshot_ButtonClicked(sender As System.Object, e As System.EventArgs) Handles ButtonScreenshot.ButtonClicked
        RaiseEvent ButtonScreenshotClicked(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The screenshot buttons also forward right-clicks as separate events, which lets a host offer
    ''' a second action on the same button.
    ''' </summary>
    Private Sub ButtonScreenshot_ButtonRightClicked(sender As System.Object, e As System.EventArgs) Handles ButtonScreenshot.ButtonRightClicked
        RaiseEvent ButtonScreenshotRightClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub ButtonScreenshotRegion_ButtonClicked(sender As System.Object, e As System.EventArgs) Handles ButtonScreenshotRegion.ButtonClicked
        RaiseEvent ButtonScreenshotRegionClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub ButtonScreenshotRegion_ButtonRightClicked(sender As System.Object, e As System.EventArgs) Handles ButtonScreenshotRegion.ButtonRightClicked
        RaiseEvent ButtonScreenshotRegionRightClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub ButtonReconnect_ButtonClicked(sender As System.Object, e As System.EventArgs) Handles ButtonReconnect.ButtonClicked
        RaiseEvent ButtonReconnectClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub ButtonDisconnect_ButtonClicked(sender As System.Object, e As System.EventArgs) Handles ButtonDisconnect.ButtonClicked
        RaiseEvent ButtonDisconnectClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub ButtonClose_ButtonClicked(sender As System.Object, e As System.EventArgs) Handles ButtonClose.ButtonClicked
        RaiseEvent ButtonCloseClicked(Me, EventArgs.Empty)
    End Sub

#Region "Left Buttons and Misc Info"

    ''' <summary>
    ''' The properties in this region only read and write the LeftText of the matching left-side
    ''' button and store nothing of their own.
    ''' </summary>
    Public Property ConnectionMenuText() As String
        Get
            Return ButtonConnectionStatus.LeftText
        End Get
        Set(ByVal value As String)
            ButtonConnectionStatus.LeftText = value
        End Set
    End Property

    Public Property ConnectionTimerText() As String
        Get
            Return ButtonClock.LeftText
        End Get
        Set(ByVal value As String)
            ButtonClock.LeftText = value
        End Set
    End Property

    Public Property ConnectionResolutionText() As String
        Get
            Return ButtonResolution.LeftText
        End Get
        Set(ByVal value As String)
            ButtonResolution.LeftText = value
        End Set
    End Property

    Public Property ConnectionSecurityText() As String
        Get
            Return ButtonSecurity.LeftText
        End Get
        Set(ByVal value As String)
            ButtonSecurity.LeftText = value
        End Set
    End Property

    Public Property ConnectionSharedResourcesText() As String
        Get
            Return ButtonShared.LeftText
        End Get
        Set(ByVal value As String)
            ButtonShared.LeftText = value
        End Set
    End Property

    Public Property ConnectionNotesText() As String
        Get
            Return ButtonNotes.LeftText
        End Get
        Set(ByVal value As String)
            ButtonNotes.LeftText = value
        End Set
    End Property

#End Region

#Region "Right Buttons"

    ''' <summary>
    ''' The properties in this region forward directly to the Enabled state of the matching
    ''' right-side button.
    ''' </summary>
    Public Property RightButtonAddFavoriteEnabled() As Boolean
        Get
            Return ButtonAddFavorite.Enabled
        End Get
        Set(ByVal value As Boolean)
            ButtonAddFavorite.Enabled = value
        End Set
    End Property

    Public Property RightButtonHistoryEnabled() As Boolean
        Get
            Return ButtonHistory.Enabled
        End Get
        Set(ByVal value As Boolean)
            ButtonHistory.Enabled = value
        End Set
    End Property

    Public Property RightButtonScreenshotEnabled() As Boolean
        Get
            Return ButtonScreenshot.Enabled
        End Get
        Set(ByVal value As Boolean)
            ButtonScreenshot.Enabled = value
        End Set
    End Property

    Public Property RightButtonScreenshotRegionEnabled() As Boolean
        Get
            Return ButtonScreenshotRegion.Enabled
        End Get
        Set(ByVal value As Boolean)
            ButtonScreenshotRegion.Enabled = value
        End Set
    End Property

    Public Property RightButtonReconnectEnabled() As Boolean
        Get
            Return ButtonReconnect.Enabled
        End Get
        Set(ByVal value As Boolean)
            ButtonReconnect.Enabled = value
        End Set
    End Property

    Public Property RightButtonDisconnectEnabled() As Boolean
        Get
            Return ButtonDisconnect.Enabled
        End Get
        Set(ByVal value As Boolean)
            ButtonDisconnect.Enabled = value
        End Set
    End Property

    Public Property RightButtonCloseEnabeld() As Boolean
        Get
            Return ButtonClose.Enabled
        End Get
        Set(ByVal value As Boolean)
            ButtonClose.Enabled = value
        End Set
    End Property

#End Region

#Region "Button Events"

    ''' <summary>
    ''' Raised from mouse-down rather than from the button's click event, unlike the events below
    ''' it.
    ''' </summary>
    Public Event ButtonConnectionMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ButtonAddFavoriteClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ButtonHistoryClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ButtonScreenshotClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ButtonScreenshotRightClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ButtonScreenshotRegionClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ButtonScreenshotRegionRightClicked(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ButtonReconnectClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ButtonDisconnectClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ButtonCloseClicked(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

    Public ReadOnly Property MenuPosition() As Drawing.Point
        Get
            ' Converts the bottom-left corner of ButtonConnectionStatus from this control's client
            ' coordinates to screen coordinates, so a menu placed there opens just below that
            ' button.
            Return PointToScreen(New Drawing.Point(ButtonConnectionStatus.Left, ButtonConnectionStatus.Top + ButtonConnectionStatus.Height))
        End Get

    End Property

End Class
