''' <summary>
''' Declares one parameterless ChangeLanguage method for implementers.
''' </summary>
Public Interface iLocalisation
  Sub ChangeLanguage()
End Interface
