''' <summary>
''' What the tests share: the stand-ins, each started once on a thread of its own, and the work of
''' a window's controls by name. The tests run one at a time, since they share the stand-ins.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Module Harness
    Public Const ControllerPort As Short = 19600
    Public Const SilentPort As Short = 19601
    Private controller, device As Threading.Thread

    Public Sub StartController()
        If controller IsNot Nothing Then Return
        Dim stand_in As New StandIns.FinsController(ControllerPort)
        controller = New Threading.Thread(AddressOf stand_in.Run) With {.IsBackground = True}
        controller.Start()
    End Sub

    Public Sub StartDevice()
        If device IsNot Nothing Then Return
        Dim stand_in As New StandIns.ModbusDevice(New String() {"4097=300"})
        device = New Threading.Thread(AddressOf stand_in.Run) With {.IsBackground = True}
        device.Start()
    End Sub

    Public Function Find(ByVal window As Form, ByVal name As String) As Control
        Return window.Controls.Find(name, True)(0)
    End Function

    Public Sub Click(ByVal window As Form, ByVal name As String)
        CType(Find(window, name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Lets the window's events run until the condition holds or the time is up.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), ByVal milliseconds As Integer) As Boolean
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do Until condition() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function
End Module
