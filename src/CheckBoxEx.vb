' A check box that reports through UserAction whether its state changed since SetValue last loaded
' it. It shows its tooltip text in the shared gToolTip and, on gaining focus, in an optional
' ToolTipExContainer. SetValue assigns Checked, which raises CheckStateChanged and sets
' UserAction, and then clears UserAction again. While EnterToTab is on, Enter moves focus on as
' Tab does.
Imports AlleDor.ctrGlobals

Public Class CheckBoxEx
    Inherits System.Windows.Forms.CheckBox
    Implements IDorrelinControlExtender
    Implements IDorrelinControlEdit

    Private mToolTipText As String = ""
    Private mToolTipExContainer As IDorrelinToolTipExContainer
    Private mEnterToTab As Boolean = True
    ''' <summary>
    ''' Every CheckStateChanged sets this to True, whether the user clicked or code assigned
    ''' Checked. Only SetValue clears it, so direct assignments to Checked also count as changes.
    ''' </summary>
    Private mUserAction As Boolean = False

    Sub New()
        MyBase.New()
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.DefaultValue(GetType(ToolStripStatusLabel), Nothing), ComponentModel.Description("Label for additional showing of the tooltip"), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
     Public Property ToolTipExContainer() As IDorrelinToolTipExContainer Implements IDorrelinControlExtender.ToolTipExContainer
        Get
            Return mToolTipExContainer
        End Get
        Set(ByVal value As IDorrelinToolTipExContainer)
            mToolTipExContainer = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DefaultValue(""), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
     Public Property ToolTipText() As String Implements IDorrelinControlExtender.ToolTipText
        Get
            Return mToolTipText
        End Get
        Set(ByVal value As String)
            mToolTipText = value
            ' Registers the text with the shared gToolTip so it appears on hover; Dispose removes
            ' that entry again.
            gToolTip.SetToolTip(Me, value)
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Description("Returns TRUE if the user has changed the control"), ComponentModel.DefaultValue(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
     Public Property UserAction() As Boolean Implements IDorrelinControlEdit.UserAction
        Get
            Return mUserAction
        End Get
        Set(ByVal value As Boolean)
            mUserAction = value
        End Set
    End Property

    <ComponentModel.Description("If TRUE: [Enter] acts like [Tab]"), ComponentModel.DefaultValue(True)> _
     Public Property EnterToTab() As Boolean Implements IDorrelinControlEdit.EnterToTab
        Get
            Return mEnterToTab
        End Get
        Set(ByVal value As Boolean)
            mEnterToTab = value
        End Set
    End Property

    Private Sub CheckBoxEx_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CheckStateChanged
        UserAction = True
    End Sub

    Private Sub CheckBoxEx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        If mToolTipExContainer IsNot Nothing Then mToolTipExContainer.Text = mToolTipText
    End Sub

    Private Sub CheckBoxEx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Modifier keys are not checked, so Shift+Enter or Ctrl+Enter also moves focus.
                If mEnterToTab Then
                    ' Suppressing the key press keeps Enter from being passed on as a character,
                    ' and SendKeys then sends a Tab that moves focus to the next control.
                    e.SuppressKeyPress = True
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                End If
        End Select
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            gToolTip.SetToolTip(Me, Nothing)
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Sub SetValue(ByVal Value As Object)
        ' Nothing and DBNull both load as unchecked. Anything else goes through CBool, so 0 or
        ' "False" gives unchecked, 5 or "True" gives checked, and "abc" throws
        ' InvalidCastException.
        If Value Is Nothing OrElse IsDBNull(Value) Then
            Checked = False
        Else
            Checked = CBool(Value)
        End If
        ' This must come after the assignment: setting Checked raises CheckStateChanged, which
        ' sets UserAction to True. Clearing it earlier would be undone, and a freshly loaded value
        ' would look user-edited.
        UserAction = False
    End Sub

End Class
