''' <summary>
''' Progress reporting contract; RTFHelper calls SetValue every tenth row and stops once it returns
''' False.
''' </summary>
Public Interface iProgress

  Sub SetTitle(ByVal pTitle As String)
  Property Stepcount() As Integer 'Steps to do
  Property ActStep() As Integer 'Steps done
  Sub SetMax(ByVal pMax As Integer)
  Sub SetStatus(ByVal pStatus As String)
  Function SetValue(ByVal pValue As Integer) As Boolean
  Property CancelEnabled() As Boolean
  Property WasCanceled() As Boolean
End Interface
