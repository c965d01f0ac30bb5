' Supplies GSM readback item labels in simplified Chinese, traditional Chinese and English. It
' also moves the GSM site description text into and out of the BigConfig_GSM_2600 register list.
' Entry 56 holds the character count, and both directions use index 57 for the text.
Imports SmartGen.Module_Custom
Imports SmartGen.Function_Comm_USB

Module GSM
    ''' <summary>
    ''' The three label arrays are parallel: each has 21 entries in the same order, so one index
    ''' picks the same item in every language.
    ''' </summary>
    Public GSMBack_C() As String = {"工作模式", "市电电压", "发电电压", "负载电流", "市电频率", "发电频率", "有功功率", "视在功率", "功率因数", "电池电压", "D+电压", "水温", "油压", "液位", "转速", "累计运行时间", "油机状态", "电池组电压", "机房温度", "ATS状态", "报警状态"}
    Public GSMBack_TW() As String = {"工作模式", "市電電壓", "發電電壓", "負載電流", "市電頻率", "發電頻率", "有功功率", "視在功率", "功率因數", "電池電壓", "D+電壓", "水溫", "油壓", "液位", "轉速", "累計運行時間", "油機狀態", "電池組電壓", "機房溫度", "ATS狀態", "報警狀態"}
    Public GSMBack_E() As String = {"Works Mode", "Mains Volt", "Gen Volt", "Load Current", "Mains Freq", "Gen Freq", "Load kW", "Load kVA", "Load PF", "Battery Volt", "Charge Volt(D+)", _
    "Water Temperature", "Oil Press(OP)", "Fuel Level", "Speed", "Total Hour", "Engine State", "Pile Volt", "Room Temperature", _
    "ATS State", "Alarm State"}
    Public Function ReadValueDes() As String
        Try
            ' If the conversion throws for any reason, the caller gets an empty string instead of
            ' an exception.
            ReadValueDes = UnicodeToChar(BigConfig_GSM_2600.ConfigList, BigConfig_GSM_2600.ConfigList(56).IndataValue, 57)
        Catch ex As Exception
            ReadValueDes = ""
        End Try
    End Function

    Public Sub WriteValueDes(ByVal GSMString As String, ByVal bitint As Integer)
        If GSMString Is Nothing Then
            GSMString = ""
        End If
        ' Null characters are removed before trimming, so the length stored in entry 56 counts
        ' only the text that remains.
        GSMString = Trim(GSMString.Replace(vbNullChar, ""))
        BigConfig_GSM_2600.ConfigList(56).IndataValue = CUShort(Len(GSMString))
        CharToUnicode(BigConfig_GSM_2600.ConfigList, 19, 57, GSMString)
    End Sub
End Module
