Imports SmartGen
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
''' <summary>Joins a model to stand-in window parts as the main window does, and runs its cycle.</summary>
Public Module TestProgram
    Public Function NewModel(ByVal Name As String) As Common
        Common.fr = New Form
        Common.Frm_MDI = New Form With {.IsMdiContainer = True}
        Common.TopLable = New Label
        Common.ProgressBar = New ToolStripProgressBar
        Common.BtnCancel = New ToolStripButton
        Common.ComCmd.RConfig = False
        Common.ComCmd.WConfig = False
        Common.ComCmd.WriteJZData = 0
        Common.ReadConfig_OK_Flag = False
        HGM6120TD.Define_6100N_4G.ContrPassword = 318
        HGM6100N_4G.Define_6100N_4G.ContrPassword = 318
        If Name.EndsWith("TD") Then Return New HGM6120TD.HGM6120TD(Name)
        Return New HGM6120.HGM6120(Name)
    End Function

    ''' <summary>Runs the model's cycle until Done holds (at most 60 steps); whether it did.</summary>
    Public Function CycleUntil(ByVal Model As Common, ByVal Done As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 60
            Model.Main_Cycle()
            If Done() Then Return True
        Next
        Return False
    End Function

    ''' <summary>Waits (at most a second) for what a broadcast write, which gets no answer, changes.</summary>
    Public Function Eventually(ByVal Done As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 100
            If Done() Then Return True
            Threading.Thread.Sleep(10)
        Next
        Return Done()
    End Function
End Module
