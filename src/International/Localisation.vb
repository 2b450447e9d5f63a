Imports System.IO

Namespace International

    ''' <summary>
    ''' The texts of the user interface, read from the language file: its first line names the
    ''' file, each further line holds a number, the German and the English text, split by tabs.
    ''' </summary>
    Public Class Localisation

        Private Const mClassName As String = ".Localisation."

        Private mTexts As New Dictionary(Of Integer, String())
        Private mLanguageDB As String
        Private mLanguageID As String = "DE"

        Public Sub New(ByVal pPath As String)
            Try
                Dim lLines() As String = File.ReadAllLines(pPath, System.Text.Encoding.UTF8)
                mLanguageDB = lLines(0)
                For lI As Integer = 1 To lLines.Length - 1
                    Dim lParts() As String = lLines(lI).Split(ControlChars.Tab)
                    If lParts.Length = 3 Then mTexts(CInt(lParts(0))) = lParts
                Next
            Catch ex As Exception
                ex.Source = mClassName & "New." & ex.Source
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' The text of a number in the current language; an unknown number gives an empty text.
        ''' </summary>
        Public Function Text(ByVal pNumber As Integer) As String
            Dim lParts() As String = Nothing
            If Not mTexts.TryGetValue(pNumber, lParts) Then Return String.Empty
            If mLanguageID = "EN" Then Return lParts(2)
            Return lParts(1)
        End Function

        Public Property LanguageID() As String
            Get
                Return mLanguageID
            End Get
            Set(ByVal value As String)
                mLanguageID = value
            End Set
        End Property

        Public ReadOnly Property LanguageDB() As String
            Get
                Return mLanguageDB
            End Get
        End Property

    End Class

End Namespace
