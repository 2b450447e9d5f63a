Partial Public Class Progress
    Inherits frmTemplate
    Implements iProgress

#Region "Eigene Funktionen"

    Private Sub Progress_Load(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles MyBase.Load
        btCancel.Text = gGlossary.Localisation.Text(14)
    End Sub

    ''' <summary>
    ''' Setzt den maximalen Wert (0 = keine Anzeige).
    ''' </summary>
    ''' <param name="pMax">
    ''' "0" zum Verbergen der Anzeige.
    ''' </param>
    ''' <remarks></remarks>
    Public Sub SetMax( _
                ByVal pMax As Integer) Implements iProgress.SetMax
        ' Zero or a negative maximum only hides the bar; Value and Maximum keep their old numbers.
        If pMax <= 0 Then
            ProgressBar1.Visible = False
        Else
            ProgressBar1.Visible = True
            With ProgressBar1
                ' Value is reset before Maximum, so each new range starts with an empty bar rather
                ' than an old position.
                .Value = 0
                .Maximum = pMax
            End With
        End If
        ' Refresh repaints at once, because the caller keeps the UI thread busy while it reports
        ' progress.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Setzt den Statustext.
    ''' </summary>
    ''' <param name="pStatus">
    ''' Legt den Statustext fest.
    ''' </param>
    ''' <remarks></remarks>
    Public Sub SetStatus( _
                ByVal pStatus As String) Implements iProgress.SetStatus
        lbStatus.Text = pStatus
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Setzt den Fenstertitel.
    ''' </summary>
    ''' <param name="pTitle">
    ''' Legt den Fenstertitel fest.
    ''' </param>
    ''' <remarks></remarks>
    Public Sub SetTitle( _
                ByVal pTitle As String) Implements iProgress.SetTitle
        Me.Text = pTitle
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Setzt den aktuellen Wert.
    ''' </summary>
    ''' <param name="pValue">
    ''' Legt den aktuellen Wert fest.
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetValue( _
                    ByVal pValue As Integer) As Boolean Implements iProgress.SetValue
        Try
            ' DoEvents lets a pending Cancel click reach btCancel_Click before mCanceled is read
            ' below.
            Application.DoEvents()
            ' A value outside 0..Maximum throws, and the Catch then returns True, so that call
            ' reports "continue" even after Cancel.
            ProgressBar1.Value = pValue
            Me.Refresh()
            ' False tells the caller to stop its loop.
            If mCanceled Then   '--> Keine weiteren User-Eingaben bearbeiten
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

#End Region 'Eigene Funktionen

#Region "iProgress"

    'Variablen

    Private mCanceled As Boolean = False
    Private mCanceledEnabled As Boolean = False

    Private mMaxSteps As Integer = 1
    Private mStep As Integer = 1

    ''' <summary>
    '''  Aktiviert den Cancel-Button.
    ''' </summary>
    ''' <value>"True" oder "False".</value>
    Public Property CancelEnabled() As Boolean Implements iProgress.CancelEnabled
        Get
            Return mCanceledEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' The button is always made visible; passing False only disables it.
            btCancel.Visible = True
            mCanceledEnabled = Value
            btCancel.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' This only sets the flag. The running work sees it at its next SetValue or WasCanceled call.
    ''' </summary>
    Private Sub btCancel_Click(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles btCancel.Click
        'abbruch
        mCanceled = True
    End Sub

    ''' <summary>
    ''' Gesamtschritte.
    ''' </summary>
    ''' <value>Wert.</value>
    Public Property Stepcount() As Integer Implements iProgress.Stepcount
        Get
            Return mMaxSteps
        End Get
        Set(ByVal pValue As Integer)
            ' The total only appears at the next ActStep assignment, so set Stepcount first.
            mMaxSteps = pValue
        End Set
    End Property

    ''' <summary>
    ''' Aktuellen Schritt setzen/lesen.
    ''' </summary>
    ''' <value>Wert.</value>
    ''' <returns>Wert.</returns>
    Public Property ActStep() As Integer Implements iProgress.ActStep
        Get
            Return mStep
        End Get
        Set(ByVal pValue As Integer)
            mStep = pValue
            With ProgressBar1
                .Value = 0
                .Refresh()
            End With
            ' Localisation text 47 gets the step as {0} and the total as {1}, for example 2 and 5.
            lbStep.Text = String.Format(gGlossary.Localisation.Text(47), pValue, mMaxSteps)
            lbStep.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Rückgabe ob Dialog abgebrochen wurde.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WasCanceled() As Boolean Implements iProgress.WasCanceled
        Get
            Return mCanceled
        End Get
        Set(ByVal pValue As Boolean)
            ' Setting False lets the same dialog be reused after a cancel.
            mCanceled = pValue
        End Set
    End Property
#End Region 'iProgress

End Class
