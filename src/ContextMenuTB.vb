' Builds one context menu of text-editing commands that any number of text boxes can share.
' AutoVerbMenu creates it on the first call, and Localize fills in the item texts. Each time the
' menu opens, the target box is taken from the menu's source control, and the items are enabled to
' match that box's selection, clipboard state and writability. A click resolves the target again,
' falling back to the active control of the focused form. Each item's Click handler then acts on
' the box held in the shared mTextBox field.
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Module ContextMenuTB
    Private WithEvents mAutoVerbMenu As ContextMenuStrip
    Private WithEvents mnUndo As New ToolStripMenuItem, _
    mnCut As New ToolStripMenuItem, _
    mnCopy As New ToolStripMenuItem, _
    mnPaste As New ToolStripMenuItem, _
    mnDelete As New ToolStripMenuItem, _
    mnSelectAll As New ToolStripMenuItem, _
    mnDeleteAll As New ToolStripMenuItem, _
    mnPasteTextOnly As New ToolStripMenuItem
    ''' <summary>
    ''' Holds the target from the last opening or click, and all handlers share it. Each handler
    ''' checks it before use, either directly or through IsWritable.
    ''' </summary>
    Private mTextBox As TextBoxBase

    Public Function AutoVerbMenu() As ContextMenuStrip
        ' Later calls return the same instance, so the items are set up only once; call Localize
        ' again to change their texts.
        If Not mAutoVerbMenu Is Nothing Then Return mAutoVerbMenu

        mnUndo.Name = "mnUndo"
        mnUndo.ImageTransparentColor = Color.Magenta
        mnUndo.Image = My.Resources.UndoSmall
        mnUndo.ShortcutKeys = (Keys.Control Or Keys.Z)

        mnCut.Name = "mnCut"
        mnCut.Image = My.Resources.btnCut_Image
        mnCut.ShortcutKeys = (Keys.Control Or Keys.X)

        mnCopy.Name = "mnCopy"
        mnCopy.Image = My.Resources.btnCopy_Image
        mnCopy.ShortcutKeys = (Keys.Control Or Keys.C)

        mnPaste.Name = "mnPaste"
        mnPaste.Image = My.Resources.btnPaste_Image
        mnPaste.ShortcutKeys = (Keys.Control Or Keys.V)

        mnPasteTextOnly.Name = "mnPasteTextOnly"
        mnPasteTextOnly.ShortcutKeys = (Keys.Control Or Keys.Alt Or Keys.V)

        mnDelete.Name = "mnDelete"
        mnDelete.ShortcutKeys = Keys.Delete

        mnDeleteAll.Name = "mnDeleteAll"
        mnDeleteAll.ShortcutKeys = (Keys.Control Or Keys.Y)

        mnSelectAll.Name = "mnSelectAll"
        mnSelectAll.ShortcutKeys = (Keys.Control Or Keys.A)

        mAutoVerbMenu = New ContextMenuStrip
        mAutoVerbMenu.Name = "AutoVerbMenu"
        mAutoVerbMenu.Items.AddRange(New ToolStripItem() {mnUndo, New ToolStripSeparator(), mnCut, mnCopy, mnPaste, mnPasteTextOnly, _
                            New ToolStripSeparator(), mnDelete, mnDeleteAll, New ToolStripSeparator, mnSelectAll})

        Localize()
        Return mAutoVerbMenu
    End Function

    Public Sub Localize()
        ' Without a glossary the items keep their current texts, which are still empty on the
        ' first build.
        If gGlossary IsNot Nothing Then
            With gGlossary.Localisation
                mnUndo.Text = .Text(1223)           'Rückgängig ctrl+z
                mnCut.Text = .Text(1222)            'Ausschneiden ctrl+x
                mnCopy.Text = .Text(1221)           'Kopieren ctrl+c
                mnPaste.Text = .Text(1224)          'Einfügen ctrl+v
                mnDelete.Text = .Text(1225)         'Löschen
                mnDeleteAll.Text = .Text(1234)      'Key TextBOx deleteAll
                mnSelectAll.Text = .Text(1233)      'Alles auswählen ctrl+a
                mnPasteTextOnly.Text = .Text(1235)  'Paste, only Text
            End With
        End If
    End Sub

    Private Sub mAutoVerbMenu_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) _
    Handles mAutoVerbMenu.ItemClicked
        ' SourceControl is not a TextBoxBase when the menu was shown in some other way or on a
        ' composite control, hence the search of open forms. If nothing fits, mTextBox stays
        ' Nothing and the Click handlers do nothing.
        mTextBox = TryCast(CType(sender, ContextMenuStrip).SourceControl, TextBoxBase)
        If mTextBox Is Nothing Then
            Dim sForm As Form
            For Each sForm In Application.OpenForms
                If sForm.ContainsFocus Then
                    If TypeOf sForm.ActiveControl Is TextBoxBase Then
                        mTextBox = CType(sForm.ActiveControl, TextBoxBase)
                    ElseIf TypeOf sForm.ActiveControl Is RichTextBoxEx Then
                        mTextBox = CType(sForm.ActiveControl, RichTextBoxEx).editRichTextBox
                    End If
                End If
            Next sForm
        End If
    End Sub

    Private Sub mAutoVerbMenu_Opened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mAutoVerbMenu.Opened
        ' Enabled states are worked out again each time the menu opens, from the current
        ' selection, clipboard and writability. Shown without a text box as its source, the menu
        ' keeps its items, and a click then acts on the focused box (ItemClicked).
        mTextBox = TryCast(mAutoVerbMenu.SourceControl, TextBoxBase)
        If mTextBox Is Nothing Then Exit Sub

        mnUndo.Enabled = mTextBox.CanUndo
        ' For example, in a read-only box holding "abc" with "b" selected, Copy and Select all are
        ' enabled, while Cut, Delete, Paste and Delete all are not. Undo follows CanUndo.
        If mTextBox.SelectedText.Length > 0 Then
            mnCut.Enabled = True
            mnCopy.Enabled = True
            mnDelete.Enabled = True
        Else
            mnCut.Enabled = False
            mnCopy.Enabled = False
            mnDelete.Enabled = False
        End If

        If IsWritable() Then
            ' Plain-text paste is never enabled or disabled here; it relies on its own checks when
            ' clicked.
            mnPaste.Enabled = Clipboard.ContainsText
            mnDeleteAll.Enabled = (mTextBox.TextLength > 0)

        Else
            mnPaste.Enabled = False
            mnCut.Enabled = False
            mnDelete.Enabled = False
            mnDeleteAll.Enabled = False
        End If
        mnSelectAll.Enabled = (mTextBox.TextLength > 0)
    End Sub

    Private Sub mnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnUndo.Click
        ' IsWritable also covers a missing target, so the editing handlers need no separate null
        ' check.
        If IsWritable() Then
            With mTextBox
                If .CanUndo Then
                    .Undo()
                End If
            End With
        End If
    End Sub

    Private Sub mnCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnCut.Click
        If IsWritable() Then
            With mTextBox
                If .SelectedText.Length > 0 Then
                    .Cut()
                End If
            End With
        End If
    End Sub

    Private Sub mnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnCopy.Click
        ' Copy needs only a target, not writability, so it also works on a read-only box.
        If mTextBox IsNot Nothing Then
            With mTextBox
                If .SelectedText.Length > 0 Then
                    .Copy()
                End If
            End With
        End If
    End Sub

    Private Sub mnPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnPaste.Click
        If IsWritable() Then
            If Clipboard.ContainsText Then
                mTextBox.Paste()
            End If
        End If
    End Sub

    Private Sub mnPasteTextOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnPasteTextOnly.Click
        If IsWritable() Then
            If Clipboard.ContainsText Then
                ' A RichTextBox is pasted in the plain text format, so clipboard formatting is
                ' dropped; other boxes use the ordinary Paste.
                Dim iRich As System.Windows.Forms.RichTextBox = TryCast(mTextBox, System.Windows.Forms.RichTextBox)
                If Not iRich Is Nothing Then
                    Dim iFormat As DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)
                    If iRich.CanPaste(iFormat) Then
                        iRich.Paste(iFormat)
                    End If
                Else
                    mTextBox.Paste()
                End If
            End If
        End If
    End Sub

    Private Sub mnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnDelete.Click
        If IsWritable() Then
            With mTextBox
                If .SelectedText.Length > 0 Then
                    ' Assigning an empty string removes the selected text without touching the
                    ' clipboard.
                    .SelectedText = ""
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Like Copy, Select all also works on a read-only box.
    ''' </summary>
    Private Sub mnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnSelectAll.Click
        If mTextBox IsNot Nothing Then
            mTextBox.SelectAll()
        End If
    End Sub

    Private Sub mnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnDeleteAll.Click
        If IsWritable() Then
            ' Selecting everything first lets the same replacement clear the whole text.
            mTextBox.SelectAll()
            mTextBox.SelectedText = ""
        End If
    End Sub

    Private Function IsWritable() As Boolean
        If mTextBox IsNot Nothing Then
            ' A disabled box and a read-only box both count as not writable.
            If mTextBox.Enabled AndAlso Not mTextBox.ReadOnly Then
                Return True
            End If
        End If
        Return False
    End Function
End Module
