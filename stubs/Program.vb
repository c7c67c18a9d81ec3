''' <summary>
''' Starts a stand-in for a device that isn't here: with no arguments, or a port number, the FINS
''' controller on UDP 127.0.0.1:9600 or that port; with "modbus" and settings such as 4097=300,
''' the Modbus TCP device on TCP 127.0.0.1:502.
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        If args.Length > 0 AndAlso args(0) = "modbus" Then
            Call New ModbusDevice(args.Skip(1).ToArray).Run()
        Else
            Call New FinsController(If(args.Length > 0, CInt(args(0)), 9600)).Run()
        End If
    End Sub
End Module
