Imports System.Reflection

''' <summary>
''' The test run's second face: started as "TVETSurveyTool.Tests.exe Class.Method", it runs that
''' one test inside a run of its own, whose start path is this folder, as the program's is.
''' </summary>
Module Program
    <STAThread>
    Function Main(ByVal args() As String) As Integer
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
        InProgramRun = True
        Dim name As String = args(0)
        Dim test As MethodInfo = GetType(Program).Assembly.GetType(name.Substring(0, name.LastIndexOf("."))).GetMethod(name.Substring(name.LastIndexOf(".") + 1))
        Try
            test.Invoke(Activator.CreateInstance(test.DeclaringType), Nothing)
            Return 0
        Catch ex As TargetInvocationException
            Console.Error.WriteLine(ex.InnerException.ToString())
            Console.Error.WriteLine("Messages shown: " & String.Join(" | ", Messages))
            Return 1
        End Try
    End Function
End Module
