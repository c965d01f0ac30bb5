Imports SmartGen.Common
''' <summary>
''' One register block of the controller: its words (ConfigList) from the start register on, read
''' and written in pieces the link takes.
''' </summary>
Public Class BigConfig
    Public Name As String
    Public ConfigList As New List(Of Config)
    Public Start As UInteger
    ''' <summary>Words a single exchange carries.</summary>
    Public Const Piece As Integer = 100

    Public Sub New(ByVal Values() As UInt16, ByVal _Start As UInteger, ByVal Count As Integer, ByVal _Name As String)
        Start = _Start
        Name = _Name
        For i As Integer = 0 To Count - 1
            ConfigList.Add(New Config(Values(i)))
        Next
    End Sub

    Private Function Read(ByVal ToIndata As Boolean) As Boolean
        For p As Integer = 0 To ConfigList.Count - 1 Step Piece
            Dim n As Integer = Math.Min(Piece, ConfigList.Count - p)
            If ReadWriteData(ModAddr, 3, Start + p, n, 0) = False Then Return False
            For i As Integer = 0 To n - 1
                ConfigList(p + i).ModValue = InData(i)
                If ToIndata Then ConfigList(p + i).IndataValue = InData(i)
            Next
        Next
        Return True
    End Function
    ''' <summary>Reads the block from the controller into IndataValue and ModValue.</summary>
    Public Function ReadConfig() As Boolean
        Return Read(True)
    End Function
    ''' <summary>Reads the block from the controller into ModValue only.</summary>
    Public Function ReadModValue() As Boolean
        Return Read(False)
    End Function
    ''' <summary>
    ''' Writes IndataValue, moving the progress bar from CurrBar by Steps over the block, and stops
    ''' when the cancel button has set CancelFlag. The module password (1073) keeps the controller's
    ''' value unless a new one is to be written.
    ''' </summary>
    Public Function WriteConfig(ByVal CurrBar As Integer, ByVal Steps As Integer) As Boolean
        For p As Integer = 0 To ConfigList.Count - 1 Step Piece
            If CancelFlag Then Return False
            Dim n As Integer = Math.Min(Piece, ConfigList.Count - p)
            For i As Integer = 0 To n - 1
                TxWords(i) = ConfigList(p + i).IndataValue
                If Start + p + i = Mod_Enum_6100N_4G.Addr_Config_1000 + Mod_Enum_6100N_4G.Config_1000.口令 AndAlso Not IFWriteContrPassword Then TxWords(i) = ConfigList(p + i).ModValue
            Next
            If ReadWriteData(ModAddr, 16, Start + p, n, 0) = False Then Return False
            ProgressBar.Value = CurrBar + Steps * (p + n) \ ConfigList.Count
            Application.DoEvents()
        Next
        Return True
    End Function
    Public Sub IndataValue_to_ModValue()
        For Each c As Config In ConfigList
            c.ModValue = c.IndataValue
        Next
    End Sub
End Class
