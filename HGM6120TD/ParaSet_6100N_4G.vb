''' <summary>Message keys with their texts, and the choice lists of the pages (C, TW, E).</summary>
Module ParaSet_6100N_4G
    ''' <summary>
    ''' Common.Info looks a key up by the enum's own name plus _C, _TW or _E on the module that
    ''' declares it, and uses the member's number as the index into that array. For example, 写入数据失败
    ''' is member 2, so in English it gives "Failed to write data". Where a text has punctuation,
    ''' the member name has an underscore instead.
    ''' </summary>
    Enum info_Text
        提示
        读取数据失败
        写入数据失败
        读取配置完成
        模块配置写入完成
        被其它机器锁定中_是否解锁
        读数据成功
        请先读一次配置
        请选择正确的控制器型号
        写数据成功
        读历史记录成功
        读历史记录失败
        清除历史记录失败
        清除历史记录成功
    End Enum
    ''' <summary>
    ''' Each of the three arrays must keep the 14 entries in the order of info_Text. A new key needs
    ''' its text added to all three lists at the same place, or Info returns another key's text or
    ''' indexes past the end.
    ''' </summary>
    Public info_Text_C() As String = {"提示", "读取数据失败", "写入数据失败", "读取配置完成", "模块配置写入完成", "被其它机器锁定中,是否解锁?", "读数据成功", "请先读一次配置", "请选择正确的控制器型号", "写数据成功", "读历史记录成功", "读历史记录失败", "清除历史记录失败", "清除历史记录成功"}
    Public info_Text_TW() As String = {"提示", "讀取數據失敗", "寫入數據失敗", "讀取配置完成", "模塊配置寫入完成", "被其它機器鎖定中,是否解鎖?", "讀數據成功", "請先讀一次配置", "請選擇正確的控制器型號", "寫數據成功", "讀歷史記錄成功", "讀歷史記錄失敗", "清除歷史記錄失敗", "清除歷史記錄成功"}
    Public info_Text_E() As String = {"Prompt", "Failed to read data", "Failed to write data", "Configuration read", "Configuration written to the module", "Locked by another machine. Unlock it?", "Data read", "Please read the configuration first", "Please select the right controller model", "Data written", "Event log read", "Failed to read the event log", "Failed to clear the event log", "Event log cleared"}

    ''' <summary>Curve types: 0 none, 1 custom resistance, 2-8 the preset curves of Edit_OilIn_Curve, 9 custom 4-20mA, 10 custom 0-5V, 11-12 switch inputs.</summary>
    Public Pressure_C() As String = {"未使用", "自定义电阻型曲线", "预置曲线2", "预置曲线3", "预置曲线4", "预置曲线5", "预置曲线6", "预置曲线7", "预置曲线8", "自定义(4-20)mA曲线", "自定义(0-5)V曲线", "开关量闭合报警", "开关量断开报警"}
    ''' <summary>
    ''' AddComboItem fills a box from one of the three parallel lists, chosen by Language. A
    ''' selected index means the same choice in every language only while the three lists keep the
    ''' same length and order.
    ''' </summary>
    Public Pressure_TW() As String = {"未使用", "自定義電阻型曲綫", "預置曲綫2", "預置曲綫3", "預置曲綫4", "預置曲綫5", "預置曲綫6", "預置曲綫7", "預置曲綫8", "自定義(4-20)mA曲綫", "自定義(0-5)V曲綫", "開關量閉合報警", "開關量斷開報警"}
    Public Pressure_E() As String = {"Not Used", "Custom Resistance Curve", "Preset Curve 2", "Preset Curve 3", "Preset Curve 4", "Preset Curve 5", "Preset Curve 6", "Preset Curve 7", "Preset Curve 8", "Custom (4-20)mA Curve", "Custom (0-5)V Curve", "Alarm When Closed", "Alarm When Open"}
    ''' <summary>
    ''' Indexes 0 (warn) and 1 (shutdown) match Action_C, and index 2 adds the choice of no action.
    ''' </summary>
    Public Sensor_Action_C() As String = {"警告", "停机", "无动作"}
    Public Sensor_Action_TW() As String = {"警告", "停機", "無動作"}
    Public Sensor_Action_E() As String = {"Warn", "Shutdown", "No Action"}
    Public PressureMode_C() As String = {"油压传感器", "机房温度传感器"}
    Public PressureMode_TW() As String = {"油壓傳感器", "機房溫度傳感器"}
    Public PressureMode_E() As String = {"Oil Pressure Sensor", "Room Temperature Sensor"}
    ''' <summary>
    ''' Index 2 stops on whichever of conditions 0 and 1 comes first.
    ''' </summary>
    Public PileStartStopCondition_C() As String = {"电池组电压到上限", "充电完成时间到", "电压到上限或充电完成时间到"}
    Public PileStartStopCondition_TW() As String = {"電池組電壓到上限", "充電完成時間到", "電壓到上限或充電完成時間到"}
    Public PileStartStopCondition_E() As String = {"Pile Volt UpperLimit", "Charge Finish Time", "UpperLimit Or Finish Time"}
    Public Action_C() As String = {"警告", "停机"}
    Public Action_TW() As String = {"警告", "停機"}
    Public Action_E() As String = {"Warn", "Shutdown"}
    Public PowerOnMode_C() As String = {"停机模式", "手动模式", "自动模式"}
    Public PowerOnMode_TW() As String = {"停機模式", "手動模式", "自動模式"}
    Public PowerOnMode_E() As String = {"Stop Mode", "Manual Mode", "Auto Mode"}
    ''' <summary>
    ''' Both lists show each language name in its own language, so they are identical.
    ''' </summary>
    Public LanguageList_C() As String = {"简体中文", "English"}
    Public LanguageList_E() As String = {"简体中文", "English"}
    ''' <summary>
    ''' The unit names and wiring names are the same in every language, so each of these has only
    ''' one list.
    ''' </summary>
    Public TempUnit() As String = {"°C", "°F"}
    Public PressUnit() As String = {"kPa", "psi", "bar"}
    Public ACSystem() As String = {"3P4W", "3P3W", "2P3W", "1P2W"}
    ''' <summary>
    ''' Index 0 makes the input active when closed, and index 1 when open.
    ''' </summary>
    Public InputActive_C() As String = {"闭合有效", "断开有效"}
    Public InputActive_TW() As String = {"閉合有效", "斷開有效"}
    Public InputActive_E() As String = {"Close to Activate", "Open to Activate"}
    ''' <summary>
    ''' Index 0 is definite time, and index 1 is inverse time.
    ''' </summary>
    Public OverCurrent_C() As String = {"定时限", "反时限"}
    Public OverCurrent_TW() As String = {"定時限", "反時限"}
    Public OverCurrent_E() As String = {"Definite Time", "Inverse Time"}
End Module
