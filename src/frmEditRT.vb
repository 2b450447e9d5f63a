' Dialog for editing rich text: the caller sets AllText before showing it, Load copies it into the
' editor, restores saved form settings and sets localised button captions. OK copies the edited
' text back into AllText and hides the form with DialogResult OK, while Cancel hides it and leaves
' AllText as set.
#Region "Imports"

Imports AlleDor.International

#End Region 'Imports

Public Class frmEditRT

#Region "Fields"

    Private mFrmSettings As FormSettings

    ''' <summary>
    ''' Both input and result; read it after the dialog returns OK.
    ''' </summary>
    Public AllText As String

#End Region 'Fields

#Region "Form control events"

    Private Sub frmEditRT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Settings exist only after Load; clearing the field keeps Save from running twice.
        If Not (mFrmSettings Is Nothing) Then
            mFrmSettings.Save()
            mFrmSettings = Nothing
        End If
    End Sub

    Private Sub frmEditRT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' load saved form settings
        Me.mFrmSettings = New FormSettings(Me)

        Me.RichTextBoxEx1.RichText = AllText
        ' caption labels
        With GlobalData.gGlossary.Localisation
            Me.cmdOK.Text = .Text(11)
            Me.cmdCancel.Text = .Text(14)
        End With
    End Sub

#End Region 'Form control events

#Region "Control events"

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.AllText = RichTextBoxEx1.RichText
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Hiding rather than closing keeps the form alive so the caller can still read AllText.
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub RichTextBoxEx1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBoxEx1.LinkClicked
        Try
            ' Errors from opening the link are shown instead of thrown, so the editor stays open.
            Helper.ShellOpen(e.LinkText)
        Catch ex As Exception
            Helper.ShowErr(ex)
        End Try
    End Sub

#End Region 'Control events

End Class
