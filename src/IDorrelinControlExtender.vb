''' <summary>
''' Declares read-write tooltip text and a reference to an IDorrelinToolTipExContainer.
''' </summary>
Public Interface IDorrelinControlExtender
  Property ToolTipText() As String
  Property ToolTipExContainer() As IDorrelinToolTipExContainer
End Interface
