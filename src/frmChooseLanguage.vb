''' <summary>
''' Two buttons switch the shared glossary to "DE" or "EN" and close the form; on load, a label
''' shows the glossary's language database.
''' </summary>
Public Class frmChooseLanguage
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        GlobalData.gGlossary.ChangeLanguage("DE")

        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        GlobalData.gGlossary.ChangeLanguage("EN")

        Me.Close()

    End Sub


    Private Sub frmChooseLanguage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If reading the database name throws, the label keeps its designer text and the form
        ' still opens.
        Try
            lbDBUsed.Text = GlobalData.gGlossary.Localisation.LanguageDB
        Catch ex As Exception

        End Try
    End Sub
End Class
