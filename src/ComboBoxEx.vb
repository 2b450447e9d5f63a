' Extends the standard combo box with a read-only mode, Enter-as-Tab navigation, a flag that tells
' whether the selection changed since it was last set from code, and tooltip text. The text goes
' to the shared gToolTip and, on focus, to an optional container. ReadOnly, DropDownStyle and
' BackColor keep their own copies of the style and colour, so the read-only look can be applied
' and then undone. The key handlers read the read-only flag, and the selection handlers and
' SetIndex set and clear UserAction.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Public Class ComboBoxEx
    Inherits ComboBox
    Implements IDorrelinControlExtender, IDorrelinControlEdit

    ' PRIVATE Variables
    Private mToolTipText As String = ""
    Private mToolTipExContainer As IDorrelinToolTipExContainer

    Private mEnterToTab As Boolean = True
    ''' <summary>
    ''' Set True by both selection-change handlers, including for changes made from code; SetIndex
    ''' clears it after selecting.
    ''' </summary>
    Private mUserAction As Boolean = False
    Private mReadonly As Boolean = False
    Private mDropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDownList
    Private mBackColor As Color = SystemColors.Window

    <Browsable(False), DescriptionAttribute("Label for additional showing of the tooltip"), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue(GetType(ToolStripStatusLabel), Nothing)> _
    Public Property ToolTipExContainer() As IDorrelinToolTipExContainer Implements IDorrelinControlExtender.ToolTipExContainer
        Get
            Return mToolTipExContainer
        End Get
        Set(ByVal Value As IDorrelinToolTipExContainer)
            mToolTipExContainer = Value
        End Set
    End Property


    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    DefaultValue("")> _
    Public Property ToolTipText() As String Implements IDorrelinControlExtender.ToolTipText
        Get
            Return mToolTipText
        End Get
        Set(ByVal Value As String)
            mToolTipText = Value
            ' Registering with the shared ToolTip shows the text on hover; the stored copy is what
            ' the Enter handler passes to the container.
            gToolTip.SetToolTip(Me, Value)
        End Set
    End Property

    ' UserAction describes whether the user
    ' has changed the control since loading
    ' it. This avoids change events, as I
    ' often set properties as 'initialising'.
    ' The calling form can see whether the
    ' user has changed something, rather
    ' than having to track it in own form.
    ' Use is optional.

    <Browsable(False), _
    DefaultValue(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("Returns TRUE if the user has changed the control")> _
    Public Property UserAction() As Boolean Implements IDorrelinControlEdit.UserAction
        Get
            Return mUserAction
        End Get
        Set(ByVal Value As Boolean)
            mUserAction = Value
        End Set
    End Property

    <DefaultValue(True), _
    Description("If TRUE: [Enter] acts like [Tab]")> _
    Public Property EnterToTab() As Boolean Implements IDorrelinControlEdit.EnterToTab
        Get
            Return mEnterToTab
        End Get
        Set(ByVal Value As Boolean)
            mEnterToTab = Value
        End Set
    End Property

    <DefaultValue(False)> Public Shadows Property [ReadOnly]() As Boolean
        Get
            Return mReadonly
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                ' The current style is saved before switching to Simple, so that clearing ReadOnly
                ' can put it back; while already read-only, the base style is Simple and not saved.
                If Not mReadonly Then mDropDownStyle = MyBase.DropDownStyle
                MyBase.DropDownStyle = ComboBoxStyle.Simple
                MyBase.BackColor = SystemColors.ButtonFace
            Else
                ' Clearing ReadOnly when it was never set puts back the same style and colour, so
                ' it has no visible effect.
                MyBase.DropDownStyle = mDropDownStyle
                MyBase.BackColor = mBackColor
            End If
            mReadonly = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadows, not overrides: code that holds this box as a plain ComboBox reads the base style,
    ''' which is Simple while read-only.
    ''' </summary>
    <DefaultValue(ComboBoxStyle.DropDownList)> Public Shadows Property DropDownStyle() As ComboBoxStyle
        Get
            Return mDropDownStyle
        End Get
        Set(ByVal Value As ComboBoxStyle)
            ' While read-only the box stays Simple, and clearing ReadOnly puts the new style on.
            If Not mReadonly Then MyBase.DropDownStyle = Value
            mDropDownStyle = Value
        End Set
    End Property

    Public Shadows Property BackColor() As Color
        Get
            Return mBackColor
        End Get
        Set(ByVal Value As Color)
            mBackColor = Value
            ' The base colour is set even while read-only, so the new colour replaces ButtonFace
            ' at once; clearing ReadOnly then applies it again.
            MyBase.BackColor = mBackColor
        End Set
    End Property


    Public Sub New()
        ' The base box starts as DropDown; this one starts with the style its DefaultValue names.
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Private Sub ComboBoxEx_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Every key is marked handled while read-only; KeyPress repeats the check for character
        ' keys.
        If mReadonly Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub ComboBoxEx_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        If Not mToolTipExContainer Is Nothing Then
            mToolTipExContainer.Text = mToolTipText
        End If
    End Sub


    Private Sub ComboBoxEx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If mReadonly Then
            e.Handled = True
            Exit Sub
        End If

        Dim iChar As Char
        iChar = e.KeyChar
        If mEnterToTab Then
            ' Character 13 is the carriage return that Enter produces. SendKeys moves focus to the
            ' next control in tab order, and Handled stops the box from processing the Enter
            ' itself.
            If Asc(iChar) = 13 Then
                SendKeys.Send("{TAB}")
                e.Handled = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub ComboBoxEx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    Me.SelectedIndexChanged
        ' Also fires when code changes the selection, so loading code must clear UserAction
        ' afterwards, as SetIndex does.
        UserAction = True
    End Sub

    Private Sub ComboBoxEx_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    Me.SelectedValueChanged
        UserAction = True
    End Sub

    ''' <summary>
    ''' A missing selected value becomes DBNull.Value, so the result can go straight into a database
    ''' field. GetSelectedValueEx returns the same.
    ''' </summary>
    Public Function SelectedValueDB() As Object
        If SelectedValue IsNot Nothing Then
            Return SelectedValue
        Else
            Return DBNull.Value
        End If
    End Function

    Public Overloads Sub SetIndex(ByVal Value As Object)
        If Me.Items.Count > 0 Then
            ' Non-numeric input selects the first item. CInt rounds, so "2.5" gives 2, and an
            ' index outside 0 to Items.Count-1 makes the SelectedIndex setter throw.
            If IsNumeric(Value) Then
                SelectedIndex = CInt(Value)
            Else
                SelectedIndex = 0
            End If
            ' This comes after the assignment because setting SelectedIndex raises the handlers
            ' that set UserAction True. With no items, the flag is left as it was.
            UserAction = False
        End If
    End Sub

    ''' <summary>
    ''' Adds Offset to a numeric value and passes the result on; for example, "3" with Offset -1
    ''' selects index 2. Non-numeric input clears UserAction even on an empty list.
    ''' </summary>
    Overloads Sub SetIndex(ByVal Value As Object, ByVal Offset As Integer)
        If IsNumeric(Value) Then
            SetIndex(CInt(Value) + Offset)
        Else
            If Me.Items.Count > 0 Then SelectedIndex = 0
            UserAction = False
        End If
    End Sub

    Public Overloads Function GetSelectedValueEx() As Object
        If SelectedValue Is Nothing Then
            Return DBNull.Value
        Else
            Return SelectedValue
        End If
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Clears this box's entry in the module-level gToolTip, which outlives the control.
            gToolTip.SetToolTip(Me, Nothing)
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
