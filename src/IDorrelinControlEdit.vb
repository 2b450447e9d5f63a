''' <summary>
''' Declares two read-write Boolean properties, UserAction and EnterToTab, for implementers.
''' </summary>
Public Interface IDorrelinControlEdit

  Property UserAction() As Boolean
  Property EnterToTab() As Boolean

End Interface
