' Listening, closing, read, write and reset through the stand-in cable, the test playing the
' module's end.

Public Class SerialTests

    ''' <summary>
    ''' Clicks Run on the cable's port and, once the listening loop runs, runs during inside it (as
    ''' a user's clicks do), then starts device and clicks Stop when it has ended. Failures in
    ''' either are thrown here.
    ''' </summary>
    Private Shared Sub Listening(ByVal form As RFID.Main, ByVal during As Action, Optional ByVal device As Task = Nothing)
        ' An exception thrown by during inside the tick is kept here and rethrown once Run
        ' returns, so a failed assertion still reaches the test.
        Dim failure As Exception = Nothing
        Dim started As Boolean = False
        ' The port is typed into the box, and Run is expected to accept it only when it is among
        ' the listed ports.
        form.cboCom.Text = Wire.ProgramEnd
        form.cboComSpeed.Text = "9600"
        ' The timer ticks inside the message loop that Run's handler keeps going, so it can act
        ' while PerformClick has not yet returned.
        Using poll As New Timer With {.Interval = 50}
            AddHandler poll.Tick, Sub()
                                      ' Nothing happens until Run has opened RS232, so during
                                      ' never sees a closed port.
                                      If form.RS232 Is Nothing OrElse Not form.RS232.IsOpen Then Return
                                      If Not started Then
                                          started = True
                                          ' The timer is stopped while during runs, since during
                                          ' may click buttons that pump messages, and a re-entered
                                          ' tick, with started already set, would reach the Stop
                                          ' branch early.
                                          poll.Stop()
                                          Try
                                              during?.Invoke()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                          ' The device task starts only after during, so the
                                          ' module's frames arrive after any setup it does.
                                          device?.Start()
                                          poll.Start()
                                      ElseIf device Is Nothing OrElse device.IsCompleted Then
                                          poll.Stop()
                                          form.btnStop.PerformClick()
                                      End If
                                  End Sub
            poll.Start()
            ' PerformClick returns only once Stop has ended the listening loop.
            form.btnRun.PerformClick()
        End Using
        ' A failure from during is rethrown wrapped; a failure inside the device task surfaces
        ' through Wait as an AggregateException.
        If failure IsNot Nothing Then Throw New Exception("inside the listening loop", failure)
        device?.Wait()
    End Sub

    Private Shared Function WithCrc(ParamArray frame() As Byte) As Byte()
        ' Two zero bytes are appended as room for the CRC, which CRC16 writes low byte first.
        Dim whole = frame.Concat({CByte(0), CByte(0)}).ToArray()
        RFID.CRC16(whole)
        Return whole
    End Function

    <Fact>
    Public Sub ListenShowsAndAnswersCardAndCommFramesAndDropsABadCrc()
        Using form = ShowMain(), dialogs As New Dialogs, wire As New Wire
            Dim answers As New List(Of Byte())
            ' Card 2147614721 (high word 32770, low word 1), type 5, registers from offset 5; then a function
            ' 6 frame, and one whose CRC is wrong.
            Listening(form, Nothing,
                      New Task(Sub()
                                   ' Function 16 frame: the card words arrive as 0,1 then 128,2
                                   ' (0x8002), so txtID must read 32770*65536+1.
                                   wire.Send(WithCrc(1, 16, 0, 5, 0, 3, 6, 0, 1, 128, 2, 0, 5))
                                   answers.Add(wire.Receive(3000))
                                   wire.Send(WithCrc(1, 6, 0, 9, 1, 2))
                                   answers.Add(wire.Receive(3000))
                                   ' Flipping one bit of the CRC's high byte leaves the data
                                   ' intact, so only the check can reject it.
                                   Dim bad = WithCrc(1, 6, 0, 9, 0, 7)
                                   bad(7) = bad(7) Xor CByte(1)
                                   wire.Send(bad)
                                   ' A shorter wait, since no answer is expected.
                                   answers.Add(wire.Receive(1000))
                               End Sub))
            Assert.Equal("2147614721", form.txtID.Text)
            Assert.Equal("5", form.txtType.Text)
            ' Labels show register offset plus 40001: offset 5 gives 40006 and 40007 for the two
            ' card words and 40008 for the type.
            Assert.Equal("卡號 40006、40007", form.lblID.Text)
            Assert.Equal("類型 40008", form.lblType.Text)
            ' The answer to function 16 is the first six bytes of the request with a freshly
            ' computed CRC.
            Assert.Equal(WithCrc(1, 16, 0, 5, 0, 3), answers(0))
            Assert.Equal("通訊 40010", form.lblComm.Text)
            ' Bytes 1,2 give 1*256+2 = 258, and offset 9 labels it 40010.
            Assert.Equal("258", form.txtComm.Text)
            ' Function 6 is answered by echoing the whole frame.
            Assert.Equal(WithCrc(1, 6, 0, 9, 1, 2), answers(1))
            ' The frame with the wrong CRC gets no answer and raises no dialog.
            Assert.Empty(answers(2))
            Assert.Empty(dialogs.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub RunRefusesAPortNotInTheList()
        Using form = ShowMain(), dialogs As New Dialogs
            ' The typed name is not among the ports, so Run reports it and leaves RS232 unset.
            form.cboCom.Text = "/dev/ttyNone"
            form.btnRun.PerformClick()
            Assert.Equal({"開啟通訊埠: 沒有發現 /dev/ttyNone 通訊埠 !!"}, dialogs.Seen)
            Assert.Null(form.RS232)
            Assert.True(form.btnRun.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StopClosesThePortAndEndsTheLoop()
        Using form = ShowMain(), wire As New Wire
            Dim whileOpen As Boolean
            ' Button states are sampled while the port is open, since Listening clicks Stop before
            ' returning.
            Listening(form, Sub() whileOpen = form.btnStop.Enabled AndAlso form.btnRead.Enabled AndAlso Not form.btnRun.Enabled AndAlso Not form.cboCom.Enabled)
            Assert.True(whileOpen)
            ' RS232 stays assigned after Stop; it is only closed.
            Assert.False(form.RS232.IsOpen)
            Assert.True(form.btnRun.Enabled AndAlso form.cboCom.Enabled)
            Assert.False(form.btnStop.Enabled OrElse form.btnRead.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReadFillsTheFieldsOrReportsATimeout()
        Using form = ShowMain(), dialogs As New Dialogs, wire As New Wire
            Dim request As Byte() = Nothing
            Listening(form, Sub()
                                ' Offset 10, station 7, speed code 3, version 2.1.5.
                                Dim reader = wire.Answer(2, 0, 10, 7, 3, 2, 1, 5, 3)
                                ' The queued reply gives station 7, offset bytes 0,10 and so
                                ' address 40001+10 = 40011, version 2.1.5, and speed code 3,
                                ' expected to select 57600.
                                form.btnRead.PerformClick()
                                ' Read has already taken the reply; Result only fetches the
                                ' request the task received.
                                request = reader.Result
                                Assert.Equal("7", form.cboStation.Text)
                                Assert.Equal("40011", form.txtAddr.Text)
                                Assert.Equal("2.1.5", form.txtVer.Text)
                                Assert.Equal("57600", form.cboSpeed.Text)
                                Assert.Equal(5, form.cboSpeed.Items.Count)
                                ' A second Read, with no answer queued, must time out and clear
                                ' the address box.
                                form.btnRead.PerformClick()
                            End Sub)
            Assert.Equal(New Byte() {2, &H3F, 3}, request)
            Assert.Equal({"讀取參數: 參數讀取完畢 !!", "讀取參數: 通訊愈時，請將模組設為設定模式 !!"}, dialogs.Seen)
            Assert.Equal("", form.txtAddr.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WriteSendsTheSettingsOrNothingWhenAFieldIsWrong()
        Using form = ShowMain(), dialogs As New Dialogs, wire As New Wire
            Dim request As Byte() = Nothing
            Listening(form, Sub()
                                ' SelectedIndex 6 is expected to send station 7.
                                form.cboStation.SelectedIndex = 6
                                form.txtAddr.Text = "40300"
                                ' With no speed chosen, Save stops at the speed check and sends
                                ' nothing.
                                form.btnSave.PerformClick()
                                form.cboSpeed.SelectedIndex = 2
                                ' 49997 lies above 40001~49996, so Save refuses again; the empty
                                ' Receive confirms that neither refused attempt sent a byte.
                                form.txtAddr.Text = "49997"
                                form.btnSave.PerformClick()
                                Assert.Empty(wire.Receive(600))
                                form.txtAddr.Text = "40300"
                                Dim reader = wire.Answer(6)
                                ' Save asks first, Dialogs answers Yes, then 40300-40001 = 299 =
                                ' 1*256+43 goes out with station 7 and speed index 2 as code 2.
                                form.btnSave.PerformClick()
                                request = reader.Result
                            End Sub)
            Assert.Equal(New Byte() {2, &H3D, 1, 43, 7, 2, 3}, request)
            Assert.Equal({"Modbus 傳輸速率: 模組【傳輸速率】沒有資料 !!", "Modbus 位址: 模組【位址】輸入範圍 40001~49996 !!",
                          "寫入參數: 寫入參數 !!", "寫入參數: 參數寫入完成 !!"}, dialogs.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ResetSendsFactoryValuesAndClearsTheFields()
        Using form = ShowMain(), dialogs As New Dialogs, wire As New Wire
            Dim request As Byte() = Nothing
            Listening(form, Sub()
                                form.cboSpeed.SelectedIndex = 1
                                form.cboStation.SelectedIndex = 4
                                form.txtAddr.Text = "40100"
                                Dim reader = wire.Answer(6)
                                ' Reset ignores the chosen values, sends offset 0, station 1 and
                                ' speed code 0, then empties all three boxes.
                                form.btnReset.PerformClick()
                                request = reader.Result
                            End Sub)
            Assert.Equal(New Byte() {2, &H3D, 0, 0, 1, 0, 3}, request)
            Assert.Equal({"恢復出廠值: 恢復出廠預設值 !!", "恢復出廠值: 出廠預設值寫入完成 !!"}, dialogs.Seen)
            Assert.Equal("", form.cboSpeed.Text & form.cboStation.Text & form.txtAddr.Text)
        End Using
    End Sub

End Class
