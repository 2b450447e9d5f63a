Imports System.Reflection

''' <summary>
''' Answers the modal dialogs a test runs into, as a user would: each answer clicks the button of
''' that caption on the next dialog that shows, or closes it when no button has that caption, and
''' keeps what the dialog said.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private WithEvents mTimer As New Timer With {.Interval = 50}
    Private mAnswers As New Queue(Of String)
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ByVal ParamArray pAnswers() As String)
        For Each lAnswer As String In pAnswers
            mAnswers.Enqueue(lAnswer)
        Next
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each lForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not lForm.Modal OrElse Not lForm.Visible Then Continue For
            Dim lMessage As Object = lForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(lForm)
            Seen.Add(If(lMessage, lForm.Text).ToString())
            Dim lAnswer As String = If(mAnswers.Count > 0, mAnswers.Dequeue(), "")
            Dim lButton As Button = AllControls(lForm).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = lAnswer)
            If lButton IsNot Nothing Then lButton.PerformClick() Else lForm.Close()
            Exit For
        Next
    End Sub

    Private Shared Function AllControls(ByVal pParent As Control) As IEnumerable(Of Control)
        Return pParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
    End Sub

End Class
