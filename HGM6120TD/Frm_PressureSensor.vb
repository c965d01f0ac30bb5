' Binds the pressure sensor page to the shared configuration tables. ReadValue copies entries from
' BigConfig_1000 and BigConfig_2000 into the combo boxes, check box and EditConfig controls, and
' WriteValue copies them back. Load fills the combo lists, sets captions for the current Language,
' then reads; closing the form writes. The eight curve point pairs reach BigConfig_1106 in one of
' two ways: from Edit_OilIn_Curve strings during WriteValue, or from selectCurve after Button2.
Imports SmartGen.Common
Imports System.Math
Public Class Frm_PressureSensor
    ''' <summary>
    ''' Each time the form is re-enabled it syncs, and the global ReadValueFlag sets the direction:
    ''' true reloads the controls from the tables, false pushes the controls into them.
    ''' </summary>
    Private Sub Frm_PressureSensor_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            If ReadValueFlag = True Then
                ReadValue()
            Else
                WriteValue()
            End If
        End If
    End Sub
    Private Sub Frm_PressureSensor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        WriteValue()
    End Sub

    Private Sub Frm_PressureSensor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Items must be added before ReadValue, because assigning SelectedIndex needs a list long
        ' enough for the stored index.
        AddComboItem(ComboBox1, ParaSet_6100N_4G.Pressure_C, ParaSet_6100N_4G.Pressure_TW, ParaSet_6100N_4G.Pressure_E)
        AddComboItem(ComboBox2, ParaSet_6100N_4G.Sensor_Action_C, ParaSet_6100N_4G.Sensor_Action_TW, ParaSet_6100N_4G.Sensor_Action_E)
        AddComboItem(ComboBox3, ParaSet_6100N_4G.PressureMode_C, ParaSet_6100N_4G.PressureMode_TW, ParaSet_6100N_4G.PressureMode_E)

        Linguister()
        ReadValue()
    End Sub
    Private Sub ReadValue()
        ' Assigning SelectedIndex fires the SelectedIndexChanged handlers. As a side effect of
        ' reading, ComboBox3 toggles which threshold editor is enabled and ComboBox1 toggles the
        ' curve buttons. Any failure, such as a stored index outside the item range, skips the
        ' remaining assignments and shows a single message.
        Try
            ComboBox2.SelectedIndex = BigConfig_1000.ConfigList(Config_1000.油压传感器开路动作).IndataValue
            ComboBox3.SelectedIndex = BigConfig_2000.ConfigList(Config_2000.油压传感器模式选择).IndataValue

            ComboBox1.SelectedIndex = BigConfig_1000.ConfigList(Config_1000.油压类型).IndataValue
            ' Setting CValue raises CValueChange, which refreshes the kPa/psi/bar display text.
            EditConfig_1.CValue = BigConfig_1000.ConfigList(Config_1000.油压过低停机值).IndataValue
            ' Only a stored 1 checks the box; any other value leaves it unchecked.
            CheckBox1.Checked = IIf(BigConfig_1000.ConfigList(Config_1000.油压低禁止停机使能).IndataValue = 1, True, False)
            EditConfig_5.CValue = BigConfig_2000.ConfigList(Config_2000.机房温度高警告值).IndataValue

        Catch exp As Exception
            MsgBox(Me.Text & " - ReadValue() Error!", MsgBoxStyle.Information, "提示")
        End Try

    End Sub
    Private Sub WriteValue()
        Try
            ' Each control is written back to the same entry ReadValue loaded it from, so the two
            ' methods mirror each other; the check box is stored as 1 or 0.
            BigConfig_1000.ConfigList(Config_1000.油压传感器开路动作).IndataValue = ComboBox2.SelectedIndex
            BigConfig_2000.ConfigList(Config_2000.油压传感器模式选择).IndataValue = ComboBox3.SelectedIndex

            BigConfig_1000.ConfigList(Config_1000.油压类型).IndataValue = ComboBox1.SelectedIndex
            BigConfig_1000.ConfigList(Config_1000.油压过低停机值).IndataValue = EditConfig_1.CValue
            BigConfig_1000.ConfigList(Config_1000.油压低禁止停机使能).IndataValue = IIf(CheckBox1.Checked = True, 1, 0)
            BigConfig_2000.ConfigList(Config_2000.机房温度高警告值).IndataValue = EditConfig_5.CValue

            ' For curve indexes 2 through 8 the points are rebuilt from Edit_OilIn_Curve on every
            ' write. Other indexes leave BigConfig_1106 as it was.
            Select Case ComboBox1.SelectedIndex
                Case 2 To 8
                    For I As Integer = 0 To 7
                        ' Row 0 of Edit_OilIn_Curve holds the X string and row 1 the Y string for
                        ' each curve index, with every point in a 5-character field; for I = 2,
                        ' Mid takes characters 11 to 15. X is stored times 10 and Y as parsed; Val
                        ' gives 0 for a blank field.
                        BigConfig_1106.ConfigList(Config_1106.油压第1个点X + I).IndataValue = Val(Mid(Edit_OilIn_Curve(0, ComboBox1.SelectedIndex), I * 5 + 1, 5)) * 10
                        BigConfig_1106.ConfigList(Config_1106.油压第1个点Y + I).IndataValue = Val(Mid(Edit_OilIn_Curve(1, ComboBox1.SelectedIndex), I * 5 + 1, 5))
                    Next
                Case Else
            End Select
        Catch exp As Exception
            MsgBox(Me.Text & " - WriteValue() Error!", MsgBoxStyle.Information, "提示")
        End Try

    End Sub
    ''' <summary>
    ''' Runs once from Load, before ReadValue; any Language other than C or TW gets English
    ''' captions.
    ''' </summary>
    Sub Linguister()
        If Language = _Language.C Then
            GroupBox1.Text = "压力传感器"
            Label1.Text = "曲线类型"
            Label2.Text = "开路动作"
            CheckBox1.Text = "油压低禁止停机使能"
            EditConfig_1.CName = "油压过低停机阈值"

            EditConfig_5.CName = "机房温度高警告阈值"

            Label3.Text = "传感器模式选择"
            CheckBox3.Text = "油压低警告"
            EditConfig_10.CName = "阈值"
            EditConfig_9.CName = "返回值"
            EditConfig_8.CName = "延时值"

        ElseIf Language = _Language.TW Then
            GroupBox1.Text = "壓力傳感器"
            Label1.Text = "曲綫類型"
            Label2.Text = "開路動作"
            CheckBox1.Text = "油壓低禁止停機使能"
            EditConfig_1.CName = "油壓過低停機閾值"

            EditConfig_5.CName = "機房溫度高警告閾值"


            Label3.Text = "傳感器模式選擇"
            CheckBox3.Text = "油壓低警告"
            EditConfig_10.CName = "閾值"
            EditConfig_9.CName = "返回值"
            EditConfig_8.CName = "延時值"

        Else
            GroupBox1.Text = "Pressure Sensor"
            Label1.Text = "Curve Type"
            Label2.Text = "Open Circuit Action"
            CheckBox1.Text = "Low Oil Pressure Stop Inhibit"
            EditConfig_1.CName = "Low OP Shutdown"

            EditConfig_5.CName = "Room Temp High Warn"

            Label3.Text = "Sensor Model Select"
            CheckBox3.Text = "Low Oil Pressure Warn"
            EditConfig_10.CName = "Set Value"
            EditConfig_9.CName = "Return"
            EditConfig_8.CName = "Delay"
        End If
    End Sub


    ''' <summary>
    ''' Hands the current curve to Frm_curve through the shared CurveDefine object. ComboBox3 index
    ''' 0 selects the 油压 curve type, and any other index selects 机房温度.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CurveDefine.Curve_Index = ComboBox1.SelectedIndex
        CurveDefine.Curve_Name = ComboBox1.Text

        If ComboBox3.SelectedIndex = 0 Then
            CurveDefine.Curve_Type = _Curve_Type.油压
        Else
            CurveDefine.Curve_Type = _Curve_Type.机房温度
        End If

        CurveDefine.Curve_Caption = GroupBox1.Text
        ' Indexes 1, 9 and 10 mark the curve as user-defined and choose its 自定义 definition name;
        ' every other index sets Curve_User to False.
        Select Case ComboBox1.SelectedIndex
            Case 1
                CurveDefine.Curve_User = True
                CurveDefine.Curve_DefineName = _Curve_DefineName.自定义电阻曲线
            Case 9
                CurveDefine.Curve_User = True
                CurveDefine.Curve_DefineName = _Curve_DefineName.自定义4_20mA
            Case 10
                CurveDefine.Curve_User = True
                CurveDefine.Curve_DefineName = _Curve_DefineName.自定义0_5V
            Case Else
                CurveDefine.Curve_User = False
        End Select
        Dim frmcurve As New Frm_curve
        frmcurve.ShowDialog()
        ' Frm_curve may change Curve_Index, so the combo is resynced after the modal dialog
        ' closes, which also re-runs the button-enabling handler.
        ComboBox1.SelectedIndex = CurveDefine.Curve_Index

        frmcurve.Dispose()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex = 0 Or ComboBox1.SelectedIndex = 11 Or ComboBox1.SelectedIndex = 12 Then
            Button1.Enabled = False
            Button2.Enabled = False
        Else
            Button1.Enabled = True
            Button2.Enabled = True
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If FrmSelectCurve.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Any index above 1 becomes 1, which Button1 maps to 自定义电阻曲线. WriteValue's 2-to-8
            ' branch then does not replace the copied points with Edit_OilIn_Curve strings.
            If ComboBox1.SelectedIndex > 1 Then
                ComboBox1.SelectedIndex = 1
            End If
            For I As Byte = 0 To 7
                ' X is scaled by 10 here, the same as in WriteValue.
                BigConfig_1106.ConfigList(Config_1106.油压第1个点X + I).IndataValue = selectCurve.PointXY(I).X * 10
                BigConfig_1106.ConfigList(Config_1106.油压第1个点Y + I).IndataValue = selectCurve.PointXY(I).Y
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shared by three editors. The display shows kPa plus psi (times 0.145) and bar (divided by
    ''' 100): 300 gives "300kPa(43.50psi,3.00bar)".
    ''' </summary>
    Private Sub EditConfig_1_CValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditConfig_9.CValueChange, EditConfig_10.CValueChange, EditConfig_1.CValueChange
        With CType(sender, UserControl.EditConfig_)
            .CView = .CValue & "kPa(" & Format(.CValue * 0.145, "0.00") & "psi," & Format(.CValue / 100, "0.00") & "bar)"
        End With
    End Sub

    ''' <summary>
    ''' Mode 0 enables the oil pressure shutdown threshold and disables the room temperature
    ''' warning; other modes reverse this, matching the curve type Button1 passes.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ComboBox3.SelectedIndex = 0 Then
            EditConfig_1.Enabled = True
            EditConfig_5.Enabled = False
        Else
            EditConfig_1.Enabled = False
            EditConfig_5.Enabled = True
        End If
    End Sub


    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' CheckBox3 is not read or written by ReadValue or WriteValue, so Panel4 starts in
        ' whatever state the designer left it.
        Panel4.Enabled = CheckBox3.Checked
    End Sub


End Class
