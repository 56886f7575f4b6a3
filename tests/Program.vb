Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

' Runs the tests of this assembly in this process, on its main thread, so that
' Application.StartupPath is this folder (where alderix.exe and alderix.mdb are copied).
' An argument is a regular expression over the tests' full names.
Public Class Program
    Implements ITestListener

    Private Shared ReadOnly Out As IO.TextWriter = Console.Out

    <STAThread>
    Public Shared Function Main(args As String()) As Integer
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        Dim settings As New Dictionary(Of String, Object) From {{"NumberOfTestWorkers", 0}}
        runner.Load(GetType(Program).Assembly, settings)
        Dim filter As TestFilter = TestFilter.Empty
        If args.Length > 0 Then filter = TestFilter.FromXml("<filter><test re=""1"">" & Security.SecurityElement.Escape(args(0)) & "</test></filter>")
        Dim result = runner.Run(New Program, filter)
        Console.WriteLine()
        Console.WriteLine(result.PassCount & " passed, " & result.FailCount & " failed")
        Return If(result.FailCount > 0 OrElse result.PassCount = 0, 1, 0)
    End Function

    Public Sub TestStarted(test As ITest) Implements ITestListener.TestStarted
    End Sub

    Public Sub TestFinished(result As ITestResult) Implements ITestListener.TestFinished
        If result.Test.IsSuite Then Return
        Out.WriteLine(result.ResultState.Status.ToString().ToUpper() & " " & result.FullName)
        If result.ResultState.Status = TestStatus.Failed Then Out.WriteLine("  " & result.Message & vbLf & result.StackTrace)
        If result.Output <> "" Then Out.Write(result.Output)
    End Sub

    Public Sub TestOutput(output As TestOutput) Implements ITestListener.TestOutput
        Out.Write(output.Text)
    End Sub

    Public Sub SendMessage(message As TestMessage) Implements ITestListener.SendMessage
    End Sub
End Class
