Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs every test of this assembly in-process and prints "N passed, N failed".
''' </summary>
Module Runner

    ''' <summary>
    ''' Taken from Console.Out when the module starts, and shared by the listener's methods.
    ''' </summary>
    Private Output As IO.TextWriter = Console.Out

    Function Main(ByVal Args() As String) As Integer
        Dim Engine As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        Engine.Load(GetType(Runner).Assembly, New Dictionary(Of String, Object))
        Dim Filter As ITestFilter = TestFilter.Empty
        ' The first argument becomes a regular-expression filter on test names (re="1"). Escape
        ' keeps characters such as < or & from breaking the filter XML. With no argument, every
        ' test runs.
        If Args.Length > 0 Then Filter = TestFilter.FromXml("<filter><test re=""1"">" & Security.SecurityElement.Escape(Args(0)) & "</test></filter>")
        Dim Result As ITestResult = Engine.Run(New Listener, Filter)
        ' Inconclusive results are counted as failures, both in the printed total and in the exit
        ' code, which is 1 when that count is above zero.
        Console.WriteLine("{0} passed, {1} failed", Result.PassCount, Result.FailCount + Result.InconclusiveCount)
        Return If(Result.FailCount + Result.InconclusiveCount > 0, 1, 0)
    End Function

    Private Class Listener
        Implements ITestListener

        Public Sub TestStarted(ByVal Test As ITest) Implements ITestListener.TestStarted
        End Sub

        Public Sub TestFinished(ByVal Result As ITestResult) Implements ITestListener.TestFinished
            ' Suite results are skipped, so each line is a single test. Failures add their message
            ' and stack trace; any other status prints only itself in upper case and the name.
            If Result.Test.IsSuite Then Return
            If Result.ResultState.Status = TestStatus.Failed Then
                Output.WriteLine("FAIL {0}{1}  {2}{1}{3}", Result.FullName, Environment.NewLine, Result.Message, Result.StackTrace)
            Else
                Output.WriteLine("{0} {1}", Result.ResultState.Status.ToString.ToUpper, Result.FullName)
            End If
        End Sub

        ''' <summary>
        ''' The parameter Output hides the module field, hence the qualified Runner.Output.
        ''' </summary>
        Public Sub TestOutput(ByVal Output As TestOutput) Implements ITestListener.TestOutput
            Runner.Output.Write(Output.Text)
        End Sub

        Public Sub SendMessage(ByVal Message As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class

End Module
