''' <summary>
''' Declares one read-write Text property, the type behind
''' IDorrelinControlExtender.ToolTipExContainer.
''' </summary>
Public Interface IDorrelinToolTipExContainer
  Property Text() As String
End Interface
