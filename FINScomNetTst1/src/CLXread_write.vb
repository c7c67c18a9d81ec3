Public Class CLXread_write

    ''' <summary>
    ''' Guards ReadPLC only, so a timer tick that arrives while a read is still running is skipped
    ''' rather than overlapping it. The other read handlers do not check or set it.
    ''' </summary>
    Dim readInProcess As Boolean = False


    Private Sub CLXread_write_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FinScom1.IPaddress = If(ConfigurationManager.AppSettings("IPaddress"), FinScom1.IPaddress)
    End Sub

    Private Sub ReadPLC()
        ' Implicit conversion from text throws if the box holds no number or a value outside
        ' -32768 to 32767.
        Dim NumOfRegs As Short = TextBox6.Text
        Dim RegAdd As String = TextBox5.Text
        ' Indexes 0 to 100 exist, but only elements 1 to 4 are shown, whatever NumOfRegs is.
        ' Element 0 is never displayed.
        Dim x(100) As Short

        If readInProcess = True Then
            Exit Sub
        Else
            readInProcess = True
            Label11.Text = ""
            ' A return of -1 counts as a good response; any other value is shown as bad.
            Dim netErrorCode As Short = FinScom1.ReadCLxUDP(RegAdd, x, NumOfRegs)
            TextBox1.Text = x(1)
            TextBox2.Text = x(2)
            TextBox3.Text = x(3)
            TextBox4.Text = x(4)

            If netErrorCode = -1 Then
                Label11.Text = "Good resp"
            Else
                Label11.Text = "Bad resp"
            End If
            readInProcess = False
        End If

    End Sub

    Private Sub ReadPLCbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadPLCbtn.Click
        ReadPLC()

    End Sub

    Private Sub WritePLCbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WritePLCbtn.Click
        WritePLC()
    End Sub
    Private Sub WritePLC()
        Dim regAdd As String = Text1.Text 'Address of data file to write to
        Dim NumOfRegs As Short = TextBox7.Text 'number of registers to write
        ' Only x(1) and x(2) take values from the form; every other element stays 0.
        Dim x(10) As Short

        ' CShort rounds to even, so "2.5" becomes 2. It throws for text such as "40000" that is
        ' out of range.
        x(1) = CShort(Text4.Text) 'value to star writing to this register
        x(2) = CShort(Text5.Text) 'value to star writing to this register


        Dim NetErrorCode As Short = FinScom1.WriteCLxUDP(regAdd, x, NumOfRegs)
        ' This is the inverse of the test in the read handlers; -1 still means good.
        If NetErrorCode <> -1 Then
            Label11.Text = "Bad resp"
        Else
            Label11.Text = "Good resp"
        End If
    End Sub
    Private Sub WriteFloat()
        Dim regAdd As String = Text1.Text 'Address of data file to write to
        Dim NumOfRegs As Short = TextBox7.Text 'number of registers to write
        ' Same layout as WritePLC, with Single values; CSng accepts decimals such as "12.75".
        Dim x(10) As Single 'values to write are in this variable ONLY for Write

        x(1) = CSng(Text4.Text) 'value to start writing to this register
        x(2) = CSng(Text5.Text) 'value to start writing to this register


        Dim NetErrorCode As Short = FinScom1.WriteCLxUDP(regAdd, x, NumOfRegs)
        If NetErrorCode <> -1 Then
            Label11.Text = "Bad resp"
        Else
            Label11.Text = "Good resp"
        End If
    End Sub

    Private Sub WriteString()
        Dim regAdd As String = Text1.Text 'Address of data file to write to
        ' A string write always sends one register, and only Text4 is used.
        Dim NumOfRegs As Short = 1 'number of registers to write

        Dim x As String 'values to write are in this variable ONLY for Write

        x = Text4.Text  'value to write to this register
        Dim NetErrorCode As Short = FinScom1.WriteCLxUDP(regAdd, x, NumOfRegs)
        If NetErrorCode <> -1 Then
            Label11.Text = "Bad resp"
        Else
            Label11.Text = "Good resp"
        End If
    End Sub

    Private Sub OpenPortBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenPortBtn.Click

        FinScom1.UDPconnect()
    End Sub


    Private Sub ReadFloatbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadFloatbtn.Click

        Dim NumOfRegs As Short = TextBox6.Text
        Dim RegAdd As String = TextBox5.Text
        Dim x(10) As Single

        Label11.Text = ""
        Dim netErrorCode As Short = FinScom1.ReadCLxUDP(RegAdd, x, NumOfRegs)
        TextBox1.Text = x(1)
        TextBox2.Text = x(2)
        TextBox3.Text = x(3)
        TextBox4.Text = x(4)

        If netErrorCode = -1 Then
            Label11.Text = "Good resp"
        Else
            Label11.Text = "Bad resp"
        End If

    End Sub

    Private Sub ReadStrBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadStrBtn.Click
        Dim NumOfRegs As Short = TextBox6.Text
        Dim RegAdd As String = TextBox5.Text
        Dim x As String = ""

        Label11.Text = ""
        Dim netErrorCode As Short = FinScom1.ReadCLxUDP(RegAdd, x, NumOfRegs)
        TextBox1.Text = x

        If netErrorCode = -1 Then
            Label11.Text = "Good resp"
        Else
            Label11.Text = "Bad resp"
        End If
    End Sub

    Private Sub WriteFloatbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteFloatbtn.Click
        WriteFloat()
    End Sub

    Private Sub WriteStrbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteStrbtn.Click
        WriteString()
    End Sub

    Private Sub ReadBooleanbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadBooleanbtn.Click
        Dim NumOfRegs As Short = TextBox6.Text
        Dim RegAdd As String = TextBox5.Text
        Dim x(100) As [Boolean]

        Label11.Text = ""
        Dim netErrorCode As Short = FinScom1.ReadCLxUDP(RegAdd, x, NumOfRegs)
        TextBox1.Text = x(1)
        TextBox2.Text = x(2)
        TextBox3.Text = x(3)
        TextBox4.Text = x(4)

        If netErrorCode = -1 Then
            Label11.Text = "Good resp"
        Else
            Label11.Text = "Bad resp"
        End If
    End Sub

    Private Sub ReadDWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadDWord.Click
        Dim NumOfRegs As Short = TextBox6.Text
        Dim RegAdd As String = TextBox5.Text
        Dim x(100) As Int32

        Label11.Text = ""
        Dim netErrorCode As Short = FinScom1.ReadCLxUDP(RegAdd, x, NumOfRegs)
        TextBox1.Text = x(1)
        TextBox2.Text = x(2)
        TextBox3.Text = x(3)
        TextBox4.Text = x(4)

        If netErrorCode = -1 Then
            Label11.Text = "Good resp"
        Else
            Label11.Text = "Bad resp"
        End If
    End Sub


    Private Sub WriteBoolBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteBoolBtn.Click
        Dim regAdd As String = Text1.Text 'Address of data file to write to
        Dim NumOfRegs As Short = 1 'number of registers to write
        Dim x(10) As [Boolean]

        ' CBool takes "True" or "False" or a number; "0" gives False, and any other number, such
        ' as "5", gives True.
        x(1) = CBool(Text4.Text) 'value to star writing to this register

        Dim NetErrorCode As Short = FinScom1.WriteCLxUDP(regAdd, x, NumOfRegs)
        If NetErrorCode <> -1 Then
            Label11.Text = "Bad resp"
        Else
            Label11.Text = "Good resp"
        End If
    End Sub

    Private Sub WriteDWordBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteDWordBtn.Click
        Dim regAdd As String = Text1.Text 'Address of data file to write to
        Dim NumOfRegs As Short = TextBox7.Text 'number of registers to write
        Dim x(10) As Int32 'values to write are in this variable ONLY for Write

        ' CInt also rounds to even, so "3.5" becomes 4. It throws outside the Int32 range.
        x(1) = CInt(Text4.Text) 'value to star writing to this register
        x(2) = CInt(Text5.Text) 'value to star writing to this register


        Dim NetErrorCode As Short = FinScom1.WriteCLxUDP(regAdd, x, NumOfRegs)
        If NetErrorCode <> -1 Then
            Label11.Text = "Bad resp"
        Else
            Label11.Text = "Good resp"
        End If
    End Sub

    Private Sub AbComTCP1_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub AbComTCP1_Load_1(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FinScom1.TCPClose()
    End Sub

    ''' <summary>
    ''' Timer1 has SynchronizingObject set to the form, so Elapsed runs on the UI thread and can
    ''' update the text boxes directly.
    ''' </summary>
    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ReadPLC()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The interval is in milliseconds, so the default "1000" polls once a second. A value of 0
        ' or less makes the timer throw.
        Timer1.Interval = CDbl(TextBox8.Text)
        Timer1.Enabled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Timer1.Enabled = False
    End Sub
End Class
