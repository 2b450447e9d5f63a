' A button that shows its tooltip text in the shared gToolTip and, when it gains focus, also in an
' optional ToolTipExContainer.
Imports AlleDor.ctrGlobals

Public Class CmdButtonEx
    Inherits System.Windows.Forms.Button
    Implements IDorrelinControlExtender

    Private mToolTipText As String = ""
    Private mToolTipExContainer As IDorrelinToolTipExContainer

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
            ' Registering with the shared gToolTip makes the text appear on hover.
            gToolTip.SetToolTip(Me, value)
        End Set
    End Property

    Private Sub CmdButtonEx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' On focus the container's text is replaced with this button's text, so the container
        ' shows the tip of whichever wired control was focused last; with no container assigned,
        ' nothing happens.
        If mToolTipExContainer IsNot Nothing Then mToolTipExContainer.Text = mToolTipText
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Removes this button's entry from the shared gToolTip before the base class disposes
            ' the control.
            gToolTip.SetToolTip(Me, Nothing)
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
