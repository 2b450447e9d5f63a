''' <summary>
''' Options dialog that shows the glossary's settings in localised controls, lets the user edit
''' them, and writes them back to gGlossary.Settings. Load fills the controls and only then hooks
''' their change events to ControlChanged, so that user edits alone set OkSaveCancel1.IsDirty. The
''' Store event copies every control back into the settings. Closing with unsaved edits asks the
''' user whether to save, discard or stay on the form.
''' </summary>
Public Class frmOptions

    Private Sub frmOptions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If Me.OkSaveCancel1.IsDirty Then
                ' OkCancel plus AbortRetryIgnore sums to 3, the YesNoCancel button set. Cancel
                ' keeps the form open, Yes saves and then closes, and No closes without saving.
                Select Case MsgBox(gGlossary.Localisation.Text(29), MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Information, Nothing)
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                        Exit Sub
                    Case MsgBoxResult.Yes
                    Case Else
                        Exit Sub
                End Select

                ' e.Cancel is passed by reference so the store handler can also stop the close.
                Me.OkSaveCancel1_Store(e.Cancel)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            With gGlossary.Localisation
                Me.Text = .Text(600)
                Me.TabPage1.Text = .Text(601)
                Me.GroupBox1.Text = .Text(602)
                Me.RadioButtonEx1.Text = .Text(603)
                Me.RadioButtonEx2.Text = .Text(604)
                Me.RadioButtonEx3.Text = .Text(605)

                Me.GroupBox2.Text = .Text(610)
                Me.CheckBoxEx1.Text = .Text(611)

                Me.GroupBox3.Text = .Text(620)
                Me.Label1.Text = .Text(621)
                Me.Label2.Text = .Text(622)

                Me.TabPage2.Text = .Text(630)
                Me.Label3.Text = .Text(631)
                Me.CheckBoxEx2.Text = .Text(632)
                Me.CheckBoxEx2.ToolTipText = .Text(633)
                Me.CheckBoxEx3.Text = .Text(634)
                Me.CheckBoxEx3.ToolTipText = .Text(635)

                Me.OkSaveCancel1.InitRTM()
                Me.OkSaveCancel1.cmdSave.Text = .Text(17)
            End With

            ' Any value other than Yes or No selects the third radio button, which Store maps back
            ' to Ever.
            Select Case gGlossary.Settings.MLTBShowFormatingToolbar
                Case Settings.eMLTBShowFormatingToolbar.Yes
                    Me.RadioButtonEx1.Checked = True
                Case Settings.eMLTBShowFormatingToolbar.No
                    Me.RadioButtonEx2.Checked = True
                Case Else
                    Me.RadioButtonEx3.Checked = True
            End Select

            Me.CheckBoxEx1.Checked = gGlossary.Settings.MLTBSupportKeyShortCuts

            ' The font list is filled before the default font is selected, because selecting by
            ' name only works on an item that is already in the list.
            Dim Fonts() As FontFamily = FontFamily.Families

            For i As Integer = 0 To Fonts.Length - 1
                Dim font As FontFamily = Fonts(i)
                Me.ComboBoxEx1.Items.Add(font.Name)
            Next

            ' A failed font selection is ignored here, so the rest of the form still loads.
            Try
                With gGlossary.Settings.MLTBDefaultFont
                    Me.ComboBoxEx1.SelectedItem = .Name
                    ' The size is matched as text. A size of 10 becomes "10" and only selects an
                    ' item with exactly that text.
                    Me.ComboBoxEx2.SelectedItem = .Size.ToString
                End With
            Catch ex As Exception
            End Try

            Me.CheckBoxEx2.Checked = gGlossary.Settings.ConfirmQuit
            Me.CheckBoxEx3.Checked = gGlossary.Settings.ConfirmDelete

            ' Handlers are attached only after every control holds its saved value, so loading
            ' does not mark the form as edited.
            Me.CheckAllControls(Me)

            ' The form starts clean, so closing without edits asks no question.
            Me.OkSaveCancel1.IsDirty = False
        Catch ex As Exception
            Helper.ShowErr(ex)
        End Try

    End Sub


    Private Sub OkSaveCancel1_Close() Handles OkSaveCancel1.Close
        Me.Close()
    End Sub


    Private Sub OkSaveCancel1_Store(ByRef Cancel As Boolean) Handles OkSaveCancel1.Store
        Try
            If Me.RadioButtonEx1.Checked Then
                gGlossary.Settings.MLTBShowFormatingToolbar = Settings.eMLTBShowFormatingToolbar.Yes
            ElseIf Me.RadioButtonEx2.Checked = True Then
                gGlossary.Settings.MLTBShowFormatingToolbar = Settings.eMLTBShowFormatingToolbar.No
            Else
                gGlossary.Settings.MLTBShowFormatingToolbar = Settings.eMLTBShowFormatingToolbar.Ever
            End If

            gGlossary.Settings.MLTBSupportKeyShortCuts = Me.CheckBoxEx1.Checked
            ' If either font combo has no selection, ToString on Nothing throws. The error is then
            ' shown, and the two confirm settings below are not saved. CSng parses the size with
            ' the current culture.
            gGlossary.Settings.MLTBDefaultFont = New Font(Me.ComboBoxEx1.SelectedItem.ToString, CSng(Me.ComboBoxEx2.SelectedItem.ToString), FontStyle.Regular)

            gGlossary.Settings.ConfirmQuit = Me.CheckBoxEx2.Checked
            gGlossary.Settings.ConfirmDelete = Me.CheckBoxEx3.Checked

        Catch ex As Exception
            Helper.ShowErr(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Attaches ControlChanged to the change event of text, combo, check and radio controls,
    ''' including derived types.
    ''' </summary>
    Private Sub CheckAllControls(ByRef p As Control)
        If TypeOf p Is TextBox Then
            Dim c As TextBox = CType(p, TextBox)
            AddHandler c.TextChanged, AddressOf Me.ControlChanged
        ElseIf TypeOf p Is ComboBox Then
            Dim c As ComboBox = CType(p, ComboBox)
            AddHandler c.SelectedIndexChanged, AddressOf Me.ControlChanged
        ElseIf TypeOf p Is CheckBox Then
            Dim c As CheckBox = CType(p, CheckBox)
            AddHandler c.CheckedChanged, AddressOf Me.ControlChanged
        ElseIf TypeOf p Is RadioButton Then
            Dim c As RadioButton = CType(p, RadioButton)
            AddHandler c.CheckedChanged, AddressOf Me.ControlChanged
        End If

        ' Every control is also searched for children, so controls inside tab pages and group
        ' boxes are reached too.
        If p.HasChildren Then
            For Each ctrl As Control In p.Controls
                CheckAllControls(ctrl)
            Next
        End If
    End Sub

    Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.OkSaveCancel1.IsDirty = True
    End Sub
End Class
