Imports SmartGen.Common
Imports HGM6120TD.Mod_Enum_6100N_4G
' The monitoring, control, event, adjust, cloud and SGE01-4G pages of the tree.

''' <summary>
''' Monitor values (RealTimeData by Monitor names) refreshed while the page is open: the local cycle reads
''' them while ComCmd.ReadMonitorData is set; over the cloud the Read button runs Cloud_ReadMonitorData.
''' </summary>
Public Class MonitorPage_6100N_4G
    Inherits Form
    ''' <summary>
    ''' Grid rows match Items one to one by index. Row i shows the name of Items(i) in column 0 and
    ''' its live value in column 1, and ShowValues relies on that order.
    ''' </summary>
    Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False, .ReadOnly = True, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Protected ReadOnly Top As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
    Public ReadOnly BtnRead As New Button With {.Width = 120}
    Protected ReadOnly Busy As New PictureBox With {.Width = 24, .Height = 24, .Visible = False, .BackColor = Color.Gray}
    ''' <summary>
    ''' This WinForms timer raises Tick on the UI thread every 300 ms, so ShowValues can write to
    ''' the grid directly. It runs only between the page's Load and FormClosed events.
    ''' </summary>
    Protected WithEvents Tmr As New Timer With {.Interval = 300}
    ''' <summary>
    ''' The Monitor entries shown on this page. They are fixed at construction and indexed in step
    ''' with the grid rows.
    ''' </summary>
    Private ReadOnly Items As Monitor()

    ''' <summary>
    ''' TW and E need at least as many entries as _Items, because row i reads TW(i) and E(i). Fewer
    ''' would throw IndexOutOfRangeException during construction. The first label choice passed to
    ''' Lang is the enum member's own name.
    ''' </summary>
    Friend Sub New(ByVal _Items As Monitor(), ByVal TW() As String, ByVal E() As String)
        Items = _Items
        ' Grid is added before Top, so Top sits later in the collection and is docked first.
        ' Grid's Fill then takes only the space below the button bar.
        Controls.Add(Grid)
        Controls.Add(Top)
        Top.Controls.AddRange({BtnRead, Busy})
        Grid.Columns.Add("N", "")
        Grid.Columns.Add("V", "")
        For i As Integer = 0 To Items.Length - 1
            Grid.Rows.Add(Page_6100N_4G.Lang({[Enum].GetName(GetType(Monitor), Items(i)), TW(i), E(i)}), "")
        Next
        BtnRead.Text = Page_6100N_4G.Lang({"读数据", "讀數據", "Read"})
        ' The Read button is visible only in the Ethernet-client Modbus RTU style, which is the
        ' cloud path. In other styles the values come from the communication cycle while the flag
        ' below is set.
        BtnRead.Visible = (ComStyle = pParaEnum.ETHERNET_CLIENT_MODBUS_RTU)
        AddHandler BtnRead.Click, AddressOf CloudRead
        ' Each page sets and clears the shared ComCmd.ReadMonitorData flag itself. Closing any
        ' monitor page clears it, even if another monitor page is still open.
        AddHandler Load, Sub()
                             ComCmd.ReadMonitorData = True
                             Tmr.Start()
                         End Sub
        AddHandler FormClosed, Sub()
                                   ComCmd.ReadMonitorData = False
                                   Tmr.Stop()
                               End Sub
    End Sub

    ''' <summary>
    ''' After Cloud_ReadMonitorData returns, the grid is filled straight away from whatever
    ''' RealTimeData then holds. Nothing here hides Busy again; the cloud module only receives it
    ''' through Cloud_Load_Pic.
    ''' </summary>
    Public Sub CloudRead(ByVal sender As Object, ByVal e As EventArgs)
        ' This is set before the read so the cloud module has this page's indicator while it
        ' works.
        Cloud_RWData_6100N_4G.Cloud_Load_Pic = Busy
        Busy.Visible = True
        Cloud_RWData_6100N_4G.Cloud_ReadMonitorData_Flag = True
        Cloud_RWData_6100N_4G.Cloud_ReadMonitorData()
        ShowValues()
    End Sub

    ''' <summary>
    ''' This is Overridable so derived pages can add more display. Each call copies RealTimeData for
    ''' every listed item into column 1 as stored, with no scaling or unit conversion.
    ''' </summary>
    Protected Overridable Sub ShowValues()
        For i As Integer = 0 To Items.Length - 1
            Grid.Rows(i).Cells(1).Value = RealTimeData(Items(i))
        Next
    End Sub

    ''' <summary>
    ''' Ticks arrive only after Load has started the timer, so the grid and Items are fully built by
    ''' then.
    ''' </summary>
    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tmr.Tick
        ShowValues()
    End Sub
End Class

''' <summary>
''' The three arrays passed below must have the same length and order, 27 entries each. The energy
''' high and low words are shown as two separate rows, not combined.
''' </summary>
Public Class Frm_Electric
    Inherits MonitorPage_6100N_4G
    Public Sub New()
        MyBase.New({Monitor.市电UA, Monitor.市电UB, Monitor.市电UC, Monitor.市电UAB, Monitor.市电UBC, Monitor.市电UCA, Monitor.市电频率,
                    Monitor.发电UA, Monitor.发电UB, Monitor.发电UC, Monitor.发电UAB, Monitor.发电UBC, Monitor.发电UCA, Monitor.发电频率,
                    Monitor.A相电流, Monitor.B相电流, Monitor.C相电流, Monitor.有功功率, Monitor.无功功率, Monitor.视在功率, Monitor.功率因数,
                    Monitor.A相有功功率, Monitor.B相有功功率, Monitor.C相有功功率, Monitor.负载输出百分比, Monitor.累计电能高位, Monitor.累计电能低位},
                   {"市電UA", "市電UB", "市電UC", "市電UAB", "市電UBC", "市電UCA", "市電頻率", "發電UA", "發電UB", "發電UC", "發電UAB", "發電UBC", "發電UCA", "發電頻率",
                    "A相電流", "B相電流", "C相電流", "有功功率", "無功功率", "視在功率", "功率因數", "A相有功功率", "B相有功功率", "C相有功功率", "負載輸出百分比", "累計電能高位", "累計電能低位"},
                   {"Mains UA", "Mains UB", "Mains UC", "Mains UAB", "Mains UBC", "Mains UCA", "Mains Frequency", "Gen UA", "Gen UB", "Gen UC", "Gen UAB", "Gen UBC", "Gen UCA", "Gen Frequency",
                    "Current A", "Current B", "Current C", "Active Power", "Reactive Power", "Apparent Power", "Power Factor", "Active Power A", "Active Power B", "Active Power C", "Load Percentage", "Energy (High)", "Energy (Low)"})
    End Sub
End Class

''' <summary>The generator's values and the status bits (JianKong names) that are set.</summary>
Public Class Frm_GenStatus
    Inherits MonitorPage_6100N_4G
    ''' <summary>
    ''' Lists the name of every status bit currently set in RealTimeByteData, rebuilt by ShowValues.
    ''' </summary>
    Public ReadOnly Status As New ListBox With {.Dock = DockStyle.Right, .Width = 260}
    Public Sub New()
        MyBase.New({Monitor.水温温度值, Monitor.油压值, Monitor.液位值, Monitor.转速, Monitor.电池电压, Monitor.D正电压, Monitor.电池组电压, Monitor.机房温度,
                    Monitor.发电机状态, Monitor.自动运行状态, Monitor.ATS运行状态, Monitor.市电状态, Monitor.油机运行累计小时高位, Monitor.油机运行累计小时低位,
                    Monitor.油机运行累计分钟, Monitor.累计开机次数高位, Monitor.累计开机次数低位, Monitor.维护倒计时小时, Monitor.软件版本, Monitor.控制器型号},
                   {"水溫", "油壓", "液位", "轉速", "電池電壓", "D+電壓", "電池組電壓", "機房溫度", "發電機狀態", "自動運行狀態", "ATS運行狀態", "市電狀態",
                    "運行累計小時高位", "運行累計小時低位", "運行累計分鐘", "累計開機次數高位", "累計開機次數低位", "維護倒計時小時", "軟件版本", "控制器型號"},
                   {"Water Temperature", "Oil Pressure", "Fuel Level", "Speed", "Battery Voltage", "D+ Voltage", "Pile Voltage", "Room Temperature", "Generator State", "Auto Run State", "ATS State", "Mains State",
                    "Run Hours (High)", "Run Hours (Low)", "Run Minutes", "Starts (High)", "Starts (Low)", "Maintenance Hours Left", "Software Version", "Controller Model"})
        ' Status and then Grid are brought to the front, so Grid ends first in the z-order.
        ' Docking then lays out Top, then Status on the right, and Grid fills what remains.
        ' Swapping the two calls would let Grid take the space before Status is docked.
        Controls.Add(Status)
        Status.BringToFront()
        Grid.BringToFront()
    End Sub
    ''' <summary>
    ''' For k from 1 to 16, the nested enum JianKong k names bits 0 to 7 of RealTimeByteData(k - 1).
    ''' For example, k = 3 and bit = 5 tests byte 2, bit 5, and lists JianKong3's member whose value
    ''' is 5. RealTimeByteData needs at least 16 bytes.
    ''' </summary>
    Protected Overrides Sub ShowValues()
        MyBase.ShowValues()
        Dim active As New List(Of String)
        For k As Integer = 1 To 16
            ' Both public and non-public nested types are searched. Each of JianKong1 to
            ' JianKong16 must exist, or t is Nothing and Enum.GetName throws.
            Dim t As Type = GetType(Mod_Enum_6100N_4G).GetNestedType("JianKong" & k, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            For bit As Integer = 0 To 7
                ' GetName returns Nothing for bit values with no member, so unused positions are
                ' skipped. Members whose names start with 保留 are also left out.
                Dim name As String = [Enum].GetName(t, bit)
                If name IsNot Nothing AndAlso Not name.StartsWith("保留") AndAlso SmartGen.SharedFun.BitByteN(RealTimeByteData(k - 1), bit) Then active.Add(name)
            Next
        Next
        ' The ListBox is rebuilt only when the active names differ in content or order. Otherwise
        ' the 300 ms refresh would reset the selection and scroll position on every tick.
        If Not active.SequenceEqual(Status.Items.Cast(Of String)) Then
            Status.Items.Clear()
            Status.Items.AddRange(active.ToArray)
        End If
    End Sub
End Class

''' <summary>One button a remote-control command (Fun_05): the next cycle sends it.</summary>
Public Class Frm_RemoteContrl_4020T
    Inherits Form
    ''' <summary>
    ''' Holds one button per Fun_05 member, in the order Enum.GetValues returns them, which is by
    ''' value.
    ''' </summary>
    Public ReadOnly Buttons As New List(Of Button)
    Public Sub New()
        ' tw and e are indexed by the Fun_05 value, so its members must run from 0 to 10 in this
        ' label order. A member valued 11 or more would throw IndexOutOfRangeException.
        Dim tw() As String = {"開機", "停機", "試機", "自動", "手動", "ATS1發電合分閘", "ATS1市電合分閘", "ATS2發電合分閘", "ATS2市電合分閘", "遙控開門", "清除油位異常警告"}
        Dim e() As String = {"Start", "Stop", "Test", "Auto", "Manual", "ATS1 Gen Close/Open", "ATS1 Mains Close/Open", "ATS2 Gen Close/Open", "ATS2 Mains Close/Open", "Remote Door Open", "Clear Fuel Level Warning"}
        Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        Controls.Add(panel)
        For Each cmd As Fun_05 In [Enum].GetValues(GetType(Fun_05))
            ' c is fixed for this iteration, and the click handler captures it.
            Dim c As Fun_05 = cmd
            Dim b As New Button With {.Width = 180, .Height = 40, .Text = Page_6100N_4G.Lang({cmd.ToString, tw(cmd), e(cmd)})}
            ' The stored value is the command plus one, so the member valued 0 is stored as 1 and
            ' a press never stores 0. The cycle sends it on its next pass.
            AddHandler b.Click, Sub() ComCmd.RemoteControl = c + 1
            Buttons.Add(b)
            panel.Controls.Add(b)
        Next
    End Sub
End Class

''' <summary>The event log: Read and Clear start the cycle's steps; the list shows EventRecord once read.</summary>
Public Class Frm_Event
    Inherits Form
    ''' <summary>
    ''' The columns are created from the public fields of _EventRecord, in the order reflection
    ''' returns them.
    ''' </summary>
    Public ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .RowHeadersVisible = False, .ReadOnly = True}
    Public ReadOnly BtnRead As New Button With {.Width = 120}
    Public ReadOnly BtnClear As New Button With {.Width = 120}
    Private WithEvents Tmr As New Timer With {.Interval = 300}
    ''' <summary>
    ''' The EventRecord object shown last. The tick compares references, not contents.
    ''' </summary>
    Private Shown_ As Object
    Public Sub New()
        Dim top As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        top.Controls.AddRange({BtnRead, BtnClear})
        Controls.Add(Grid)
        Controls.Add(top)
        BtnRead.Text = Page_6100N_4G.Lang({"读取记录", "讀取記錄", "Read"})
        BtnClear.Text = Page_6100N_4G.Lang({"清除记录", "清除記錄", "Clear"})
        For Each f In GetType(_EventRecord).GetFields
            Grid.Columns.Add(f.Name, f.Name)
        Next
        ' Both buttons only set flags. The read or clear runs on the next communication cycle, and
        ' the timer picks up a new EventRecord once it is assigned.
        AddHandler BtnRead.Click, Sub() ComCmd.ReadEventLog = True
        AddHandler BtnClear.Click, Sub() ComCmd.ClrEventLog = True
        AddHandler Load, Sub() Tmr.Start()
        AddHandler FormClosed, Sub() Tmr.Stop()
    End Sub
    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tmr.Tick
        ' Only a new object assigned to EventRecord triggers a redraw. Changes made in place to
        ' the same object are not detected.
        If EventRecord Is Shown_ Then Return
        Shown_ = EventRecord
        ' The grid is cleared before the Nothing check, so setting EventRecord to Nothing empties
        ' the view.
        Grid.Rows.Clear()
        If EventRecord Is Nothing Then Return
        For Each r As _EventRecord In EventRecord
            ' Cells come from the same GetFields call used for the headers, so each value lines up
            ' with its column.
            Grid.Rows.Add(GetType(_EventRecord).GetFields.Select(Function(f) f.GetValue(r)).ToArray)
        Next
    End Sub
End Class

''' <summary>
''' Words written with the calibration step: locally JZDataBuf/JZAddrBuf and ComCmd.WriteJZData for the
''' next cycle, over the cloud Write_JZData at once.
''' </summary>
Public Class AdjustPage_6100N_4G
    Inherits MonitorPage_6100N_4G
    ''' <summary>
    ''' Shows its Monitor items like a monitor page and adds write buttons to the inherited Top bar
    ''' through Button.
    ''' </summary>
    Friend Sub New(ByVal _Items As Monitor(), ByVal TW() As String, ByVal E() As String)
        MyBase.New(_Items, TW, E)
    End Sub
    ''' <summary>
    ''' Values become JZDataBuf, and Base goes to ComCmd.WriteJZData as the start address for the
    ''' local cycle. In cloud mode, Write_JZData is also called at once and the grid is refreshed
    ''' afterwards. The values are stored as given, with no count or range check.
    ''' </summary>
    Public Sub WriteWords(ByVal Base As Integer, ByVal Values() As Long)
        JZDataBuf = Values
        ' UInt16(0) {} is a one-element array (upper bound 0) holding 0.
        JZAddrBuf = New UInt16(0) {}
        ComCmd.WriteJZData = Base
        If ComStyle = pParaEnum.ETHERNET_CLIENT_MODBUS_RTU Then
            Cloud_RWData_6100N_4G.Cloud_Load_Pic = Busy
            Cloud_RWData_6100N_4G.Write_JZData()
            ShowValues()
        End If
    End Sub
    ''' <summary>
    ''' Adds a 160-wide button with a three-language label to the Top bar and runs Click on every
    ''' press. It is returned so callers can keep it.
    ''' </summary>
    Protected Function Button(ByVal C As String, ByVal TW As String, ByVal E As String, ByVal Click As Action) As Button
        Dim b As New Button With {.Width = 160, .Text = Page_6100N_4G.Lang({C, TW, E})}
        AddHandler b.Click, Sub() Click()
        Top.Controls.Add(b)
        Return b
    End Function
End Class

''' <summary>The controller's date and time (Monitor 72-78, written from 72 on) and accumulated data (42-49, written from 42 on).</summary>
Public Class Frm_TimeAdjust
    Inherits AdjustPage_6100N_4G
    ''' <summary>
    ''' Holds the comma-separated words that WriteAccumulation sends.
    ''' </summary>
    Public ReadOnly Values As New TextBox With {.Width = 300}
    Public Sub New()
        MyBase.New({Monitor.控制器时间年, Monitor.控制器时间月, Monitor.控制器时间日, Monitor.控制器时间星期, Monitor.控制器时间时, Monitor.控制器时间分, Monitor.控制器时间秒,
                    Monitor.油机运行累计小时高位, Monitor.油机运行累计小时低位, Monitor.油机运行累计分钟, Monitor.油机运行累计秒种, Monitor.累计开机次数高位, Monitor.累计开机次数低位, Monitor.累计电能高位, Monitor.累计电能低位},
                   {"年", "月", "日", "星期", "時", "分", "秒", "運行累計小時高位", "運行累計小時低位", "運行累計分鐘", "運行累計秒", "累計開機次數高位", "累計開機次數低位", "累計電能高位", "累計電能低位"},
                   {"Year", "Month", "Day", "Weekday", "Hour", "Minute", "Second", "Run Hours (High)", "Run Hours (Low)", "Run Minutes", "Run Seconds", "Starts (High)", "Starts (Low)", "Energy (High)", "Energy (Low)"})
        ' The taller bar lets the text box and the two buttons wrap onto a second row.
        Top.Height = 64
        Top.Controls.Add(Values)
        ' Now is read inside the lambda, so each press writes the PC time of that moment, not the
        ' time the page was built.
        Button("写入电脑时间", "寫入電腦時間", "Write PC Time", Sub() WriteTime(Now))
        Button("写入累计数据", "寫入累計數據", "Write Accumulation", AddressOf WriteAccumulation)
    End Sub
    Public Sub WriteTime(ByVal t As Date)
        ' Seven words are written from AddrAdjustDateTime on. DayOfWeek becomes 0 for Sunday
        ' through 6 for Saturday. For example, a Wednesday at 14:05:09 sends year, month, day, 3,
        ' 14, 5, 9.
        WriteWords(AddrAdjustDateTime, {t.Year, t.Month, t.Day, t.DayOfWeek, t.Hour, t.Minute, t.Second})
    End Sub
    ''' <summary>The eight words of the box (Monitor 42-49), separated by commas.</summary>
    Public Sub WriteAccumulation()
        ' Val reads the leading number of each piece, so "12abc" gives 12 and a blank piece gives
        ' 0. Whatever count the text holds is written, not just eight words.
        Dim v() As Long = Values.Text.Split(","c).Select(Function(s) CLng(Val(s))).ToArray
        ' The enum member's numeric value serves as the start address.
        WriteWords(Monitor.油机运行累计小时高位, v)
    End Sub
End Class

''' <summary>The Adjust factors at Addr_Adjust_1084: read while open (ComCmd.ReadJZData), written back from 1084 on.</summary>
Public Class Frm_Calibrate_VoltCurrent
    Inherits AdjustPage_6100N_4G
    ''' <summary>
    ''' This grid is editable, unlike the base grid. It has one row per Adjust value from 0 to 总数 -
    ''' 1, with the factor in column 1.
    ''' </summary>
    Public ReadOnly Factors As New DataGridView With {.Dock = DockStyle.Right, .Width = 300, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Public Sub New()
        ' Empty arrays leave the base grid without rows, so ShowValues has nothing to fill on this
        ' page.
        MyBase.New({}, {}, {})
        Controls.Add(Factors)
        Factors.BringToFront()
        Factors.Columns.Add("N", "")
        Factors.Columns.Add("V", "")
        For i As Integer = 0 To Adjust.总数 - 1
            Factors.Rows.Add(CType(i, Adjust).ToString, "")
        Next
        ' Copies the JZSJData currently held into the grid. The data arrives through the cycle
        ' while ReadJZData is set.
        Button("读校准数据", "讀校準數據", "Read Factors", Sub()
                                                            For i As Integer = 0 To Adjust.总数 - 1
                                                                Factors.Rows(i).Cells(1).Value = JZSJData(i)
                                                            Next
                                                        End Sub)
        ' Each row's column 1 becomes a Long through Val, with empty cells giving 0. The values
        ' are written in row order from Addr_Adjust_1084.
        Button("写校准数据", "寫校準數據", "Write Factors", Sub() WriteWords(Addr_Adjust_1084, Factors.Rows.Cast(Of DataGridViewRow).Select(Function(r) CLng(Val(r.Cells(1).Value))).ToArray))
        ' The ReadJZData flag is set while this page is open and cleared when it closes.
        AddHandler Load, Sub() ComCmd.ReadJZData = True
        AddHandler FormClosed, Sub() ComCmd.ReadJZData = False
    End Sub
End Class

''' <summary>The cloud settings of block 2500; over the cloud also the monitor read.</summary>
Public Class Frm_Cloud
    Inherits Page_6100N_4G
    Public Sub New()
        TextRow(Config_2500.站点名称1, 20, "站点名称", "站點名稱", "Site Name")
        TextRow(Config_2500.URL1, 20, "URL", "URL", "URL")
        TextRow(Config_2500.注册用户名1, 10, "注册用户名", "註冊用戶名", "User Name")
        TextRow(Config_2500.模块密码1, 8, "模块密码", "模塊密碼", "Module Password")
        Num(Config_2500.服务器端口号, "服務器端口號", "Server Port", 0, 65535)
        Num(Config_2500.经度1, "經度1", "Longitude 1", 0, 65535)
        Num(Config_2500.经度2, "經度2", "Longitude 2", 0, 65535)
        Num(Config_2500.纬度1, "緯度1", "Latitude 1", 0, 65535)
        Num(Config_2500.纬度2, "緯度2", "Latitude 2", 0, 65535)
        Num(Config_2500.海拔1, "海拔1", "Altitude 1", 0, 65535)
        Num(Config_2500.海拔2, "海拔2", "Altitude 2", 0, 65535)
        Num(Config_2500.历史数据间隔, "歷史數據間隔", "History Interval", 0, 3600, "s")
        Num(Config_2500.实时数据上传间隔, "實時數據上傳間隔", "Real-time Upload Interval", 0, 3600, "s")
        ' In cloud mode, this adds a Read Monitor Data button with its own busy box. Unlike
        ' MonitorPage_6100N_4G.CloudRead, it does not set Cloud_ReadMonitorData_Flag and refreshes
        ' no grid afterwards.
        If ComStyle = pParaEnum.ETHERNET_CLIENT_MODBUS_RTU Then
            Dim busy As New PictureBox With {.Width = 24, .Height = 24, .Visible = False, .BackColor = Color.Gray}
            Dim read As New Button With {.Width = 220, .Text = Page_6100N_4G.Lang({"读监控数据", "讀監控數據", "Read Monitor Data"})}
            Panel.Controls.AddRange({read, busy})
            AddHandler read.Click, Sub()
                                       Cloud_RWData_6100N_4G.Cloud_Load_Pic = busy
                                       busy.Visible = True
                                       Cloud_RWData_6100N_4G.Cloud_ReadMonitorData()
                                   End Sub
        End If
    End Sub
End Class

''' <summary>The SGE01-4G settings of block GSM_2600, with the site description.</summary>
Public Class Frm_GSM
    Inherits Page_6100N_4G
    ''' <summary>
    ''' MaxLength limits typing to 19 characters. The text is kept in Config_string.GSM站点信息 through
    ''' ReadValue and WriteValue, not through a register row.
    ''' </summary>
    Public ReadOnly Description As New TextBox With {.Width = 220, .MaxLength = 19}
    Public Sub New()
        Check(Config_GSM_2600.E01_4G使能, "E01_4G使能", "SGE01-4G Enable")
        ' Each pair holds a phone number's enable member and its first text member, for phones 1
        ' to 10.
        For Each p In {({Config_GSM_2600.电话号码1使能, Config_GSM_2600.电话号码11}), ({Config_GSM_2600.电话号码2使能, Config_GSM_2600.电话号码21}),
                       ({Config_GSM_2600.电话号码3使能, Config_GSM_2600.电话号码31}), ({Config_GSM_2600.电话号码4使能, Config_GSM_2600.电话号码41}),
                       ({Config_GSM_2600.电话号码5使能, Config_GSM_2600.电话号码51}), ({Config_GSM_2600.电话号码6使能, Config_GSM_2600.电话号码61}),
                       ({Config_GSM_2600.电话号码7使能, Config_GSM_2600.电话号码71}), ({Config_GSM_2600.电话号码8使能, Config_GSM_2600.电话号码81}),
                       ({Config_GSM_2600.电话号码9使能, Config_GSM_2600.电话号码91}), ({Config_GSM_2600.电话号码10使能, Config_GSM_2600.电话号码101})}
            ' n is the phone's index. For example, 电话号码10使能 becomes "10" once both parts are
            ' stripped.
            Dim n As String = p(0).ToString.Replace("电话号码", "").Replace("使能", "")
            Check(p(0), "電話號碼" & n & "使能", "Phone " & n & " Enable")
            TextRow(p(1), 10, "电话号码" & n, "電話號碼" & n, "Phone " & n)
        Next
        Dim line As New FlowLayoutPanel With {.AutoSize = True}
        line.Controls.AddRange({New Label With {.Width = 220, .Text = Page_6100N_4G.Lang({"站点信息", "站點信息", "Site Description"})}, Description})
        Panel.Controls.Add(line)
        ' The 20 notice entries are consecutive enum values counted from 短信通知内容设置1. For example, n
        ' = 5 uses 短信通知内容设置1 + 4. The same holds for the 10 reply entries below.
        For n As Integer = 1 To 20
            Num(CType(Config_GSM_2600.短信通知内容设置1 + n - 1, Config_GSM_2600), "短信通知內容設置" & n, "SMS Notice " & n, 0, 65535)
        Next
        For n As Integer = 1 To 10
            Pick(CType(Config_GSM_2600.短信回传内容设置1 + n - 1, Config_GSM_2600), "短信回傳內容設置" & n, "SMS Reply " & n, GSMBack_C, GSMBack_TW, GSMBack_E)
        Next
        Num(Config_GSM_2600.短信通信失败动作类型, "短信通信失敗動作類型", "SMS Failure Action", 0, 2)
        Check(Config_GSM_2600.GPRS使能, "GPRS使能", "GPRS Enable")
        TextRow(Config_GSM_2600.APN1, 20, "APN", "APN", "APN")
        Check(Config_GSM_2600.GPS使能, "GPS使能", "GPS Enable")
        Check(Config_GSM_2600.SMS使能, "SMS使能", "SMS Enable")
        Num(Config_GSM_2600.刷新时间4G, "刷新時間4G", "4G Refresh Time", 0, 3600, "s")
    End Sub
    ''' <summary>
    ''' The base class loads the registered rows first, and then the description is loaded from its
    ''' string.
    ''' </summary>
    Protected Overrides Sub ReadValue()
        MyBase.ReadValue()
        Description.Text = Config_string.GSM站点信息
    End Sub
    ''' <summary>
    ''' The base class stores the rows first, and then the description text is kept.
    ''' </summary>
    Protected Overrides Sub WriteValue()
        MyBase.WriteValue()
        Config_string.GSM站点信息 = Description.Text
    End Sub
End Class
