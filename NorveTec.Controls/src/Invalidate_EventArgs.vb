Imports System.Drawing

''' <summary>
''' Event arguments containing a rectangle.
''' </summary>
Public Class Invalidate_EventArgs : Inherits EventArgs
  Private _rect As Rectangle
  Private _invalidateAll As Boolean

  ''' <summary>
  ''' No arguments.
  ''' </summary>
  Public Sub New()
    ' With no rectangle given, Rectangle is empty at 0,0,0,0 and InvalidateAll is True.
    _rect.X = 0
    _rect.Y = 0
    _rect.Width = 0
    _rect.Height = 0
    _invalidateAll = True
  End Sub

  ''' <summary>
  ''' Provides a rectangle as the event arguments.
  ''' </summary>
  ''' <param name="r">Some rectangle.</param>
  Public Sub New(r As Rectangle, invalidateEverything As Boolean)
    ' Rectangle is a structure, so this stores a copy independent of the caller's.
    _rect = r
    _invalidateAll = invalidateEverything
  End Sub

  ''' <summary>
  ''' Rectangle containing the invalidateable portion of the control.
  ''' </summary>
  Public ReadOnly Property Rectangle As Rectangle
    Get
      Return _rect
    End Get
  End Property

  Public ReadOnly Property InvalidateAll As Boolean
    Get
      Return _invalidateAll
    End Get
  End Property
End Class
