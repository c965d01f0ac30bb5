Imports SmartGen
Imports HGM6120TD.Define_6100N_4G
''' <summary>Configuration read and write for HGM6120TD through its main cycle against the controller stand-in.</summary>
<Collection("link")>
Public Class ConfigurationTests
    ''' <summary>
    ''' Each block maps entry n to register base + n. So 1030 becomes entry 30 of BigConfig_1000,
    ''' and 3120 becomes entry 120 of BigConfig_3000. CycleUntil keeps running cycles until RConfig
    ''' drops.
    ''' </summary>
    <Fact>
    Public Sub ReadConfiguration_LoadsEveryBlockAndSaysDone()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            link.Controller.Registers(1030) = 77
            link.Controller.Registers(3120) = 5
            Dim model = NewModel("HGM6120TD")
            Common.ComCmd.RConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.RConfig))
            Assert.Equal(77, BigConfig_1000.ConfigList(30).IndataValue)
            Assert.Equal(5, BigConfig_3000.ConfigList(120).IndataValue)
            ' the password read from the module is put back to the program's default
            Assert.Equal(318, BigConfig_1000.ConfigList(73).IndataValue)
            Assert.Contains("读取配置完成", d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' Removing register 2131 makes the read of the block holding it fail. The blocks after it are
    ''' then not read: register 3000 holds 9, but entry 0 of BigConfig_3000 stays at its InitValue.
    ''' </summary>
    <Fact>
    Public Sub ReadConfiguration_FailedBlockStopsTheChain()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            link.Controller.Registers.Remove(2131)
            link.Controller.Registers(3000) = 9
            Dim model = NewModel("HGM6120TD")
            Common.ComCmd.RConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.RConfig))
            Assert.Equal(BigConfig_3000.ConfigList(0).InitValue, BigConfig_3000.ConfigList(0).IndataValue)
            Assert.Contains("读取数据失败", d.Seen)
            ' After a failure the progress bar is expected to be hidden again.
            Assert.False(Common.ProgressBar.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Entry 150 of BigConfig_GSM_2600 lands at register 2750, which is 2600 + 150.
    ''' </summary>
    <Fact>
    Public Sub WriteConfiguration_WritesEveryBlockAndKeepsTheModulePassword()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            Dim model = NewModel("HGM6120TD")
            BigConfig_1000.ConfigList(30).IndataValue = 123
            BigConfig_GSM_2600.ConfigList(150).IndataValue = 7
            ' The value 555 set here on the password entry is not what reaches the module.
            ' Register 1073 is expected to hold 318.
            BigConfig_1000.ConfigList(73).IndataValue = 555
            Common.ComCmd.WConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.WConfig))
            Assert.Equal(123, link.Controller.Registers(1030))
            Assert.Equal(7, link.Controller.Registers(2750))
            Assert.Equal(318, link.Controller.Registers(1073))
            Assert.Contains("模块配置写入完成", d.Seen)
        End Using
    End Sub

    ''' <summary>
    ''' The module reports 999 as its password, while the input box is answered with "1". The write
    ''' stops before any data goes out, so register 1030 stays 0, and "密码错误" is shown.
    ''' </summary>
    <Fact>
    Public Sub WriteConfiguration_WrongPasswordStops()
        Using link As New Link("HGM6120TD"), d As New Dialogs With {.Input = "1"}
            link.Controller.Registers(1073) = 999
            Dim model = NewModel("HGM6120TD")
            BigConfig_1000.ConfigList(30).IndataValue = 123
            Common.ComCmd.WConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.WConfig))
            Assert.Equal(0, link.Controller.Registers(1030))
            Assert.Contains("密码错误", d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub WriteConfiguration_RightPasswordIsAskedOnceThenKept()
        Using link As New Link("HGM6120TD"), d As New Dialogs With {.Input = "999"}
            link.Controller.Registers(1073) = 999
            Dim model = NewModel("HGM6120TD")
            BigConfig_1000.ConfigList(30).IndataValue = 44
            Common.ComCmd.WConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.WConfig))
            Assert.Equal(44, link.Controller.Registers(1030))
            Assert.Equal(999, link.Controller.Registers(1073))
        End Using
    End Sub

    ''' <summary>
    ''' CancelFlag is set before the write starts. Nothing reaches register 1030 and the failure
    ''' message appears, yet WConfig is still cleared, so CycleUntil ends.
    ''' </summary>
    <Fact>
    Public Sub WriteConfiguration_CancelStopsBeforeTheNextPiece()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            Dim model = NewModel("HGM6120TD")
            BigConfig_1000.ConfigList(30).IndataValue = 123
            Common.CancelFlag = True
            Common.ComCmd.WConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.WConfig))
            Assert.Equal(0, link.Controller.Registers(1030))
            Assert.Contains("写入数据失败", d.Seen)
        End Using
    End Sub
End Class
