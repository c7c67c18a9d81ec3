''' <summary>
''' The library's Modbus TCP test window against the stand-in device, which holds 300 in register
''' 4097, the one the window asks for.
''' </summary>
Public Class tcpipTests
    Implements IDisposable

    Private ReadOnly window As New FINSNet.tcpip
    Private device As TcpClient

    Public Sub New()
        ' The window's connect buttons take the address from this setting.
        Assert.Equal("127.0.0.1", Configuration.ConfigurationManager.AppSettings("tcpipAddress"))
        StartDevice()
        window.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        window.Close()
        If device IsNot Nothing Then device.Close()
    End Sub

    ''' <summary>
    ''' Connects the window to a device played by the test itself, on a port of its own.
    ''' </summary>
    Private Sub Listen()
        Dim listener As New TcpListener(IPAddress.Loopback, 19602)
        listener.Start()
        window.clientConnect("127.0.0.1", 19602)
        device = listener.AcceptTcpClient()
        device.NoDelay = True
        listener.Stop()
    End Sub

    Private Sub Send(ByVal part As String)
        device.GetStream.Write(Text.Encoding.ASCII.GetBytes(part), 0, part.Length)
        Threading.Thread.Sleep(100)
    End Sub

    <Fact> Public Sub ConnectOldThenButton1ShowsTheRegister()
        Click(window, "connect")
        Click(window, "Button1")
        Assert.Equal("300", Find(window, "TextBox1").Text)
    End Sub

    <Fact> Public Sub Button5ThenButton3ShowsTheRegister()
        Click(window, "connect")
        Click(window, "Button5")
        Click(window, "Button3")
        Assert.Equal("300", Find(window, "TextBox1").Text)
    End Sub

    <Fact> Public Sub Button5SendsTheTextAfterTheFrame()
        Listen()
        Click(window, "Button5")
        Dim received(17) As Byte
        Dim count As Integer = 0
        device.GetStream.ReadTimeout = 2000
        Do While count < received.Length
            count += device.GetStream.Read(received, count, received.Length - count)
        Loop
        Assert.Equal("stuffa", Text.Encoding.ASCII.GetString(received, 12, 6))
    End Sub

    <Fact> Public Sub ClientReadKeepsOneReadWaitingAndDropsLateReplies()
        Listen()
        Assert.Equal("", window.clientRead(Chr(13), 500, 30))
        ' The read left waiting serves the next call; no second one is posted beside it.
        Threading.Tasks.Task.Delay(50).ContinueWith(Sub(t) Send("A" & Chr(13)))
        Assert.Equal("A" & Chr(13), window.clientRead(Chr(13), 500, 30))
        Send("B" & Chr(13))
        Assert.Equal("B" & Chr(13), window.clientRead(Chr(13), 500, 30))
        ' A late part of a reply, after the call gave up, posts no more reads to take the next one.
        Assert.Equal("", window.clientRead(Chr(13), 500, 30))
        Send("late")
        Send("C" & Chr(13))
        Assert.Equal("C" & Chr(13), window.clientRead(Chr(13), 500, 30))
    End Sub

    <Fact> Public Sub ClientReadGivesUpAfterAHundredPartsWithoutMixingUpTheNext()
        Listen()
        Dim sender As New Threading.Thread(
            Sub()
                For i As Integer = 1 To 300
                    device.GetStream.Write(New Byte() {Asc("a")}, 0, 1)
                    Threading.Thread.Sleep(3)
                Next
            End Sub)
        sender.Start()
        Do While sender.IsAlive
            Assert.Matches("^a*$", window.clientRead(Chr(13), 500, 32000))
        Loop
    End Sub

    <Fact> Public Sub CloseClosesTheConnection()
        Click(window, "connect")
        Dim client As TcpClient = GetType(FINSNet.tcpip).GetField("tcpClientA", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(window)
        Assert.True(client.Connected)
        Click(window, "button4")
        Assert.False(client.Connected)
    End Sub
End Class
