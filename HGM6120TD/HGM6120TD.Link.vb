''' <summary>What the link hands this model: read words and coil bytes, and the held password.</summary>
Partial Class HGM6120TD
    Protected Overrides Sub TakeData(ByVal Func As Integer, ByVal Count As Integer)
        If Func = 1 Then
            Array.Copy(RxBytes, RealTimeByteData, Math.Min((Count + 7) \ 8, RealTimeByteData.Length))
        Else
            InData = RxWords.Clone()
        End If
    End Sub
    Protected Overrides Property HeldPassword As UInt16
        Get
            Return ContrPassword
        End Get
        Set(ByVal value As UInt16)
            ContrPassword = value
        End Set
    End Property
End Class
