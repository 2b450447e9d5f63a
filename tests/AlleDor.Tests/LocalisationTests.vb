Imports Microsoft.Win32

<TestFixture()> _
Public Class LocalisationTests

    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
    End Sub

    <Test()> _
    Public Sub FirstStartAsksTheLanguageAndShowsTheMainWindowInIt()
        ' Under a French culture the first start asks for the language in exactly one dialog.
        ' Answered Deutsch, the title, menus, labels and tooltips come up in German.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Dim lMain As frmMain
        Using lDialogs As New Dialogs("Deutsch")
            lMain = TestEnv.StartMain()
            Assert.That(lDialogs.Seen.Count, Iz.EqualTo(1))
        End Using

        Assert.That(lMain.Text, Iz.EqualTo("AlleDor - Glossar"))
        Assert.That(lMain.FileToolStripMenuItem.Text, Iz.EqualTo("&Datei"))
        Assert.That(lMain.lbTranslation.Text, Iz.EqualTo("Übersetzung"))
        Assert.That(lMain.LabelCount.ToolTipText, Iz.EqualTo("Anzahl der Einträge"))
    End Sub

    <Test()> _
    Public Sub LanguageMenuRelabelsTheOpenWindowAndHoldsAfterARestart()
        Dim lMain As frmMain = TestEnv.StartMain()
        Assert.That(lMain.tsFileSave.Text, Iz.EqualTo("&Save"))

        Using lDialogs As New Dialogs("Deutsch")
            ' The language menu relabels the open window at once, both menu items and toolbar
            ' tooltips.
            lMain.tsLanguage.PerformClick()
        End Using
        Assert.That(lMain.tsFileSave.Text, Iz.EqualTo("&Speichern"))
        Assert.That(lMain.tbSave.ToolTipText, Iz.EqualTo("Änderungen speichern"))

        lMain.Dispose()
        ' A new Glossary made after the window is gone still returns the German text, so the
        ' choice outlasts the window.
        Assert.That(New Glossary().Localisation.Text(217), Iz.EqualTo("&Speichern"))
    End Sub

    <Test()> _
    Public Sub MissingLanguageFileStopsTheStart()
        Dim lFile As String = Path.Combine(Application.StartupPath, "Data", "Glossary.LNG")
        ' The language file is moved aside and restored in Finally, so a failed assertion cannot
        ' leave it missing for later tests.
        File.Move(lFile, lFile & ".off")
        Try
            Dim lEx As Exception = Assert.Catch(Sub() TestEnv.NewGlossary())
            Assert.That(lEx.Message, Does.StartWith("Program files missing"))
        Finally
            File.Move(lFile & ".off", lFile)
        End Try
    End Sub

End Class
