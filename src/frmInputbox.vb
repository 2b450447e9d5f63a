''' <summary>
''' A small dialog that asks for one line of text (Helper.InputBox).
''' </summary>
Public Class frmInputbox
    Inherits frmTemplate

    Private lbPrompt As New Label
    Private txValue As New TextBox
    Private cmdOK As New Button
    Private cmdCancel As New Button

    Public Sub New()
        lbPrompt.SetBounds(12, 12, 316, 40)
        txValue.SetBounds(12, 56, 316, 22)
        cmdOK.SetBounds(172, 88, 75, 26)
        cmdCancel.SetBounds(253, 88, 75, 26)
        cmdOK.Text = "OK"
        cmdOK.DialogResult = DialogResult.OK
        cmdCancel.DialogResult = DialogResult.Cancel
        ' Without the global glossary the OK button keeps its English text and Cancel stays blank;
        ' with it, an unknown text number also gives an empty caption.
        If gGlossary IsNot Nothing Then
            cmdOK.Text = gGlossary.Localisation.Text(11)
            cmdCancel.Text = gGlossary.Localisation.Text(14)
        End If
        Me.Controls.AddRange(New Control() {lbPrompt, txValue, cmdOK, cmdCancel})
        ' Enter and Escape press these buttons, whose DialogResult values close the dialog with OK
        ' or Cancel.
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
        Me.ClientSize = New Size(340, 126)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.BackColor = Color.LightYellow
    End Sub

    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    Public Property Prompt() As String
        Get
            Return lbPrompt.Text
        End Get
        Set(ByVal value As String)
            lbPrompt.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Set this before showing the dialog to pre-fill the box.
    ''' </summary>
    Public Property DefaultValue() As String
        Get
            Return txValue.Text
        End Get
        Set(ByVal value As String)
            txValue.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the same box that DefaultValue fills, so it returns the edited text even after Cancel;
    ''' callers tell the two apart by the ShowDialog result.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Return txValue.Text
        End Get
    End Property

End Class
