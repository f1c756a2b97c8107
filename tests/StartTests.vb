Imports System.IO
Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub TheProgramOpensForm1AndKeepsRunning()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BugZillaTest.exe")
        ' Runs the built program under mono, keeping its error output for the failure message.
        Dim start As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .RedirectStandardError = True}
        Using program As Process = Process.Start(start)
            Try
                ' Exiting within eight seconds means the program stopped on its own, which counts
                ' as a failure.
                If program.WaitForExit(8000) Then Assert.Fail("The program ended: " & program.StandardError.ReadToEnd())
                ' xwininfo lists every window on the X display with its title, so a display must
                ' be available.
                Dim windows As Process = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Assert.Contains("BugZilla : Import Bugs from Excel File", windows.StandardOutput.ReadToEnd())
            Finally
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub

End Class
