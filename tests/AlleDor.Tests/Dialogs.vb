Imports System.Reflection

''' <summary>
''' Answers the modal dialogs a test runs into, as a user would: each answer clicks the button of
''' that caption on the next dialog that shows, or closes it when no button has that caption, or,
''' given as an action, acts on the dialog; what each dialog said is kept.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private WithEvents mTimer As New Timer With {.Interval = 50}
    Private mAnswers As New Queue(Of Object)
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ByVal ParamArray pAnswers() As Object)
        For Each lAnswer As Object In pAnswers
            mAnswers.Enqueue(lAnswer)
        Next
        mTimer.Start()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        ' The newest modal window is the one on top.
        For Each lForm As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            If Not lForm.Modal OrElse Not lForm.Visible Then Continue For
            Dim lMessage As Object = lForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(lForm)
            Seen.Add(If(lMessage, String.Join(" ", New Control() {lForm}.Concat(AllControls(lForm)).Select(Function(c) c.Text))).ToString())
            Dim lAnswer As Object = If(mAnswers.Count > 0, mAnswers.Dequeue(), "")
            If TypeOf lAnswer Is Action(Of Form) Then
                CType(lAnswer, Action(Of Form))(lForm)
                Exit For
            End If
            Dim lButton As Button = AllControls(lForm).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = lAnswer.ToString())
            If lButton IsNot Nothing Then lButton.PerformClick() Else lForm.Close()
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' An answer for a file dialog: types the path as the file name and accepts it.
    ''' </summary>
    Public Shared Function File(ByVal pPath As String) As Action(Of Form)
        Return Sub(f)
                   AllControls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pPath
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Private Shared Function AllControls(ByVal pParent As Control) As IEnumerable(Of Control)
        Return pParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
    End Sub

End Class
