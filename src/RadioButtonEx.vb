''' <summary>
''' A radio button that shows its tooltip text in two places. The shared gToolTip shows it on hover,
''' and an optional container receives it as its Text when the button gains focus. Setting
''' ToolTipText updates the stored text and the gToolTip entry together. The container is written
''' only on Enter, so it shows whatever text is current at that moment. Both properties are hidden
''' from the designer and not serialised, so code must set them. Dispose removes this button's entry
''' from gToolTip.
''' </summary>
Public Class RadioButtonEx
    Inherits RadioButton
    Implements IDorrelinControlExtender

    Public Sub New()

    End Sub

    '###############################################
    '###############################################
    '###############################################

    Private mToolTipText As String = ""
    ''' <summary>
    ''' This is optional, and while it is Nothing the Enter handler does nothing.
    ''' </summary>
    Private mToolTipExContainer As IDorrelinToolTipExContainer

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Browsable(False), _
     System.ComponentModel.Description("Label for additional showing of the tooltip"), _
     System.ComponentModel.DefaultValue(GetType(ToolStripStatusLabel), Nothing)> _
    Public Property ToolTipExContainer() As IDorrelinToolTipExContainer Implements IDorrelinControlExtender.ToolTipExContainer
        Get
            Return mToolTipExContainer
        End Get
        Set(ByVal Value As IDorrelinToolTipExContainer)
            mToolTipExContainer = Value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False), System.ComponentModel.DefaultValue("")> _
    Public Property ToolTipText() As String Implements IDorrelinControlExtender.ToolTipText
        Get
            Return mToolTipText
        End Get
        Set(ByVal Value As String)

            mToolTipText = Value
            ' The text is registered at once, so the hover text changes even before the button
            ' next gains focus.
            gToolTip.SetToolTip(Me, Value)

        End Set
    End Property

    Private Sub RadioButtonEx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

        ' The container is overwritten on each entry and is not cleared when focus leaves.
        If mToolTipExContainer IsNot Nothing Then mToolTipExContainer.Text = mToolTipText

    End Sub

    '###############################################
    '###############################################
    '###############################################

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            ' Passing Nothing removes this control's entry from the shared gToolTip.
            gToolTip.SetToolTip(Me, Nothing)
        End If
        MyBase.Dispose(disposing)

    End Sub

End Class
