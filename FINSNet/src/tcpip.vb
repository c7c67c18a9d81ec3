' Talks to remote devices over two TCP connections from a form: connection A carries Modbus TCP
' frames, and connection B carries plain ASCII text. clientConnect opens A. clientSend then writes
' a read-holding-register request, and clientReadSync or clientReadSyncMod poll Available while
' pumping UI messages, then decode the register word from the reply. clientRead and clientReadB
' instead post an asynchronous read; its callback appends each chunk to sbTcpResonse and posts the
' next read, while a System.Threading.Timer counts 100 ms ticks to bound the wait. The UI thread,
' the timer thread and the I/O callbacks share buffera, sbTcpResonse, delayCounts, acount and the
' end flags, so each reader clears them before it starts.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Threading

Public Class tcpip
    Dim tcpClientA As New System.Net.Sockets.TcpClient()
    Dim networkStreamA As NetworkStream
    Dim tcpClientB As New System.Net.Sockets.TcpClient()
    Dim networkStreamB As NetworkStream
    ''' <summary>
    ''' The reads last posted on each stream, so that a call finds the one still waiting.
    ''' </summary>
    Dim readA, readB As IAsyncResult
    ''' <summary>
    ''' Counts chunks in the current callback chain and is shared by both callbacks; a chain gives
    ''' up after more than 100 chunks, and each path that ends a chain sets it back to 0.
    ''' </summary>
    Dim acount As Integer = 0
    ''' <summary>
    ''' Receive buffer of 19025 bytes (the bound is the last index) that both asynchronous read
    ''' chains fill; the readers clear it before each read.
    ''' </summary>
    Public buffera As Byte() = New Byte(19024) {}
    ''' <summary>
    ''' Text gathered by the callbacks; each reader empties it first, and the asynchronous readers
    ''' return its contents.
    ''' </summary>
    Public sbTcpResonse As New StringBuilder
    Public tcpReadResponseMsg As String = ""
    ''' <summary>
    ''' Set True by a callback when a reply ends or grows too long; clientRead and clientReadB stop
    ''' waiting on it.
    ''' </summary>
    Public tcpReadResponseEnd As Boolean = False
    Private pubstrReadEndOfText As String = ""
    Private pubreadWaitTime As Integer
    ''' <summary>
    ''' Length limit for the callbacks: text longer than this ends the read with tcpReadResponseMsg
    ''' set to "MaxCharsReceived".
    ''' </summary>
    Private pubReadMaxChar As Int16
    Public delay_timer As System.Threading.Timer
    Public delay_timerB As System.Threading.Timer
    Public delay_state As Object
    Public delay_done As Boolean = False
    Public bcount As Integer = 0
    ''' <summary>
    ''' Ticks counted by DelayTimer1 or DelayTimer1B on the timer thread; the asynchronous readers
    ''' stop waiting once it passes 2, and the callbacks then post no further read.
    ''' </summary>
    Public delayCounts As Integer
    ''' <summary>
    ''' Set by networkacallback when its chain ends, whether on CR, a closed stream or too many
    ''' chunks; networkbmanualresetevent is set by networkbcallback and by either delay timer.
    ''' </summary>
    Public networkamanualresetevent As New System.Threading.ManualResetEvent(False)
    Public networkbmanualresetevent As New System.Threading.ManualResetEvent(False)
    Private Sub tcpip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub
    ''' <summary>
    ''' Resolves the host through DNS and tries its addresses in order, returning the first socket
    ''' that reports Connected, or Nothing if none does, for example when the address list is empty.
    ''' </summary>
    Private Shared Function ConnectSocket(ByVal server As String, ByVal port As Int32) As System.Net.Sockets.Socket
        ' Purpose: This method creates a socket connection to the 
        ' specified server and port.
        ' Returns: Socket connected to server.
        ' Get host related information.
        ' Start of socket connection code.
        Dim s As Socket = Nothing
        Dim iphe As IPHostEntry = Nothing
        iphe = Dns.GetHostEntry(server)
        ' Loop through the AddressList to obtain the supported
        ' AddressFamily. This is to avoid an exception that
        ' occurs when the host IP Address is not compatible
        ' with the address family (typical in the IPv6 case).
        Dim ipe As IPEndPoint
        Dim tmps As Socket
        Dim ipa As IPAddress
        For Each ipa In iphe.AddressList
            ipe = New IPEndPoint(ipa, port)
            tmps = New Socket(ipe.AddressFamily, _
                SocketType.Stream, ProtocolType.Tcp)
            tmps.Connect(ipe)

            If tmps.Connected Then
                s = tmps
                Exit For
            End If
        Next ipa
        Return s
    End Function     ' ConnectSocket 

    Private Shared Function SocketSendReceive(ByVal server As String, _
            ByVal port As Int32) As String
        ' Purpose: This method requests the home page contents (default
        ' page) from the HTTP server located on server:port and returns
        ' it as a string.
        Dim request As String = _
            "GET / HTTP/1.1" + ControlChars.CrLf + _
            "Host: " + server + ControlChars.CrLf + _
            "Connection: Close" + ControlChars.CrLf + _
            ControlChars.CrLf
        Dim bytesSent As [Byte]() = Encoding.ASCII.GetBytes(request)
        ' Replies are taken in chunks of 256 bytes, the array's bound being 255.
        Dim bytesReceived As [Byte]() = New [Byte](255) {}
        ' Create a socket connection with the specified server and port.
        Dim s As Socket = ConnectSocket(server, port)
        If s Is Nothing Then
            Return ("Connection failed")
        End If
        ' Send request to the server.
        s.Send(bytesSent, bytesSent.Length, 0)
        ' Receive the server home page content.

        Dim bytes As Int32
        Dim page As [String] = "Default HTML page on " + server + _
            ":" + ControlChars.CrLf

        ' The following will block until te page is transmitted.
        Do
            ' Connection: Close makes the server close once the page is sent, so Receive then
            ' returns 0 and the loop ends; each pass appends the chunk decoded as ASCII.
            bytes = s.Receive(bytesReceived, bytesReceived.Length, 0)
            page = page + Encoding.ASCII.GetString(bytesReceived, _
                0, bytes)
        Loop While bytes > 0
        Return page
    End Function 'SocketSendReceive


    Public Sub clientConnect(ByVal ipAddress As String, ByVal port As Integer)
        Try
            ' A TcpClient cannot be reconnected after Close, so each connect closes the one before and
            ' builds a new one.
            tcpClientA.Close()
            tcpClientA = New System.Net.Sockets.TcpClient()
            tcpClientA.Connect(ipAddress, port)
            ' The stream is kept in networkStreamA for every later send and read on A.
            networkStreamA = tcpClientA.GetStream()
        Catch ex As Exception
            ' If Connect throws, networkStreamA still refers to the earlier connection's stream,
            ' if there was one.
            MsgBox("tcp/ip connection not made, check nework conection")
        Finally
        End Try
    End Sub
    Public Sub clientClose()
        Try
            ' Closes the stream before its client; a later clientConnect builds a fresh client, so
            ' the form can reconnect after this.
            networkStreamA.Close()
            tcpClientA.Close()
        Catch ex As Exception
            MsgBox("tcp/ip connection close not made, check nework conection")
        Finally
        End Try
    End Sub
    Public Function clientReceiveSync() As String

    End Function


    '''''''''''''''''''''''''''''''''''''
    Public Function clientReadSyncMod(ByRef byts() As Byte, ByRef quan As Short) As String
        Dim quanItems As Integer
        Dim readString As String = ""
        Dim mchar As Int16
        ' The 500 ms timeout bounds the blocking Read below, which runs only after Available has
        ' reported bytes.
        networkStreamA.ReadTimeout = 500
        quanItems = tcpClientA.Available
        Dim startDelay As DateTime
        Dim delayTime As TimeSpan
        Dim delayMilliSec As Double
        Array.Clear(buffera, 0, buffera.Length)
        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        mchar = sbTcpResonse.Length
        If mchar > 0 Then
            sbTcpResonse.Remove(0, mchar)
        End If
        startDelay = Now
        Do
            delayTime = Now - startDelay
            delayMilliSec = delayTime.TotalMilliseconds
            ' A clock set backwards makes the elapsed time negative; the wait then restarts from
            ' the new time instead of running on.
            If delayMilliSec < -1 Then
                startDelay = Now
                delayMilliSec = 0
            End If
            ' The loop leaves once more than 3 bytes wait or 110 ms pass. For example, 2 bytes
            ' present at 111 ms still end it, and those 2 are read below.
            quanItems = tcpClientA.Available
            Application.DoEvents()
        Loop Until delayMilliSec > 110 Or quanItems > 3
        If quanItems > 0 Then
            ' Read asks for the count taken when the loop ended; quan reports that count, not the
            ' number Read returned.
            networkStreamA.Read(byts, 0, quanItems)
            quan = quanItems
            ' Same register layout as in clientReadSync; byts must hold at least quanItems bytes.
            ' Example: 9 = 0 and 10 = 7 give "7". A reply too short to hold them gives "".
            If quanItems > 10 Then readString = (byts(9) * 256) + byts(10)
        End If
        Return readString
    End Function
    '''''''''''''''''''''''''''''''''''

    Public Function clientReadSync(ByVal strReadEndOfText As String, ByVal readWaitTime As Integer, ByVal ReadMaxChar As Int16) As String
        Dim quanItems As Integer
        Dim bytes() As Byte = Nothing
        Dim readString As String = ""
        Dim mchar As Int16
        ' This timeout and the 5110 ms poll limit below give a reply about five seconds to start
        ' arriving.
        networkStreamA.ReadTimeout = 5000
        pubstrReadEndOfText = strReadEndOfText
        pubreadWaitTime = readWaitTime
        pubReadMaxChar = ReadMaxChar
        quanItems = tcpClientA.Available
        Array.Clear(buffera, 0, buffera.Length)
        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        mchar = sbTcpResonse.Length
        If mchar > 0 Then
            sbTcpResonse.Remove(0, mchar)
        End If
        ' The array is fresh and one byte longer than ReceiveBufferSize, so positions past the
        ' bytes read stay 0: a 5-byte reply gives (0 * 256) + 0 = "0".
        bytes = New Byte(tcpClientA.ReceiveBufferSize) {}
        Dim startDelay As DateTime
        Dim delayTime As TimeSpan
        Dim delayMilliSec As Double
        startDelay = Now
        Do
            delayTime = Now - startDelay
            delayMilliSec = delayTime.TotalMilliseconds
            If delayMilliSec < -1 Then
                startDelay = Now
                delayMilliSec = 0
            End If
            ' Same poll as in clientReadSyncMod, but with a 5110 ms limit.
            quanItems = tcpClientA.Available
            Application.DoEvents()
        Loop Until delayMilliSec > 5110 Or quanItems > 3
        '
        If quanItems > 0 Then
            networkStreamA.Read(bytes, 0, quanItems)
            ' In a Modbus TCP reply, bytes 0 to 6 are the header, 7 is the function and 8 the byte
            ' count. Example: byte 9 = 1 and byte 10 = 44 give 1 * 256 + 44 = 300, returned as
            ' "300".
            readString = (bytes(9) * 256) + bytes(10) 'MODBusTCP NO CR LF USED - THIS SAYS WHERE IN ARRAY TO FIND THE 2 SERI BYTES
        End If

        Return readString
    End Function
    ''''''''''''''''''''''''''''''''''''
    Public Function clientRead(ByVal strReadEndOfText As String, ByVal readWaitTime As Integer, ByVal ReadMaxChar As Int16) As String
        ' Stores the limits for networkacallback, which reads pubReadMaxChar, then resets the
        ' shared state that the callback writes.
        pubstrReadEndOfText = strReadEndOfText
        pubreadWaitTime = readWaitTime
        pubReadMaxChar = ReadMaxChar
        Dim quanItems As Integer = tcpClientA.Available
        Dim mchar As Int16
        Array.Clear(buffera, 0, buffera.Length)
        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        mchar = sbTcpResonse.Length
        If mchar > 0 Then
            sbTcpResonse.Remove(0, mchar)
        End If
        ' A read that an earlier call left waiting takes this call's reply; a second read beside it
        ' would take part of it into the same buffer.
        If readA Is Nothing OrElse readA.IsCompleted Then readA = networkStreamA.BeginRead(buffera, 0, buffera.Length, AddressOf networkacallback, networkStreamA)
        delay_done = False
        ' The first tick comes after 10 ms and the rest every 100 ms, so delayCounts passes 2 on
        ' the third tick, about 210 ms in: the longest this call waits.
        delay_timer = New System.Threading.Timer(AddressOf DelayTimer1, delay_state, 10, 100)
        delayCounts = 0
        ' Pumps UI messages until the third tick, delay_done or the callback's end flag. Whatever
        ' the callback has appended by then is returned, so a slower reply comes back partial.
        Do
            Application.DoEvents()
        Loop Until delayCounts > 2 Or delay_done = True Or tcpReadResponseEnd = True
        ' Each call makes its own timer, so it is stopped and disposed here before the text is
        ' read.
        delay_timer.Change(Timeout.Infinite, Timeout.Infinite)
        delay_timer.Dispose()
        Dim readString As String = sbTcpResonse.ToString
        ' Also shows the reply in TextBox1, which ties this method to the form's UI thread.
        TextBox1.Text = readString
        Return readString
    End Function
    ''' <summary>
    ''' Runs on a thread-pool thread at each tick; after more than 100 ticks it stops its own timer
    ''' and sets delay_done and networkbmanualresetevent.
    ''' </summary>
    Public Sub DelayTimer1(ByVal state As Object)
        delayCounts = delayCounts + 1
        If delayCounts > 100 Then
            delay_timer.Change(Timeout.Infinite, Timeout.Infinite)
            delay_done = True
            networkbmanualresetevent.Set()
        End If
    End Sub

    ''' <summary>
    ''' Runs on an I/O thread. Each call appends its chunk and posts the next read until the text
    ''' ends in CR (13), exceeds pubReadMaxChar, the stream closes, 100 chunks have been read, or
    ''' clientRead has stopped waiting.
    ''' </summary>
    Sub networkacallback(ByVal ar As IAsyncResult)
        acount = acount + 1
        ' Retrieve the socket from the state object.
        Dim readStream As Net.Sockets.NetworkStream = DirectCast(ar.AsyncState, Net.Sockets.NetworkStream)
        ' Read the remote device.
        Dim readCount As Integer
        ' A stream closed while the read waited ends it as a closed connection does.
        Try
            readCount = readStream.EndRead(ar)
        Catch ex As Exception
        End Try
        ' A count of 0, whether from a closed stream or a failed EndRead, takes the Else branch
        ' and ends the chain.
        If readCount > 0 Then
            sbTcpResonse.Append(Encoding.ASCII.GetString(buffera, 0, readCount))
            ' Tested before the CR check, so a reply over the limit ends as "MaxCharsReceived"
            ' even when it ends in CR.
            If sbTcpResonse.Length > pubReadMaxChar Then
                tcpReadResponseMsg = "MaxCharsReceived"
                tcpReadResponseEnd = True
                Exit Sub
            End If
            If sbTcpResonse.Length > 0 Then
                ' Only the last character of all the text so far is tested, so "OK" followed by a
                ' CR that arrives in a later chunk ends the read on that chunk.
                If Asc(sbTcpResonse(sbTcpResonse.Length - 1)) <> 13 Then
                    If acount > 100 Then
                        ' Replaces buffera with the 7 ASCII bytes of "NO READ", so later reads
                        ' into buffera take at most 7 bytes per chunk.
                        buffera = System.Text.Encoding.ASCII.GetBytes("NO READ")
                        networkamanualresetevent.Set()
                        acount = 0
                        Exit Sub
                    End If
                    ' The same test as clientRead's wait: once it is over, a late part of a reply
                    ' posts no read to take the next call's reply.
                    If delayCounts <= 2 And Not delay_done Then readA = Me.networkStreamA.BeginRead(buffera, 0, buffera.Length, AddressOf networkacallback, readStream)
                Else
                    networkamanualresetevent.Set()
                    acount = 0
                    tcpReadResponseMsg = "Good"
                    tcpReadResponseEnd = True
                    Exit Sub
                End If
            End If
        Else
            networkamanualresetevent.Set()
            acount = 0
        End If
    End Sub
    '''''''''''''''''''''
    Public Sub clientSendData(ByVal SendBytes2() As Byte, ByVal quan As Int16)
        ' Writes the first quan bytes of SendBytes2 as given, with no framing added.
        If networkStreamA.CanWrite = True And networkStreamA.CanRead = True Then
            networkStreamA.Write(SendBytes2, 0, quan)
        Else
            If networkStreamA.CanRead = False Then
                MsgBox("cannot not write data to this stream")
            ElseIf networkStreamA.CanWrite = False Then
                MsgBox("cannot read data from this stream")
            End If
        End If
    End Sub
    Dim transactionId As Integer
    Public Sub clientSend(ByVal sendtxt As String)
        Dim SendBytes(12) As Byte
        If networkStreamA.CanWrite = True And networkStreamA.CanRead = True Then
            ' send bytes
            If transactionId < 65000 Then
                transactionId = transactionId + 1
            Else
                transactionId = 1
            End If
            ' Transaction id, high byte first. Example: transactionId = 300 gives 300 >> 8 = 1 and
            ' 300 And 255 = 44. transactionId stays within 1..65000, so the high byte is at most 253.
            SendBytes(0) = transactionId >> 8
            SendBytes(1) = transactionId And &HFF

            ' Protocol id 0, then length 6 counting the six bytes that follow: unit id 0, function
            ' code 3, start address 16 * 256 + 1 = 4097, and quantity 1.
            SendBytes(2) = 0
            SendBytes(3) = 0
            SendBytes(4) = 0
            SendBytes(5) = 6
            SendBytes(6) = 0
            SendBytes(7) = 3
            SendBytes(8) = 16
            SendBytes(9) = 1
            SendBytes(10) = 0
            SendBytes(11) = 1
            ' The array's bound of 12 gives 13 bytes, of which only the first 12 are sent.
            networkStreamA.Write(SendBytes, 0, 12)
            Dim sendtbytes() As Byte = Encoding.ASCII.GetBytes(sendtxt)

        Else
            If networkStreamA.CanRead = False Then
                MsgBox("cannot not write data to this stream")
            ElseIf networkStreamA.CanWrite = False Then
                MsgBox("cannot read data from this stream")
            End If
        End If
    End Sub
    Public Sub clientSend2(ByVal sendtxt As String)
        Dim SendBytes(12) As Byte
        If networkStreamA.CanWrite = True And networkStreamA.CanRead = True Then

            ' send bytes
            SendBytes(0) = 11
            ' Same frame as clientSend but with a fixed transaction id, 11 * 256 + 195 = 3011; the
            ' text's ASCII bytes follow in a second write.
            SendBytes(1) = 195
            SendBytes(2) = 0
            SendBytes(3) = 0
            SendBytes(4) = 0
            SendBytes(5) = 6
            SendBytes(6) = 0
            SendBytes(7) = 3
            SendBytes(8) = 16
            SendBytes(9) = 1
            SendBytes(10) = 0
            SendBytes(11) = 1
            networkStreamA.Write(SendBytes, 0, 12)
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(sendtxt)
            networkStreamA.Write(bytes, 0, bytes.Length)
        Else
            If networkStreamA.CanRead = False Then
                MsgBox("cannot not write data to this stream")
            ElseIf networkStreamA.CanWrite = False Then
                MsgBox("cannot read data from this stream")
            End If
        End If
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function clientReadSyncB(ByVal strReadEndOfText As String, ByVal readWaitTime As Integer, ByVal ReadMaxChar As Int16) As String

        Dim quanItems As Integer
        Dim bytes() As Byte = Nothing
        Dim readString As String = ""
        Dim mchar As Int16
        pubstrReadEndOfText = strReadEndOfText
        pubreadWaitTime = readWaitTime
        pubReadMaxChar = ReadMaxChar
        ' Reads only what has already arrived on B, without waiting: Available is read once, and
        ' with nothing waiting the method returns "".
        quanItems = tcpClientB.Available
        networkStreamB.ReadTimeout = 5000
        Array.Clear(buffera, 0, buffera.Length)
        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        mchar = sbTcpResonse.Length
        If mchar > 0 Then
            sbTcpResonse.Remove(0, mchar)
        End If
        bytes = New Byte(tcpClientB.ReceiveBufferSize) {}
        If quanItems > 0 Then
            networkStreamB.Read(bytes, 0, quanItems)
            ' Decoded as ASCII, so a reply that arrives in pieces comes back over several calls.
            readString = System.Text.Encoding.ASCII.GetString(bytes, 0, quanItems)
        End If
        Return readString
    End Function
    ''' <summary>
    ''' Works as clientRead does, but on stream B, where networkbcallback ends a reply on LF
    ''' followed by CR rather than on CR alone.
    ''' </summary>
    Public Function clientReadB(ByVal strReadEndOfText As String, ByVal readWaitTime As Integer, ByVal ReadMaxChar As Int16) As String
        pubstrReadEndOfText = strReadEndOfText
        pubreadWaitTime = readWaitTime
        pubReadMaxChar = ReadMaxChar
        Dim quanItems As Integer = tcpClientB.Available
        Dim mchar As Int16
        Array.Clear(buffera, 0, buffera.Length)
        tcpReadResponseEnd = False
        delay_done = False
        delayCounts = 0
        mchar = sbTcpResonse.Length
        If mchar > 0 Then
            sbTcpResonse.Remove(0, mchar)
        End If
        ' As in clientRead, a read still pending from an earlier call is reused rather than a
        ' second one posted.
        If readB Is Nothing OrElse readB.IsCompleted Then readB = networkStreamB.BeginRead(buffera, 0, buffera.Length, AddressOf networkbcallback, networkStreamB)
        delay_done = False
        delay_timerB = New System.Threading.Timer(AddressOf DelayTimer1B, delay_state, 10, 100)
        delayCounts = 0
        Do
            Application.DoEvents()
        Loop Until delayCounts > 2 Or delay_done = True Or tcpReadResponseEnd = True
        delay_timerB.Change(Timeout.Infinite, Timeout.Infinite)
        delay_timerB.Dispose()
        Dim readString As String = sbTcpResonse.ToString
        TextBox1.Text = readString
        Return readString
    End Function
    ''' <summary>
    ''' Same tick counting as DelayTimer1, but it stops delay_timerB.
    ''' </summary>
    Public Sub DelayTimer1B(ByVal state As Object)
        delayCounts = delayCounts + 1
        If delayCounts > 100 Then
            delay_timerB.Change(Timeout.Infinite, Timeout.Infinite)
            delay_done = True
            networkbmanualresetevent.Set()
        End If
    End Sub

    Sub networkbcallback(ByVal ar As IAsyncResult)
        acount = acount + 1
        ' Retrieve the socket from the state object.
        Dim readStream As Net.Sockets.NetworkStream = DirectCast(ar.AsyncState, Net.Sockets.NetworkStream)
        ' Read the remote device.
        Dim readCount As Integer
        readCount = readStream.EndRead(ar)
        If readCount > 0 Then
            sbTcpResonse.Append(Encoding.ASCII.GetString(buffera, 0, readCount))
            If sbTcpResonse.Length > pubReadMaxChar Then
                tcpReadResponseMsg = "MaxCharsReceived"
                tcpReadResponseEnd = True
                Exit Sub
            End If
            If sbTcpResonse.Length > 1 Then
                ' The check needs at least two characters and ends the read only when the last two
                ' are LF then CR, in that order: "OK" + LF + CR ends it, while "OK" + CR + LF
                ' keeps reading. With exactly one character in total, no read is posted, so
                ' clientReadB waits out its ticks.
                If Not (Asc(sbTcpResonse(sbTcpResonse.Length - 2)) = 10 And Asc(sbTcpResonse(sbTcpResonse.Length - 1)) = 13) Then
                    readStream.ReadTimeout = 5000
                    If acount > 100 Then
                        buffera = System.Text.Encoding.ASCII.GetBytes("NO READ")
                        networkbmanualresetevent.Set()
                        acount = 0
                        Exit Sub
                    End If
                    ' Same guard as in networkacallback: once clientReadB has stopped waiting, a
                    ' late chunk posts no read that would take the next reply.
                    If delayCounts <= 2 And Not delay_done Then readB = Me.networkStreamB.BeginRead(buffera, 0, buffera.Length, AddressOf networkbcallback, readStream)
                Else
                    networkbmanualresetevent.Set()
                    acount = 0
                    tcpReadResponseMsg = "Good"
                    tcpReadResponseEnd = True
                    Exit Sub
                End If
            End If
        Else
            networkbmanualresetevent.Set()
            acount = 0
        End If
    End Sub
    '''''''''''''''''''''''''''''''
    Public Sub clientSendB(ByVal sendtxt As String)
        ' Sends the text as raw ASCII bytes, with no header or terminator added.
        If networkStreamB.CanWrite = True And networkStreamB.CanRead = True Then
            ' send bytes
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(sendtxt)
            networkStreamB.Write(bytes, 0, bytes.Length)
        Else
            If networkStreamB.CanRead = False Then
                MsgBox("cannot not write data to this B stream")
            ElseIf networkStreamB.CanWrite = False Then
                MsgBox("cannot read data from this B stream")
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Sends one register request on A, then shows the decoded register value.
        clientSend("stuffa")
        Dim response As String = clientReadSync(vbCrLf, 500, 10)
        TextBox1.Text = response

    End Sub

    Private Sub connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles connect.Click
        ' The address comes from the tcpipAddress app setting, with a built-in default when the
        ' setting is missing; 502 is the registered Modbus TCP port.
        clientConnect(If(ConfigurationManager.AppSettings("tcpipAddress"), "192.168.0.113"), 502)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button4.Click
        clientClose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Reads without sending first, so it shows a reply that was already requested or that
        ' arrives unprompted.
        Dim response As String = clientReadSync(vbCrLf, 500, 10)
        TextBox1.Text = response
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim xcount As Integer
        ' response is fixed once clientRead returns, so the loop either leaves at once for a reply
        ' over 15 characters or pumps messages 1,000,001 times.
        Dim response As String = clientRead(vbCr, 500, 30)
        For xcount = 0 To 1000000
            If Len(response) > 15 Then
                Exit Sub
            End If
            Application.DoEvents()
        Next xcount
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Sends the fixed-id frame followed by the text.
        clientSend2("stuffa")
    End Sub
    Dim clickCount As Integer
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Connects the current tcpClientA directly without taking its stream, so networkStreamA is
        ' not updated by this button.
        tcpClientA.Connect(If(ConfigurationManager.AppSettings("tcpipAddress"), "192.168.0.113"), 502)
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Counts clicks and shows the total in TextBox2.
        clickCount = clickCount + 1
        TextBox2.Text = CStr(clickCount)
    End Sub

End Class
