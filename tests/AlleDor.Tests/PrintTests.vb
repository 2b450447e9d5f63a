Imports System.Drawing

''' <summary>
''' Prints on the default printer, the CUPS PDF printer that .ci/run sets up, and reads its PDF back.
''' </summary>
<TestFixture()> _
Public Class PrintTests

    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
    End Sub

    <Test()> _
    Public Sub CtrlPPrintsThePictureOfTheWindow()
        Dim lMain As frmMain = TestEnv.StartMain()
        TestEnv.AddEntries(lMain, "Haus")
        Dim lPdf As String = Printed(Sub()
                                         Using lDialogs As New Dialogs("OK")
                                             ' Ctrl+P is raised through the window's OnKeyDown and
                                             ' must print without showing any dialog.
                                             TestEnv.Invoke(lMain, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.P))
                                             Assert.That(lDialogs.Seen, Iz.Empty)
                                         End Using
                                     End Sub)

        Dim lImages As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "hardcopy")
        ' pdfimages writes the PDF's pictures as PNG files named from the prefix hardcopy, the
        ' first being hardcopy-000.png.
        Run("pdfimages", "-png """ & lPdf & """ """ & lImages & """")
        Using lPicture As New Bitmap(lImages & "-000.png")
            Dim lFirst As Color = lPicture.GetPixel(0, 0)
            ' Every pixel is compared with the one at the top left; index i gives column i Mod
            ' width and row i \ width.
            Assert.That(Enumerable.Range(0, lPicture.Width * lPicture.Height).Any(Function(i) lPicture.GetPixel(i Mod lPicture.Width, i \ lPicture.Width) <> lFirst), _
                        "The picture is of one colour.")
        End Using
    End Sub

    <Test()> _
    Public Sub RichTextPrintPreviewsOnePageAndPrintsTheText()
        Dim lMain As frmMain = TestEnv.StartMain()
        Dim lBox As RichTextBoxEx = lMain.txDefinitionSL
        lBox.ShowFormattingToolbar = True
        TestEnv.TypeInto(lMain, lBox, "Gebaeude zum Wohnen")
        ' The pages of each job, the preview's first; a job stops after ten pages.
        Dim lJobs As New List(Of Integer)
        ' Each BeginPrint starts a new count, and each page adds one to the last count. A job is
        ' cancelled after its tenth page, so a run of pages cannot go on without end.
        AddHandler lBox.PrintDocument1.BeginPrint, Sub(s, e) lJobs.Add(0)
        AddHandler lBox.PrintDocument1.PrintPage, Sub(s, e)
                                                      lJobs(lJobs.Count - 1) += 1
                                                      e.Cancel = lJobs.Last() >= 10
                                                  End Sub
        Dim lPrintFromPreview As Action(Of Form) = _
            Sub(f)
                ' Inside the preview, once its job has begun, the first toolbar button is pressed
                ' to print and the preview is closed.
                TestEnv.WaitFor(Function() lJobs.Count > 0)
                Dim lToolBar As ToolBar = f.Controls.OfType(Of ToolBar).First()
                TestEnv.Invoke(lToolBar, "OnButtonClick", New ToolBarButtonClickEventArgs(lToolBar.Buttons(0)))
                f.Close()
            End Sub
        Dim lPdf As String = Printed(Sub()
                                         Using lDialogs As New Dialogs(lPrintFromPreview)
                                             lBox.btnPrint.PerformClick()
                                         End Using
                                     End Sub)

        ' The result must be two jobs of one page each: the preview's and the printed one.
        Assert.That(lJobs, Iz.EqualTo({1, 1}))
        Assert.That(Run("pdftotext", """" & lPdf & """ -"), Does.Contain("Gebaeude zum Wohnen"))
    End Sub

    ''' <summary>
    ''' Runs the action, which prints one job, and returns the PDF that the printer made of it: a
    ''' new file in the folder PDF of the printing user's home as the system's user list gives it.
    ''' </summary>
    Private Function Printed(ByVal pAction As Action) As String
        ' The home folder is the sixth field of the user's line in /etc/passwd.
        Dim lHome As String = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(0) = Environment.UserName)(5)
        Dim lFolder As String = Path.Combine(lHome, "PDF")
        ' Maps each PDF in the folder to its last write time, or gives an empty map while the
        ' folder does not exist.
        Dim lFiles As Func(Of Dictionary(Of String, Date)) = _
            Function() If(Directory.Exists(lFolder), Directory.GetFiles(lFolder, "*.pdf").ToDictionary(Function(f) f, Function(f) File.GetLastWriteTimeUtc(f)), New Dictionary(Of String, Date))
        Dim lBefore As Dictionary(Of String, Date) = lFiles()
        pAction()
        ' A PDF counts as new if its name was not there before or its write time has changed.
        Dim lNew As Func(Of String) = Function() lFiles().FirstOrDefault(Function(f) Not lBefore.ContainsKey(f.Key) OrElse lBefore(f.Key) <> f.Value).Key
        ' Waits, with 60 as the limit, until a new PDF exists and lpstat -o lists no pending jobs,
        ' so the printer has finished.
        TestEnv.WaitFor(Function() lNew() IsNot Nothing AndAlso Run("lpstat", "-o") = "", 60)
        Assert.That(lNew(), Iz.Not.Null, "Nothing was printed.")
        Return lNew()
    End Function

    Private Function Run(ByVal pProgram As String, ByVal pArguments As String) As String
        Using lProcess As Process = Process.Start(New ProcessStartInfo(pProgram, pArguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Standard output is read to its end before WaitForExit, since a program blocked on a
            ' full output pipe would never exit.
            Dim lOutput As String = lProcess.StandardOutput.ReadToEnd()
            lProcess.WaitForExit()
            Return lOutput
        End Using
    End Function

End Class
