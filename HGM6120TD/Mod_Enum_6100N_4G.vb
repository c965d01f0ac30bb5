''' <summary>
''' Every block below pairs a start address with an enum of offsets from it. The register for a
''' member is start plus member value, and 总数 is the block length. For example, Config_1000.起动次数 = 8
''' maps to 1000 + 8 = 1008.
''' </summary>
Module Mod_Enum_6100N_4G

    '监控界面的监控条目
    Public Addr_Monitor As UShort = 0

    ''' <summary>
    ''' Addr_Monitor is 0, so each value here is also the register address, and the hex in the
    ''' trailing comments equals the value. 总数 = 129 covers addresses 0 to 128.
    ''' </summary>
    Enum Monitor
        市电UA = 0    'Monitor:1   :0x00
        市电UB = 1    'Monitor:2   :0x01
        市电UC = 2    'Monitor:3   :0x02
        市电UAB = 3    'Monitor:4   :0x03
        市电UBC = 4    'Monitor:5   :0x04
        市电UCA = 5    'Monitor:6   :0x05
        市电频率 = 6    'Monitor:7   :0x06
        发电UA = 7    'Monitor:8   :0x07
        发电UB = 8    'Monitor:9   :0x08
        发电UC = 9    'Monitor:10   :0x09
        发电UAB = 10    'Monitor:11   :0x0a
        发电UBC = 11    'Monitor:12   :0x0b
        发电UCA = 12    'Monitor:13   :0x0c
        发电频率 = 13    'Monitor:14   :0x0d
        ''' <summary>
        ''' Phase currents follow A, B, C order at 14, 15, 16. Per-phase active power uses the same
        ''' order at 52 to 54.
        ''' </summary>
        A相电流 = 14    'Monitor:15   :0x0e
        B相电流 = 15    'Monitor:16   :0x0f
        C相电流 = 16    'Monitor:17   :0x10
        水温温度值 = 17    'Monitor:18   :0x11
        水温电阻值 = 18    'Monitor:19   :0x12
        油压值 = 19    'Monitor:20   :0x13
        油压电阻值 = 20    'Monitor:21   :0x14
        液位值 = 21    'Monitor:22   :0x15
        液位电阻值 = 22    'Monitor:23   :0x16
        转速 = 23    'Monitor:24   :0x17
        电池电压 = 24    'Monitor:25   :0x18
        ''' <summary>
        ''' The calibration factor for this reading is Adjust.D正电压系数.
        ''' </summary>
        D正电压 = 25    'Monitor:26   :0x19
        有功功率 = 26    'Monitor:27   :0x1a
        无功功率 = 27    'Monitor:28   :0x1b
        视在功率 = 28    'Monitor:29   :0x1c
        功率因数 = 29    'Monitor:30   :0x1d
        维护倒计时小时 = 30    'Monitor:31   :0x1e
        维护倒计时分 = 31    'Monitor:32   :0x1f
        电池组电压 = 32    'Monitor:33   :0x20
        保留2 = 33    'Monitor:34   :0x21
        发电机状态 = 34    'Monitor:35   :0x22
        发电机状态延时 = 35    'Monitor:36   :0x23
        自动运行状态 = 36    'Monitor:37   :0x24
        自动运行状态延时 = 37    'Monitor:38   :0x25
        ''' <summary>
        ''' These two are the only ATS state and delay pair in the first 100 words. The per-ATS
        ''' pairs sit much later, at 122 to 125.
        ''' </summary>
        ATS运行状态 = 38    'Monitor:39   :0x26
        ATS运行状态延时 = 39    'Monitor:40   :0x27
        市电状态 = 40    'Monitor:41   :0x28
        市电状态延时 = 41    'Monitor:42   :0x29
        油机运行累计小时高位 = 42    'Monitor:43   :0x2a
        油机运行累计小时低位 = 43    'Monitor:44   :0x2b
        油机运行累计分钟 = 44    'Monitor:45   :0x2c
        油机运行累计秒种 = 45    'Monitor:46   :0x2d
        累计开机次数高位 = 46    'Monitor:47   :0x2e
        累计开机次数低位 = 47    'Monitor:48   :0x2f
        累计电能高位 = 48    'Monitor:49   :0x30
        累计电能低位 = 49    'Monitor:50   :0x31
        软件版本 = 50    'Monitor:51   :0x32
        控制器硬件版本 = 51    'Monitor:52   :0x33
        A相有功功率 = 52    'Monitor:53   :0x34
        B相有功功率 = 53    'Monitor:54   :0x35
        C相有功功率 = 54    'Monitor:55   :0x36
        负载输出百分比 = 55    'Monitor:56   :0x37
        保留3 = 56    'Monitor:57   :0x38
        保留4 = 57    'Monitor:58   :0x39
        冷却液位 = 58    'Monitor:59   :0x3a
        机油温度 = 59    'Monitor:60   :0x3b
        冷却液压力 = 60    'Monitor:61   :0x3c
        燃油压力 = 61    'Monitor:62   :0x3d
        燃油温度 = 62    'Monitor:63   :0x3e
        进气口温度 = 63    'Monitor:64   :0x3f
        排气口温度 = 64    'Monitor:65   :0x40
        涡轮压力 = 65    'Monitor:66   :0x41
        燃油消耗 = 66    'Monitor:67   :0x42
        保留5 = 67    'Monitor:68   :0x43
        累计燃油消耗低位 = 68    'Monitor:69   :0x44
        累计燃油消耗高位 = 69    'Monitor:70   :0x45
        单片机内部温度 = 70    'Monitor:71   :0x46
        控制器型号 = 71    'Monitor:72   :0x47
        控制器时间年 = 72    'Monitor:73   :0x48
        控制器时间月 = 73    'Monitor:74   :0x49
        控制器时间日 = 74    'Monitor:75   :0x4a
        控制器时间星期 = 75    'Monitor:76   :0x4b
        控制器时间时 = 76    'Monitor:77   :0x4c
        控制器时间分 = 77    'Monitor:78   :0x4d
        控制器时间秒 = 78    'Monitor:79   :0x4e
        发布年 = 79    'Monitor:80   :0x4f
        发布月 = 80    'Monitor:81   :0x50
        发布日 = 81    'Monitor:82   :0x51
        保留6 = 82    'Monitor:83   :0x52
        保留7 = 83    'Monitor:84   :0x53
        保留8 = 84    'Monitor:85   :0x54
        保留9 = 85    'Monitor:86   :0x55
        ''' <summary>
        ''' High word comes first here, as with 油机运行累计小时 and 累计开机次数. 累计燃油消耗 at 68/69 and H1 to H3 at
        ''' 106 to 111 put the low word first, so check the order before joining any pair. If a pair
        ''' holds one 32-bit value, high 1 and low 500 give 1 × 65536 + 500 = 66036.
        ''' </summary>
        ECU运行时间高位 = 86    'Monitor:87   :0x56
        ECU运行时间低位 = 87    'Monitor:88   :0x57
        保留10 = 88    'Monitor:89   :0x58
        保留11 = 89    'Monitor:90   :0x59
        保留12 = 90    'Monitor:91   :0x5a
        保留13 = 91    'Monitor:92   :0x5b
        发电UA相序 = 92    'Monitor:93   :0x5c
        发电UB相序 = 93    'Monitor:94   :0x5d
        发电UC相序 = 94    'Monitor:95   :0x5e
        市电UA相序 = 95    'Monitor:96   :0x5f
        市电UB相序 = 96    'Monitor:97   :0x60
        市电UC相序 = 97    'Monitor:98   :0x61
        ''' <summary>
        ''' Longitude, latitude and altitude each take a high word followed by a low word.
        ''' </summary>
        GPS经度高 = 98    'Monitor:99   :0x62
        GPS经度低 = 99    'Monitor:100   :0x63
        GPS纬度高 = 100    'Monitor:101   :0x64
        GPS纬度低 = 101    'Monitor:102   :0x65
        GPS海拔高 = 102    'Monitor:103   :0x66
        GPS海拔低 = 103    'Monitor:104   :0x67
        GPS数量 = 104    'Monitor:105   :0x68
        ''' <summary>
        ''' SIM1 signal is here at 105, but SIM2 signal and both carrier registrations sit after the
        ''' gap at 126 to 128.
        ''' </summary>
        SIM1信号强度 = 105    'Monitor:106   :0x69
        ''' <summary>
        ''' Low word comes before high word for H1, H2 and H3, the reverse of the GPS pairs above.
        ''' </summary>
        H1低位 = 106    'Monitor:107   :0x6a
        H1高位 = 107    'Monitor:108   :0x6b
        H2低位 = 108    'Monitor:109   :0x6c
        H2高位 = 109    'Monitor:110   :0x6d
        H3低位 = 110    'Monitor:111   :0x6e
        ''' <summary>
        ''' The next member jumps to 120. Offsets 112 to 119 have no name but still lie below 总数, so
        ''' a full read of 总数 words includes them.
        ''' </summary>
        H3高位 = 111    'Monitor:112   :0x6f
        机房温度 = 120    'Monitor:121   :0x78
        机房温度电阻 = 121    'Monitor:122   :0x79
        ''' <summary>
        ''' ATS2 comes before ATS1 here, at 122/123 versus 124/125. Indexing by ATS number plus a
        ''' fixed stride would swap them.
        ''' </summary>
        ATS2运行状态 = 122    'Monitor:123   :0x7a
        ATS2运行状态延时 = 123    'Monitor:124   :0x7b
        ATS1运行状态 = 124    'Monitor:125   :0x7c
        ATS1运行状态延时 = 125    'Monitor:126   :0x7d
        ''' <summary>
        ''' 总数 must stay one past the highest member, 128, if anything is added after this point.
        ''' </summary>
        SIM2信号强度 = 126    'Monitor:127   :0x7e
        SIM1运营商注册 = 127    'Monitor:128   :0x7f
        SIM2运营商注册 = 128    'Monitor:129   :0x80
        总数 = 129
    End Enum

    ''' <summary>
    ''' Command indices, not register addresses, and this block has no start address field. ATS1 and
    ''' ATS2 each take two entries.
    ''' </summary>
    Enum Fun_05   '仅斜体字的功能有效，可写入控制器
        开机 = 0
        停机 = 1
        试机 = 2
        自动 = 3
        手动 = 4
        ''' <summary>
        ''' For each ATS the generator close/open comes before the mains close/open. ATS1 is 5 and
        ''' 6, ATS2 is 7 and 8.
        ''' </summary>
        ATS1发电合分闸 = 5
        ATS1市电合分闸 = 6
        ATS2发电合分闸 = 7
        ATS2市电合分闸 = 8
        遥控开门 = 9
        清除油位异常警告 = 10
    End Enum


    ''''''''''''''''''''''''
    '【调整】
    ''''''''''''''''''''''''
    Enum Adjust  ''6100N_4G
        ''' <summary>
        ''' The voltage factors run UA1, UB1, UC1, then UA2, UB2, UC2, followed by the three current
        ''' factors. The same-named 控制器型号 also appears as Monitor value 71.
        ''' </summary>
        UA1系数 = 0    'Adjust:UA1
        UB1系数 = 1    'Adjust:UB1
        UC1系数 = 2    'Adjust:UC1
        UA2系数 = 3    'Adjust:UA2
        UB2系数 = 4    'Adjust:UB2
        UC2系数 = 5    'Adjust:UC2
        IA系数 = 6    'Adjust:IA
        IB系数 = 7    'Adjust:IB
        IC系数 = 8    'Adjust:IC
        水温电阻型系数 = 9    'Adjust:WST
        油压电阻型系数 = 10    'Adjust:OPR
        液位电阻型系数 = 11    'Adjust:LLKD
        电池电压系数 = 12    'Adjust:BattS
        ''' <summary>
        ''' Calibration factor for Monitor.D正电压.
        ''' </summary>
        D正电压系数 = 13   'Adjust:D+
        功率因数系数 = 14   'Adjust:PF 
        控制器型号 = 15   'Adjust:BoxID
        保留7 = 16    'Adjust:Spare7
        保留8 = 17    'Adjust:Spare8
        保留9 = 18    'Adjust:Spare9
        保留10 = 19    'Adjust:Spare10
        保留11 = 20    'Adjust:Spare11
        保留12 = 21    'Adjust:Spare12
        总数 = 22
    End Enum

    ''' <summary>
    ''' The Adjust block covers 1084 to 1105 (22 words). It starts right after Config_1000's last
    ''' register, 1083, and ends right before Config_1106 at 1106, so changing its length shifts it
    ''' into a neighbour.
    ''' </summary>
    Public Addr_Adjust_1084 As UShort = 1084

    ''' <summary>
    ''' 72 equals Monitor.控制器时间年, and AdjustDateTime lists the same seven fields in the same order
    ''' as Monitor 72 to 78. The time is written back to 72 to 78. This field is Integer while the
    ''' other start fields are UShort or UInteger.
    ''' </summary>
    Public AddrAdjustDateTime As Integer = 72  '时间校准地址
    ''' <summary>
    ''' Order is year, month, day, weekday, hour, minute, second. Weekday sits between day and hour,
    ''' so a write laid out as year to second without it is off by one from the hour on.
    ''' </summary>
    Enum AdjustDateTime
        控制器时间年 = 0    'Adjust:控制器时间年
        控制器时间月 = 1    'Adjust:控制器时间月
        控制器时间日 = 2    'Adjust:控制器时间日
        控制器时间星期 = 3   'Adjust:控制器时间星期 
        控制器时间时 = 4    'Adjust:控制器时间时
        控制器时间分 = 5    'Adjust:控制器时间分
        控制器时间秒 = 6    'Adjust:控制器时间秒
        总数 = 7
    End Enum

    '--参数
    Enum BigConfig
        ''' <summary>
        ''' These values index the two large setting blocks. Only 1000 and 2000 appear here; the
        ''' 1106, 2100, 2500, 2600, 2792 and 3000 blocks have their own start fields.
        ''' </summary>
        Config_1000 = 0    '起始地址：1000 
        Config_2000 = 1   '起始地址：2000
        总数 = 2
    End Enum

    ''' <summary>
    ''' &amp;H3E8 is 1000.
    ''' </summary>
    Public Addr_Config_1000 As UShort = &H3E8
    ''' <summary>
    ''' Covers 1000 to 1083 (84 words). Offsets 73 and 79 to 83 lack the [CT_03] tag that the other
    ''' members carry.
    ''' </summary>
    Enum Config_1000    '起始地址1000
        市电正常延时 = 0    'Config:1000   [CT_03]
        市电异常延时 = 1    'Config:1001   [CT_03]
        市电欠压阈值 = 2    'Config:1002   [CT_03]
        市电过压阈值 = 3    'Config:1003   [CT_03]
        开关转换延时 = 4    'Config:1004   [CT_03]
        燃油输出时间 = 5    'Config:1005   [CT_03]
        开机延时 = 6    'Config:1006   [CT_03]
        停机延时 = 7    'Config:1007   [CT_03]
        起动次数 = 8    'Config:1008   [CT_03]
        预热时间 = 9    'Config:1009   [CT_03]
        起动时间 = 10    'Config:1010   [CT_03]
        起动间隔时间 = 11    'Config:1011   [CT_03]
        安全运行时间 = 12    'Config:1012   [CT_03]
        开机怠速时间 = 13    'Config:1013   [CT_03]
        高速暖机时间 = 14    'Config:1014   [CT_03]
        高速散热时间 = 15    'Config:1015   [CT_03]
        停机怠速时间 = 16    'Config:1016   [CT_03]
        得电停机时间 = 17    'Config:1017   [CT_03]
        等待停稳时间 = 18    'Config:1018   [CT_03]
        合闸时间 = 19    'Config:1019   [CT_03]
        发动机齿数 = 20    'Config:1020   [CT_03]
        发电机极数 = 21    'Config:1021   [CT_03]
        发电异常延时 = 22    'Config:1022   [CT_03]
        发电过压停机阈值 = 23    'Config:1023   [CT_03]
        发电欠压停机阈值 = 24    'Config:1024   [CT_03]
        欠速停机阈值 = 25    'Config:1025   [CT_03]
        超速停机阈值 = 26    'Config:1026   [CT_03]
        欠频停机阈值 = 27    'Config:1027   [CT_03]
        过频停机阈值 = 28    'Config:1028   [CT_03]
        水温过高停机值 = 29    'Config:1029   [CT_03]
        油压过低停机值 = 30    'Config:1030   [CT_03]
        液位过低警告值 = 31    'Config:1031   [CT_03]
        速度信号丢失延时 = 32    'Config:1032   [CT_03]
        燃油泵关阈值 = 33    'Config:1033   [CT_03]
        输入口1有效类型 = 34    'Config:1034   [CT_03]
        输入口2有效类型 = 35    'Config:1035   [CT_03]
        输入口3有效类型 = 36    'Config:1036   [CT_03]
        输入口4有效类型 = 37    'Config:1037   [CT_03]
        输入口5有效类型 = 38    'Config:1038   [CT_03]
        充电失败电压 = 39    'Config:1039   [CT_03]
        电池电压过高阈值 = 40    'Config:1040   [CT_03]
        电池电压过低阈值 = 41    'Config:1041   [CT_03]
        燃油泵开阈值 = 42    'Config:1042   [CT_03]
        温度传感器开路动作 = 43    'Config:1043   [CT_03]
        油压传感器开路动作 = 44    'Config:1044   [CT_03]
        面板按键禁止 = 45    'Config:1045   [CT_03]
        电流互感器变比 = 46    'Config:1046   [CT_03]
        满载电流 = 47    'Config:1047   [CT_03]
        过流百分比 = 48    'Config:1048   [CT_03]
        过流延时 = 49    'Config:1049   [CT_03]
        维护时间设置 = 50    'Config:1050   [CT_03]
        维护时间到动作 = 51    'Config:1051   [CT_03]
        开关量输出口1设置 = 52    'Config:1052   [CT_03]
        开关量输出口2设置 = 53    'Config:1053   [CT_03]
        开关量输出口3设置 = 54    'Config:1054   [CT_03]
        开关量输出口4设置 = 55    'Config:1055   [CT_03]
        过流类型 = 56    'Config:1056   [CT_03]
        延时倍率 = 57    'Config:1057   [CT_03]
        输入口1设置 = 58    'Config:1058   [CT_03]
        输入口1输入延时 = 59    'Config:1059   [CT_03]
        输入口2设置 = 60    'Config:1060   [CT_03]
        输入口2输入延时 = 61    'Config:1061   [CT_03]
        输入口3设置 = 62    'Config:1062   [CT_03]
        输入口3输入延时 = 63    'Config:1063   [CT_03]
        输入口4设置 = 64    'Config:1064   [CT_03]
        输入口4输入延时 = 65    'Config:1065   [CT_03]
        输入口5设置 = 66    'Config:1066   [CT_03]
        输入口5输入延时 = 67    'Config:1067   [CT_03]
        温度高禁止停机使能 = 68    'Config:1068   [CT_03]
        油压低禁止停机使能 = 69    'Config:1069   [CT_03]
        上电模式选择 = 70    'Config:1070   [CT_03]
        模块地址 = 71    'Config:1071   [CT_03]
        语言选择 = 72    'Config:1072   [CT_03]
        口令 = 73     'Config:1073
        起动成功条件 = 74    'Config:1074   [CT_03]
        起动成功时发动机转速 = 75    'Config:1075   [CT_03]
        起动成功时发电频率 = 76    'Config:1076   [CT_03]
        起动成功时油压 = 77    'Config:1077   [CT_03]
        起动成功时油压延时 = 78    'Config:1078   [CT_03]
        手动模式ATS动作 = 79    'Config:1079
        交流制式 = 80    'Config:1080
        水温类型 = 81    'Config:1081
        油压类型 = 82  'Config:1082
        液位类型 = 83  'Config:1083
        总数 = 84
    End Enum

    ''' <summary>
    ''' Starts 22 words after 1084, right after the Adjust block.
    ''' </summary>
    Public Addr_Config_1106 As UShort = 1106
    ''' <summary>
    ''' Three sensor curves of eight points each. Each curve holds all eight X values, then all
    ''' eight Y values, not X/Y pairs. For oil pressure, point 3 X is 16 + 2 = 18 (1124) and point 3
    ''' Y is 24 + 2 = 26 (1132).
    ''' </summary>
    Enum Config_1106    '起始地址：1106
        水温第1个点X = 0    'Config:1106
        水温第2个点X = 1    'Config:1107
        水温第3个点X = 2    'Config:1108
        水温第4个点X = 3    'Config:1109
        水温第5个点X = 4    'Config:1110
        水温第6个点X = 5    'Config:1111
        水温第7个点X = 6    'Config:1112
        水温第8个点X = 7    'Config:1113
        水温第1个点Y = 8    'Config:1114
        水温第2个点Y = 9    'Config:1115
        水温第3个点Y = 10    'Config:1116
        水温第4个点Y = 11    'Config:1117
        水温第5个点Y = 12    'Config:1118
        水温第6个点Y = 13    'Config:1119
        水温第7个点Y = 14    'Config:1120
        水温第8个点Y = 15    'Config:1121
        油压第1个点X = 16    'Config:1122
        油压第2个点X = 17    'Config:1123
        油压第3个点X = 18    'Config:1124
        油压第4个点X = 19    'Config:1125
        油压第5个点X = 20    'Config:1126
        油压第6个点X = 21    'Config:1127
        油压第7个点X = 22    'Config:1128
        油压第8个点X = 23    'Config:1129
        油压第1个点Y = 24    'Config:1130
        油压第2个点Y = 25    'Config:1131
        油压第3个点Y = 26    'Config:1132
        油压第4个点Y = 27    'Config:1133
        油压第5个点Y = 28    'Config:1134
        油压第6个点Y = 29    'Config:1135
        油压第7个点Y = 30    'Config:1136
        油压第8个点Y = 31    'Config:1137
        液位第1个点X = 32    'Config:1138
        液位第2个点X = 33    'Config:1139
        液位第3个点X = 34    'Config:1140
        液位第4个点X = 35    'Config:1141
        液位第5个点X = 36    'Config:1142
        液位第6个点X = 37    'Config:1143
        液位第7个点X = 38    'Config:1144
        液位第8个点X = 39    'Config:1145
        液位第1个点Y = 40    'Config:1146
        液位第2个点Y = 41    'Config:1147
        液位第3个点Y = 42    'Config:1148
        液位第4个点Y = 43    'Config:1149
        液位第5个点Y = 44    'Config:1150
        液位第6个点Y = 45    'Config:1151
        液位第7个点Y = 46    'Config:1152
        液位第8个点Y = 47    'Config:1153
        总数 = 48
    End Enum

    ''' <summary>
    ''' Ends at 2099, so Config_2100 follows with no gap.
    ''' </summary>
    Public Addr_Config_2000 As UShort = 2000
    ''' <summary>
    ''' Covers 2000 to 2099 (100 words). One timed start sits at offsets 6 to 13 here; the sixteen
    ''' weekly entries are in Config_2100.
    ''' </summary>
    Enum Config_2000    '起始地址：2000
        发动机类型 = 0    'Config:2000   [CT_03]
        市电不检测选项 = 1    'Config:2001   [CT_03]
        发电不检测选项 = 2    'Config:2002   [CT_03]
        加热器打开阈值 = 3    'Config:2003   [CT_03]
        加热器关闭阈值 = 4    'Config:2004   [CT_03]
        最长加热时间 = 5    'Config:2005   [CT_03]
        定时开机使能设置 = 6    '   Config:2006  [0x0000]
        定时开机帯载设置 = 7    '   Config:2007  [0x0000]
        定时开机循环选择 = 8    '   Config:2008  [0x0000]
        定时开机日 = 9    '   Config:2009  [0x0000]
        定时开机周 = 10    '   Config:2010  [0x0000]
        定时开机时 = 11    '   Config:2011  [0x0000]
        定时开机分 = 12    '   Config:2012  [0x0000]
        定时开机运行时间 = 13    '   Config:2013  [0x0000]
        不开机使能设置 = 14    '   Config:2014  [0x0000]
        不开机循环选择 = 15    '   Config:2015  [0x0000]
        不开机日 = 16    '   Config:2016  [0x0000]
        不开机周 = 17    '   Config:2017  [0x0000]
        不开机时 = 18    '   Config:2018  [0x0000]
        不开机分 = 19    '   Config:2019  [0x0000]
        不开机持续时间 = 20    '   Config:2020  [0x0000]
        维护类型 = 21   '02021
        维护到期年 = 22   '02022
        维护到期月 = 23   '02023
        维护到期日 = 24   '02024
        维护密码 = 25   '02025
        开机界面使能 = 26   '02026
        开机界面延时 = 27   '02027
        过功率动作 = 28   '02028
        过功率阈值 = 29   '02029
        过功率返回值 = 30   '02030
        过功率延时值 = 31    'Config:2031   [0x0000]
        油箱容积使能 = 32    'Config:2032   [0x0000]
        油箱容积 = 33    'Config:2033   [0x0000]
        温度高停机动作 = 34    'Config:2034   [0x0000]
        SPN报警版本 = 35  '02035
        温度单位 = 36  '02036
        压力单位 = 37  '02037
        升速脉冲时间 = 38  '02038
        降速脉冲时间 = 39  '02039
        液位低停机报警百分比 = 40  '02040
        分闸时间 = 41    'Config:2041   [0x0000]
        发电电压互感器使能 = 42    'Config:2042   [0x0000]
        发电电压互感器初级 = 43    'Config:2043   [0x0000]
        发电电压互感器次级 = 44    'Config:2044   [0x0000]
        市电电压互感器使能 = 45    'Config:2045   [0x0000]
        市电电压互感器初级 = 46    'Config:2046   [0x0000]
        市电电压互感器次级 = 47    'Config:2047   [0x0000]
        有功功率带载百分比使能 = 48    'Config:2048  0x0000
        额定有功功率 = 49    '  Config:2049 0x0000
        充电机电压采样选择 = 50    ' Config:2050  [0x0000]
        ECU调速步长 = 51  '02051
        发动机怠速转速 = 52  '02052 转速参数:2052 发动机怠速转速
        保留53 = 53    'Config:2053   [0x0000]
        保留54 = 54    'Config:2054   [0x0000]
        保留55 = 55    'Config:2055   [0x0000]
        转速采样选择 = 56    'Config:2056   [0x0000]
        温度采样选择 = 57    'Config:2057   [0x0000]
        压力采样选择 = 58    'Config:2058   [0x0000]
        服务器设置 = 59   '02059
        市电有电规则 = 60   '02060
        开机条件选择 = 61  '02061
        允许同时带载标志 = 62  '02062
        ATS1发电合闸选择 = 63  '02063
        ATS2发电合闸选择 = 64  '02064
        发电机循环运行时间 = 65  '02065
        发电机循环停机时间 = 66  '02066
        电池组电压上限 = 67  '02067
        电池组电压下限 = 68  '02068
        电池组充电完成时间 = 69  '02069
        负载电流下限 = 70  '02070
        电池组最低充电时间 = 71  '02071
        机房温度上限 = 72  '02072
        机房温度下限 = 73  ' 02073
        电池组电压低停机条件 = 74  '02074
        负载电流检测延时 = 75  '02075
        百叶窗关闭延时 = 76  '02076
        发电机额定频率 = 77   '02077
        市电异常跳闸使能 = 78    'Config:2078   [0x0000]
        遥控开门输出时间 = 79    'Config:2079   [0x0000]
        发电过频警告阈值 = 80   ' Config:2080  [0x0000]
        发电欠频警告阈值 = 81  ' Config:2081  [0x0000]
        发电过频停机延时 = 82  '  Config:2082 [0x0000]
        发电欠频停机延时 = 83  '  Config:2083 [0x0000]
        发电过压停机延时 = 84  '  Config:2084 [0x0000]
        发电欠压停机延时 = 85  '  Config:2085 [0x0000]
        发电过压警告阈值 = 86  '  Config:2086 [0x0000]
        发电欠压警告阈值 = 87  '  Config:2087 [0x0000]
        电池组电压系数 = 88  '  Config:2088 [0x0000]
        机房温度高警告值 = 89  '  Config:2089 [0x0000]
        合闸检测时间 = 90    '  Config:2090 [0x0000]
        转换失败警告使能 = 91   'Config:2091 [0x0000]
        分闸检测使能 = 92   'Config:2092 [0x0000]
        ATS状态2 = 93  '02093
        ATS延时值2 = 94   '02094
        油压传感器模式选择 = 95  '  Config:2095 0x0000
        机房温度类型 = 96  '  Config:2096 0x0000
        机房温度电阻型系数 = 97  '  Config:2097 0x0000
        过流动作 = 98  '  Config:2098 0x0000
        液位传感器模式选择 = 99  '  Config:2099 0x0000
        总数 = 100
    End Enum  '起始地址：2000

    ''' <summary>
    ''' Covers 2100 to 2131 (32 words).
    ''' </summary>
    Public Addr_Config_2100 As UShort = 2100
    ''' <summary>
    ''' Sixteen entries of two words each: weekly setting, then run time. Entry n is at offsets
    ''' 2(n−1) and 2(n−1)+1. Entry 5 is offsets 8 and 9, registers 2108 and 2109.
    ''' </summary>
    Enum Config_2100  '起始地址：2100
        定时开机每周设置1 = 0  ' Config:2100 [WEEK]
        定时开机运行时间1 = 1  ' Config:2101 [0x0000]
        定时开机每周设置2 = 2  ' Config:2102 [WEEK]
        定时开机运行时间2 = 3  ' Config:2103 [0x0000]
        定时开机每周设置3 = 4  ' Config:2104 [WEEK]
        定时开机运行时间3 = 5  ' Config:2105 [0x0000]
        定时开机每周设置4 = 6  ' Config:2106 [WEEK]
        定时开机运行时间4 = 7  ' Config:2107 [0x0000]
        定时开机每周设置5 = 8  ' Config:2108 [WEEK]
        定时开机运行时间5 = 9  ' Config:2109 [0x0000]
        定时开机每周设置6 = 10  ' Config:2110 [WEEK]
        定时开机运行时间6 = 11  ' Config:2111 [0x0000]
        定时开机每周设置7 = 12   'Config:2112   [WEEK]
        定时开机运行时间7 = 13  ' Config:2113 [0x0000]
        定时开机每周设置8 = 14  ' Config:2114 [WEEK]
        定时开机运行时间8 = 15  ' Config:2115 [0x0000]
        定时开机每周设置9 = 16  ' Config:2116 [WEEK]
        定时开机运行时间9 = 17  ' Config:2117 [0x0000]
        定时开机每周设置10 = 18  ' Config:2118 [WEEK]
        定时开机运行时间10 = 19  ' Config:2119 [0x0000]
        定时开机每周设置11 = 20   'Config:2120   [WEEK]
        定时开机运行时间11 = 21    'Config:2121   [0x0000]
        定时开机每周设置12 = 22   'Config:2122   [WEEK]
        定时开机运行时间12 = 23    'Config:2123   [0x0000]
        定时开机每周设置13 = 24   'Config:2124   [WEEK]
        定时开机运行时间13 = 25   'Config:2125   [0x0000]
        定时开机每周设置14 = 26   'Config:2126   [WEEK]
        定时开机运行时间14 = 27   'Config:2127   [0x0000]
        定时开机每周设置15 = 28   'Config:2128   [WEEK]
        定时开机运行时间15 = 29   'Config:2129   [0x0000]
        定时开机每周设置16 = 30   'Config:2130   [WEEK]
        定时开机运行时间16 = 31   'Config:2131   [0x0000]
        总数 = 32
    End Enum

    ''' <summary>
    ''' &amp;H9C4 is 2500. Covers 2500 to 2566 (67 words).
    ''' </summary>
    Public Addr_Config_2500 As UShort = &H9C4  '2500
    ''' <summary>
    ''' Field widths are site name 20 words, URL 20, user name 10, module password 8. Each is then a
    ''' single word for port, six words of position, and two intervals. Resizing one field shifts
    ''' every later offset.
    ''' </summary>
    Enum Config_2500  '起始地址：2500
        站点名称1 = 0   '02500
        站点名称2 = 1   '02501
        站点名称3 = 2   '02502
        站点名称4 = 3   '02503
        站点名称5 = 4   '02504
        站点名称6 = 5   '02505
        站点名称7 = 6   '02506
        站点名称8 = 7   '02507
        站点名称9 = 8   '02508
        站点名称10 = 9 '02509
        站点名称11 = 10 '02510
        站点名称12 = 11 '02511
        站点名称13 = 12 '02512
        站点名称14 = 13 '02513
        站点名称15 = 14 '02514
        站点名称16 = 15 '02515
        站点名称17 = 16 '02516
        站点名称18 = 17 '02517
        站点名称19 = 18 '02518
        站点名称20 = 19 '02519
        ''' <summary>
        ''' URL1 to URL20 are 2520 to 2539.
        ''' </summary>
        URL1 = 20 '02520
        URL2 = 21 '02521
        URL3 = 22 '02522
        URL4 = 23 '02523
        URL5 = 24 '02524
        URL6 = 25 '02525
        URL7 = 26 '02526
        URL8 = 27 '02527
        URL9 = 28 '02528
        URL10 = 29 '02529
        URL11 = 30 '02530
        URL12 = 31 '02531
        URL13 = 32 '02532
        URL14 = 33 '02533
        URL15 = 34 '02534
        URL16 = 35 '02535
        URL17 = 36 '02536
        URL18 = 37 '02537
        URL19 = 38 '02538
        URL20 = 39 '02539
        注册用户名1 = 40 '02540
        注册用户名2 = 41 '02541
        注册用户名3 = 42 '02542
        注册用户名4 = 43 '02543
        注册用户名5 = 44 '02544
        注册用户名6 = 45 '02545
        注册用户名7 = 46 '02546
        注册用户名8 = 47 '02547
        注册用户名9 = 48 '02548
        注册用户名10 = 49 '02549
        模块密码1 = 50 '02550
        模块密码2 = 51 '02551
        模块密码3 = 52 '02552
        模块密码4 = 53 '02553
        模块密码5 = 54 '02554
        模块密码6 = 55 '02555
        模块密码7 = 56 '02556
        模块密码8 = 57 '02557
        服务器端口号 = 58 '02558
        经度1 = 59 '02559
        经度2 = 60 '02560
        纬度1 = 61 '02561
        纬度2 = 62 '02562
        海拔1 = 63 '02563
        海拔2 = 64 '02564
        历史数据间隔 = 65 '02565
        实时数据上传间隔 = 66 '02566
        总数 = 67
    End Enum

	''' <summary>
	''' This start is a Const UInteger, unlike the UShort fields. Mixing them in VB arithmetic
	''' widens the result to UInteger.
	''' </summary>
	Public Const Addr_Config_2792 As UInteger = 2792UI
    ''' <summary>
    ''' Covers 2792 to 2794. It begins right after Config_GSM_2600's last register, 2791.
    ''' </summary>
    Enum Config_2792 '起始地址：2792
        油位变化异常使能 = 0 '02792
        开机油位变化判断时间 = 1 '02793
        开机油位变化判断范围 = 2 '02794
        总数 = 3
    End Enum

    ''' <summary>
    ''' Covers 3000 to 3120 (121 words).
    ''' </summary>
    Public Addr_Config_3000 As UShort = 3000
    Enum Config_3000    '起始地址：3000
        ''' <summary>
        ''' OEM themes take offsets 0 to 59, end-user themes take 60 to 119, and 主题选择 is 120.
        ''' </summary>
        OEM工厂主题1 = 0    'Config:3000
        OEM工厂主题2 = 1    'Config:3001
        OEM工厂主题3 = 2    'Config:3002
        OEM工厂主题4 = 3    'Config:3003
        OEM工厂主题5 = 4    'Config:3004
        OEM工厂主题6 = 5    'Config:3005
        OEM工厂主题7 = 6    'Config:3006
        OEM工厂主题8 = 7    'Config:3007
        OEM工厂主题9 = 8    'Config:3008
        OEM工厂主题10 = 9    'Config:3009
        OEM工厂主题11 = 10    'Config:3010
        OEM工厂主题12 = 11    'Config:3011
        OEM工厂主题13 = 12    'Config:3012
        OEM工厂主题14 = 13    'Config:3013
        OEM工厂主题15 = 14    'Config:3014
        OEM工厂主题16 = 15    'Config:3015
        OEM工厂主题17 = 16    'Config:3016
        OEM工厂主题18 = 17    'Config:3017
        OEM工厂主题19 = 18    'Config:3018
        OEM工厂主题20 = 19    'Config:3019
        OEM工厂主题21 = 20    'Config:3020
        OEM工厂主题22 = 21    'Config:3021
        OEM工厂主题23 = 22    'Config:3022
        OEM工厂主题24 = 23    'Config:3023
        OEM工厂主题25 = 24    'Config:3024
        OEM工厂主题26 = 25    'Config:3025
        OEM工厂主题27 = 26    'Config:3026
        OEM工厂主题28 = 27    'Config:3027
        OEM工厂主题29 = 28    'Config:3028
        OEM工厂主题30 = 29    'Config:3029
        OEM工厂主题31 = 30    'Config:3030
        OEM工厂主题32 = 31    'Config:3031
        OEM工厂主题33 = 32    'Config:3032
        OEM工厂主题34 = 33    'Config:3033
        OEM工厂主题35 = 34    'Config:3034
        OEM工厂主题36 = 35    'Config:3035
        OEM工厂主题37 = 36    'Config:3036
        OEM工厂主题38 = 37    'Config:3037
        OEM工厂主题39 = 38    'Config:3038
        OEM工厂主题40 = 39    'Config:3039
        OEM工厂主题41 = 40    'Config:3040
        OEM工厂主题42 = 41    'Config:3041
        OEM工厂主题43 = 42    'Config:3042
        OEM工厂主题44 = 43    'Config:3043
        OEM工厂主题45 = 44    'Config:3044
        OEM工厂主题46 = 45    'Config:3045
        OEM工厂主题47 = 46    'Config:3046
        OEM工厂主题48 = 47    'Config:3047
        OEM工厂主题49 = 48    'Config:3048
        OEM工厂主题50 = 49    'Config:3049
        OEM工厂主题51 = 50    'Config:3050
        OEM工厂主题52 = 51    'Config:3051
        OEM工厂主题53 = 52    'Config:3052
        OEM工厂主题54 = 53    'Config:3053
        OEM工厂主题55 = 54    'Config:3054
        OEM工厂主题56 = 55    'Config:3055
        OEM工厂主题57 = 56    'Config:3056
        OEM工厂主题58 = 57    'Config:3057
        OEM工厂主题59 = 58    'Config:3058
        ''' <summary>
        ''' End-user theme n is at offset 59 + n. Theme 1 is 60 (3060) and theme 60 is 119 (3119).
        ''' </summary>
        OEM工厂主题60 = 59    'Config:3059
        终端用户主题1 = 60    'Config:3060
        终端用户主题2 = 61    'Config:3061
        终端用户主题3 = 62    'Config:3062
        终端用户主题4 = 63    'Config:3063
        终端用户主题5 = 64    'Config:3064
        终端用户主题6 = 65    'Config:3065
        终端用户主题7 = 66    'Config:3066
        终端用户主题8 = 67    'Config:3067
        终端用户主题9 = 68    'Config:3068
        终端用户主题10 = 69    'Config:3069
        终端用户主题11 = 70    'Config:3070
        终端用户主题12 = 71    'Config:3071
        终端用户主题13 = 72    'Config:3072
        终端用户主题14 = 73    'Config:3073
        终端用户主题15 = 74    'Config:3074
        终端用户主题16 = 75    'Config:3075
        终端用户主题17 = 76    'Config:3076
        终端用户主题18 = 77    'Config:3077
        终端用户主题19 = 78    'Config:3078
        终端用户主题20 = 79    'Config:3079
        终端用户主题21 = 80    'Config:3080
        终端用户主题22 = 81    'Config:3081
        终端用户主题23 = 82    'Config:3082
        终端用户主题24 = 83    'Config:3083
        终端用户主题25 = 84    'Config:3084
        终端用户主题26 = 85    'Config:3085
        终端用户主题27 = 86    'Config:3086
        终端用户主题28 = 87    'Config:3087
        终端用户主题29 = 88    'Config:3088
        终端用户主题30 = 89    'Config:3089
        终端用户主题31 = 90    'Config:3090
        终端用户主题32 = 91    'Config:3091
        终端用户主题33 = 92    'Config:3092
        终端用户主题34 = 93    'Config:3093
        终端用户主题35 = 94    'Config:3094
        终端用户主题36 = 95    'Config:3095
        终端用户主题37 = 96    'Config:3096
        终端用户主题38 = 97    'Config:3097
        终端用户主题39 = 98    'Config:3098
        终端用户主题40 = 99    'Config:3099
        终端用户主题41 = 100    'Config:3100
        终端用户主题42 = 101    'Config:3101
        终端用户主题43 = 102    'Config:3102
        终端用户主题44 = 103    'Config:3103
        终端用户主题45 = 104    'Config:3104
        终端用户主题46 = 105    'Config:3105
        终端用户主题47 = 106    'Config:3106
        终端用户主题48 = 107    'Config:3107
        终端用户主题49 = 108    'Config:3108
        终端用户主题50 = 109    'Config:3109
        终端用户主题51 = 110    'Config:3110
        终端用户主题52 = 111    'Config:3111
        终端用户主题53 = 112    'Config:3112
        终端用户主题54 = 113    'Config:3113
        终端用户主题55 = 114    'Config:3114
        终端用户主题56 = 115    'Config:3115
        终端用户主题57 = 116    'Config:3116
        终端用户主题58 = 117    'Config:3117
        终端用户主题59 = 118    'Config:3118
        终端用户主题60 = 119    'Config:3119
        主题选择 = 120    'Config:3120
        总数 = 121
    End Enum  '起始地址：3000

    ''' <summary>
    ''' Covers 2600 to 2791 (192 words). Like Config_2792, this is a Const UInteger rather than a
    ''' UShort field.
    ''' </summary>
    Public Const Addr_Config_GSM_2600 As UInteger = 2600UI
    ''' <summary>
    ''' Each phone number takes 11 words: an enable word, then 10 digit words. In these names the
    ''' leading digits give the number and the rest give the word within it, so 电话号码110 is word 10
    ''' of number 1, not a number 11. Numbers 1 to 5 start at offsets 1, 12, 23, 34, 45. Numbers 6
    ''' to 10 start at 137, 148, 159, 170, 181. Number 8's enable is 2737 + 2 × 11 = 2759.
    ''' </summary>
    Enum Config_GSM_2600    '起始地址2600
        ''' <summary>
        ''' Numbers 1 to 5 fill offsets 1 to 55. Descriptions take 56 to 75, SMS notify content 76
        ''' to 95, and SMS reply content only 10 words, 96 to 105.
        ''' </summary>
        E01_4G使能 = 0 'Config:2600
        电话号码1使能 = 1    'Config:2601
        电话号码11 = 2    'Config:2602
        电话号码12 = 3    'Config:2603
        电话号码13 = 4    'Config:2604
        电话号码14 = 5    'Config:2605
        电话号码15 = 6    'Config:2606
        电话号码16 = 7    'Config:2607
        电话号码17 = 8    'Config:2608
        电话号码18 = 9    'Config:2609
        电话号码19 = 10    'Config:2610
        电话号码110 = 11    'Config:2611
        电话号码2使能 = 12    'Config:2612
        电话号码21 = 13    'Config:2613
        电话号码22 = 14    'Config:2614
        电话号码23 = 15    'Config:2615
        电话号码24 = 16    'Config:2616
        电话号码25 = 17    'Config:2617
        电话号码26 = 18    'Config:2618
        电话号码27 = 19    'Config:2619
        电话号码28 = 20    'Config:2620
        电话号码29 = 21    'Config:2621
        电话号码210 = 22    'Config:2622
        电话号码3使能 = 23    'Config:2623
        电话号码31 = 24    'Config:2624
        电话号码32 = 25    'Config:2625
        电话号码33 = 26    'Config:2626
        电话号码34 = 27    'Config:2627
        电话号码35 = 28    'Config:2628
        电话号码36 = 29    'Config:2629
        电话号码37 = 30    'Config:2630
        电话号码38 = 31    'Config:2631
        电话号码39 = 32    'Config:2632
        电话号码310 = 33    'Config:2633
        电话号码4使能 = 34    'Config:2634
        电话号码41 = 35    'Config:2635
        电话号码42 = 36    'Config:2636
        电话号码43 = 37    'Config:2637
        电话号码44 = 38    'Config:2638
        电话号码45 = 39    'Config:2639
        电话号码46 = 40    'Config:2640
        电话号码47 = 41    'Config:2641
        电话号码48 = 42    'Config:2642
        电话号码49 = 43    'Config:2643
        电话号码410 = 44    'Config:2644
        电话号码5使能 = 45    'Config:2645
        电话号码51 = 46    'Config:2646
        电话号码52 = 47    'Config:2647
        电话号码53 = 48    'Config:2648
        电话号码54 = 49    'Config:2649
        电话号码55 = 50    'Config:2650
        电话号码56 = 51    'Config:2651
        电话号码57 = 52    'Config:2652
        电话号码58 = 53    'Config:2653
        电话号码59 = 54    'Config:2654
        电话号码510 = 55    'Config:2655
        描述1 = 56    'Config:2656
        描述2 = 57    'Config:2657
        描述3 = 58    'Config:2658
        描述4 = 59    'Config:2659
        描述5 = 60    'Config:2660
        描述6 = 61    'Config:2661
        描述7 = 62    'Config:2662
        描述8 = 63    'Config:2663
        描述9 = 64    'Config:2664
        描述10 = 65    'Config:2665
        描述11 = 66    'Config:2666
        描述12 = 67    'Config:2667
        描述13 = 68    'Config:2668
        描述14 = 69    'Config:2669
        描述15 = 70    'Config:2670
        描述16 = 71    'Config:2671
        描述17 = 72    'Config:2672
        描述18 = 73    'Config:2673
        描述19 = 74    'Config:2674
        描述20 = 75    'Config:2675
        短信通知内容设置1 = 76    'Config:2676
        短信通知内容设置2 = 77    'Config:2677
        短信通知内容设置3 = 78    'Config:2678
        短信通知内容设置4 = 79    'Config:2679
        短信通知内容设置5 = 80    'Config:2680
        短信通知内容设置6 = 81    'Config:2681
        短信通知内容设置7 = 82    'Config:2682
        短信通知内容设置8 = 83    'Config:2683
        短信通知内容设置9 = 84    'Config:2684
        短信通知内容设置10 = 85    'Config:2685
        短信通知内容设置11 = 86    'Config:2686
        短信通知内容设置12 = 87    'Config:2687
        短信通知内容设置13 = 88    'Config:2688
        短信通知内容设置14 = 89    'Config:2689
        短信通知内容设置15 = 90    'Config:2690
        短信通知内容设置16 = 91    'Config:2691
        短信通知内容设置17 = 92    'Config:2692
        短信通知内容设置18 = 93    'Config:2693
        短信通知内容设置19 = 94    'Config:2694
        短信通知内容设置20 = 95    'Config:2695
        短信回传内容设置1 = 96    'Config:2696
        短信回传内容设置2 = 97    'Config:2697
        短信回传内容设置3 = 98    'Config:2698
        短信回传内容设置4 = 99    'Config:2699
        短信回传内容设置5 = 100 'Config:2700
        短信回传内容设置6 = 101 'Config:2701
        短信回传内容设置7 = 102 'Config:2702
        短信回传内容设置8 = 103 'Config:2703
        短信回传内容设置9 = 104 'Config:2704
        短信回传内容设置10 = 105  'Config:2705
        短信通信失败动作类型 = 106 'Config:2706
        ''' <summary>
        ''' Enable word, then 20 APN words at 2708 to 2727.
        ''' </summary>
        GPRS使能 = 107  'Config:2707
        APN1 = 108 'Config:2708
        APN2 = 109 'Config:2709
        APN3 = 110 'Config:2710
        APN4 = 111 'Config:2711
        APN5 = 112 'Config:2712
        APN6 = 113 'Config:2713
        APN7 = 114 'Config:2714
        APN8 = 115 'Config:2715
        APN9 = 116 'Config:2716
        APN10 = 117 'Config:2717
        APN11 = 118 'Config:2718
        APN12 = 119 'Config:2719
        APN13 = 120 'Config:2720
        APN14 = 121 'Config:2721
        APN15 = 122 'Config:2722
        APN16 = 123 'Config:2723
        APN17 = 124 'Config:2724
        APN18 = 125 'Config:2725
        APN19 = 126 'Config:2726
        APN20 = 127 'Config:2727
        ''' <summary>
        ''' Enable word, then longitude, latitude and altitude at two words each. Config_2500 has
        ''' members with the same names at 2559 to 2564; they are separate registers.
        ''' </summary>
        GPS使能 = 128 'Config:2728
        经度1 = 129 'Config:2729
        经度2 = 130 'Config:2730
        纬度1 = 131 'Config:2731
        纬度2 = 132 'Config:2732
        海拔1 = 133 'Config:2733
        海拔2 = 134 'Config:2734
        ''' <summary>
        ''' Numbers 6 to 10 resume after 刷新时间4G, not after number 5, so the 11-word stride does not
        ''' carry across offsets 56 to 136.
        ''' </summary>
        SMS使能 = 135 'Config:2735
        刷新时间4G = 136 'Config:2736
        电话号码6使能 = 137 'Config:2737
        电话号码61 = 138 'Config:2738
        电话号码62 = 139 'Config:2739
        电话号码63 = 140 'Config:2740
        电话号码64 = 141 'Config:2741
        电话号码65 = 142 'Config:2742
        电话号码66 = 143 'Config:2743
        电话号码67 = 144 'Config:2744
        电话号码68 = 145 'Config:2745
        电话号码69 = 146 'Config:2746
        电话号码610 = 147 'Config:2747
        电话号码7使能 = 148 'Config:2748
        电话号码71 = 149 'Config:2749
        电话号码72 = 150 'Config:2750
        电话号码73 = 151 'Config:2751
        电话号码74 = 152 'Config:2752
        电话号码75 = 153 'Config:2753
        电话号码76 = 154 'Config:2754
        电话号码77 = 155 'Config:2755
        电话号码78 = 156 'Config:2756
        电话号码79 = 157 'Config:2757
        电话号码710 = 158 'Config:2758
        电话号码8使能 = 159 'Config:2759
        电话号码81 = 160 'Config:2760
        电话号码82 = 161 'Config:2761
        电话号码83 = 162 'Config:2762
        电话号码84 = 163 'Config:2763
        电话号码85 = 164 'Config:2764
        电话号码86 = 165 'Config:2765
        电话号码87 = 166 'Config:2766
        电话号码88 = 167 'Config:2767
        电话号码89 = 168 'Config:2768
        电话号码810 = 169 'Config:2769
        电话号码9使能 = 170 'Config:2770
        电话号码91 = 171 'Config:2771
        电话号码92 = 172 'Config:2772
        电话号码93 = 173 'Config:2773
        电话号码94 = 174 'Config:2774
        电话号码95 = 175 'Config:2775
        电话号码96 = 176 'Config:2776
        电话号码97 = 177 'Config:2777
        电话号码98 = 178 'Config:2778
        电话号码99 = 179 'Config:2779
        电话号码910 = 180 'Config:2780
        电话号码10使能 = 181 'Config:2781
        电话号码101 = 182 'Config:2782
        电话号码102 = 183 'Config:2783
        电话号码103 = 184 'Config:2784
        电话号码104 = 185 'Config:2785
        电话号码105 = 186 'Config:2786
        电话号码106 = 187 'Config:2787
        电话号码107 = 188 'Config:2788
        电话号码108 = 189 'Config:2789
        电话号码109 = 190 'Config:2790
        电话号码1010 = 191 'Config:2791
        总数 = 192
    End Enum

    ''' <summary>
    ''' Sixteen status bytes, JianKong1 to JianKong16, read from Addr_JianKong. Each has its own
    ''' enum of eight bits.
    ''' </summary>
    Enum JianKong    '监控配置
        JianKong1 = 0    'SCI:01   :0x00
        JianKong2 = 1    'SCI:02   :0x01
        JianKong3 = 2    'SCI:03   :0x02
        JianKong4 = 3    'SCI:04   :0x03
        JianKong5 = 4    'SCI:05   :0x04
        JianKong6 = 5    'SCI:06   :0x05
        JianKong7 = 6    'SCI:07   :0x06
        JianKong8 = 7    'SCI:08   :0x07
        JianKong9 = 8    'SCI:09   :0x08
        JianKong10 = 9    'SCI:10   :0x09
        JianKong11 = 10    'SCI:11   :0x0a
        ''' <summary>
        ''' VB ignores case in names, so JianKong.JianKong12 also resolves to this member. The same
        ''' applies to 14 to 16.
        ''' </summary>
        Jiankong12 = 11    'SCI:12   :0x0b
        JianKong13 = 12    'SCI:13   :0x0c
        Jiankong14 = 13    'SCI:14   :0x0d
        Jiankong15 = 14    'SCI:15   :0x0e
        Jiankong16 = 15    'SCI:16   :0x0f
        总数 = 16
    End Enum

    ''' <summary>
    ''' The status area starts at 0, the same as Addr_Monitor; the two are read as different data.
    ''' </summary>
    Public Addr_JianKong As UShort = 0
    ''' <summary>
    ''' In each JianKongN enum the value is the bit position 0 to 7 and 总数 is 8. Bit 6 has mask 1
    ''' &lt;&lt; 6 = &amp;H40.
    ''' </summary>
    Enum JianKong1    'SCI:01
        公共报警 = 0     'SCI:01     [00000]
        公共警告报警 = 1 '00001
        公共停机报警 = 2 '00002
        远程模式 = 3 '00003
        保留 = 4 '00004
        保留1 = 5 '00005
        市电带负载 = 6 '00006
        发电带负载 = 7 '00007
        总数 = 8
    End Enum

    Enum JianKong2    'SCI:02
        紧急停机 = 0    'SCI:02     [00000]
        超速报警停机 = 1    'SCI:02     [00001]
        欠速报警停机 = 2    'SCI:02     [00002]
        速度信号丢失停机 = 3    'SCI:02     [00003]
        过频报警停机 = 4    'SCI:02     [00004]
        欠频报警停机 = 5    'SCI:02     [00005]
        过压报警停机 = 6    'SCI:02     [00006]
        欠压报警停机 = 7    'SCI:02     [00007]
        总数 = 8
    End Enum

    Enum JianKong3    'SCI:03
        发电过流停机 = 0    'SCI:03     [00000]
        起动失败 = 1    'SCI:03     [00001]
        水温高报警停机 = 2    'SCI:03     [00002]
        油压低报警停机 = 3    'SCI:03     [00003]
        频率丢失报警 = 4    'SCI:03     [00004]
        输入口停机报警 = 5    'SCI:03     [00005]
        燃油位低停机报警 = 6    'SCI:03     [00006]
        冷却液低停机报警 = 7    'SCI:03     [00007]
        总数 = 8

    End Enum
    Enum JianKong4    'SCI:04
        水温高警告报警 = 0    'SCI:04     [00000]
        油压低警告报警 = 1    'SCI:04     [00001]
        发电过流警告报警 = 2    'SCI:04     [00002]
        停机失败警告报警 = 3    'SCI:04     [00003]
        油位低警告 = 4    'SCI:04     [00004]
        充电失败警告 = 5    'SCI:04     [00005]
        电池电压过低警告报警 = 6    'SCI:04     [00006]
        电池电压过高警告报警 = 7    'SCI:04     [00007]
        总数 = 8
    End Enum

    Enum JianKong5    'SCI:05
        输入口警告报警 = 0    'SCI:05     [00000]
        速度信号丢失警告 = 1   'SCI:05     [00001]
        冷却液低警告 = 2    'SCI:05     [00002]
        温度传感器开路警告 = 3    'SCI:05     [00003]
        油压传感器开路警告 = 4    'SCI:05     [00004]
        维护时间到警告 = 5     'SCI:05     [00005]
        充电器充电失败警告 = 6    'SCI:05     [00006]
        过功率警告 = 7    'SCI:05     [00007]
        总数 = 8
    End Enum

    Enum JianKong6    'SCI:06
        系统在测试模式 = 0    'SCI:06     [00000]
        系统在自动模式 = 1    'SCI:06     [00001]
        系统在手动模式 = 2    'SCI:06     [00002]
        系统在停机模式 = 3    'SCI:06     [00003]
        温度传感器器开路停机 = 4    'SCI:06     [00004]
        油压传感器开路停机 = 5    'SCI:06     [00005]
        维护时间到停机报警 = 6   'SCI:06     [00006]
        过功率停机报警 = 7    'SCI:06     [00007]
        总数 = 8
    End Enum

    ''' <summary>
    ''' Bit 0 is the emergency stop input. Bits 1 to 5 are inputs 1 to 5, matching Config_1000 输入口1
    ''' to 5.
    ''' </summary>
    Enum JianKong7    'SCI:07
        紧急停机输入 = 0    'SCI:07     [00000]
        可编程输入口1 = 1    'SCI:07     [00001]
        可编程输入口2 = 2    'SCI:07     [00002]
        可编程输入口3 = 3    'SCI:07     [00003]
        可编程输入口4 = 4    'SCI:07     [00004]
        可编程输入口5 = 5    'SCI:07     [00005]
        保留1 = 6    'SCI:07     [00006]
        保留2 = 7    'SCI:07     [00007]
        总数 = 8
    End Enum

    ''' <summary>
    ''' Bits 2 to 5 are outputs 1 to 4, matching Config_1000 开关量输出口1 to 4设置.
    ''' </summary>
    Enum JianKong8    'SCI:08
        起动继电器输出 = 0    'SCI:08     [00000]
        燃油继电器输出 = 1    'SCI:08     [00001]
        可编程输出口1 = 2    'SCI:08     [00002]
        可编程输出口2 = 3    'SCI:08     [00003]
        可编程输出口3 = 4    'SCI:08     [00004]
        可编程输出口4 = 5    'SCI:08     [00005]
        过流故障停机输入 = 6    'SCI:08     [00006]
        超速停机输入 = 7 'SCI:08     [00007]
        总数 = 8
    End Enum

    Enum JianKong9    'SCI:09
        市电故障 = 0    'SCI:09     [00000]
        市电正常 = 1    'SCI:09     [00001]
        市电过压 = 2    'SCI:09     [00002]
        市电欠压 = 3    'SCI:09     [00003]
        市电缺相 = 4    'SCI:09     [00004]
        保留1 = 5    'SCI:09     [00005]
        保留2 = 6    'SCI:09     [00006]
        保留3 = 7   'SCI:09     [00007]
        总数 = 8
    End Enum

    Enum JianKong10    'SCI:10
        发电正常 = 0    'SCI:10     [00000]
        发电过压 = 1    'SCI:10     [00001]
        发电欠压 = 2    'SCI:10     [00002]
        发电过频 = 3    'SCI:10     [00003]
        发电欠频 = 4    'SCI:10     [00004]
        发电过流警告 = 5   'SCI:10     [00005]
        定时不开机时间内 = 6  'SCI:10     [00006]
        ''' <summary>
        ''' A member named ECU警告 also exists as JianKong12 bit 0, so qualify it by enum when
        ''' searching or mapping.
        ''' </summary>
        ECU警告 = 7    'SCI:10     [00007]
        总数 = 8
    End Enum

    ''' <summary>
    ''' 发电过流警告 appears here as bit 6 and also in JianKong10 as bit 5. These are two separate bits.
    ''' </summary>
    Enum JianKong11    'SCI:11
        ECU停机报警 = 0    'SCI:11     [00000]
        ECU通信失败报警 = 1    'SCI:11     [00001]
        发电过压警告 = 2    'SCI:11     [00002]
        发电欠压警告 = 3    'SCI:11     [00003]
        发电过频警告 = 4    'SCI:11     [00004]
        发电欠频警告 = 5    'SCI:11     [00005]
        发电过流警告 = 6    'SCI:11     [00006]
        保留6 = 7    'SCI:11     [00007]
        总数 = 8
    End Enum

    Enum JianKong12    'SCI:12
        ''' <summary>
        ''' This is bit 0 of byte 12. The same name in JianKong10 is bit 7 of byte 10.
        ''' </summary>
        ECU警告 = 0    'SCI:12     [00000]
        GSM模块通信失败警告 = 1    'SCI:12     [00001]
        油位变化异常警告 = 2    'SCI:12     [00002]
        保留3 = 3    'SCI:12     [00003]
        水温低警告 = 4    'SCI:12     [00004]
        合闸失败 = 5    'SCI:12     [00005]
        电流不平衡 = 6    'SCI:12     [00006]
        保留7 = 7    'SCI:12     [00007]
        总数 = 8
    End Enum

    ''' <summary>
    ''' Bytes 13 and 14 have only reserved bits.
    ''' </summary>
    Enum JianKong13    'SCI:13
        保留0 = 0    'SCI:13     [00000]
        保留1 = 1    'SCI:13     [00001]
        保留2 = 2   'SCI:13     [00002]
        保留3 = 3   'SCI:13     [00003]
        保留4 = 4   'SCI:13     [00004]
        保留5 = 5    'SCI:13     [00005]
        保留6 = 6    'SCI:13     [00006]
        保留7 = 7    'SCI:13     [00007]
        总数 = 8
    End Enum

    Enum JianKong14    'SCI:14
        保留0 = 0    'SCI:14     [00000]
        保留1 = 1    'SCI:14     [00001]
        保留2 = 2   'SCI:14     [00002]
        保留3 = 3   'SCI:14     [00003]
        保留4 = 4    'SCI:14     [00004]
        保留5 = 5   'SCI:14     [00005]
        保留6 = 6   'SCI:14     [00006]
        保留7 = 7   'SCI:14     [00007]
        总数 = 8
    End Enum

    Enum JianKong15    'SCI:15
        机房温度高警告 = 0   'SCI:15     [00000]
        燃油位低输入警告 = 1    'SCI:15     [00001]
        电池组电压低警告 = 2    'SCI:15     [00002]
        门禁输入警告 = 3    'SCI:15     [00003]
        ''' <summary>
        ''' Bits 4 and 5 are the transfer-fail warnings for ATS 1 and 2, in ATS order.
        ''' </summary>
        ATS转换失败警告1 = 4    'SCI:15     [00004]
        ATS转换失败警告2 = 5    'SCI:15     [00005]
        ''' <summary>
        ''' ATS1's on-load bits are 6 and 7 of byte 15, while ATS2's are bits 0 and 1 of byte 16.
        ''' Each ATS takes the same two-bit pattern in a different byte. The combined flags in
        ''' JianKong1 are bits 6 and 7.
        ''' </summary>
        ATS1市电带载 = 6    'SCI:15     [00006]
        ATS1发电带载 = 7    'SCI:15      [00007]
        总数 = 8
    End Enum

    ''' <summary>
    ''' Bits 0 and 1 continue the on-load pairs from JianKong15, mains first, then generator.
    ''' </summary>
    Enum JianKong16    'SCI:16
        ATS2市电带载 = 0    'SCI:16     [00000]
        ATS2发电带载 = 1    'SCI:16     [00001]
        过流跳闸停机 = 2    'SCI:16     [00002]
        过功率跳闸停机 = 3   'SCI:16     [00003]
        风机控制 = 4    'SCI:16     [00004]
        保留4 = 5    'SCI:16     [00005]
        保留5 = 6    'SCI:16     [00006]
        保留6 = 7    'SCI:16     [00007]
        总数 = 8
    End Enum

End Module
