Partial Public Class TextBoxEx

	''' <summary>
	''' F3 in date mode: a month calendar below the box. The picked date goes into the box in the
	''' form the date mode uses, as a user change; Escape leaves the box as it is.
	''' </summary>
	Public Sub ShowCalendar()
		Dim lForm As New Form
		Dim lCalendar As New MonthCalendar
		lCalendar.MaxSelectionCount = 1
		If TypeOf DateValue Is Date Then lCalendar.SetDate(CDate(DateValue))
		AddHandler lCalendar.DateSelected, Sub(s, e) lForm.DialogResult = DialogResult.OK
		lForm.KeyPreview = True
		AddHandler lForm.KeyDown, Sub(s, e) If e.KeyCode = Keys.Escape Then lForm.DialogResult = DialogResult.Cancel
		lForm.FormBorderStyle = FormBorderStyle.None
		lForm.ShowInTaskbar = False
		lForm.StartPosition = FormStartPosition.Manual
		lForm.Location = PointToScreen(New Point(0, Height))
		lForm.Controls.Add(lCalendar)
		lForm.ClientSize = lCalendar.Size
		If lForm.ShowDialog(FindForm()) = DialogResult.OK Then
			SetValue(lCalendar.SelectionStart)
			UserAction = True
		End If
		lForm.Dispose()
	End Sub

End Class
