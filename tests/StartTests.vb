<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'The start as the README gives it: Mono runs the built program on the sample devices, and its window comes up.
Public Class StartTests
    <Fact>
    Public Sub ProgramComesUpWithItsWindow()
        Dim start As New ProcessStartInfo("mono", GetType(FTDI_BitMode.Form1).Assembly.Location) With {.UseShellExecute = False}
        start.EnvironmentVariables("FTD2XX_STUB") = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "sample.txt")
        Using program = Process.Start(start)
            Dim shown = False
            For i = 1 To 100
                Threading.Thread.Sleep(200)
                Dim windows = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                shown = windows.StandardOutput.ReadToEnd().Contains("""USB Bit Bang""")
                If shown Or program.HasExited Then Exit For
            Next
            Assert.False(program.HasExited)
            program.Kill()
            Assert.True(shown)
        End Using
    End Sub
End Class
