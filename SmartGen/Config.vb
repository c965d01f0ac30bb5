''' <summary>One word of a register block: the value on the pages (IndataValue), the default
''' (InitValue) and the value last read from the controller (ModValue).</summary>
Public Class Config
    Public IndataValue As UInt16
    Public InitValue As UInt16
    Public ModValue As UInt16
    Public Sub New(ByVal Value As UInt16)
        IndataValue = Value
        InitValue = Value
        ModValue = Value
    End Sub
End Class
