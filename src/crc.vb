''' <summary>
''' Modbus RTU CRC-16 (start FFFF, reflected polynomial A001). A frame carries the CRC in its last
''' two bytes, low byte first.
''' </summary>
Module crc

    Private Function Compute(ByVal buf() As Byte, ByVal count As Integer) As Integer
        Dim value As Integer = &HFFFF
        For i As Integer = 0 To count - 1
            value = value Xor buf(i)
            For bit As Integer = 1 To 8
                If (value And 1) = 1 Then
                    value = (value >> 1) Xor &HA001
                Else
                    value = value >> 1
                End If
            Next
        Next
        Return value
    End Function

    ''' <summary>
    ''' Fills the last two bytes of buf with the CRC of the bytes before them.
    ''' </summary>
    Public Sub CRC16(ByVal buf() As Byte)
        Dim value As Integer = Compute(buf, buf.Length - 2)
        buf(buf.Length - 2) = CByte(value And &HFF)
        buf(buf.Length - 1) = CByte(value >> 8)
    End Sub

    ''' <summary>
    ''' True when the last two bytes of buf hold the CRC of the bytes before them.
    ''' </summary>
    Public Function crcCheck(ByVal buf() As Byte) As Boolean
        If buf.Length < 3 Then Return False
        Dim value As Integer = Compute(buf, buf.Length - 2)
        Return buf(buf.Length - 2) = (value And &HFF) AndAlso buf(buf.Length - 1) = (value >> 8)
    End Function

End Module
