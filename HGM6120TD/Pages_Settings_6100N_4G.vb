Imports SmartGen.Common
Imports HGM6120TD.Mod_Enum_6100N_4G
Imports HGM6120TD.ParaSet_6100N_4G
' The settings pages of the tree, each its registers on a Page_6100N_4G.

Public Class Frm_Module
    Inherits Page_6100N_4G
    ''' <summary>
    ''' A checkbox bound to no register, mirroring IFWriteContrPassword.
    ''' </summary>
    Private ReadOnly NewPassword As CheckBox
    Public Sub New()
        Check(Config_1000.面板按键禁止, "面板按鍵禁止", "Panel Keys Disabled")
        Pick(Config_1000.上电模式选择, "上電模式選擇", "Power On Mode", PowerOnMode_C, PowerOnMode_TW, PowerOnMode_E)
        Num(Config_1000.模块地址, "模塊地址", "Module Address", 1, 254)
        Pick(Config_1000.语言选择, "語言選擇", "Language", LanguageList_C, LanguageList_C, LanguageList_E)
        Pick(Config_2000.温度单位, "溫度單位", "Temperature Unit", TempUnit, TempUnit, TempUnit)
        Pick(Config_2000.压力单位, "壓力單位", "Pressure Unit", PressUnit, PressUnit, PressUnit)
        ' Nothing is passed as the register, and the returned CheckBox is kept for ReadValue and
        ' WriteValue.
        NewPassword = Check(Nothing, "修改口令", "Change Password", "修改口令")
        Num(Config_1000.口令, "口令", "Password", 0, 9999)
    End Sub
    ' The password is written to the controller only when the box is ticked.
    Protected Overrides Sub ReadValue()
        ' After the base load, the box shows the current IFWriteContrPassword. WriteValue copies
        ' the box back after the base write, so the flag follows the box at write time.
        MyBase.ReadValue()
        NewPassword.Checked = IFWriteContrPassword
    End Sub
    Protected Overrides Sub WriteValue()
        MyBase.WriteValue()
        IFWriteContrPassword = NewPassword.Checked
    End Sub
End Class

Public Class Frm_Mains
    Inherits Page_6100N_4G
    Public Sub New()
        Num(Config_1000.市电正常延时, "市電正常延時", "Mains Normal Delay", 0, 3600, "s")
        Num(Config_1000.市电异常延时, "市電異常延時", "Mains Abnormal Delay", 0, 3600, "s")
        ' The under-voltage and over-voltage limits are each held to 30 to 620 V on their own.
        Num(Config_1000.市电欠压阈值, "市電欠壓閾值", "Mains Under Voltage", 30, 620, "V")
        Num(Config_1000.市电过压阈值, "市電過壓閾值", "Mains Over Voltage", 30, 620, "V")
        Check(Config_2000.市电不检测选项, "市電不檢測", "Mains Not Detected")
        Check(Config_2000.市电电压互感器使能, "市電電壓互感器使能", "Mains VT Enable")
        ' The VT primary allows up to 30000 V and the secondary up to 1000 V, both from 30 V.
        Num(Config_2000.市电电压互感器初级, "市電電壓互感器初級", "Mains VT Primary", 30, 30000, "V")
        Num(Config_2000.市电电压互感器次级, "市電電壓互感器次級", "Mains VT Secondary", 30, 1000, "V")
        Num(Config_2000.市电有电规则, "市電有電規則", "Mains Available Rule", 0, 3)
        Check(Config_2000.市电异常跳闸使能, "市電異常跳閘使能", "Mains Abnormal Trip Enable")
    End Sub
End Class

Public Class Frm_Gens
    Inherits Page_6100N_4G
    Public Sub New()
        ' The generator pole count is limited to 2 to 64.
        Num(Config_1000.发电机极数, "發電機極數", "Poles", 2, 64)
        Num(Config_1000.发电异常延时, "發電異常延時", "Gen Abnormal Delay", 0, 20, "s", 10)
        Num(Config_1000.发电过压停机阈值, "發電過壓停機閾值", "Gen Over Volt Shutdown", 30, 620, "V")
        Num(Config_1000.发电欠压停机阈值, "發電欠壓停機閾值", "Gen Under Volt Shutdown", 30, 620, "V")
        Num(Config_1000.欠频停机阈值, "欠頻停機閾值", "Under Freq Shutdown", 0, 75, "Hz", 10)
        Num(Config_1000.过频停机阈值, "過頻停機閾值", "Over Freq Shutdown", 0, 75, "Hz", 10)
        ' The AC system is chosen from the ACSystem list, which supplies all three language
        ' columns.
        Pick(Config_1000.交流制式, "交流制式", "AC System", ACSystem, ACSystem, ACSystem)
        Check(Config_2000.发电不检测选项, "發電不檢測", "Gen Not Detected")
        Check(Config_2000.发电电压互感器使能, "發電電壓互感器使能", "Gen VT Enable")
        Num(Config_2000.发电电压互感器初级, "發電電壓互感器初級", "Gen VT Primary", 30, 30000, "V")
        Num(Config_2000.发电电压互感器次级, "發電電壓互感器次級", "Gen VT Secondary", 30, 1000, "V")
        Num(Config_2000.发电机额定频率, "發電機額定頻率", "Rated Frequency", 0, 75, "Hz", 10)
        Num(Config_2000.发电过频警告阈值, "發電過頻警告閾值", "Gen Over Freq Warn", 0, 75, "Hz", 10)
        Num(Config_2000.发电欠频警告阈值, "發電欠頻警告閾值", "Gen Under Freq Warn", 0, 75, "Hz", 10)
        Num(Config_2000.发电过频停机延时, "發電過頻停機延時", "Gen Over Freq Delay", 0, 3600, "s")
        Num(Config_2000.发电欠频停机延时, "發電欠頻停機延時", "Gen Under Freq Delay", 0, 3600, "s")
        Num(Config_2000.发电过压停机延时, "發電過壓停機延時", "Gen Over Volt Delay", 0, 3600, "s")
        Num(Config_2000.发电欠压停机延时, "發電欠壓停機延時", "Gen Under Volt Delay", 0, 3600, "s")
        Num(Config_2000.发电过压警告阈值, "發電過壓警告閾值", "Gen Over Volt Warn", 30, 620, "V")
        Num(Config_2000.发电欠压警告阈值, "發電欠壓警告閾值", "Gen Under Volt Warn", 30, 620, "V")
    End Sub
End Class

Public Class Frm_Timer
    Inherits Page_6100N_4G
    Public Sub New()
        Dim tw() As String = {"燃油輸出時間", "開機延時", "停機延時", "起動次數", "預熱時間", "起動時間", "起動間隔時間", "安全運行時間", "開機怠速時間", "高速暖機時間", "高速散熱時間", "停機怠速時間", "得電停機時間", "等待停穩時間"}
        Dim e() As String = {"Fuel Output Time", "Start Delay", "Stop Delay", "Start Attempts", "Preheat Time", "Cranking Time", "Crank Rest Time", "Safety On Time", "Start Idle Time", "Warming Up Time", "Cooling Time", "Stop Idle Time", "ETS Solenoid Hold", "Fail To Stop Delay"}
        ' The registers from 燃油输出时间 to 等待停稳时间 must be consecutive enum values. k is the offset
        ' into tw and e, so the range must hold exactly 14 members in this label order.
        For i As Integer = Config_1000.燃油输出时间 To Config_1000.等待停稳时间
            Dim k As Integer = i - Config_1000.燃油输出时间
            ' Only the start-attempt count differs, taking 1 to 30 with no unit. Every other timer
            ' takes 0 to 3600 s.
            If i = Config_1000.起动次数 Then
                Num(CType(i, Config_1000), tw(k), e(k), 1, 30)
            Else
                Num(CType(i, Config_1000), tw(k), e(k), 0, 3600, "s")
            End If
        Next
    End Sub
End Class

Public Class Frm_Engine
    Inherits Page_6100N_4G
    Public Sub New()
        ' The flywheel tooth count is limited to 10 to 300.
        Num(Config_1000.发动机齿数, "發動機齒數", "Flywheel Teeth", 10, 300)
        Num(Config_1000.欠速停机阈值, "欠速停機閾值", "Under Speed Shutdown", 0, 6000, "RPM")
        Num(Config_1000.超速停机阈值, "超速停機閾值", "Over Speed Shutdown", 0, 6000, "RPM")
        Num(Config_1000.速度信号丢失延时, "速度信號丟失延時", "Loss Of Speed Delay", 0, 20, "s", 10)
        Num(Config_1000.充电失败电压, "充電失敗電壓", "Charge Alternator Fail", 0, 30, "V", 10)
        Num(Config_1000.电池电压过高阈值, "電池電壓過高閾值", "Battery Over Volt", 12, 40, "V", 10)
        Num(Config_1000.电池电压过低阈值, "電池電壓過低閾值", "Battery Under Volt", 4, 30, "V", 10)
        ' The crank-disconnect condition is entered as a number from 0 to 6, not picked from a
        ' list.
        Num(Config_1000.起动成功条件, "起動成功條件", "Crank Disconnect", 0, 6)
        Num(Config_1000.起动成功时发动机转速, "起動成功時發動機轉速", "Disconnect Speed", 0, 3000, "RPM")
        Num(Config_1000.起动成功时发电频率, "起動成功時發電頻率", "Disconnect Frequency", 0, 30, "Hz", 10)
        Num(Config_1000.起动成功时油压, "起動成功時油壓", "Disconnect Oil Pressure", 0, 400, "kPa")
        Num(Config_1000.起动成功时油压延时, "起動成功時油壓延時", "Disconnect OP Delay", 0, 20, "s")
        Num(Config_2000.发动机类型, "發動機類型", "Engine Type", 0, 40)
        Num(Config_2000.加热器打开阈值, "加熱器打開閾值", "Heater On", 0, 300, "°C")
        Num(Config_2000.加热器关闭阈值, "加熱器關閉閾值", "Heater Off", 0, 300, "°C")
        Num(Config_2000.最长加热时间, "最長加熱時間", "Longest Heating Time", 0, 3600, "s")
        Num(Config_2000.升速脉冲时间, "升速脈衝時間", "Raise Speed Pulse", 0, 20, "s", 10)
        Num(Config_2000.降速脉冲时间, "降速脈衝時間", "Drop Speed Pulse", 0, 20, "s", 10)
        Num(Config_2000.ECU调速步长, "ECU調速步長", "ECU Speed Step", 0, 100, "RPM")
        Num(Config_2000.发动机怠速转速, "發動機怠速轉速", "Idle Speed", 0, 3000, "RPM")
        Num(Config_2000.转速采样选择, "轉速採樣選擇", "Speed Sensing", 0, 3)
    End Sub
End Class

Public Class Frm_Loads
    Inherits Page_6100N_4G
    Public Sub New()
        ' The CT ratio is entered as the primary value, 5 to 6000, shown with the unit text "/5".
        Num(Config_1000.电流互感器变比, "電流互感器變比", "CT Ratio", 5, 6000, "/5")
        Num(Config_1000.满载电流, "滿載電流", "Full Load Current", 5, 6000, "A")
        ' Over current is a percentage from 50 to 130.
        Num(Config_1000.过流百分比, "過流百分比", "Over Current", 50, 130, "%")
        Num(Config_1000.过流延时, "過流延時", "Over Current Delay", 0, 3600, "s")
        Pick(Config_1000.过流类型, "過流類型", "Over Current Type", OverCurrent_C, OverCurrent_TW, OverCurrent_E)
        Num(Config_1000.延时倍率, "延時倍率", "Time Multiplier", 1, 36)
        Pick(Config_2000.过功率动作, "過功率動作", "Over Power Action", Action_C, Action_TW, Action_E)
        Num(Config_2000.过功率阈值, "過功率閾值", "Over Power", 0, 200, "%")
        Num(Config_2000.过功率返回值, "過功率返回值", "Over Power Return", 0, 200, "%")
        Num(Config_2000.过功率延时值, "過功率延時值", "Over Power Delay", 0, 3600, "s")
        Check(Config_2000.有功功率带载百分比使能, "有功功率帶載百分比使能", "Load kW Percentage Enable")
        Num(Config_2000.额定有功功率, "額定有功功率", "Rated Active Power", 0, 6000, "kW")
        Num(Config_2000.过流动作, "過流動作", "Over Current Action", 0, 2)
    End Sub
End Class

Public Class Frm_Switch
    Inherits Page_6100N_4G
    Public Sub New()
        ' The transfer interval allows 0 to 99 s.
        Num(Config_1000.开关转换延时, "開關轉換延時", "Transfer Interval", 0, 99, "s", 10)
        Num(Config_1000.合闸时间, "合閘時間", "Close Time", 0, 20, "s", 10)
        Check(Config_1000.手动模式ATS动作, "手動模式ATS動作", "ATS Action In Manual Mode")
        Num(Config_2000.分闸时间, "分閘時間", "Open Time", 0, 20, "s", 10)
        Check(Config_2000.允许同时带载标志, "允許同時帶載", "Both Loads Allowed")
        ' The ATS1 and ATS2 generator-close selections each take 0 to 3.
        Num(Config_2000.ATS1发电合闸选择, "ATS1發電合閘選擇", "ATS1 Gen Close", 0, 3)
        Num(Config_2000.ATS2发电合闸选择, "ATS2發電合閘選擇", "ATS2 Gen Close", 0, 3)
        Num(Config_2000.合闸检测时间, "合閘檢測時間", "Close Detect Time", 0, 20, "s", 10)
        Check(Config_2000.转换失败警告使能, "轉換失敗警告使能", "Transfer Fail Warn Enable")
        Check(Config_2000.分闸检测使能, "分閘檢測使能", "Open Detect Enable")
        Num(Config_2000.ATS状态2, "ATS狀態2", "ATS State 2", 0, 3)
        Num(Config_2000.ATS延时值2, "ATS延時值2", "ATS Delay 2", 0, 3600, "s")
    End Sub
End Class

''' <summary>A sensor page: its thresholds and its curve (edited in Frm_curve or loaded with FrmSelectCurve).</summary>
Public Class SensorPage_6100N_4G
    Inherits Page_6100N_4G
    ''' <summary>
    ''' CurveType is the combo returned by Pick. Kind selects the curve's slot in BigConfig_1106,
    ''' and Texts holds the page caption in three languages.
    ''' </summary>
    Private ReadOnly CurveType As ComboBox
    Private ReadOnly Kind As _Curve_Type
    Private ReadOnly Texts() As String
    Friend Sub New(ByVal Item As Config_1000, ByVal _Kind As _Curve_Type, ByVal _Texts() As String)
        Kind = _Kind
        Texts = _Texts
        ' The heading is added first, so it appears above the curve row and above the rows each
        ' subclass adds after MyBase.New.
        Heading(Texts(0), Texts(1), Texts(2))
        CurveType = Pick(Item, "曲綫類型", "Curve Type", Pressure_C, Pressure_TW, Pressure_E, "曲线类型")
        Dim edit As New Button With {.Image = My.Resources.Resources.曲线, .Width = 110, .Text = Lang({"编辑曲线", "編輯曲綫", "Edit Curve"}), .TextImageRelation = TextImageRelation.ImageBeforeText}
        Dim load As New Button With {.BackgroundImage = My.Resources.Resources.openfolderHS, .Width = 110, .Text = Lang({"载入曲线", "載入曲綫", "Load Curve"})}
        Dim line As New FlowLayoutPanel With {.AutoSize = True}
        line.Controls.AddRange({edit, load})
        Panel.Controls.Add(line)
        AddHandler edit.Click, AddressOf EditCurve
        AddHandler load.Click, AddressOf LoadCurve
    End Sub
    ''' <summary>
    ''' WriteValue runs first so the page's current values are stored before the editor opens.
    ''' CurveDefine is shared state that Frm_curve uses. After the dialog, the combo takes back
    ''' Curve_Index, which the editor may have changed.
    ''' </summary>
    Private Sub EditCurve(ByVal sender As Object, ByVal e As EventArgs)
        WriteValue()
        CurveDefine.Curve_Index = CurveType.SelectedIndex
        CurveDefine.Curve_Name = CurveType.Text
        CurveDefine.Curve_Type = Kind
        ' Lang picks from the same three captions used for the heading.
        CurveDefine.Curve_Caption = Lang(Texts)
        CurveDefine.Curve_User = True
        Using frmcurve As New Frm_curve
            frmcurve.ShowDialog()
        End Using
        CurveType.SelectedIndex = CurveDefine.Curve_Index
    End Sub
    ''' <summary>
    ''' On OK, eight points are copied from CurveSlot(Kind): X values times 10 go to s to s+7, and Y
    ''' values go to s+8 to s+15. For example, X = 1.5 for point 2 stores 15 at s+2.
    ''' </summary>
    Private Sub LoadCurve(ByVal sender As Object, ByVal e As EventArgs)
        If FrmSelectCurve.ShowDialog = DialogResult.OK Then
            Dim s As Integer = CurveSlot(Kind)
            For I As Integer = 0 To 7
                BigConfig_1106.ConfigList(s + I).IndataValue = selectCurve.PointXY(I).X * 10
                BigConfig_1106.ConfigList(s + 8 + I).IndataValue = selectCurve.PointXY(I).Y
            Next
        End If
    End Sub
End Class

Public Class Frm_TemperatureSensor
    Inherits SensorPage_6100N_4G
    Public Sub New()
        ' The water-temperature type register carries the curve choice, and the curve kind is
        ' temperature.
        MyBase.New(Config_1000.水温类型, _Curve_Type.温度, {"温度传感器", "溫度傳感器", "Temperature Sensor"})
        Num(Config_1000.水温过高停机值, "水溫過高停機值", "High Temp Shutdown", 80, 140, "°C")
        Pick(Config_1000.温度传感器开路动作, "溫度傳感器開路動作", "Open Circuit Action", Sensor_Action_C, Sensor_Action_TW, Sensor_Action_E)
        Check(Config_1000.温度高禁止停机使能, "溫度高禁止停機使能", "High Temp Stop Inhibit")
        Pick(Config_2000.温度高停机动作, "溫度高停機動作", "High Temp Action", Action_C, Action_TW, Action_E)
        Num(Config_2000.温度采样选择, "溫度採樣選擇", "Temperature Sensing", 0, 3)
    End Sub
End Class

Public Class Frm_LevelSensor
    Inherits SensorPage_6100N_4G
    Public Sub New()
        ' The fuel-level type register carries the curve choice, and the curve kind is level.
        MyBase.New(Config_1000.液位类型, _Curve_Type.液位, {"燃油位传感器", "燃油位傳感器", "Fuel Level Sensor"})
        Num(Config_1000.液位过低警告值, "液位過低警告值", "Low Fuel Level Warn", 0, 100, "%")
        Num(Config_1000.燃油泵关阈值, "燃油泵關閾值", "Fuel Pump Off", 0, 100, "%")
        Num(Config_1000.燃油泵开阈值, "燃油泵開閾值", "Fuel Pump On", 0, 100, "%")
        Check(Config_2000.油箱容积使能, "油箱容積使能", "Tank Volume Enable")
        Num(Config_2000.油箱容积, "油箱容積", "Tank Volume", 0, 60000, "L")
        Num(Config_2000.液位低停机报警百分比, "液位低停機報警百分比", "Low Level Shutdown", 0, 100, "%")
        Num(Config_2000.液位传感器模式选择, "液位傳感器模式選擇", "Level Sensor Mode", 0, 3)
        ' These last three rows belong to block 2792, not to block 1000 or 2000.
        Check(Config_2792.油位变化异常使能, "油位變化異常使能", "Fuel Level Change Alarm")
        Num(Config_2792.开机油位变化判断时间, "開機油位變化判斷時間", "Fuel Change Check Time", 0, 3600, "min")
        Num(Config_2792.开机油位变化判断范围, "開機油位變化判斷範圍", "Fuel Change Check Range", 0, 100, "%")
    End Sub
End Class

Public Class Frm_Input
    Inherits Page_6100N_4G
    Public Sub New()
        ' For input n, the function and delay registers step by 2 and the active-type register
        ' steps by 1. For example, n = 3 uses 输入口1设置 + 4, 输入口1有效类型 + 2 and 输入口1输入延时 + 4.
        For n As Integer = 1 To 5
            Heading("输入口" & n, "輸入口" & n, "Input " & n)
            Num(CType(Config_1000.输入口1设置 + (n - 1) * 2, Config_1000), "輸入口" & n & "設置", "Input " & n & " Function", 0, 50)
            Pick(CType(Config_1000.输入口1有效类型 + n - 1, Config_1000), "輸入口" & n & "有效類型", "Input " & n & " Active", InputActive_C, InputActive_TW, InputActive_E)
            Num(CType(Config_1000.输入口1输入延时 + (n - 1) * 2, Config_1000), "輸入口" & n & "輸入延時", "Input " & n & " Delay", 0, 20, "s", 10)
        Next
    End Sub
End Class

Public Class Frm_Output
    Inherits Page_6100N_4G
    Public Sub New()
        For n As Integer = 1 To 4
            ' The four output-function registers are consecutive, counted from 开关量输出口1设置.
            Num(CType(Config_1000.开关量输出口1设置 + n - 1, Config_1000), "開關量輸出口" & n & "設置", "Output " & n & " Function", 0, 50)
        Next
    End Sub
End Class

''' <summary>Scheduled run: the schedule of 2000.6-13 and the sixteen weekly entries of block 2100.</summary>
Public Class Frm_Start
    Inherits Page_6100N_4G
    Public Sub New()
        Check(Config_2000.定时开机使能设置, "定時開機使能", "Scheduled Run Enable")
        Check(Config_2000.定时开机帯载设置, "定時開機帶載", "Scheduled Run On Load")
        Num(Config_2000.定时开机循环选择, "定時開機循環選擇", "Scheduled Run Cycle", 0, 2)
        Num(Config_2000.定时开机日, "定時開機日", "Day", 1, 31)
        Num(Config_2000.定时开机周, "定時開機周", "Weekday", 0, 6)
        Num(Config_2000.定时开机时, "定時開機時", "Hour", 0, 23)
        Num(Config_2000.定时开机分, "定時開機分", "Minute", 0, 59)
        Num(Config_2000.定时开机运行时间, "定時開機運行時間", "Run Time", 0, 30000, "min")
        ' Weekly entry n uses offsets 2(n-1) and 2(n-1)+1 in block 2100. For example, n = 16 uses
        ' 30 and 31, so Config_2100 values must start at 0.
        For n As Integer = 1 To 16
            Num(CType((n - 1) * 2, Config_2100), "定時開機每週設置" & n, "Weekly Setting " & n, 0, 65535)
            Num(CType((n - 1) * 2 + 1, Config_2100), "定時開機運行時間" & n, "Weekly Run Time " & n, 0, 65535, "min")
        Next
    End Sub
End Class

Public Class Frm_Stop
    Inherits Page_6100N_4G
    Public Sub New()
        ' Mirrors the scheduled-run fields, except that it has no on-load option.
        Check(Config_2000.不开机使能设置, "不開機使能", "Scheduled Not Run Enable")
        Num(Config_2000.不开机循环选择, "不開機循環選擇", "Scheduled Not Run Cycle", 0, 2)
        Num(Config_2000.不开机日, "不開機日", "Day", 1, 31)
        Num(Config_2000.不开机周, "不開機周", "Weekday", 0, 6)
        Num(Config_2000.不开机时, "不開機時", "Hour", 0, 23)
        Num(Config_2000.不开机分, "不開機分", "Minute", 0, 59)
        Num(Config_2000.不开机持续时间, "不開機持續時間", "Duration", 0, 30000, "min")
    End Sub
End Class

Public Class Frm_Maintenance
    Inherits Page_6100N_4G
    Public Sub New()
        ' Maintenance time allows 0 to 5000 h.
        Num(Config_1000.维护时间设置, "維護時間設置", "Maintenance Time", 0, 5000, "h")
        Pick(Config_1000.维护时间到动作, "維護時間到動作", "Maintenance Due Action", Action_C, Action_TW, Action_E)
        Num(Config_2000.维护类型, "維護類型", "Maintenance Type", 0, 2)
        ' The due-date fields take the year from 2000 to 2099, the month from 1 to 12 and the day
        ' from 1 to 31, each checked alone.
        Num(Config_2000.维护到期年, "維護到期年", "Due Year", 2000, 2099)
        Num(Config_2000.维护到期月, "維護到期月", "Due Month", 1, 12)
        Num(Config_2000.维护到期日, "維護到期日", "Due Day", 1, 31)
        Num(Config_2000.维护密码, "維護密碼", "Maintenance Password", 0, 9999)
    End Sub
End Class

Public Class Frm_AutoStart_4020T
    Inherits Page_6100N_4G
    Public Sub New()
        ' The start condition takes 0 to 7.
        Num(Config_2000.开机条件选择, "開機條件選擇", "Start Condition", 0, 7)
        Num(Config_2000.百叶窗关闭延时, "百葉窗關閉延時", "Louver Close Delay", 0, 3600, "s")
        Num(Config_2000.遥控开门输出时间, "遙控開門輸出時間", "Remote Door Output Time", 0, 3600, "s")
    End Sub
End Class

''' <summary>Custom theme: the theme choice and words, the start-up screen, and a picture sent with the next configuration write.</summary>
Public Class Frm_UserPage_HGM6100N
    Inherits Page_6100N_4G
    ''' <summary>
    ''' Lists Config_3000 entries below 主题选择. It is editable, but rows cannot be added, so the row
    ''' count stays as ReadValue built it.
    ''' </summary>
    Private ReadOnly Grid As New DataGridView With {.Width = 440, .Height = 220, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Public ReadOnly Picture As New PictureBox With {.Width = 128, .Height = 64, .BorderStyle = BorderStyle.FixedSingle}
    Public Sub New()
        ' The theme takes 0 or 1.
        Num(Config_3000.主题选择, "主題選擇", "Theme", 0, 1)
        Check(Config_2000.开机界面使能, "開機界面使能", "Start-up Screen Enable")
        Num(Config_2000.开机界面延时, "開機界面延時", "Start-up Screen Delay", 0, 60, "s")
        Grid.Columns.Add("N", "N")
        Grid.Columns.Add("V", "")
        Panel.Controls.Add(Grid)
        Dim choose As New Button With {.Width = 220}
        Panel.Controls.Add(choose)
        Panel.Controls.Add(Picture)
        choose.Text = Lang({"选择开机图片...", "選擇開機圖片...", "Start-up Picture..."})
        AddHandler choose.Click, Sub()
                                     Using d As New OpenFileDialog With {.Filter = "*.bmp;*.png;*.jpg|*.bmp;*.png;*.jpg"}
                                         If d.ShowDialog() = DialogResult.OK Then SetPicture(d.FileName)
                                     End Using
                                 End Sub
    End Sub
    ''' <summary>The picture, 128x64 dots one bit each (16 a word, left first), goes with the next configuration write.</summary>
    Public Sub SetPicture(ByVal FileName As String)
        ' Bitmap(source, 128, 64) scales the picture to the dot size. Both bitmaps are disposed at
        ' End Using.
        Using source As New Bitmap(FileName), dots As New Bitmap(source, 128, 64)
            ' 512 words are 64 rows of 8 words, and each word covers 16 dots of a row.
            Dim words(511) As UInt16
            For y As Integer = 0 To 63
                For x As Integer = 0 To 127
                    ' A dot with brightness below 0.5 sets its bit, at word y*8 + x\16 and bit 15
                    ' - x Mod 16, so the leftmost dot of each group is the high bit. For example,
                    ' x = 17 and y = 2 sets bit 14 of word 17.
                    If dots.GetPixel(x, y).GetBrightness < 0.5 Then words(y * 8 + x \ 16) = words(y * 8 + x \ 16) Or CUShort(1 << (15 - x Mod 16))
                Next
            Next
            Common_6100N_4G.PictureData = words
            ' A copy is made because dots is disposed when the Using block ends.
            Picture.Image = New Bitmap(dots)
        End Using
        ' The flag is set only after PictureData holds the new words.
        ComCmd.WritePicture = True
    End Sub
    Protected Overrides Sub ReadValue()
        MyBase.ReadValue()
        Grid.Rows.Clear()
        ' Builds rows for every Config_3000 value from 0 to 主题选择 - 1, each shown with its
        ' ConfigList(i) value.
        For i As Integer = 0 To Config_3000.主题选择 - 1
            Grid.Rows.Add([Enum].GetName(GetType(Config_3000), i), BigConfig_3000.ConfigList(i).IndataValue)
        Next
    End Sub
    Protected Overrides Sub WriteValue()
        MyBase.WriteValue()
        For i As Integer = 0 To Grid.Rows.Count - 1
            ' Row i is written back to ConfigList(i), in the same order ReadValue used. Val gives
            ' 0 for empty or non-numeric cells.
            BigConfig_3000.ConfigList(i).IndataValue = Val(Grid.Rows(i).Cells(1).Value)
        Next
    End Sub
End Class
