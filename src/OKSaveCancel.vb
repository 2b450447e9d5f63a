''' <summary>
''' A strip of OK, Save and Cancel buttons that hands saving and closing to its host through the
''' Store and Close events. The IsDirty flag links the buttons. Setting it enables or disables Save,
''' and OK raises Store only while it is set. A Store handler can set its ByRef flag to True to veto
''' the save, which keeps the strip dirty and, for OK, stops Close. InitRTM loads the captions and
''' tooltips from gGlossary and is meant to be called once the strip exists.
''' </summary>
Public Class OKSaveCancel

    Public Event Store(ByRef Cancel As Boolean)
    Public Event Close()

    Private mIsDirty As Boolean

    Public Sub InitRTM()

        Try

            ' The designer skips localisation, and any exception while reading the texts is caught
            ' and ignored, which leaves the current captions in place.
            If Me.DesignMode Then Exit Sub
            With gGlossary.Localisation

                cmdOK.Text = .Text(11)
                cmdSave.Text = .Text(16)
                cmdCancel.Text = .Text(14)

                Dim tt As New ToolTip
                tt.SetToolTip(cmdOK, .Text(20))
                tt.SetToolTip(cmdCancel, .Text(21))
                tt.SetToolTip(cmdSave, .Text(23))

            End With

        Catch ex As Exception

        End Try

    End Sub

#Region " Events "

    Private Sub OKSaveCancel_Paint(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles Me.Paint

        Dim g As Graphics = Me.CreateGraphics()
        Dim r As New Rectangle(0, 0, Me.Width, Me.Height)

        ' Fills the whole control with a vertical gradient, from the Control colour at the top to
        ' InactiveCaption at the bottom.
        Dim lgBrush As New Drawing2D.LinearGradientBrush( _
            r, Color.FromKnownColor(KnownColor.Control), _
            Color.FromKnownColor(KnownColor.InactiveCaption), _
            Drawing2D.LinearGradientMode.Vertical)

        g.FillRectangle(lgBrush, r)

        lgBrush.Dispose()
        g.Dispose()

    End Sub


    Public Property IsDirty() As Boolean
        Get
            Return mIsDirty
        End Get
        Set(ByVal Value As Boolean)
            mIsDirty = Value

            Me.cmdSave.Enabled = mIsDirty

        End Set
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Dim cancel As Boolean = False
        ' Store is raised only when something changed, so OK on a clean strip simply closes.
        If Me.IsDirty Then RaiseEvent Store(cancel)
        If Not cancel Then
            Me.IsDirty = False
            RaiseEvent Close()
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' Cancel drops pending changes by clearing the flag without raising Store.
        Me.IsDirty = False
        RaiseEvent Close()

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Dim cancel As Boolean

        RaiseEvent Store(cancel)
        If Not cancel Then

            ' Focus moves to OK because Save is disabled next and cannot keep it.
            Me.cmdOK.Focus()
            Me.cmdSave.Enabled = False
            Me.IsDirty = False

        End If

    End Sub

#End Region

End Class
