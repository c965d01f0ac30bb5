Imports System.Net
''' <summary>
''' The cloud link: each Modbus RTU frame goes to the cloud server, which relays it to the configured
''' controller and locks the controller to this PC until Unlock_Cloud.
''' Protocol: POST {ServerUrl}/modbus?id={ControllerId}&amp;host={HostId} with the frame in hex; the
''' answer is "ok {reply in hex}" or "err {code}". POST {ServerUrl}/unlock releases the lock.
''' </summary>
Public Module Mod_HTTP
    Public Structure _Cloud_RetrunData
        Dim errorMsg As String
    End Structure
    Public Cloud_RetrunData As _Cloud_RetrunData
    Public StartTicks As Long
    Public Cloud_ContrName As String = ""
    ''' <summary>The cloud server, the controller's id on it and this PC's host id (from the settings).</summary>
    Public ServerUrl As String = ""
    Public ControllerId As String = ""
    Public HostId As String = Environment.MachineName

    Private Function Post(ByVal verb As String, ByVal body As String) As String
        Using wc As New WebClient
            Return wc.UploadString(ServerUrl.TrimEnd("/"c) & "/" & verb & "?id=" & Uri.EscapeDataString(ControllerId) & "&host=" & Uri.EscapeDataString(HostId), body)
        End Using
    End Function

    ''' <summary>Sends one frame; Nothing with Cloud_RetrunData.errorMsg set when the server refuses it.</summary>
    Public Function Exchange(ByVal req() As Byte) As Byte()
        Dim answer As String
        Try
            answer = Post("modbus", BitConverter.ToString(req).Replace("-", ""))
        Catch ex As Exception
            Cloud_RetrunData.errorMsg = ex.Message
            Return Nothing
        End Try
        If Not answer.StartsWith("ok") Then
            Cloud_RetrunData.errorMsg = GetErrorStr(Mid(answer, 5))
            Return Nothing
        End If
        Cloud_RetrunData.errorMsg = ""
        Dim hex As String = Mid(answer, 4).Trim()
        Dim rep(hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To rep.Length - 1
            rep(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
        Next
        Return rep
    End Function

    Public Sub Unlock_Cloud()
        Try
            Post("unlock", "")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The text of a cloud error code in the current language; an unknown code stands as it is.</summary>
    Public Function GetErrorStr(ByVal code As String) As String
        Select Case code
            Case "hostiderror004"
                Return Common.Txt("控制器被其它机器锁定", "控制器被其它機器鎖定", "The controller is locked by another machine")
            Case Else
                Return code
        End Select
    End Function
End Module
