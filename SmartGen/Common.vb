Imports System.IO.Ports
''' <summary>
''' What the program and the controller models share: the open page, the main window's parts, the
''' pending commands, and the Modbus RTU link to the controller (the serial port, or the cloud
''' server when ComStyle = 4). A model class inherits it and overrides the tree, the pages, the
''' files and the cycle.
''' </summary>
Public Class Common
    ''' <summary>
    ''' Values are the language codes of the settings: 0 simplified Chinese, 1 English, 2 traditional
    ''' Chinese. The pages use different spellings of the same two Chinese members.
    ''' </summary>
    Public Enum _Language
        zh_cn = 0
        C = 0
        C_ZH = 0
        E = 1
        zh_tw = 2
        TW = 2
        TW_ZH = 2
    End Enum
    Public Enum _AlarmType
        pwrNO
        pwrOFF
        pwrShut
        AlarmType_8
    End Enum
    Public Enum ReadPWResult
        通讯失败
        密码错误
        密码正确
    End Enum
    Public Enum pParaEnum
        ETHERNET_CLIENT_MODBUS_RTU = 4
    End Enum

    ''' <summary>
    ''' Requests that the main cycle carries out. RemoteControl is the command number plus one (0:
    ''' none); WriteJZData is the first register of a calibration write (0: none).
    ''' </summary>
    Public Class ComCmd
        Public Shared RConfig As Boolean
        Public Shared WConfig As Boolean
        Public Shared RData As Integer
        Public Shared RLCDDisPlay As Boolean
        Public Shared RModeConfig As Boolean
        Public Shared RemoteControl As Integer
        Public Shared ReadEventLog As Boolean
        Public Shared ClrEventLog As Boolean
        Public Shared WritePicture As Boolean
        Public Shared ReadMonitorData As Boolean
        Public Shared ReadJZData As Boolean
        Public Shared ReadUnicode As Boolean
        Public Shared WriteZiKuFlag As Boolean
        Public Shared WriteJZData As ULong
    End Class

    Public ContrMonitorName As String
    Public Shared ContrConfigName As String = ""
    Public Shared ComStyle As Integer
    Public Shared fr As Form
    Public Shared Frm_MDI As Form
    Public Shared TopLable As Control
    Public Shared BtnCancel As ToolStripItem
    Public Shared ProgressBar As ToolStripProgressBar
    Public Shared CancelFlag As Boolean
    Public Shared ModAddr As Byte = 1
    Public Shared ReadConfig_OK_Flag As Boolean
    Public Shared Com_Err As Boolean
    Public Shared Com_Refresh As Boolean
    Public Shared ComData_Err As Boolean
    Public Shared ReadContrName As Boolean
    Public Shared warnFrmShow As Boolean
    Public Shared AlarmType As _AlarmType
    Public Shared Language As _Language

    ''' <summary>The serial port the main window opens.</summary>
    Public Shared ComPort As New SerialPort
    ''' <summary>Words of the last function 3 reply, and the coil bytes of the last function 1 reply.</summary>
    Public Shared RxWords() As UInt16
    Public Shared RxBytes(31) As Byte
    ''' <summary>The words that a function 16 call sends, from its DataStart index on.</summary>
    Public Shared TxWords(122) As UInt16
    ''' <summary>The model whose cycle ran last: the words a read brings are handed to it.</summary>
    Protected Shared Active As Common

    Public Sub New()
        Active = Me
    End Sub

    Public Overridable Sub LoadTree(ByRef TV As TreeView)
    End Sub
    Public Overridable Sub TreeViewEvents(ByVal e As TreeViewEventArgs)
    End Sub
    Public Overridable Function SaveFile(ByVal FileName As String) As Boolean
        Return False
    End Function
    Public Overridable Function LoadFile(ByVal FileName As String) As Boolean
        Return False
    End Function
    Public Overridable Function ConvertConfigFile(ByVal Filename As String, ByVal tempStr As String) As Boolean
        Return False
    End Function
    ''' <summary>The shared part of every model's cycle: the link now serves this model.</summary>
    Public Overridable Sub Main_Cycle()
        Active = Me
    End Sub
    ''' <summary>Hands the model the words and coil bytes of a read (the model's own data arrays).</summary>
    Protected Overridable Sub TakeData(ByVal Func As Integer, ByVal Count As Integer)
    End Sub
    ''' <summary>The module password the model holds.</summary>
    Protected Overridable Property HeldPassword As UInt16

    ''' <summary>
    ''' The text of a message key in the current language: the key's enum type sits beside three
    ''' String() fields named after it with _C, _TW and _E, in the order of the enum.
    ''' </summary>
    Public Shared Function Info(ByVal x As [Enum]) As String
        Dim t As Type = x.GetType()
        Dim suffix As String = If(Language = _Language.C, "_C", If(Language = _Language.TW, "_TW", "_E"))
        Dim texts As String() = t.DeclaringType.GetField(t.Name & suffix).GetValue(Nothing)
        Return texts(Convert.ToInt32(x))
    End Function

    ''' <summary>Fills a ComboBox with the list of the current language.</summary>
    Public Shared Sub AddComboItem(ByVal cb As ComboBox, ByVal c() As String, ByVal tw() As String, ByVal e() As String)
        cb.Items.Clear()
        cb.Items.AddRange(If(Language = _Language.C, c, If(Language = _Language.TW, tw, e)))
    End Sub

    Public Shared Function Txt(ByVal c As String, ByVal tw As String, ByVal e As String) As String
        Return If(Language = _Language.C, c, If(Language = _Language.TW, tw, e))
    End Function

#Region "Modbus RTU"
    Public Shared Function CRC16(ByVal buf() As Byte, ByVal len As Integer) As UInt16
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To len - 1
            crc = crc Xor buf(i)
            For b As Integer = 1 To 8
                crc = If((crc And 1) = 1, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        Return crc
    End Function

    ''' <summary>
    ''' The request frame: functions 1 and 3 read Value coils or words from Start, 5 and 6 write
    ''' Value at Start, 16 writes Value words of TxWords from DataStart on. The CRC goes low byte first.
    ''' </summary>
    Public Shared Function BuildFrame(ByVal Addr As Integer, ByVal Func As Integer, ByVal Start As Integer, ByVal Value As Integer, ByVal DataStart As Integer) As Byte()
        Dim f As New List(Of Byte) From {CByte(Addr), CByte(Func), CByte((Start >> 8) And &HFF), CByte(Start And &HFF), CByte((Value >> 8) And &HFF), CByte(Value And &HFF)}
        If Func = 16 Then
            f.Add(CByte(Value * 2))
            For i As Integer = 0 To Value - 1
                f.Add(CByte(TxWords(DataStart + i) >> 8))
                f.Add(CByte(TxWords(DataStart + i) And &HFF))
            Next
        End If
        Dim crc As UInt16 = CRC16(f.ToArray, f.Count)
        f.Add(CByte(crc And &HFF))
        f.Add(CByte(crc >> 8))
        Return f.ToArray
    End Function

    ''' <summary>The length of a good reply to the request, or 0 when none comes (a broadcast write).</summary>
    Public Shared Function ReplyLength(ByVal Addr As Integer, ByVal Func As Integer, ByVal Value As Integer) As Integer
        Select Case Func
            Case 1
                Return 5 + (Value + 7) \ 8
            Case 3
                Return 5 + Value * 2
            Case Else
                Return If(Addr = 0, 0, 8)
        End Select
    End Function

    ''' <summary>
    ''' Checks a reply against its request and keeps what a read brings in RxWords or RxBytes. False
    ''' for a short reply, a bad CRC, another address or function, or an exception reply.
    ''' </summary>
    Public Shared Function CheckReply(ByVal req() As Byte, ByVal rep() As Byte) As Boolean
        If rep Is Nothing OrElse rep.Length < 5 Then Return False
        If CRC16(rep, rep.Length - 2) <> (rep(rep.Length - 2) Or (CInt(rep(rep.Length - 1)) << 8)) Then Return False
        If rep(0) <> req(0) OrElse rep(1) <> req(1) Then Return False
        Select Case req(1)
            Case 1
                If rep.Length <> 5 + rep(2) Then Return False
                Array.Copy(rep, 3, RxBytes, 0, rep(2))
            Case 3
                If rep.Length <> 5 + rep(2) Then Return False
                ReDim RxWords(rep(2) \ 2 - 1)
                For i As Integer = 0 To rep(2) \ 2 - 1
                    RxWords(i) = (CInt(rep(3 + i * 2)) << 8) Or rep(4 + i * 2)
                Next
            Case Else
                For i As Integer = 2 To 5
                    If rep(i) <> req(i) Then Return False
                Next
        End Select
        Return True
    End Function

    ''' <summary>
    ''' One Modbus RTU exchange with the controller (see BuildFrame for the arguments), over the
    ''' serial port or, when ComStyle = 4, through the cloud server. A read hands its words and coil
    ''' bytes to the model. ComData_Err tells whether it failed, Com_Err whether the port could not be used.
    ''' </summary>
    Public Shared Function ReadWriteData(ByVal Addr As Integer, ByVal Func As Integer, ByVal Start As Integer, ByVal Value As Integer, ByVal DataStart As Integer) As Boolean
        Dim ok As Boolean
        If Func = 3 AndAlso Value > 125 Then
            ' More words than one reply carries: read 125 at a time.
            Dim all(Value - 1) As UInt16
            For p As Integer = 0 To Value - 1 Step 125
                ok = Exchange(Addr, Func, Start + p, Math.Min(125, Value - p), DataStart)
                If Not ok Then Exit For
                Array.Copy(RxWords, 0, all, p, RxWords.Length)
            Next
            RxWords = all
        Else
            ok = Exchange(Addr, Func, Start, Value, DataStart)
        End If
        ComData_Err = Not ok
        If ok AndAlso (Func = 1 Or Func = 3) AndAlso Active IsNot Nothing Then Active.TakeData(Func, Value)
        Return ok
    End Function

    Private Shared Function Exchange(ByVal Addr As Integer, ByVal Func As Integer, ByVal Start As Integer, ByVal Value As Integer, ByVal DataStart As Integer) As Boolean
        Dim req() As Byte = BuildFrame(Addr, Func, Start, Value, DataStart)
        Dim want As Integer = ReplyLength(Addr, Func, Value)
        Dim rep() As Byte
        If ComStyle = pParaEnum.ETHERNET_CLIENT_MODBUS_RTU Then
            rep = Mod_HTTP.Exchange(req)
        Else
            rep = SerialExchange(req, want)
        End If
        Return rep IsNot Nothing AndAlso (want = 0 OrElse CheckReply(req, rep))
    End Function

    Private Shared Function SerialExchange(ByVal req() As Byte, ByVal want As Integer) As Byte()
        Dim got As New List(Of Byte)
        Try
            ComPort.DiscardInBuffer()
            ComPort.Write(req, 0, req.Length)
            Com_Err = False
            Dim buf(255) As Byte
            Dim until As Date = Now.AddMilliseconds(ComPort.ReadTimeout)
            Do While want > 0 AndAlso got.Count < want AndAlso Now < until
                If got.Count = 5 AndAlso (got(1) And &H80) <> 0 Then Exit Do
                If ComPort.BytesToRead = 0 Then
                    ' The cycle runs on the window's thread: let it paint while the reply comes.
                    Application.DoEvents()
                    Threading.Thread.Sleep(2)
                    Continue Do
                End If
                Dim n As Integer = ComPort.Read(buf, 0, Math.Min(buf.Length, want - got.Count))
                got.AddRange(buf.Take(n))
            Loop
        Catch ex As Exception
            Com_Err = True
            Return Nothing
        End Try
        Return got.ToArray
    End Function

    ''' <summary>
    ''' Reads the module password (Config_1000 口令, register 1073). When it is not the one the model
    ''' holds, asks for it: the right one is kept, a wrong one is said and refused.
    ''' </summary>
    Public Shared Function ReadModulePassword() As ReadPWResult
        If Not ReadWriteData(ModAddr, 3, 1073, 1, 0) Then Return ReadPWResult.通讯失败
        Dim pw As UInt16 = RxWords(0)
        If Active.HeldPassword = pw Then Return ReadPWResult.密码正确
        Dim s As String = InputBox(Txt("请输入模块密码", "請輸入模塊密碼", "Please enter the module password"), Txt("提示", "提示", "Prompt"))
        If s <> "" AndAlso IsNumeric(s) AndAlso Val(s) = pw Then
            Active.HeldPassword = pw
            Return ReadPWResult.密码正确
        End If
        MsgBox(Txt("密码错误", "密碼錯誤", "Wrong password"), MsgBoxStyle.Information, Txt("提示", "提示", "Prompt"))
        Return ReadPWResult.密码错误
    End Function
#End Region
End Class
