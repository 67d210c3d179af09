' The test exe's entry: xunit's in-process console runner, then an immediate exit with its code,
' since Mono may crash while it winds down the runner's timer threads after the summary.
Imports System.Runtime.InteropServices

Module Program
    <DllImport("libc", EntryPoint:="_exit")>
    Private Sub HardExit(code As Integer)
    End Sub

    <STAThread>
    Function Main(args As String()) As Integer
        Dim rc = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Console.Out.Flush()
        HardExit(rc)
        Return rc
    End Function
End Module
