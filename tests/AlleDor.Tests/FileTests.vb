Imports Microsoft.Win32

<TestFixture()> _
Public Class FileTests

    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
    End Sub

    ''' <summary>
    ''' Disposes the window and starts a new one, so the next check sees what was read back from the
    ''' glossary file.
    ''' </summary>
    Private Function Restart(ByVal pMain As frmMain) As frmMain
        pMain.Dispose()
        Return TestEnv.StartMain()
    End Function

    <Test()> _
    Public Sub SaveWritesNewChangedAndDeletedEntries()
        Dim lMain As frmMain = TestEnv.StartMain()
        TestEnv.AddEntries(lMain, "house", "tree")
        ' Saving with the toolbar button clears the dirty state.
        lMain.tbSave.PerformClick()
        Assert.That(lMain.IsDirty, Iz.False)

        lMain = Restart(lMain)
        Assert.That(TestEnv.Entries(lMain), Iz.EqualTo({"house", "tree"}))
        ' After the restart house is the entry shown, so typing into the entry box renames it to
        ' home.
        TestEnv.TypeInto(lMain, lMain.txEntry, "home")
        ' Index 1 is tree. Its deletion is confirmed with Yes and saved through the File menu this
        ' time.
        lMain.lstEntries.SelectedIndex = 1
        Using lDialogs As New Dialogs("Yes")
            lMain.btDeleteEntry.PerformClick()
        End Using
        lMain.tsFileSave.PerformClick()

        lMain = Restart(lMain)
        Assert.That(TestEnv.Entries(lMain), Iz.EqualTo({"home"}))
        ' The count in the table itself shows that tree's row is gone from the file, not only from
        ' the list.
        Assert.That(TestEnv.Query("SELECT COUNT(*) AS N FROM [Terminology]").Rows(0)("N"), Iz.EqualTo(1))
    End Sub

    <Test()> _
    Public Sub UnsavedChangesAreAskedForOnClosing()
        Dim lMain As frmMain = TestEnv.StartMain()
        TestEnv.TypeInto(lMain, lMain.txEntry, "kept")
        ' No to the first question keeps the window open and asks nothing more.
        Using lDialogs As New Dialogs("No")
            lMain.Close()
            Assert.That(lDialogs.Seen, Iz.EqualTo({"Close the program?"}))
        End Using
        Assert.That(lMain.IsDisposed, Iz.False)

        ' Yes then Cancel: the second question asks about saving, and Cancel keeps the window
        ' open.
        Using lDialogs As New Dialogs("Yes", "Cancel")
            lMain.Close()
            Assert.That(lDialogs.Seen(1), Iz.EqualTo("The data has been changed. Save the changes?"))
        End Using
        Assert.That(lMain.IsDisposed, Iz.False)

        ' Yes then No closes without saving. The restarted window shows the glossary empty, as one
        ' blank entry.
        Using lDialogs As New Dialogs("Yes", "No")
            lMain.Close()
        End Using
        Assert.That(lMain.IsDisposed, Iz.True)
        lMain = TestEnv.StartMain()
        Assert.That(TestEnv.Entries(lMain), Iz.EqualTo({""}))

        TestEnv.TypeInto(lMain, lMain.txEntry, "saved")
        ' Yes then Yes saves before closing.
        Using lDialogs As New Dialogs("Yes", "Yes")
            lMain.Close()
        End Using
        Assert.That(TestEnv.Entries(TestEnv.StartMain()), Iz.EqualTo({"saved"}))
    End Sub

    <Test()> _
    Public Sub NewFileRefusesAnExistingNameAndStartsAnEmptyGlossary()
        Dim lMain As frmMain = TestEnv.StartMain()
        Dim lOld As String = gGlossary.DataBaseName
        ' The file dialog is answered with the open glossary's own path. That path is refused with
        ' a message, and the glossary stays as it was.
        Using lDialogs As New Dialogs(Dialogs.File(lOld), "OK")
            lMain.tsFileNew.PerformClick()
            Assert.That(lDialogs.Seen(1), Iz.EqualTo("The file already exists. Please choose a new name."))
        End Using
        Assert.That(gGlossary.DataBaseName, Iz.EqualTo(lOld))

        Dim lNew As String = Path.Combine(TestEnv.DefaultFolder, "New.GL3")
        ' A new path creates the file, switches the glossary to it and shows it empty, with the
        ' path at the end of the status-bar tooltip.
        Using lDialogs As New Dialogs(Dialogs.File(lNew))
            lMain.tsFileNew.PerformClick()
        End Using
        Assert.That(gGlossary.DataBaseName, Iz.EqualTo(lNew))
        Assert.That(File.Exists(lNew))
        Assert.That(TestEnv.Entries(lMain), Iz.EqualTo({""}))
        Assert.That(lMain.LabelDataBase.ToolTipText, Does.EndWith(lNew))
    End Sub

    <Test()> _
    Public Sub OpenCreatesAMissingFileAndRefusesOneThatIsNoGlossary()
        Dim lMain As frmMain = TestEnv.StartMain()
        Dim lMissing As String = Path.Combine(TestEnv.DefaultFolder, "Missing.GL3")
        ' Opening a path that does not exist creates a glossary there, whose Version table names
        ' AlleDor.
        Using lDialogs As New Dialogs(Dialogs.File(lMissing))
            lMain.tsFileLoad.PerformClick()
        End Using
        Assert.That(gGlossary.DataBaseName, Iz.EqualTo(lMissing))
        Assert.That(TestEnv.Query("SELECT [Database] FROM [Version]").Rows(0)(0), Iz.EqualTo("AlleDor"))

        Dim lOther As String = Path.Combine(TestEnv.DefaultFolder, "Other.GL3")
        ' A plain text file raises a second dialog, answered OK. The glossary, its table and the
        ' registry value stay on the last good file.
        File.WriteAllText(lOther, "no glossary")
        Using lDialogs As New Dialogs(Dialogs.File(lOther), "OK")
            lMain.tsFileLoad.PerformClick()
            Assert.That(lDialogs.Seen.Count, Iz.EqualTo(2))
        End Using
        Assert.That(gGlossary.DataBaseName, Iz.EqualTo(lMissing))
        Assert.That(TestEnv.Query("SELECT [Database] FROM [Version]").Rows(0)(0), Iz.EqualTo("AlleDor"))
        Assert.That(Registry.CurrentUser.OpenSubKey("software\dorrelin\glossary").GetValue("DataBase"), Iz.EqualTo(lMissing))
    End Sub

    <Test()> _
    Public Sub AFailedCreateLeavesNoTransactionOpen()
        Dim lMain As frmMain = TestEnv.StartMain()
        Dim lFile As String = gGlossary.DataBaseName
        ' Created again over itself, the glossary fails at its first table.
        Assert.Catch(Sub() gGlossary.SetDataBaseNew(lFile))
        ' The glossary is opened again on the same file after the failed create, before the window
        ' saves through it.
        gGlossary.SetDatabase(lFile)

        TestEnv.TypeInto(lMain, lMain.txEntry, "still saved")
        ' OK is ready in case an error dialog appears. The save must show none, and the typed
        ' entry must reach the table.
        Using lDialogs As New Dialogs("OK")
            lMain.tbSave.PerformClick()
            Assert.That(lDialogs.Seen, Iz.Empty)
        End Using
        Assert.That(TestEnv.Query("SELECT [Entry] FROM [Terminology]").Rows(0)(0), Iz.EqualTo("still saved"))
    End Sub

    <Test()> _
    Public Sub SaveAsWritesTheEntriesOnScreenIntoTheNewFile()
        Dim lMain As frmMain = TestEnv.StartMain()
        Dim lOld As String = gGlossary.DataBaseName
        TestEnv.AddEntries(lMain, "zero", "one", "two")
        lMain.tbSave.PerformClick()
        ' The deleted entry has the ID that the new file gives the first entry of the list.
        lMain.lstEntries.SelectedIndex = 2
        Using lDialogs As New Dialogs("Yes")
            lMain.btDeleteEntry.PerformClick()
        End Using

        Dim lNew As String = Path.Combine(TestEnv.DefaultFolder, "Copy.GL3")
        Using lDialogs As New Dialogs(Dialogs.File(lNew))
            ' Save As writes the entries on screen into the new file and switches to it, so it
            ' holds two rows, not three.
            lMain.tsFileSaveAs.PerformClick()
        End Using
        Assert.That(gGlossary.DataBaseName, Iz.EqualTo(lNew))
        Assert.That(TestEnv.Entries(lMain), Iz.EqualTo({"one", "two"}))
        Assert.That(TestEnv.Query("SELECT [Entry] FROM [Terminology] ORDER BY [Entry]").Rows.Count, Iz.EqualTo(2))

        ' The old file still has all three rows, since the deletion was saved only into the new
        ' file.
        lMain.LoadData(lOld)
        Assert.That(TestEnv.Query("SELECT [Entry] FROM [Terminology]").Rows.Count, Iz.EqualTo(3))
    End Sub

    <Test()> _
    Public Sub ImportAddsTheEntriesOfAnXmlExport()
        Dim lMain As frmMain = TestEnv.StartMain()
        TestEnv.TypeInto(lMain, lMain.txEntry, "mine")
        lMain.tbSave.PerformClick()
        Dim lXml As String = Path.Combine(TestEnv.DefaultFolder, "Export.xml")
        Dim lExported As DataTable = TestEnv.Query("SELECT * FROM [Terminology]")
        ' The exported copy of the saved row is renamed but keeps its ID. Importing it checks that
        ' the import assigns a new ID rather than overwriting mine.
        lExported.Rows(0)("Entry") = "theirs"
        lExported.Rows(0)("Translation") = "ihre"
        Call New AlleDor.DataAccess.Exporter().Export(lExported, AlleDor.DataAccess.eExportType.XML, lXml, Nothing)

        Using lDialogs As New Dialogs(Dialogs.File(lXml))
            lMain.tsFileImport.PerformClick()
        End Using
        ' The import adds to the entries on screen, and the save writes them out.
        lMain.tbSave.PerformClick()
        Dim lRows As DataTable = TestEnv.Query("SELECT [ID], [Entry], [Translation] FROM [Terminology] ORDER BY [ID]")
        Assert.That(lRows.Rows.Cast(Of DataRow).Select(Function(r) r("Entry")), Iz.EqualTo({"mine", "theirs"}))
        Assert.That(lRows.Rows(1)("ID"), Iz.Not.EqualTo(lRows.Rows(0)("ID")))
        Assert.That(lRows.Rows(1)("Translation"), Iz.EqualTo("ihre"))

        ' An XML export with a column the glossary lacks is refused with a message that names the
        ' column.
        lExported.Columns.Add("Unknown")
        lExported.Rows(0)("Unknown") = "x"
        Call New AlleDor.DataAccess.Exporter().Export(lExported, AlleDor.DataAccess.eExportType.XML, lXml, Nothing)
        Using lDialogs As New Dialogs(Dialogs.File(lXml), "OK")
            lMain.tsFileImport.PerformClick()
            Assert.That(lDialogs.Seen(1), Does.Contain("Unknown"))
        End Using
    End Sub

    <Test()> _
    Public Sub CommandLineOpensTheFileWritesTheVersionAndExits()
        Dim lFile As String = Path.Combine(TestEnv.DefaultFolder, "Argument.GL3")
        ' A glossary file is created, its connection closed and the stored DataBase value emptied.
        ' Any path found there afterwards was therefore written by the started program.
        With TestEnv.NewGlossary()
            .SetDataBaseNew(lFile)
        End With
        AlleDor.DataAccess.DBHelper.CloseConnection()
        Dim lKey As RegistryKey = Registry.CurrentUser.CreateSubKey("software\dorrelin\glossary")
        lKey.SetValue("DataBase", "")
        lKey.Flush()

        ' A path that starts with "/" counts as a switch, so the file is named from its folder;
        ' its full path is stored.
        Dim lStart As New ProcessStartInfo("mono", String.Format("""{0}"" Argument.GL3 /v /exit", Path.Combine(Application.StartupPath, "AlleDor.exe")))
        ' The relative name Argument.GL3 resolves against the default folder, which is set as the
        ' working directory.
        lStart.WorkingDirectory = TestEnv.DefaultFolder
        lStart.UseShellExecute = False
        Dim lProgram As Process = Process.Start(lStart)
        ' /exit makes the program close itself; the wait allows up to 60000 ms, one minute.
        Assert.That(lProgram.WaitForExit(60000), "the program closes itself")

        ' /v writes the assembly version into a file named Version in the default folder.
        Assert.That(File.ReadAllText(Path.Combine(TestEnv.DefaultFolder, "Version")).Trim(), Iz.EqualTo(GetType(Glossary).Assembly.GetName().Version.ToString()))
        ' The program ran in a process of its own: its registry is read from Mono's file.
        Dim lValues As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".mono", "registry", "CurrentUser", "software", "dorrelin", "glossary", "values.xml")
        Assert.That(File.ReadAllText(lValues), Does.Contain(">" & lFile & "<"))
    End Sub

    <Test()> _
    Public Sub StatusBarShowsTimeVersionFileAndCount()
        Dim lMain As frmMain = TestEnv.StartMain()
        ' The count label is polled until it reads 1, the single blank entry of a new glossary.
        TestEnv.WaitFor(Function() lMain.LabelCount.Text = "1")
        Assert.That(lMain.LabelCount.Text, Iz.EqualTo("1"))
        Assert.That(lMain.LabelDateTime.Text, Does.StartWith(Now.ToShortDateString()))
        Assert.That(lMain.LabelProgVersion.Text, Iz.EqualTo(Reflection.Assembly.GetEntryAssembly().GetName().Version.ToString()))
        Assert.That(lMain.LabelDataBase.Text, Does.EndWith("Standard.GL3"))
        ' The tooltip ends with a CRLF and the full path of the open glossary.
        Assert.That(lMain.LabelDataBase.ToolTipText, Does.EndWith(vbCrLf & gGlossary.DataBaseName))
    End Sub

End Class
