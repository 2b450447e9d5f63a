''' <summary>
''' Without a licence, the main window disables export and Word transfer, shows the buy button and
''' puts Modena.User in the licence label.
''' </summary>
<TestFixture()> _
Public Class LicenceTests

    <SetUp()> _
    Public Sub SetUp()
        TestEnv.Reset()
    End Sub

    <Test()> _
    Public Sub WithoutLicenceExportAndWordTransferAreDisabled()
        Dim lMain As frmMain = TestEnv.StartMain()

        Assert.That(lMain.tsFileExport.Enabled, Iz.False)
        Assert.That(lMain.tsProcessWord.Enabled, Iz.False)
        Assert.That(lMain.cmdBuySoftware.Visible, Iz.True)
        Assert.That(lMain.LabelLicence.Text, Iz.EqualTo(gGlossary.Modena.User))
    End Sub

End Class
