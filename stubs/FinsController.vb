''' <summary>
''' Stand-in for the Omron controller that FINScom talks to, a device that isn't here. It keeps the
''' D, CIO, W, H and A areas in memory, all 0 at the start, and answers FINS memory area read
''' (01 01) and write (01 02) commands over UDP, word and bit access, printing each request.
''' </summary>
Public Class FinsController
    Private ReadOnly socket As UdpClient
    Private ReadOnly areas As New Dictionary(Of Byte, UShort())

    Public Sub New(ByVal port As Integer)
        Dim codes() As Byte = {&H82, &HB0, &HB1, &HB2, &HB3}
        Dim sizes() As Integer = {32768, 6144, 512, 512, 960}
        For i As Integer = 0 To 4
            areas(codes(i)) = New UShort(sizes(i) - 1) {}
            areas(codes(i) And &H7F) = areas(codes(i))
        Next
        socket = New UdpClient(New IPEndPoint(IPAddress.Loopback, port))
    End Sub

    Public Sub Run()
        Dim client As New IPEndPoint(IPAddress.Any, 0)
        Do
            Dim request() As Byte = socket.Receive(client)
            If request.Length < 12 Then Continue Do
            Dim reply() As Byte = Answer(request)
            Console.WriteLine("{0}: command {1:X2}{2:X2} area {3:X2}, end code {4:X2}{5:X2}", client, request(10), request(11), If(request.Length > 12, request(12), 0), reply(12), reply(13))
            socket.Send(reply, reply.Length, client)
        Loop
    End Sub

    ''' <summary>
    ''' The reply header sends back to the sender: its source becomes the destination.
    ''' </summary>
    Private Function Answer(ByVal q() As Byte) As Byte()
        Dim reply As New List(Of Byte)(New Byte() {&HC0, 0, 2, q(6), q(7), q(8), q(3), q(4), q(5), q(9), q(10), q(11), 0, 0})
        Dim words() As UShort = Nothing
        If q(10) <> 1 OrElse (q(11) <> 1 AndAlso q(11) <> 2) OrElse q.Length < 18 Then
            reply(12) = 4 : reply(13) = 1
            Return reply.ToArray
        End If
        If Not areas.TryGetValue(q(12), words) Then
            reply(12) = &H11 : reply(13) = 1
            Return reply.ToArray
        End If
        Dim bits As Boolean = q(12) < &H80
        Dim unit As Integer = If(bits, 16, 1)
        Dim start As Integer = (q(13) * 256 + q(14)) * unit + If(bits, q(15), 0)
        Dim count As Integer = q(16) * 256 + q(17)
        If start >= words.Length * unit OrElse start + count > words.Length * unit Then
            reply(12) = &H11 : reply(13) = If(start >= words.Length * unit, 3, 4)
            Return reply.ToArray
        End If
        For i As Integer = 0 To count - 1
            If bits AndAlso q(11) = 1 Then
                reply.Add((words((start + i) \ 16) >> ((start + i) Mod 16)) And 1)
            ElseIf bits Then
                Dim mask As UShort = 1 << ((start + i) Mod 16)
                words((start + i) \ 16) = If(q(18 + i) <> 0, words((start + i) \ 16) Or mask, words((start + i) \ 16) And Not mask)
            ElseIf q(11) = 1 Then
                reply.Add(words(start + i) >> 8)
                reply.Add(words(start + i) And 255)
            Else
                words(start + i) = q(18 + 2 * i) * 256 + q(19 + 2 * i)
            End If
        Next
        Return reply.ToArray
    End Function
End Class
