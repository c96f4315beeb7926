' Start, port and speed boxes, About, the CRC and TimeDelay, run in the test process.

Public Class ProgramTests

    <Fact>
    Public Sub StartShowsTitlePositionPortsAndClosedState()
        ' The settings are written before ShowMain, so Load reads them and the form must place
        ' itself at 40,30 with 19200 preselected.
        RFID.My.MySettings.Default.FormX = 40
        RFID.My.MySettings.Default.FormY = 30
        RFID.My.MySettings.Default.ComSpeed = "19200"
        Using form = ShowMain()
            Assert.Equal("RFID 參數設定 v" & GetType(RFID.Main).Assembly.GetName().Version.ToString(), form.Text)
            Assert.Equal(New Point(40, 30), form.Location)
            Dim ports = IO.Ports.SerialPort.GetPortNames()
            ' The box is expected to list the ports in ordinal order, so the expected array is
            ' sorted the same way before comparing.
            Array.Sort(ports, StringComparer.Ordinal)
            Assert.Equal(ports, form.cboCom.Items.Cast(Of String)())
            Assert.Equal("19200", form.cboComSpeed.Text)
            ' 254 station entries are expected, the first being the number 1 rather than text.
            Assert.Equal(254, form.cboStation.Items.Count)
            Assert.Equal(1, form.cboStation.Items(0))
            ' Before Run, only the port controls and About are usable; every control that needs an
            ' open port is disabled.
            Assert.True(form.btnRun.Enabled AndAlso form.cboCom.Enabled AndAlso form.btnAbout.Enabled)
            Assert.False(form.btnStop.Enabled OrElse form.btnRead.Enabled OrElse form.btnSave.Enabled OrElse form.btnReset.Enabled OrElse form.mBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PortListIsRefilledOnClickAndTypingIsSwallowed()
        Using form = ShowMain()
            ' A stale entry is added so the click is shown to rebuild the list from the current
            ' port names rather than append to it.
            form.cboCom.Items.Add("gone")
            Raise(form.cboCom, "OnClick", EventArgs.Empty)
            Assert.Equal(IO.Ports.SerialPort.GetPortNames().Length, form.cboCom.Items.Count)
            Assert.DoesNotContain("gone", form.cboCom.Items.Cast(Of String)())
            For Each box As ComboBox In {form.cboCom, form.cboComSpeed, form.cboSpeed, form.cboStation}
                ' Each box must cancel typing by setting KeyChar to Chr(0), leaving only list
                ' choices.
                Dim e As New KeyPressEventArgs("5"c)
                Raise(box, "OnKeyPress", e)
                Assert.Equal(Chr(0), e.KeyChar)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsNameAndVersionAndCloses()
        Using form = ShowMain()
            Dim shown As String = Nothing
            ' About is modal, so PerformClick blocks; this timer ticks inside the dialog's message
            ' loop, reads the labels and presses OK, which lets PerformClick return.
            Using poll As New Timer With {.Interval = 50}
                AddHandler poll.Tick, Sub()
                                          For Each about In Application.OpenForms.OfType(Of RFID.About)().ToList()
                                              shown = about.lblName.Text & " " & about.lblVersion.Text
                                              about.btnOK.PerformClick()
                                          Next
                                      End Sub
                poll.Start()
                form.btnAbout.PerformClick()
            End Using
            Assert.Equal("RFID v" & GetType(RFID.Main).Assembly.GetName().Version.ToString(), shown)
            Assert.Empty(Application.OpenForms.OfType(Of RFID.About)())
        End Using
    End Sub

    <Fact>
    Public Sub TimeDelayWaitsAndPumpsMessages()
        Using form = ShowMain()
            Dim pumped As Boolean = False
            ' The queued delegate runs only if TimeDelay pumps the message queue while it waits.
            form.BeginInvoke(Sub() pumped = True)
            Dim watch = Stopwatch.StartNew()
            form.TimeDelay(300)
            Assert.InRange(watch.ElapsedMilliseconds, 280, 3000) ' TickCount is coarser than Stopwatch
            Assert.True(pumped)
        End Using
    End Sub

    <Fact>
    Public Sub Crc16FillsModbusCrcAndCheckRejectsAChangedByte()
        ' Six data bytes plus two zero bytes that CRC16 overwrites, low byte C5 then high byte CD.
        Dim frame As Byte() = {1, 3, 0, 0, 0, 10, 0, 0}
        RFID.CRC16(frame)
        Assert.Equal(New Byte() {&HC5, &HCD}, frame.Skip(6))
        Assert.True(RFID.crc.crcCheck(frame))
        ' Changing a single data byte must make the stored CRC stop matching.
        frame(3) = 1
        Assert.False(RFID.crc.crcCheck(frame))
    End Sub

End Class
