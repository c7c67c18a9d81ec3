Public Class CommSettingsTests
    ''' <summary>
    ''' The property grid's "..." beside CommSettings, with the dialog answered by a timer.
    ''' </summary>
    <Fact> Public Sub EditorTakesTheDialogsChoices()
        Dim fins As New FINSNet.FINScom With {.CommDataBits = 8}
        Dim entry As New Example.GridEntry(fins, "CommSettings")
        Dim answer As New Timer With {.Interval = 200}
        AddHandler answer.Tick,
            Sub()
                answer.Stop()
                Dim dialog As Form = Application.OpenForms("CommSettings")
                Try
                    Find(dialog, "CommPortBox").Text = "COM3"
                    Find(dialog, "BaudRateBox").Text = "19200"
                    Find(dialog, "ParityBox").Text = "Odd"
                    Find(dialog, "StopBitBox").Text = "Two"
                    Find(dialog, "FlowControlBox").Text = "RequestToSend"
                    Click(dialog, "OKBtn")
                Finally
                    dialog.Close()
                End Try
            End Sub
        answer.Start()
        Dim value As Object = entry.PropertyDescriptor.GetEditor(GetType(UITypeEditor)).EditValue(entry, entry, Nothing)
        Assert.Equal("19200,Odd,8,Two", value)
        Assert.Equal({"COM3", "19200", "Odd", "Two", "RequestToSend"},
                     {fins.CommPort, fins.CommBaudRate.ToString, fins.CommParity.ToString, fins.CommStopBits.ToString, fins.CommHandshaking.ToString})
    End Sub
End Class
