' Enumerates export formats and RTF handling modes; Settings stores both as integers.
Namespace DataAccess
Public Enum eExportType
  None = 0
  XML = 1
  HTML = 2
  CSV = 3
  TXT = 4
End Enum
Public Enum eRTFFormat
  Undefined = 0
  Keep = 1
  Clear = 2
  HTML = 3
End Enum
End Namespace
