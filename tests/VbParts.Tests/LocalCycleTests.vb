Imports SmartGen
Imports HGM6120TD.Define_6100N_4G
''' <summary>Monitoring, remote control, event log, calibration and site description through HGM6120TD's local cycle (WorkMain_6100N_4G) against the controller stand-in.</summary>
<Collection("link")>
Public Class LocalCycleTests
    ''' <summary>
    ''' Register 23 lands in RealTimeData(23), and register 1040 in the ModValue of entry 40 of
    ''' BigConfig_1000. Coil 2 is expected to give the alarm type pwrOFF.
    ''' </summary>
    <Fact>
    Public Sub Monitoring_ReadsWordsAlarmAndChannelValues()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            link.Controller.Registers(23) = 1500
            link.Controller.Registers(1040) = 99
            link.Controller.Coils(2) = True
            Dim model = NewModel("HGM6120TD")
            Common.ComCmd.ReadMonitorData = True
            Assert.True(CycleUntil(model, Function() BigConfig_1000.ConfigList(40).ModValue = 99))
            ' The flag is cleared so that later cycles stop polling the monitor data.
            Common.ComCmd.ReadMonitorData = False
            Assert.Equal(1500, RealTimeData(23))
            Assert.Equal(Common._AlarmType.pwrOFF, Common.AlarmType)
        End Using
    End Sub

    ''' <summary>
    ''' Three records are expected, with fields such as EventDate and 市电UAB filled from the log.
    ''' Clearing asks for the password held in register 1073: the answer 6 leaves register 10000 at
    ''' 3, and 7 clears it to 0.
    ''' </summary>
    <Fact>
    Public Sub EventLog_ReadThenClearWithThePassword()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            Dim model = NewModel("HGM6120TD")
            Common.ComCmd.ReadEventLog = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.ReadEventLog))
            Assert.Equal(3, EventRecord.Length)
            Assert.Equal("2026-01-02", EventRecord(1).EventDate)
            Assert.Equal("230", EventRecord(0).市电UAB)
            Assert.Contains("读历史记录成功", d.Seen)
            link.Controller.Registers(1073) = 7
            d.Input = "6"
            Common.ComCmd.ClrEventLog = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.ClrEventLog))
            Assert.Equal(3, link.Controller.Registers(10000))
            d.Input = "7"
            Common.ComCmd.ClrEventLog = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.ClrEventLog))
            Assert.Equal(0, link.Controller.Registers(10000))
            Assert.Contains("清除历史记录成功", d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' Bit 16 (0x10000) with 72 in the low bits writes JZDataBuf to registers 72, 73 and 74 in
    ''' order, and 65535 there is expected as 1. The value 1 instead pairs each JZAddrBuf address
    ''' with its data word, and 65535 then lands unchanged at 1090.
    ''' </summary>
    <Fact>
    Public Sub CalibrationWrite_ConsecutiveAndAddressedForms()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            Dim model = NewModel("HGM6120TD")
            JZAddrBuf = Nothing
            JZDataBuf = {2030, 65535, 9}
            Common.ComCmd.WriteJZData = &H10000UL Or 72UL
            Assert.True(CycleUntil(model, Function() Common.ComCmd.WriteJZData = 0))
            ' The last register can change after WriteJZData is back to 0, so the test waits for
            ' it with Eventually.
            Assert.True(Eventually(Function() link.Controller.Registers(74) = 9))
            Assert.Equal({2030, 1, 9}, {link.Controller.Registers(72), link.Controller.Registers(73), link.Controller.Registers(74)})
            JZAddrBuf = {1084, 1090}
            JZDataBuf = {500, 65535}
            Common.ComCmd.WriteJZData = 1
            Assert.True(CycleUntil(model, Function() Common.ComCmd.WriteJZData = 0))
            Assert.True(Eventually(Function() link.Controller.Registers(1090) = 65535))
            Assert.Equal(500, link.Controller.Registers(1084))
            ' After the addressed write, JZAddrBuf is expected to hold a single entry.
            Assert.Single(JZAddrBuf)
        End Using
    End Sub

    <Fact>
    Public Sub GsmSiteDescription_WrittenThenReadBack()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            Dim model = NewModel("HGM6120TD")
            ' The spaces around the text are trimmed. Register 2656 gets the length of "站点A-1",
            ' which is 5. The characters follow from 2657 one per word, and the text reads back
            ' without the spaces.
            Config_string.GSM站点信息 = " 站点A-1 "
            Common.ComCmd.WConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.WConfig))
            Assert.Equal(5, link.Controller.Registers(2656))
            Assert.Equal(AscW("站"c), link.Controller.Registers(2657))
            model = NewModel("HGM6120TD")
            Common.ComCmd.RConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.RConfig))
            Assert.Equal("站点A-1", Config_string.GSM站点信息)
        End Using
    End Sub
End Class
