Imports SmartGen
''' <summary>The library's rules: the Modbus frame, refused and timed-out exchanges, lists by language, string packing, the version check and EditConfig_'s scaling.</summary>
<Collection("link")>
Public Class LibraryTests
    ''' <summary>
    ''' The arguments are address, function, start, count and a last argument. A read of 10 words
    ''' from 0 at address 1 is expected to end in the CRC bytes C5 CD, low byte first. For function
    ''' 16 the words come from TxWords: 0x102 follows the byte count 2 as bytes 1 then 2, high byte
    ''' first.
    ''' </summary>
    <Fact>
    Public Sub Frames_CarryTheCrcLowByteFirst()
        Assert.Equal(New Byte() {1, 3, 0, 0, 0, 10, &HC5, &HCD}, Common.BuildFrame(1, 3, 0, 10, 0))
        Common.TxWords(0) = &H102
        Assert.Equal(New Byte() {1, 16, 0, 1, 0, 1, 2, 1, 2}, Common.BuildFrame(1, 16, 1, 1, 0).Take(9))
        Dim req As Byte() = Common.BuildFrame(1, 6, 5, 7, 0)
        Assert.True(Common.CheckReply(req, req))
        ' 0x86 is function 6 with its top bit set, which is the Modbus exception reply. Its CRC is
        ' valid, so only the exception makes CheckReply refuse it.
        Dim refused As New List(Of Byte) From {1, &H86, 2}
        Dim crc As UInt16 = Common.CRC16(refused.ToArray, 3)
        Assert.False(Common.CheckReply(req, refused.Concat({CByte(crc And &HFF), CByte(crc >> 8)}).ToArray))
        ' Byte 7 is the CRC's high byte. Flipping one bit there must make an otherwise exact echo
        ' fail.
        req(7) = req(7) Xor 1
        Assert.False(Common.CheckReply(Common.BuildFrame(1, 6, 5, 7, 0), req))
    End Sub

    <Fact>
    Public Sub Exchange_RefusedRegisterAndNoAnswerBothFail()
        Using link As New Link("HGM6120TD")
            NewModel("HGM6120TD")
            ' Reading 130 words from 1000 is expected to leave exactly 130 words in RxWords.
            Assert.True(Common.ReadWriteData(1, 3, 1000, 130, 0))
            Assert.Equal(130, Common.RxWords.Length)
            ' Register 9000 is not kept by the controller. The refused read returns False and sets
            ' ComData_Err.
            Assert.False(Common.ReadWriteData(1, 3, 9000, 1, 0))
            Assert.True(Common.ComData_Err)
            ' Nothing answers address 1 now, so the read fails after the 300 ms ReadTimeout that
            ' Link sets.
            link.Controller.Address = 9
            Assert.False(Common.ReadWriteData(1, 3, 0, 1, 0))
            ' Address 0 is the Modbus broadcast address, which gets no reply. The call is still
            ' expected to return True, and the register change is awaited with Eventually.
            Assert.True(Common.ReadWriteData(0, 6, 1000, 3, 0))
            Assert.True(Eventually(Function() link.Controller.Registers(1000) = 3))
        End Using
    End Sub

    <Fact>
    Public Sub ListsAndMessagesFollowTheLanguage()
        Dim cb As New ComboBox
        ' AddComboItem takes the simplified Chinese, traditional Chinese and English arrays in
        ' that order, and it shows the one that matches Language.
        For Each l In {Common._Language.E, Common._Language.TW, Common._Language.C}
            Common.Language = l
            Common.AddComboItem(cb, {"甲"}, {"乙"}, {"A"})
            Assert.Equal(If(l = Common._Language.E, "A", If(l = Common._Language.TW, "乙", "甲")), cb.Items(0))
        Next
        ' After three calls the box still holds one item, so each call replaces the items rather
        ' than adding to them.
        Assert.Equal(1, cb.Items.Count)
        ' Language is C after the loop. The message for this enum member is expected to be the
        ' member's own text.
        Assert.Equal("读取配置完成", Common.Info(HGM6120TD.ParaSet_6100N_4G.info_Text.读取配置完成))
    End Sub

    <Fact>
    Public Sub Strings_PackOneCharacterAWord()
        Dim list = Enumerable.Range(0, 10).Select(Function(i) New Config(9)).ToList
        ' Four words are written from entry 2: 'A', 'b', '站' and a 0 padding the fourth. Entries
        ' 0, 1 and 6 keep 9.
        Module_Custom.CharToUnicode(list, 4, 2, "Ab站")
        Assert.Equal({9, 9, AscW("A"c), AscW("b"c), AscW("站"c), 0, 9}, list.Take(7).Select(Function(c) CInt(c.IndataValue)))
        Assert.Equal("Ab站", Module_Custom.UnicodeToChar(list, 3, 2))
    End Sub

    ''' <summary>
    ''' 29 February is accepted in 2024, a leap year, and refused in 2023, when February has 28
    ''' days. Version 0 is refused. Each of the two refusals shows one message box.
    ''' </summary>
    <Fact>
    Public Sub VersionCheck_RefusesAnUnknownVersionOrABadDate()
        Using d As New Dialogs
            Assert.True(SharedFun.PDVer_Date("HGM6120TD", 10, 2024, 2, 29))
            Assert.False(SharedFun.PDVer_Date("HGM6120TD", 0, 2024, 5, 20))
            Assert.False(SharedFun.PDVer_Date("HGM6120TD", 10, 2023, 2, 29))
            Assert.Equal(2, d.Seen.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EditConfig_ShowsTheStoredValueScaled()
        ' With CNTScale 10 and one decimal place, the stored value 100 shows as 10.0 in the box.
        ' The TrackBar shows the raw 100, and 12.5 typed into the box is stored as 125.
        Dim e As New UserControl.EditConfig_ With {.CNTScale = 10, .CNumPoint = 1, .CNumMax = 99.9, .CTrackMax = 999}
        Dim changes As Integer = 0
        AddHandler e.CValueChange, Sub() changes += 1
        e.CValue = 100
        Dim box = e.Controls.OfType(Of NumericUpDown).Single
        Assert.Equal(10D, box.Value)
        Assert.Equal(100, e.Controls.OfType(Of TrackBar).Single.Value)
        box.Value = 12.5D
        Assert.Equal(125, e.CValue)
        e.CValue = 125
        ' The handler counts three CValueChange events across these steps.
        Assert.Equal(3, changes)
    End Sub
End Class
