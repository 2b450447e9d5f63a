Imports System.ComponentModel
Imports System.Globalization

Partial Public Class TextBoxEx
	Inherits TextBox
	Implements IDorrelinControlEdit, IDorrelinControlExtender

	''' <summary>
	''' DateValue returns this when the text does not parse as a date, so callers can store it in a
	''' database field unchanged.
	''' </summary>
	Public NODATE As Object = DBNull.Value
	Private mToolTipText As String = String.Empty
	Private mToolTipExContainer As IDorrelinToolTipExContainer
	Private mEnterToTab As Boolean = True
	Private mUserAction As Boolean = False
	Private mNullAllowed As Boolean = True
	Private mForceNull As Boolean = True
	Private mStrFormatMask As String = String.Empty
	Private mInputMode As eInputmode = eInputmode.eim_Text
	Private mMinValue As Decimal = Decimal.MinValue
	Private mMaxValue As Decimal = Decimal.MaxValue
	Private mErrorProvider As ErrorProvider = Nothing

	Public Enum eInputmode
		eim_Undefined = 0			' Undefiniert
		eim_Text = 1				' Text (Default!)
		eim_Integer = 2				' Normale Ganzzahl
		eim_Float = 3				' Fliesskommazahl
		eim_PositiveInteger = 4		' Positive Ganzzahl (inkl. Null!)
		eim_PositiveFloat = 5		' Positive Fliesskommazahl (inkl. Null!)
		eim_Date = 6				' Datumsangabe
		eim_Time = 7				' Zeitangabe
		eim_TextUCase = 8			' Text in Grossbuchstaben

	End Enum
	Public Class ValidationErrorEventArgs
		Public ShowErrorProvider As Boolean = True
		Public ErrorProviderText As String = "Invalid"
	End Class
	Public Delegate Sub ValidationErrorEventHandler(ByVal Sender As Object, ByVal e As ValidationErrorEventArgs)
	Public Event ValidationError As ValidationErrorEventHandler

	<Browsable(False)>
	Public Property ErrProvider() As ErrorProvider
		Get
			Return mErrorProvider
		End Get
		Set(value As ErrorProvider)
			mErrorProvider = value
		End Set
	End Property

	<DefaultValue(-7.9228163E+28F)>
	Public Property MinValue As Decimal
		Get
			Return mMinValue
		End Get
		Set(value As Decimal)
			mMinValue = value
		End Set
	End Property

	<DefaultValue(7.9228163E+28F)>
	Public Property MaxValue As Decimal
		Get
			Return mMaxValue
		End Get
		Set(value As Decimal)
			mMaxValue = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Returns TRUE if the user has changed the control")>
	<DefaultValue(False)> _
	Public Property UserAction As Boolean Implements IDorrelinControlEdit.UserAction
		Get
			Return mUserAction
		End Get
		Set(value As Boolean)
			mUserAction = value
		End Set
	End Property

	<DefaultValue(True)> _
	Public Property NullAllowed As Boolean
		Get
			Return mNullAllowed
		End Get
		Set(value As Boolean)
			mNullAllowed = value
		End Set
	End Property

	<DefaultValue(True)> _
	Public Property ForceNull As Boolean
		Get
			Return mForceNull
		End Get
		Set(value As Boolean)
			mForceNull = value
		End Set
	End Property

	<DefaultValue("")> _
	Public Property FormatMask As String
		Get
			Return mStrFormatMask
		End Get
		Set(value As String)
			mStrFormatMask = value
		End Set
	End Property

	<DefaultValue(eInputmode.eim_Text)> _
	Public Property InputMode As eInputmode
		Get
			Return mInputMode
		End Get
		Set(value As eInputmode)
			mInputMode = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("Label for additional showing of the tooltip")>
	<DefaultValue(GetType(ToolStripStatusLabel), Nothing)> _
	Public Property ToolTipExContainer As IDorrelinToolTipExContainer Implements IDorrelinControlExtender.ToolTipExContainer	'Label for additional showing of tooltip
		Get
			Return mToolTipExContainer
		End Get
		Set(value As IDorrelinToolTipExContainer)
			mToolTipExContainer = value
		End Set
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<DefaultValue("")>
	<Browsable(False)> _
	Public Property ToolTipText As String Implements IDorrelinControlExtender.ToolTipText				'standart synchronized with tooltip provider
		Get
			Return mToolTipText
		End Get
		Set(value As String)
			mToolTipText = value
			ctrGlobals.gToolTip.SetToolTip(Me, value)
		End Set
	End Property

	<DefaultValue(True), Description("If TRUE: [Enter] acts like [Tab]")> _
	Public Property EnterToTab As Boolean Implements IDorrelinControlEdit.EnterToTab
		Get
			Return mEnterToTab
		End Get
		Set(value As Boolean)
			mEnterToTab = value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property NumValue() As Decimal
		Get
			' A failed parse leaves x at 0, so empty or non-numeric text reads as 0. A null
			' provider means the current culture.
			Dim x As Decimal
			Decimal.TryParse(Text, Globalization.NumberStyles.Any, Nothing, x)
			Return x
		End Get
		Set(ByVal val As Decimal)
			SetValue(val)
		End Set
	End Property
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Public Property DateValue() As Object
		Get
			Dim x As Date
			If Date.TryParse(Me.Text, x) Then
				Return x
			Else
				Return NODATE
			End If
		End Get
		Set(val As Object)
			' Goes through SetText, so the string is formatted for the input mode and UserAction
			' is reset. Nothing clears the box.
			SetText(Convert.ToString(val))
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	<DefaultValue("")>
	Public Property StringValue() As String
		Get
			Return Text
		End Get
		Set(ByVal Value As String)
			SetText(Value)
		End Set
	End Property

	''' <summary>
	''' Every assignment to Text is routed through SetText, so programmatic values are formatted and
	''' do not count as user changes.
	''' </summary>
	Public Overrides Property Text As String
		Get
			Return MyBase.Text
		End Get
		Set(value As String)
			SetText(value)
		End Set
	End Property
	Private Sub TextBoxEx_Enter(sender As Object, e As EventArgs) Handles Me.Enter
		' Selecting everything on entry lets the first keystroke replace the old value.
		Me.SelectAll()
		If ToolTipExContainer IsNot Nothing Then
			ToolTipExContainer.Text = ToolTipText
		End If
	End Sub
	Private Sub TextBoxEx_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		Select Case e.KeyCode
			Case Keys.Enter
				If EnterToTab Then
					' Capture the Enter-Key and press the Tab instead
					e.SuppressKeyPress = True
					SendKeys.Send("{TAB}")
				End If
			Case Keys.F3
				If mInputMode = eInputmode.eim_Date Then
					e.SuppressKeyPress = True
					ShowCalendar()
				End If
		End Select
	End Sub

	Public Sub SetText(Text As String)
		' Setting the text raises TextChanged, which sets UserAction to True. UserAction must
		' therefore be reset after this call, not before it.
		MyBase.Text = Text
		FormatText()
		UserAction = False
	End Sub

	Public Sub SetValue(Value As Object)
		' Formatiert aufgrund von InputMode den Value und setzt den Text in der Box.
		If IsDBNull(Value) OrElse Value Is Nothing Then
			SetText(String.Empty)
		Else
			Select Case mInputMode
				Case eInputmode.eim_Date, eInputmode.eim_Time
					If TypeOf Value Is DateTimeEx Then
						Dim x As DateTimeEx = DirectCast(Value, DateTimeEx)
						If x.HasValue Then
							If mInputMode = eInputmode.eim_Date Then
								SetText(x.Value.ToShortDateString)
							ElseIf mInputMode = eInputmode.eim_Time Then
								SetText(x.Value.ToShortTimeString)
							Else
								SetText(x.Value.ToString("MM/yyyy"))
							End If
						Else
							SetText(String.Empty)
						End If
					Else
						If IsDate(Value) Then
							Dim d As Date = CDate(Value)
							If mInputMode = eInputmode.eim_Date Then
								SetText(d.ToShortDateString)
							ElseIf mInputMode = eInputmode.eim_Time Then
								SetText(d.ToShortTimeString)
							Else
								SetText(d.ToString("MM/yyyy"))
							End If
						Else
							SetText(String.Empty)
						End If
					End If
				Case Else
					SetText(Value.ToString)
			End Select
		End If
	End Sub

	Protected Function FormatText() As Boolean
		Dim d As Date
		Dim n As Decimal
		Dim s As String = Text
		' An empty box is valid only when NullAllowed. Otherwise it goes on to the mode checks,
		' and a numeric mode fails on IsNumeric.
		If s.Length = 0 AndAlso NullAllowed Then
			Return True
		End If
		Select Case mInputMode
			Case eInputmode.eim_Integer, eInputmode.eim_Float, eInputmode.eim_PositiveInteger, eInputmode.eim_PositiveFloat
				If Not IsNumeric(s) Then Return False
				' n is only set in numeric modes. In date, time and text modes it stays 0, and the
				' later numeric steps do not apply.
				n = NumValue
				' With ForceNull a zero entry is shown as an empty box rather than "0".
				If ForceNull AndAlso n = 0 Then
					MyBase.Clear()
					Return True
				End If
		End Select
		Select Case mInputMode
			Case eInputmode.eim_Date
				s = VerifyDateInput(s)
				' The normalised input is written back before parsing, so a failed entry still
				' shows the tidied text while the error is reported.
				MyBase.Text = s
				If Not Date.TryParse(s, d) Then Return False
				s = d.ToShortDateString
			Case eInputmode.eim_Time
				s = VerifyTimeInput(s)
				MyBase.Text = s
				If Not Date.TryParse(s, d) Then Return False
				s = d.ToShortTimeString
			Case eInputmode.eim_PositiveFloat, eInputmode.eim_PositiveInteger
				' Zero passes here. The positive modes reject only negative values.
				If n < 0 Then Return False
		End Select

		Select Case mInputMode
			Case eInputmode.eim_PositiveInteger, eInputmode.eim_Integer
				' Integer modes reject any fraction, so 3.5 fails while 3.0 passes.
				If n <> Decimal.Truncate(n) Then Return False
		End Select

		If mStrFormatMask.Length > 0 Then
			Select Case mInputMode
				Case eInputmode.eim_Integer, eInputmode.eim_Float, eInputmode.eim_PositiveInteger, eInputmode.eim_PositiveFloat
					s = n.ToString(mStrFormatMask)
				Case eInputmode.eim_Date, eInputmode.eim_Time
					s = d.ToString(mStrFormatMask)
				Case Else
					' In text modes the mask is applied only when the whole text is numeric. Other
					' text is left as typed.
					If IsNumeric(s) Then
						s = NumValue.ToString(mStrFormatMask)
					End If
			End Select
		End If

		MyBase.Text = s
		Return True
	End Function

	''' <summary>
	''' Only the upper-case mode changes keystrokes. The numeric modes accept any key here, and
	''' their input is checked later in FormatText.
	''' </summary>
	Private Sub TextBoxEx_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
		Select Case mInputMode
			Case eInputmode.eim_Text, eInputmode.eim_Undefined
			Case eInputmode.eim_PositiveFloat, eInputmode.eim_Float
			Case eInputmode.eim_PositiveInteger, eInputmode.eim_Integer
			Case eInputmode.eim_TextUCase
				e.KeyChar = Char.ToUpper(e.KeyChar)
		End Select
	End Sub

	Private Sub TextBoxEx_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
		UserAction = True
	End Sub

	Private Sub TextBoxEx_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Validating
		' Runs only after a user edit, so values set through SetText are not checked again.
		' Read-only boxes are never checked.
		If UserAction AndAlso Not Me.ReadOnly Then
			If Not FormatText() Then
				' invalid InputMode
				e.Cancel = True
				' The event is raised only when an ErrorProvider is attached. Without one the
				' field is still cancelled, but nothing is reported.
				If mErrorProvider IsNot Nothing Then
					Dim x As New ValidationErrorEventArgs()
					RaiseEvent ValidationError(Me, x)
					If x.ShowErrorProvider Then
						mErrorProvider.SetError(Me, x.ErrorProviderText)
					End If
				End If
				SelectAll()
			Else
				Select Case InputMode
					Case eInputmode.eim_Float, eInputmode.eim_Integer, eInputmode.eim_PositiveFloat, eInputmode.eim_PositiveInteger
						' An empty box that allows null holds no number, so no bound applies.
						If Text.Length = 0 AndAlso NullAllowed Then Exit Select
						' An out-of-range number is replaced by the nearer bound and focus is
						' held. Writing the text marks it as a user change again, so the bound
						' itself is checked on the next attempt to leave.
						If MinValue > NumValue Then
							e.Cancel = True
							MyBase.Text = MinValue.ToString
							SelectAll()
							Return
						ElseIf MaxValue < NumValue Then
							e.Cancel = True
							MyBase.Text = MaxValue.ToString
							SelectAll()
							Return
						End If
				End Select
				' The error mark is cleared only after a fully valid entry.
				If mErrorProvider IsNot Nothing Then
					mErrorProvider.SetError(Me, "")
				End If
			End If
		End If
	End Sub

	Public Function IntValue() As Integer
		Dim n As Integer
		' The text is read as NumValue reads it, so a masked "1,000" or "3.00" gives its number.
		Int32.TryParse(Text, Globalization.NumberStyles.Any, Nothing, n)
		Return n
	End Function

	Public Function GetValue() As Object
		' An empty box maps to DBNull only when NullAllowed. Otherwise integer modes return 0 and
		' text modes return the empty string.
		If Text.Length = 0 AndAlso NullAllowed Then
			Return DBNull.Value
		End If
		Select Case InputMode
			Case eInputmode.eim_Date, eInputmode.eim_Time
				Return DateValue
			Case eInputmode.eim_Float, eInputmode.eim_PositiveFloat
				Return NumValue
			Case eInputmode.eim_Integer, eInputmode.eim_PositiveInteger
				Return IntValue()
			Case Else
				Return Text
		End Select
	End Function

	Public Shadows Sub Clear()
		MyBase.Clear()
		UserAction = False
	End Sub

	Private Function VerifyDateInput(s As String) As String
		' Versucht, eine Datumseingabe zu Parsen und in ein ordentliches Format zu wandeln
		If Not Helper.EnhancedDateInput Then Return s
		s = s.Trim
		' Text that already reads as a date is left alone. Only runs of four or more digits are
		' rebuilt.
		If Not IsDate(s) AndAlso IsNumeric(s) AndAlso s.Length >= 4 Then
			If s.Length > 6 Then
				' Seven digits gain a leading zero. More than eight keep only the last eight
				' digits.
				s = Strings.Right("00" & s, 8)
			Else
				' Four or five digits are left-padded to six, so "12345" becomes "012345".
				s = Strings.Right("000000" & s, 6)
			End If
			' Four-digit input always starts with "00" after padding. Those zeros are dropped and
			' the current four-digit year is appended.
			If s.StartsWith("00") Then
				s = Mid(s, 3) & Date.Now.Year.ToString("0000")
			End If
			' The result is split 2 + 2 + rest and joined with the culture's date separator. For
			' example, "012345" becomes "01/23/45" where the separator is "/".
			s = Strings.Left(s, 2) + Globalization.DateTimeFormatInfo.CurrentInfo.DateSeparator + Mid$(s, 3, 2) + Globalization.DateTimeFormatInfo.CurrentInfo.DateSeparator + Mid$(s, 5)
		End If
		Return s
	End Function

	Private Function VerifyTimeInput(s As String) As String
		' Versucht, eine Zeiteingabe zu parsen in ein ordentliches Format zu wandeln
		If Not Helper.EnhancedDateInput Then Return s
		s = s.Trim
		If Not IsDate(s) AndAlso IsNumeric(s) Then
			' A single digit is read as the hour, so "9" becomes "0900".
			If s.Length = 1 Then
				s = "0" & s & "00"
			Else
				' Longer input is padded on the right or cut to four digits, so "15" becomes
				' "1500" and "153045" becomes "1530".
				s = Strings.Left(s & "0000", 4)
			End If
			' The result is the first two digits, the culture's time separator, then the next two,
			' so "1530" becomes "15:30".
			s = Strings.Left(s, 2) + Globalization.DateTimeFormatInfo.CurrentInfo.TimeSeparator + Mid$(s, 3, 2)
		End If
		Return s
	End Function

	Public Sub New()
		' Mono's TextBox brings a ContextMenu of its own, which shows before the ContextMenuStrip.
		ContextMenu = Nothing
		ContextMenuStrip = ContextMenuTB.AutoVerbMenu()
	End Sub

	Protected Overrides Sub Dispose(disposing As Boolean)
		If disposing Then
			' Clears this control's entry in the shared tooltip so it no longer refers to the
			' disposed box.
			ctrGlobals.gToolTip.SetToolTip(Me, Nothing)
		End If
		MyBase.Dispose(disposing)
	End Sub

	Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
		If keyData = Keys.Delete Then
			' With no selection, the character after the caret is selected. A Delete handled as a
			' command key then still removes one character.
			If Me.SelectionLength = 0 Then
				Me.SelectionLength = 1
			End If
		End If
		Return MyBase.ProcessCmdKey(msg, keyData)
	End Function
End Class
