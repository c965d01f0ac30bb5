' Reads, writes and monitors a controller's configuration over the cloud link, working through a
' fixed series of BigConfig blocks and reporting each outcome in a message box. Three wrappers
' each run one block operation. On failure a wrapper clears its command flag, hides the progress
' bar, releases the cloud lock and shows the error text from Cloud_RetrunData, and callers stop at
' the first False. Cloud_ReadData and Cloud_WriteData visit the same eight blocks in the same
' order. The write path checks the module password once and skips the module read pass after a
' full read has succeeded. Cloud_ReadMonitorData copies live registers into RealTimeData, and
' Write_JZData writes single registers and then refreshes that snapshot.
Imports SmartGen.Mod_HTTP
Imports SmartGen.Common
Module Cloud_RWData_6100N_4G
    ''' <summary>
    ''' Cleared in the Finally of Cloud_ReadMonitorData, so it is False after every monitor read,
    ''' whether the read succeeded, failed or threw.
    ''' </summary>
    Public Cloud_ReadMonitorData_Flag As Boolean
    ''' <summary>
    ''' Shown by Write_JZData while it works and hidden again in the Finally blocks of both
    ''' Write_JZData and Cloud_ReadMonitorData.
    ''' </summary>
    Public Cloud_Load_Pic As PictureBox
    ''' <summary>
    ''' Set True after a password check that returns neither failure result, and never reset in this
    ''' module, so later writes in the session skip ReadModulePassword.
    ''' </summary>
    Dim ifReadPassword As Boolean = False
    ''' <summary>
    ''' Moves the progress bar to _barValue before the read. On failure it also calls
    ''' RestoreInitPassword, which the two write-side wrappers do not, and it clears RConfig rather
    ''' than WConfig.
    ''' </summary>
    Function ReadConfig_Cloud(ByRef _BigConfig As BigConfig, ByVal _barValue As Integer) As Boolean
        ProgressBar.Value = _barValue
        If _BigConfig.ReadConfig() = False Then
            ComCmd.RConfig = False
            ProgressBar.Visible = False
            WorkMain_6100N_4G.RestoreInitPassword()
            Unlock_Cloud()
            MsgBox(Info(ParaSet_6100N_4G.info_Text.读取数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Used only by the write path to fetch module values. On failure it clears WConfig and
    ''' releases the lock without restoring the password.
    ''' </summary>
    Function ReadModConfig_Cloud(ByRef _BigConfig As BigConfig, ByVal _barValue As Integer) As Boolean
        ProgressBar.Value = _barValue
        If _BigConfig.ReadModValue = False Then
            ComCmd.WConfig = False
            ProgressBar.Visible = False
            Unlock_Cloud()
            MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The progress values come in pairs whose sum is the next call's start, e.g. 30+10=40 and
    ''' 50+5=55, ending at 90+10=100. On failure this wrapper also hides the cancel button that
    ''' Cloud_WriteData showed.
    ''' </summary>
    Function WriteConfig_Cloud(ByRef _BigConfig As BigConfig, ByVal _CurrBarValue As Integer, ByVal _barValue As Integer) As Boolean
        If _BigConfig.WriteConfig(_CurrBarValue, _barValue) = False Then
            ComCmd.WConfig = False
            ProgressBar.Visible = False
            BtnCancel.Visible = False
            Unlock_Cloud()
            MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
            Return False
        End If
        Return True
    End Function
    Sub Cloud_ReadData()
        ' Blocks are read in a fixed order, with the progress bar at 40, 50, 60, 65, 70, 80, 90
        ' and 95. Any failure returns at once, and the wrapper has already released the lock and
        ' reported.
        If ReadConfig_Cloud(Define_6100N_4G.BigConfig_1000, 40) = False Then
            Return
        End If
        ' Reached only after block 1000 has been read. If that read fails, ReadConfig_Cloud
        ' performs the restore itself.
        WorkMain_6100N_4G.RestoreInitPassword()
        If ReadConfig_Cloud(Define_6100N_4G.BigConfig_1106, 50) = False Then
            Return
        End If
        If ReadConfig_Cloud(Define_6100N_4G.BigConfig_2000, 60) = False Then
            Return
        End If
        If ReadConfig_Cloud(Define_6100N_4G.BigConfig_2100, 65) = False Then
            Return
        End If
        If ReadConfig_Cloud(Define_6100N_4G.BigConfig_3000, 70) = False Then
            Return
        End If
        If ReadConfig_Cloud(Define_6100N_4G.BigConfig_2500, 80) = False Then
            Return
        End If
        If ReadConfig_Cloud(Define_6100N_4G.BigConfig_GSM_2600, 90) = False Then
            Return
        End If
        If ReadConfig_Cloud(Define_6100N_4G.BigConfig_2792, 95) = False Then
            Return
        End If

        ' The GSM site description is read outside the BigConfig wrappers, so its result is not
        ' checked and does not stop the sequence.
        Define_6100N_4G.Config_string.GSM站点信息 = GSM.ReadValueDes()

        Unlock_Cloud()

        ProgressBar.Value = 100
        ProgressBar.Visible = False
        ProgressBar.Value = 0
        ComCmd.RConfig = False
        ' ReadValueFlag is True only while fr is disabled and re-enabled, and is cleared straight
        ' afterwards.
        Define_6100N_4G.ReadValueFlag = True
        fr.Enabled = False
        fr.Enabled = True
        Define_6100N_4G.ReadValueFlag = False
        ' Marks a complete read, so Cloud_WriteData can skip its module read pass.
        ReadConfig_OK_Flag = True

        Dim s As String = " = " & Format((Now.Ticks - StartTicks) / 10000 / 1000, "0.0") & "s"
        s = ""
        MsgBox(Info(ParaSet_6100N_4G.info_Text.读取配置完成) & s, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
    End Sub
    Sub Cloud_WriteData()
        ' A communication failure releases the lock and reports. A wrong password stops the write
        ' and releases the lock, with no message here.
        If ifReadPassword = False Then
            Select Case Common_6100N_4G.ReadModulePassword()
                Case Common_6100N_4G.ReadPWResult.通讯失败
                    ComCmd.WConfig = False
                    Unlock_Cloud()
                    MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
                    Return
                Case Common_6100N_4G.ReadPWResult.密码错误
                    ComCmd.WConfig = False
                    ProgressBar.Visible = False
                    Unlock_Cloud()
                    Return
            End Select
        End If
        ' Also reached for any ReadPWResult other than the two handled cases, so those results
        ' count as a pass and the check is not repeated.
        ifReadPassword = True

        ProgressBar.Value = 8

        Define_6100N_4G.ReadValueFlag = False
        fr.Enabled = False
        fr.Enabled = True

        ' Runs only before any complete read has succeeded. Once all eight module reads succeed,
        ' the flag is set so later writes skip this pass.
        If ReadConfig_OK_Flag = False Then
            If ReadModConfig_Cloud(Define_6100N_4G.BigConfig_1000, 5) = False Then
                Return
            End If
            If ReadModConfig_Cloud(Define_6100N_4G.BigConfig_1106, 10) = False Then
                Return
            End If
            If ReadModConfig_Cloud(Define_6100N_4G.BigConfig_2000, 15) = False Then
                Return
            End If
            If ReadModConfig_Cloud(Define_6100N_4G.BigConfig_2100, 18) = False Then
                Return
            End If
            If ReadModConfig_Cloud(Define_6100N_4G.BigConfig_3000, 20) = False Then
                Return
            End If
            If ReadModConfig_Cloud(Define_6100N_4G.BigConfig_2500, 25) = False Then
                Return
            End If
            If ReadModConfig_Cloud(Define_6100N_4G.BigConfig_GSM_2600, 28) = False Then
                Return
            End If
            If ReadModConfig_Cloud(Define_6100N_4G.BigConfig_2792, 30) = False Then
                Return
            End If
            ReadConfig_OK_Flag = True
        End If
        ' The cancel button is visible only during the write phase. WriteConfig_Cloud hides it on
        ' failure, and the success path hides it below.
        BtnCancel.Visible = True

        If WriteConfig_Cloud(Define_6100N_4G.BigConfig_1000, 30, 10) = False Then
            Return
        End If
        If WriteConfig_Cloud(Define_6100N_4G.BigConfig_1106, 40, 10) = False Then
            Return
        End If
        If WriteConfig_Cloud(Define_6100N_4G.BigConfig_2000, 50, 5) = False Then
            Return
        End If
        If WriteConfig_Cloud(Define_6100N_4G.BigConfig_2100, 55, 5) = False Then
            Return
        End If
        If WriteConfig_Cloud(Define_6100N_4G.BigConfig_3000, 60, 10) = False Then
            Return
        End If

        ' Written between blocks 3000 and 2500. Its result is not checked, so a failure here does
        ' not stop the remaining block writes.
        GSM.WriteValueDes(Define_6100N_4G.Config_string.GSM站点信息, 40)

        If WriteConfig_Cloud(Define_6100N_4G.BigConfig_2500, 70, 10) = False Then
            Return
        End If
        If WriteConfig_Cloud(Define_6100N_4G.BigConfig_GSM_2600, 80, 10) = False Then
            Return
        End If
        If WriteConfig_Cloud(Define_6100N_4G.BigConfig_2792, 90, 10) = False Then
            Return
        End If

        CancelFlag = False
        ComCmd.WConfig = False
        ProgressBar.Visible = False
        BtnCancel.Visible = False

        ' Runs only after all eight block writes succeed, because any failure has already
        ' returned. It visits the blocks in the same order as the writes.
        Define_6100N_4G.BigConfig_1000.IndataValue_to_ModValue()
        Define_6100N_4G.BigConfig_1106.IndataValue_to_ModValue()
        Define_6100N_4G.BigConfig_2000.IndataValue_to_ModValue()
        Define_6100N_4G.BigConfig_2100.IndataValue_to_ModValue()
        Define_6100N_4G.BigConfig_3000.IndataValue_to_ModValue()
        Define_6100N_4G.BigConfig_2500.IndataValue_to_ModValue()
        Define_6100N_4G.BigConfig_GSM_2600.IndataValue_to_ModValue()
        Define_6100N_4G.BigConfig_2792.IndataValue_to_ModValue()

        Dim s As String = " = " & Format((Now.Ticks - StartTicks) / 10000 / 1000, "0.0") & "s"
        s = ""
        MsgBox(Info(ParaSet_6100N_4G.info_Text.模块配置写入完成) & s, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))

        Unlock_Cloud()
    End Sub
    ''' <summary>
    ''' ifMsgOK is False when Write_JZData calls this, which suppresses the success dialog there.
    ''' </summary>
    Sub Cloud_ReadMonitorData(Optional ByVal ifMsgOK As Boolean = True)
        Try
            ' Function 3 reads 129 registers from address 0. The copy below runs 0 To 128,
            ' which is the same 129 entries.
            If Common_6100N_4G.ReadWriteData(ModAddr, 3, 0, 129, 0) = False Then
                ' When the error is the "locked by another machine" one, the user is asked whether
                ' to unlock. If they cancel, the lock is left as it is and no failure message is
                ' shown.
                If Cloud_RetrunData.errorMsg = GetErrorStr("hostiderror004") Then
                    If MsgBox(Info(ParaSet_6100N_4G.info_Text.被其它机器锁定中_是否解锁), MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Info(ParaSet_6100N_4G.info_Text.提示)) = MsgBoxResult.Ok Then
                        Unlock_Cloud()
                    End If
                Else
                    Cloud_ReadMonitorData_Flag = False
                    Unlock_Cloud()
                    MsgBox(Info(ParaSet_6100N_4G.info_Text.读取数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
                End If

                ' The Finally block still runs after this Return, clearing the flag and hiding the
                ' picture.
                Return
            End If
            ' Copies InData entries 0 to 128 into RealTimeData, matching the 129 registers
            ' requested above.
            For i As Integer = 0 To 128
                Define_6100N_4G.RealTimeData(i) = Define_6100N_4G.InData(i)
            Next

            If ifMsgOK = True Then
                Cloud_Load_Pic.Visible = False
                MsgBox(Info(ParaSet_6100N_4G.info_Text.读数据成功), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
            End If

            ' Releases the lock on success as well. When called from Write_JZData, that caller
            ' releases it once more afterwards.
            Unlock_Cloud()
        Catch ex As Exception
            ' The catch only shows a fixed message and does not release the lock. The Finally
            ' still resets the flag and the picture.
            MsgBox("Error:Cloud_ReadMonitorData", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
        Finally
            Cloud_ReadMonitorData_Flag = False
            Cloud_Load_Pic.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Writes each JZDataBuf entry to its own register, then re-reads the live data without a
    ''' second success dialog.
    ''' </summary>
    Sub Write_JZData()
        Try

            ' An empty Cloud_ContrName means no configuration has been read yet, so the write is
            ' refused before anything is sent.
            If Cloud_ContrName = "" Then
                MsgBox(Info(ParaSet_6100N_4G.info_Text.请先读一次配置), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
                Return
            End If
            ' With And on two <> tests, any name other than the two accepted models is rejected.
            If Cloud_ContrName <> "HGM6110TD" And Cloud_ContrName <> "HGM6120TD" Then
                MsgBox(Info(ParaSet_6100N_4G.info_Text.请选择正确的控制器型号), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
                Return
            End If
            Cloud_Load_Pic.Visible = True
            If ifReadPassword = False Then
                ' The same password check as in Cloud_WriteData, except that a communication
                ' failure caused by a lock held elsewhere offers to unlock instead of reporting.
                Select Case Common_6100N_4G.ReadModulePassword()
                    Case Common_6100N_4G.ReadPWResult.通讯失败
                        If Cloud_RetrunData.errorMsg = GetErrorStr("hostiderror004") Then
                            If MsgBox(Info(ParaSet_6100N_4G.info_Text.被其它机器锁定中_是否解锁), MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Info(ParaSet_6100N_4G.info_Text.提示)) = MsgBoxResult.Ok Then
                                Unlock_Cloud()
                            End If
                        Else
                            Unlock_Cloud()
                            MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
                        End If
                        Return
                    Case Common_6100N_4G.ReadPWResult.密码错误
                        Unlock_Cloud()
                        Return
                End Select
            End If
            ifReadPassword = True

            ' Entries equal to &HFFFF are skipped and never sent. The others go out one at a time
            ' as function 6 at WriteJZData + i, e.g. i = 3 writes JZDataBuf(3) to WriteJZData + 3.
            ' The first failure stops the loop, and entries before it remain written.
            For i As Integer = 0 To Define_6100N_4G.JZDataBuf.Length - 1
                If Define_6100N_4G.JZDataBuf(i) = &HFFFF Then
                    Continue For
                End If
                If Common_6100N_4G.ReadWriteData(0, 6, ComCmd.WriteJZData + i, Define_6100N_4G.JZDataBuf(i), 0) = False Then
                    If Cloud_RetrunData.errorMsg = GetErrorStr("hostiderror004") Then
                        If MsgBox(Info(ParaSet_6100N_4G.info_Text.被其它机器锁定中_是否解锁), MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Info(ParaSet_6100N_4G.info_Text.提示)) = MsgBoxResult.Ok Then
                            Unlock_Cloud()
                        End If
                    Else
                        Unlock_Cloud()
                        MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
                    End If
                    ' WriteJZData is zeroed on this failure path and again in the Finally, so it
                    ' is 0 after any exit and must be set again before the next call.
                    ComCmd.WriteJZData = 0
                    Return
                End If
            Next

            ' Refreshes RealTimeData after the writes. Passing False keeps that routine from
            ' showing its own success message.
            Cloud_ReadMonitorData(False)
            Cloud_Load_Pic.Visible = False
            MsgBox(Info(ParaSet_6100N_4G.info_Text.写数据成功), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
            Unlock_Cloud()
        Catch ex As Exception
            MsgBox("Error:Write_JZData", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Info(ParaSet_6100N_4G.info_Text.提示))
        Finally
            ' Runs on every exit, including the early validation returns, so the base register and
            ' the picture are always reset.
            ComCmd.WriteJZData = 0
            Cloud_Load_Pic.Visible = False
        End Try
    End Sub
End Module
