' Turns RTF strings into plain text or HTML by loading them into one private RichTextBox that
' every call reuses, so conversions must run one at a time and none after Dispose, which releases
' the box. ClearTable and WholeTable2HTML rewrite a DataTable in place, cell by cell from column 1
' on, and consult the optional Progress object every tenth row so a caller can cancel. RTF2HTML
' edits the box text to mark links with control characters, then walks it character by character,
' emitting span, p and b/i/s/u tags wherever formatting changes and turning the markers into
' anchor tags.
Imports System.Text
Imports System.Web
Imports AlleDor.DataAccess

Public Class RTFHelper
  Implements IDisposable

#Region "Class"
  ''' <summary>
  ''' Hidden editor used only to parse RTF; its Rtf, Text and selection are overwritten by each
  ''' conversion, so nothing left in it from one call matters to the next.
  ''' </summary>
  Private mRTFBox As RichTextBox = New RichTextBox
  ''' <summary>
  ''' Optional progress sink set through Progress; Nothing means no reporting and no cancellation.
  ''' </summary>
  Private mProgress As iProgress = Nothing

  ''' <summary>
  ''' Replaces every RTF cell with its plain text in place. Progress is reported every tenth row,
  ''' and a False from SetValue stops at once, leaving rows already done converted.
  ''' </summary>
  Public Sub ClearTable(ByVal pDT As DataTable)
    Dim lValue As DataRow
    Dim lItemArray() As Object
    Dim lCol As Integer
    Dim lCount As Integer

    For Each lValue In pDT.Rows
      lCount += 1
      If lCount Mod 10 = 0 Then
        If mProgress IsNot Nothing AndAlso Not mProgress.SetValue(lCount) Then Exit Sub
      End If
      lItemArray = lValue.ItemArray 'der Zugriff über die DataTable ist extrem langsam, daher ItemArray verwenden. Dieses hat den rohen Wert, ohne DBNull als nothing.
      ' Column 0 is never examined or rewritten; only columns 1 to the last are converted.
      For lCol = 1 To lItemArray.GetUpperBound(0)
        ' A cell counts as RTF only if its text begins with {\rtf in any letter case; other cells
        ' keep their value, and DBNull cells give empty text here so they are never RTF.
        If lItemArray(lCol).ToString.ToLower.StartsWith("{\rtf") Then
          ' Loading the RTF into the box and reading Text back drops all formatting and keeps only
          ' the characters.
          mRTFBox.Rtf = lItemArray(lCol).ToString
          lItemArray(lCol) = mRTFBox.Text
        End If
      Next
      ' Writing the whole array back in one assignment stores the converted copies in the row;
      ' without it the changes stay in the local array and are lost.
      lValue.ItemArray = lItemArray
    Next
  End Sub
  ''' <summary>
  ''' Converts every examined cell to HTML in place: RTF cells through RTF2HTML, all others through
  ''' Text2HTML, so plain values are escaped too (a&lt;b becomes a&amp;lt;b). Column 0 is skipped,
  ''' and progress and cancellation work as in ClearTable, leaving later rows unconverted on cancel.
  ''' </summary>
  Public Sub WholeTable2HTML(ByVal pDT As DataTable)
    Dim lValue As DataRow
    Dim lItemArray() As Object
    Dim lCol As Integer
    Dim lCount As Integer

    For Each lValue In pDT.Rows
      lCount += 1
      If lCount Mod 10 = 0 Then
        If mProgress IsNot Nothing AndAlso Not mProgress.SetValue(lCount) Then Exit Sub
      End If
      lItemArray = lValue.ItemArray 'der Zugriff über die DataTable ist extrem langsam, daher ItemArray verwenden. Dieses hat den rohen Wert, ohne DBNull als nothing.
      For lCol = 1 To lItemArray.GetUpperBound(0)
        If lItemArray(lCol).ToString.ToLower.StartsWith("{\rtf") Then
          lItemArray(lCol) = RTF2HTML(lItemArray(lCol).ToString)
        Else
          lItemArray(lCol) = Text2HTML(lItemArray(lCol).ToString)
        End If
      Next
      lValue.ItemArray = lItemArray
    Next
  End Sub
  ''' <summary>
  ''' Escapes characters such as &lt;, &gt; and &amp; so they show literally, e.g. Tom &amp; Jerry
  ''' becomes Tom &amp;amp; Jerry.
  ''' </summary>
  Public Function Text2HTML(ByVal pText As String) As String
    Return HttpUtility.HtmlEncode(pText)
  End Function
  Public Function RTF2HTML(ByVal pRTF As String) As String
    Dim lBuilder As New StringBuilder(4096)
    ' Link tags are written into the box as control characters 18 (<), 19 (>) and 20 (the
    ' attribute quote) instead of real brackets, because the output loop escapes real < and > as
    ' &lt; and &gt;; only the markers become live tag characters.
    Dim lControlCodeLinkStart As String = ChrW(18)
    Dim lControlCodeLinkEnd, lControlCodeLinkDest As String
    Dim lFont As String
    Dim lBold, lItalic, lStrikeout, lUnderline As Boolean
    Dim lHTMLStartLink, lHTMLEndLink, lHTMLDestLink As Char
    Dim lColor, lBackColor As Color
    Dim lSize As Single
    Dim lAlignment As HorizontalAlignment
    Dim lIdxSource As Integer

    lControlCodeLinkEnd = ChrW(19) : lControlCodeLinkDest = ChrW(20)
    ' The output loop compares against these; they must stay equal to the three markers above, or
    ' links come out as raw control characters.
    lHTMLStartLink = ChrW(18) : lHTMLEndLink = ChrW(19) : lHTMLDestLink = ChrW(20)

    mRTFBox.DetectUrls = True
    mRTFBox.Rtf = pRTF
    ' Text with no characters returns an empty string, not an empty span.
    If mRTFBox.TextLength = 0 Then Return ""

    'suche alle www. und setze http:// vor
    lIdxSource = 0
    Do
      lIdxSource = mRTFBox.Text.IndexOf("www.", lIdxSource, StringComparison.CurrentCultureIgnoreCase)
      If lIdxSource >= 0 Then
        'es ist zuerst zu checkem, ob wir nicht schon (in A HREF) ein http:// davor haben.
        If lIdxSource = 0 OrElse mRTFBox.Text.Substring(lIdxSource - 1, 1) <> "/" Then
          mRTFBox.Select(lIdxSource, 1) 'die gefundene Position ist ohne Adresse.
          mRTFBox.SelectedText = mRTFBox.SelectedText.Insert(0, "http://")
          ' Skips the seven inserted characters; with the +1 below the search resumes one past the
          ' original w, e.g. a match at 4 resumes at 12.
          lIdxSource += 7
        End If
        lIdxSource += 1
      End If
    Loop Until lIdxSource = -1

    lIdxSource = 0
    Do
      ' Second pass: every :// is taken as the middle of a URL, including those the first pass
      ' just created.
      lIdxSource = mRTFBox.Text.IndexOf("://", lIdxSource, StringComparison.CurrentCultureIgnoreCase)
      If lIdxSource >= 0 Then
        Dim lStartIdx, lEndIdx As Integer
        Dim lLinkAdresse, lStr As String
        Dim lIdxTest As Integer
        lStartIdx = 0
        ' Walks left over the letters A to Z and a to z to find where the scheme starts; if
        ' letters reach the start of the text, the URL starts at 0.
        For lIdxTest = lIdxSource - 1 To 0 Step -1
          lStr = mRTFBox.Text.Substring(lIdxTest, 1)
          If lStr >= "A" AndAlso lStr <= "Z" Then Continue For
          If lStr >= "a" AndAlso lStr <= "z" Then Continue For
          lStartIdx = lIdxTest + 1
          Exit For
        Next
        lEndIdx = mRTFBox.Text.Length - 1 'Endpos ist eigentlich das ende des Textes (max)
        For lIdxTest = lIdxSource + 3 To mRTFBox.Text.Length - 1
          Dim lStr2 As String = mRTFBox.Text.Substring(lIdxTest, 1)
          If lStr2 = " " OrElse lStr2 = vbLf Then
            lEndIdx = lIdxTest - 1
            Exit For
          End If
          If lStr2 <> ")" AndAlso lStr2 <> "." AndAlso lStr2 <> "," AndAlso lStr2 <> ";" Then Continue For
          ' A punctuation mark that is the very last character of the text stays inside the URL.
          If lIdxTest >= mRTFBox.Text.Length - 1 Then Continue For
          lStr2 = mRTFBox.Text.Substring(lIdxTest + 1, 1)
          If lStr2 <> " " AndAlso lStr2 <> vbLf AndAlso lStr2 <> """" AndAlso lStr2 <> "," AndAlso lStr2 <> ")" Then Continue For
          lEndIdx = lIdxTest - 1
          Exit For
        Next
        mRTFBox.Select(lStartIdx, lEndIdx - lStartIdx + 1)
        lLinkAdresse = mRTFBox.SelectedText
        ' Forms marker-start a href= marker-quote URL marker-quote marker-end URL marker-start /a
        ' marker-end, which the output loop renders as <a href="URL">URL</a>.
        lLinkAdresse = lLinkAdresse.Insert(0, lControlCodeLinkStart & "a href=" & lControlCodeLinkDest)
        lLinkAdresse = lLinkAdresse & lControlCodeLinkDest
        lLinkAdresse = lLinkAdresse & lControlCodeLinkEnd
        lLinkAdresse = lLinkAdresse & mRTFBox.SelectedText
        lLinkAdresse = lLinkAdresse & lControlCodeLinkStart & "/a" & lControlCodeLinkEnd
        mRTFBox.SelectedText = lLinkAdresse
        ' Resumes after the whole inserted text so the :// inside both copies of the URL is not
        ' matched again.
        lIdxSource = lStartIdx + lLinkAdresse.Length
      End If
    Loop Until lIdxSource = -1

    'wir müssen auch das "First Ident" bestimmen:
    mRTFBox.Select(0, 1)
    ' The first character's formatting is the starting state; later characters emit tags only
    ' where they differ from it.
    lColor = mRTFBox.SelectionColor
    lBackColor = mRTFBox.SelectionBackColor
    lAlignment = mRTFBox.SelectionAlignment
    With mRTFBox.SelectionFont
      lBold = .Bold
      lItalic = .Italic
      lStrikeout = .Strikeout
      lUnderline = .Underline
      lFont = .FontFamily.Name
      lSize = .Size
    End With
    ' Colors are written as HTML colors: a known color by its name, any other as #RRGGBB.
    With lBuilder
      .Append("<span style=" & Chr(34) & "font-family: ")
      .Append(lFont)
      .Append("; font-size: ")
      .Append(lSize.ToString)
      .Append("pt; color: ")
      .Append(ColorTranslator.ToHtml(lColor))
      .Append("; background-color: ")
      .Append(ColorTranslator.ToHtml(lBackColor))
      .Append(Chr(34) & ">")
    End With
    'Alignment immer angeben!!!
    Select Case lAlignment
      ' HorizontalAlignment has only Left, Right and Center, so a paragraph is always opened here
      ' and closed at the end.
      Case HorizontalAlignment.Left
        lBuilder.Append("<p align=left>")
      Case HorizontalAlignment.Right
        lBuilder.Append("<p align=right>")
      Case HorizontalAlignment.Center
        lBuilder.Append("<p align=center>")
    End Select
    If lBold Then lBuilder.Append("<b>")
    If lItalic Then lBuilder.Append("<i>")
    If lStrikeout Then lBuilder.Append("<s>")
    If lUnderline Then lBuilder.Append("<u>")
    ' Snapshot of the text after both link passes; its indices match box positions because the
    ' loop below never edits the text.
    Dim lChars As Char() = mRTFBox.Text.ToCharArray
    Dim lCharIndex As Integer
    Dim lChar As Char
    Dim lFontTest As Font
    For lCharIndex = 0 To mRTFBox.Text.Length - 1
      lChar = lChars(lCharIndex)
      ' A line feed becomes <br> without any format check, so a change of formatting there shows
      ' up on the next character.
      If lChar = ControlChars.Lf Then
        lBuilder.Append("<br>")
      Else

        ' Each character is selected on its own to read its formatting, so the cost grows with the
        ' length of the text.
        mRTFBox.Select(lCharIndex, 1)
        lFontTest = mRTFBox.SelectionFont
        ' Any change of colour, back colour, font family or size closes the current span and opens
        ' a new one with all four values; bold, italic, strikeout and underline are tracked
        ' separately and are not reset here.
        If mRTFBox.SelectionColor <> lColor OrElse mRTFBox.SelectionBackColor <> lBackColor OrElse lFontTest.FontFamily.Name <> lFont OrElse lFontTest.Size <> lSize Then
          lColor = mRTFBox.SelectionColor
          lBackColor = mRTFBox.SelectionBackColor
          lFont = lFontTest.FontFamily.Name
          lSize = lFontTest.Size
          With lBuilder
            .Append("</span><span style=" & Chr(34) & "font-family: ")
            .Append(lFont)
            .Append("; font-size: ")
            .Append(lSize.ToString)
            .Append("pt; color: ")
            .Append(ColorTranslator.ToHtml(lColor))
            .Append("; background-color: ")
            .Append(ColorTranslator.ToHtml(lBackColor))
            .Append(Chr(34) & ">")
          End With
        End If

        With lFontTest
          ' Each style flag opens its tag when it turns on and closes it when it turns off, e.g.
          ' plain a followed by bold b gives a<b>b.
          If .Bold <> lBold Then
            lBold = .Bold
            If Not lBold Then lBuilder.Append("</b>") Else lBuilder.Append("<b>")
          End If
          If .Italic <> lItalic Then
            lItalic = .Italic
            If Not lItalic Then lBuilder.Append("</i>") Else lBuilder.Append("<i>")
          End If
          If .Strikeout <> lStrikeout Then
            lStrikeout = .Strikeout
            If lStrikeout = False Then lBuilder.Append("</s>") Else lBuilder.Append("<s>")
          End If
          If .Underline <> lUnderline Then
            lUnderline = .Underline
            If lUnderline = False Then lBuilder.Append("</u>") Else lBuilder.Append("<u>")
          End If
        End With

        ' A change of alignment ends the current paragraph and starts one with the new alignment.
        If mRTFBox.SelectionAlignment <> lAlignment Then
          lAlignment = mRTFBox.SelectionAlignment
          Select Case lAlignment
            Case HorizontalAlignment.Left
              lBuilder.Append("</p><p align=left>")
            Case HorizontalAlignment.Right
              lBuilder.Append("</p><p align=right>")
            Case HorizontalAlignment.Center
              lBuilder.Append("</p><p align=center>")
          End Select
        End If

        ' Real <, > and & are escaped; only the three markers become <, " and >, completing the
        ' anchor tags; every other character goes through HtmlEncode.
        If lChar = "<"c Then
          lBuilder.Append("&lt;")
        ElseIf lChar = ">"c Then
          lBuilder.Append("&gt;")
        ElseIf lChar = "&"c Then
          lBuilder.Append("&amp;")
        ElseIf lChar = lHTMLStartLink Then
          lBuilder.Append("<")
        ElseIf lChar = lHTMLDestLink Then
          lBuilder.Append("""")
        ElseIf lChar = lHTMLEndLink Then
          lBuilder.Append(">")
        Else
          lBuilder.Append(HttpUtility.HtmlEncode(lChar.ToString))
        End If
      End If
    Next

    'close all attribs
    If lBold Then lBuilder.Append("</b>")
    If lItalic Then lBuilder.Append("</i>")
    If lStrikeout Then lBuilder.Append("</s>")
    If lUnderline Then lBuilder.Append("</u>")
    ' Closes the last paragraph and then the one span still open; each earlier span was closed
    ' when the next one opened.
    lBuilder.Append("</p>")


    lBuilder.Append("</span>")

    Return lBuilder.ToString

  End Function
#End Region

#Region "Properties"
  ''' <summary>
  ''' When set before ClearTable or WholeTable2HTML, it receives the running row count every tenth
  ''' row and can stop the loop by returning False from SetValue.
  ''' </summary>
  Public Property Progress() As iProgress
    Get
      Return mProgress
    End Get
    Set(ByVal value As iProgress)
      mProgress = value
    End Set
  End Property

#End Region


#Region " IDisposable Support "

  Private disposedValue As Boolean = False        ' Dient zur Erkennung redundanter Aufrufe.

  ' IDisposable
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    If Not Me.disposedValue Then
      If disposing Then
        mRTFBox.Dispose()
        mRTFBox = Nothing
        mProgress = Nothing

      End If
    End If
    Me.disposedValue = True
  End Sub

#Region " IDisposable Support "
  ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster korrekt zu implementieren.
  Public Sub Dispose() Implements IDisposable.Dispose
    ' Setzen Sie diesen Code nicht in eine Zerstörungsmethode (wie z. B. Dispose) ein. Rufen Sie die überladene Dispose-Methode auf, die den Parameter "disposing" akzeptiert. Siehe hierzu den Code oben.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
#End Region

#End Region

End Class
