''' <summary>
''' The dialog SelectedEditor opens for FINScom's serial settings. They come in and go out as text:
''' Parity, StopBit and FlowControl hold member names of the System.IO.Ports enums.
''' </summary>
Public Class CommSettings
    Public CommPort, BaudRate, Bits, Parity, StopBit, FlowControl As String
    Public DTR, RTS As Boolean

    Private Sub CommSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CommPortBox.Items.AddRange(SerialPort.GetPortNames)
        If CommPort <> "" Then CommPortBox.Items.Add(CommPort)
        BaudRateBox.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        BitsBox.Items.AddRange(New Object() {"7", "8"})
        ParityBox.Items.AddRange([Enum].GetNames(GetType(System.IO.Ports.Parity)))
        StopBitBox.Items.AddRange([Enum].GetNames(GetType(StopBits)))
        FlowControlBox.Items.AddRange([Enum].GetNames(GetType(Handshake)))
        CommPortBox.Text = CommPort
        BaudRateBox.Text = BaudRate
        BitsBox.Text = Bits
        ParityBox.Text = Parity
        StopBitBox.Text = StopBit
        FlowControlBox.Text = FlowControl
        DTRBox.Checked = DTR
        RTSBox.Checked = RTS
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        CommPort = CommPortBox.Text
        BaudRate = BaudRateBox.Text
        Bits = BitsBox.Text
        Parity = ParityBox.Text
        StopBit = StopBitBox.Text
        FlowControl = FlowControlBox.Text
        DTR = DTRBox.Checked
        RTS = RTSBox.Checked
        DialogResult = DialogResult.OK
    End Sub
End Class
