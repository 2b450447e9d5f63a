Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs the fixtures of this assembly on the main thread, from the folder beside AlleDor.exe, so
''' that the program finds its Data folder, and prints "N passed, N failed".
''' </summary>
Public Module Program

    <STAThread()> _
    Public Function Main(ByVal pArgs() As String) As Integer
        Dim lRunner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        Dim lSettings As New Dictionary(Of String, Object)
        lSettings(NUnit.FrameworkPackageSettings.NumberOfTestWorkers) = 0
        lRunner.Load(GetType(Program).Assembly, lSettings)
        Dim lResult As ITestResult = lRunner.Run(TestListener.NULL, TestFilter.Empty)
        Report(lResult)
        Console.WriteLine("{0} passed, {1} failed", lResult.PassCount, lResult.FailCount)
        Return If(lResult.FailCount = 0 AndAlso lResult.PassCount > 0, 0, 1)
    End Function

    Private Sub Report(ByVal pResult As ITestResult)
        If Not pResult.HasChildren Then
            Console.WriteLine("{0}: {1}", pResult.ResultState.Status, pResult.FullName)
            If pResult.ResultState.Status = TestStatus.Failed Then Console.WriteLine(pResult.Message & pResult.StackTrace)
        End If
        For Each lChild As ITestResult In pResult.Children
            Report(lChild)
        Next
    End Sub

End Module
