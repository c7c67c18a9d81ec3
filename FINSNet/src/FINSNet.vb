' Shared serial and PLC-communication support: module-level constants, the MESS and Scan_Rate
' tables, tag collections, Win32 declarations, and helpers that convert between raw bytes,
' hex-ASCII text, bit strings and LRC checksums. It also holds a parser that splits
' semicolon-separated device;node;...;item addresses. Main runs first: it clears dpath, fills
' SystemPath from the Windows system directory and stamps DemoTime. CheckKeycodes later compares a
' value read from codes.xml with ProtectCode and sets ProtectOn. CAscToBinary, CBinaryToAsc and
' MakeLRC share one frame layout, in which the first character or byte is skipped and CBinaryToAsc
' fills it with ':'. SelectedEditor is a design-time property editor that copies a FINScom
' object's serial settings into a CommSettings dialog, shows it modally and writes the chosen
' values back.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing

Imports FINSNet.PLCComm.Tags
Imports FINSNet.PLCComm.SMESS
Imports FINSNet.PLCComm.SSCAN
''' <summary>
''' Everything declared here is module-level, so the constants, arrays and collections are one
''' shared copy for the whole project rather than per-object state.
''' </summary>
Module PLCComm

    ''''''''''''''''''''''''''''''' module constants '''''''''''''''''''''''''''''''''''
    'add for modbus error code
    Public Const MODBUSCOMMERR As Short = 247
    Public Const MODBUSCOMMOT As Short = 246
    ''' <summary>
    ''' recorderror selects on MODBUSLRCERR and MODBUSCOMMOT by writing them in lower case, which
    ''' still binds here because Visual Basic identifiers are case-insensitive.
    ''' </summary>
    Public Const MODBUSLRCERR As Short = 245
    Public Const ModBusPort As Short = 2
    Public Const ModSlave As Short = 1
    Public Const ModErrorAddress As Short = 7985
    'bffr parameters
    Private Const OptoBaseAddress As Integer = 256
    Private Const OptoResetAddress As Integer = 480
    ' add for comm levels
    Public Const XON As Short = 17
    Public Const XOFF As Short = 19
    Public Const BUFFEREMPTY As Short = -20
    Public Const ioError As Short = 9666
    'flags to Mod define comm subroutines
    Public Const Rtu1 As Short = 1
    Public Const Ascii1 As Short = 2
    Public Const SlaveRtu1 As Short = 3
    Public Const SlaveAscii1 As Short = 4
    ''' <summary>
    ''' CheckKeycodes compares this exact text with the command value read from codes.xml; only an
    ''' exact match clears ProtectOn.
    ''' </summary>
    Public Const ProtectCode As String = "6957462"

    'define limits in size of some arrays
    Public Const BuffIncrMax As Short = 45
    Public Const max As Short = 999
    ''''''''''''''''''''''''''''''' module variables '''''''''''''''''''''''''''''''''''
    ' for the mess array
    Structure SMESS
        Dim name As Object
        Dim REG As Object
        Dim REGAB As Object
        Dim Scale2 As Double
        Dim Offset As Double
        Dim DataType As Object
        Dim DataTypeNum As Short
    End Structure
    ''' <summary>
    ''' Visual Basic array bounds are inclusive, so MESS holds 2001 entries, indexed 0 through 2000.
    ''' </summary>
    Public MESS(2000) As SMESS
    'declare the tagname and tagaddress object
    Structure Tags
        Dim name As Object
        Dim Address As Integer
    End Structure

    ''' <summary>
    ''' Microsoft.VisualBasic.Collection indexes from 1, not 0, so loops over these two collections
    ''' start at 1.
    ''' </summary>
    Public ColTagName As New Microsoft.VisualBasic.Collection
    Public ColTagAddress As New Microsoft.VisualBasic.Collection
    Public dpath As String

    Public MESS_LIST_CNT As Object
    ' array for the scan rate options
    Structure SSCAN
        Dim DeviceAddress As Short
        Dim WRITE As Short
        Dim REGS As Object
        Dim REGE As Object
        Dim RATE As Short 'which is really the time, I think
        Dim quantity As Short
        Dim STRT_OFFSET As Integer
        Dim END_OFFSET As Integer
        Dim MOD_FUNC As Short
        Dim group As Short
        Dim GroupScanOn As Boolean
        Dim FloatType As Short

        Dim MemType As Short
        Dim FileNum As Integer
        Dim StartAdd As Integer
        Dim BIT As Integer
        Dim WordSize As Short
    End Structure
    ''' <summary>
    ''' As with MESS, the bound is inclusive, giving 1001 scan entries indexed 0 through 1000.
    ''' </summary>
    Public Scan_Rate(1000) As SSCAN
    Public Scan_list_cnt As Object
    Public SystemPath As String

    Public NoCTontrolMdbFile As Boolean
    Public NoCTscanIOMdbFile As Boolean
    Public DemoTime As Object
    ''' <summary>
    ''' Set by CheckKeycodes to 0 on a code match and to -1 otherwise; -1 is the numeric value of
    ''' True in Visual Basic.
    ''' </summary>
    Public ProtectOn As Short
    Public ProtectOnSlv As Short
    '##################### declare external functions ################################
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As StringBuilder, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer

    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer

    Public Declare Function GetPrivateProfileSection Lib "kernel32" Alias _
    "GetPrivateProfileSectionA" (ByVal lpAppName As String, _
    ByVal lpReturnedString As String, ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' The ANSI variant fills a caller-supplied fixed-length string; SystemDirectory supplies a
    ''' 145-character buffer and trims it at the first NUL.
    ''' </summary>
    Public Declare Function GetSystemDirectory _
    Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, _
                                                ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' The result is 1 if bit "place" of Byte_value is set, else 0; for example, value 6 with place
    ''' 1 gives 6 And 2 = 2, so the result is 1.
    ''' </summary>
    Public Function bit_value(ByRef Byte_value As Short, ByRef place As Short) As Short
        If (Byte_value And (2 ^ place)) > 0 Then
            bit_value = 1
        Else
            bit_value = 0
        End If
    End Function
    ''' <summary>
    ''' The result comes back through the ByRef Dec argument, not a return value: BIT 3 sets Dec to
    ''' 8.
    ''' </summary>
    Public Sub BitToDec(ByRef BIT As Integer, ByRef Dec As Integer)
        Dec = 2 ^ BIT
    End Sub
    ''' <summary>
    ''' Hex pairs are read from index 1 onward and the packed bytes are written from index 0 upward,
    ''' in the same array. This in-place overwrite works because the write index always trails the
    ''' read index. For example, ':','0','1','0','3' with quan 4 leaves num(0)=1 and num(1)=3. The
    ''' array needs at least quan+1 elements, since num(J+1) is read.
    ''' </summary>
    Public Sub CAscToBinary(ByRef num() As Byte, ByRef quan As Short)
        '  converts hex ASCII variable of 4 bytes into 2 binary bytes, from the ASCII to binary
        Dim i, J As Short
        Dim hexPair As String

        For J = 1 To quan Step 2
            hexPair = Chr(num(J)) + Chr(num(J + 1))
            num(i) = ValHex(hexPair)
            i += 1
        Next
    End Sub
    Public Sub CBinaryToAsc(ByRef num() As Byte, ByRef quan As Short, ByRef msg As String)
        Dim i As Short

        msg = ":"
        ' Bytes from index 1 through quan become two uppercase hex digits each, padded with a
        ' leading zero, so 10 becomes "0A"; num(0) is not emitted.
        For i = 1 To quan Step 1
            msg = msg & Right("00" & Hex(num(i)), 2)
        Next i


    End Sub
    Public Sub copy_part_data()


    End Sub
    ''' <summary>
    ''' The loop runs places 0 through 8, giving a nine-character string, most significant bit
    ''' first; 5 becomes "000000101".
    ''' </summary>
    Public Function Dec_to_Bin(ByRef Byte_value As Short) As String
        Dim num As String
        Dim SRegVal As String
        For place As Short = 0 To 8
            If (Byte_value And (2 ^ place)) > 0 Then
                num = "1"
            Else
                num = "0"
            End If
            SRegVal = num & SRegVal
        Next place
        Dec_to_Bin = SRegVal
    End Function

    Public Sub delay()


    End Sub
    ''' <summary>
    ''' Busy-waits for preset seconds while pumping window messages, so the UI stays responsive
    ''' during the wait.
    ''' </summary>
    Public Sub DelayPre(ByRef preset As Single)
        Dim start As Double
        Dim finish As Double
        start = Microsoft.VisualBasic.DateAndTime.Timer
        Do Until finish >= preset
            System.Windows.Forms.Application.DoEvents()
            finish = Microsoft.VisualBasic.DateAndTime.Timer - start
            ' Timer counts seconds since midnight, so the elapsed value goes negative after
            ' midnight; the wait then restarts from zero, which can lengthen the total delay.
            If finish < -1 Then
                start = Microsoft.VisualBasic.DateAndTime.Timer
                finish = 0
            End If
        Loop
    End Sub

    Public Function GetChar(ByRef Channel As Object) As Object

        Dim [char] As Object

    End Function
    ''' <summary>
    ''' lastCheck starts empty and stays so if codes.xml or its node cannot be read, which never
    ''' equals ProtectCode, so ProtectOn ends at -1.
    ''' </summary>
    Public Sub CheckKeycodes()
        Dim lastCheck As String = ""
        ReadXmlnew(lastCheck)
        If lastCheck = ProtectCode Then
            ProtectOn = 0
        Else
            ProtectOn = -1
        End If
        DemoTime = Now
    End Sub
    ''' <summary>
    ''' codes.xml is resolved against the current working directory; any load or parse exception is
    ''' swallowed, leaving code as the caller passed it.
    ''' </summary>
    Private Sub ReadXmlnew(ByRef code As String)

        Dim myXmlDocument As New System.Xml.XmlDocument
        Try
            myXmlDocument.Load("codes.xml")
            Dim xn As System.Xml.XmlNode = myXmlDocument.SelectSingleNode("/Keycodes/FINSComNet/command")
            If Not xn Is Nothing Then
                code = xn.InnerText
            Else
                Exit Sub
            End If
        Catch ex As System.Exception
        End Try


    End Sub
    ''' <summary>
    ''' Unlike ReadXmlnew, this routine uses the ModComNet path, replaces the text of the node's
    ''' first child, and has no exception handling, so a failed load or save propagates to the
    ''' caller.
    ''' </summary>
    Private Sub WriteXMLnew()
        Dim myXmlDocument As New System.Xml.XmlDocument
        'Depending upon your location of your file, you
        'may have to use an overloaded version of the Load() 
        'that suits your application.
        myXmlDocument.Load("codes.xml")
        Dim xn As System.Xml.XmlNode = myXmlDocument.SelectSingleNode("/Keycodes/ModComNet/command")
        If Not xn Is Nothing Then
            xn.ChildNodes(0).InnerText = "61043234"
        End If
        myXmlDocument.Save("codes.xml")

    End Sub
    Public Sub GetINI()

    End Sub
    Public Sub GetINIold()

    End Sub

    ''' <summary>
    ''' GetChar is polled repeatedly. Characters other than CR, LF and values of zero or less are
    ''' appended. Each empty, CR or LF read costs one of 300000 tries, and running out returns
    ''' Chr(255).
    ''' </summary>
    Public Function InputComLn(ByRef port As Object) As String
        Dim new_chars As Object
        Dim num_of_loops As Integer = 300000 ' try for 0.1 sec
        Dim msg As String
        Do
            new_chars = GetChar(port)
            If (new_chars > 0 And new_chars <> vbCr And new_chars <> vbLf) Then
                msg = msg & Chr(CInt(new_chars))
            Else
                num_of_loops -= 1
                If num_of_loops < 0 Then
                    ' send error to calling function
                    InputComLn = Chr(255)
                    Exit Function
                End If
            End If
        Loop Until new_chars = vbLf
        ' A completed line containing "ERROR" is reported with the same Chr(255) marker as a
        ' timeout, so callers test for that one value.
        If (InStr(msg, "ERROR") > 0) Then
            InputComLn = Chr(255)
        Else
            InputComLn = msg
        End If
    End Function

    ''' <summary>
    ''' Same scheme as Dec_to_Bin but over places 0 through 15, giving sixteen characters; 5 becomes
    ''' "0000000000000101".
    ''' </summary>
    Public Function LongDec_to_Bin(ByRef Byte_value As Integer) As String
        Dim num As String
        Dim SRegVal As String
        For place As Short = 0 To 15
            If (Byte_value And (2 ^ place)) > 0 Then
                num = "1"
            Else
                num = "0"
            End If
            SRegVal = num & SRegVal
        Next place
        LongDec_to_Bin = SRegVal
    End Function

    ''' <summary>
    ''' The API's return count is not used; the path is instead cut at the first NUL in the buffer.
    ''' </summary>
    Public Function SystemDirectory() As String
        Dim i As Integer
        Dim SysPath As String
        Dim bufstr As String = New String(Chr(0), 145)
        i = GetSystemDirectory(bufstr, 145)
        SysPath = Left(bufstr, InStr(bufstr, Chr(0)) - 1)
        SystemDirectory = SysPath

    End Function


    ''' <summary>
    ''' The order matters: SystemPath is filled before GetINI runs, and DemoTime is stamped last.
    ''' </summary>
    Public Sub Main()
        dpath = ""
        SystemPath = SystemDirectory()
        Call GetINI()
        DemoTime = Now
    End Sub

    Public Function makecrc(ByRef msg2 As String) As String
        Dim crc As UShort
        Dim index As Short
        Dim temp As Short
        Dim MyNum As Byte
        Dim MyNumLen As Short
        Dim Msg3 As String

        MyNumLen = Len(msg2)

        MyNum = 12 'Function Code: Execute PLC 
        makecrc = Chr(index) + Chr(temp)
    End Function

    Public Function makecrcAB(ByRef msg2 As String) As String
        Dim crc As Integer
        Dim index As Integer
        Dim temp As Integer

        Dim MyNumLen As Integer
        Dim Msg3 As String

        MyNumLen = Len(msg2)

        makecrcAB = Chr(temp) + Chr(index)
    End Function
    ''' <summary>
    ''' Starts at position 2 to skip the leading ':' and adds each two-character hex byte. The sum
    ''' is then negated and masked to its low byte, giving the Modbus ASCII LRC. For ":0103", 1+3=4,
    ''' -4 And 255 = 252, and the result is "FC".
    ''' </summary>
    Public Function MakeLRC(ByRef msg As String) As String

        Dim index As Short
        Dim chksum As Integer
        Dim TempMsg As String
        For index = 2 To Len(msg) Step 2
            TempMsg = Mid(msg, index, 2)
            chksum += ValHex(TempMsg)
        Next index
        MakeLRC = Right("00" & Hex(-chksum And 255), 2)

    End Function
    Public Function Modbus_Format_Msg(ByRef slave As Object, ByRef Address As Integer, ByRef NumOfRegs As Integer, ByRef NumOfPts As Short) As String

    End Function
    Public Sub opencomports()


    End Sub

    ''' <summary>
    ''' Parses "device;node1;...;node5;item". The result is -1 on success and 0 on failure. Outputs
    ''' are written as each field is read, so a later failure leaves the earlier ones changed. Node
    ''' fields that are absent keep the caller's values.
    ''' </summary>
    Public Function ParseAdd(ByRef pstr As Object, ByRef ItemAdd As Integer, ByRef DeviceAdd As Short, ByRef Node1 As Short, ByRef Node2 As Short, ByRef node3 As Short, ByRef node4 As Short, ByRef node5 As Short) As Short
        On Error GoTo CleanUp_Exit
        Dim TestStr As String
        Dim textLength As Short
        Dim digits As String
        Dim i As Short
        Dim ch As String

        ' Without a semicolon, the whole text is the item address: "300" sets ItemAdd to 300 and
        ' returns -1 without touching the device or node outputs.
        If InStr(1, pstr, ";") > 0 Then


            TestStr = LTrim(pstr)
            textLength = Len(TestStr)
            digits = ""

            i = 0
            Do
                i = i + 1
                ch = Mid(TestStr, i, 1)
                ' Digits are gathered until the first non-digit; past the end, Mid returns an
                ' empty string, which IsNumeric rejects, so the loop also stops there.
                If Not (IsNumeric(ch) And ch <> ";" And ch <> " " And i <= textLength) Then Exit Do
                digits &= ch
            Loop
            ' A field that does not start with a digit, such as ";5" or "x;5", fails the whole
            ' parse.
            If Len(digits) < 1 Then Return 0

            DeviceAdd = CShort(digits)
        Else
            ItemAdd = CInt(pstr)
            Return -1
        End If


        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'find the nodes now

        TestStr = LTrim(Right(LTrim(TestStr), textLength - i))
        ' Dropping the first i characters removes the digits and their delimiter. For example,
        ' with "5;12;300", the device loop stops at i=2, so Right keeps 8-2=6 characters,
        ' "12;300". Node1 is then 12, and "300" remains for the item.
        If InStr(1, TestStr, ";") > 0 Then
            textLength = Len(TestStr)
            digits = ""

            i = 0
            Do
                i = i + 1
                ch = Mid(TestStr, i, 1)
                If Not (IsNumeric(ch) And ch <> ";" And ch <> " " And i <= textLength) Then Exit Do
                digits &= ch
            Loop
            If Len(digits) < 1 Then Return 0

            Node1 = CShort(digits)
            TestStr = LTrim(Right(LTrim(TestStr), textLength - i))
        End If

        If InStr(1, TestStr, ";") > 0 Then
            textLength = Len(TestStr)
            digits = ""

            i = 0
            Do
                i = i + 1
                ch = Mid(TestStr, i, 1)
                If Not (IsNumeric(ch) And ch <> ";" And ch <> " " And i <= textLength) Then Exit Do
                digits &= ch
            Loop
            If Len(digits) < 1 Then Return 0

            Node2 = CShort(digits)
            TestStr = LTrim(Right(LTrim(TestStr), textLength - i))
        End If


        If InStr(1, TestStr, ";") > 0 Then
            textLength = Len(TestStr)
            digits = ""

            i = 0
            Do
                i = i + 1
                ch = Mid(TestStr, i, 1)
                If Not (IsNumeric(ch) And ch <> ";" And ch <> " " And i <= textLength) Then Exit Do
                digits &= ch
            Loop
            If Len(digits) < 1 Then Return 0

            node3 = CShort(digits)
            TestStr = LTrim(Right(LTrim(TestStr), textLength - i))
        End If

        If InStr(1, TestStr, ";") > 0 Then
            textLength = Len(TestStr)
            digits = ""

            i = 0
            Do
                i = i + 1
                ch = Mid(TestStr, i, 1)
                If Not (IsNumeric(ch) And ch <> ";" And ch <> " " And i <= textLength) Then Exit Do
                digits &= ch
            Loop
            If Len(digits) < 1 Then Return 0

            node4 = CShort(digits)
            TestStr = LTrim(Right(LTrim(TestStr), textLength - i))
        End If
        ' This is the last node slot. Any semicolon still left after it reaches the final CInt,
        ' which raises an error and sends control to CleanUp_Exit.
        If InStr(1, TestStr, ";") > 0 Then


            textLength = Len(TestStr)
            digits = ""

            i = 0
            Do
                i = i + 1
                ch = Mid(TestStr, i, 1)
                If Not (IsNumeric(ch) And ch <> ";" And ch <> " " And i <= textLength) Then Exit Do
                digits &= ch
            Loop
            If Len(digits) < 1 Then Return 0

            node5 = CShort(digits)

            TestStr = LTrim(Right(LTrim(TestStr), textLength - i))
        End If


        ' The text left after all node fields must convert to a number; CInt errors, including
        ' overflow, jump to CleanUp_Exit.
        ItemAdd = CInt(TestStr)
        Return -1


' Every runtime error in the parse lands here and is reported as 0, the same result as a missing
' field.
CleanUp_Exit:
        Return 0

    End Function
    Public Sub Process_IO()

    End Sub
    Public Function RAW_RIRM(ByRef REG As Object) As Integer

    End Function
    Public Function RAW_RORM(ByRef REG As Object) As Integer

    End Function
    Public Sub ReadAlarmsDB()

    End Sub
    Public Sub READ_INI()

    End Sub
    Public Sub ReadScanDB()

    End Sub
    Public Sub recorderror(ByRef rerr As Object)

        ' A Select Case on an Object compares the value against the constants above, matching them
        ' whatever the letter case.
        Select Case rerr
            Case modbuslrcerr

                Dim iolocation As Object

            Case modbuscommot

                Dim oterror As Object
            Case Else

        End Select
    End Sub
    Public Function RIDM(ByRef REG As Object) As Integer

    End Function
    Public Function RODM(ByRef REG As Object) As Integer

    End Function

    ''' <summary>
    ''' Digits are weighted from the rightmost one up, by 1, 16, 256 and so on: "1F" gives 15*1 +
    ''' 1*16 = 31. An empty string gives 0.
    ''' </summary>
    Public Function ValHex(ByRef h As String) As Integer
        Dim i As Short
        Dim Sum As Integer
        Dim First As Integer
        First = 1

        For i = Len(h) To 1 Step -1
            Sum = Sum + ValHexCh(Mid(h, i, 1)) * First
            First = First * 16
        Next i
        ValHex = Sum

    End Function
    Public Function ValHexCh(ByRef h As String) As Object
        ' Characters sorting above "@" are taken as letters, so 'A' gives 65-55=10; others as
        ' digits, so '0' gives 0. Only uppercase A to F map to 10 through 15.
        If h > "@" Then
            ValHexCh = Asc(h) - 55
        Else
            ValHexCh = Asc(h) - 48
        End If

    End Function

    Public Sub BinarySearch()

        Dim j, High, Low, Incr As Short

        For J = 1 To 1000
            Low = 1
            Incr = 500
            High = Incr
            Do
                ' Dividing a Short produces a Double that is rounded back with banker's rounding.
                ' Incr thus runs 500, 250, 125, 62, 31, 16, 8, 4, 2, 1, 0, and reaching 0 ends the
                ' inner loop.
                Incr = Incr / 2
                If Low = -1 Then High = High + Incr
                If Low = 1 Then High = High - Incr
            Loop While Low <> 0 And Incr > 0
        Next J
        If Low <> 0 Then
        End If
    End Sub

End Module
''' <summary>
''' Property-grid editor that replaces in-place editing of a FINScom serial property with the
''' CommSettings dialog.
''' </summary>
Class SelectedEditor
    Inherits UITypeEditor

    Public Sub New()


    End Sub

    Public Overloads Overrides Function GetEditStyle( _
                                         ByVal context As ITypeDescriptorContext) _
                                         As UITypeEditorEditStyle


        ' A Modal style makes the property grid show an ellipsis button that calls EditValue.
        Return UITypeEditorEditStyle.Modal

    End Function
    'Displays an instance of the custom control in a modal dialog box.
    Public Overloads Overrides Function EditValue( _
     ByVal context As ITypeDescriptorContext, _
     ByVal provider As IServiceProvider, _
      ByVal value As [Object]) As [Object]

        Dim edSvc As IWindowsFormsEditorService = _
          CType(provider.GetService( _
          GetType(IWindowsFormsEditorService)),  _
          IWindowsFormsEditorService)
        ' Without the editor service, no dialog can be hosted, so the property keeps its current
        ' value.
        If edSvc Is Nothing Then
            Return value
        End If
        Dim ReturnString As Object
        ' The second space-separated word of the context's text is taken as the name of the
        ' property being edited, and it decides what is returned below.
        Dim contextWords() As String = Split(context.ToString, " ")
        Dim FinsIO As FINScom = CType((context.Instance), FINScom)
        Dim cs As New CommSettings
        cs.CommPort = FinsIO.CommPort
        cs.BaudRate = FinsIO.CommBaudRate
        cs.Bits = FinsIO.CommDataBits
        ' The FINScom properties hold these settings as integers, so they are turned into
        ' System.IO.Ports enum names for the dialog and parsed back afterwards.
        cs.Parity = System.Enum.GetName(GetType(System.IO.Ports.Parity), FinsIO.CommParity)
        cs.StopBit = System.Enum.GetName(GetType(System.IO.Ports.StopBits), FinsIO.CommStopBits)
        cs.FlowControl = System.Enum.GetName(GetType(System.IO.Ports.Handshake), FinsIO.CommHandshaking)
        cs.DTR = FinsIO.CommDTREnable
        cs.RTS = FinsIO.CommRTSEnable

        'displaying the UI
        cs.ShowDialog()
        'converting
        Dim s As String = cs.BaudRate + "," + cs.Parity + "," + cs.Bits + "," + cs.StopBit
        'assigning to the properties
        FinsIO.CommPort = cs.CommPort
        ' Every serial property is rewritten from the dialog, not only the one being edited, and
        ' this happens however the dialog was closed.
        FinsIO.CommBaudRate = CInt(cs.BaudRate)
        FinsIO.CommDataBits = CInt(cs.Bits)
        FinsIO.CommParity = CInt(System.Enum.Parse(GetType(System.IO.Ports.Parity), cs.Parity))
        FinsIO.CommStopBits = CInt(System.Enum.Parse(GetType(System.IO.Ports.StopBits), cs.StopBit))
        FinsIO.CommHandshaking = CInt(System.Enum.Parse(GetType(System.IO.Ports.Handshake), cs.FlowControl))

        ' The returned value becomes the edited property's new value: CommSettings receives the
        ' comma-joined baud, parity, bits and stop-bit text, and the numeric properties receive
        ' integers.
        If Trim(contextWords(1)) = "CommPort" Then
            Return cs.CommPort
        ElseIf Trim(contextWords(1)) = "CommSettings" Then
            Return s
        ElseIf Trim(contextWords(1)) = "CommBaudRate" Then
            Return CInt(cs.BaudRate)
        ElseIf Trim(contextWords(1)) = "CommDataBits" Then
            Return CInt(cs.Bits)
        Else
            Return ReturnString
        End If

    End Function
End Class
