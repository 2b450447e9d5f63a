''' <summary>
''' Formular zur Anzeige von Exceptions
''' </summary>
Public Class frmError

#Region "Fields"

    ''' <summary>
    ''' This must be set before the form loads, because Load reads its Message.
    ''' </summary>
    Private mException As Exception

#End Region 'Fields

#Region "Properties"

    ''' <summary>
    ''' Initialisiert / Gibt die anzuzeigende Exception zurück
    ''' </summary>
    Public Property Exception() As Exception
        Get
            Return mException
        End Get
        Set(ByVal value As Exception)
            mException = value
        End Set
    End Property

#End Region 'Properties

#Region "Control events"

    ''' <summary>
    ''' Schliessen der Form
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Versenden einer Fehlernachricht
    ''' </summary>
    Private Sub cmdEMail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEMail.Click
        Try
            ' Gives a subject like "Error-Report <ProductName> <ProductVersion>".
            Dim Subject As String = "Error-Report " & Application.ProductName & " " & Application.ProductVersion
            ' The mail body carries the full exception text, not only the message shown in the
            ' box.
            Helper.SendMail(Helper.SupportEMail, Subject, Me.WholeText, "")
        Catch ex As Exception
            ' The form and handler name are prefixed to Source so a failed send can be traced. The
            ' exception still propagates.
            ex.Source = Me.Name & ".cmdEMail(), " & ex.Source
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Einstellen der Form aus Code
    ''' </summary>
    Private Sub frmError_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim tlt As New ToolTip
        tlt.SetToolTip(Me.cmdEMail, "E-Mail an den Support senden")
        tlt.SetToolTip(Me.cmdOK, "Anzeige schliessen")
        tlt.SetToolTip(Me.txMsg, "Der Nachrichtentext")

        Me.txMsg.Text = Me.mException.Message
    End Sub

#End Region 'Control events

#Region "Methods"

    Private Function WholeText() As String
        ' Collects the full report text for the mail.
        Return Helper.FullTextFromException(Me.mException)
    End Function

#End Region 'Methods
End Class
