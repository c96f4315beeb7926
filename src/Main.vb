' A Windows Forms tool that opens a serial port to an RFID reader module, reads and writes the
' module's Modbus settings, and shows card data that the reader pushes as Modbus write requests.
' btnRun_Click opens the port and then stays inside a polling loop that calls
' Application.DoEvents, so the other buttons run nested inside that loop until btnStop_Click
' closes the port and the loop condition fails. Read, save and reset each build a short STX/ETX
' framed command in outByte and call SendData, which fills inByte with whatever reply arrives
' before its timeout. The port and both buffers are shared form fields, so each command overwrites
' what the loop last saw.
Imports System.IO.Ports

Public Class Main

#Region " Serial port "

    ''' <summary>
    ''' Created anew each time btnRun_Click opens a port and disposed by btnStop_Click; every
    ''' command handler checks it for Nothing and IsOpen before use.
    ''' </summary>
    Public WithEvents RS232 As SerialPort

#End Region

    ''' <summary>
    ''' Last bytes received: the listening loop sizes it to each incoming frame and SendData resizes
    ''' it to each reply, so a zero-length array after SendData means nothing came back.
    ''' </summary>
    Private inByte() As Byte
    ''' <summary>
    ''' Frame being sent, resized for each use: an 8-byte Modbus echo in the loop, 3 bytes for a
    ''' read, 7 for a save or reset.
    ''' </summary>
    Private outByte() As Byte


    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '設定表單標題
        Me.Text = "RFID 參數設定 " & String.Format("v{0}", My.Application.Info.Version.ToString())
        '設定表單上次關閉後所在位置且大小不變
        Me.SetBounds(My.Settings.FormX, My.Settings.FormY, Me.Width, Me.Height)
        '設定通訊埠(Com Port)類型
        For Each com As String In System.IO.Ports.SerialPort.GetPortNames
            cboCom.Items.Add(com)
        Next
        cboCom.Sorted = True
        ' The saved port is restored as text even when it is absent from the list; btnRun_Click
        ' rejects such a name before opening.
        cboCom.Text = My.Settings.ComPort
        cboComSpeed.Text = My.Settings.ComSpeed
        '設定站號類型
        For i As Integer = 1 To 254
            ' Typing is blocked in cboStation_KeyPress, so these 254 items and values read back
            ' from the module are the only ways to set the station.
            cboStation.Items.Add(i)
        Next

        '設定按鈕狀態
        closeStatus()

    End Sub

    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '儲存目前表單位置
        My.Settings.FormX = Me.Location.X
        My.Settings.FormY = Me.Location.Y
        My.Settings.ComPort = cboCom.Text
        My.Settings.ComSpeed = cboComSpeed.Text
        ' Settings are saved before End, which stops the process at once and so also ends a
        ' listening loop that btnRun_Click may still be running.
        My.Settings.Save()
        End
    End Sub


    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click


        Try
            ' FindStringExact returns -1 when the name is not one of the ports found, so no open
            ' is tried on a missing port.
            If cboCom.FindStringExact(cboCom.Text) < 0 Then
                MessageBox.Show("沒有發現 " & cboCom.Text & " 通訊埠 !!", "開啟通訊埠", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            ' CInt on empty speed text throws; that and any open failure land in the Catch,
            ' leaving the buttons closed because openStatus has not run yet.
            RS232 = New SerialPort(cboCom.Text, CInt(cboComSpeed.Text), Parity.None, 8, StopBits.One)
            RS232.Open()
            '設置按鈕狀態
            openStatus()
            cboSpeed.Text = ""
            cboStation.Text = ""
            txtAddr.Text = ""
            txtVer.Text = ""
            txtID.Text = ""
            txtType.Text = ""
            txtComm.Text = ""
            ' Drops anything received while opening so the loop starts on a fresh frame.
            RS232.DiscardInBuffer()

            '--------- 開始吃 Reader 資料 ----------
            Do
                ' The loop does not exit on its own while the port is open; DoEvents lets button
                ' clicks, including btnStop_Click, run inside it.
                Application.DoEvents()
                If RS232.IsOpen AndAlso RS232.BytesToRead > 0 Then
                    '等待結束
                    Dim l As Integer
                    ' Waits in 100 ms steps until the byte count stops growing, or stops once more
                    ' than 20 bytes are in, so a frame sent in pieces is read as one; counts 8
                    ' then 8 end the wait after one step.
                    Do
                        l = RS232.BytesToRead
                        Threading.Thread.Sleep(100)
                    Loop Until (l = RS232.BytesToRead) Or (l > 20)

                    ' Everything buffered at this moment is read as a single frame, with byte 1
                    ' taken as the function code.
                    ReDim inByte(RS232.BytesToRead - 1)
                    RS232.Read(inByte, 0, inByte.Length)
                    '檢查CRC16
                    If crc.crcCheck(inByte) = True Then
                        Dim i As Integer
                        Dim r As Integer
                        Dim v As Long
                        ' Function codes 3, 4 and 5 are accepted but do nothing; only 6 and 16
                        ' update the form and are answered.
                        Select Case inByte(1)
                            Case 3 ' 讀取參數
                            Case 4 ' 讀取參數
                            Case 5 ' 讀取參數
                            Case 6  ' 寫入一個參數
                                ' The register number is 40001 plus the 16-bit address in bytes
                                ' 2–3; for example 00 05 gives 40006, and value bytes 01 F4 give
                                ' 500.
                                r = 40001 + inByte(2) * 256 + inByte(3)
                                lblComm.Text = "通訊 " + r.ToString
                                v = inByte(4) * 256 + inByte(5)
                                txtComm.Text = v.ToString
                                '---- 回應 ----
                                ReDim outByte(7)
                                ' The reply echoes bytes 0–5 into an 8-byte buffer whose last two
                                ' bytes are still zero when CRC16 is called on it, and all 8 bytes
                                ' are written.
                                For i = 0 To 5
                                    outByte(i) = inByte(i)
                                Next i
                                CRC16(outByte)
                                RS232.Write(outByte, 0, outByte.Length)
                            Case 16 ' 寫入多個參數
                                ' For code 16, bytes 4–5 are the register count and byte 6 the
                                ' byte count, so data starts at byte 7; the labels name registers
                                ' r and r+1 for the card number and r+2 for the type.
                                r = 40001 + inByte(2) * 256 + inByte(3)
                                lblID.Text = "卡號 " + r.ToString + "、" + (r + 1).ToString
                                lblType.Text = "類型 " + (r + 2).ToString
                                ' The card number spans two registers with the high word in bytes
                                ' 9–10 and the low word in bytes 7–8. For example, 00 01 00 02
                                ' gives 2 * 65536 + 1 = 131073.
                                v = (inByte(9) * 256 + inByte(10)) * 65536L + inByte(7) * 256 + inByte(8)
                                txtID.Text = v.ToString
                                ' The type is the third register, in bytes 11–12.
                                v = inByte(11) * 256 + inByte(12)
                                txtType.Text = v.ToString
                                '---- 回應 ----
                                ReDim outByte(7)
                                ' The write-multiple reply has the same 8-byte shape: the first
                                ' six bytes (through the register count), then the CRC16 bytes.
                                For i = 0 To 5
                                    outByte(i) = inByte(i)
                                Next i
                                CRC16(outByte)
                                RS232.Write(outByte, 0, outByte.Length)
                        End Select
                    End If
                    ' Clears anything left after this frame so the next pass waits for a new one.
                    RS232.DiscardInBuffer()
                End If
            Loop While RS232.IsOpen()

        Catch ex As Exception
            ' The Catch sits outside the Do, so any exception raised in the loop also ends
            ' listening.
            MessageBox.Show(ex.Message, "開啟通訊埠", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Sub btnStop_Click(sender As System.Object, e As System.EventArgs) Handles btnStop.Click
        Try
            ' Only an existing, open port is disposed; closeStatus runs either way, and
            ' btnRun_Click's loop ends when it next sees IsOpen false.
            If RS232 Is Nothing = False AndAlso RS232.IsOpen = True Then
                RS232.Dispose()
                RS232.Close()
            End If
            closeStatus()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "關閉通訊埠", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click


        '檢查通訊埠是否有資料
        If RS232 Is Nothing = True OrElse RS232.IsOpen = False Then
            MessageBox.Show("通訊埠尚未開啟 !!", "傳送", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        Try
            '清除通訊模組欄位
            cboSpeed.Text = ""
            cboStation.Text = ""
            txtAddr.Text = ""
            txtVer.Text = ""
            '讀取通訊參數 <STX><FUNC><END>
            ReDim outByte(2)
            ' The read command is three bytes, STX 02, function 3F, ETX 03, with a 500 ms reply
            ' window.
            outByte(0) = 2
            outByte(1) = &H3F
            outByte(2) = 3
            SendData(outByte, 500)

            '檢測參數是否符合長度最小長度格式、位置、副項功能代碼、讀取資料的字串長度
            If inByte.Length = 0 Then
                MessageBox.Show("通訊愈時，請將模組設為設定模式 !!", "讀取參數", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '檢查回覆命令是否正確 <STX><ADDR_H><ADDR_L><LNG><SPEED><VER_H><VER_M><VER_L><ETX>
            If inByte(0) = 2 And inByte(inByte.Length - 1) = 3 Then
                ' SPEED 0:9600、1:19200、2:38400、3:57600、4:115200
                ' VER_H.VER_M.VER_L = 1.0.0
                cboStation.Text = inByte(3).ToString
                ' Only the first and last bytes are checked. Address bytes 1–2 are an offset from
                ' 40001, so 00 64 shows 40101; byte 3 is shown as the station.
                txtAddr.Text = ((inByte(1) * 256 + inByte(2)) + 40001).ToString
                txtVer.Text = inByte(5).ToString + "." + inByte(6).ToString + "." + inByte(7).ToString
                ' The major version byte picks the speed list: version 1 offers three speeds, any
                ' other version five, always added in speed-code order.
                Select Case inByte(5)
                    Case 1
                        cboSpeed.Items.Clear()
                        cboSpeed.Items.Add("9600")
                        cboSpeed.Items.Add("19200")
                        cboSpeed.Items.Add("38400")
                    Case 2
                        cboSpeed.Items.Clear()
                        cboSpeed.Items.Add("9600")
                        cboSpeed.Items.Add("19200")
                        cboSpeed.Items.Add("38400")
                        cboSpeed.Items.Add("57600")
                        cboSpeed.Items.Add("115200")
                    Case Else
                        cboSpeed.Items.Clear()
                        cboSpeed.Items.Add("9600")
                        cboSpeed.Items.Add("19200")
                        cboSpeed.Items.Add("38400")
                        cboSpeed.Items.Add("57600")
                        cboSpeed.Items.Add("115200")
                End Select
                ' Speed codes 0–4 map to their baud text; an unknown code leaves the box empty,
                ' which btnSave_Click then refuses.
                Select Case inByte(4)
                    Case 0
                        cboSpeed.Text = "9600"
                    Case 1
                        cboSpeed.Text = "19200"
                    Case 2
                        cboSpeed.Text = "38400"
                    Case 3
                        cboSpeed.Text = "57600"
                    Case 4
                        cboSpeed.Text = "115200"
                    Case Else
                        cboSpeed.Text = ""
                End Select
                MessageBox.Show("參數讀取完畢 !!", "讀取參數", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("通訊回應字串不正確 !!", "讀取參數", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "讀取參數", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try


    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

        '寫入 Modbus 模組參數
        ' 檢查模組通訊速率
        If cboSpeed.Text = "" Then
            MessageBox.Show("模組【傳輸速率】沒有資料 !!", "Modbus 傳輸速率", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' 檢查 Modbus 站號
        If cboStation.Text = "" Then
            MessageBox.Show("模組【站號】沒有資料 !!", "Modbus 站號", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        '模組沒有限制，但 RS232 只有一個設備，所以 Modbus 只能設定為 40001~49996
        If CInt(Val(txtAddr.Text)) < 40001 Or CInt(Val(txtAddr.Text)) > 49996 Then
            ' Val turns non-numeric text into 0, so such text also fails this range check.
            MessageBox.Show("模組【位址】輸入範圍 40001~49996 !!", "Modbus 位址", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' The confirmation comes before the port check, so a closed port is only reported after
        ' the user answers Yes.
        If MsgBox("寫入參數 !!", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "寫入參數") = MsgBoxResult.No Then
            Return
        End If

        '檢查通訊埠是否有資料
        If RS232 Is Nothing = True OrElse RS232.IsOpen = False Then
            MessageBox.Show("通訊埠尚未開啟 !!", "寫入參數", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If


        '寫入模組參數 <STX><FUNC><ADDR_H><ADDR_L><LNG><SPEED><ETX>
        Try
            ReDim outByte(6)
            outByte(0) = 2
            outByte(1) = &H3D
            ' The address is sent as a two-byte offset from 40001; for example 49996 gives 9995,
            ' split into 39 and 11.
            Dim t As Integer = CInt(Val(txtAddr.Text)) - 40001
            outByte(2) = t \ 256
            outByte(3) = t Mod 256
            ' The station text goes through an implicit conversion to Byte, so it must be a number
            ' from 0 to 255.
            outByte(4) = cboStation.Text
            '   SPEED 0:9600、1:19200、2:38400、3:57600、4:115200
            outByte(5) = cboSpeed.SelectedIndex
            outByte(6) = 3
            SendData(outByte, 500)

            '檢測回覆數值是否是 Fault_Number 或是 Service_Code
            If inByte.Length = 1 Then
                If inByte(0) = 6 Then
                    MessageBox.Show("參數寫入完成 !!", "寫入參數", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("通訊回應字串不正確 !!", "寫入參數", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End If
            Else
                MessageBox.Show("通訊愈時 !!", "寫入參數", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "寫入參數", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) Handles btnReset.Click

        If MsgBox("恢復出廠預設值 !!", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "恢復出廠值") = MsgBoxResult.No Then
            Return
        End If

        '檢查通訊埠是否有資料
        If RS232 Is Nothing = True OrElse RS232.IsOpen = False Then
            MessageBox.Show("通訊埠尚未開啟 !!", "恢復出廠值", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If


        '寫入模組參數 <STX><FUNC><ADDR_H><ADDR_L><LNG><SPEED><ETX>
        Try
            ' Reset sends the same write frame with fixed values: offset 0 (address 40001),
            ' station 1 and speed code 0 (9600).
            ReDim outByte(6)
            outByte(0) = 2
            outByte(1) = &H3D
            outByte(2) = 0
            outByte(3) = 0
            outByte(4) = 1
            '   SPEED 0:9600、1:19200、2:38400、3:57600、4:115200
            outByte(5) = 0
            outByte(6) = 3
            SendData(outByte, 500)

            '檢測回覆數值是否是 Fault_Number 或是 Service_Code
            If inByte.Length = 1 Then
                ' On the 06 acknowledgement the fields are emptied rather than filled with the
                ' defaults, so a read is needed to show the module's new values.
                If inByte(0) = 6 Then
                    '清除通訊模組欄位
                    cboSpeed.Text = ""
                    cboStation.Text = ""
                    txtAddr.Text = ""
                    MessageBox.Show("出廠預設值寫入完成 !!", "恢復出廠值", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("寫入出廠預設值，通訊回應字串不正確 !!", "恢復出廠值", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End If
            Else
                MessageBox.Show("寫入出廠預設值，通訊愈時 !!", "恢復出廠值", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "恢復出廠值", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Sub btnAbout_Click(sender As System.Object, e As System.EventArgs) Handles btnAbout.Click
        Dim m As New About
        m.ShowDialog()
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closed state: only port selection, Run, About and Exit are usable; mBox and the module
    ''' command buttons stay disabled until openStatus.
    ''' </summary>
    Private Sub closeStatus()
        mBox.Enabled = False
        btnRead.Enabled = False
        btnSave.Enabled = False
        btnReset.Enabled = False
        btnAbout.Enabled = True
        cboCom.Enabled = True
        cboComSpeed.Enabled = True
        btnRun.Enabled = True
        btnStop.Enabled = False
        btnExit.Focus()

    End Sub

    ''' <summary>
    ''' Open state: port choice and Run are locked, so no second port can be opened while
    ''' btnRun_Click is still looping.
    ''' </summary>
    Private Sub openStatus()
        mBox.Enabled = True
        btnRead.Enabled = True
        btnSave.Enabled = True
        btnReset.Enabled = True
        btnAbout.Enabled = True
        cboCom.Enabled = False
        cboComSpeed.Enabled = False
        btnRun.Enabled = False
        btnStop.Enabled = True
        btnExit.Focus()
    End Sub

    Private Sub cboCom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCom.Click
        ' The list is rebuilt on each click so ports attached after start show up; Sorted, set at
        ' load, keeps it in order.
        cboCom.Items.Clear()
        For Each com As String In System.IO.Ports.SerialPort.GetPortNames
            cboCom.Items.Add(com)
        Next
    End Sub

    Private Sub cboCom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboCom.KeyPress
        ' Replacing the typed character with Chr(0) discards it, so this box is set only from its
        ' list or from code; the next three handlers do the same.
        e.KeyChar = Chr(0)
    End Sub

    Private Sub cboComSpeed_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboComSpeed.KeyPress
        e.KeyChar = Chr(0)
    End Sub

    Private Sub cboSpeed_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboSpeed.KeyPress
        e.KeyChar = Chr(0)
    End Sub

    Private Sub cboStation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboStation.KeyPress
        e.KeyChar = Chr(0)
    End Sub


    ''' <summary>
    ''' Discards old input and writes sBuf, then polls until the reply settles or TimeOut ms have
    ''' passed since the start. If nothing arrives, inByte becomes a zero-length array, which
    ''' callers read as a timeout. While btnRun_Click is looping, callers run inside its DoEvents,
    ''' so the reply is taken here before that loop can see it.
    ''' </summary>
    Public Sub SendData(ByVal sBuf() As Byte, ByVal TimeOut As Integer)
        Dim StartTime As Integer = Environment.TickCount

        Try
            RS232.DiscardInBuffer()
            RS232.Write(sBuf, 0, sBuf.Length)
            Do
                If RS232.BytesToRead > 0 Then
                    Dim l As Integer = RS232.BytesToRead
                    Threading.Thread.Sleep(100)
                    ' Exits only after a 100 ms pause with no new bytes; a reply still growing at
                    ' the deadline is cut short and the rest left unread.
                    If l = RS232.BytesToRead Then Exit Do
                End If
                Application.DoEvents()
            Loop While Environment.TickCount - StartTime <= TimeOut

            ' ReDim with an upper bound of -1 gives an empty array when nothing arrived.
            ReDim inByte(RS232.BytesToRead - 1)
            ' Mono's SerialPort.Read waits for a byte even when asked for none.
            If inByte.Length > 0 Then RS232.Read(inByte, 0, inByte.Length)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "通訊異常", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub


    ''' <summary>
    ''' Waits DT milliseconds, measured as Environment.TickCount differences, while DoEvents keeps
    ''' pumping window messages so the form stays responsive, unlike Thread.Sleep.
    ''' </summary>
    Public Sub TimeDelay(ByVal DT As Integer)
        '時間延遲程序，傳遞時間為毫秒
        Dim StartTime As Integer

        StartTime = Environment.TickCount

        Do While (Environment.TickCount - StartTime) < DT
            Application.DoEvents()
        Loop

    End Sub

End Class
