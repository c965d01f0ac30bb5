' Drives configuration reads, configuration writes, live-value reads and single-value writes
' against a controller over the cloud connection, reporting progress and errors through shared UI
' objects. Configuration moves as seven BigConfig blocks in a fixed order. Each block step goes
' through a helper that, on failure, resets the operation flag, hides progress, unlocks the
' session and shows the returned error text. Cloud_ReadData sets ReadConfig_OK_Flag, which lets
' Cloud_WriteData skip reloading module values. Both write paths share ifReadPassword, so the
' module password is checked once. Every successful path ends by calling Unlock_Cloud.
Imports System
Imports System.String
Imports System.Math
Imports SmartGen.Common
Imports SmartGen.Mod_HTTP
Imports System.Windows.Forms

Module Cloud_RWData_6100N_4G
    ''' <summary>
    ''' Cleared by Cloud_ReadMonitorData on every exit.
    ''' </summary>
    Public Cloud_ReadMonitorData_Flag As Boolean
    Dim ifReadPassword As Boolean = False
    Public Cloud_Load_Pic As PictureBox

    ''' <summary>
    ''' Sets the bar, then reads one block. On failure it also restores the initial password, so
    ''' callers only need to exit on False.
    ''' </summary>
    Public Function ReadConfig_Cloud(ByRef _BigConfig As BigConfig, ByVal _barValue As Integer) As Boolean
        ProgressBar.Value = _barValue

        If Not _BigConfig.ReadConfig() Then
            ComCmd.RConfig = False
            ProgressBar.Visible = False
            WorkMain_6100N_4G.RestoreInitPassword()
            Unlock_Cloud()
            MsgBox(Info(ParaSet_6100N_4G.info_Text.读取数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Used during writes, so failure clears the write flag rather than the read flag and reports a
    ''' write failure. Unlike the read helper, it does not restore the initial password.
    ''' </summary>
    Public Function ReadModConfig_Cloud(ByRef _BigConfig As BigConfig, ByVal _barValue As Integer) As Boolean
        ProgressBar.Value = _barValue
        If Not _BigConfig.ReadModValue() Then
            ComCmd.WConfig = False
            ProgressBar.Visible = False
            Unlock_Cloud()
            MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Both progress arguments are narrowed to Byte and must stay within 0 to 255. Callers pass a
    ''' start value and a span, for example 30 and 10 for the first block. Failure also hides the
    ''' cancel button that Cloud_WriteData shows.
    ''' </summary>
    Public Function WriteConfig_Cloud(ByRef _BigConfig As BigConfig, ByVal _CurrBarValue As Integer, ByVal _barValue As Integer) As Boolean
        If Not _BigConfig.WriteConfig(CType(_CurrBarValue, Byte), CType(_barValue, Byte)) Then
            ComCmd.WConfig = False
            ProgressBar.Visible = False
            BtnCancel.Visible = False
            Unlock_Cloud()
            MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The bar moves from 40 to 95 across the seven blocks. The first failing block stops the
    ''' sequence, and its helper has already cleaned up.
    ''' </summary>
    Public Sub Cloud_ReadData()
        If Not ReadConfig_Cloud(BigConfig_1000, 40) Then Exit Sub
        WorkMain_6100N_4G.RestoreInitPassword()
        If Not ReadConfig_Cloud(BigConfig_1106, 50) Then Exit Sub
        If Not ReadConfig_Cloud(BigConfig_2000, 60) Then Exit Sub
        If Not ReadConfig_Cloud(BigConfig_3000, 70) Then Exit Sub
        If Not ReadConfig_Cloud(BigConfig_2500, 80) Then Exit Sub
        If Not ReadConfig_Cloud(BigConfig_GSM_2600, 90) Then Exit Sub
        If Not ReadConfig_Cloud(BigConfig_2792, 95) Then Exit Sub
        ' Stores the GSM site description that Cloud_WriteData sends back later.
        Config_string.GSM站点信息 = GSM.ReadValueDes()

        Unlock_Cloud()
        ProgressBar.Value = 100
        ProgressBar.Visible = False
        ProgressBar.Value = 0
        ComCmd.RConfig = False

        ' fr is toggled off and on while ReadValueFlag is True, and then the flag drops back.
        ' ReadConfig_OK_Flag records that a full read succeeded.
        ReadValueFlag = True
        fr.Enabled = False
        fr.Enabled = True
        ReadValueFlag = False
        ReadConfig_OK_Flag = True
        Dim _str As String = " = " + Format((Now.Ticks - StartTicks) / 10000 / 1000.0, "0.0") + "s"
        _str = ""
        MsgBox(Info(ParaSet_6100N_4G.info_Text.读取配置完成) & _str, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
    End Sub

    Public Sub Cloud_WriteData()

        ' ifReadPassword is never reset here, so after the first check, later writes skip
        ' ReadModulePassword.
        If Not ifReadPassword Then
            Select Case ReadModulePassword()
                Case ReadPWResult.通讯失败
                    ComCmd.WConfig = False
                    Unlock_Cloud()
                    MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
                    Exit Sub
                ' A wrong password clears the write flag and the progress bar and unlocks.
                Case ReadPWResult.密码错误
                    ComCmd.WConfig = False
                    ProgressBar.Visible = False
                    Unlock_Cloud()
                    Exit Sub
                ' Any other result falls through and the write goes ahead.
                Case Else

            End Select
        End If
        ifReadPassword = True
        ProgressBar.Value = 8
        ReadValueFlag = False
        fr.Enabled = False
        fr.Enabled = True

        ' Without a prior successful read, each block's module values are loaded first, with the
        ' bar moving from 5 to 30. Success sets the flag, so the next write skips this step.
        If Not ReadConfig_OK_Flag Then
            If Not ReadModConfig_Cloud(BigConfig_1000, 5) Then Exit Sub
            If Not ReadModConfig_Cloud(BigConfig_1106, 10) Then Exit Sub
            If Not ReadModConfig_Cloud(BigConfig_2000, 15) Then Exit Sub
            If Not ReadModConfig_Cloud(BigConfig_3000, 20) Then Exit Sub
            If Not ReadModConfig_Cloud(BigConfig_2500, 25) Then Exit Sub
            If Not ReadModConfig_Cloud(BigConfig_GSM_2600, 28) Then Exit Sub
            If Not ReadModConfig_Cloud(BigConfig_2792, 30) Then Exit Sub
            ReadConfig_OK_Flag = True
        End If


        ' Shown only for the write phase; WriteConfig_Cloud hides it again on failure.
        BtnCancel.Visible = True

        If Not WriteConfig_Cloud(BigConfig_1000, 30, 10) Then Exit Sub
        If Not WriteConfig_Cloud(BigConfig_1106, 40, 10) Then Exit Sub
        If Not WriteConfig_Cloud(BigConfig_2000, 50, 10) Then Exit Sub
        If Not WriteConfig_Cloud(BigConfig_3000, 60, 10) Then Exit Sub
        ' Sends the text stored by Cloud_ReadData, placed between blocks 3000 and 2500.
        GSM.WriteValueDes(Config_string.GSM站点信息, 40)
        If Not WriteConfig_Cloud(BigConfig_2500, 70, 10) Then Exit Sub
        If Not WriteConfig_Cloud(BigConfig_GSM_2600, 80, 10) Then Exit Sub
        If Not WriteConfig_Cloud(BigConfig_2792, 90, 10) Then Exit Sub
        CancelFlag = False
        ComCmd.WConfig = False
        ProgressBar.Visible = False
        BtnCancel.Visible = False
        ' Runs only after all seven writes succeed, in the same block order.
        BigConfig_1000.IndataValue_to_ModValue()
        BigConfig_1106.IndataValue_to_ModValue()
        BigConfig_2000.IndataValue_to_ModValue()
        BigConfig_3000.IndataValue_to_ModValue()
        BigConfig_2500.IndataValue_to_ModValue()
        BigConfig_GSM_2600.IndataValue_to_ModValue()
        BigConfig_2792.IndataValue_to_ModValue()

        Dim _str As String = " = " + Format((Now.Ticks - StartTicks) / 10000 / 1000.0, "0.0") + "s"
        _str = ""
        MsgBox(Info(ParaSet_6100N_4G.info_Text.模块配置写入完成) & _str, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
        Unlock_Cloud()
    End Sub

    ''' <summary>
    ''' Reads 126 live values (request code 3, start 0) from ModAddr into RealTimeData. Passing
    ''' False suppresses the success message so that Write_JZData can refresh quietly.
    ''' </summary>
    Public Sub Cloud_ReadMonitorData(Optional ByVal ifMsgOK As Boolean = True)
        Try
            If Not ReadWriteData(ModAddr, 3, 0, 126, 0) Then
                ' hostiderror004 means the session is held elsewhere. OK unlocks and leaves;
                ' Cancel leaves through the Exit Sub below without unlocking.
                If Cloud_RetrunData.errorMsg = GetErrorStr("hostiderror004") Then
                    If MsgBox(Info(ParaSet_6100N_4G.info_Text.被其它机器锁定中_是否解锁), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示)) = vbOK Then
                        Unlock_Cloud()
                        Exit Sub
                    End If
                Else
                    Cloud_ReadMonitorData_Flag = False
                    Unlock_Cloud()
                    MsgBox(Info(ParaSet_6100N_4G.info_Text.读取数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
                End If
                Exit Sub
            End If
            ' Indices 0 to 125 match the count of 126 requested above.
            For i As Integer = 0 To 125
                RealTimeData(i) = InData(i)
            Next
            If ifMsgOK Then
                Cloud_Load_Pic.Visible = False
                MsgBox(Info(ParaSet_6100N_4G.info_Text.读数据成功), MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
            End If

            Unlock_Cloud()
        Catch ex As Exception
            MsgBox("Error:Cloud_ReadMonitorData", MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
        Finally
            ' Runs on every exit, including the lock prompt paths. Cloud_Load_Pic must therefore
            ' be assigned before any call.
            Cloud_ReadMonitorData_Flag = False
            Cloud_Load_Pic.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only HGM6110T or HGM6120T controllers, and an empty Cloud_ContrName prompts the user
    ''' to read the configuration first.
    ''' </summary>
    Public Sub Write_JZData()
        Dim i As Integer
        Try
            If Cloud_ContrName = "" Then
                MsgBox(Info(ParaSet_6100N_4G.info_Text.请先读一次配置), MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
                Exit Sub
            End If
            If Cloud_ContrName <> "HGM6110T" And Cloud_ContrName <> "HGM6120T" Then
                MsgBox(Info(ParaSet_6100N_4G.info_Text.请选择正确的控制器型号), MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
                Exit Sub
            End If
            Cloud_Load_Pic.Visible = True
            ' Same one-time password check as Cloud_WriteData, with the same lock prompt as
            ' Cloud_ReadMonitorData.
            If Not ifReadPassword Then
                Select Case ReadModulePassword()
                    Case ReadPWResult.通讯失败
                        If Cloud_RetrunData.errorMsg = GetErrorStr("hostiderror004") Then
                            If MsgBox(Info(ParaSet_6100N_4G.info_Text.被其它机器锁定中_是否解锁), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示)) = vbOK Then
                                Unlock_Cloud()
                                Exit Sub
                            End If
                        Else
                            Unlock_Cloud()
                            MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
                        End If
                        Exit Sub
                    Case ReadPWResult.密码错误
                        Unlock_Cloud()
                        Exit Sub
                End Select
            End If
            ifReadPassword = True
            For i = 0 To JZDataBuf.Length - 1
                ' &HFFFF marks an entry to skip. For example, with WriteJZData at base B, entry 2
                ' goes to register B + 2 with request code 6, addressed to 0 rather than ModAddr.
                If JZDataBuf(i) = &HFFFF Then Continue For
                If Not ReadWriteData(0, 6, ComCmd.WriteJZData + i, JZDataBuf(i), 0) Then
                    If Cloud_RetrunData.errorMsg = GetErrorStr("hostiderror004") Then
                        If MsgBox(Info(ParaSet_6100N_4G.info_Text.被其它机器锁定中_是否解锁), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示)) = vbOK Then
                            Unlock_Cloud()
                        End If
                    Else
                        Unlock_Cloud()
                        MsgBox(Info(ParaSet_6100N_4G.info_Text.写入数据失败) & "-" & Cloud_RetrunData.errorMsg, MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
                    End If
                    ' The base is cleared here and again in Finally, so callers must set
                    ' ComCmd.WriteJZData before each call.
                    ComCmd.WriteJZData = 0
                    Exit Sub
                End If
            Next
            ' Refreshes RealTimeData after the writes; that call unlocks on success and hides the
            ' picture in its Finally.
            Cloud_ReadMonitorData(False)
            Cloud_Load_Pic.Visible = False
            MsgBox(Info(ParaSet_6100N_4G.info_Text.写数据成功), MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
            Unlock_Cloud()
        Catch ex As Exception
            MsgBox("Error:Write_JZData", MsgBoxStyle.Information, Info(ParaSet_6100N_4G.info_Text.提示))
        Finally
            ComCmd.WriteJZData = 0
            Cloud_Load_Pic.Visible = False
        End Try
    End Sub

End Module
