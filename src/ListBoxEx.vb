' Adds tooltip text to the standard list box, in the same way as the extended combo box. The text
' is registered with the shared gToolTip and copied into an optional container whenever the box
' gains focus.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class ListBoxEx
    Inherits ListBox
    Implements IDorrelinControlExtender

    ' PRIVATE Variables
    Private mToolTipText As String = ""
    Private mToolTipExContainer As IDorrelinToolTipExContainer

    <Browsable(False), _
    DefaultValue(GetType(ToolStripStatusLabel), Nothing), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Description("Label for additional showing of the tooltip")> _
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
            ' The shared ToolTip shows the text on hover; the field keeps a copy for the Enter
            ' handler.
            gToolTip.SetToolTip(Me, Value)
        End Set
    End Property

    Private Sub ListBoxEx_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        If Not mToolTipExContainer Is Nothing Then
            mToolTipExContainer.Text = mToolTipText
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Clears this box's entry in the module-level gToolTip, which outlives the control.
            gToolTip.SetToolTip(Me, Nothing)
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
