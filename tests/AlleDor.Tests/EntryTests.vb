Imports System.ComponentModel

<TestFixture()> _
Public Class EntryTests

    Private mMain As frmMain

    ''' <summary>
    ''' Each test resets the environment and works on a main window started fresh, held in mMain.
    ''' </summary>
    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
        mMain = TestEnv.StartMain()
    End Sub

    ''' <summary>
    ''' The row the main window is editing, read through TestEnv.Field from its CurrentRow member,
    ''' so tests can check what reached the data.
    ''' </summary>
    Private Function Current() As DataRow
        Return CType(TestEnv.Field(mMain, "CurrentRow"), DataRow)
    End Function

    <Test()> _
    Public Sub NewEntryTakesTheLanguagesAndDomainsOfTheLast()
        ' The language codes are typed in lower case and come back upper-cased on the new entry,
        ' while the domain keeps its case.
        TestEnv.TypeInto(mMain, mMain.txSLID, "en")
        TestEnv.TypeInto(mMain, mMain.txSLIDS, "us")
        TestEnv.TypeInto(mMain, mMain.txTLID, "de")
        TestEnv.TypeInto(mMain, mMain.txDomainSL, "law")
        ' The new entry joins the one being edited, so the list holds two. It starts with an empty
        ' text and takes over the languages and domain of the last entry.
        mMain.btNewEntry.PerformClick()

        Assert.That(mMain.lstEntries.Items.Count, Iz.EqualTo(2))
        Assert.That({mMain.txEntry.Text, mMain.txSLID.Text, mMain.txSLIDS.Text, mMain.txTLID.Text, mMain.txDomainSL.Text}, _
                    Iz.EqualTo({"", "EN", "US", "DE", "law"}))

        ' Once the sub-language is emptied, an entry added from the menu carries the empty value,
        ' not the one typed before.
        TestEnv.TypeInto(mMain, mMain.txSLIDS, "")
        mMain.tsItemAdd.PerformClick()
        Assert.That({mMain.txSLID.Text, mMain.txSLIDS.Text}, Iz.EqualTo({"EN", ""}))
    End Sub

    <Test()> _
    Public Sub EditingWritesTheEntryAndSetsItInWork()
        ' With only the entry typed the state is New. Once the translation and definition are in,
        ' it reads In work, and the row stores it as 2.
        TestEnv.TypeInto(mMain, mMain.txEntry, "house")
        Assert.That(mMain.cmdState.Text, Iz.EqualTo("New"))
        TestEnv.TypeInto(mMain, mMain.txTranslation, "Haus")
        TestEnv.TypeInto(mMain, mMain.txDefinitionSL, "a building")

        Assert.That(TestEnv.Entries(mMain), Iz.EqualTo({"house"}))
        Assert.That(mMain.cmdState.Text, Iz.EqualTo("In work"))
        Assert.That(Current()("State"), Iz.EqualTo(2))
        ' The definition is stored as RTF, so the row's text starts with the RTF header and still
        ' holds the typed words.
        Assert.That(Current()("DefinitionSL").ToString(), Does.StartWith("{\rtf").And.Contains("a building"))
    End Sub

    <Test()> _
    Public Sub EditWindowWritesBackOnOKOnly()
        ' Builds an answer that fills the edit window's box and then leaves with OK or Cancel.
        Dim lEdit As Func(Of String, Action(Of Form)) = _
            Function(pButton) Sub(f)
                                  With CType(f, frmEditRT)
                                      .RichTextBoxEx1.editRichTextBox.Text = "from the window"
                                      If pButton = "OK" Then .cmdOK.PerformClick() Else .cmdCancel.PerformClick()
                                  End With
                              End Sub
        ' The answers are used in order. The first double-click is cancelled and must leave the
        ' box empty; the second is confirmed and must write the text to both the box and the row.
        Using lDialogs As New Dialogs(lEdit("Cancel"), lEdit("OK"))
            TestEnv.Invoke(mMain.txContextSL.editRichTextBox, "OnDoubleClick", EventArgs.Empty)
            Assert.That(mMain.txContextSL.Text, Iz.Empty)
            TestEnv.Invoke(mMain.txContextSL.editRichTextBox, "OnDoubleClick", EventArgs.Empty)
        End Using
        Assert.That(mMain.txContextSL.Text.Trim(), Iz.EqualTo("from the window"))
        Assert.That(Current()("ContextSL").ToString(), Does.Contain("from the window"))
    End Sub

    <Test()> _
    Public Sub FormattingToolbarFormatsTheSelection()
        Dim lBox As RichTextBoxEx = mMain.txComment
        ' The toolbar is switched on and DoEvents runs the pending messages before the private
        ' _btnBold button is clicked.
        lBox.ShowFormattingToolbar = True
        Application.DoEvents()
        TestEnv.TypeInto(mMain, lBox, "word")
        lBox.editRichTextBox.SelectAll()
        CType(TestEnv.Field(lBox, "_btnBold"), ToolStripButton).PerformClick()
        Assert.That(lBox.editRichTextBox.SelectionFont.Bold, Iz.True)
        ' Bold is checked in two places: on the selection's font and in the box's RTF, which then
        ' carries the \b control word.
        Assert.That(lBox.RichText, Does.Contain("\b"))
    End Sub

    <Test()> _
    Public Sub DoubleClickOnTheCommentCopiesItAsHtml()
        ' Each double-click on the comment opens the edit window, and this answer cancels it. The
        ' checks then look at what the double-click put on the clipboard.
        Dim lDoubleClick As Action = _
            Sub()
                Using lDialogs As New Dialogs(CType(Sub(f) CType(f, frmEditRT).cmdCancel.PerformClick(), Action(Of Form)))
                    TestEnv.Invoke(mMain.txComment.editRichTextBox, "OnDoubleClick", EventArgs.Empty)
                End Using
            End Sub
        TestEnv.TypeInto(mMain, mMain.txComment, "a note")
        lDoubleClick()
        ' The clipboard text is HTML, so the note comes with markup. A note that looks like a link
        ' comes out as an anchor with that text as its href.
        Assert.That(Clipboard.GetText(), Does.Contain("a note").And.Contains("<"))

        TestEnv.TypeInto(mMain, mMain.txComment, "://example.org")
        lDoubleClick()
        Assert.That(Clipboard.GetText(), Does.Contain("href=""://example.org"""))
    End Sub

    <Test()> _
    Public Sub FontBoxesFollowTheCaretWithoutChangingTheText()
        ' A box created in code starts with UserAction False.
        Assert.That(New RichTextBoxEx().UserAction, Iz.False)
        Dim lBox As RichTextBoxEx = mMain.txComment
        Dim lFonts() As String = Drawing.FontFamily.Families.Take(2).Select(Function(f) f.Name).ToArray()
        ' The first two installed families become fonts 0 and 1, with sizes of 40 and 20
        ' half-points. So 'a' is 20 pt in the first font and 'b' is 10 pt in the second.
        lBox.RichText = String.Format("{{\rtf1\ansi{{\fonttbl{{\f0 {0};}}{{\f1 {1};}}}}\f0\fs40 a\f1\fs20 b\par}}", lFonts(0), lFonts(1))
        ' The caret moves first and the second character is selected after, as clicks would do.
        ' The selection must then report b's font at 10 pt, and UserAction must stay False.
        lBox.editRichTextBox.Select(1, 0)
        lBox.editRichTextBox.Select(1, 1)
        Assert.That(lBox.editRichTextBox.SelectionFont.Name, Iz.EqualTo(lFonts(1)))
        Assert.That(lBox.editRichTextBox.SelectionFont.Size, Iz.EqualTo(10))
        Assert.That(lBox.UserAction, Iz.False)
    End Sub

    <Test()> _
    Public Sub ShortcutKeysFormatOnceAndCtrlShiftLIsTakenForBullets()
        Dim lBox As RichTextBoxEx = mMain.txComment
        TestEnv.TypeInto(mMain, lBox, "word")
        lBox.editRichTextBox.SelectAll()
        ' Ctrl+B is sent once to the inner box. It must bold the selection and be marked handled,
        ' so it is not processed a second time.
        Dim lBold As New KeyEventArgs(Keys.Control Or Keys.B)
        TestEnv.Invoke(lBox.editRichTextBox, "OnKeyDown", lBold)
        Assert.That(lBox.editRichTextBox.SelectionFont.Bold, Iz.True)
        Assert.That(lBold.Handled, Iz.True)

        ' Ctrl+Shift+L must be marked handled too, since the box takes it for bullets.
        Dim lBullets As New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.L)
        TestEnv.Invoke(lBox.editRichTextBox, "OnKeyDown", lBullets)
        Assert.That(lBullets.Handled, Iz.True)
    End Sub

    <Test()> _
    Public Sub PageDownAndPageUpBrowseTheList()
        ' PageDown moves from a to b. Two PageUps from b end at a, so a PageUp on the first entry
        ' stays on it.
        TestEnv.AddEntries(mMain, "a", "b", "c")
        mMain.lstEntries.SelectedIndex = 0
        Assert.That(mMain.txEntry.Text, Iz.EqualTo("a"))
        TestEnv.Invoke(mMain, "OnKeyDown", New KeyEventArgs(Keys.PageDown))
        Assert.That(mMain.txEntry.Text, Iz.EqualTo("b"))
        TestEnv.Invoke(mMain, "OnKeyDown", New KeyEventArgs(Keys.PageUp))
        TestEnv.Invoke(mMain, "OnKeyDown", New KeyEventArgs(Keys.PageUp))
        Assert.That(mMain.txEntry.Text, Iz.EqualTo("a"))
    End Sub

    <Test()> _
    Public Sub DeleteSelectsTheNeighbourAndTheLastLeavesAnEmptyEntry()
        ' The answers are used in order. The first delete is refused and keeps both entries. The
        ' second is confirmed, removes b and selects its neighbour a. The menu delete removes the
        ' last entry and leaves one empty entry.
        TestEnv.AddEntries(mMain, "a", "b")
        mMain.lstEntries.SelectedIndex = 1
        Using lDialogs As New Dialogs("No", "Yes", "Yes")
            mMain.btDeleteEntry.PerformClick()
            Assert.That(TestEnv.Entries(mMain), Iz.EqualTo({"a", "b"}))
            mMain.btDeleteEntry.PerformClick()
            Assert.That(mMain.txEntry.Text, Iz.EqualTo("a"))
            mMain.tsItemDelete.PerformClick()
            Assert.That(lDialogs.Seen(0), Iz.EqualTo("Delete the entry?"))
        End Using
        Assert.That(TestEnv.Entries(mMain), Iz.EqualTo({""}))
    End Sub

    ''' <summary>
    ''' What the first two rows of the list show on the screen, as PNG bytes.
    ''' </summary>
    Private Function ListOnScreen() As Byte()
        ' Twenty rounds of DoEvents with short sleeps let the list paint before the screen is
        ' copied.
        For lI As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
        ' The union of the first two item rectangles, in screen coordinates, is copied into a
        ' bitmap and saved as PNG, so two captures can be compared byte by byte.
        Dim lRect As Drawing.Rectangle = mMain.lstEntries.RectangleToScreen(Drawing.Rectangle.Union(mMain.lstEntries.GetItemRectangle(0), mMain.lstEntries.GetItemRectangle(1)))
        Using lBitmap As New Drawing.Bitmap(lRect.Width, lRect.Height), lStream As New MemoryStream
            Drawing.Graphics.FromImage(lBitmap).CopyFromScreen(lRect.Location, Drawing.Point.Empty, lRect.Size)
            lBitmap.Save(lStream, Drawing.Imaging.ImageFormat.Png)
            Return lStream.ToArray()
        End Using
    End Function

    <Test()> _
    Public Sub ListShowsNewAndEditedEntriesAtOnce()
        TestEnv.AddEntries(mMain, "Zebra", "Maus")
        ' If the list already shows the new entries, forcing a repaint must not change a single
        ' byte of the capture.
        Dim lShown As Byte() = ListOnScreen()
        mMain.lstEntries.Refresh()
        Assert.That(lShown, Iz.EqualTo(ListOnScreen()))
    End Sub

    <Test()> _
    Public Sub DeleteAfterSaveRemovesTheEntryOnScreen()
        ' The test saves, edits b, saves again, deletes b and saves once more. The table, read
        ' straight from the database, must then hold only a and c.
        TestEnv.AddEntries(mMain, "a", "b", "c")
        mMain.tbSave.PerformClick()
        mMain.lstEntries.SelectedIndex = 1
        TestEnv.TypeInto(mMain, mMain.txTranslation, "x")
        mMain.tbSave.PerformClick()
        Using lDialogs As New Dialogs("Yes")
            mMain.tsItemDelete.PerformClick()
        End Using
        mMain.tbSave.PerformClick()
        Assert.That(TestEnv.Query("SELECT [Entry] FROM [Terminology] ORDER BY [Entry]").Rows.Cast(Of DataRow).Select(Function(r) r(0)), Iz.EqualTo({"a", "c"}))
    End Sub

    <Test()> _
    Public Sub StateButtonCyclesAndTheStateMenuShowsAndSetsIt()
        TestEnv.TypeInto(mMain, mMain.txEntry, "x")
        TestEnv.TypeInto(mMain, mMain.txTranslation, "y")
        Dim lTexts As New List(Of String)
        ' Starting from In work, three clicks go to Done, then Stopped, then back to In work.
        For lI As Integer = 1 To 3
            mMain.cmdState.PerformClick()
            lTexts.Add(mMain.cmdState.Text)
        Next
        Assert.That(lTexts, Iz.EqualTo({"Done", "Stopped", "In work"}))

        ' Opening the menu checks only the item of the current state. Choosing Done sets the
        ' button's text and stores 3 in the row.
        mMain.tsItemState.ShowDropDown()
        Assert.That({mMain.InWorkToolStripMenuItem.Checked, mMain.DoneToolStripMenuItem.Checked, mMain.StopToolStripMenuItem.Checked}, _
                    Iz.EqualTo({True, False, False}))
        mMain.DoneToolStripMenuItem.PerformClick()
        Assert.That(mMain.cmdState.Text, Iz.EqualTo("Done"))
        Assert.That(Current()("State"), Iz.EqualTo(3))
    End Sub

    <Test()> _
    Public Sub CopiedEntryIsPastedOnceAsANewEntryInWork()
        TestEnv.TypeInto(mMain, mMain.txEntry, "copy me")
        ' The entry is marked Done before copying to show that the pasted copy comes back as In
        ' work (2). Clipboard data exists only between the copy and the paste, which adds the copy
        ' once and selects it at index 1.
        mMain.DoneToolStripMenuItem.PerformClick()
        Assert.That(TestEnv.Invoke(mMain, "HasClipBoardData"), Iz.False)
        mMain.tsCopyItem.PerformClick()
        Assert.That(TestEnv.Invoke(mMain, "HasClipBoardData"), Iz.True)

        mMain.tsPasteItem.PerformClick()
        Assert.That(TestEnv.Entries(mMain), Iz.EqualTo({"copy me", "copy me"}))
        Assert.That(mMain.lstEntries.SelectedIndex, Iz.EqualTo(1))
        Assert.That(Current()("State"), Iz.EqualTo(2))
        Assert.That(TestEnv.Invoke(mMain, "HasClipBoardData"), Iz.False)
    End Sub

    <Test()> _
    Public Sub ContextMenuActsOnTheBox()
        mMain.txGrammarSL.SetText("hello world")
        Dim lMenu As ContextMenuStrip = mMain.txGrammarSL.ContextMenuStrip
        ' Shown on a control that is no text box (before any box showed it), the menu has no box
        ' as its source.
        Assert.DoesNotThrow(Sub() lMenu.Show(mMain.lstEntries, Drawing.Point.Empty))
        lMenu.Close()
        ' Mono's own menu of a text box (its getter hides it) would come first and wait for the user.
        Assert.That(GetType(Control).GetField("context_menu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(mMain.txGrammarSL), Iz.Null)
        ' A right click is the window message that asks the box for its context menu.
        Dim lRightClick As Action = Sub()
                                        TestEnv.Invoke(mMain.txGrammarSL, "WndProc", Message.Create(mMain.txGrammarSL.Handle, &H7B, IntPtr.Zero, New IntPtr(-1)))
                                        Application.DoEvents()
                                    End Sub
        lRightClick()
        Assert.That(lMenu.Visible, Iz.True)
        ' The menu is opened again before each item is used. Select all must select the whole
        ' text, and delete all must empty the box.
        lMenu.Items("mnSelectAll").PerformClick()
        Assert.That(mMain.txGrammarSL.SelectedText, Iz.EqualTo("hello world"))
        lRightClick()
        lMenu.Items("mnDeleteAll").PerformClick()
        Assert.That(mMain.txGrammarSL.Text, Iz.Empty)
        lMenu.Close()
    End Sub

    <Test()> _
    Public Sub OptionsShowAndStoreTheSettings()
        ' lShown collects how the first three options were shown when the window opened.
        Dim lShown As New List(Of Boolean)
        ' This answer changes two options and confirms with OK. The toolbar setting must then read
        ' No, shortcut keys must be off in the comment box, and a Settings built anew from
        ' RegKeyBase must show the stored value.
        Dim lNever As Action(Of Form) = _
            Sub(f)
                With CType(f, frmOptions)
                    lShown.AddRange({.RadioButtonEx1.Checked, .CheckBoxEx1.Checked, .CheckBoxEx2.Checked})
                    ' The stored default font, Arial, need not be installed here.
                    If .ComboBoxEx1.SelectedItem Is Nothing Then .ComboBoxEx1.SelectedIndex = 0
                    .RadioButtonEx2.Checked = True
                    .CheckBoxEx1.Checked = False
                    .OkSaveCancel1.cmdOK.PerformClick()
                End With
            End Sub
        Using lDialogs As New Dialogs(lNever)
            mMain.tsSettings.PerformClick()
        End Using
        Assert.That(lShown, Iz.EqualTo({True, True, True}))
        Assert.That(gGlossary.Settings.MLTBShowFormatingToolbar, Iz.EqualTo(Settings.eMLTBShowFormatingToolbar.No))
        Assert.That(mMain.txComment.SupportKeyShortCuts, Iz.False)
        Assert.That(New Settings(gGlossary.RegKeyBase).MLTBSupportKeyShortCuts, Iz.False)

        ' In the second round an option is changed and the window is closed without OK, through
        ' BeginInvoke so the close runs after the answer returns. The save question is answered
        ' Cancel and the window stays open; the third answer leaves it with Cancel, so
        ' ConfirmDelete keeps True.
        Dim lChangeAndClose As Action(Of Form) = _
            Sub(f)
                CType(f, frmOptions).CheckBoxEx3.Checked = False
                f.BeginInvoke(New Action(AddressOf f.Close))
            End Sub
        Dim lLeave As Action(Of Form) = Sub(f) CType(f, frmOptions).OkSaveCancel1.cmdCancel.PerformClick()
        Using lDialogs As New Dialogs(lChangeAndClose, "Cancel", lLeave)
            mMain.tsSettings.PerformClick()
            Assert.That(lDialogs.Seen(1), Iz.EqualTo("The settings have been changed. Save them?"))
        End Using
        Assert.That(gGlossary.Settings.ConfirmDelete, Iz.True)
    End Sub

    <Test()> _
    Public Sub WindowsComeBackAtTheirPlace()
        ' Bounds set on the main window and the search window must come back after the main window
        ' is closed and started again. The Yes answers the dialog shown on closing.
        mMain.SetBounds(40, 50, 900, 700)
        mMain.tsSearchInet.PerformClick()
        Dim lWeb As frmSInternet = Application.OpenForms.OfType(Of frmSInternet).Single()
        lWeb.SetBounds(100, 120, 300, 400)
        Application.DoEvents()
        Using lDialogs As New Dialogs("Yes")
            mMain.Close()
        End Using

        mMain = TestEnv.StartMain()
        Assert.That(mMain.Bounds, Iz.EqualTo(New Drawing.Rectangle(40, 50, 900, 700)))
        mMain.tsSearchInet.PerformClick()
        lWeb = Application.OpenForms.OfType(Of frmSInternet).Single()
        Assert.That(lWeb.Bounds, Iz.EqualTo(New Drawing.Rectangle(100, 120, 300, 400)))
    End Sub

    <Test()> _
    Public Sub DateNumberAndCaseModesCheckTheInput()
        ' lValidate sets the text, marks it as a user action, runs the validation and reports
        ' whether it passed. In this mode only a positive whole number passes.
        Dim lBox As New TextBoxEx With {.InputMode = TextBoxEx.eInputmode.eim_PositiveInteger}
        Dim lValidate As Func(Of String, Boolean) = _
            Function(pText)
                lBox.Text = pText
                lBox.UserAction = True
                Dim lArgs As New CancelEventArgs()
                TestEnv.Invoke(lBox, "OnValidating", lArgs)
                Return Not lArgs.Cancel
            End Function
        Assert.That({lValidate("12"), lValidate("3.5"), lValidate("-1"), lValidate("abc")}, Iz.EqualTo({True, False, False, False}))
        ' In this mode zero is not kept, so the box ends up empty.
        lBox.Text = "0"
        Assert.That(lBox.Text, Iz.Empty)

        lBox.InputMode = TextBoxEx.eInputmode.eim_Time
        ' In time mode a lone 9 becomes nine o'clock in the current culture's short time format.
        lBox.Text = "9"
        Assert.That(lBox.Text, Iz.EqualTo(New Date(2000, 1, 1, 9, 0, 0).ToShortTimeString()))

        lBox.InputMode = TextBoxEx.eInputmode.eim_TextUCase
        ' In upper-case mode a typed x is changed to X within the key press itself.
        Dim lKey As New KeyPressEventArgs("x"c)
        TestEnv.Invoke(lBox, "OnKeyPress", lKey)
        Assert.That(lKey.KeyChar, Iz.EqualTo("X"c))
    End Sub

End Class
