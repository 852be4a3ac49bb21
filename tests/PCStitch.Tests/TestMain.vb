Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs the tests in this process's own application domain, where Mono's Windows Forms works (the
''' console runner's second domain hangs it). An argument is a regular expression on test names.
''' The last line reads "N passed, N failed".
''' </summary>
Public Module TestMain
    Public Function Main(ByVal args As String()) As Integer
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        runner.Load(GetType(TestMain).Assembly, New Dictionary(Of String, Object) From {{"NumberOfTestWorkers", 0}})
        Dim filter As ITestFilter = TestFilter.Empty
        If args.Length > 0 Then filter = TestFilter.FromXml("<filter><test re=""1"">" & Global.System.Security.SecurityElement.Escape(args(0)) & "</test></filter>")
        Dim lListener As New Listener()
        Dim result As ITestResult = runner.Run(lListener, filter)
        ' The runner captures the console while tests run, so the report is printed afterwards.
        Console.WriteLine(lListener.Report.ToString())
        Console.WriteLine("{0} passed, {1} failed", result.PassCount, result.FailCount)
        Return If(result.FailCount = 0 AndAlso result.PassCount > 0, 0, 1)
    End Function

    Private Class Listener
        Implements ITestListener
        Public Report As New Text.StringBuilder
        Public Sub TestStarted(ByVal test As ITest) Implements ITestListener.TestStarted
        End Sub
        Public Sub TestFinished(ByVal r As ITestResult) Implements ITestListener.TestFinished
            If r.HasChildren Then Return
            Report.AppendLine(r.ResultState.Status.ToString() & " " & r.FullName)
            If r.ResultState.Status = TestStatus.Failed Then Report.AppendLine(r.Message & vbLf & r.StackTrace)
        End Sub
        Public Sub TestOutput(ByVal output As TestOutput) Implements ITestListener.TestOutput
        End Sub
        Public Sub SendMessage(ByVal message As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class
End Module
