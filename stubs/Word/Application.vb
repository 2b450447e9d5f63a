' STAND-IN for Microsoft Word, a host program that can't be had here. CreateObject("Word.Application")
' finds it by its ProgId. It holds documents as plain text: a template is read as text whose fields
' are written { MERGEFIELD Name }, a file is inserted as it is, and an application made visible
' writes the text of its active document to WordStandIn.txt in the user's documents folder (HOME).
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Word.Application")> _
Public Class Application

    ' The clipboard that Copy fills and Paste reads, shared by all applications of the process.
    Private Shared mClipboard As String = ""

    Private mDocuments As New Documents(Me)
    Private mActive As Document
    Private mVisible As Boolean

    Public Property ScreenUpdating As Boolean

    Public ReadOnly Property Documents() As Documents
        Get
            Return mDocuments
        End Get
    End Property

    Public ReadOnly Property Selection() As Selection
        Get
            Return mActive.Selection
        End Get
    End Property

    Public ReadOnly Property ActiveWindow() As Window
        Get
            Return New Window(mActive)
        End Get
    End Property

    Public Property Visible() As Boolean
        Get
            Return mVisible
        End Get
        Set(ByVal value As Boolean)
            mVisible = value
            If value AndAlso mActive IsNot Nothing Then
                File.WriteAllText(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "WordStandIn.txt"), mActive.Text)
            End If
        End Set
    End Property

    Public Sub ScreenRefresh()
    End Sub

    Public Sub Quit()
        mDocuments.List.Clear()
        mActive = Nothing
    End Sub

    Friend Property Active() As Document
        Get
            Return mActive
        End Get
        Set(ByVal value As Document)
            mActive = value
        End Set
    End Property

    Friend Shared Property Clipboard() As String
        Get
            Return mClipboard
        End Get
        Set(ByVal value As String)
            mClipboard = value
        End Set
    End Property

End Class

Public Class Documents
    Implements IEnumerable

    Private mApplication As Application
    Friend List As New List(Of Document)

    Friend Sub New(ByVal pApplication As Application)
        mApplication = pApplication
    End Sub

    ''' <summary>
    ''' A new document holding the template's text (none for an empty name); it becomes the active one.
    ''' </summary>
    Public Function Add(Optional ByVal Template As String = "", Optional ByVal NewTemplate As Boolean = False, _
                        Optional ByVal DocumentType As Integer = 0, Optional ByVal Visible As Boolean = True) As Document
        Dim lDocument As New Document(mApplication, If(String.IsNullOrEmpty(Template), "", File.ReadAllText(Template)))
        List.Add(lDocument)
        mApplication.Active = lDocument
        Return lDocument
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.GetEnumerator()
    End Function

End Class

Public Class Document

    Private mApplication As Application
    Friend Text As String
    Friend Selection As Selection

    Friend Sub New(ByVal pApplication As Application, ByVal pText As String)
        mApplication = pApplication
        Text = pText
        Selection = New Selection(Me)
    End Sub

    ''' <summary>
    ''' The fields of the document, in their order.
    ''' </summary>
    Public ReadOnly Property Fields() As IEnumerable
        Get
            Dim lFields As New List(Of Field)
            For Each lMatch As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(Text, "\{( MERGEFIELD [^}]*)\}")
                lFields.Add(New Field(Me, lMatch.Groups(1).Value))
            Next
            Return lFields
        End Get
    End Property

    Public Sub Activate()
        mApplication.Active = Me
    End Sub

    Friend Sub Close()
        mApplication.Documents.List.Remove(Me)
        mApplication.Active = mApplication.Documents.List.LastOrDefault()
    End Sub

End Class

Public Class Field

    Private mDocument As Document

    Friend Sub New(ByVal pDocument As Document, ByVal pCode As String)
        mDocument = pDocument
        Code = New Range With {.Text = pCode}
    End Sub

    Public ReadOnly Property Code As Range

    ''' <summary>
    ''' Selects the field where it stands now, the first one of its code not yet filled.
    ''' </summary>
    Public Sub [Select]()
        Dim lField As String = "{" & Code.Text & "}"
        mDocument.Selection.SetRange(mDocument.Text.IndexOf(lField), lField.Length)
    End Sub

End Class

Public Class Range
    Public Property Text As String
End Class

Public Class Selection

    Private mDocument As Document
    Private mStart As Integer
    Private mLength As Integer

    Friend Sub New(ByVal pDocument As Document)
        mDocument = pDocument
    End Sub

    Friend Sub SetRange(ByVal pStart As Integer, ByVal pLength As Integer)
        mStart = pStart
        mLength = pLength
    End Sub

    ''' <summary>
    ''' Puts the text in place of the selection; the selection then stands behind it.
    ''' </summary>
    Public Sub TypeText(ByVal Text As String)
        mDocument.Text = mDocument.Text.Remove(mStart, mLength).Insert(mStart, Text)
        SetRange(mStart + Text.Length, 0)
    End Sub

    Public Sub InsertFile(ByVal FileName As String)
        TypeText(File.ReadAllText(FileName))
    End Sub

    Public Sub TypeParagraph()
        TypeText(vbCrLf)
    End Sub

    Public Sub WholeStory()
        SetRange(0, mDocument.Text.Length)
    End Sub

    Public Sub Copy()
        Application.Clipboard = mDocument.Text.Substring(mStart, mLength)
    End Sub

    Public Sub Paste()
        TypeText(Application.Clipboard)
    End Sub

End Class

Public Class Window

    Private mDocument As Document

    Friend Sub New(ByVal pDocument As Document)
        mDocument = pDocument
    End Sub

    Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
        mDocument.Close()
    End Sub

End Class
