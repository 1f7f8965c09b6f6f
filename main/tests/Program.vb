Imports System.Runtime.InteropServices

''' <summary>
''' Runs the tests and leaves with their result at once: Mono can abort while it tears down the
''' threads that WinForms and the runner leave behind, after the summary is printed.
''' </summary>
Module Program
    <DllImport("libc")>
    Private Sub _exit(ByVal code As Integer)
    End Sub

    Function Main(ByVal args As String()) As Integer
        Dim result As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Console.Out.Flush()
        _exit(result)
        Return result
    End Function
End Module
