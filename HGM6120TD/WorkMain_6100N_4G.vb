' Runs controller communication as a tick-driven state machine. Each call to Main_BigCycle
' advances WorkNum and runs one step: either it polls live alarm bits and registers, or it carries
' out a pending request signalled by shared flags (RConfig, WConfig, RemoteControl, ReadEventLog,
' ClrEventLog, WriteJZData). The poll step chooses which case runs next. A failed exchange sets
' WorkNum to 0, so the following call runs the reset step. Configuration writes, log clearing and
' calibration writes must pass a password check first. In Ethernet client Modbus RTU mode the
' cycle is replaced by the cloud read or write routines.
#Region "导入命名空间"
Imports System.Drawing
Imports System.Windows.Forms
Imports SmartGen.SharedFun
Imports SmartGen.Common
Imports SmartGen.Common.ComCmd
Imports HGM6120TD.ParaSet_6100N_4G
#End Region

''' <summary>
''' Keeps no state of its own; every flag, buffer and progress control it drives is shared through
''' the imported modules.
''' </summary>
Module WorkMain_6100N_4G
#Region "主循环函数"
    Public Sub Main_BigCycle()
        ' In this mode only the cloud routines run, and read wins when both RConfig and WConfig
        ' are set. WorkNum is left untouched.
        If SmartGen.Common.ComStyle = pParaEnum.ETHERNET_CLIENT_MODBUS_RTU Then
            If RConfig Then
                Cloud_RWData_6100N_4G.Cloud_ReadData()
            ElseIf WConfig Then
                Cloud_RWData_6100N_4G.Cloud_WriteData()
            End If
            Exit Sub
        End If

        ' WorkNum is incremented before the Select, so setting it to n anywhere makes the next
        ' call run case n+1. For example, WorkNum = 0 after a failure leads to case 1.
        WorkNum += 1

        ' A positive calibration request jumps straight to case 9 on this call, ahead of any other
        ' pending work.
        If WriteJZData > 0 Then WorkNum = 9

        Select Case WorkNum
            ' Reset step: clears every request flag and the progress UI, then queues the mode
            ' read. It runs only after WorkNum was set to 0, because Case Else restarts the cycle
            ' at case 2.
            Case 1 '实时数据刷新-读控制器数据
                RConfig = False
                WConfig = False

                RData = 0

                RLCDDisPlay = True '进屏幕按键
                RModeConfig = True '控制模式
                WriteJZData = 0
                RemoteControl = 0
                ReadEventLog = False
                ClrEventLog = False
                WritePicture = False

                AlarmType = _AlarmType.pwrNO
                ProgressBar.Visible = False
                ProgressBar.Value = 0
                BtnCancel.Visible = False
                ' Re-creates the 16-byte coil buffer with every byte zero, since ReDim without
                ' Preserve discards old values.
                ReDim RealTimeByteData(15)
                ' Com_Refresh is raised only while no communication error is recorded.
                If Com_Err = False Then
                    Com_Refresh = True
                End If

            Case 2
                ' Function 1 reads 128 coil bits from address 0. Bit 2 of the first byte is tested
                ' before bit 1, so pwrOFF wins when both are set.
                If ReadWriteData(ModAddr, 1, 0, 128, 0) = False Then
                    WorkNum = 0
                    Exit Select
                End If
                '报警
                If BitByteN(RealTimeByteData(0), 2) Then
                    AlarmType = _AlarmType.pwrOFF
                ElseIf BitByteN(RealTimeByteData(0), 1) Then
                    AlarmType = _AlarmType.pwrShut
                Else
                    AlarmType = _AlarmType.pwrNO
                End If

                ' Function 3 reads 129 registers from address 0, which are then copied index 0 to
                ' 128. Both InData and RealTimeData must therefore hold at least 129 entries.
                If ReadWriteData(ModAddr, 3, 0, 129, 0) = False Then
                    WorkNum = 0
                    Exit Select
                End If
                For I As Integer = 0 To 128
                    RealTimeData(I) = InData(I)
                Next

                If ReadMonitorData = True Then '读取通道值
                    ' Starting from 0, the counter climbs 1 to 6 over six passes, and the seventh
                    ' pass reads the module values and resets it. Channel values therefore refresh
                    ' every seventh poll.
                    If ReadModdataCount > 5 Then
                        ReadModdataCount = 0
                        If BigConfig_1000.ReadModValue = False Then
                            WorkNum = 0
                            Exit Select
                        End If
                        If BigConfig_2000.ReadModValue = False Then
                            WorkNum = 0
                            Exit Select
                        End If
                    Else
                        ReadModdataCount += 1
                    End If
                Else
                    ' Without monitor reading, the rest of the step is skipped and WorkNum stays
                    ' 2. Later calls then step through cases 3 to 9, each of which does nothing
                    ' unless its flag is set, before Case Else returns to polling.
                    Exit Select
                End If

                If ReadJZData Then '读校准数据
                    If ReadWriteData(ModAddr, 3, Mod_Enum_6100N_4G.Addr_Adjust_1084, 22, 0) = False Then
                        WorkNum = 0
                        Exit Select
                    End If
                    For I As Integer = 0 To 21
                        JZSJData(I) = InData(I)
                    Next
                End If

                ' Requests are served in this priority order. Each value is one less than the case
                ' that runs next; for example, RConfig gives 4, so the next call runs case 5.
                If RModeConfig Then
                    WorkNum = 2
                ElseIf RemoteControl Then
                    WorkNum = 3
                ElseIf RConfig Then
                    WorkNum = 4
                ElseIf WConfig Then
                    WorkNum = 5
                ElseIf ReadEventLog Then
                    WorkNum = 6
                ElseIf ClrEventLog Then
                    WorkNum = 7
                ElseIf WriteJZData = &HFFFFFFFFFFFFFFFFUL Then
                    WorkNum = 8
                Else
                    WorkNum = 1
                End If

            Case 3 '读工作模式
                ' Only clears the flag; no data is exchanged in this step.
                If RModeConfig Then
                    RModeConfig = False
                End If

            Case 4 '遥控
                If RemoteControl Then
                    ' RemoteControl holds a 1-based command number, so command 3 targets coil
                    ' address 2. 65280 is 0xFF00, the Modbus coil-on value. The request is cleared
                    ' whether or not the write succeeds, so a failed command is not retried.
                    If ReadWriteData(ModAddr, 5, RemoteControl - 1, 65280, 0) = False Then
                        WorkNum = 0
                        RemoteControl = 0
                    Else
                        RemoteControl = 0
                    End If
                End If

            Case 5 '读配置
                If RConfig = False Then Exit Sub

                '判断控制器 模式  芯片版本
                If PDVer_Date(ContrConfigName, RealTimeData(Monitor.软件版本), RealTimeData(Monitor.发布年), RealTimeData(Monitor.发布月), RealTimeData(Monitor.发布日)) = False Then
                    ProgressBar.Visible = False
                    ProgressBar.Value = 0
                    RConfig = False
                    Exit Sub
                End If

                ' Groups are read in a fixed order, and the second argument is the progress
                ' percentage. A failing group exits the Sub without clearing RConfig here.
                If ReadConfig(BigConfig_1000, 40) = False Then Exit Sub
                ' Runs right after the first group, so the password value just read from the
                ' controller is replaced by its initial value.
                RestoreInitPassword()
                If ReadConfig(BigConfig_1106, 50) = False Then Exit Sub
                If ReadConfig(BigConfig_2000, 60) = False Then Exit Sub
                If ReadConfig(BigConfig_2100, 65) = False Then Exit Sub
                If ReadConfig(BigConfig_3000, 70) = False Then Exit Sub
                If ReadConfig(BigConfig_2500, 80) = False Then Exit Sub
                If ReadConfig(BigConfig_GSM_2600, 90) = False Then Exit Sub
                If ReadConfig(BigConfig_2792, 90) = False Then Exit Sub
                '字符类
                Config_string.GSM站点信息 = GSM.ReadValueDes '站点信息

                ProgressBar.Value = 100
                ProgressBar.Visible = False
                ProgressBar.Value = 0
                RConfig = False


                ' ReadValueFlag is True only while Enabled is toggled, and is cleared again
                ' straight after.
                ReadValueFlag = True
                fr.Enabled = False
                fr.Enabled = True
                ReadValueFlag = False
                MsgBox(Info(info_Text.读取配置完成), MsgBoxStyle.Information, Info(info_Text.提示))


            Case 6 '写配置
                If WConfig = False Then Exit Sub


                '判断控制器 模式  芯片版本
                If PDVer_Date(ContrConfigName, RealTimeData(Monitor.软件版本), RealTimeData(Monitor.发布年), RealTimeData(Monitor.发布月), RealTimeData(Monitor.发布日)) = False Then
                    ProgressBar.Visible = False
                    ProgressBar.Value = 0
                    WConfig = False
                    Exit Sub
                End If

                ' Only a correct password falls through to writing. A communication failure shows
                ' a failure message, while a wrong password just hides the progress bar.
                Select Case ReadModulePassword() '判断密码是否正确
                    Case ReadPWResult.通讯失败
                        WConfig = False
                        MsgBox(Info(info_Text.写入数据失败), MsgBoxStyle.Information, Info(info_Text.提示))
                        Exit Sub
                    Case ReadPWResult.密码错误
                        WConfig = False
                        ProgressBar.Visible = False
                        Exit Sub
                    Case ReadPWResult.密码正确
                End Select

                ReadValueFlag = False
                fr.Enabled = False
                fr.Enabled = True

                ProgressBar.Visible = True

                ' Every group is read back from the controller first (progress 5 to 30). Any
                ' failure exits before a single write is sent.
                If ReadModConfig(BigConfig_1000, 5) = False Then Exit Sub
                If ReadModConfig(BigConfig_1106, 10) = False Then Exit Sub
                If ReadModConfig(BigConfig_2000, 15) = False Then Exit Sub
                If ReadModConfig(BigConfig_2100, 18) = False Then Exit Sub
                If ReadModConfig(BigConfig_3000, 20) = False Then Exit Sub
                If ReadModConfig(BigConfig_2500, 25) = False Then Exit Sub
                If ReadModConfig(BigConfig_GSM_2600, 30) = False Then Exit Sub
                If ReadModConfig(BigConfig_2792, 30) = False Then Exit Sub
                BtnCancel.Visible = True

                ' Groups are written in this order with progress percentages. The site text goes
                ' between the 3000 and 2500 groups. A failure exits with WConfig still set.
                If WriteConfig(BigConfig_1000, 30, 10) = False Then Exit Sub
                If WriteConfig(BigConfig_1106, 40, 10) = False Then Exit Sub
                If WriteConfig(BigConfig_2000, 50, 5) = False Then Exit Sub
                If WriteConfig(BigConfig_2100, 55, 5) = False Then Exit Sub
                If WriteConfig(BigConfig_3000, 60, 20) = False Then Exit Sub
                '字符
                GSM.WriteValueDes(Config_string.GSM站点信息, 40)
                If WriteConfig(BigConfig_2500, 80, 10) = False Then Exit Sub
                If WriteConfig(BigConfig_GSM_2600, 90, 5) = False Then Exit Sub
                If WriteConfig(BigConfig_2792, 95, 5) = False Then Exit Sub

                BtnCancel.Visible = False
                CancelFlag = False
                ' The picture is sent only when requested and after all groups succeed. On failure
                ' the initial password is restored and WorkNum 0 forces the reset step.
                If ComCmd.WritePicture Then
                    If Common_6100N_4G.WritePicture() = False Then
                        WorkNum = 0
                        WConfig = False
                        ProgressBar.Visible = False
                        Call RestoreInitPassword()
                        MsgBox(Info(info_Text.写入数据失败), MsgBoxStyle.Information, Info(info_Text.提示))
                        Exit Sub
                    End If
                End If
                WConfig = False
                ProgressBar.Visible = False
                MsgBox(Info(info_Text.模块配置写入完成), MsgBoxStyle.Information, Info(info_Text.提示))
            Case 7 '读历史记录
                If ReadEventLog = False Then Exit Sub
                ' Both outcomes clear ReadEventLog, but only a failure sends the cycle through the
                ' reset step.
                If ReadMoreEventlog() Then
                    ProgressBar.Visible = False
                    ReadEventLog = False
                    MsgBox(Info(info_Text.读历史记录成功), MsgBoxStyle.Information, Info(info_Text.提示))
                Else
                    WorkNum = 0
                    ReadEventLog = False
                    ProgressBar.Visible = False
                    MsgBox(Info(info_Text.读历史记录失败), MsgBoxStyle.Information, Info(info_Text.提示))
                End If

            Case 8 '清历史记录
                If ClrEventLog = False Then Exit Sub

                ' Uses the same password gate as the configuration write.
                Select Case ReadModulePassword()
                    Case ReadPWResult.通讯失败
                        ClrEventLog = False
                        MsgBox(Info(info_Text.清除历史记录失败), MsgBoxStyle.Information, Info(info_Text.提示))
                        Exit Sub
                    Case ReadPWResult.密码错误
                        ClrEventLog = False
                        ProgressBar.Visible = False
                        Exit Sub
                    Case ReadPWResult.密码正确
                End Select

                If ClearEvent() = False Then
                    MsgBox(Info(info_Text.清除历史记录失败), MsgBoxStyle.Information, Info(info_Text.提示))
                    ClrEventLog = False
                Else
                    MsgBox(Info(info_Text.清除历史记录成功), MsgBoxStyle.Information, Info(info_Text.提示))
                End If
                ' Clears the flag on every path, so a failed clear is not retried automatically.
                ClrEventLog = False
            Case 9   '写校准数据
                If WriteJZData Then
                    Select Case ReadModulePassword()
                        Case ReadPWResult.通讯失败
                            WriteJZData = 0
                            MsgBox(Info(info_Text.写入数据失败), MsgBoxStyle.Information, Info(info_Text.提示))
                            Exit Sub
                        Case ReadPWResult.密码错误
                            WriteJZData = 0
                            ProgressBar.Visible = False
                            Exit Sub
                        Case ReadPWResult.密码正确
                    End Select

                    ' There are two addressing modes. With no JZAddrBuf or a one-element one,
                    ' values go to consecutive registers starting at the low 16 bits of
                    ' WriteJZData, and entries equal to 65535 are skipped. For example,
                    ' WriteJZData = 70000 gives base 4464, so JZDataBuf(2) goes to 4466. Otherwise
                    ' JZAddrBuf(I) supplies each address, so it must be at least as long as
                    ' JZDataBuf.
                    For I As Integer = 0 To JZDataBuf.Length - 1
                        If JZAddrBuf Is Nothing OrElse JZAddrBuf.Length = 1 Then
                            If JZDataBuf(I) <> 65535 Then
                                If ReadWriteData(0, 6, (WriteJZData And 65535) + I, JZDataBuf(I), 0) = False Then
                                    WorkNum = 0
                                    WriteJZData = 0
                                    Exit Sub
                                End If
                            End If
                        Else
                            If ReadWriteData(0, 6, JZAddrBuf(I), JZDataBuf(I), 0) = False Then
                                WorkNum = 0
                                WriteJZData = 0
                                Exit Sub
                            End If
                        End If
                    Next
                    ' Leaves a one-element array, so the next request defaults to consecutive
                    ' addressing.
                    ReDim JZAddrBuf(0)
                    WriteJZData = 0
                End If
            Case Else
                ' Any other step number (such as 10 after case 9) becomes 1, so the next call
                ' polls in case 2.
                WorkNum = 1

        End Select

    End Sub
#End Region


    ''' <summary>
    ''' Clears IFWriteContrPassword and overwrites the password item's IndataValue with its
    ''' InitValue. It is called after the first group of a configuration read and after a failed
    ''' picture write.
    ''' </summary>
    Sub RestoreInitPassword()
        IFWriteContrPassword = False
        '#转成小端模式
        BigConfig_1000.ConfigList(Config_1000.口令).IndataValue = BigConfig_1000.ConfigList(Config_1000.口令).InitValue
    End Sub


End Module
