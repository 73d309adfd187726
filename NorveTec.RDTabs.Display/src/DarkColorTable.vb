' Supplies the colors that ToolStripProfessionalRenderer uses for the dark menu theme. Only the
' menu border and the selected-item color differ from ProfessionalColorTable; every other override
' here returns the base value.
Imports System.Windows.Forms


Public Class DarkColorTable
    Inherits ProfessionalColorTable

    Public Overrides ReadOnly Property MenuBorder As System.Drawing.Color
        Get
            ' A black border stands out against the ControlDarkDark background that
            ' MenuStripThemer paints.
            Return Color.Black
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientBegin As System.Drawing.Color
        Get
            ' Returning MyBase keeps the base gradient; to change the pressed, selected or strip
            ' gradients, edit these getters.
            Return MyBase.MenuItemPressedGradientBegin
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientEnd As System.Drawing.Color
        Get
            Return MyBase.MenuItemPressedGradientEnd
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientMiddle As System.Drawing.Color
        Get
            Return MyBase.MenuItemPressedGradientMiddle
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelected As System.Drawing.Color
        Get
            ' The hover highlight uses ControlDark, which sits between the strip's ControlDarkDark
            ' background and its ControlLightLight text.
            Return SystemColors.ControlDark
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As System.Drawing.Color
        Get
            Return MyBase.MenuItemSelectedGradientBegin
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As System.Drawing.Color
        Get
            Return MyBase.MenuItemSelectedGradientEnd
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientBegin As System.Drawing.Color
        Get
            Return MyBase.MenuStripGradientBegin
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientEnd As System.Drawing.Color
        Get
            Return MyBase.MenuStripGradientEnd
        End Get
    End Property
End Class
