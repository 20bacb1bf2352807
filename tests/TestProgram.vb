Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>自分のテストを NUnit で実行し、最後に「N passed, N failed」を出す</summary>
Public Module TestProgram
    ''' <summary>
    ''' Listener handed to the runner: it prints every test result, prints suite results only when
    ''' they failed, and echoes captured test output.
    ''' </summary>
    Private Class clsListener
        Implements ITestListener
        ' NUnit は実行中の Console を取り込むので、標準出力へ直接書く
        Private mwtrOut As New IO.StreamWriter(Console.OpenStandardOutput()) With {.AutoFlush = True}
        Public Sub TestStarted(test As ITest) Implements ITestListener.TestStarted
        End Sub
        Public Sub TestFinished(result As ITestResult) Implements ITestListener.TestFinished
            ' Passing suites are skipped to avoid noise, but a failed suite (such as a failing
            ' fixture setup) is still reported.
            If result.Test.IsSuite AndAlso result.ResultState.Status <> TestStatus.Failed Then Exit Sub
            mwtrOut.WriteLine("{0} {1}", result.ResultState.Status, result.Test.FullName)
            ' The message and stack trace are printed only for failures.
            If result.ResultState.Status = TestStatus.Failed Then mwtrOut.WriteLine(result.Message & vbLf & result.StackTrace)
        End Sub
        Public Sub TestOutput(output As TestOutput) Implements ITestListener.TestOutput
            mwtrOut.Write(output.Text)
        End Sub
        Public Sub SendMessage(message As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class

    <STAThread>
    Public Function Main(args As String()) As Integer
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        ' Zero test workers keeps NUnit from running tests in parallel.
        Dim settings As New Dictionary(Of String, Object) From {{"NumberOfTestWorkers", 0}}
        runner.Load(GetType(TestProgram).Assembly, settings)
        Dim filter As ITestFilter = TestFilter.Empty
        ' re="1" treats the first argument as a regular expression over full test names, so
        ' "Parser" runs every test whose name contains Parser.
        If args.Length > 0 Then filter = TestFilter.FromXml("<filter><test re=""1"">" & args(0) & "</test></filter>")
        Dim result As ITestResult = runner.Run(New clsListener, filter)
        Console.WriteLine("{0} passed, {1} failed", result.PassCount, result.FailCount)
        ' A run where nothing passed also returns 1, so a filter matching no tests ("0 passed, 0
        ' failed") counts as failure.
        Return If(result.FailCount = 0 AndAlso result.PassCount > 0, 0, 1)
    End Function
End Module
