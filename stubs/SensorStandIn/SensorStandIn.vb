' Stand-in for the light and temperature sensor, a device: it answers Modbus RTU requests on one
' end of a pseudo-terminal pair (stubs/sensor.sh makes the pair and starts it).
' Usage: mono SensorStandIn.exe DEVICE ADDRESS LIGHT TEMPERATURE_IN_TENTHS
' Function 3 reads from its register table; function 16 stores into it and echoes the header. A
' request with a bad CRC or for another address than register 30 holds gets no answer.
Module SensorStandIn
    Private ReadOnly Registers(400) As Integer

    Sub Main(ByVal args As String())
        Registers(1) = CInt(args(2))
        Registers(2) = CInt(args(3))
        Registers(30) = CInt(args(1))
        Registers(31) = 3
        Registers(32) = 0
        ' One stream each way: Mono's FileStream sends read bytes back with the next write when one
        ' stream does both on a terminal.
        Using line As New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Write),
              answer As New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.Read)
            Console.WriteLine("Sensor stand-in at address {0} on {1}", args(1), args(0))
            Do
                Dim request As List(Of Byte) = ReadRequest(line)
                If request Is Nothing Then Exit Do
                Dim n As Integer = request.Count
                If request(0) <> Registers(30) OrElse Crc16(request, n - 2) <> request(n - 2) + 256 * request(n - 1) Then Continue Do
                Dim first As Integer = request(2) * 256 + request(3) + 1
                Dim count As Integer = request(4) * 256 + request(5)
                Dim reply As New List(Of Byte)(request.GetRange(0, 6))
                If request(1) = 3 Then
                    reply.RemoveRange(2, 4)
                    reply.Add(CByte(count * 2))
                    For r As Integer = first To first + count - 1
                        reply.Add(CByte(Registers(r) \ 256))
                        reply.Add(CByte(Registers(r) Mod 256))
                    Next
                Else
                    For r As Integer = 0 To count - 1
                        Registers(first + r) = request(7 + 2 * r) * 256 + request(8 + 2 * r)
                        Console.WriteLine("register {0} = {1}", first + r, Registers(first + r))
                    Next
                End If
                Dim crc As Integer = Crc16(reply, reply.Count)
                reply.Add(CByte(crc And 255))
                reply.Add(CByte(crc \ 256))
                answer.Write(reply.ToArray(), 0, reply.Count)
                answer.Flush()
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Reads one request of function 3 or 16, whatever its address; other function codes are
    ''' skipped byte by byte. Nothing at the end of the stream.
    ''' </summary>
    Private Function ReadRequest(ByVal line As IO.Stream) As List(Of Byte)
        Dim request As New List(Of Byte)
        Dim length As Integer = 8
        Do While request.Count < length
            Dim b As Integer = line.ReadByte()
            If b < 0 Then Return Nothing
            request.Add(CByte(b))
            If request.Count = 2 AndAlso b <> 3 AndAlso b <> 16 Then request.RemoveAt(0)
            If request.Count = 7 AndAlso request(1) = 16 Then length = 9 + b
        Loop
        Return request
    End Function

    ''' <summary>
    ''' The Modbus CRC-16 (polynomial A001 reflected, seed FFFF) of the first length bytes.
    ''' </summary>
    Private Function Crc16(ByVal data As List(Of Byte), ByVal length As Integer) As Integer
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To length - 1
            crc = crc Xor data(i)
            For bit As Integer = 1 To 8
                If (crc And 1) = 1 Then crc = (crc >> 1) Xor &HA001 Else crc >>= 1
            Next
        Next
        Return crc
    End Function
End Module
