''' <summary>
''' Strings kept in register blocks one character a word (the character's UTF-16 code), as the
''' site description of the GSM block.
''' </summary>
Public Module Module_Custom
    ''' <summary>The Len characters stored from entry Start on.</summary>
    Public Function UnicodeToChar(ByVal List As List(Of Config), ByVal Len As UInt16, ByVal Start As Integer) As String
        Dim s As New System.Text.StringBuilder
        For i As Integer = 0 To Len - 1
            s.Append(ChrW(List(Start + i).IndataValue))
        Next
        Return s.ToString
    End Function

    ''' <summary>Stores Text from entry Start on, in a field of Words words filled with zeros.</summary>
    Public Sub CharToUnicode(ByVal List As List(Of Config), ByVal Words As Integer, ByVal Start As Integer, ByVal Text As String)
        For i As Integer = 0 To Words - 1
            List(Start + i).IndataValue = If(i < Text.Length, CUShort(AscW(Text(i))), 0US)
        Next
    End Sub
End Module
