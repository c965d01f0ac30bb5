' Configuration and monitoring front end for one controller model. The constructor sets up default
' values. LoadTree builds the navigation tree, and TreeViewEvents opens the MDI child form that
' matches the selected node's key, keeping the open form in the shared field fr. SaveFile and
' LoadFile move the parameter blocks (BigConfig_*) to and from an indented XML .hgm file, where
' each value's position inside its block decides which item it belongs to. ConvertConfigFile fills
' two of those blocks from fixed-width text and then reuses SaveFile to write the result under a
' new file name.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Math
Imports SmartGen
Imports SmartGen.Language

Public Class HGM6120TD
    Inherits Common
    ''' <summary>
    ''' When ifSetContrName is False, ContrConfigName keeps its earlier value and only
    ''' ContrMonitorName changes. LoadTree compares ContrConfigName to decide whether the Mains node
    ''' appears.
    ''' </summary>
    Public Sub New(ByVal _Name As String, Optional ByVal ifSetContrName As Boolean = True)
        If ifSetContrName Then
            ContrConfigName = _Name
        End If
        ContrMonitorName = _Name
        ' Default values are set before the ComStyle check and before the curve points are
        ' initialised.
        Call Initvalue_6100N_4G.SetInitvalue()

        ' With this communication style, ReadConfig_OK_Flag starts False. Any other style leaves
        ' the flag as it was.
        If ComStyle = pParaEnum.ETHERNET_CLIENT_MODBUS_RTU Then
            ReadConfig_OK_Flag = False
        End If

        Call Initial_CurvePoint()
    End Sub
    ''' <summary>
    ''' Builds the same tree in three languages. Only the display text changes between them: the
    ''' node keys stay identical, so TreeViewEvents can dispatch on e.Node.Name whatever language is
    ''' active. Any language other than simplified or traditional Chinese gets the English labels.
    ''' </summary>
    Public Overrides Sub LoadTree(ByRef TV As TreeView)
        Dim nodes As TreeNodeCollection
        TV.Nodes.Clear()
        Select Case Language
            Case _Language.zh_cn
                TV.Nodes.Add("Config", "模块配置")
                ' TreeNodeCollection's string indexer finds a node by the key given as the first
                ' argument of Add. The "Config", "Sensor" and "Auto Start" nodes must therefore be
                ' added before their children are looked up here.
                nodes = TV.Nodes("Config").Nodes
                nodes.Add("Module", "模块设置")
                ' The Mains page is added only when the configured name equals this exact string.
                ' In every other case the tree has no "Mains" key, and its form can never be
                ' reached.
                If ContrConfigName = "HGM6120TD" Then
                    nodes.Add("Mains", "市电")
                End If
                nodes.Add("Gens", "发电")
                nodes.Add("Timer", "定时器设置")
                nodes.Add("Engine", "发动机设置")
                nodes.Add("Load", "负载设置")
                nodes.Add("Switch", "开关设置")
                nodes.Add("Sensor", "模拟传感器设置")
                nodes.Add("Input", "开关量输入口设置")
                nodes.Add("Output", "继电器输出口设置")
                nodes.Add("Auto Start", "自动开机设置")
                nodes.Add("Scheduled Run", "定时开机设置")
                nodes.Add("Scheduled Not Run", "定时不开机设置")
                nodes.Add("Maintenance", "维护设置")
                nodes.Add("UserPage", "自定义主题")
                nodes.Add("Cloud", "云设置")
                nodes.Add("SGE01-4G", "SGE01-4G")
                nodes = Nothing
                nodes = TV.Nodes("Config").Nodes("Sensor").Nodes
                nodes.Add("TemperatureSensor", "温度传感器")
                nodes.Add("PressureSensor", "压力传感器")
                nodes.Add("LevelSensor", "燃油位传感器")
                nodes = Nothing
                nodes = TV.Nodes("Config").Nodes("Auto Start").Nodes
                nodes.Add("Auto Start1", "开机条件1")
                nodes.Add("Auto Start2", "开机条件2")
                nodes = Nothing

                TV.Nodes.Add("Monitor", "模块监控")
                nodes = TV.Nodes("Monitor").Nodes
                nodes.Add("GenStatus", "发电机组状态")
                nodes.Add("Control", "机组控制")
                nodes.Add("Electricity Display", "电量显示")
                nodes.Add("EventLog", "历史记录")
                nodes = Nothing
                TV.Nodes.Add("Adjust", "数据校准")
                nodes = TV.Nodes("Adjust").Nodes
                nodes.Add("TimeAdjust", "日期/时间及累计数据")
                nodes = Nothing
            Case _Language.zh_tw
                TV.Nodes.Add("Config", "模塊配置")
                nodes = TV.Nodes("Config").Nodes
                nodes.Add("Module", "模塊設置")
                If ContrConfigName = "HGM6120TD" Then
                    nodes.Add("Mains", "市電")
                End If
                nodes.Add("Gens", "發電")
                nodes.Add("Timer", "定時器設置")
                nodes.Add("Engine", "發動機設置")
                nodes.Add("Load", "負載設置")
                nodes.Add("Switch", "開關設置")
                nodes.Add("Sensor", "模擬傳感器設置")
                nodes.Add("Input", "開關量輸入口設置")
                nodes.Add("Output", "繼電器輸出口設置")
                nodes.Add("Auto Start", "自動開機設置")
                nodes.Add("Scheduled Run", "定時開機設置")
                nodes.Add("Scheduled Not Run", "定時不開機設置")
                nodes.Add("Maintenance", "維護設置")
                nodes.Add("UserPage", "自定義主題")
                nodes.Add("Cloud", "雲設置")
                nodes.Add("SGE01-4G", "SGE01-4G")
                nodes = Nothing
                nodes = TV.Nodes("Config").Nodes("Sensor").Nodes
                nodes.Add("TemperatureSensor", "溫度傳感器")
                nodes.Add("PressureSensor", "壓力傳感器")
                nodes.Add("LevelSensor", "燃油位傳感器")
                nodes = Nothing
                nodes = TV.Nodes("Config").Nodes("Auto Start").Nodes
                nodes.Add("Auto Start1", "開機條件1")
                nodes.Add("Auto Start2", "開機條件2")
                nodes = Nothing

                TV.Nodes.Add("Monitor", "模塊監控")
                nodes = TV.Nodes("Monitor").Nodes
                nodes.Add("GenStatus", "發電機組狀態")
                nodes.Add("Control", "機組控制")
                nodes.Add("Electricity Display", "電量顯示")
                nodes.Add("EventLog", "歷史記錄")
                nodes = Nothing
                TV.Nodes.Add("Adjust", "數據校準")
                nodes = TV.Nodes("Adjust").Nodes
                nodes.Add("TimeAdjust", "日期/時間及累計數據")
                nodes = Nothing
            Case Else
                TV.Nodes.Add("Config", "Module")
                nodes = TV.Nodes("Config").Nodes
                nodes.Add("Module", "Module Settings")
                If ContrConfigName = "HGM6120TD" Then
                    nodes.Add("Mains", "Mains")
                End If
                nodes.Add("Gens", "Generator")
                nodes.Add("Timer", "Timers")
                nodes.Add("Engine", "Engine")
                nodes.Add("Load", "Load")
                nodes.Add("Switch", "Switch")
                nodes.Add("Sensor", "Sensor")
                nodes.Add("Input", "Digital Inputs")
                nodes.Add("Output", "Relay Outputs")
                nodes.Add("Auto Start", "Auto Start")
                nodes.Add("Scheduled Run", "Scheduled Run")
                nodes.Add("Scheduled Not Run", "Scheduled Not Run")
                nodes.Add("Maintenance", "Maintenance")
                nodes.Add("UserPage", "Custom Theme")
                nodes.Add("Cloud", "Cloud")
                nodes.Add("SGE01-4G", "SGE01-4G")
                nodes = Nothing
                nodes = TV.Nodes("Config").Nodes("Sensor").Nodes
                nodes.Add("TemperatureSensor", "Temperature Sensor")
                nodes.Add("PressureSensor", "Pressure Sensor")
                nodes.Add("LevelSensor", "Fuel Level Sensor")
                nodes = Nothing
                nodes = TV.Nodes("Config").Nodes("Auto Start").Nodes
                nodes.Add("Auto Start1", "Start Condition 1")
                nodes.Add("Auto Start2", "Start Condition 2")
                nodes = Nothing

                TV.Nodes.Add("Monitor", "Module Monitoring")
                nodes = TV.Nodes("Monitor").Nodes
                nodes.Add("GenStatus", "Generator Status")
                nodes.Add("Control", "Control")
                nodes.Add("Electricity Display", "Electricity Display")
                nodes.Add("EventLog", "Event Log")
                nodes = Nothing
                TV.Nodes.Add("Adjust", "Module Calibrate")
                nodes = TV.Nodes("Adjust").Nodes
                nodes.Add("TimeAdjust", "Date/Time and Accumulation")
                nodes = Nothing
        End Select
        ' Expanding every node shows the full tree at once. Selecting the first root node
        ' ("Config") makes it the starting point, and TreeViewEvents maps that key to the module
        ' settings form.
        TV.ExpandAll()
        TV.SelectedNode = TV.Nodes(0)

    End Sub

    ''' <summary>
    ''' Closes the previously shown form before creating the next one, so only one child form is
    ''' open at a time. Parent nodes share a form with their first child: Config with Module, Sensor
    ''' with TemperatureSensor, Auto Start with Auto Start1, Monitor with GenStatus, and Adjust with
    ''' TimeAdjust.
    ''' </summary>
    Public Overrides Sub TreeViewEvents(ByVal e As TreeViewEventArgs)
        If fr IsNot Nothing Then fr.Close()
        ' The header label shows the node's localized text rather than its key.
        TopLable.Text = e.Node.Text
        Select Case e.Node.Name
            Case "Config", "Module"
                fr = New Frm_Module
            Case "Mains"
                fr = New Frm_Mains
            Case "Gens"
                fr = New Frm_Gens
            Case "Timer"
                fr = New Frm_Timer
            Case "Engine"
                fr = New Frm_Engine
            Case "Load"
                fr = New Frm_Loads
            Case "Switch"
                fr = New Frm_Switch
            Case "Sensor", "TemperatureSensor"
                fr = New Frm_TemperatureSensor
            Case "PressureSensor"
                fr = New Frm_PressureSensor
            Case "LevelSensor"
                fr = New Frm_LevelSensor
            Case "Input"
                fr = New Frm_Input
            Case "Output"
                fr = New Frm_Output
            Case "Scheduled Run"
                fr = New Frm_Start
            Case "Scheduled Not Run"
                fr = New Frm_Stop
            Case "Maintenance"
                fr = New Frm_Maintenance
            Case "Monitor", "GenStatus"
                fr = New Frm_GenStatus
            Case "Control"
                fr = New Frm_RemoteContrl_4020T
            Case "Electricity Display"
                fr = New Frm_Electric
            Case "EventLog"
                fr = New Frm_Event
            Case "TimeAdjust", "Adjust"
                fr = New Frm_TimeAdjust
            Case "DataAdjust"
                fr = New Frm_Calibrate_VoltCurrent
            Case "UserPage"
                fr = New Frm_UserPage_HGM6100N
            Case "Cloud"
                fr = New Frm_Cloud
            Case "SGE01-4G"
                fr = New Frm_GSM
            Case "Auto Start", "Auto Start1"
                fr = New Frm_AutoStart_4020T
            Case "Auto Start2"
                fr = New Frm_StartDetail_4020T
        End Select
        If fr Is Nothing Then
            Exit Sub
        End If
        ' Each new form gets the node text as its caption. It then becomes a borderless, maximized
        ' child of Frm_MDI that resizes to fit its content and scrolls when the content is larger.
        fr.Text = e.Node.Text
        fr.AutoScroll = True
        fr.AutoSize = True
        fr.AutoSizeMode = AutoSizeMode.GrowAndShrink
        fr.MdiParent = Frm_MDI
        fr.ControlBox = False
        fr.WindowState = FormWindowState.Maximized
        fr.Show()
    End Sub

    ''' <summary>
    ''' Returns False without writing unless the name ends in ".hgm", in any letter case, with at
    ''' least one character before it. For "a.hgm", Len is 5 and Mid(FileName, 2, 4) gives ".hgm",
    ''' so the file is accepted. SaveFile is set to True only after every block has been written and
    ''' flushed. If XmlWriter.Create or a write throws, the exception leaves this function.
    ''' </summary>
    Public Overrides Function SaveFile(ByVal FileName As String) As Boolean
        Dim Settings As New XmlWriterSettings()
        Dim i As Integer = 0
        SaveFile = False
        If Len(FileName) < 5 Then Exit Function
        ' Mid starting at Len - 3 with length 4 takes exactly the last four characters.
        If LCase(Mid(FileName, Len(FileName) - 3, 4)) <> ".hgm" Then Exit Function
        Define_6100N_4G.ReadValueFlag = False
        ' Setting Enabled to False and back to True on the current form raises its EnabledChanged
        ' event twice before anything is serialized.
        fr.Enabled = False
        fr.Enabled = True
        Settings.Indent = True
        Using writer As XmlWriter = XmlWriter.Create(FileName, Settings)
            ' Layout: Controller contains Info (program version, ConName, the password flag as "1"
            ' or "0"), then Config. Config holds one element per block, named by the block's Name,
            ' in a fixed order.
            writer.WriteStartElement("Controller")
            writer.WriteStartElement("Info")
            writer.WriteElementString("Version", Application.ProductVersion)
            writer.WriteElementString("ConName", ContrConfigName)
            writer.WriteElementString("IFWriteContrPassword", IIf(IFWriteContrPassword, "1", "0"))

            writer.WriteEndElement()
            writer.WriteStartElement("Config")
            writer.WriteStartElement(BigConfig_1000.Name)
            i = 0
            For Each ConfigItem As Config In BigConfig_1000.ConfigList
                i += 1
                ' Items are numbered from 1 as N0001, N0002 and so on, and each one stores only
                ' its IndataValue in a Value attribute. LoadBigConfig ignores these names and
                ' matches children by position. The order of ConfigList must therefore stay the
                ' same between saving and loading.
                writer.WriteStartElement("N" & Format(i, "0000"))
                writer.WriteAttributeString("Value", ConfigItem.IndataValue)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteStartElement(BigConfig_1106.Name)
            i = 0
            For Each ConfigItem As Config In BigConfig_1106.ConfigList
                i += 1
                writer.WriteStartElement("N" & Format(i, "0000"))
                writer.WriteAttributeString("Value", ConfigItem.IndataValue)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteStartElement(BigConfig_2000.Name)
            i = 0
            For Each ConfigItem As Config In BigConfig_2000.ConfigList
                i += 1
                writer.WriteStartElement("N" & Format(i, "0000"))
                writer.WriteAttributeString("Value", ConfigItem.IndataValue)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteStartElement(BigConfig_2100.Name)
            i = 0
            For Each ConfigItem As Config In BigConfig_2100.ConfigList
                i += 1
                writer.WriteStartElement("N" & Format(i, "0000"))
                writer.WriteAttributeString("Value", ConfigItem.IndataValue)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteStartElement(BigConfig_3000.Name)
            i = 0
            For Each ConfigItem As Config In BigConfig_3000.ConfigList
                i += 1
                writer.WriteStartElement("N" & Format(i, "0000"))
                writer.WriteAttributeString("Value", ConfigItem.IndataValue)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteStartElement(BigConfig_2500.Name)
            i = 0
            For Each ConfigItem As Config In BigConfig_2500.ConfigList
                i += 1
                writer.WriteStartElement("N" & Format(i, "0000"))
                writer.WriteAttributeString("Value", ConfigItem.IndataValue)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            ' Runs before the GSM block is written. LoadFile mirrors this by calling
            ' GSM.ReadValueDes only after that same block has been loaded.
            GSM.WriteValueDes(Config_string.GSM站点信息, 40) '写入描述

            writer.WriteStartElement(BigConfig_GSM_2600.Name)
            i = 0
            For Each ConfigItem As Config In BigConfig_GSM_2600.ConfigList
                i += 1
                writer.WriteStartElement("N" & Format(i, "0000"))
                writer.WriteAttributeString("Value", ConfigItem.IndataValue)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            writer.WriteStartElement(BigConfig_2792.Name)
            i = 0
            For Each ConfigItem As Config In BigConfig_2792.ConfigList
                i += 1
                writer.WriteStartElement("N" & Format(i, "0000"))
                writer.WriteAttributeString("Value", ConfigItem.IndataValue)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            ' These two closing calls end Config and then the root Controller element, which
            ' balance the two WriteStartElement calls made before the blocks.
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.Flush()
            SaveFile = True
        End Using
    End Function
    ''' <summary>
    ''' Any exception returns False. That includes a missing file, malformed XML, or a value that
    ''' does not fit UInt16. In that case, blocks loaded before the failure keep their new values,
    ''' while the later blocks keep their old ones.
    ''' </summary>
    Public Overrides Function LoadFile(ByVal FileName As String) As Boolean
        Dim xmlDoc As New XmlDocument
        ' With no resolver, the document's external references such as DTDs or entities are not
        ' fetched while loading.
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(FileName)
            Dim Node As XmlNode
            ' SelectSingleNode with "//" finds the first element of that name anywhere in the
            ' document. If the file has no such element, Node is Nothing, the next line throws,
            ' and no block is loaded.
            Node = (xmlDoc.SelectSingleNode("//IFWriteContrPassword"))
            IFWriteContrPassword = IIf(Val(Node.InnerText) = 1, True, False)

            ' Blocks are loaded in the same order SaveFile writes them. A block whose element is
            ' absent from the file is skipped and keeps its current values.
            LoadBigConfig(BigConfig_1000, xmlDoc)
            LoadBigConfig(BigConfig_1106, xmlDoc)
            LoadBigConfig(BigConfig_2000, xmlDoc)
            LoadBigConfig(BigConfig_2100, xmlDoc)
            LoadBigConfig(BigConfig_3000, xmlDoc)
            LoadBigConfig(BigConfig_2500, xmlDoc)

            LoadBigConfig(BigConfig_GSM_2600, xmlDoc)

            LoadBigConfig(BigConfig_2792, xmlDoc)
            Config_string.GSM站点信息 = GSM.ReadValueDes

            ' ReadValueFlag becomes True only after every block and the GSM description have
            ' loaded. The form is then toggled the same way as in SaveFile.
            ReadValueFlag = True
            fr.Enabled = False
            fr.Enabled = True
            LoadFile = True
        Catch ex As Exception
            LoadFile = False
        Finally
            xmlDoc = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Copies child values into ConfigList by position. Suppose the file has 12 children and the
    ''' list has 10 items: the last 2 children are ignored. Suppose it has 8: items 8 and 9 keep
    ''' their current values.
    ''' </summary>
    Private Sub LoadBigConfig(ByRef BigCon As BigConfig, ByVal xmlDoc As XmlDocument)
        Dim cnt As Integer = 0
        Dim N As XmlNode
        N = xmlDoc.SelectSingleNode("//" & BigCon.Name)
        If N Is Nothing Then
            Exit Sub
        End If
        For Each xn As XmlNode In N.ChildNodes
            If cnt > BigCon.ConfigList.Count - 1 Then Return
            ' Val reads the leading numeric part of the attribute, and CType rounds the result to
            ' UInt16. A value above 65535 or below zero throws OverflowException, which reaches
            ' LoadFile's Catch. A child without a Value attribute throws a NullReferenceException
            ' here.
            BigCon.ConfigList(cnt).IndataValue = CType(Val(xn.Attributes("Value").Value), UInt16)
            cnt = cnt + 1
        Next
    End Sub
    ''' <summary>
    ''' The base cycle runs first, and this model's own cycle runs after it on every call.
    ''' </summary>
    Public Overrides Sub Main_Cycle()
        MyBase.Main_Cycle()

        Call WorkMain_6100N_4G.Main_BigCycle()
    End Sub
    ''' <summary>
    ''' Reads tempStr as a run of 5-character decimal fields, with the first field starting at
    ''' character 11 (1-based). BigConfig_1000 item i uses field i, so i = 0 reads characters 11 to
    ''' 15 and i = 1 reads characters 16 to 20. BigConfig_1106 item i uses field i + 106: item 0
    ''' starts at (106 × 5) + 11 = 541. All other blocks keep their current values and are saved
    ''' unchanged.
    ''' </summary>
    Public Overrides Function ConvertConfigFile(ByVal Filename As String, ByVal tempStr As String) As Boolean

        Dim i As Integer
        Try
            For i = 0 To BigConfig_1000.ConfigList.Count - 1
                BigConfig_1000.ConfigList(i).IndataValue = CType(Val(Mid(tempStr, i * 5 + 11, 5)), UInt16)
                ' Item 20 is scaled by 10 after parsing. A field of "00012" is stored as 120. A
                ' parsed value above 6553 overflows UInt16 here, which makes the function return
                ' False.
                If i = 20 Then
                    BigConfig_1000.ConfigList(i).IndataValue = CType(BigConfig_1000.ConfigList(i).IndataValue * 10, UInt16)
                End If
            Next
            For i = 0 To BigConfig_1106.ConfigList.Count - 1
                BigConfig_1106.ConfigList(i).IndataValue = CType(Val(Mid(tempStr, (i + 106) * 5 + 11, 5)), UInt16)
            Next
            Dim BaseFilename As String
            ' Drops the last four characters of Filename. "cfg.txt" becomes "cfg". A Filename
            ' shorter than four characters makes Mid throw, which is caught below and returns
            ' False.
            BaseFilename = Mid(Filename, 1, Filename.Length - 4)
            i = 1
            ' Finds the first unused suffix. If cfg_1.hgm and cfg_2.hgm exist, the output is
            ' cfg_3.hgm, so no existing file is overwritten. The generated name always ends in
            ' ".hgm", which passes SaveFile's extension check.
            Do While (File.Exists(BaseFilename & "_" & i & ".hgm") = True)
                i = i + 1
            Loop
            If SaveFile(BaseFilename & "_" & i & ".hgm") Then
                ConvertConfigFile = True
            Else
                ConvertConfigFile = False
            End If
        Catch ex As Exception
            ConvertConfigFile = False
        End Try
    End Function
End Class
