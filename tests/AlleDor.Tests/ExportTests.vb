Imports System.Reflection
Imports AlleDor.DataAccess

''' <summary>
''' Export and Word transfer are disabled in the menu without a licence; these tests start behind
''' that check, at frmMain's own export and transfer code.
''' </summary>
<TestFixture()> _
Public Class ExportTests

    ''' <summary>
    ''' The definition given to alpha is a small RTF document with plain text, a bold run and a run
    ''' in colour 1 of its colour table, which is red 200. Cleared, it reads "plain strong end".
    ''' Turned into HTML, 200 becomes C8 in #C80000.
    ''' </summary>
    Private Const Bold As String = "{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}{\colortbl;\red200\green0\blue0;}\f0\fs20 plain {\b strong} \cf1 end\par}"
    Private mMain As frmMain
    Private mFile As String

    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
        TestEnv.NewGlossary()
        Dim lTable As New dbTable("Terminology")
        ' Each entry gives its name, its State and its DefinitionSL. beta, with state 1, is the
        ' entry every export is expected to leave out. alpha carries the rich text and gamma the
        ' plain text.
        For Each lEntry As Object() In {New Object() {"alpha", 3, Bold}, New Object() {"beta", 1, ""}, New Object() {"gamma", 2, "simple"}}
            Dim lRow As DataRow = lTable.NewRecord()
            lRow("Entry") = lEntry(0)
            ' The translation is the entry in capitals, so alpha gets ALPHA, which the CSV and
            ' Word checks look for.
            lRow("Translation") = lEntry(0).ToString().ToUpper()
            lRow("State") = lEntry(1)
            lRow("DefinitionSL") = lEntry(2)
            lTable.Update()
        Next
        lTable.Dispose()
        ' The connection used for the row writes is closed before frmMain opens the glossary
        ' itself.
        DBHelper.CloseConnection()
        mMain = TestEnv.StartMain()
        mFile = Path.Combine(TestEnv.DefaultFolder, "export.out")
    End Sub

    ''' <summary>
    ''' Runs frmMain's export with the format and rich-text choice set in its dialog.
    ''' </summary>
    Private Function Export(ByVal pFormat As eExportType, ByVal pRTF As eRTFFormat) As String
        ' Any file left from an earlier call is removed, so the text read at the end comes from
        ' this export only.
        File.Delete(mFile)
        ' Answers the export dialog: the format and rich-text radio buttons are checked by the
        ' enum values, the output path is set and OK is pressed.
        Dim lChoose As Action(Of Form) = _
            Sub(f)
                With CType(f, frmExport)
                    Select Case pFormat
                        Case eExportType.XML : .optFormat1.Checked = True
                        Case eExportType.CSV : .optFormat2.Checked = True
                        Case eExportType.TXT : .optFormat3.Checked = True
                        Case eExportType.HTML : .optFormat4.Checked = True
                    End Select
                    Select Case pRTF
                        Case eRTFFormat.Keep : .optRTF1.Checked = True
                        Case eRTFFormat.Clear : .optRTF2.Checked = True
                        Case eRTFFormat.HTML : .optRTF3.Checked = True
                    End Select
                    .txFile.Text = mFile
                    .cmdOK.PerformClick()
                End With
            End Sub
        ' The dialogs come in order: the question about entries in work, answered Yes; then the
        ' export dialog; then the completion message, which is the third one seen.
        Using lDialogs As New Dialogs("Yes", lChoose, "OK")
            ' Export is non-public, so it is called by reflection, getting past the menu item that
            ' stays disabled without a licence.
            GetType(frmMain).GetMethod("Export", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mMain, Nothing)
            Assert.That(lDialogs.Seen(2), Iz.EqualTo("The export is complete."))
        End Using
        ' The chosen format is kept in the glossary's settings.
        Assert.That(gGlossary.Settings.ExportType, Iz.EqualTo(pFormat))
        Return File.ReadAllText(mFile)
    End Function

    <TestCase(eExportType.XML, "<Entry>alpha</Entry>")> _
    <TestCase(eExportType.CSV, "alpha,ALPHA,")> _
    <TestCase(eExportType.TXT, "alpha")> _
    <TestCase(eExportType.HTML, "<TD>alpha</TD>")> _
    Public Sub ExportWritesTheEntriesThatAreNotStopped(ByVal pFormat As eExportType, ByVal pAlpha As String)
        Dim lText As String = Export(pFormat, eRTFFormat.Keep)
        Assert.That(lText, Does.Contain(pAlpha))
        Assert.That(lText, Does.Contain("gamma"))
        Assert.That(lText, Does.Not.Contain("beta"))
    End Sub

    <Test()> _
    Public Sub RichTextIsKeptClearedOrTurnedIntoHtml()
        Assert.That(Export(eExportType.CSV, eRTFFormat.Keep), Does.Contain("{\rtf1"))
        Dim lClear As String = Export(eExportType.CSV, eRTFFormat.Clear)
        Assert.That(lClear, Does.Contain("plain strong end"))
        Assert.That(lClear, Does.Not.Contain("rtf1"))
        Dim lHtml As String = Export(eExportType.TXT, eRTFFormat.HTML)
        Assert.That(lHtml, Does.Contain("strong"))
        ' The test does not fix how bold is written in HTML; any of the three forms passes.
        Assert.That(lHtml, Does.Contain("<b>").Or.Contains("<B>").Or.Contains("bold"))
        Assert.That(lHtml, Does.Contain("color: #C80000"))
    End Sub

    <Test()> _
    Public Sub ClearedRichTextKeepsEachEntryInOneRecord()
        ' Parsed with a comma delimiter, each exported line becomes a record. Column 1 must read
        ' Entry in the header, then alpha and gamma, so a line break left in the cleared rich text
        ' would add a record.
        Dim lCSV As New FileIO.TextFieldParser(New StringReader(Export(eExportType.CSV, eRTFFormat.Clear))) With {.Delimiters = {","}}
        Dim lRecords As New List(Of String())
        While Not lCSV.EndOfData
            lRecords.Add(lCSV.ReadFields())
        End While
        Assert.That(lRecords.Select(Function(r) r(1)), Iz.EqualTo({"Entry", "alpha", "gamma"}))
        ' The cleared TXT export must also come to three lines after trimming, as many as the CSV
        ' has records.
        Assert.That(Export(eExportType.TXT, eRTFFormat.Clear).Trim().Split(ControlChars.Lf).Length, Iz.EqualTo(3))
    End Sub

    <Test()> _
    Public Sub AnswerNoToEntriesInWorkExportsNothing()
        ' Only the first question is answered, with No; the export dialog must not follow and no
        ' file may be written.
        Using lDialogs As New Dialogs("No")
            GetType(frmMain).GetMethod("Export", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mMain, Nothing)
            Assert.That(lDialogs.Seen, Iz.EqualTo({"Some entries are still in work. Go on anyway?"}))
        End Using
        Assert.That(File.Exists(mFile), Iz.False)
    End Sub

    Private Sub TransferToWord()
        ' The Word transfer is started through its non-public click handler, with no sender and
        ' empty event arguments.
        GetType(frmMain).GetMethod("tsProcessWord_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mMain, {Nothing, EventArgs.Empty})
    End Sub

    <Test()> _
    Public Sub WordTransferFillsTheTemplateForEachExportedEntry()
        Using lDialogs As New Dialogs("Yes")
            TransferToWord()
        End Using
        ' The text the transfer produced is read from a file in the HOME folder.
        Dim lText As String = File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("HOME"), "WordStandIn.txt"))
        ' Each exported entry fills one numbered copy of the template, with entry and translation,
        ' alpha first and then gamma, and no merge field is left behind.
        Assert.That(lText, Does.Contain("Entry 1" & vbLf & "alpha ( ) = ALPHA ( )"))
        Assert.That(lText, Does.Contain("Entry 2" & vbLf & "gamma ( ) = GAMMA ( )"))
        Assert.That(lText, Does.Contain("Definition: simple /"))
        ' The rich-text definition arrives as RTF, not converted.
        Assert.That(lText, Does.Contain("{\rtf1"))
        Assert.That(lText, Does.Not.Contain("beta"))
        Assert.That(lText, Does.Not.Contain("MERGEFIELD"))
    End Sub

    <Test()> _
    Public Sub WordTransferWithoutTemplateSays525()
        ' Without the template in the default folder, the transfer stops at a message after the
        ' first Yes.
        File.Delete(Path.Combine(TestEnv.DefaultFolder, "Table.dot"))
        Using lDialogs As New Dialogs("Yes", "OK")
            TransferToWord()
            Assert.That(lDialogs.Seen(1), Does.StartWith("The Word template").And.EndWith("Table.dot was not found."))
        End Using
    End Sub

End Class
