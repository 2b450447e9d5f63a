Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs the fixtures of this assembly on the main thread, from the folder beside AlleDor.exe, so
''' that the program finds its Data folder, and prints "N passed, N failed".
''' </summary>
Public Module Program

    <STAThread()> _
    Public Function Main() As Integer
        Dim lRunner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        Dim lSettings As New Dictionary(Of String, Object)
        lSettings(NUnit.FrameworkPackageSettings.NumberOfTestWorkers) = 0
        lRunner.Load(GetType(Program).Assembly, lSettings)
        ' TEST_FILTER runs only the tests whose full name matches it as a regular expression (an
        ' argument would reach the program as a glossary file).
        Dim lFilter As TestFilter = TestFilter.Empty
        Dim lPattern As String = Environment.GetEnvironmentVariable("TEST_FILTER")
        If Not String.IsNullOrEmpty(lPattern) Then lFilter = TestFilter.FromXml(TNode.FromXml("<filter><test re=""1"">" & lPattern & "</test></filter>"))
        Dim lResult As ITestResult = lRunner.Run(New Listener(Console.Out), lFilter)
        TestEnv.Reset()
        Console.WriteLine("{0} passed, {1} failed", lResult.PassCount, lResult.FailCount)
        ' Ends at once, so that no window left over from a test is torn down after the count.
        Environment.Exit(If(lResult.FailCount = 0 AndAlso lResult.PassCount > 0, 0, 1))
        Return 1
    End Function

    ''' <summary>
    ''' Prints each test as it ends, with the message of a failure, to the console as it was before
    ''' the run (NUnit captures the console while a test runs).
    ''' </summary>
    Private Class Listener
        Implements ITestListener

        Private mOut As IO.TextWriter

        Public Sub New(ByVal pOut As IO.TextWriter)
            mOut = pOut
        End Sub

        Public Sub TestStarted(ByVal pTest As ITest) Implements ITestListener.TestStarted
        End Sub

        Public Sub TestFinished(ByVal pResult As ITestResult) Implements ITestListener.TestFinished
            If pResult.HasChildren Then Return
            mOut.WriteLine("{0}: {1}", pResult.ResultState.Status, pResult.FullName)
            If pResult.ResultState.Status = TestStatus.Failed Then mOut.WriteLine(pResult.Message & pResult.StackTrace)
            mOut.Flush()
        End Sub

        Public Sub TestOutput(ByVal pOutput As TestOutput) Implements ITestListener.TestOutput
        End Sub

        Public Sub SendMessage(ByVal pMessage As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class

End Module
