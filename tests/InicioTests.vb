Imports System.IO

' The program starts with its login dialog, and cancelling the login ends it.
Public Class InicioTests

    ''' <summary>
    ''' Runs xdotool under timeout with a 30-second limit so a search that never matches cannot hang
    ''' the run. Returns its trimmed standard output.
    ''' </summary>
    Private Shared Function Xdotool(args As String) As String
        Dim p = Process.Start(New ProcessStartInfo("timeout", "30 xdotool " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim s = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return s.Trim()
    End Function

    <Fact>
    Sub ArrancaConLoginYCancelarTermina()
        ' Starts the built program under mono from the test output folder, where ZenlaLix.exe is.
        Dim inicio As New ProcessStartInfo("mono", "ZenlaLix.exe") With {.UseShellExecute = False,
            .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        Using p = Process.Start(inicio)
            Try
                ' --sync waits until a visible window titled exactly Login exists; the first id is
                ' used.
                Dim ventana = Xdotool("search --sync --onlyvisible --name ^Login$").Split(ControlChars.Lf)(0)
                Assert.NotEqual("", ventana)
                ' After a one-second pause, the process must still be running before the keys are
                ' sent.
                Threading.Thread.Sleep(1000)
                Assert.False(p.HasExited)
                ' From the user box, Tab reaches Password, Login and Cancelar.
                Xdotool("key --window " & ventana & " Tab Tab Tab space")
                ' Pressing Cancelar must end the program with exit code 0 within 20 seconds.
                Assert.True(p.WaitForExit(20000))
                Assert.Equal(0, p.ExitCode)
            Finally
                ' Kills the program if a failed assertion left it running.
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

End Class
