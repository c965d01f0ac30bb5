''' <summary>Checks and bit helpers that every model uses.</summary>
Public Class SharedFun
    ''' <summary>
    ''' True when the controller's program (version in tenths, release year, month and day) is one
    ''' this program can configure: a version is given and the release date is a real date. Otherwise
    ''' says why and returns False.
    ''' </summary>
    Public Shared Function PDVer_Date(ByVal ContrName As String, ByVal Ver As Integer, ByVal Year As Integer, ByVal Month As Integer, ByVal Day As Integer) As Boolean
        Dim why As String = ""
        If Ver = 0 Then
            why = Common.Txt("控制器程序版本未知", "控制器程序版本未知", "The controller's program version is unknown")
        ElseIf Month < 1 Or Month > 12 Or Day < 1 Or Day > Date.DaysInMonth(Math.Max(Year, 1), Math.Max(Math.Min(Month, 12), 1)) Then
            why = Common.Txt("控制器程序发布日期无效", "控制器程序發佈日期無效", "The controller's program release date is not valid")
        End If
        If why = "" Then Return True
        MsgBox(ContrName & " V" & Format(Ver / 10, "0.0") & ": " & why, MsgBoxStyle.Information, Common.Txt("提示", "提示", "Prompt"))
        Return False
    End Function

    ''' <summary>Bit N (0 = lowest) of a byte.</summary>
    Public Shared Function BitByteN(ByVal b As Byte, ByVal N As Integer) As Boolean
        Return (b >> N And 1) = 1
    End Function
End Class
