''' <summary>
''' Contract with one parameterless method for windows to implement.
''' </summary>
Public Interface IDPIAwareWindow
  Sub RecalculateDPI()
End Interface
