' Stand-in for the RFID reader module (a device, not rebuilt): a console program on the module's
' end of the stand-in cable (cable.sh, which gives that end in RFID_MODULE). It keeps its settings
' (address offset, station, speed code, version), answers the program's read (02 3F 03) and write
' (02 3D ... 03) in setting mode, and sends a typed card or comm value as a Modbus frame.
' Usage: mono ReaderModule.exe VERSION   (such as 2.0.0), then type lines:
'   card NUMBER TYPE   function 16: card number (low word, high word) and type from register offset
'   comm VALUE         function 6: VALUE into register offset
Module ReaderModule

    Private port As SerialPort
    Private offset As Integer = 0
    Private station As Byte = 1
    Private speed As Byte = 0
    Private version As Byte()
    ''' <summary>The last Modbus frame sent, until the program's answer arrives.</summary>
    Private pending As Byte()

    Sub Main(ByVal args() As String)
        version = args(0).Split("."c).Select(Function(part) CByte(part)).ToArray()
        port = New SerialPort(Environment.GetEnvironmentVariable("RFID_MODULE"), 9600, Parity.None, 8, StopBits.One)
        port.ReadTimeout = 50
        port.Open()
        Console.WriteLine("module on " & port.PortName & ", version " & args(0) & "; type: card NUMBER TYPE | comm VALUE")
        Dim listener As New Threading.Thread(AddressOf Listen) With {.IsBackground = True}
        listener.Start()
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            Dim words = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Try
                If words.Length = 3 AndAlso words(0) = "card" Then
                    Dim number As UInteger = UInteger.Parse(words(1))
                    Dim type As UShort = UShort.Parse(words(2))
                    Send(New Byte() {station, 16, CByte(offset >> 8), CByte(offset And &HFF), 0, 3, 6,
                                     CByte((number >> 8) And &HFF), CByte(number And &HFF),
                                     CByte(number >> 24), CByte((number >> 16) And &HFF),
                                     CByte(type >> 8), CByte(type And &HFF), 0, 0}, True)
                ElseIf words.Length = 2 AndAlso words(0) = "comm" Then
                    Dim value As UShort = UShort.Parse(words(1))
                    Send(New Byte() {station, 6, CByte(offset >> 8), CByte(offset And &HFF),
                                     CByte(value >> 8), CByte(value And &HFF), 0, 0}, True)
                ElseIf words.Length > 0 Then
                    Console.WriteLine("type: card NUMBER TYPE | comm VALUE")
                End If
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                Console.WriteLine(ex.Message)
            End Try
            line = Console.ReadLine()
        Loop
        port.Close()
    End Sub

    ''' <summary>
    ''' Sends a frame; a Modbus frame gets its CRC first and is then awaited as pending.
    ''' </summary>
    Private Sub Send(ByVal frame() As Byte, ByVal modbus As Boolean)
        SyncLock port
            If modbus Then
                CRC16(frame)
                pending = frame
            End If
            Console.WriteLine("-> " & BitConverter.ToString(frame))
            port.Write(frame, 0, frame.Length)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Collects bytes into a frame until 50 ms pass without one, then handles the frame.
    ''' </summary>
    Private Sub Listen()
        Dim frame As New List(Of Byte)
        Do
            Try
                frame.Add(CByte(port.ReadByte()))
            Catch ex As TimeoutException
                If frame.Count > 0 Then
                    Handle(frame.ToArray())
                    frame.Clear()
                End If
            End Try
        Loop
    End Sub

    Private Sub Handle(ByVal frame() As Byte)
        Console.WriteLine("<- " & BitConverter.ToString(frame))
        If frame.Length = 3 AndAlso frame(0) = 2 AndAlso frame(1) = &H3F AndAlso frame(2) = 3 Then
            Send(New Byte() {2, CByte(offset >> 8), CByte(offset And &HFF), station, speed, version(0), version(1), version(2), 3}, False)
        ElseIf frame.Length = 7 AndAlso frame(0) = 2 AndAlso frame(1) = &H3D AndAlso frame(6) = 3 Then
            offset = frame(2) * 256 + frame(3)
            station = frame(4)
            speed = frame(5)
            Console.WriteLine("settings: address " & (40001 + offset) & ", station " & station & ", speed code " & speed)
            Send(New Byte() {6}, False)
        ElseIf pending IsNot Nothing Then
            Console.WriteLine("answer: CRC " & If(crcCheck(frame), "right", "wrong") &
                              If(frame.Length = 8 AndAlso frame.Take(6).SequenceEqual(pending.Take(6)), ", bytes 0-5 match", ", bytes 0-5 differ"))
            pending = Nothing
        Else
            Console.WriteLine("not a frame the module knows")
        End If
    End Sub

End Module
