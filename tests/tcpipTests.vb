''' <summary>
''' The library's Modbus TCP test window against the stand-in device, which holds 300 in register
''' 4097, the one the window asks for.
''' </summary>
Public Class tcpipTests
    Implements IDisposable

    Private ReadOnly window As New FINSNet.tcpip

    Public Sub New()
        ' The window's connect buttons take the address from this setting.
        Assert.Equal("127.0.0.1", Configuration.ConfigurationManager.AppSettings("tcpipAddress"))
        StartDevice()
        window.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        window.Close()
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

    <Fact> Public Sub CloseClosesTheConnection()
        Click(window, "connect")
        Dim client As TcpClient = GetType(FINSNet.tcpip).GetField("tcpClientA", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(window)
        Assert.True(client.Connected)
        Click(window, "button4")
        Assert.False(client.Connected)
    End Sub
End Class
