' A Windows form that exchanges request and reply bytes with a remote device, either as UDP
' datagrams or over network streams, and shows replies in text boxes. On the UDP path,
' clientConnect makes udpClient, clientSendData sends raw bytes, and clientReadSyncMod polls until
' a reply arrives and pulls one 16-bit value from it. On the stream path, clientSend, clientSend2
' and clientSendB write to networkStreamA or networkStreamB. clientRead and clientReadB then post
' an asynchronous read, and its callback appends ASCII text to sbTcpResonse while the caller pumps
' UI events and a thread timer counts ticks. Both stream paths share buffera, sbTcpResonse, the
' end flags and the counters, so a read on A and a read on B at the same time write into the same
' buffer and builder. ConnectSocket and SocketSendReceive form a separate blocking HTTP fetch over
' a TCP socket.
Imports System.Net
Imports System.Net.Sockets
Imports microsoft.VisualBasic.ControlChars
Imports System.IO
Imports System.Text


Public Class ModbusClientForm

    Inherits Form
    ''' <summary>
    ''' Only Button6 connects udpClientA; every UDP send and poll in the form goes through udpClient
    ''' instead.
    ''' </summary>
    Public udpClientA As New UdpClient
    Public udpClient As UdpClient
    Dim networkStreamA As NetworkStream
    Dim udpClientB As New UdpClient
    Dim networkStreamB As NetworkStream
    ''' <summary>
    ''' The reads last posted on each stream, so that a call finds the one still waiting.
    ''' </summary>
    Dim readA, readB As IAsyncResult
    ''' <summary>
    ''' Counts callback runs from both streams together and goes back to 0 when a read ends on a
    ''' terminator or end of stream, or after more than 100 runs.
    ''' </summary>
    Dim acount As Integer = 0
    ''' <summary>
    ''' 19025 bytes, the shared target of every stream read, cleared at the start of each read call;
    ''' a callback may swap it for a 7-byte array.
    ''' </summary>
    Public buffera(19024) As Byte
    ''' <summary>
    ''' Holds the text the callbacks gather, is emptied at the start of each read call, and is read
    ''' back by clientRead and clientReadB once their wait ends.
    ''' </summary>
    Public sbTcpResonse As New System.Text.StringBuilder
    Public tcpReadResponseMsg As String = ""
    ''' <summary>
    ''' Set by a callback when a terminator arrives or the text grows past pubReadMaxChar; it ends
    ''' the wait loops in clientRead and clientReadB.
    ''' </summary>
    Public tcpReadResponseEnd As Boolean = False
    Dim pubstrReadEndOfText As String = ""
    Dim pubreadWaitTime As Integer
    Dim pubReadMaxChar As Short
    Public delay_timer As System.Threading.Timer
    Public delay_timerB As System.Threading.Timer
    Public delay_state As Object
    Public delay_done As Boolean = False
    Public bcount As Integer = 0
    ''' <summary>
    ''' Timer ticks since the current read call began. A value above 2 ends the caller's wait, and
    ''' the callbacks stop queuing reads once it passes 2.
    ''' </summary>
    Public delayCounts As Integer
    Public networkamanualresetevent As New System.Threading.ManualResetEvent(False)
    Public networkbmanualresetevent As New System.Threading.ManualResetEvent(False)

    Protected Property Active2() As Boolean
        Get
            Return _Active2
        End Get
        Set(ByVal Value As Boolean)
            _Active2 = Value
        End Set
    End Property
    Private _Active2 As Boolean

    Private Sub udp_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub


    Private Sub ModbusClientForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Resolves the host and returns the first socket whose Connect leaves it connected, trying the
    ''' addresses in the order DNS gives them; returns Nothing if no address yields a connection,
    ''' for example on an empty list.
    ''' </summary>
    Private Shared Function ConnectSocket(ByVal server As String, ByVal port As Integer) As Socket
        Dim s As Socket = Nothing
        Dim hostEntry As IPHostEntry = Nothing
        ' Get host related information.
        hostEntry = Dns.GetHostEntry(server)
        ' Loop through the AddressList to obtain the supported AddressFamily. This is to avoid
        ' an exception that occurs when the host IP Address is not compatible with the address family
        ' (typical in the IPv6 case).
        Dim address As IPAddress
        For Each address In hostEntry.AddressList
            Dim ipe As IPEndPoint = New IPEndPoint(address, port)
            Dim tempsocket As Socket = New Socket(ipe.AddressFamily, SocketType.Stream, ProtocolType.Tcp)
            tempsocket.Connect(ipe)
            If tempsocket.Connected Then
                s = tempsocket
                Exit For
            Else
                Continue For
            End If
        Next address
        Return s
    End Function 'ConnectSocket


    ''' <summary>
    ''' Sends a fixed HTTP GET for "/" and returns everything the server sends until it closes the
    ''' connection, prefixed with a heading line; returns "Connection failed" when ConnectSocket
    ''' gives Nothing.
    ''' </summary>
    Private Shared Function SocketSendReceive(ByVal server As String, ByVal port As Integer) As String
        Dim request As [String]
        Dim ASCII As Encoding = Encoding.ASCII
        Dim bytesSent() As [Byte]
        ' The reply is read in chunks of at most 256 bytes, indices 0 to 255.
        Dim bytesReceived(255) As [Byte]
        Dim page As String
        Dim bytes As Int32
        ' Create a socket connection with the specified server and port.
        Dim s As Socket = ConnectSocket(server, port)

        If s Is Nothing Then
            ' Connection failed
            Return "Connection failed"
        End If
        ' Format the HTTP request.
        request = "GET / HTTP/1.1" + ControlChars.CrLf + "Host: " + server + ControlChars.CrLf + "Connection: Close" + ControlChars.CrLf + ControlChars.CrLf
        ' Send request to the server.
        bytesSent = ASCII.GetBytes(request)
        s.Send(bytesSent, bytesSent.Length, 0)
        ' Receive the ServerControlled HTML page.
        page = "Default HTML page on " + server + ":" + ControlChars.CrLf
        ' The following will block until te page is transmitted.
        Do
            ' Receive returns 0 only when the peer closes, which the "Connection: Close" header
            ' asks for; until then each chunk is decoded as ASCII and appended.
            bytes = s.Receive(bytesReceived, bytesReceived.Length, 0)
            page = page + Encoding.ASCII.GetString(bytesReceived, 0, bytes)
        Loop While bytes > 0
        Return page
    End Function

    ''' <summary>
    ''' Replaces any previous udpClient so the form holds one UDP socket at a time;
    ''' UdpClient.Connect only fixes the default remote end for later Send calls and does not
    ''' exchange packets.
    ''' </summary>
    Sub clientConnect(ByVal ipAddress As String, ByVal port As Integer)
        Try
            If udpClient IsNot Nothing Then udpClient.Close()
            udpClient = New UdpClient
            udpClient.Connect(ipAddress, port)

        Catch ex As Exception
            ' On failure udpClient stays as the new, unconnected client.
            MsgBox("udp/ip connection not made, check nework conection")
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' If no client was ever made, udpClient is Nothing, and the resulting exception ends in the
    ''' message box.
    ''' </summary>
    Sub clientClose()
        Try
            udpClient.Close()
        Catch ex As Exception
            MsgBox("tcp/ip connection close not made, check nework conection")
        Finally
        End Try
    End Sub
    Function clientReceiveSync() As String

    End Function
    ''' <summary>
    ''' Waits for a UDP reply on udpClient, copies it into the caller's byts, sets quan to the byte
    ''' count seen before the copy, and returns the value held in bytes 9 and 10 as text.
    ''' </summary>
    Public Function clientReadSyncMod(ByRef byts As Byte(), ByRef quan As Short) As String

        Dim clientAreadquanity As Integer = 0

        Dim delta As TimeSpan
        Dim start As DateTime
        Dim elapsedTime As Double
        Dim strReadResponse As String = ""
        clientAreadquanity = udpClient.Available

        Array.Clear(buffera, 0, buffera.Length)

        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        Dim sblength As Short
        sblength = sbTcpResonse.Length
        If sblength > 0 Then
            sbTcpResonse.Remove(0, sblength)
        End If

        ' Polls until about 110 ms have passed or more than 3 bytes are waiting; a reply of 1 to 3
        ' bytes is still read after the timeout.
        start = Now
        Do
            delta = Now - start
            elapsedTime = delta.TotalMilliseconds
            ' A clock set backwards makes the elapsed time negative, so the start is reset rather
            ' than looping with a time that never grows.
            If elapsedTime < -1 Then
                start = Now
                elapsedTime = 0
            End If
            clientAreadquanity = udpClient.Available
            ' Pumping events keeps the form responsive, but other button handlers can run and
            ' change the shared state inside this wait.
            Application.DoEvents()
        Loop Until elapsedTime > 110 Or clientAreadquanity > 3

        If clientAreadquanity > 0 Then
            ' quan takes the earlier Available count; for a 13-byte reply quan is 13 and bytes 9
            ' and 10 are in range.
            udpClient.Client.Receive(byts)
            quan = clientAreadquanity

            ' Bytes 9 and 10 of the reply are combined high byte first into one 16-bit value, then
            ' returned as text. For example, 0x01 and 0x2C give 1 * 256 + 44 = 300. A reply too
            ' short to hold them gives "".
            If clientAreadquanity > 10 Then strReadResponse = byts(9) * 256 + byts(10)
        End If

        Return strReadResponse

    End Function
    ''' <summary>
    ''' Clears the shared read state and polls udpClient for up to about 5110 ms or until more than
    ''' 3 bytes wait; the string it returns stays the empty one set at the start, and no bytes are
    ''' taken from the socket.
    ''' </summary>
    Public Function clientReadSync(ByVal strReadEndOfText As String, _
                               ByVal readWaitTime As Integer, _
                               ByVal ReadMaxChar As Short) As String


        Dim delta As TimeSpan
        Dim start As DateTime
        Dim elapsedTime As Double
        Dim strReadResponse As String = ""
        Dim clientAreadquanity As Integer
        Dim ReadTimeout As Integer = 5000
        networkStreamA.ReadTimeout = ReadTimeout
        pubstrReadEndOfText = strReadEndOfText
        pubreadWaitTime = readWaitTime
        pubReadMaxChar = ReadMaxChar
        clientAreadquanity = udpClient.Available

        Array.Clear(buffera, 0, buffera.Length)

        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        Dim sblength As Short
        sblength = sbTcpResonse.Length
        If sblength > 0 Then
            sbTcpResonse.Remove(0, sblength)
        End If

        start = Now
        Do
            delta = Now - start
            elapsedTime = delta.TotalMilliseconds
            If elapsedTime < -1 Then
                start = Now
                elapsedTime = 0
            End If
            clientAreadquanity = udpClient.Available
            Application.DoEvents()
        Loop Until elapsedTime > 5110 Or clientAreadquanity > 3

        If clientAreadquanity > 0 Then
        End If

        Return strReadResponse

    End Function
    ''' <summary>
    ''' Reads from networkStreamA until a carriage return, more than ReadMaxChar characters, or
    ''' about three timer ticks, then returns the gathered text and also shows it in TextBox1.
    ''' </summary>
    Public Function clientRead(ByVal strReadEndOfText As String, _
                               ByVal readWaitTime As Integer, _
                               ByVal ReadMaxChar As Short) As String


        pubstrReadEndOfText = strReadEndOfText
        pubreadWaitTime = readWaitTime
        pubReadMaxChar = ReadMaxChar
        Dim clientAreadquanity As Integer = udpClient.Available


        Dim strReadResponse As String
        Array.Clear(buffera, 0, buffera.Length)
        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        Dim sblength As Short
        sblength = sbTcpResonse.Length
        If sblength > 0 Then
            sbTcpResonse.Remove(0, sblength)
        End If


        ' The read completes on another thread. networkacallback gathers the data while the loop
        ' below waits.
        ' A read that an earlier call left waiting takes this call's reply; a second read beside it
        ' would take part of it into the same buffer.
        If readA Is Nothing OrElse readA.IsCompleted Then readA = networkStreamA.BeginRead(buffera, 0, buffera.Length, AddressOf networkacallback, networkStreamA)
        delay_done = False
        ' First tick after 10 ms, then every 100 ms: ticks at about 10, 110 and 210 ms bring
        ' delayCounts to 3, so a silent device ends the wait after roughly 210 ms.
        delay_timer = New System.Threading.Timer(AddressOf Me.DelayTimer1, delay_state, _
                                10, 100)


        delayCounts = 0
        Do
            Application.DoEvents()
        Loop Until delayCounts > 2 Or delay_done Or tcpReadResponseEnd

        ' Stopping the timer before disposing it keeps further ticks from raising delayCounts
        ' after the wait has ended.
        delay_timer.Change(Threading.Timeout.Infinite, _
                                Threading.Timeout.Infinite)
        delay_timer.Dispose()
        ' Text arriving after this point is appended to the builder but not returned, and the next
        ' read call clears it.
        strReadResponse = sbTcpResonse.ToString
        TextBox1.Text = strReadResponse

        Return strReadResponse

    End Function
    ''' <summary>
    ''' Runs on a thread-pool thread once per tick. Passing 100 ticks takes about 10 seconds, so
    ''' while clientRead is waiting only the count above 2 matters.
    ''' </summary>
    Sub DelayTimer1(ByVal state As Object)

        delayCounts = delayCounts + 1
        If delayCounts > 100 Then
            delay_timer.Change(Threading.Timeout.Infinite, _
                    Threading.Timeout.Infinite)
            delay_done = True
            ' Signals the same event that the B-side code uses.
            networkbmanualresetevent.Set()

        End If


    End Sub
    ''' <summary>
    ''' Completes one read on stream A: it appends the bytes as ASCII, decides whether the reply is
    ''' finished and, if not, posts the next read into buffera.
    ''' </summary>
    Sub networkacallback(ByVal ar As IAsyncResult)
        acount = acount + 1

        Dim bytesRead As Integer
        Dim readStream As NetworkStream = CType(ar.AsyncState, NetworkStream)
        ' EndRead returns 0 when the peer has closed the stream, which takes the last branch
        ' below.
        bytesRead = readStream.EndRead(ar)
        If (bytesRead > 0) Then
            sbTcpResonse.Append(System.Text.Encoding.ASCII.GetString(buffera, 0, bytesRead))
            ' With ReadMaxChar 30, as Button2 passes, the read ends once the text reaches 31
            ' characters; this branch neither signals the event nor resets acount.
            If sbTcpResonse.Length > pubReadMaxChar Then
                tcpReadResponseMsg = "MaxCharsReceived"
                tcpReadResponseEnd = True
            Else
                If sbTcpResonse.Length > 0 Then
                    ' A carriage return (13) as the last character ends the read. Anything else
                    ' queues another read into the same buffer while clientRead still waits.
                    If Asc(sbTcpResonse(sbTcpResonse.Length - 1)) <> 13 Then
                        ' After more than 100 callbacks without a terminator, the buffer is
                        ' replaced with "NO READ", waiters are signalled and no read is queued.
                        If acount > 100 Then
                            ' Later reads into this array take at most 7 bytes, because BeginRead
                            ' uses buffera.Length.
                            buffera = System.Text.Encoding.ASCII.GetBytes("NO READ")
                            networkamanualresetevent.Set()
                            acount = 0
                        ElseIf delayCounts <= 2 And Not delay_done Then
                            ' A new read is posted only while clientRead is still waiting, so no
                            ' read is queued after its wait has ended.
                            readA = networkStreamA.BeginRead(buffera, 0, buffera.Length, AddressOf networkacallback, readStream)
                        End If
                    Else
                        networkamanualresetevent.Set()
                        acount = 0
                        tcpReadResponseMsg = "Good"
                        tcpReadResponseEnd = True
                    End If
                End If
            End If
        Else
            networkamanualresetevent.Set()
            acount = 0
        End If

    End Sub


    ''' <summary>
    ''' Sends the first quan bytes of SendBytes2 to udpClient's connected remote end; returns -1
    ''' when Send returns and 0 after an exception.
    ''' </summary>
    Public Function clientSendData(ByVal SendBytes2 As Byte(), _
                               ByVal quan As Short) As Short

        Dim clientsendcount As Short

        Try
            clientsendcount = 0
            clientsendcount = udpClient.Send(SendBytes2, quan)
            clientSendData = -1
        Catch ex As Exception
            MsgBox("udp/ip connection not made, check nework conection")
            clientSendData = 0
        Finally
        End Try

    End Function


    ''' <summary>
    ''' Builds a 12-byte request header with a rising transaction number and writes it to
    ''' networkStreamA.
    ''' </summary>
    Public Sub clientSend(ByVal sendtxt As String)
        Dim SendBytes(12) As Byte
        If networkStreamA.CanWrite And networkStreamA.CanRead Then
            'Do a simple write.
            If transactionId < 65000 Then
                transactionId += 1
            Else
                transactionId = 1
            End If
            ' The transaction counter is split high byte first. For example, transactionId = 300 gives
            ' bytes 1 and 44. It runs from 1 to 65000 and then wraps back to 1.
            SendBytes(0) = transactionId >> 8
            SendBytes(1) = transactionId And &HFF
            SendBytes(2) = 0
            SendBytes(3) = 0
            SendBytes(4) = 0
            ' Bytes 4 and 5 hold 6, which equals the count of bytes that follow them, indices 6 to
            ' 11.
            SendBytes(5) = 6
            SendBytes(6) = 0
            SendBytes(7) = 3
            SendBytes(8) = &H10
            SendBytes(9) = 1
            SendBytes(10) = 0
            SendBytes(11) = 1
            networkStreamA.Write(SendBytes, 0, 12)
            Dim bytes As [Byte]()
            bytes = System.Text.Encoding.ASCII.GetBytes(sendtxt)

        Else
            If Not networkStreamA.CanRead Then
                MsgBox("cannot not write data to this stream", MsgBoxStyle.OkOnly)
            Else
                If Not networkStreamA.CanWrite Then
                    MsgBox("cannot read data from this stream", MsgBoxStyle.OkOnly)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes the same 12-byte header as clientSend, with fixed bytes in place of the counter in
    ''' positions 0 and 1, then writes sendtxt as ASCII directly after it.
    ''' </summary>
    Public Sub clientSend2(ByVal sendtxt As String)
        Dim SendBytes(12) As Byte
        If networkStreamA.CanWrite And networkStreamA.CanRead Then
            'Do a simple write.
            SendBytes(0) = &HB
            SendBytes(1) = &HC3
            SendBytes(2) = 0
            SendBytes(3) = 0
            SendBytes(4) = 0
            SendBytes(5) = 6
            SendBytes(6) = 0
            SendBytes(7) = 3
            SendBytes(8) = &H10
            SendBytes(9) = 1
            SendBytes(10) = 0
            SendBytes(11) = 1
            networkStreamA.Write(SendBytes, 0, 12)
            Dim bytes As [Byte]()
            bytes = System.Text.Encoding.ASCII.GetBytes(sendtxt)
            networkStreamA.Write(bytes, 0, bytes.Length)
        Else
            If Not networkStreamA.CanRead Then
                MsgBox("cannot not write data to this stream", MsgBoxStyle.OkOnly)
            Else
                If Not networkStreamA.CanWrite Then
                    MsgBox("cannot read data from this stream", MsgBoxStyle.OkOnly)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets the shared read state the same way clientReadB does and checks udpClientB, but
    ''' neither waits nor reads, and returns an empty string.
    ''' </summary>
    Public Function clientReadSyncB(ByVal strReadEndOfText As String, _
                                ByVal readWaitTime As Integer, _
                                ByVal ReadMaxChar As Short) As String


        Dim delta As TimeSpan
        Dim start As DateTime
        Dim elapsedTime As Double
        Dim strReadResponse As String = ""
        Dim clientAreadquanity As Integer


        pubstrReadEndOfText = strReadEndOfText
        pubreadWaitTime = readWaitTime
        pubReadMaxChar = ReadMaxChar
        clientAreadquanity = udpClientB.Available
        networkStreamB.ReadTimeout = 5000
        Array.Clear(buffera, 0, buffera.Length)

        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        Dim sblength As Short
        sblength = sbTcpResonse.Length
        If sblength > 0 Then
            sbTcpResonse.Remove(0, sblength)
        End If

        If clientAreadquanity > 0 Then
        End If

        Return strReadResponse

    End Function
    ''' <summary>
    ''' The B-stream twin of clientRead, with the same three-tick wait and DelayTimer1B as its
    ''' timer, but the read ends on a different terminator in networkbcallback.
    ''' </summary>
    Public Function clientReadB(ByVal strReadEndOfText As String, _
                                ByVal readWaitTime As Integer, _
                                ByVal ReadMaxChar As Short) As String


        pubstrReadEndOfText = strReadEndOfText
        pubreadWaitTime = readWaitTime
        pubReadMaxChar = ReadMaxChar
        Dim clientAreadquanity As Integer = udpClientB.Available


        Dim strReadResponse As String
        Array.Clear(buffera, 0, buffera.Length)
        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        Dim sblength As Short
        sblength = sbTcpResonse.Length
        If sblength > 0 Then
            sbTcpResonse.Remove(0, sblength)
        End If


        ' Posts a new read only if none is pending on B; buffera is the same buffer the A reads
        ' use.
        If readB Is Nothing OrElse readB.IsCompleted Then readB = networkStreamB.BeginRead(buffera, 0, buffera.Length, AddressOf networkbcallback, networkStreamB)
        delay_done = False
        delay_timerB = New System.Threading.Timer(AddressOf Me.DelayTimer1B, delay_state, _
                                10, 100)


        delayCounts = 0
        Do
            Application.DoEvents()
        Loop Until delayCounts > 2 Or delay_done Or tcpReadResponseEnd

        delay_timerB.Change(Threading.Timeout.Infinite, _
                                Threading.Timeout.Infinite)
        delay_timerB.Dispose()
        strReadResponse = sbTcpResonse.ToString
        TextBox1.Text = strReadResponse

        Return strReadResponse

    End Function
    ''' <summary>
    ''' Counts ticks for clientReadB in the shared delayCounts and behaves the same way as
    ''' DelayTimer1.
    ''' </summary>
    Sub DelayTimer1B(ByVal state As Object)

        delayCounts = delayCounts + 1
        If delayCounts > 100 Then
            delay_timerB.Change(Threading.Timeout.Infinite, _
                    Threading.Timeout.Infinite)
            delay_done = True

            networkbmanualresetevent.Set()
        End If

    End Sub
    ''' <summary>
    ''' Completes one read on stream B. It matches networkacallback except for the end check, which
    ''' needs at least two characters.
    ''' </summary>
    Sub networkbcallback(ByVal ar As IAsyncResult)
        acount = acount + 1
        Dim bytesRead As Integer

        Dim readStream As NetworkStream = CType(ar.AsyncState, NetworkStream)
        bytesRead = readStream.EndRead(ar)
        If (bytesRead > 0) Then
            sbTcpResonse.Append(System.Text.Encoding.ASCII.GetString(buffera, 0, bytesRead))
            If sbTcpResonse.Length > pubReadMaxChar Then
                tcpReadResponseMsg = "MaxCharsReceived"
                tcpReadResponseEnd = True
            Else
                If sbTcpResonse.Length > 1 Then
                    ' The reply is complete only when its last two characters are 10 followed by
                    ' 13, in that order; text ending in 13 then 10 keeps reading.
                    If Not (Asc(sbTcpResonse(sbTcpResonse.Length - 2)) = 10 And Asc(sbTcpResonse(sbTcpResonse.Length - 1)) = 13) Then
                        readStream.ReadTimeout = 5000
                        If acount > 100 Then
                            buffera = System.Text.Encoding.ASCII.GetBytes("NO READ")
                            networkbmanualresetevent.Set()
                            acount = 0
                        ElseIf delayCounts <= 2 And Not delay_done Then
                            readB = networkStreamB.BeginRead(buffera, 0, buffera.Length, AddressOf networkbcallback, readStream)
                        End If
                    Else
                        networkbmanualresetevent.Set()
                        acount = 0
                        tcpReadResponseMsg = "Good"
                        tcpReadResponseEnd = True
                    End If
                End If
            End If
        Else
            networkbmanualresetevent.Set()
            acount = 0
        End If

    End Sub

    ''' <summary>
    ''' Writes sendtxt as ASCII to networkStreamB with no header and no terminator added.
    ''' </summary>
    Public Sub clientSendB(ByVal sendtxt As String)
        If networkStreamB.CanWrite And networkStreamB.CanRead Then
            'Do a simple write.
            Dim bytes As [Byte]()
            bytes = System.Text.Encoding.ASCII.GetBytes(sendtxt)
            networkStreamB.Write(bytes, 0, bytes.Length)
        Else
            If Not networkStreamB.CanRead Then
                MsgBox("cannot not write data to this B stream", MsgBoxStyle.OkOnly)
            Else
                If Not networkStreamB.CanWrite Then
                    MsgBox("cannot read data from this B stream", MsgBoxStyle.OkOnly)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes a header on stream A, then polls the UDP client for up to about 5 seconds and shows
    ''' the result.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        clientSend("stuffa")
        Dim a As String = clientReadSync(vbCrLf, 500, 10)
        TextBox1.Text = a


    End Sub

    Private Sub connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles connect.Click
        ' Sets up udpClient, which all UDP sends and polls use.
        clientConnect("192.168.0.113", 502)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button4.Click
        clientClose()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim a As String = clientReadSync(vbCrLf, 500, 10)
        TextBox1.Text = a
    End Sub



    ''' <summary>
    ''' Runs one clientRead with a carriage return as terminator and a 30-character cap.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim a As String
        Dim count As Integer
        a = clientRead(vbCr, 500, 30)
        ' a is not reassigned inside the loop, so the loop either ends at once when the reply
        ' exceeds 15 characters or pumps events 1,000,001 times.
        For count = 0 To 1000000
            If Len(a) > 15 Then
                Exit For
            End If
            Application.DoEvents()
        Next

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        clientSend2("stuffa")
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Connects udpClientA, not udpClient, so the UDP send and read methods do not use this
        ' connection.
        udpClientA.Connect("192.168.0.113", 502)
    End Sub
    ''' <summary>
    ''' Starts at 0, so the first clientSend sends transaction number 1.
    ''' </summary>
    Dim transactionId As Integer
    ''' <summary>
    ''' Counts this button's clicks and shows the count in TextBox2; nothing else in the form reads
    ''' it.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        clickCount = clickCount + 1

        TextBox2.Text = clickCount
    End Sub
    Dim clickCount As Integer
End Class
