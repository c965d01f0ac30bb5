Imports SmartGen.Common
Imports HGM6120TD.ParaSet_6100N_4G
''' <summary>The link as the library gives it, and the picture the custom theme page chose.</summary>
Public Class Common_6100N_4G
    Inherits SmartGen.Common
    ''' <summary>The start-up picture to send with the next configuration write (Nothing: none).</summary>
    Public Shared PictureData() As UInt16
    Public Const Addr_Picture As Integer = 4000

    ''' <summary>Sends PictureData from Addr_Picture on; True when there is none to send.</summary>
    Public Shared Function WritePicture() As Boolean
        If PictureData Is Nothing Then Return True
        For p As Integer = 0 To PictureData.Length - 1 Step BigConfig.Piece
            Dim n As Integer = Math.Min(BigConfig.Piece, PictureData.Length - p)
            Array.Copy(PictureData, p, TxWords, 0, n)
            If ReadWriteData(ModAddr, 16, Addr_Picture + p, n, 0) = False Then Return False
        Next
        ComCmd.WritePicture = False
        Return True
    End Function
End Class

''' <summary>The local steps of the main cycle: blocks with the progress bar, and the event log.</summary>
Module RWData_6100N_4G
    ''' <summary>The main window's progress bar.</summary>
    Public ReadOnly Property ProgressBar As ToolStripProgressBar
        Get
            Return SmartGen.Common.ProgressBar
        End Get
    End Property

    ''' <summary>On failure these hide the bar, clear the request, report and return False.</summary>
    Function ReadConfig(ByRef _BigConfig As BigConfig, ByVal _barValue As Integer) As Boolean
        ProgressBar.Value = _barValue
        If _BigConfig.ReadConfig() = False Then
            ComCmd.RConfig = False
            ProgressBar.Visible = False
            WorkMain_6100N_4G.RestoreInitPassword()
            MsgBox(Info(info_Text.读取数据失败), MsgBoxStyle.Information, Info(info_Text.提示))
            Return False
        End If
        Return True
    End Function
    Function ReadModConfig(ByRef _BigConfig As BigConfig, ByVal _barValue As Integer) As Boolean
        ProgressBar.Value = _barValue
        If _BigConfig.ReadModValue() = False Then
            ComCmd.WConfig = False
            ProgressBar.Visible = False
            MsgBox(Info(info_Text.写入数据失败), MsgBoxStyle.Information, Info(info_Text.提示))
            Return False
        End If
        Return True
    End Function
    Function WriteConfig(ByRef _BigConfig As BigConfig, ByVal _CurrBarValue As Integer, ByVal _barValue As Integer) As Boolean
        If _BigConfig.WriteConfig(_CurrBarValue, _barValue) = False Then
            ComCmd.WConfig = False
            ProgressBar.Visible = False
            BtnCancel.Visible = False
            MsgBox(Info(info_Text.写入数据失败), MsgBoxStyle.Information, Info(info_Text.提示))
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The event log at EventAddr: word 0 is the number of records, then EventWords words a record:
    ''' type, item, year, month, day, hour, minute, second and the 17 values of _EventRecord.
    ''' </summary>
    Public Const EventWords As Integer = 25
    Function ReadMoreEventlog() As Boolean
        ProgressBar.Value = 0
        ProgressBar.Visible = True
        If ReadWriteData(ModAddr, 3, EventAddr, 1, 0) = False Then Return False
        Dim count As Integer = Math.Min(InData(0), EventCount)
        ReDim EventRecord(count - 1)
        For r As Integer = 0 To count - 1
            If ReadWriteData(ModAddr, 3, EventAddr + 1 + r * EventWords, EventWords, 0) = False Then Return False
            Dim v() As String = InData.Skip(8).Select(Function(w) CStr(w)).ToArray
            With EventRecord(r)
                .EventType = InData(0) : .EventItem = InData(1)
                .EventDate = InData(2) & "-" & Format(InData(3), "00") & "-" & Format(InData(4), "00")
                .EventTime = Format(InData(5), "00") & ":" & Format(InData(6), "00") & ":" & Format(InData(7), "00")
                .市电UAB = v(0) : .市电UBC = v(1) : .市电UCA = v(2) : .市电频率 = v(3)
                .发电UAB = v(4) : .发电UBC = v(5) : .发电UCA = v(6) : .发电频率 = v(7)
                .A相电流 = v(8) : .B相电流 = v(9) : .C相电流 = v(10)
                .水温温度值 = v(11) : .油压值 = v(12) : .液位值 = v(13) : .转速 = v(14) : .电池电压 = v(15) : .有功功率 = v(16)
            End With
            ProgressBar.Value = (r + 1) * 100 \ count
            Application.DoEvents()
        Next
        Return True
    End Function
    ''' <summary>Empties the event log (its record count set to 0).</summary>
    Function ClearEvent() As Boolean
        Return ReadWriteData(ModAddr, 6, EventAddr, 0, 0)
    End Function
End Module
