''' <summary>
''' Stand-in for the Modbus TCP device that the tcpip window talks to, a device that isn't here.
''' It listens on TCP 127.0.0.1:502 and answers function 3, read holding registers, from registers
''' set by settings such as 4097=300, the rest 0. Bytes that don't yet make a whole frame wait for
''' the rest.
''' </summary>
Public Class ModbusDevice
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 502)
    Private ReadOnly registers(65535) As UShort

    Public Sub New(ByVal settings() As String)
        For Each setting As String In settings
            registers(CInt(Split(setting, "=")(0))) = CUShort(Split(setting, "=")(1))
        Next
        listener.Start()
    End Sub

    Public Sub Run()
        Do
            Dim connection As New Thread(AddressOf Serve)
            connection.IsBackground = True
            connection.Start(listener.AcceptTcpClient())
        Loop
    End Sub

    Private Sub Serve(ByVal client As Object)
        Dim stream As NetworkStream = CType(client, TcpClient).GetStream()
        Dim pending As New List(Of Byte)
        Dim chunk(1023) As Byte
        Try
            Do
                Dim n As Integer = stream.Read(chunk, 0, chunk.Length)
                If n = 0 Then Exit Do
                pending.AddRange(chunk.Take(n))
                ' Bytes 4 and 5 of the header count the bytes that follow them.
                Do While pending.Count >= 12 AndAlso pending.Count >= 6 + pending(4) * 256 + pending(5)
                    Dim frame() As Byte = pending.GetRange(0, 6 + pending(4) * 256 + pending(5)).ToArray
                    pending.RemoveRange(0, frame.Length)
                    Dim reply() As Byte = Answer(frame)
                    Console.WriteLine("function {0}, register {1}, count {2}: {3} bytes back", frame(7), frame(8) * 256 + frame(9), frame(10) * 256 + frame(11), reply.Length)
                    stream.Write(reply, 0, reply.Length)
                Loop
            Loop
        Catch ex As Exception
        End Try
        CType(client, TcpClient).Close()
    End Sub

    Private Function Answer(ByVal frame() As Byte) As Byte()
        Dim reply As New List(Of Byte)(frame.Take(8))
        Dim start As Integer = frame(8) * 256 + frame(9)
        Dim count As Integer = frame(10) * 256 + frame(11)
        If frame(7) <> 3 Then
            reply(7) = frame(7) Or &H80
            reply.Add(1)
        ElseIf start + count > registers.Length Then
            reply(7) = frame(7) Or &H80
            reply.Add(2)
        Else
            reply.Add(count * 2)
            For i As Integer = start To start + count - 1
                reply.Add(registers(i) >> 8)
                reply.Add(registers(i) And 255)
            Next
        End If
        reply(4) = (reply.Count - 6) >> 8
        reply(5) = (reply.Count - 6) And 255
        Return reply.ToArray
    End Function
End Class
