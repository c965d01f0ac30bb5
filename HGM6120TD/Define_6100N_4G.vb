''' <summary>
''' Holds the program-wide shared state that other modules read and write: raw register buffers,
''' flags and counters for polling, BigConfig blocks grouped by register address range, curve and
''' password settings, and the layout of one event record. Every member is Public module-level data,
''' so any caller can change it, and nothing here enforces access or call order. An array declared
''' with a bound, such as (15), holds one element more than the bound. An array declared with empty
''' parentheses stays Nothing until it is ReDim'd.
''' </summary>
Module Define_6100N_4G
    Public InData() As UInt16

    Public Tmr_Rxd_Flag As Boolean

    '从帧数据，读模块数据后，解析增加计数
    Public ReadModdataCount As Integer

    '定义一个写的数据
    Public JZDataBuf() As Long

    '定义一个写的地址
    Public JZAddrBuf() As UInt16

    '暂时只读遥信
    Public JZSJData(21) As UInt16

    '机组号 
    Public WorkNum As Byte = 1

    Public ReadValueFlag As Boolean = False

    Public BigConfig_1000 As BigConfig '1-1000 遥信 
    ''' <summary>
    ''' A bound of 15 gives exactly 16 bytes, indexes 0 to 15, which matches the 16 points from 1005
    ''' to 1020 inclusive.
    ''' </summary>
    Public RealTimeByteData(15) As Byte '1005到1020,共16个遥信
    ''' <summary>
    ''' A bound of 128 gives 129 words, indexes 0 to 128.
    ''' </summary>
    Public RealTimeData(128) As UInt16 '实时数据,配置读回的实时数据
    Public BigConfig_1106 As BigConfig '1115-1116
    Public BigConfig_2000 As BigConfig '2000-2049
    Public BigConfig_2100 As BigConfig '2100-2149
    Public BigConfig_3000 As BigConfig '3000-3999
    Public BigConfig_2500 As BigConfig 'GPRS 设置(共100个地址)
    Public BigConfig_GSM_2600 As BigConfig 'GSM 设置(共100个地址)
    Public BigConfig_2792 As BigConfig '2792 配置

    '画曲线,能自定义输入输出何方式的曲线
    Structure Curve
        Dim Points() As Point
    End Structure

    '定义点的结构
    Public DisCurve As Curve
    ''' <summary>
    ''' The members have no explicit values, so they are numbered from 0 in declaration order: 温度 is
    ''' 0 and 机房温度 is 3.
    ''' </summary>
    Enum _Curve_Type
        温度
        油压
        液位
        机房温度
    End Enum

    Enum _Curve_DefineName
        自定义电阻曲线
        自定义4_20mA
        自定义0_5V
    End Enum

    Structure _CurveDefine
        Dim Curve_Type As _Curve_Type
        Dim Curve_User As Boolean '自定义曲线
        Dim Curve_DefineName As _Curve_DefineName '自定义曲线电阻型、4-20mA/0-5V型
        Dim Curve_Index As Byte  '自定义曲线下标
        Dim Curve_Name As String 'Tempature0, Pressure0, Level0, Room0
        Dim Curve_Caption As String '自定义曲线名称，由用户自己定义
    End Structure
    Public CurveDefine As _CurveDefine

    '密码相关
    Public IFWriteContrPassword As Boolean
    Public ContrPassword As UInt16 = 318
    Public ModPassword As UInt16


    '事件相关
    Structure _EventRecord
        Dim EventType As String
        Dim EventItem As String
        Dim EventDate As String
        Dim EventTime As String
        Dim 市电UAB As String
        Dim 市电UBC As String
        Dim 市电UCA As String
        Dim 市电频率 As String
        Dim 发电UAB As String
        Dim 发电UBC As String
        Dim 发电UCA As String
        Dim 发电频率 As String
        Dim A相电流 As String
        Dim B相电流 As String
        Dim C相电流 As String
        Dim 水温温度值 As String
        Dim 油压值 As String
        Dim 液位值 As String
        Dim 转速 As String
        Dim 电池电压 As String
        Dim 有功功率 As String
    End Structure

    Public Const EventAddr As UInteger = 10000 '事件基地址
    Public Const EventCount As UInt16 = 398 '记录条数

    Public EventRecord() As _EventRecord '存储事件数据

    Public Structure _Config_string
        Dim GSM站点信息 As String
    End Structure
    Public Config_string As _Config_string
End Module
