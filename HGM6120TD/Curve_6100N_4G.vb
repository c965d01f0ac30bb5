''' <summary>
''' Sensor curves: eight points a curve, X (resistance) kept times 10 and Y as is, in BigConfig_1106
''' (temperature 0-15, pressure 16-31, level 32-47; X first, then Y).
''' </summary>
Module Curve_6100N_4G
    ''' <summary>The preset pressure curves 2-8: row 0 = X, row 1 = Y, eight 5-character fields a string.</summary>
    Public Edit_OilIn_Curve(1, 12) As String

    ''' <summary>
    ''' Holds the points that LoadCurve fills. Initial_CurvePoint sizes the array to eight before
    ''' any file is read.
    ''' </summary>
    Structure _selectCurve
        Dim PointXY() As PointF
    End Structure
    ''' <summary>The curve FrmSelectCurve loaded from a file.</summary>
    Public selectCurve As _selectCurve

    ''' <summary>
    ''' Right-aligns each number in five characters, so Fields(10, 30) gives "   10   30". Frm_curve
    ''' reads field i back from 1-based position i*5+1, so a value longer than five digits would
    ''' shift every later field.
    ''' </summary>
    Private Function Fields(ByVal ParamArray v() As Integer) As String
        Return String.Concat(v.Select(Function(n) CStr(n).PadLeft(5)))
    End Function

    Sub Initial_CurvePoint()
        ' Every preset from 2 to 8 shares the same Y row: 0 to 700 in steps of 100.
        Dim y As String = Fields(0, 100, 200, 300, 400, 500, 600, 700)
        Edit_OilIn_Curve(0, 2) = Fields(10, 30, 50, 70, 90, 110, 130, 150)
        Edit_OilIn_Curve(0, 3) = Fields(240, 200, 160, 120, 90, 60, 30, 10)
        Edit_OilIn_Curve(0, 4) = Fields(10, 40, 70, 100, 130, 160, 190, 220)
        Edit_OilIn_Curve(0, 5) = Fields(20, 45, 70, 95, 120, 145, 170, 195)
        Edit_OilIn_Curve(0, 6) = Fields(180, 155, 130, 105, 80, 55, 30, 5)
        Edit_OilIn_Curve(0, 7) = Fields(5, 25, 45, 65, 85, 105, 125, 145)
        Edit_OilIn_Curve(0, 8) = Fields(15, 50, 85, 120, 155, 190, 225, 260)
        ' Only columns 2 to 8 are filled; the other columns stay Nothing. Frm_curve reads preset
        ' strings only for indexes 2 to 8.
        For i As Integer = 2 To 8
            Edit_OilIn_Curve(1, i) = y
        Next
        ' LoadCurve writes indexes 0-7 into this array without allocating it, so this must run
        ' before a curve file is loaded. The HGM6120TD constructor calls it.
        selectCurve.PointXY = New PointF(7) {}
    End Sub

    ''' <summary>Where the curve of a sensor type starts in BigConfig_1106.</summary>
    Function CurveSlot(ByVal t As _Curve_Type) As Integer
        ' Any type other than 温度 and 液位 falls to 16, the pressure block.
        Return If(t = _Curve_Type.温度, 0, If(t = _Curve_Type.液位, 32, 16))
    End Function
End Module

''' <summary>Edits the eight points of the curve CurveDefine names; an edited preset becomes the custom curve (index 1).</summary>
Public Class Frm_curve
    Inherits Form
    ''' <summary>
    ''' Adding rows by hand is turned off, so the grid holds exactly the eight rows the constructor
    ''' adds, which are the rows Save reads.
    ''' </summary>
    Private ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Top, .Height = 230, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Private ReadOnly BtnOK As New Button With {.Text = "OK", .Top = 240, .Left = 60, .DialogResult = DialogResult.OK}
    Private ReadOnly BtnCancel As New Button With {.Text = "Cancel", .Top = 240, .Left = 160, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = CurveDefine.Curve_Caption & " - " & CurveDefine.Curve_Name
        ClientSize = New Size(300, 275)
        Controls.AddRange(New Control() {Grid, BtnOK, BtnCancel})
        Grid.Columns.Add("X", "X")
        Grid.Columns.Add("Y", "Y")
        Dim s As Integer = CurveSlot(CurveDefine.Curve_Type)
        Dim idx As Integer = CurveDefine.Curve_Index
        For i As Integer = 0 To 7
            ' A preset is shown as stored in its string, but a stored curve shows X divided by 10.
            ' A preset X of 240 shows 240 and Save stores it as 2400, while a stored 240 shows as
            ' 24.
            If Not CurveDefine.Curve_User AndAlso idx >= 2 AndAlso idx <= 8 Then
                Grid.Rows.Add(Val(Mid(Edit_OilIn_Curve(0, idx), i * 5 + 1, 5)), Val(Mid(Edit_OilIn_Curve(1, idx), i * 5 + 1, 5)))
            Else
                ' X words sit at s to s+7 and Y words at s+8 to s+15. For pressure, X uses 16-23
                ' and Y uses 24-31.
                Grid.Rows.Add(BigConfig_1106.ConfigList(s + i).IndataValue / 10, BigConfig_1106.ConfigList(s + 8 + i).IndataValue)
            End If
        Next
        AddHandler BtnOK.Click, AddressOf Save
    End Sub

    Private Sub Save(ByVal sender As Object, ByVal e As EventArgs)
        Dim s As Integer = CurveSlot(CurveDefine.Curve_Type)
        For i As Integer = 0 To 7
            ' X is multiplied by 10 again, so a shown 24.5 is stored as 245.
            BigConfig_1106.ConfigList(s + i).IndataValue = Val(Grid.Rows(i).Cells(0).Value) * 10
            BigConfig_1106.ConfigList(s + 8 + i).IndataValue = Val(Grid.Rows(i).Cells(1).Value)
        Next
        ' Saving an edited preset switches the index to 1, so the next open reads BigConfig_1106
        ' instead of the preset strings. A user curve keeps its index.
        If Not CurveDefine.Curve_User Then CurveDefine.Curve_Index = 1
    End Sub
End Class

''' <summary>Loads a curve from a text file of eight lines "X,Y" into selectCurve.</summary>
Public Class FrmSelectCurve
    Inherits Form
    Private ReadOnly TxtFile As New TextBox With {.Left = 10, .Top = 12, .Width = 300}
    Private ReadOnly BtnBrowse As New Button With {.Text = "...", .Left = 315, .Top = 10, .Width = 30}
    Private ReadOnly BtnOK As New Button With {.Text = "OK", .Left = 170, .Top = 45, .DialogResult = DialogResult.OK}
    Private ReadOnly BtnCancel As New Button With {.Text = "Cancel", .Left = 260, .Top = 45, .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Curve"
        ClientSize = New Size(355, 80)
        Controls.AddRange(New Control() {TxtFile, BtnBrowse, BtnOK, BtnCancel})
        AddHandler BtnBrowse.Click, Sub()
                                        Using d As New OpenFileDialog With {.Filter = "Curve (*.txt)|*.txt|*.*|*.*"}
                                            If d.ShowDialog() = DialogResult.OK Then TxtFile.Text = d.FileName
                                        End Using
                                    End Sub
        AddHandler BtnOK.Click, AddressOf LoadCurve
    End Sub

    Private Sub LoadCurve(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Blank lines are dropped before counting, so the file needs exactly eight non-blank
            ' lines; any other count throws into the Catch below.
            Dim lines() As String = IO.File.ReadAllLines(TxtFile.Text).Where(Function(l) l.Trim <> "").ToArray
            If lines.Length <> 8 Then Throw New FormatException
            For i As Integer = 0 To 7
                Dim xy() As String = lines(i).Split(","c)
                ' Each line needs at least one comma, or xy(1) throws; fields after the second are
                ' ignored. CSng parses with the current culture.
                selectCurve.PointXY(i) = New PointF(CSng(xy(0)), CSng(xy(1)))
            Next
        Catch ex As Exception
            ' The OK button sets the form's result before Click runs, so resetting it to None
            ' keeps the dialog open after an error. Points written before the failing line stay
            ' changed.
            DialogResult = DialogResult.None
            MsgBox(TxtFile.Text & " - " & ex.Message, MsgBoxStyle.Information, SmartGen.Common.Info(ParaSet_6100N_4G.info_Text.提示))
        End Try
    End Sub
End Class
