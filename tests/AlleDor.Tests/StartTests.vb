''' <summary>
''' Checks that the first start of the main window, with no registry key and no default folder,
''' creates the default glossary file, writes its version row and shows one entry.
''' </summary>
<TestFixture()> _
Public Class StartTests

    <SetUp()> _
    Public Sub SetUp()
        ' Reset deletes the registry key and the default folder, so each test here is a first
        ' start.
        TestEnv.Reset()
    End Sub

    <Test()> _
    Public Sub FirstStartCreatesTheDefaultGlossary()
        Dim lMain As frmMain = TestEnv.StartMain()

        Assert.That(File.Exists(Path.Combine(TestEnv.DefaultFolder, "Standard.GL3")))
        Dim lVersion As DataTable = TestEnv.Query("SELECT * FROM [Version]")
        Assert.That(lVersion.Rows(0)("Database"), Iz.EqualTo("AlleDor"))
        Assert.That(lVersion.Rows(0)("VersionNr"), Iz.EqualTo("2"))
        Assert.That(TestEnv.Query("SELECT * FROM [Terminology]").Columns.Contains("State"))
        Assert.That(lMain.lstEntries.Items.Count, Iz.EqualTo(1))
        Assert.That(lMain.Text, Iz.EqualTo("AlleDor - Glossary"))
    End Sub

End Class

