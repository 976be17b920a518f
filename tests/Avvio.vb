''' <summary>
''' Runs every test of this assembly on this thread, one at a time, and ends with the count line.
''' </summary>
Module Avvio
    ' NUnit takes over Console.Out while a test runs.
    Private ReadOnly uscita As IO.TextWriter = Console.Out

    Private Class Ascoltatore
        Implements ITestListener
        Public Sub TestStarted(ByVal test As ITest) Implements ITestListener.TestStarted
        End Sub
        Public Sub TestFinished(ByVal result As ITestResult) Implements ITestListener.TestFinished
            If Not result.Test.IsSuite Then uscita.WriteLine(result.ResultState.Status.ToString() & " " & result.FullName & vbLf & result.Output & result.Message & result.StackTrace)
        End Sub
        Public Sub TestOutput(ByVal output As TestOutput) Implements ITestListener.TestOutput
        End Sub
        Public Sub SendMessage(ByVal message As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class

    <STAThread()> _
    Sub Main()
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        runner.Load(Reflection.Assembly.GetEntryAssembly(), New Dictionary(Of String, Object) From {{"NumberOfTestWorkers", 0}, {"RunOnMainThread", True}})
        Dim risultato As ITestResult = runner.Run(New Ascoltatore(), TestFilter.Empty)
        Console.WriteLine(risultato.PassCount & " passed, " & risultato.FailCount & " failed")
        Environment.Exit(If(risultato.FailCount = 0, 0, 1))
    End Sub
End Module
