''' <summary>
''' Checks that Help hands the system the help file of the current language, Glossary_EN.CHM or
''' Glossary_DE.CHM beside the program. It also checks that each file's content begins with ITSF,
''' the header of compiled help files.
''' </summary>
<TestFixture()> _
Public Class HelpTests

    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
    End Sub

    <Test()> _
    Public Sub HelpHandsTheHelpFileOfTheLanguageToTheSystem()
        Dim lMain As frmMain = TestEnv.StartMain()
        For Each lLanguage As String In {"EN", "DE"}
            gGlossary.ChangeLanguage(lLanguage)
            Dim lFile As String = TestEnv.HandedToSystem(Sub() lMain.tsShowHelp.PerformClick()).TrimEnd(ControlChars.Lf)
            Assert.That(lFile, Iz.EqualTo(Path.Combine(Application.StartupPath, "Glossary_" & lLanguage & ".CHM")))
            Assert.That(File.ReadAllText(lFile), Does.StartWith("ITSF"))
        Next
    End Sub

End Class
