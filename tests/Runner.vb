Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs every test of this assembly on the main (STA) thread, as the Windows Forms code needs,
''' prints one line per test and a closing "N passed, N failed" line; exit status 1 on any
''' failure or when nothing ran. An argument keeps only the tests whose full name matches it.
''' </summary>
Public Class Runner
    Implements ITestListener

    Private _passed As Integer
    Private _failed As Integer
    ''' <summary>The console as it was before NUnit captured it for the tests' own output.</summary>
    Private Shared _out As IO.TextWriter = Console.Out
    ''' <summary>The test running now and since when: a test that hangs past the limit ends the run as failed.</summary>
    Private _current As String
    Private _since As Date
    Private Const LimitSeconds As Integer = 300

    <STAThread>
    Public Shared Function Main(ByVal args() As String) As Integer
        Dim listener As New Runner
        Dim engine As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        engine.Load(GetType(Runner).Assembly, New Dictionary(Of String, Object) From {{"NumberOfTestWorkers", 0}})
        Dim filter As TestFilter = TestFilter.Empty
        If args.Length > 0 Then filter = TestFilter.FromXml("<filter><test re=""1"">" & Security.SecurityElement.Escape(args(0)) & "</test></filter>")
        Dim watchdog As New Threading.Thread(AddressOf listener.Watch) With {.IsBackground = True}
        watchdog.Start()
        engine.Run(listener, filter)
        _out.WriteLine("{0} passed, {1} failed", listener._passed, listener._failed)
        Return If(listener._failed > 0 OrElse listener._passed = 0, 1, 0)
    End Function

    Public Sub TestFinished(ByVal result As ITestResult) Implements ITestListener.TestFinished
        If Not result.Test.IsSuite Then _current = Nothing
        If result.Test.IsSuite Then
            If result.ResultState.Site = FailureSite.SetUp OrElse result.ResultState.Site = FailureSite.TearDown Then _out.WriteLine("FAIL {0}: {1}", result.FullName, result.Message)
            Return
        End If
        If result.ResultState.Status = TestStatus.Passed Then
            _passed += 1
            _out.WriteLine("PASS {0}", result.FullName)
        ElseIf result.ResultState.Status = TestStatus.Failed Then
            _failed += 1
            _out.WriteLine("FAIL {0}: {1}{2}", result.FullName, result.Message, vbLf & result.StackTrace)
        Else
            _out.WriteLine("SKIP {0}: {1}", result.FullName, result.Message)
        End If
    End Sub

    Public Sub TestStarted(ByVal test As ITest) Implements ITestListener.TestStarted
        If Not test.IsSuite Then
            _since = Date.Now
            _current = test.FullName
        End If
    End Sub

    Private Sub Watch()
        Do
            Threading.Thread.Sleep(5000)
            Dim name As String = _current
            If name IsNot Nothing AndAlso (Date.Now - _since).TotalSeconds > LimitSeconds Then
                _out.WriteLine("FAIL {0}: still running after {1} s; the run stops here", name, LimitSeconds)
                _out.WriteLine("{0} passed, {1} failed", _passed, _failed + 1)
                _out.Flush()
                Environment.Exit(1)
            End If
        Loop
    End Sub

    Public Sub TestOutput(ByVal output As TestOutput) Implements ITestListener.TestOutput
        _out.Write(output.Text)
    End Sub

    Public Sub SendMessage(ByVal message As TestMessage) Implements ITestListener.SendMessage
    End Sub
End Class
