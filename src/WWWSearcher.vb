' Holds the active web search entries, which the constructor loads once from a SQLite file into
' the public Searchers list, sorted by Text ignoring case. SearchList picks the entries that apply
' to a language pair, and FullURL turns an entry's URL template into a concrete address for a
' word.
Imports System.Web
Imports System.Globalization

Public Class WWWSearcher

  Public Searchers As New List(Of SearchEntry)

  Public Function SearchList(ByVal pSourceLang As String, ByVal pTargetLang As String) As List(Of SearchEntry)
    'Returns a List of Searchers for the actual SourceLanguange or the TargetLanguage
    Dim lRes As New List(Of SearchEntry)
    Dim lFound As Boolean
    For Each mSearchEntry As SearchEntry In Searchers
      lFound = False
      ' A LangSource of * matches any pair; otherwise LangSource must contain the lower-cased
      ' source code as a substring, and LangTarget must be * or contain the lower-cased target
      ' code, e.g. LangSource de matches the source DE.
      If mSearchEntry.LangSource = "*" Then
        lFound = True
      ElseIf mSearchEntry.LangSource.Contains(pSourceLang.ToLower) Then
        If mSearchEntry.LangTarget = "*" Then
          lFound = True
        ElseIf mSearchEntry.LangTarget.Contains(pTargetLang.ToLower) Then
          lFound = True
        End If
      End If
      If lFound Then lRes.Add(mSearchEntry)
    Next
    Return lRes
  End Function

  Public Function FullURL(ByVal se As SearchEntry, ByVal pWord As String, ByVal pSourceLang As String, ByVal pTargetLang As String) As String
    'Hilfsfunktion für die Formatierung der URL's
    Dim lRes As String = se.URL.Replace("<srclang>", pSourceLang)
    lRes = lRes.Replace("<trglang>", pTargetLang)
    ' The word is trimmed and lower-cased; with BlankToUnderline, " Red Wine " becomes red_wine,
    ' otherwise UrlEncode turns it into red+wine.
    Dim lWord As String = pWord.Trim.ToLower
    If se.BlankToUnderline Then lWord = lWord.Replace(" ", "_")

    lRes = lRes.Replace("<word>", HttpUtility.UrlEncode(lWord))

    If lRes.Contains("<pagelang>") Then
      ' <pagelang> becomes EN unless LangSite contains the current localisation's LanguageID.
      Dim lPageLang As String = "EN"   'Actual Language used for the Help Files and maybe the Dictionaries
      If se.LangSite.Contains(gGlossary.Localisation.LanguageID) Then lPageLang = gGlossary.Localisation.LanguageID
      lRes = lRes.Replace("<pagelang>", lPageLang)
    End If
    Return lRes
  End Function
#Region "Class"

  'Searchers werden aus einer SQLite-Datenbank gelesen
  Public Sub New()
    ReadData()
  End Sub

  Private Sub ReadData()
    ' CommonAppData is joined to the file name without a separator, so it must already end with
    ' one.
    Dim lDBPath As String = gGlossary.CommonAppData & "WebSearch.sqlite"
    Dim lSQLiteConnection As New System.Data.SQLite.SQLiteConnection
    lSQLiteConnection.ConnectionString = "Data Source=%s;Version=3;New=False;Compress=True;".Replace("%s", lDBPath)
    lSQLiteConnection.Open()
    Dim lSQLiteAdapter As New System.Data.SQLite.SQLiteDataAdapter("Select * FROM WWWSearch ORDER BY [Text] COLLATE NOCASE", lSQLiteConnection)
    Dim lDT As New DataTable
    lDT.Locale = CultureInfo.InvariantCulture
    lSQLiteAdapter.Fill(lDT)

    For Each lDR As DataRow In lDT.Rows
      ' Inactive rows are never loaded, so every entry in Searchers keeps Active = True.
      If Helper.CBoolEx(lDR("Active")) Then
        Dim lSearchEntry As New SearchEntry
        lSearchEntry.URL = lDR("URL").ToString
        lSearchEntry.Text = lDR("Text").ToString
        lSearchEntry.LangSource = lDR("LangSource").ToString
        lSearchEntry.LangTarget = lDR("LangTarget").ToString
        lSearchEntry.LangSite = lDR("LangSite").ToString
        lSearchEntry.BlankToUnderline = Helper.CBoolEx(lDR("BlankToUnderLine"))
        Searchers.Add(lSearchEntry)
      End If
    Next
    lDT.Dispose()
    lSQLiteAdapter.Dispose()
    lSQLiteConnection.Dispose()

  End Sub

#End Region


End Class
