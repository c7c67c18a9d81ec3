''' <summary>
''' The program's window against the stand-in controller, as a user works it.
''' </summary>
Public Class CLXread_writeTests
    Implements IDisposable

    Private ReadOnly window As New FINScomNetTst1.CLXread_write
    Private ReadOnly fins As FINScom

    Public Sub New()
        StartController()
        window.Show()
        fins = Find(window, "FinScom1")
        fins.IPaddress = "127.0.0.1"
        fins.TCPport = ControllerPort
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        window.Close()
    End Sub

    Private Function Write(ByVal button As String, ByVal address As String, ByVal value1 As String, ByVal value2 As String, ByVal size As String) As String
        Find(window, "Text1").Text = address
        Find(window, "Text4").Text = value1
        Find(window, "Text5").Text = value2
        Find(window, "TextBox7").Text = size
        Click(window, button)
        Return Find(window, "Label11").Text
    End Function

    ''' <summary>
    ''' Returns the response label and the four read boxes.
    ''' </summary>
    Private Function Read(ByVal button As String, ByVal address As String, ByVal count As String) As String()
        Find(window, "TextBox5").Text = address
        Find(window, "TextBox6").Text = count
        Click(window, button)
        Return New String() {"Label11", "TextBox1", "TextBox2", "TextBox3", "TextBox4"}.Select(Function(name) Find(window, name).Text).ToArray
    End Function

    <Fact> Public Sub ConnectUDP()
        Click(window, "OpenPortBtn")
        Assert.Equal("Good resp", Read("ReadPLCbtn", "W420", "1")(0))
    End Sub

    <Fact> Public Sub WriteThenReadInt()
        Click(window, "OpenPortBtn")
        Assert.Equal("Good resp", Write("WritePLCbtn", "W420", "123", "-56", "2"))
        Assert.Equal({"Good resp", "123", "-56", "0", "0"}, Read("ReadPLCbtn", "W420", "2"))
    End Sub

    <Fact> Public Sub WriteThenReadFloat()
        Click(window, "OpenPortBtn")
        Assert.Equal("Good resp", Write("WriteFloatbtn", "D100", "12.75", "-0.5", "2"))
        Assert.Equal({"Good resp", "12.75", "-0.5", "0", "0"}, Read("ReadFloatbtn", "D100", "2"))
    End Sub

    <Fact> Public Sub WriteThenReadString()
        Click(window, "OpenPortBtn")
        Assert.Equal("Good resp", Write("WriteStrbtn", "H10", "Hello", "", "1"))
        Assert.Equal("Hello", Read("ReadStrBtn", "H10", "3")(1))
    End Sub

    <Fact> Public Sub WriteThenReadBoolean()
        Click(window, "OpenPortBtn")
        Assert.Equal("Good resp", Write("WriteBoolBtn", "CIO5.03", "1", "", "1"))
        Assert.Equal({"Good resp", "True", "False"}, Read("ReadBooleanbtn", "CIO5.03", "2").Take(3))
        Assert.Equal("8", Read("ReadPLCbtn", "CIO5", "1")(1))
    End Sub

    <Fact> Public Sub WriteThenReadDWord()
        Click(window, "OpenPortBtn")
        Assert.Equal("Good resp", Write("WriteDWordBtn", "A20", "70000", "-2", "2"))
        Assert.Equal({"Good resp", "70000", "-2", "0", "0"}, Read("ReadDWord", "A20", "2"))
        ' The low word comes first.
        Assert.Equal({"4464", "1"}, Read("ReadPLCbtn", "A20", "2").Skip(1).Take(2))
    End Sub

    <Fact> Public Sub CloseUDP()
        Click(window, "OpenPortBtn")
        Dim link As ModbusClientForm = GetType(FINScom).GetField("link", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(fins)
        Assert.NotNull(link.udpClient.Client)
        Click(window, "Button1")
        Assert.Null(link.udpClient.Client)
    End Sub

    <Fact> Public Sub PollFollowsTheControllerUntilStopped()
        Click(window, "OpenPortBtn")
        Write("WritePLCbtn", "W470", "1", "0", "1")
        Find(window, "TextBox8").Text = "50"
        Read("ReadPLCbtn", "W470", "1")
        Click(window, "Button2")
        Write("WritePLCbtn", "W470", "2", "0", "1")
        Assert.True(WaitFor(Function() Find(window, "TextBox1").Text = "2", 3000))
        Click(window, "Button3")
        Write("WritePLCbtn", "W470", "3", "0", "1")
        Assert.False(WaitFor(Function() Find(window, "TextBox1").Text = "3", 500))
    End Sub

    <Fact> Public Sub AddressNotUnderstoodSendsNothing()
        Using silent As New UdpClient(New IPEndPoint(IPAddress.Loopback, SilentPort))
            fins.TCPport = SilentPort
            Click(window, "OpenPortBtn")
            Assert.Equal("Bad resp", Read("ReadPLCbtn", "Q5", "1")(0))
            Dim x(10) As Boolean
            Assert.Equal(0S, fins.WriteCLxUDP("W420.16", x, 1))
            Threading.Thread.Sleep(100)
            Assert.Equal(0, silent.Available)
        End Using
    End Sub

    <Fact> Public Sub EndCodeFromTheController()
        Click(window, "OpenPortBtn")
        Dim x(10) As Short
        ' MODBUSCOMMERR: the stand-in's W area ends at W511.
        Assert.Equal(247S, fins.ReadCLxUDP("W600", x, 1))
    End Sub

    <Fact> Public Sub NoControllerAnsweringAfterTheRetries()
        Using silent As New UdpClient(New IPEndPoint(IPAddress.Loopback, SilentPort))
            fins.TCPport = SilentPort
            fins.NumOfReadRetries = 2
            Click(window, "OpenPortBtn")
            Dim x(10) As Short
            ' MODBUSCOMMOT
            Assert.Equal(246S, fins.ReadCLxUDP("W420", x, 1))
            Dim requests As Integer
            Do While silent.Available > 0
                silent.Receive(Nothing)
                requests += 1
            Loop
            Assert.Equal(3, requests)
        End Using
    End Sub

    <Fact> Public Sub ReplyToAnEarlierRequestIsSkipped()
        Using controller As New UdpClient(New IPEndPoint(IPAddress.Loopback, SilentPort))
            fins.TCPport = SilentPort
            fins.NumOfReadRetries = 0
            Click(window, "OpenPortBtn")
            Dim x(10) As Short
            Assert.Equal(246S, fins.ReadCLxUDP("W420", x, 1))
            Dim client As New IPEndPoint(IPAddress.Any, 0)
            Dim sid As Byte = controller.Receive(client)(9)
            ' The late reply to the first request, then the reply to the next.
            controller.Send(New Byte() {&HC0, 0, 2, 0, 0, 0, 0, 0, 0, sid, 1, 1, 0, 0, 0, 111}, 16, client)
            controller.Send(New Byte() {&HC0, 0, 2, 0, 0, 0, 0, 0, 0, sid + 1, 1, 1, 0, 0, 0, 222}, 16, client)
            Assert.Equal(-1S, fins.ReadCLxUDP("W420", x, 1))
            Assert.Equal(222S, x(1))
        End Using
    End Sub

    <Fact> Public Sub DemoPeriodOverSendsNothing()
        Using silent As New UdpClient(New IPEndPoint(IPAddress.Loopback, SilentPort))
            fins.TCPport = SilentPort
            Click(window, "OpenPortBtn")
            ' No codes.xml: the library runs in its demo period, which began when FINScom was made.
            GetType(FINScom).Assembly.GetType("FINSNet.PLCComm").GetField("DemoTime").SetValue(Nothing, Now.AddMinutes(-31))
            Dim x(10) As Short
            Assert.Equal(0S, fins.ReadCLxUDP("W420", x, 1))
            Assert.Equal(0S, fins.WriteCLxUDP("W420", x, 1))
            Threading.Thread.Sleep(100)
            Assert.Equal(0, silent.Available)
        End Using
    End Sub
End Class
