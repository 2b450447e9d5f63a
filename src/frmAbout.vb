Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Me.Text = Application.ProductName

        Me.Version.Text = System.String.Format("{0:G} {1:G} ", Application.ProductName, Application.ProductVersion)
        Me.Copyright.Text = gGlossary.Localisation.Text(5)

        If Not gGlossary.Modena.Demo Then
            ' Write additional information
            Me.lblCopy.Text = gGlossary.Localisation.Text(7) + Chr(13) + Chr(10) + gGlossary.Modena.User
        Else
            Me.lblCopy.Text = gGlossary.Localisation.Text(6) + Chr(13) + Chr(10) + Chr(13) + Chr(10) + gGlossary.Modena.Watermark
        End If

    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Close()

    End Sub
End Class
