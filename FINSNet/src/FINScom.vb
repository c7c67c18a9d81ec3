''' <summary>
''' The control a form puts on itself to read and write an Omron controller's memory areas with
''' FINS commands over UDP. All its traffic goes through one ModbusClientForm that is never shown.
''' </summary>
Public Class FINScom
    Inherits UserControl

    Public Enum EnModBusMode
        RTU
    End Enum
    Public Enum EnPLCType
        ControlLogix
    End Enum
    Public Enum EnRS485Mode
        ComputerHalfDuplex
    End Enum

    Public Property Address As Short
    Public Property CommResponseMaxTime As Short
    Public Property NumOfReadRetries As Short
    Public Property NumOfWriteRetries As Short
    Public Property PLC_CPU_SlotLocation As Short
    Public Property TCPport As Short
    <Editor(GetType(SelectedEditor), GetType(UITypeEditor))> Public Property CommBaudRate As Integer
    <Editor(GetType(SelectedEditor), GetType(UITypeEditor))> Public Property CommDataBits As Integer
    Public Property CommDTREnable As Boolean
    Public Property CommRTSEnable As Boolean
    Public Property DataCommBusy As Boolean
    Public Property PortOpen As Boolean
    Public Property TriggerSendRecMessageEvent As Boolean
    <Editor(GetType(SelectedEditor), GetType(UITypeEditor))> Public Property CommPort As String
    <Editor(GetType(SelectedEditor), GetType(UITypeEditor))> Public Property CommSettings As String
    Public Property IPaddress As String
    Public Property CommHandshaking As Handshake
    Public Property CommParity As Parity
    Public Property CommStopBits As StopBits
    Public Property ModBusMode As EnModBusMode
    Public Property PLCType As EnPLCType
    Public Property RS485Mode As EnRS485Mode

    ''' <summary>
    ''' Word access area codes for D, CIO, W, H and A; the bit access code of an area is its word
    ''' code without the top bit.
    ''' </summary>
    Private Shared ReadOnly AreaNames() As String = {"D", "CIO", "W", "H", "A"}
    Private Shared ReadOnly AreaCodes() As Byte = {&H82, &HB0, &HB1, &HB2, &HB3}
    Private link As New ModbusClientForm
    Private node As Byte
    Private sid As Byte

    Public Sub New()
        CheckKeycodes()
    End Sub

    Public Sub UDPconnect()
        link.clientConnect(IPaddress, TCPport)
        Dim local As IPEndPoint = link.udpClient.Client.LocalEndPoint
        If local IsNot Nothing Then node = local.Address.GetAddressBytes()(3)
    End Sub

    Public Sub TCPClose()
        link.clientClose()
    End Sub

    ''' <summary>
    ''' Reads count values from the address into values(1) to values(count), or, for a String, count
    ''' words of text up to the first NUL. Returns -1 for a normal reply, MODBUSCOMMOT when none
    ''' came, MODBUSCOMMERR for another end code and 0 when nothing was sent.
    ''' </summary>
    Public Function ReadCLxUDP(ByVal address As String, ByRef values As Object, ByVal count As Short) As Short
        Dim size As Integer = ValueSize(values)
        Dim data() As Byte = {}
        ReadCLxUDP = Transfer(address, 1, values, If(size = 1, count, count * size \ 2), NumOfReadRetries, data)
        If ReadCLxUDP <> -1 Then Exit Function
        Arrange(data, values)
        If TypeOf values Is String Then
            values = Split(Encoding.ASCII.GetString(data), Chr(0))(0)
        Else
            Buffer.BlockCopy(data, 0, values, size, data.Length)
        End If
    End Function

    ''' <summary>
    ''' Writes values(1) to values(count) to the address, or the whole of a String, padded with NUL
    ''' to whole words. Returns as ReadCLxUDP does.
    ''' </summary>
    Public Function WriteCLxUDP(ByVal address As String, ByVal values As Object, ByVal count As Short) As Short
        Dim size As Integer = ValueSize(values)
        Dim data(count * size - 1) As Byte
        If TypeOf values Is String Then
            data = Encoding.ASCII.GetBytes(values & If(Len(values) Mod 2 = 1, Chr(0), ""))
        Else
            Buffer.BlockCopy(values, size, data, 0, data.Length)
        End If
        Return Transfer(address, 2, values, If(size = 1, data.Length, data.Length \ 2), NumOfWriteRetries, Arrange(data, values))
    End Function

    ''' <summary>
    ''' Bytes a value takes in the controller: one a bit, one word a Short or two characters, two
    ''' words an Int32 or Single.
    ''' </summary>
    Private Shared Function ValueSize(ByVal values As Object) As Integer
        If TypeOf values Is Boolean() Then Return 1
        If TypeOf values Is Integer() OrElse TypeOf values Is Single() Then Return 4
        Return 2
    End Function

    ''' <summary>
    ''' The controller keeps each word high byte first, and an Int32 or Single low word first; this
    ''' computer keeps them low byte first, so swapping the bytes of each word converts both ways.
    ''' Text and bits keep their order.
    ''' </summary>
    Private Shared Function Arrange(ByVal data() As Byte, ByVal values As Object) As Byte()
        If TypeOf values Is String OrElse TypeOf values Is Boolean() Then Return data
        For i As Integer = 0 To data.Length - 2 Step 2
            Dim high As Byte = data(i)
            data(i) = data(i + 1)
            data(i + 1) = high
        Next
        Return data
    End Function

    ''' <summary>
    ''' Sends one memory area read (src 1) or write (src 2) of count words or bits, with data after
    ''' a write, and waits for its reply, trying 1 + retries times. On a normal reply data becomes
    ''' the data that follows the end code.
    ''' </summary>
    Private Function Transfer(ByVal address As String, ByVal src As Byte, ByVal values As Object, ByVal count As Integer, ByVal retries As Short, ByRef data() As Byte) As Short
        Dim parts As Match = Regex.Match(address, "^(D|CIO|W|H|A)(\d+)(?:\.(\d+))?$")
        If Not parts.Success OrElse Val(parts.Groups(2).Value) > 65535 OrElse Val(parts.Groups(3).Value) > 15 Then Return 0
        If ProtectOn <> 0 AndAlso Now > DateAdd(DateInterval.Minute, 30, DemoTime) Then Return 0

        Dim area As Byte = AreaCodes(Array.IndexOf(AreaNames, parts.Groups(1).Value))
        If TypeOf values Is Boolean() Then area = area And &H7F
        Dim word As Integer = Val(parts.Groups(2).Value)
        sid = (sid + 1) Mod 256
        Dim request As New List(Of Byte)(New Byte() {&H80, 0, 2, 0, Val(Mid(IPaddress, InStrRev(IPaddress, ".") + 1)), 0, 0, node, 0, sid, _
                                                     1, src, area, word >> 8, word And 255, Val(parts.Groups(3).Value), count >> 8, count And 255})
        request.AddRange(data)

        Dim reply(65535) As Byte
        Dim quan As Short = 0
        DataCommBusy = True
        For attempt As Integer = 0 To retries
            If link.clientSendData(request.ToArray, request.Count) = 0 Then Exit For
            ' A reply with another SID answers an earlier request that timed out.
            Do
                quan = 0
                link.clientReadSyncMod(reply, quan)
            Loop Until quan = 0 OrElse reply(9) = request(9)
            If quan > 0 Then Exit For
        Next
        DataCommBusy = False

        If quan = 0 Then Return MODBUSCOMMOT
        If reply(12) <> 0 OrElse reply(13) <> 0 Then Return MODBUSCOMMERR
        data = New Byte(quan - 15) {}
        Array.Copy(reply, 14, data, 0, data.Length)
        Return -1
    End Function
End Class
