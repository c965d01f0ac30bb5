Namespace Global.HGM6120
    ''' <summary>The HGM6110T / HGM6120T model: the TD model's tree, pages and files, with this part's own cloud steps.</summary>
    Public Class HGM6120
        Inherits HGM6100N_4G.HGM6120TD
        Public Sub New(ByVal _Name As String, Optional ByVal ifSetContrName As Boolean = True)
            MyBase.New(_Name, ifSetContrName)
        End Sub
    End Class
End Namespace
