Imports System.IO

Public Class StartTests
    <Fact>
    Public Sub TheBuiltProgramEndsByItselfAtTheRegistrationCheck()
        Dim program As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RunShortcutCreator.exe")
        ' Quoting the path keeps it a single argument for mono even when it contains spaces.
        Using run As Process = Process.Start("mono", """" & program & """")
            ' After 60000 ms (one minute) the process is killed so it cannot outlive the test.
            Dim ended As Boolean = run.WaitForExit(60000)
            If Not ended Then run.Kill()
            Assert.True(ended, "the program did not end by itself")
            Assert.Equal(0, run.ExitCode)
        End Using
    End Sub
End Class
