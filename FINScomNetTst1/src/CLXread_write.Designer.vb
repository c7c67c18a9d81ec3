<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CLXread_write
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CLXread_write))
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.WriteDWordBtn = New System.Windows.Forms.Button
        Me.WriteBoolBtn = New System.Windows.Forms.Button
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.WriteStrbtn = New System.Windows.Forms.Button
        Me.WriteFloatbtn = New System.Windows.Forms.Button
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.WritePLCbtn = New System.Windows.Forms.Button
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ReadDWord = New System.Windows.Forms.Button
        Me.ReadBooleanbtn = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ReadFloatbtn = New System.Windows.Forms.Button
        Me.ReadStrBtn = New System.Windows.Forms.Button
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ReadPLCbtn = New System.Windows.Forms.Button
        Me.OpenPortBtn = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Timers.Timer
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.FinScom1 = New FINSNet.FINScom
        Me.Label17 = New System.Windows.Forms.Label
        Me.Frame3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Text5)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.WriteDWordBtn)
        Me.Frame3.Controls.Add(Me.WriteBoolBtn)
        Me.Frame3.Controls.Add(Me.TextBox7)
        Me.Frame3.Controls.Add(Me.WriteStrbtn)
        Me.Frame3.Controls.Add(Me.WriteFloatbtn)
        Me.Frame3.Controls.Add(Me.Text1)
        Me.Frame3.Controls.Add(Me.WritePLCbtn)
        Me.Frame3.Controls.Add(Me.Text4)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.DarkBlue
        Me.Frame3.Location = New System.Drawing.Point(329, 50)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(165, 373)
        Me.Frame3.TabIndex = 30
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Write to PLC"
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(77, 167)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(62, 20)
        Me.Text5.TabIndex = 50
        Me.Text5.Text = "56"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(13, 237)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(57, 23)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Write Size"
        '
        'WriteDWordBtn
        '
        Me.WriteDWordBtn.BackColor = System.Drawing.Color.Yellow
        Me.WriteDWordBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.WriteDWordBtn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WriteDWordBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WriteDWordBtn.Location = New System.Drawing.Point(81, 272)
        Me.WriteDWordBtn.Name = "WriteDWordBtn"
        Me.WriteDWordBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WriteDWordBtn.Size = New System.Drawing.Size(74, 41)
        Me.WriteDWordBtn.TabIndex = 48
        Me.WriteDWordBtn.Text = "Write DWord"
        Me.WriteDWordBtn.UseVisualStyleBackColor = False
        '
        'WriteBoolBtn
        '
        Me.WriteBoolBtn.BackColor = System.Drawing.Color.Yellow
        Me.WriteBoolBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.WriteBoolBtn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WriteBoolBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WriteBoolBtn.Location = New System.Drawing.Point(6, 272)
        Me.WriteBoolBtn.Name = "WriteBoolBtn"
        Me.WriteBoolBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WriteBoolBtn.Size = New System.Drawing.Size(66, 41)
        Me.WriteBoolBtn.TabIndex = 47
        Me.WriteBoolBtn.Text = "Write Boolean"
        Me.WriteBoolBtn.UseVisualStyleBackColor = False
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(79, 237)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(50, 21)
        Me.TextBox7.TabIndex = 46
        Me.TextBox7.Text = "1"
        '
        'WriteStrbtn
        '
        Me.WriteStrbtn.BackColor = System.Drawing.Color.Yellow
        Me.WriteStrbtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.WriteStrbtn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WriteStrbtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WriteStrbtn.Location = New System.Drawing.Point(80, 315)
        Me.WriteStrbtn.Name = "WriteStrbtn"
        Me.WriteStrbtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WriteStrbtn.Size = New System.Drawing.Size(74, 41)
        Me.WriteStrbtn.TabIndex = 45
        Me.WriteStrbtn.Text = "Write String"
        Me.WriteStrbtn.UseVisualStyleBackColor = False
        '
        'WriteFloatbtn
        '
        Me.WriteFloatbtn.BackColor = System.Drawing.Color.Yellow
        Me.WriteFloatbtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.WriteFloatbtn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WriteFloatbtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WriteFloatbtn.Location = New System.Drawing.Point(5, 315)
        Me.WriteFloatbtn.Name = "WriteFloatbtn"
        Me.WriteFloatbtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WriteFloatbtn.Size = New System.Drawing.Size(66, 41)
        Me.WriteFloatbtn.TabIndex = 44
        Me.WriteFloatbtn.Text = "Write Float"
        Me.WriteFloatbtn.UseVisualStyleBackColor = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(73, 100)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(84, 20)
        Me.Text1.TabIndex = 27
        Me.Text1.Text = "W420"
        '
        'WritePLCbtn
        '
        Me.WritePLCbtn.BackColor = System.Drawing.Color.Yellow
        Me.WritePLCbtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.WritePLCbtn.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WritePLCbtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WritePLCbtn.Location = New System.Drawing.Point(56, 33)
        Me.WritePLCbtn.Name = "WritePLCbtn"
        Me.WritePLCbtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WritePLCbtn.Size = New System.Drawing.Size(82, 50)
        Me.WritePLCbtn.TabIndex = 25
        Me.WritePLCbtn.Text = "Write INT (Word)"
        Me.WritePLCbtn.UseVisualStyleBackColor = False
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(77, 141)
        Me.Text4.MaxLength = 0
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(61, 20)
        Me.Text4.TabIndex = 24
        Me.Text4.Text = "123"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 102)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(57, 23)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Address"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(14, 138)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(38, 44)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Value to write"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(34, 193)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(98, 25)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Label4"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ReadDWord)
        Me.GroupBox1.Controls.Add(Me.ReadBooleanbtn)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ReadFloatbtn)
        Me.GroupBox1.Controls.Add(Me.ReadStrBtn)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.ReadPLCbtn)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.DarkBlue
        Me.GroupBox1.Location = New System.Drawing.Point(15, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(237, 389)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Read PLC"
        '
        'ReadDWord
        '
        Me.ReadDWord.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReadDWord.Location = New System.Drawing.Point(92, 262)
        Me.ReadDWord.Name = "ReadDWord"
        Me.ReadDWord.Size = New System.Drawing.Size(70, 40)
        Me.ReadDWord.TabIndex = 55
        Me.ReadDWord.Text = "Read DWord"
        Me.ReadDWord.UseVisualStyleBackColor = True
        '
        'ReadBooleanbtn
        '
        Me.ReadBooleanbtn.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReadBooleanbtn.Location = New System.Drawing.Point(12, 262)
        Me.ReadBooleanbtn.Name = "ReadBooleanbtn"
        Me.ReadBooleanbtn.Size = New System.Drawing.Size(70, 40)
        Me.ReadBooleanbtn.TabIndex = 54
        Me.ReadBooleanbtn.Text = "Read Boolean"
        Me.ReadBooleanbtn.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 225)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(81, 19)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "Read Value 4"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 201)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(81, 19)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "Read Value 3"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(8, 178)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(81, 19)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "Read Value 2"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 155)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(81, 19)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "Read Value 1"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(100, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(89, 30)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "Number of registers to read"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(81, 29)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Register Tag string Address"
        '
        'ReadFloatbtn
        '
        Me.ReadFloatbtn.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReadFloatbtn.Location = New System.Drawing.Point(12, 316)
        Me.ReadFloatbtn.Name = "ReadFloatbtn"
        Me.ReadFloatbtn.Size = New System.Drawing.Size(70, 40)
        Me.ReadFloatbtn.TabIndex = 47
        Me.ReadFloatbtn.Text = "Read Float"
        Me.ReadFloatbtn.UseVisualStyleBackColor = True
        '
        'ReadStrBtn
        '
        Me.ReadStrBtn.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReadStrBtn.Location = New System.Drawing.Point(92, 315)
        Me.ReadStrBtn.Name = "ReadStrBtn"
        Me.ReadStrBtn.Size = New System.Drawing.Size(70, 40)
        Me.ReadStrBtn.TabIndex = 46
        Me.ReadStrBtn.Text = "Read String"
        Me.ReadStrBtn.UseVisualStyleBackColor = True
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(98, 113)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(50, 26)
        Me.TextBox6.TabIndex = 14
        Me.TextBox6.Text = "1"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(1, 113)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(87, 26)
        Me.TextBox5.TabIndex = 13
        Me.TextBox5.Text = "W420"
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(98, 225)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(87, 23)
        Me.TextBox4.TabIndex = 12
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(98, 200)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(87, 23)
        Me.TextBox3.TabIndex = 11
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(98, 175)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(87, 23)
        Me.TextBox2.TabIndex = 10
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(98, 149)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(87, 23)
        Me.TextBox1.TabIndex = 9
        '
        'ReadPLCbtn
        '
        Me.ReadPLCbtn.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReadPLCbtn.Location = New System.Drawing.Point(11, 22)
        Me.ReadPLCbtn.Name = "ReadPLCbtn"
        Me.ReadPLCbtn.Size = New System.Drawing.Size(76, 45)
        Me.ReadPLCbtn.TabIndex = 3
        Me.ReadPLCbtn.Text = "Read Int (Word)"
        Me.ReadPLCbtn.UseVisualStyleBackColor = True
        '
        'OpenPortBtn
        '
        Me.OpenPortBtn.BackColor = System.Drawing.Color.SandyBrown
        Me.OpenPortBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenPortBtn.Location = New System.Drawing.Point(258, 15)
        Me.OpenPortBtn.Name = "OpenPortBtn"
        Me.OpenPortBtn.Size = New System.Drawing.Size(69, 47)
        Me.OpenPortBtn.TabIndex = 32
        Me.OpenPortBtn.Text = "Connect UDP"
        Me.OpenPortBtn.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(270, 179)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Label1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(270, 270)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(270, 247)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Label2"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(270, 210)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Label1"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Maroon
        Me.Label15.Location = New System.Drawing.Point(2, 404)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(262, 146)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = resources.GetString("Label15.Text")
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Maroon
        Me.Label16.Location = New System.Drawing.Point(270, 426)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(226, 118)
        Me.Label16.TabIndex = 44
        Me.Label16.Text = resources.GetString("Label16.Text")
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.SandyBrown
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(258, 83)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 47)
        Me.Button1.TabIndex = 45
        Me.Button1.Text = "Close UDP"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        Me.Timer1.SynchronizingObject = Me
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(523, 34)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 43)
        Me.Button2.TabIndex = 46
        Me.Button2.Text = "Start Poll"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(523, 83)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(48, 39)
        Me.Button3.TabIndex = 48
        Me.Button3.Text = "Stop Poll"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(500, 132)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(79, 20)
        Me.TextBox8.TabIndex = 49
        Me.TextBox8.Text = "1000"
        '
        'FinScom1
        '
        Me.FinScom1.Address = CType(1, Short)
        Me.FinScom1.BackgroundImage = CType(resources.GetObject("FinScom1.BackgroundImage"), System.Drawing.Image)
        Me.FinScom1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FinScom1.CommBaudRate = 9600
        Me.FinScom1.CommDataBits = 8
        Me.FinScom1.CommDTREnable = True
        Me.FinScom1.CommHandshaking = System.IO.Ports.Handshake.None
        Me.FinScom1.CommParity = System.IO.Ports.Parity.Even
        Me.FinScom1.CommPort = "COM1"
        Me.FinScom1.CommResponseMaxTime = CType(120, Short)
        Me.FinScom1.CommRTSEnable = True
        Me.FinScom1.CommSettings = Nothing
        Me.FinScom1.CommStopBits = System.IO.Ports.StopBits.One
        Me.FinScom1.DataCommBusy = False
        Me.FinScom1.IPaddress = "192.168.0.125"
        Me.FinScom1.Location = New System.Drawing.Point(456, 12)
        Me.FinScom1.ModBusMode = FINSNet.FINScom.EnModBusMode.RTU
        Me.FinScom1.Name = "FinScom1"
        Me.FinScom1.NumOfReadRetries = CType(2, Short)
        Me.FinScom1.NumOfWriteRetries = CType(2, Short)
        Me.FinScom1.PLC_CPU_SlotLocation = CType(0, Short)
        Me.FinScom1.PLCType = FINSNet.FINScom.EnPLCType.ControlLogix
        Me.FinScom1.PortOpen = False
        Me.FinScom1.RS485Mode = FINSNet.FINScom.EnRS485Mode.ComputerHalfDuplex
        Me.FinScom1.Size = New System.Drawing.Size(40, 37)
        Me.FinScom1.TabIndex = 47
        Me.FinScom1.TCPport = CType(9600, Short)
        Me.FinScom1.TriggerSendRecMessageEvent = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Maroon
        Me.Label17.Location = New System.Drawing.Point(502, 179)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(69, 347)
        Me.Label17.TabIndex = 50
        Me.Label17.Text = resources.GetString("Label17.Text")
        '
        'CLXread_write
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(583, 555)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.FinScom1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.OpenPortBtn)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Frame3)
        Me.Name = "CLXread_write"
        Me.Text = "Simple ControlLogix (CIP) Sync Read/Write"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents WritePLCbtn As System.Windows.Forms.Button
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OpenPortBtn As System.Windows.Forms.Button
    Friend WithEvents ReadPLCbtn As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents WriteFloatbtn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ReadStrBtn As System.Windows.Forms.Button
    Friend WithEvents ReadFloatbtn As System.Windows.Forms.Button
    Public WithEvents WriteStrbtn As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ReadBooleanbtn As System.Windows.Forms.Button
    Friend WithEvents ReadDWord As System.Windows.Forms.Button
    Public WithEvents WriteDWordBtn As System.Windows.Forms.Button
    Public WithEvents WriteBoolBtn As System.Windows.Forms.Button
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents FinScom1 As FINSNet.FINScom
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label

End Class
