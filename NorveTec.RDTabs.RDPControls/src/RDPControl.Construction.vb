Option Explicit On
Option Infer Off
Imports AxMSTSCLib
Imports NorveTec.RDTabs.ConnectionProperties
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports RDCIGRNLib
Imports System.Drawing.Printing
Imports NorveTec.RDTabs.AppSettings
Imports System.Drawing
Imports Microsoft.Win32
Imports NorveTec.RDTabs.Display
Imports NorveTec.RDTabs.ConnectionProperties.Enums
Imports System.Security.Permissions


Partial Public Class RDPControl

    Inherits UserControl
    Implements NorveTec.RDTabs.Protocol.IGenericTerminalProtocol

#Region ":: NEW OBJECT METHODS ::"


    ''' <summary>
    ''' Lays out the connect panel and menu icons for the current DPI, then loads the newest
    ''' Remote Desktop control that passes its probes. DoNotInitializeRDPControl skips the
    ''' control entirely. rdpType picks the version to try first.
    ''' </summary>
    Public Sub New(ByVal DoNotInitializeRDPControl As Boolean, Optional ByVal rdpType As RDPVersionType = CType(Nothing, RDPVersionType))

        ' Every step appends a line here. The text is attached to the exception thrown at the
        ' end if construction fails, so it shows how far construction got.
        Dim breadcrumbs As New DebugLog.ExceptionLogBuilder

        Try

            breadcrumbs.AppendLine("RDPControl.New: METHOD ENTERED.")

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            breadcrumbs.AppendLine("RDPControl.New: Forms designer components initialized.")

            ' Add any initialization after the InitializeComponent() call.
            Me.SuspendLayout()

            'We need to set a size of the multilabel
            Dim PanelWidth As Integer = CInt(520 * DisplayProperties.DPIScaleFactorX)

            'We need to set the distance that is left to the landscape (vertical)
            Dim TopOfTerminalPanel As Integer = 0
            ' One pixel of padding is used on each side of the panel items, and it is not
            ' scaled.
            Dim PanelPadding As Integer = 1

            ' Both title items are inset by PanelPadding on each side. At a scale of 1.25,
            ' PanelWidth is 650, so the title is 648 wide and 30 high.
            MultilabelConnectTo.Items("TitleBG").Size = New Size(PanelWidth - (PanelPadding * 2), CInt(24 * DisplayProperties.DPIScaleFactorY))
            'We want some space on the left side
            MultilabelConnectTo.Items("TitleBG").Location = New Point(PanelPadding, 0)
            'We need to set the size of the multititle
            MultilabelConnectTo.Items("Title").Size = New Size(PanelWidth - (PanelPadding * 2), CInt(24 * DisplayProperties.DPIScaleFactorY))
            'We want some space on the left side
            MultilabelConnectTo.Items("Title").Location = New Point(PanelPadding, CInt(2 * DisplayProperties.DPIScaleFactorY))
            'We need to set the icon (if necessary) of the status icon (x) and set size. Same approach as protocol icon. Must be square, meaning it can never exceed the DPIScaleFactorX (as it is 16 pixels square currently = 16x1.0, 20x1.25, 24x1.5, etc).
            Dim MultilabelErrorIconSize As Size = DisplayProperties.DPIScaledNormalizedSize(MultilabelConnectTo.Items("TitleBG").Size.Height, MultilabelConnectTo.Items("TitleBG").Size.Height) 'Disallow smaller size here
            'Set the icon
            MultilabelConnectTo.Items("ErrorIcon").Image = New Icon(My.Resources.M_ErrorIcon, MultilabelErrorIconSize).ToBitmap()
            'Set the location
            MultilabelConnectTo.Items("ErrorIcon").Location = New Point(CInt(2 * DisplayProperties.DPIScaleFactorX), CInt((MultilabelConnectTo.Items("TitleBG").Size.Height - MultilabelErrorIconSize.Height) / 2)) '2 pixels to the right
            ' The icon is centred vertically in the title. CInt rounds a .5 result to the
            ' nearest even number. With a 24-pixel title and a 16-pixel icon, the offset is 4.
            MultilabelConnectTo.Items("ErrorIcon").Size = MultilabelErrorIconSize
            'And we need to set the space that is left from the previous controls
            TopOfTerminalPanel += MultilabelConnectTo.Items("Title").Size.Height

            ' TopOfTerminalPanel already holds the title height, so the box starts directly
            ' under the title.
            MultilabelConnectTo.Items("Box").Size = New Size(PanelWidth - (PanelPadding * 2), CInt(140 * DisplayProperties.DPIScaleFactorY))
            'We want some space on the left side
            MultilabelConnectTo.Items("Box").Location = New Point(PanelPadding, TopOfTerminalPanel)
            ' The message sits 1 pixel inside the box on every side, so it is 2 pixels smaller
            ' in width and height.
            MultilabelConnectTo.Items("Message").Size = New Size(MultilabelConnectTo.Items("Box").Size.Width - 2, MultilabelConnectTo.Items("Box").Size.Height - 2)
            MultilabelConnectTo.Items("Message").Location = New Point(MultilabelConnectTo.Items("Box").Location.X + 1, MultilabelConnectTo.Items("Box").Location.Y + 1)

            'And we need to set the space that is left from the previous controls
            TopOfTerminalPanel += MultilabelConnectTo.Items("Box").Size.Height + (4 * DisplayProperties.DPIScaleFactorY)

            MultilabelConnectTo.Items("Control").Size = New Size(PanelWidth - (PanelPadding * 2), CInt(260 * DisplayProperties.DPIScaleFactorY))
            'We want some space on the left side
            MultilabelConnectTo.Items("Control").Location = New Point(PanelPadding, TopOfTerminalPanel)

            ' Adding a scaled Double gives a Double, which is narrowed back to Integer on
            ' assignment, so each gap is rounded separately. At 1.25, 325 + 2.5 = 327.5
            ' becomes 328. At 1.0 the panel height is 24 + 144 + 262 + ButtonImport height +
            ' 4.
            TopOfTerminalPanel += MultilabelConnectTo.Items("Control").Size.Height + (2 * DisplayProperties.DPIScaleFactorY)

            'We need to set extra distance to the bottom of the control title
            'And we need to set the space that is left from the previous controls
            TopOfTerminalPanel += ButtonImport.Size.Height + (4 * DisplayProperties.DPIScaleFactorY)


            'At the very end, set the multilabel size
            MultilabelConnectTo.Size = New Size(PanelWidth, TopOfTerminalPanel)

            'and set the position to the center
            MultilabelConnectTo.Location = New Point(CInt((PanelCoverAxControl.Width - MultilabelConnectTo.Width) / 2), CInt((PanelCoverAxControl.Height - MultilabelConnectTo.Height) / 2))

            breadcrumbs.AppendLine("RDPControl.New: Multilabel DPIs set.")

            ' The scroll minimum is the panel size plus a 20-pixel scaled margin. At 1.25 and
            ' a width of 650 it is 675.
            MinScrollConnectToX = CInt(MultilabelConnectTo.Width + (DisplayProperties.DPIScaleFactorX * 20))
            MinScrollConnectToY = CInt(MultilabelConnectTo.Height + (DisplayProperties.DPIScaleFactorY * 20))

            breadcrumbs.AppendLine("RDPControl.New: Statusbar height set.")

            ' Layout resumes before the status bar and menu icons are set. Those steps do not
            ' depend on the suspended panel layout.
            Me.ResumeLayout()

            '--------------------
            'Statusbar height
            'Set to 21 for standard DPI, then multiply by 1.25 for each DPI step. There will always be a little padding on the bottom of the icon.
            ConnectionStatusBarRDP.Height = CInt(Math.Round(21 * DisplayProperties.DPIScaleFactorY, 0, MidpointRounding.AwayFromZero))

            ' The icon size is worked out only while IconSize is Nothing, so a size set
            ' earlier is kept. The height left after the item's vertical padding picks the
            ' largest of 48, 32, 24 or 16 that fits.
            If IconSize Is Nothing Then
                'Initialize
                Dim tosbHeight As Integer = CInt(SaveToFavoritesToolStripMenuItem.Height - (SaveToFavoritesToolStripMenuItem.Padding.Top + SaveToFavoritesToolStripMenuItem.Padding.Bottom))
                'At 100% DPI, the font height is 2x large as the paddings for this 32x32 icon.
                If tosbHeight >= 48 Then
                    'Allow 32x300DPI (48x48)
                    IconSize = New Size(48, 48)
                ElseIf tosbHeight >= 32 Then
                    'Allow standard 32x32 icons
                    IconSize = New Size(32, 32)
                ElseIf tosbHeight >= 24 Then
                    'Allow standard 24x24 icons
                    IconSize = New Size(24, 24)
                Else
                    'Allow standard 16x16 icons
                    IconSize = New Size(16, 16)
                End If
            End If

            'NOTE: Because of bugs in every single version of Windows to date *including* Windows 10, you cannot set the icons via the designer and they will sometimes not hold across save operations (which serve to reset the "dirty" bit). PLEASE, DO NOT SET THE ICONS USING THE SMART DESIGNER.  I don't know what Microsoft was smoking when they wrote ToolStripMenuItem in Win Forms, which, to put it mildly, is in need of rewriting.
            SaveToFavoritesToolStripMenuItem.Image = New Icon(My.Resources.M_AddFavorite, IconSize).ToBitmap
            ' Every menu item uses the same IconSize. The Icon(Icon, Size) constructor picks
            ' the closest image the icon resource holds for that size.
            ConnectionHistoryToolStripMenuItem.Image = New Icon(My.Resources.M_History, IconSize).ToBitmap
            ChangeDisplayNameToolStripMenuItem.Image = New Icon(My.Resources.M_Rename, IconSize).ToBitmap
            ScreenCaptureEntireDesktopToolStripMenuItem.Image = New Icon(My.Resources.M_ScreenCapture, IconSize).ToBitmap
            ScreenCaptureRegionOfDesktopToolStripMenuItem.Image = New Icon(My.Resources.M_ScreenCaptureRegion, IconSize).ToBitmap
            ReconnectToolStripMenuItem.Image = New Icon(My.Resources.M_Reconnect, IconSize).ToBitmap
            DisconnectToolStripMenuItem.Image = New Icon(My.Resources.M_Disconnect, IconSize).ToBitmap
            CloseTabToolStripMenuItem.Image = New Icon(My.Resources.M_CloseTab, IconSize).ToBitmap

            ' This is captured after the DPI scaling above, so the saved height is the scaled
            ' one. At 1.25 it is 21 × 1.25 = 26.25, which gives 26. At 1.5 it is 31.5, which
            ' rounds away from zero to 32.
            _originalStatusBarHeight = ConnectionStatusBarRDP.Height

            breadcrumbs.AppendLine("RDPControl.New: Save original statusbar height.")

            ' An argument equal to the enum's zero value cannot be told apart from an omitted
            ' one, so it also starts the chain at the newest version.
            If rdpType = Nothing Then
                _RDPVersion = RDPVersionType.AX9
                breadcrumbs.AppendLine("RDPControl.New: RDPVersion not available, set to MAX_VALUE.")

            Else
                _RDPVersion = rdpType
                breadcrumbs.AppendLine("RDPControl.New: RDPVersion set to " + _RDPVersion.ToString + ".")
            End If

            ' PropertiesControl receives the requested version here. When the control is
            ' initialized, it receives the version actually loaded at the end.
            If (Not (PropertiesControl Is Nothing)) Then
                PropertiesControl.RDPVersion = _RDPVersion
                breadcrumbs.AppendLine("RDPControl.New: PropertiesControl RDPVersion set.")

            Else
                breadcrumbs.AppendLine("RDPControl.New: PropertiesControl is not attached, so no RDPVersion has been set.")
            End If

            ' When initialization is skipped, AxMsRdpClientTerminal, _RDPVersionString and
            ' _tsGatewayIsSupported are not assigned by this constructor.
            If (DoNotInitializeRDPControl = True) Then

                breadcrumbs.AppendLine("RDPControl.New: RDPControl is set to NOT initialize.")

            Else

                breadcrumbs.AppendLine("RDPControl.New: Start of RDPControl initialize.")

                ' Each failed attempt lowers _RDPVersion one step and the While loop runs the
                ' Select again. The chain is WIN61_SP1, WIN61, WIN61_BASE, WIN6, WIN5_2,
                ' WIN5_1, WIN5_0, WIN2. The loop ends only when a case sets
                ' IsActiveXInitialized or an exception leaves it.
                Dim IsActiveXInitialized As Boolean = False

                'Start with whatever RDP Version we found had the highest RDP Version on this machine
                'RDPVersion gets reduced by 1 until control is initalized properly
                'If ActiveX cannot even be added to the project at runtime throw an exception, we will do more later
                While IsActiveXInitialized = False

                    ' One line is added per attempt, so the breadcrumb lists every version
                    ' that was tried.
                    breadcrumbs.AppendLine("RDPControl.New: Start of initialize loop.")

                    Select Case _RDPVersion
                        Case RDPVersionType.AX9
                            breadcrumbs.AppendLine("RDPControl.New: Attempting initialize of AX9.")

                            Try
                                ' AX9 must expose non-null TransportSettings4 and
                                ' AdvancedSettings9, answer GetStatusText, report gateway
                                ' support, and accept PublicMode writes. Any failure drops to
                                ' AX8.
                                Me.AxMsRdpClientTerminal = New AxMSTSCLib.AxMsRdpClient9NotSafeForScripting
                                breadcrumbs.AppendLine("RDPControl.New: Control created, calling InitAXControl.")
                                InitAXControl()

                                breadcrumbs.AppendLine("RDPControl.New: AX9 sanity check.")

                                'This will fail (not supported) on W7 or W-2k8R2
                                If (AxMsRdpClientTerminal.TransportSettings4 Is Nothing) Then
                                    Throw New Exception("TransportSettings4 is Null")
                                End If

                                If AxMsRdpClientTerminal.AdvancedSettings9 Is Nothing Then
                                    Throw New Exception("AdvancedSetting9 is Null")
                                End If

                                'New test
                                Dim statusTextProbe = AxMsRdpClientTerminal.GetStatusText(0)

                                breadcrumbs.AppendLine("RDPControl.New: Cache gateway support (this will fail if control does not *actually* fully support AX6, so it's a good sanity check).")
                                ' The value is thrown away. The property read is the probe,
                                ' and an exception from it makes the Catch below step down to
                                ' AX8.
                                Dim _gateway As Boolean = AxMsRdpClientTerminal.TransportSettings2.GatewayIsSupported

                                'This will fail (not supported) after SP1
                                breadcrumbs.AppendLine("RDPControl.New: Test AX5 PublicMode support by setting this value to false (this will fail if control does not *actually* fully support AX5, so it's a good sanity check).")
                                ' Only the False write is the probe. The value always ends as
                                ' True.
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = False
                                'Put this in for W81u2 and W10-AU fix - the above statement while returning an exception (on W7u4 it works fine)
                                'no longer actually throws an exception. (Returns "2".)  The value MUST be 1 (true).
                                'And it will now silently fail. So we're going to set it back to True here -- ALWAYS!
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = True

                                breadcrumbs.AppendLine("RDPControl.New: Tests generated no exceptions -- adding event handlers.")

                                'Settings the error listeners here for that matter
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnConnecting, AddressOf RDP_OnConnecting
                                ' Each cast must name the same class that was created in this
                                ' case. A mismatched cast throws, the Catch below swallows it,
                                ' and the control quietly falls back to an older version.
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnConnected, AddressOf RDP_OnConnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnAutoReconnecting, AddressOf RDP_OnAutoReconnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnAutoReconnected, AddressOf RDP_OnAutoReconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnDisconnected, AddressOf RDP_OnDisconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnAuthenticationWarningDisplayed, AddressOf RDP_OnAuthenticationWarningDisplayed
                                'OnBeforeCredSSPUPNSend? OnBeforeCredSSPPOGOSSend? OnExtendedDisconnectReason
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnWarning, AddressOf RDP_OnWarning
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnFatalError, AddressOf RDP_OnFatalError
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient9NotSafeForScripting).OnRemoteDesktopSizeChange, AddressOf RDP_OnRemoteDesktopSizeChange

                                ' This flag is set last inside the Try. Any probe or
                                ' AddHandler that throws before it sends the loop to the next
                                ' older version instead.
                                IsActiveXInitialized = True

                                breadcrumbs.AppendLine("RDPControl.New: Initialization completed.")

                            Catch ex As Exception

                                breadcrumbs.AppendLine("RDPControl.New: AX9 initialize failed: " + ex.GetType.ToString + ".")

                                ' The next loop pass tries AX8.
                                _RDPVersion = RDPVersionType.AX8
                            End Try

                            ' VB cases never fall through, so leaving the Select returns to
                            ' the While test with the possibly lowered version.
                            Exit Select


                        Case RDPVersionType.AX8

                            breadcrumbs.AppendLine("RDPControl.New: Attempting initialize of AX8.")

                            Try
                                ' These are the same probes as AX9 without TransportSettings4,
                                ' so a failure here drops to AX7.
                                Me.AxMsRdpClientTerminal = New AxMSTSCLib.AxMsRdpClient8NotSafeForScripting
                                breadcrumbs.AppendLine("RDPControl.New: Control created, calling InitAXControl.")
                                InitAXControl()

                                breadcrumbs.AppendLine("RDPControl.New: AX8 sanity check.")

                                If AxMsRdpClientTerminal.AdvancedSettings9 Is Nothing Then
                                    Throw New Exception("AdvancedSetting9 is Null")
                                End If

                                'New test
                                Dim statusTextProbe = AxMsRdpClientTerminal.GetStatusText(0)

                                breadcrumbs.AppendLine("RDPControl.New: Cache gateway support (this will fail if control does not *actually* fully support AX6, so it's a good sanity check).")
                                Dim _gateway As Boolean = AxMsRdpClientTerminal.TransportSettings2.GatewayIsSupported

                                'This will fail (not supported) after SP1
                                breadcrumbs.AppendLine("RDPControl.New: Test AX5 PublicMode support by setting this value to false (this will fail if control does not *actually* fully support AX5, so it's a good sanity check).")
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = False
                                'Put this in for W81u2 and W10-AU fix - the above statement while returning an exception (on W7u4 it works fine)
                                'no longer actually throws an exception. (Returns "2".)  The value MUST be 1 (true).
                                'And it will now silently fail. So we're going to set it back to True here -- ALWAYS!
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = True

                                breadcrumbs.AppendLine("RDPControl.New: Tests generated no exceptions -- adding event handlers.")

                                'Settings the error listeners here for that matter
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnConnecting, AddressOf RDP_OnConnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnConnected, AddressOf RDP_OnConnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnAutoReconnecting, AddressOf RDP_OnAutoReconnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnAutoReconnected, AddressOf RDP_OnAutoReconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnDisconnected, AddressOf RDP_OnDisconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnAuthenticationWarningDisplayed, AddressOf RDP_OnAuthenticationWarningDisplayed
                                'OnBeforeCredSSPUPNSend? OnBeforeCredSSPPOGOSSend? OnExtendedDisconnectReason
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnWarning, AddressOf RDP_OnWarning
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnFatalError, AddressOf RDP_OnFatalError
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient8NotSafeForScripting).OnRemoteDesktopSizeChange, AddressOf RDP_OnRemoteDesktopSizeChange

                                IsActiveXInitialized = True

                                breadcrumbs.AppendLine("RDPControl.New: Initialization completed.")

                            Catch ex As Exception

                                breadcrumbs.AppendLine("RDPControl.New: AX8 initialize failed: " + ex.GetType.ToString + ".")

                                ' The next loop pass tries AX7.
                                _RDPVersion = RDPVersionType.AX7
                            End Try

                            Exit Select

                        Case RDPVersionType.AX7

                            breadcrumbs.AppendLine("RDPControl.New: Attempting initialize of AX7.")

                            Try
                                ' AX7 is probed with GetStatusText, gateway support and
                                ' PublicMode. A failure drops to AX6.
                                Me.AxMsRdpClientTerminal = New AxMSTSCLib.AxMsRdpClient7NotSafeForScripting
                                breadcrumbs.AppendLine("RDPControl.New: Control created, calling InitAXControl.")
                                InitAXControl()

                                breadcrumbs.AppendLine("RDPControl.New: GetStatusText is new to AX7, so it's a good sanity check.")
                                'New - Test Get Status Text
                                Dim statusTextProbe = AxMsRdpClientTerminal.GetStatusText(0)


                                breadcrumbs.AppendLine("RDPControl.New: Cache gateway support (this will fail if control does not *actually* fully support AX6, so it's a good sanity check).")
                                Dim _gateway As Boolean = AxMsRdpClientTerminal.TransportSettings2.GatewayIsSupported

                                breadcrumbs.AppendLine("RDPControl.New: Test AX5 PublicMode support by setting this value to false (this will fail if control does not *actually* fully support AX5, so it's a good sanity check).")
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = False
                                'Put this in for W81u2 and W10-AU fix - the above statement while returning an exception (on W7u4 it works fine)
                                'no longer actually throws an exception. (Returns "2".)  The value MUST be 1 (true).
                                'And it will now silently fail. So we're going to set it back to True here -- ALWAYS!
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = True


                                breadcrumbs.AppendLine("RDPControl.New: Tests generated no exceptions -- adding event handlers.")

                                'Settings the error listeners here for that matter
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnConnecting, AddressOf RDP_OnConnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnConnected, AddressOf RDP_OnConnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnAutoReconnecting, AddressOf RDP_OnAutoReconnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnAutoReconnected, AddressOf RDP_OnAutoReconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnDisconnected, AddressOf RDP_OnDisconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnAuthenticationWarningDisplayed, AddressOf RDP_OnAuthenticationWarningDisplayed
                                'OnBeforeCredSSPUPNSend? OnBeforeCredSSPPOGOSSend? OnExtendedDisconnectReason
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnWarning, AddressOf RDP_OnWarning
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnFatalError, AddressOf RDP_OnFatalError
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting).OnRemoteDesktopSizeChange, AddressOf RDP_OnRemoteDesktopSizeChange

                                IsActiveXInitialized = True

                                breadcrumbs.AppendLine("RDPControl.New: Initialization completed.")

                            Catch ex As Exception

                                breadcrumbs.AppendLine("RDPControl.New: AX7 initialize failed: " + ex.GetType.ToString + ".")

                                ' The next loop pass tries AX6.
                                _RDPVersion = RDPVersionType.AX6
                            End Try

                            Exit Select


                        Case RDPVersionType.AX6
                            breadcrumbs.AppendLine("RDPControl.New: Attempting initialize of AX6.")

                            Try
                                ' AX6 is probed with gateway support and PublicMode only.
                                Me.AxMsRdpClientTerminal = New AxMSTSCLib.AxMsRdpClient6NotSafeForScripting
                                breadcrumbs.AppendLine("RDPControl.New: Control created, calling InitAXControl.")
                                InitAXControl()

                                breadcrumbs.AppendLine("RDPControl.New: Cache gateway support (this will fail if control does not *actually* fully support AX6, so it's a good sanity check).")
                                Dim _gateway As Boolean = AxMsRdpClientTerminal.TransportSettings2.GatewayIsSupported

                                breadcrumbs.AppendLine("RDPControl.New: Test AX5 PublicMode support by setting this value to false (this will fail if control does not *actually* fully support AX5, so it's a good sanity check).")
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = False
                                'Put this in for W81u2 and W10-AU fix - the above statement while returning an exception (on W7u4 it works fine)
                                'no longer actually throws an exception. (Returns "2".)  The value MUST be 1 (true).
                                'And it will now silently fail. So we're going to set it back to True here -- ALWAYS!
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = True


                                breadcrumbs.AppendLine("RDPControl.New: Tests generated no exceptions -- adding event handlers.")

                                'Settings the error listeners here for that matter
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnConnecting, AddressOf RDP_OnConnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnConnected, AddressOf RDP_OnConnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnAutoReconnecting, AddressOf RDP_OnAutoReconnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnAutoReconnected, AddressOf RDP_OnAutoReconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnDisconnected, AddressOf RDP_OnDisconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnAuthenticationWarningDisplayed, AddressOf RDP_OnAuthenticationWarningDisplayed
                                'OnBeforeCredSSPUPNSend? OnBeforeCredSSPPOGOSSend? OnExtendedDisconnectReason
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnWarning, AddressOf RDP_OnWarning
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnFatalError, AddressOf RDP_OnFatalError
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient6NotSafeForScripting).OnRemoteDesktopSizeChange, AddressOf RDP_OnRemoteDesktopSizeChange


                                IsActiveXInitialized = True

                                breadcrumbs.AppendLine("RDPControl.New: Initialization completed.")
                            Catch ex As Exception

                                breadcrumbs.AppendLine("RDPControl.New: AX6 initialize failed: " + ex.GetType.ToString + ".")

                                ' The next loop pass tries AX5.
                                _RDPVersion = RDPVersionType.AX5
                            End Try

                            Exit Select


                        Case RDPVersionType.AX5

                            breadcrumbs.AppendLine("RDPControl.New: Attempting initialize of AX5.")

                            Try
                                ' AX5 is probed only through the PublicMode write on
                                ' AdvancedSettings6.
                                Me.AxMsRdpClientTerminal = New AxMSTSCLib.AxMsRdpClient5
                                breadcrumbs.AppendLine("RDPControl.New: Control created, calling InitAXControl.")
                                InitAXControl()

                                breadcrumbs.AppendLine("RDPControl.New: Test AX5 PublicMode support by setting this value to false (this will fail if control does not *actually* fully support AX5, so it's a good sanity check).")
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = False
                                'Put this in for W81u2 and W10-AU fix - the above statement while returning an exception (on W7u4 it works fine)
                                'no longer actually throws an exception. (Returns "2".)  The value MUST be 1 (true).
                                'And it will now silently fail. So we're going to set it back to True here -- ALWAYS!
                                AxMsRdpClientTerminal.AdvancedSettings6.PublicMode = True

                                breadcrumbs.AppendLine("RDPControl.New: Tests generated no exceptions -- adding event handlers.")

                                'Settings the error listeners here for that matter
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnConnecting, AddressOf RDP_OnConnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnConnected, AddressOf RDP_OnConnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnAutoReconnecting, AddressOf RDP_OnAutoReconnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnAutoReconnected, AddressOf RDP_OnAutoReconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnDisconnected, AddressOf RDP_OnDisconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnAuthenticationWarningDisplayed, AddressOf RDP_OnAuthenticationWarningDisplayed
                                'OnBeforeCredSSPUPNSend? OnBeforeCredSSPPOGOSSend? OnExtendedDisconnectReason
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnWarning, AddressOf RDP_OnWarning
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnFatalError, AddressOf RDP_OnFatalError
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient5).OnRemoteDesktopSizeChange, AddressOf RDP_OnRemoteDesktopSizeChange

                                IsActiveXInitialized = True

                                breadcrumbs.AppendLine("RDPControl.New: Initialization completed.")

                            Catch ex As Exception

                                breadcrumbs.AppendLine("RDPControl.New: AX5 initialize failed: " + ex.GetType.ToString + ".")

                                ' The next loop pass tries AX4.
                                _RDPVersion = RDPVersionType.AX4
                            End Try

                            Exit Select

                        Case RDPVersionType.AX4

                            breadcrumbs.AppendLine("RDPControl.New: Attempting initialize of AX4.")

                            Try
                                ' AX4 has no probe, so only creation or InitAXControl can make
                                ' it fail. It registers no auto-reconnect handlers.
                                Me.AxMsRdpClientTerminal = New AxMSTSCLib.AxMsRdpClient4
                                breadcrumbs.AppendLine("RDPControl.New: Control created, calling InitAXControl.")
                                InitAXControl()

                                breadcrumbs.AppendLine("RDPControl.New: Adding event handlers.")

                                'Settings the error listeners here for that matter
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient4).OnConnecting, AddressOf RDP_OnConnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient4).OnConnected, AddressOf RDP_OnConnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient4).OnDisconnected, AddressOf RDP_OnDisconnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient4).OnAuthenticationWarningDisplayed, AddressOf RDP_OnAuthenticationWarningDisplayed
                                'OnBeforeCredSSPUPNSend? OnBeforeCredSSPPOGOSSend? OnExtendedDisconnectReason
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient4).OnWarning, AddressOf RDP_OnWarning
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient4).OnFatalError, AddressOf RDP_OnFatalError
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient4).OnRemoteDesktopSizeChange, AddressOf RDP_OnRemoteDesktopSizeChange

                                IsActiveXInitialized = True

                                breadcrumbs.AppendLine("RDPControl.New: Initialization completed.")

                            Catch ex As Exception

                                breadcrumbs.AppendLine("RDPControl.New: AX4 initialize failed: " + ex.GetType.ToString + ".")

                                ' The next loop pass tries AX3.
                                _RDPVersion = RDPVersionType.AX3
                            End Try
                            Exit Select

                        Case RDPVersionType.AX3

                            breadcrumbs.AppendLine("RDPControl.New: Attempting initialize of AX3.")

                            Try
                                ' AX3 has no probe and also registers no authentication
                                ' warning handler.
                                Me.AxMsRdpClientTerminal = New AxMSTSCLib.AxMsRdpClient3
                                breadcrumbs.AppendLine("RDPControl.New: Control created, calling InitAXControl.")
                                InitAXControl()

                                breadcrumbs.AppendLine("RDPControl.New: Adding event handlers.")

                                'Settings the error listeners here for that matter
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient3).OnConnecting, AddressOf RDP_OnConnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient3).OnConnected, AddressOf RDP_OnConnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient3).OnDisconnected, AddressOf RDP_OnDisconnected
                                'OnBeforeCredSSPUPNSend? OnBeforeCredSSPPOGOSSend? OnExtendedDisconnectReason
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient3).OnWarning, AddressOf RDP_OnWarning
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient3).OnFatalError, AddressOf RDP_OnFatalError
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient3).OnRemoteDesktopSizeChange, AddressOf RDP_OnRemoteDesktopSizeChange

                                IsActiveXInitialized = True

                                breadcrumbs.AppendLine("RDPControl.New: Initialization completed.")

                            Catch ex As Exception

                                breadcrumbs.AppendLine("RDPControl.New: AX3 initialize failed: " + ex.GetType.ToString + ".")

                                ' The next loop pass tries AX2.
                                _RDPVersion = RDPVersionType.AX2
                            End Try

                            Exit Select

                        Case RDPVersionType.AX2
                            breadcrumbs.AppendLine("RDPControl.New: Attempting initialize of AX2.")

                            Try
                                ' AX2 is the last fallback. A failure here ends the loop with
                                ' an exception.
                                Me.AxMsRdpClientTerminal = New AxMSTSCLib.AxMsRdpClient2
                                breadcrumbs.AppendLine("RDPControl.New: Control created, calling InitAXControl.")
                                InitAXControl()

                                breadcrumbs.AppendLine("RDPControl.New: Adding event handlers.")

                                'Settings the error listeners here for that matter
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient2).OnConnecting, AddressOf RDP_OnConnecting
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient2).OnConnected, AddressOf RDP_OnConnected
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient2).OnDisconnected, AddressOf RDP_OnDisconnected
                                'Not supported on AX2, not listed in Windows SDK documentation. I think this control is broken and very old.
                                'OnAuthenticationWarningDisplayed
                                'OnBeforeCredSSPUPNSend? OnBeforeCredSSPPOGOSSend? OnExtendedDisconnectReason
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient2).OnWarning, AddressOf RDP_OnWarning
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient2).OnFatalError, AddressOf RDP_OnFatalError
                                AddHandler CType(AxMsRdpClientTerminal, AxMSTSCLib.AxMsRdpClient2).OnRemoteDesktopSizeChange, AddressOf RDP_OnRemoteDesktopSizeChange

                                IsActiveXInitialized = True

                                breadcrumbs.AppendLine("RDPControl.New: Initialization completed.")

                            Catch ex As Exception

                                breadcrumbs.AppendLine("RDPControl.New: AX2 (final version) initialize failed: " + ex.GetType.ToString + ".")

                                ' ERROR is set before the throw, so _RDPVersion reflects the
                                ' failure. The exception leaves the loop and is caught by one
                                ' of the outer handlers below.
                                _RDPVersion = RDPVersionType.NotAvailable

                                'Throw an exception as there are NO RDPs registered on this system at all
                                Throw New RDPNotRegisteredException("Cannot initialize any RDP Control version. Are there any RDP controls registered on this computer?", ex)

                            End Try

                            Exit Select

                        ' This is reached for any value outside the chain, including
                        ' RDP_VERSION_ERROR or an rdpType argument the chain does not list.
                        Case Else

                            'We should never get to this point anyway, throw an exception if we do
                            Throw New RDPNotRegisteredException("Unknown RDP Version", Nothing)
                    End Select

                End While

                ' This is reached only after a successful attempt, because every failure path
                ' either loops or throws.
                breadcrumbs.AppendLine("RDPControl.New: End of initialization loop.")

                'Cache the string representation at this point so that if Terminal is disposed from here on, the string representation will still exist in this RDPControl
                _RDPVersionString = AxMsRdpClientTerminal.ToString

                breadcrumbs.AppendLine("RDPControl.New: Version string set: " + _RDPVersion.ToString + " / " + _RDPVersionString)

                ' This relies on RDPVersionType values growing with version, so WIN6 and every
                ' later member in the chain compare greater or equal.
                If _RDPVersion >= RDPVersionType.AX6 Then

                    breadcrumbs.AppendLine("RDPControl.New: AX6 or newer, check if TS is supported.")
                    Try

                        ' This reads gateway support again and keeps the result. A failure
                        ' here only clears the flag and does not abort construction.
                        _tsGatewayIsSupported = AxMsRdpClientTerminal.TransportSettings2.GatewayIsSupported

                        breadcrumbs.AppendLine("RDPControl.New: TS Gateway is supported?  " + _tsGatewayIsSupported.ToString + ".")

                    Catch ex As Exception
                        _tsGatewayIsSupported = False

                        breadcrumbs.AppendLine("RDPControl.New: TS Gateway is NOT supported (GatewayIsSupported threw exception).  " + ex.Message)

                    End Try

                Else

                    _tsGatewayIsSupported = False

                    breadcrumbs.AppendLine("RDPControl.New: AX5 or older, no TS gateway support.")

                End If

                'If PropertiesControl is present, add the RDP Version data into it now
                If (Not (PropertiesControl Is Nothing)) Then

                    breadcrumbs.AppendLine("RDPControl.New: Set RDP version in properties control.")

                    ' _RDPVersion now holds the version that loaded, which may be lower than
                    ' the one set in PropertiesControl earlier.
                    PropertiesControl.RDPVersion = _RDPVersion
                End If

            End If

            breadcrumbs.AppendLine("RDPControl.New: End of constructor.")

        Catch ex As COMException

            ' This shows a modal dialog from inside the constructor. Yes gives
            ' RDPNotRegisteredException with no inner exception and no breadcrumb. No gives
            ' the breadcrumb-wrapped exception with the COMException inside.
            If MessageBox.Show("RD Tabs encountered an error while attempting to initialize the Remote Desktop COM library on your system (which is an internal Windows library). Would you like to launch the RD Tabs Remote Desktop Repair Utility? If you select ""no,"" you will be given a chance to submit an error report to the author. Submit an error report if the repair utility does not work.", "RD Tabs", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = System.Windows.Forms.DialogResult.Yes Then

                Throw New RDPNotRegisteredException("RDP ActiveX Control is Not Available", Nothing)
            Else

                ' Chr(13) & Chr(10) puts the breadcrumb on its own lines after the header.
                Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & Chr(13) & Chr(10) & breadcrumbs.ToString, ex)

            End If

        Catch ex As Exception
            ' Every exception that reaches here is wrapped in a plain Exception with the
            ' breadcrumb text, including RDPNotRegisteredException from the loop. Callers that
            ' check the original type must look at InnerException.
            Throw New Exception("-- Execution Breadcrumb (See Inner Exception for original error) --" & Chr(13) & Chr(10) & breadcrumbs.ToString, ex)
        End Try

    End Sub

#End Region

End Class
