' Exit, on the program run as a process of its own, since Main_FormClosing ends the process.

Public Class ExitTests

    ''' <summary>
    ''' Starts RFID.exe with HOME at home, presses Return on its window (the Exit button has the
    ''' focus) and returns the user.config it saved.
    ''' </summary>
    Private Shared Function RunAndExit(ByVal home As String) As String
        Dim start As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RFID.exe") & """") With {.UseShellExecute = False}
        start.EnvironmentVariables("HOME") = home
        Using program = Process.Start(start)
            Using xdotool = Process.Start("xdotool", "search --sync --name ^RFID windowfocus --sync key Return")
                xdotool.WaitForExit(30000)
            End Using
            If Not program.WaitForExit(30000) Then
                program.Kill()
                Assert.Fail("the program did not end")
            End If
        End Using
        Return IO.Directory.GetFiles(home, "user.config", IO.SearchOption.AllDirectories).Single()
    End Function

    <Fact>
    Public Sub ExitSavesPositionPortAndSpeedThatTheNextStartRestores()
        Dim home = IO.Path.Combine(IO.Path.GetTempPath(), "rfid-exit-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(home)
        Try
            Dim config = RunAndExit(home)
            Dim saved = XDocument.Load(config)
            Dim setting = Function(name As String) saved.Descendants("setting").Single(Function(s) s.@name = name).<value>.Single()
            Assert.Equal("9600", setting("ComSpeed").Value.Trim())
            Assert.Equal("", setting("ComPort").Value.Trim())
            setting("FormX").Value = "50"
            setting("FormY").Value = "60"
            setting("ComSpeed").Value = "38400"
            saved.Save(config)

            saved = XDocument.Load(RunAndExit(home))
            Assert.Equal("50", setting("FormX").Value.Trim())
            Assert.Equal("60", setting("FormY").Value.Trim())
            Assert.Equal("38400", setting("ComSpeed").Value.Trim())
        Finally
            IO.Directory.Delete(home, True)
        End Try
    End Sub

End Class
