Imports SmartGen
Imports HGM6120TD
Imports HGM6120TD.Define_6100N_4G
''' <summary>The monitoring, control, event, adjust, cloud and SGE01-4G pages, each starting its step of the cycle.</summary>
<Collection("link")>
Public Class MonitorPagesTests
    ''' <summary>
    ''' The key goes to TreeViewEvents as a node name, just as a click in the tree would. The page
    ''' that the event put in Common.fr is returned, and CType throws if it is not a T.
    ''' </summary>
    Private Shared Function Open(Of T As Form)(ByVal Model As Common, ByVal Key As String) As T
        Common.Frm_MDI.Show()
        Model.TreeViewEvents(New TreeViewEventArgs(New TreeNode(Key) With {.Name = Key}))
        Return CType(Common.fr, T)
    End Function

    ''' <summary>
    ''' Opening the page sets ReadMonitorData, and closing it clears it. Register 17 is expected in
    ''' row 0 of the grid, and coil 0 as the "公共报警" status entry.
    ''' </summary>
    <Fact>
    Public Sub GenStatus_ShowsValuesAndStatusBitsWhileOpen()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            link.Controller.Registers(17) = 85
            link.Controller.Coils(0) = True
            Dim model = NewModel("HGM6120TD")
            Dim page = Open(Of Frm_GenStatus)(model, "GenStatus")
            Assert.True(Common.ComCmd.ReadMonitorData)
            Assert.True(CycleUntil(model, Function() RealTimeData(17) = 85))
            Assert.True(Pump(Function() CStr(page.Grid.Rows(0).Cells(1).Value) = "85"))
            Assert.True(Pump(Function() page.Status.Items.Contains("公共报警")))
            page.Close()
            Assert.False(Common.ComCmd.ReadMonitorData)
        End Using
    End Sub

    ''' <summary>
    ''' The stop button queues a RemoteControl command. Once the cycle has sent it, the command is
    ''' back to 0 and the controller has recorded command 1.
    ''' </summary>
    <Fact>
    Public Sub Control_ButtonSendsItsCommand()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            Dim model = NewModel("HGM6120TD")
            Dim page = Open(Of Frm_RemoteContrl_4020T)(model, "Control")
            page.Buttons(Mod_Enum_6100N_4G.Fun_05.停机).PerformClick()
            Assert.True(CycleUntil(model, Function() Common.ComCmd.RemoteControl = 0))
            Assert.Equal({1}, link.Controller.Commands)
        End Using
    End Sub

    ''' <summary>
    ''' The page's buttons raise the same ReadEventLog and ClrEventLog flags that the cycle handles.
    ''' The grid then shows the three records, and the clear empties register 10000.
    ''' </summary>
    <Fact>
    Public Sub EventPage_ReadListsTheRecordsAndClearEmptiesTheLog()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            Dim model = NewModel("HGM6120TD")
            Dim page = Open(Of Frm_Event)(model, "EventLog")
            page.BtnRead.PerformClick()
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.ReadEventLog))
            Assert.True(Pump(Function() page.Grid.Rows.Count = 3))
            page.BtnClear.PerformClick()
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.ClrEventLog))
            Assert.Equal(0, link.Controller.Registers(10000))
        End Using
    End Sub

    ''' <summary>
    ''' Runs once over the serial link and once over the cloud, with the same expected registers.
    ''' </summary>
    <Theory, InlineData(False), InlineData(True)>
    Public Sub TimeAdjust_WritesTheTimeAndTheAccumulation(ByVal Cloud As Boolean)
        Using link As New Link("HGM6120TD", Cloud), d As New Dialogs
            link.Controller.Registers(1) = 230
            Dim model = NewModel("HGM6120TD")
            Mod_HTTP.Cloud_ContrName = "HGM6120TD"
            Dim page = Open(Of Frm_TimeAdjust)(model, "TimeAdjust")
            page.WriteTime(#3/4/2027 5:06:07 AM#)
            Assert.True(CycleUntil(model, Function() Common.ComCmd.WriteJZData = 0))
            Assert.True(Eventually(Function() link.Controller.Registers(78) = 7))
            ' The time 3/4/2027 5:06:07 fills registers 72 to 78 with 2027, 3, 4, 4, 5, 6, 7. The
            ' 4 between the day and the hour matches the weekday of that date: Thursday, counting
            ' Sunday as 0.
            Assert.Equal({2027, 3, 4, 4, 5, 6}, Enumerable.Range(72, 6).Select(Function(r) CInt(link.Controller.Registers(r))))
            page.Values.Text = "3"
            page.WriteAccumulation()
            Assert.True(CycleUntil(model, Function() Common.ComCmd.WriteJZData = 0))
            Assert.True(Eventually(Function() link.Controller.Registers(42) = 3))
            ' Register 1 keeps 230, so the accumulation write changes register 42 only.
            Assert.Equal(230, link.Controller.Registers(1))
        End Using
    End Sub

    ''' <summary>
    ''' Opening the page starts reading the adjust factors. Register 1085 appears as JZSJData(1),
    ''' which is 1084 + 1, and closing the page clears ReadJZData.
    ''' </summary>
    <Fact>
    Public Sub Calibration_ReadsAndWritesTheAdjustFactors()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            link.Controller.Registers(1085) = 1000
            Dim model = NewModel("HGM6120TD")
            Dim page = Open(Of Frm_Calibrate_VoltCurrent)(model, "DataAdjust")
            Assert.True(CycleUntil(model, Function() JZSJData(1) = 1000))
            page.Factors.Rows(1).Cells(1).Value = "1010"
            ' Every row is written, starting at Addr_Adjust_1084. Val then CLng turns each cell's
            ' text into a number, so row 1 with "1010" goes to register 1085.
            page.WriteWords(Mod_Enum_6100N_4G.Addr_Adjust_1084, page.Factors.Rows.Cast(Of DataGridViewRow).Select(Function(r) CLng(Val(r.Cells(1).Value))).ToArray)
            Assert.True(CycleUntil(model, Function() Common.ComCmd.WriteJZData = 0))
            Assert.True(Eventually(Function() link.Controller.Registers(1085) = 1010))
            page.Close()
            Assert.False(Common.ComCmd.ReadJZData)
        End Using
    End Sub

    ''' <summary>
    ''' The 128 by 64 picture is white with a black strip of 16 by 1 pixels at its top left.
    ''' SetPicture only sets WritePicture; the picture goes out with the next configuration write,
    ''' which then clears that flag.
    ''' </summary>
    <Fact>
    Public Sub CustomTheme_PictureGoesWithTheNextWrite()
        Using link As New Link("HGM6120TD"), d As New Dialogs
            Dim model = NewModel("HGM6120TD")
            Dim page = Open(Of Frm_UserPage_HGM6100N)(model, "UserPage")
            Dim file As String = IO.Path.GetTempFileName & ".png"
            Using b As New Bitmap(128, 64)
                Using g = Graphics.FromImage(b)
                    g.Clear(Color.White)
                    g.FillRectangle(Brushes.Black, 0, 0, 16, 1)
                End Using
                b.Save(file)
            End Using
            page.SetPicture(file)
            Assert.True(Common.ComCmd.WritePicture)
            Common.ComCmd.WConfig = True
            Assert.True(CycleUntil(model, Function() Not Common.ComCmd.WConfig))
            ' The first word covers the 16 black pixels and is expected to be all ones. The next
            ' word covers white pixels and is expected to be 0.
            Assert.Equal(&HFFFF, link.Controller.Registers(Common_6100N_4G.Addr_Picture))
            Assert.Equal(0, link.Controller.Registers(Common_6100N_4G.Addr_Picture + 1))
            Assert.False(Common.ComCmd.WritePicture)
            Assert.Contains("模块配置写入完成", d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub CloudAndGsmPages_KeepTheirTextsAndReadOverTheCloud()
        Using link As New Link("HGM6120TD", True), d As New Dialogs
            link.Controller.Registers(23) = 1499
            Dim model = NewModel("HGM6120TD")
            Dim cloud = Open(Of Frm_Cloud)(model, "Cloud")
            ' The text boxes are gathered two levels below the form's first control, in the order
            ' the controls are listed there. texts(0) is the first of these.
            Dim texts = Common.fr.Controls(0).Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)).OfType(Of TextBox).ToList
            texts(0).Text = "Site-9"
            ' The panel's only button reads over the cloud within the click, so register 23 shows
            ' up without any cycle running.
            cloud.Panel.Controls.OfType(Of Button).Single.PerformClick()
            Assert.Equal(1499, RealTimeData(23))
            cloud.Close()
            ' Closing the page packs the text two characters a word, with the first character in
            ' the low byte. 'S' is 0x53 and 'i' is 0x69, so the word is 0x6953.
            Assert.Equal(AscW("S"c) Or (AscW("i"c) << 8), BigConfig_2500.ConfigList(0).IndataValue)
            Dim gsm = Open(Of Frm_GSM)(model, "SGE01-4G")
            gsm.Description.Text = "Tower 3"
            ' Closing the GSM page stores its description in Config_string.GSM站点信息.
            gsm.Close()
            Assert.Equal("Tower 3", Config_string.GSM站点信息)
        End Using
    End Sub
End Class
