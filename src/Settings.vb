' Holds program options stored under one per-user registry key below HKEY_CURRENT_USER: the
' constructor reads them all once, each getter returns the cached field, and each setter writes to
' the registry only when the value actually changes. Every setter reuses the key path passed to
' the constructor, and CreateSubKey opens or creates that key each time. If loading throws, a
' critical message box is shown, and fields not yet read keep their type defaults.
Imports Microsoft.Win32

Public Class Settings

#Region "Class"
  'Class for getting and storing the Settings for the program.

  Private mRegKeyBase As String
  ''' <summary>
  ''' Stored in the registry as the decimal string of its value, 0 to 2.
  ''' </summary>
  Public Enum eMLTBShowFormatingToolbar
    Yes = 0
    No = 1
    Ever = 2
  End Enum


  Private mMLTBShowFormatingToolbar As eMLTBShowFormatingToolbar
  Private mMLTBSupportKeyShortCuts As Boolean
  Private mMLTBDefaultFont As System.Drawing.Font
  Private mConfirmDelete As Boolean
  Private mConfirmQuit As Boolean
  Private mExportFile As String
  Private mExportType As DataAccess.eExportType
  Private mExportRtfFormat As DataAccess.eRTFFormat

  ''' <summary>
  ''' Missing values fall back to the defaults passed to GetValue, e.g. ConfirmDelete and
  ''' ConfirmQuit default to "1" and the toolbar option to "0", the value of Yes.
  ''' </summary>
  Public Sub New(ByVal pRegKeyBase As String)
    Try
      mRegKeyBase = pRegKeyBase
      Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
      mMLTBShowFormatingToolbar = Helper.CIntEx(lKey.GetValue("MLTBShowFormatingToolbar", "0"))
      mMLTBSupportKeyShortCuts = Helper.CBoolEx(lKey.GetValue("MLTBSupportKeyShortCuts", "1"))

      ' Font name and size default to Arial and 12; only the regular style is ever restored,
      ' whatever style was set.
      Dim lFontName As String = lKey.GetValue("MLTBFontName", "Arial").ToString
      Dim lFontSize As String = lKey.GetValue("MLTBFontSize", "12").ToString
      Try
        ' CInt rounds a stored fractional size, e.g. 11.25 comes back as 11; an invalid name or
        ' size leaves the field Nothing, and the getter then falls back to the main form's font.
        mMLTBDefaultFont = New System.Drawing.Font(lFontName, CInt(lFontSize), FontStyle.Regular)
      Catch ex As Exception
        'leave null
      End Try
      mConfirmDelete = Helper.CBoolEx(lKey.GetValue("ConfirmDelete", "1"))
      mConfirmQuit = Helper.CBoolEx(lKey.GetValue("ConfirmQuit", "1"))
      mExportFile = lKey.GetValue("ExportFile", "").ToString
      ' Export type and RTF handling are read back with CInt, defaulting to XML and Keep.
      mExportType = CInt(lKey.GetValue("ExportType", DataAccess.eExportType.XML))
      mExportRtfFormat = CInt(lKey.GetValue("ExportRTF", DataAccess.eRTFFormat.Keep))
    Catch
      MsgBox("Error during INIT of Settings", MsgBoxStyle.Critical)
    End Try
  End Sub
#End Region

#Region "Properties"
  Public Property ExportFile() As String
    Get
      Return mExportFile
    End Get
    Set(ByVal value As String)
      ' Setting the same path again writes nothing to the registry.
      If value = mExportFile Then Exit Property
      mExportFile = value
      Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
      lKey.SetValue("ExportFile", value)
    End Set
  End Property

  Public Property ExportRTFFormat() As DataAccess.eRTFFormat
    Get
      Return mExportRtfFormat
    End Get
    Set(ByVal value As DataAccess.eRTFFormat)
      If value = mExportRtfFormat Then Exit Property
      mExportRtfFormat = value
      Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
      ' Passing an Integer to SetValue stores a numeric registry value, unlike the toolbar and
      ' Boolean options, which are stored as strings.
      lKey.SetValue("ExportRTF", CInt(value))
    End Set
  End Property
  Public Property ExportType() As DataAccess.eExportType
    Get
      Return mExportType
    End Get
    Set(ByVal value As DataAccess.eExportType)
      If value = mExportType Then Exit Property
      mExportType = value
      Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
      lKey.SetValue("ExportType", CInt(value))
    End Set
  End Property

  Property MLTBShowFormatingToolbar() As eMLTBShowFormatingToolbar
    Get
      Return mMLTBShowFormatingToolbar
    End Get
    Set(ByVal value As eMLTBShowFormatingToolbar)
      If mMLTBShowFormatingToolbar <> value Then
        mMLTBShowFormatingToolbar = value
        Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
        lKey.SetValue("MLTBShowFormatingToolbar", CInt(value).ToString)
      End If
    End Set
  End Property

  Property MLTBSupportKeyShortCuts() As Boolean
    Get
      Return mMLTBSupportKeyShortCuts
    End Get
    Set(ByVal value As Boolean)
      If value <> mMLTBSupportKeyShortCuts Then
        mMLTBSupportKeyShortCuts = value
        Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
        ' CInt(True) is -1 in Visual Basic, so True is stored as "-1" and False as "0";
        ' ConfirmDelete and ConfirmQuit are stored the same way.
        lKey.SetValue("MLTBSupportKeyShortCuts", CInt(value).ToString)
      End If
    End Set
  End Property

  Property MLTBDefaultFont() As System.Drawing.Font
    Get
      If mMLTBDefaultFont IsNot Nothing Then Return mMLTBDefaultFont
      ' With no stored font, each call returns a fresh clone of gMainForm's font, so a caller may
      ' change or dispose it without touching the form's own font.
      Return DirectCast(gMainForm.Font.Clone, Drawing.Font)
    End Get
    Set(ByVal value As System.Drawing.Font)
      ' Compares against the getter's result, so when no font is stored, a value equal to
      ' gMainForm's font is not saved; only name and size are written, never the style.
      If value.Equals(MLTBDefaultFont) Then Exit Property
      Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
      lKey.SetValue("MLTBFontName", value.Name)
      lKey.SetValue("MLTBFontSize", value.Size.ToString)
      ' The field is set only after both registry writes.
      mMLTBDefaultFont = value
    End Set
  End Property

  Property ConfirmDelete() As Boolean
    Get
      Return mConfirmDelete
    End Get
    Set(ByVal value As Boolean)
      If mConfirmDelete <> value Then
        mConfirmDelete = value
        Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
        lKey.SetValue("ConfirmDelete", CInt(value).ToString)
      End If
    End Set
  End Property

  Property ConfirmQuit() As Boolean
    Get
      Return mConfirmQuit
    End Get
    Set(ByVal value As Boolean)
      If mConfirmQuit <> value Then
        mConfirmQuit = value
        Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeyBase)
        lKey.SetValue("ConfirmQuit", CInt(value).ToString)
      End If
    End Set
  End Property

#End Region

End Class
