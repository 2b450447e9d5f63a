''' <summary>
''' Checks the web search for a language pair, both directly on the glossary's WWWSearcher and
''' through the main window. The searcher picks the sites of a pair in a fixed order and fills a
''' site's URL from the term and the language codes. The search window follows the entry on screen,
''' and clicking a site hands the filled URL to the system. SetUp resets the environment before
''' every test, since the window tests share the application's open forms.
''' </summary>
<TestFixture()> _
Public Class WebSearchTests

    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
    End Sub

    ''' <summary>
    ''' Turns the sites into their names as a list, so the assertions compare names in order.
    ''' </summary>
    Private Function Texts(ByVal pList As IEnumerable(Of SearchEntry)) As IEnumerable(Of String)
        Return pList.Select(Function(s) s.Text).ToList()
    End Function

    <Test()> _
    Public Sub SearchListHasTheActiveSitesOfTheLanguagePairInOrder()
        Dim lSearcher As WWWSearcher = TestEnv.NewGlossary().WWWSearcher
        Assert.That(Texts(lSearcher.SearchList("EN", "DE")), _
                    Iz.EqualTo({"dict.cc", "LEO", "Linguee English-German", "Merriam-Webster", "Wikipedia", "Wiktionary"}))
        Assert.That(Texts(lSearcher.SearchList("DE", "EN")), Iz.EqualTo({"dict.cc", "Duden", "LEO", "Wikipedia", "Wiktionary"}))
        ' FR-IT gets only Wikipedia and Wiktionary, the two sites in every pair's list here.
        Assert.That(Texts(lSearcher.SearchList("FR", "IT")), Iz.EqualTo({"Wikipedia", "Wiktionary"}))
    End Sub

    <Test()> _
    Public Sub FullURLFillsThePlaceholders()
        Dim lSearcher As WWWSearcher = TestEnv.NewGlossary().WWWSearcher
        Dim lSite As Func(Of String, SearchEntry) = Function(t) lSearcher.Searchers.Single(Function(s) s.Text = t)
        ' The term " Ice Cream " is trimmed and lower-cased, and its space becomes "_"; the host
        ' takes "EN".
        Assert.That(lSearcher.FullURL(lSite("Wikipedia"), " Ice Cream ", "EN", "DE"), Iz.EqualTo("https://EN.wikipedia.org/wiki/ice_cream"))
        ' LEO turns the space into "+" instead.
        Assert.That(lSearcher.FullURL(lSite("LEO"), "Ice Cream", "EN", "DE"), Iz.EqualTo("https://dict.leo.org/?search=ice+cream"))
        Assert.That(lSearcher.FullURL(lSite("Wiktionary"), "Haus", "DE", "EN"), Iz.EqualTo("https://EN.wiktionary.org/wiki/haus"))
        ' With pair DE-EN unchanged, the Wiktionary host follows the glossary's language, going
        ' from EN to DE.
        gGlossary.ChangeLanguage("DE")
        Assert.That(lSearcher.FullURL(lSite("Wiktionary"), "Haus", "DE", "EN"), Iz.EqualTo("https://DE.wiktionary.org/wiki/haus"))
    End Sub

    <Test()> _
    Public Sub WebWindowListsTheSitesOfTheShownEntry()
        Dim lMain As frmMain = TestEnv.StartMain()
        TestEnv.TypeInto(lMain, lMain.txSLID, "EN")
        TestEnv.TypeInto(lMain, lMain.txTLID, "DE")
        ' The first entry gets EN-DE; the new entry gets DE-EN and stays on screen.
        lMain.btNewEntry.PerformClick()
        TestEnv.TypeInto(lMain, lMain.txSLID, "DE")
        TestEnv.TypeInto(lMain, lMain.txTLID, "EN")

        lMain.tsSearchInet.PerformClick()
        Application.DoEvents()
        Dim lWindow As frmSInternet = Application.OpenForms.OfType(Of frmSInternet).Single()
        Dim lLinks As Func(Of IEnumerable(Of String)) = _
            Function() lWindow.Controls.OfType(Of LinkLabel).Select(Function(l) l.Text).Where(Function(t) t.Length > 0).ToList()
        ' The links may fill in only after the window has opened, so this waits for them; links
        ' with empty text are ignored.
        TestEnv.WaitFor(Function() lLinks().Any())
        Assert.That(lMain.tsSearchInet.Checked, Iz.True)
        Assert.That(lLinks(), Iz.EqualTo({"dict.cc", "Duden", "LEO", "Wikipedia", "Wiktionary"}))

        ' Showing the first entry again switches the list to its EN-DE sites without a wait.
        lMain.lstEntries.SelectedIndex = 0
        Assert.That(lMain.txSLID.Text, Iz.EqualTo("EN"))
        Assert.That(lLinks(), Iz.EqualTo({"dict.cc", "LEO", "Linguee English-German", "Merriam-Webster", "Wikipedia", "Wiktionary"}))

        lWindow.Close()
        Assert.That(lMain.tsSearchInet.Checked, Iz.False)
    End Sub

    <Test()> _
    Public Sub SiteClickHandsTheFilledURLToTheSystem()
        Dim lMain As frmMain = TestEnv.StartMain()
        TestEnv.TypeInto(lMain, lMain.txEntry, "ice cream")
        TestEnv.TypeInto(lMain, lMain.txSLID, "EN")
        TestEnv.TypeInto(lMain, lMain.txTLID, "DE")
        lMain.tsSearchInet.PerformClick()
        Dim lLink As LinkLabel = Application.OpenForms.OfType(Of frmSInternet).Single().Controls.OfType(Of LinkLabel).First(Function(l) l.Text = "LEO")
        ' The logging xdg-open writes each argument on its own line, so the single URL ends in
        ' vbLf.
        Assert.That(TestEnv.HandedToSystem(Sub() TestEnv.Invoke(lLink, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(lLink.Links(0)))), _
                    Iz.EqualTo("https://dict.leo.org/?search=ice+cream" & vbLf))
    End Sub

End Class
