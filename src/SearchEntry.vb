''' <summary>
''' One web dictionary site: a URL template with the placeholders &lt;word&gt;, &lt;srclang&gt;,
''' &lt;trglang&gt; and &lt;pagelang&gt;, its language lists and its menu text. "*" in a language
''' list means any language.
''' </summary>
Public Class SearchEntry

''' <summary>
''' The URL for the SearchEntry. Can have Placeholders for Word, SourceLanguage, TargetLanguage and the Page Language.
''' </summary>
''' <remarks></remarks>
  Public URL As String
''' <summary>
''' The Text of the Search Entry
''' </summary>
''' <remarks></remarks>
  Public Text As String
''' <summary>
''' The source language of the search entry. The search criterion will be active for this language.
''' </summary>
''' <remarks></remarks>
  Public LangSource As String
''' <summary>
''' The target Language of the search entry. The search criterion will be active, if the website can translate the word to this language and if the LangSource is in the right pair.
''' </summary>
''' <remarks></remarks>
  Public LangTarget As String  'for the Menu a Target must be known
  ''' <summary>
  ''' The language of the webpage. To fill the place holder for the default langugage of the webpage.
  ''' </summary>
  ''' <remarks></remarks>
  Public LangSite As String
  ''' <summary>
  ''' Is active 
  ''' </summary>
  ''' <remarks></remarks>
  Public Active As Boolean = True
  ''' <summary>
  ''' if the Searchtext contains more than one word, the Blank are replaced with a underline.
  ''' </summary>
  ''' <remarks></remarks>
  Public BlankToUnderline As Boolean = False
  ''' <summary>
  ''' Lists and menus that show objects through ToString display Text.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return Text
  End Function

End Class
