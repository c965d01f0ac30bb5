Imports SmartGen
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
''' <summary>Joins a model to stand-in window parts as the main window does, and runs its cycle.</summary>
Public Module TestProgram
    Public Function NewModel(ByVal Name As String) As Common
        Common.fr = New Form
        If Common.Frm_MDI IsNot Nothing Then Common.Frm_MDI.Close()
        Common.Frm_MDI = New Form With {.IsMdiContainer = True}
        ' as the main window does on mono: pages keep the MDI area's size
        AddHandler Common.Frm_MDI.Controls.OfType(Of MdiClient).Single.ControlAdded, Sub(s, e) e.Control.AutoSize = False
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

    ''' <summary>Lets the windows run (at most two seconds) until Done holds.</summary>
    Public Function Pump(ByVal Done As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(2)
        Do Until Done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return Done()
    End Function
End Module
