' Shows a set of generator start/stop settings for editing and keeps them in step with the shared
' BigConfig_2000.ConfigList entries. ReadValue copies each entry's IndataValue into an EditConfig
' control or ComboBox4, and WriteValue copies the controls back into the same entries. On load,
' the combo items are filled, the captions are set for the current language, and then the values
' are read. Whenever the form becomes enabled, ReadValueFlag decides whether to refresh from the
' list or push the controls into it. Closing the form always writes the values back.
Option Strict Off
Option Explicit On
Imports SmartGen.Common
Public Class Frm_StartDetail_4020T


    ''' <summary>
    ''' Only the change to enabled does anything; being disabled leaves both the controls and the
    ''' list untouched.
    ''' </summary>
    Private Sub Frm_StartDetail_4020T_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            If ReadValueFlag Then
                ReadValue()
            Else
                WriteValue()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on every close, so whatever the controls hold at that moment replaces the stored
    ''' entries.
    ''' </summary>
    Private Sub Frm_StartDetail_4020T_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call WriteValue()
    End Sub

    Private Sub Frm_StartDetail_4020T_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must come before ReadValue, because setting SelectedIndex on an empty combo throws.
        Call AddComboItem(ComboBox4, PileStartStopCondition_C, PileStartStopCondition_TW, PileStartStopCondition_E)

        Call Linguister()

        Call ReadValue()
    End Sub
    Private Sub Linguister()
        ' Each branch sets the same eleven captions and two group boxes, so a control added to the
        ' form needs a caption in all three branches.
        If Language = _Language.C_ZH Then
            GroupBox2.Text = "循环开停机"
            EditConfig_1.CName = "循环运行开机时间"
            EditConfig_2.CName = "循环运行停机时间"

            GroupBox3.Text = "市电异常且电池组电压低"
            Label4.Text = "停机条件选择"

            EditConfig_8.CName = "电池组电压上限"
            EditConfig_6.CName = "电池组电压下限"
            EditConfig_7.CName = "电池组充电完成时间"
            EditConfig_12.CName = "电池组最低充电时间"

            EditConfig_11.CName = "负载电流下限"
            EditConfig_9.CName = "负载电流检测延时"

            GroupBox4.Text = "市电异常且机房温度高"
            EditConfig_5.CName = "机房温度上限"
            EditConfig_4.CName = "机房温度下限"
        ElseIf Language = _Language.TW_ZH Then
            GroupBox2.Text = "循環開停機"
            EditConfig_1.CName = "循環運行開機時間"
            EditConfig_2.CName = "循環運行停機時間"

            GroupBox3.Text = "市電異常且電池組電壓低"
            Label4.Text = "停機條件選擇"

            EditConfig_8.CName = "電池組電壓上限"
            EditConfig_6.CName = "電池組電壓下限"
            EditConfig_7.CName = "電池組充電完成時間"
            EditConfig_12.CName = "電池組最低充電時間"

            EditConfig_11.CName = "負載電流下限"
            EditConfig_9.CName = "負載電流檢測延時"

            GroupBox4.Text = "市電異常且機房溫度高"
            EditConfig_5.CName = "機房溫度上限"
            EditConfig_4.CName = "機房溫度下限"
        Else
            GroupBox2.Text = "Cycle Run Start"
            EditConfig_1.CName = "Cycle Run Time"
            EditConfig_2.CName = "Cycle Stop Time"

            GroupBox3.Text = "Mains Abnormal And Pile Low Volt Start"
            Label4.Text = "Stop Condition"

            EditConfig_8.CName = "Pile Volt UpperLimit"
            EditConfig_6.CName = "Pile Volt LowerLimit"
            EditConfig_7.CName = "Charge Finish Time"
            EditConfig_12.CName = "Mininum Charge Time"

            EditConfig_11.CName = "Under Current"
            EditConfig_9.CName = "Under Current Delay"

            GroupBox4.Text = "Mains Abnormal And Room Temp High Start"
            EditConfig_5.CName = "Room Temp UpperLimit"
            EditConfig_4.CName = "Room Temp LowerLimit"
        End If

    End Sub

    ''' <summary>
    ''' Each control pairs with one entry here and the same entry in WriteValue, so a new setting
    ''' must be added to both methods.
    ''' </summary>
    Private Sub ReadValue()
        Try
            EditConfig_1.CValue = BigConfig_2000.ConfigList(Config_2000.发电机循环运行时间).IndataValue
            EditConfig_2.CValue = BigConfig_2000.ConfigList(Config_2000.发电机循环停机时间).IndataValue
            ' The stored number is used directly as the list position. With three combo items, a
            ' value of 3 throws, the catch shows the message, and the controls after this one keep
            ' their earlier values.
            ComboBox4.SelectedIndex = BigConfig_2000.ConfigList(Config_2000.电池组电压低停机条件).IndataValue
            EditConfig_8.CValue = BigConfig_2000.ConfigList(Config_2000.电池组电压上限).IndataValue
            EditConfig_6.CValue = BigConfig_2000.ConfigList(Config_2000.电池组电压下限).IndataValue
            EditConfig_7.CValue = BigConfig_2000.ConfigList(Config_2000.电池组充电完成时间).IndataValue
            EditConfig_12.CValue = BigConfig_2000.ConfigList(Config_2000.电池组最低充电时间).IndataValue
            EditConfig_11.CValue = BigConfig_2000.ConfigList(Config_2000.负载电流下限).IndataValue
            EditConfig_9.CValue = BigConfig_2000.ConfigList(Config_2000.负载电流检测延时).IndataValue
            EditConfig_5.CValue = BigConfig_2000.ConfigList(Config_2000.机房温度上限).IndataValue
            EditConfig_4.CValue = BigConfig_2000.ConfigList(Config_2000.机房温度下限).IndataValue
        Catch ex As Exception
            MsgBox(Me.Text & " - " & "ReadValue() Error!", MsgBoxStyle.Information, "提示")
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' There is no Try here, so an exception from any assignment goes to the caller, such as the
    ''' FormClosed or EnabledChanged handler.
    ''' </summary>
    Private Sub WriteValue()
        BigConfig_2000.ConfigList(Config_2000.发电机循环运行时间).IndataValue = EditConfig_1.CValue
        BigConfig_2000.ConfigList(Config_2000.发电机循环停机时间).IndataValue = EditConfig_2.CValue
        ' If nothing is selected, SelectedIndex is -1, and that is the value stored.
        BigConfig_2000.ConfigList(Config_2000.电池组电压低停机条件).IndataValue = ComboBox4.SelectedIndex
        BigConfig_2000.ConfigList(Config_2000.电池组电压上限).IndataValue = EditConfig_8.CValue
        BigConfig_2000.ConfigList(Config_2000.电池组电压下限).IndataValue = EditConfig_6.CValue
        BigConfig_2000.ConfigList(Config_2000.电池组充电完成时间).IndataValue = EditConfig_7.CValue
        BigConfig_2000.ConfigList(Config_2000.电池组最低充电时间).IndataValue = EditConfig_12.CValue
        BigConfig_2000.ConfigList(Config_2000.负载电流下限).IndataValue = EditConfig_11.CValue
        BigConfig_2000.ConfigList(Config_2000.负载电流检测延时).IndataValue = EditConfig_9.CValue
        BigConfig_2000.ConfigList(Config_2000.机房温度上限).IndataValue = EditConfig_5.CValue
        BigConfig_2000.ConfigList(Config_2000.机房温度下限).IndataValue = EditConfig_4.CValue
    End Sub

End Class
