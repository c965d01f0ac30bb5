Imports SmartGen
''' <summary>Cloud read, write, monitor read and calibration write, for TD (HGM6120TD) and T (HGM6120).</summary>
<Collection("link")>
Public Class CloudTests
    ''' <summary>
    ''' With UseCloud the Link sets ComStyle 4 and points Mod_HTTP at a cloud server. A single
    ''' Main_Cycle call is then expected to finish a whole configuration read or write and to clear
    ''' its command flag. LockedBy is checked after each step to be Nothing, so the controller lock
    ''' that the frames take through the cloud must be released again once the job ends.
    ''' </summary>
    <Fact>
    Public Sub TD_CloudReadAndWrite_LockThenUnlock()
        Using link As New Link("HGM6120TD", True), d As New Dialogs
            link.Controller.Registers(2100) = 21
            Dim model = NewModel("HGM6120TD")
            Common.ComCmd.RConfig = True
            model.Main_Cycle()
            ' No CycleUntil loop is used here. The flag must already be down after the single
            ' cycle, unlike in the local tests.
            Assert.False(Common.ComCmd.RConfig)
            Assert.Equal(21, HGM6120TD.Define_6100N_4G.BigConfig_2100.ConfigList(0).IndataValue)
            Assert.Contains("读取配置完成", d.Seen)
            Assert.Null(link.Cloud.LockedBy)
            HGM6120TD.Define_6100N_4G.BigConfig_2100.ConfigList(1).IndataValue = 31
            Common.ComCmd.WConfig = True
            model.Main_Cycle()
            Assert.Equal(31, link.Controller.Registers(2101))
            Assert.Contains("模块配置写入完成", d.Seen)
            Assert.Null(link.Cloud.LockedBy)
        End Using
    End Sub

    ''' <summary>
    ''' When another host holds the lock, the server answers "err hostiderror004". Exchange passes
    ''' that code through GetErrorStr, and the read fails with a dialog that starts with "读取数据失败-"
    ''' followed by that text. RConfig is still expected to be cleared.
    ''' </summary>
    <Fact>
    Public Sub CloudRead_ControllerLockedByAnotherMachine_IsRefused()
        Using link As New Link("HGM6120TD", True), d As New Dialogs
            ' This differs from "test-pc", the HostId that Link gives this program, so the lock
            ' belongs to another machine.
            link.Cloud.LockedBy = "other-pc"
            Dim model = NewModel("HGM6120TD")
            Common.ComCmd.RConfig = True
            model.Main_Cycle()
            Assert.False(Common.ComCmd.RConfig)
            ' The expected text is built with GetErrorStr, so it follows whatever language
            ' Common.Txt is set to.
            Assert.Contains(d.Seen, Function(s) s.StartsWith("读取数据失败-" & Mod_HTTP.GetErrorStr("hostiderror004")))
        End Using
    End Sub

    ''' <summary>
    ''' The HGM6120T model runs on the HGM6100N_4G definitions and must never request block 2100.
    ''' </summary>
    <Fact>
    Public Sub T_CloudReadAndWrite_LeaveBlock2100Alone()
        Using link As New Link("HGM6120T", True), d As New Dialogs
            ' Once register 2100 is removed, a read that touches it would fail, as the missing
            ' 2131 does in ConfigurationTests. So the "done" message can only come from a cycle
            ' that skips the block.
            link.Controller.Registers.Remove(2100)
            link.Controller.Registers(1000) = 12
            Dim model = NewModel("HGM6120T")
            Common.ComCmd.RConfig = True
            model.Main_Cycle()
            Assert.Equal(12, HGM6100N_4G.Define_6100N_4G.BigConfig_1000.ConfigList(0).IndataValue)
            Assert.Contains("读取配置完成", d.Seen)
            HGM6100N_4G.Define_6100N_4G.BigConfig_1000.ConfigList(1).IndataValue = 13
            Common.ComCmd.WConfig = True
            model.Main_Cycle()
            Assert.Equal(13, link.Controller.Registers(1001))
            Assert.Contains("模块配置写入完成", d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' The monitor read and the calibration write are called directly on the cloud routines rather
    ''' than through Main_Cycle, so each finishes within the call.
    ''' </summary>
    <Fact>
    Public Sub TD_CloudMonitorReadAndCalibrationWrite()
        Using link As New Link("HGM6120TD", True), d As New Dialogs
            link.Controller.Registers(23) = 1500
            NewModel("HGM6120TD")
            HGM6120TD.Cloud_RWData_6100N_4G.Cloud_Load_Pic = New PictureBox
            HGM6120TD.Cloud_RWData_6100N_4G.Cloud_ReadMonitorData()
            Assert.Equal(1500, HGM6120TD.Define_6100N_4G.RealTimeData(23))
            Assert.Contains("读数据成功", d.Seen)
            Mod_HTTP.Cloud_ContrName = "HGM6120TD"
            ' WriteJZData = 72 writes the buffer to consecutive registers 72, 73 and 74. The test
            ' expects 2027 and 15 as given, but 65535 in the middle slot is expected to arrive as
            ' 1.
            HGM6120TD.Define_6100N_4G.JZDataBuf = {2027, 65535, 15}
            Common.ComCmd.WriteJZData = 72
            HGM6120TD.Cloud_RWData_6100N_4G.Write_JZData()
            Assert.Equal(2027, link.Controller.Registers(72))
            Assert.Equal(1, link.Controller.Registers(73))
            Assert.Equal(15, link.Controller.Registers(74))
            Assert.Contains("写数据成功", d.Seen)
            ' The write ends by setting the command back to 0. The local tests wait on this value
            ' with CycleUntil.
            Assert.Equal(0UL, Common.ComCmd.WriteJZData)
        End Using
    End Sub

    ''' <summary>
    ''' The HGM6120T calibration routine is run while Cloud_ContrName names a TD controller. It is
    ''' expected to show the wrong-model message and write nothing, so register 72 keeps its
    ''' starting value of 2026.
    ''' </summary>
    <Fact>
    Public Sub T_CalibrationWrite_RefusesATDController()
        Using link As New Link("HGM6120TD", True), d As New Dialogs
            NewModel("HGM6120T")
            HGM6100N_4G.Cloud_RWData_6100N_4G.Cloud_Load_Pic = New PictureBox
            Mod_HTTP.Cloud_ContrName = "HGM6120TD"
            HGM6100N_4G.Define_6100N_4G.JZDataBuf = {2027}
            Common.ComCmd.WriteJZData = 72
            HGM6100N_4G.Cloud_RWData_6100N_4G.Write_JZData()
            Assert.Contains("请选择正确的控制器型号", d.Seen)
            Assert.Equal(2026, link.Controller.Registers(72))
        End Using
    End Sub
End Class
