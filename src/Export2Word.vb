' Fills a Word template once per DataTable row through late-bound COM automation and collects all
' filled copies into one new document. Transfer starts two Word instances. For each row, one
' instance opens a hidden copy of the template and CreateOneDocument replaces its MERGEFIELD
' fields with the row's values. The whole text is then copied through the clipboard and pasted
' into a document held by the second instance. The progress object bounds the loop and can stop it
' early, and at the end the worker instance quits and the second one is shown with the result.
Imports System.IO
Imports System.Text

' Klasse Export2Word
Public Class Export2Word
    Private Const MasterTemplate As String = "Table.dot"
    ''' <summary>
    ''' The template path is fixed when the object is constructed, from the glossary's default
    ''' folder. Transfer stops with a message if that file is absent.
    ''' </summary>
    Private mDocTemplate As String = GlobalData.gGlossary.DefaultFolder & "\" & Export2Word.MasterTemplate

    Public Sub New()
    End Sub
    Public Sub Transfer(ByVal pGlossaryTable As DataTable, ByVal pProgress As iProgress)
        Dim mCounter As Integer = 0
        Dim mTextFeld As Object
        Dim mWord As Object
        Dim mWordExp As Object
        Dim mTemplate As Object

        Try
            ' 1) Checks
            If Not File.Exists(mDocTemplate) Then
                GlobalData.MsgBox(String.Format(GlobalData.gGlossary.Localisation.Text(525), mDocTemplate), MsgBoxStyle.Critical, Nothing)
                Return
            End If

            ' 2) Word initialisieren
            Try
                ' CreateObject fails when Word cannot be started. The user then sees localisation
                ' message 526 and nothing is exported.
                mWord = CreateObject("Word.Application")
                mWordExp = CreateObject("Word.Application")
            Catch ex As Exception
                GlobalData.MsgBox(GlobalData.gGlossary.Localisation.Text(526), MsgBoxStyle.Critical, Nothing)
                Return
            End Try
            mWord.ScreenUpdating = False          ' Bildschirmaktualisierung ausschalten
            mWordExp.ScreenUpdating = False

            ' 3) Export-Dokument eröffnen
            mTextFeld = mWordExp.Documents.Add("", False, 0, False)

            ' 4) Pro Datensatz 'mDocTemplate' verwenden
            pProgress.SetMax(pGlossaryTable.Rows.Count)
            Dim oOneRow As DataRow
            For Each oOneRow In pGlossaryTable.Rows
                mCounter += 1
                ' Unlike in Exporter, pProgress is required here. A False return from SetValue
                ' stops before the current row, keeping the rows already pasted.
                If Not pProgress.SetValue(mCounter) Then
                    Exit For
                End If

                ' The arguments create a hidden, ordinary document based on the template, so every
                ' row starts from a fresh, unfilled copy.
                mTemplate = mWord.Documents.Add(mDocTemplate, False, 0, False)
                CreateOneDocument(oOneRow, mCounter, mWord, mTemplate) ' pro Eintrag 

                ' 5) verlinken, Row dupl. u(entweder in Dokument mDocTemplate oder im Export-Word
                mWord.Selection.WholeStory()      ' kopiermenge: gesamter Inhalt 
                ' Copy and paste go through the system clipboard, and TypeParagraph first starts a
                ' new paragraph for each row's block.
                mWord.Selection.Copy()            ' editieren und einfügen
                mTextFeld.Activate()
                mWordExp.Selection.TypeParagraph()
                mWordExp.Selection.Paste()            ' einfügen in das Haupt-Dokument
                With mWord ' aufräumen
                    .ScreenUpdating = True
                    .ScreenRefresh()
                    .Visible = True
                    ' Closing the active window without saving discards the filled template copy.
                    .ActiveWindow.Close(False)
                End With
            Next

            ' Aufräumen
            mWord.Quit()
            ' Word kann beibehalten werden
            With mWordExp
                .ScreenUpdating = True
                .ScreenRefresh()
                .Visible = True
            End With
        Catch ex As Exception
            ' The worker Word is not left running hidden after an error.
            If mWord IsNot Nothing Then mWord.Quit()
            ' Errors from the row loop end up here and are shown to the user; Transfer does not
            ' rethrow them. This includes a field name with no matching column, for which the
            ' DataRow indexer throws.
            Helper.ShowErr(ex)
        Finally
            mTemplate = Nothing
            mWord = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Walks every field of the template copy and replaces each MERGEFIELD by writing over the
    ''' selected field. recnumber, in any case, gets the 1-based row counter. Values starting with
    ''' {\rtf are inserted as formatted RTF, and anything else is typed as plain text.
    ''' </summary>
    Private Sub CreateOneDocument(ByVal pOneRow As DataRow, ByVal pCounter As Integer, ByVal pWord As Object, ByVal pDocument As Object)
        ' Alle Keywords mit Daten füllen
        ' a) MERGEFIELD-Fields ermitteln
        For Each oField As Object In pDocument.Fields
            Dim oFieldCode As Object = oField.Code

            Dim mCode As String = oFieldCode.Text
            ' The prefix check includes the space that comes before the keyword in the field code
            ' text.
            If mCode.StartsWith(" MERGEFIELD") Then
                ' a) Kommando und Feldnamen extractieren
                Dim mFieldName As String = Me.GetMailMergeFieldName(mCode)

                ' b) Feld-Wert holen
                If mFieldName.ToLower = "recnumber" Then
                    ' bei "RecNumber" die Laufnummer einsetzen
                    oField.Select()
                    pWord.Selection.TypeText(pCounter.ToString)
                Else
                    Dim qValue As Object = pOneRow(mFieldName)
                    If qValue IsNot Nothing Then
                        Dim mValue As String = qValue.ToString

                        ' c) Inhalt in Dok.-Feld einfügen
                        If mValue.ToLower.StartsWith("{\rtf") Then
                            ' c) 1 RTF-Text einsetzen: transformieren und einfügen

                            ' Binär-Stream holen und in Bytes packen
                            Dim barrText() As Byte = Encoding.ASCII.GetBytes(mValue)

                            ' Binär-Datei auf die Platte
                            Dim mTmpFile As String = System.IO.Path.GetTempFileName
                            ' Writing the RTF to a temporary file lets InsertFile have Word
                            ' convert it, so the formatting is kept instead of the raw RTF code
                            ' being typed.
                            Using oFileWriteStream As FileStream = New FileStream(mTmpFile, FileMode.Create)
                                oFileWriteStream.Write(barrText, 0, barrText.GetLength(0))
                                oFileWriteStream.Close()
                            End Using

                            ' Temp-RTF in Dokument importieren
                            oField.Select()
                            pWord.Selection.InsertFile(mTmpFile)
                            File.Delete(mTmpFile)

                        Else ' c) 2 normalen Text (kann keine Words enthalten)
                            oField.Select()
                            If mValue.Length = 0 Then mValue = " "
                            pWord.Selection.TypeText(mValue)
                        End If
                    Else
                        ' A value of Nothing only shows the field name to the user, and the field
                        ' itself stays in the document.
                        GlobalData.MsgBox(mFieldName, MsgBoxStyle.OkOnly, Nothing)
                    End If
                End If
            End If
        Next
    End Sub

    Private Function GetMailMergeFieldName(ByVal pFieldCode As String) As String
        Dim mEx As String = ""

        ' Example: " MERGEFIELD Term \* MERGEFORMAT " loses both keywords, and Trim then removes
        ' the leftover spaces, leaving Term.
        mEx = Replace(pFieldCode, "MERGEFIELD", "")
        mEx = Replace(mEx, "\* MERGEFORMAT", "")
        mEx = Trim(mEx)
        Return mEx
    End Function
End Class
