Imports System.Reflection

<TestFixture()> _
Public Class OwnClassesTests

    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
    End Sub

    <Test()> _
    Public Sub RecentFilesAreNewestFirstOnceAndFiveAtMost()
        gGlossary = TestEnv.NewGlossary()
        Dim lMRU As New MRU
        ' The list is added to seven times, with c twice. After f it holds f, e, d, c, b, because
        ' a falls out at five. The second c moves to the top rather than appearing twice, giving
        ' c, f, e, d, b.
        For Each lName As String In {"a", "b", "c", "d", "e", "f", "c"}
            lMRU.Add("/g/" & lName & ".GL3")
        Next

        ' A second MRU reads the list back, so the check covers what was stored rather than the
        ' object that was filled.
        Dim lKept As New MRU
        Assert.That(Enumerable.Range(0, 5).Select(Function(i) lKept.GetOne(i)), _
                    Iz.EqualTo({"/g/c.GL3", "/g/f.GL3", "/g/e.GL3", "/g/d.GL3", "/g/b.GL3"}))
        ' Past the fifth place, GetOne returns an empty string.
        Assert.That(lKept.GetOne(5), Iz.Empty)
    End Sub

    <Test()> _
    Public Sub OpenedFilesShowInTheFileMenuAfterARestart()
        Dim lFirst As String = Path.Combine(TestEnv.DefaultFolder, "First.GL3")
        Dim lSecond As String = Path.Combine(TestEnv.DefaultFolder, "Second.GL3")
        With TestEnv.NewGlossary()
            .SetDataBaseNew(lFirst)
            .SetDataBaseNew(lSecond)
        End With
        AlleDor.DataAccess.DBHelper.CloseConnection()
        Dim lMain As frmMain = TestEnv.StartMain()
        lMain.LoadData(lFirst)
        lMain.Dispose()

        lMain = TestEnv.StartMain()
        Assert.That(gGlossary.DataBaseName, Iz.EqualTo(lFirst))
        ' After the restart First is open, and the recent list holds both files with First above
        ' Second.
        Assert.That(RecentFiles(lMain), Iz.EqualTo({lFirst, lSecond}))
        ' The item text starts with the access key &1, followed by the file name.
        Assert.That(lMain.TSMRU1.Text, Does.StartWith("&1 ").And.EndWith("First.GL3"))

        ' Clicking the second item opens that file and moves it to the top.
        lMain.TSMRU2.PerformClick()
        Assert.That(gGlossary.DataBaseName, Iz.EqualTo(lSecond))
        Assert.That(RecentFiles(lMain), Iz.EqualTo({lSecond, lFirst}))
    End Sub

    ''' <summary>
    ''' The files of the visible recent-file items of the File menu, top down.
    ''' </summary>
    Private Function RecentFiles(ByVal pMain As frmMain) As IEnumerable(Of String)
        ' The window's private list is read by reflection. Only Available items count, so hidden
        ' slots are left out.
        Dim lMRU As MRU = CType(TestEnv.Field(pMain, "mMRUFiles"), MRU)
        Dim lItems() As ToolStripMenuItem = {pMain.TSMRU1, pMain.TSMRU2, pMain.TSMRU3, pMain.TSMRU4, pMain.TSMRU5}
        Return Enumerable.Range(0, 5).Where(Function(i) lItems(i).Available).Select(Function(i) lMRU.GetOne(i)).ToList()
    End Function

    <Test()> _
    Public Sub AnErrorShowsTheErrorDialogAndIsLogged()
        gGlossary = TestEnv.NewGlossary()
        Using lDialogs As New Dialogs("OK")
            ' The error shows one dialog holding its message, and the same text is written to a
            ' log named after the program in the default folder.
            Helper.ShowErr(New InvalidOperationException("Something broke"))
            Assert.That(lDialogs.Seen.Single(), Does.Contain("Something broke"))
        End Using
        Dim lLog As String = File.ReadAllText(Path.Combine(TestEnv.DefaultFolder, Helper.GetExeName(False) & ".Log.txt"))
        Assert.That(lLog, Does.Contain("Something broke"))
    End Sub

    <Test()> _
    Public Sub InputBoxReturnsTheTextOnOKAndNothingOnCancel()
        Using lDialogs As New Dialogs("OK", "Cancel")
            ' Of the two input boxes, OK returns the given text and Cancel returns Nothing.
            Assert.That(Helper.InputBox("Name?", "Title", "typed"), Iz.EqualTo("typed"))
            Assert.That(Helper.InputBox("Name?", "Title", "typed"), Iz.Null)
            Assert.That(lDialogs.Seen(0), Does.Contain("Name?"))
        End Using
    End Sub

    <Test()> _
    Public Sub DateBoxCompletesTypedDigitsAndTakesTheCalendarsDate()
        Dim lForm As New Form
        Dim lBox As New TextBoxEx With {.InputMode = TextBoxEx.eInputmode.eim_Date}
        lForm.Controls.Add(lBox)
        lForm.Show()

        ' The six digits 010226 are completed to 2 January 2026.
        lBox.Text = "010226"
        Assert.That(lBox.DateValue, Iz.EqualTo(New Date(2026, 1, 2)))

        ' Answers the calendar dialog: it sets 4 March 2026 and raises the date selection that a
        ' click would, through the protected OnDateSelected.
        Dim lPick As Action(Of Form) = _
            Sub(f)
                Dim lCalendar As MonthCalendar = f.Controls.OfType(Of MonthCalendar).Single()
                Dim lDay As New Date(2026, 3, 4)
                lCalendar.SetDate(lDay)
                GetType(MonthCalendar).GetMethod("OnDateSelected", BindingFlags.NonPublic Or BindingFlags.Instance) _
                    .Invoke(lCalendar, {New DateRangeEventArgs(lDay, lDay)})
            End Sub
        Using lDialogs As New Dialogs(lPick)
            lBox.Focus()
            Dim lKeys As New KeyEventArgs(Keys.F3)
            ' F3 in the box opens the calendar; OnKeyDown is protected, so it is invoked by
            ' reflection.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lBox, {lKeys})
        End Using
        Assert.That(lBox.Text, Iz.EqualTo(New Date(2026, 3, 4).ToShortDateString()))
        ' A date taken from the calendar counts as the user's action.
        Assert.That(lBox.UserAction, Iz.True)
        lForm.Dispose()
    End Sub

    <Test()> _
    Public Sub ComboBoxKeepsItsStyleThroughReadOnlyAndSetIndexTakesAnEmptyList()
        Dim lBox As New ComboBoxEx
        Dim lBase As ComboBox = lBox
        Assert.That(lBase.DropDownStyle, Iz.EqualTo(ComboBoxStyle.DropDownList))
        ' Setting ReadOnly twice and then clearing it must restore DropDownList, not a style
        ' stored from the read-only state.
        lBox.ReadOnly = True
        lBox.ReadOnly = True
        lBox.ReadOnly = False
        Assert.That(lBase.DropDownStyle, Iz.EqualTo(ComboBoxStyle.DropDownList))

        lBox.ReadOnly = True
        ' A style set while read-only shows as Simple in the base and is applied once ReadOnly is
        ' cleared.
        lBox.DropDownStyle = ComboBoxStyle.DropDown
        Assert.That(lBase.DropDownStyle, Iz.EqualTo(ComboBoxStyle.Simple))
        lBox.ReadOnly = False
        Assert.That(lBase.DropDownStyle, Iz.EqualTo(ComboBoxStyle.DropDown))

        ' SetIndex on an empty list, given DBNull and -1, must not throw.
        Assert.DoesNotThrow(Sub() lBox.SetIndex(DBNull.Value, -1))
    End Sub

    <Test()> _
    Public Sub NumberAndDateBoxesKeepAnEmptyOrMaskedValue()
        Dim lBox As New TextBoxEx With {.InputMode = TextBoxEx.eInputmode.eim_Integer, .MinValue = 5}
        ' With UserAction set and the box empty, validation passes despite MinValue 5, and the
        ' value is DBNull.
        lBox.UserAction = True
        Dim lArgs As New ComponentModel.CancelEventArgs()
        TestEnv.Invoke(lBox, "OnValidating", lArgs)
        Assert.That(lArgs.Cancel, Iz.False)
        Assert.That(lBox.GetValue(), Iz.EqualTo(DBNull.Value))

        lBox.FormatMask = "#,##0"
        ' Under the mask #,##0 the text 1234 shows as 1,234, while GetValue still returns the
        ' number 1234.
        lBox.Text = "1234"
        Assert.That(lBox.Text, Iz.EqualTo("1,234"))
        Assert.That(lBox.GetValue(), Iz.EqualTo(1234))

        lBox.InputMode = TextBoxEx.eInputmode.eim_Date
        lBox.DateValue = Nothing
        Assert.That(lBox.Text, Iz.Empty)
    End Sub

    <Test()> _
    Public Sub DateRangeComparesTheDaysOnly()
        ' In the first call all three times fall on 3 May, so it is true whatever the hours. The
        ' second call sets 4 May against times on 3 May and is false.
        Assert.That(Helper.DateInrangeEx(New Date(2026, 5, 3, 8, 0, 0), New Date(2026, 5, 3, 12, 0, 0), New Date(2026, 5, 3, 6, 0, 0)), Iz.True)
        Assert.That(Helper.DateInrangeEx(New Date(2026, 5, 4), New Date(2026, 5, 3, 12, 0, 0), New Date(2026, 5, 3)), Iz.False)
    End Sub

    <Test()> _
    Public Sub MailWithoutSubjectStartsItsQueryWithTheBody()
        ' With an empty subject the query opens directly with ?Body=, and a line feed ends the
        ' text handed to the system.
        Assert.That(TestEnv.HandedToSystem(Sub() Helper.SendMail("help@vendor.example", "", "text", "")), _
                    Iz.EqualTo("mailto:help@vendor.example?Body=text" & vbLf))
    End Sub

End Class
