Imports System.IO
Imports SmartGen
Imports HGM6120TD.Define_6100N_4G
''' <summary>.hgm save, open and conversion of an old text configuration.</summary>
<Collection("link")>
Public Class FileTests
    ''' <summary>
    ''' xUnit makes a new class instance for every test. Each test therefore gets its own temporary
    ''' directory, and file names such as old_1.hgm cannot collide between tests.
    ''' </summary>
    Private ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "hgm-" & Guid.NewGuid.ToString("N"))).FullName

    <Fact>
    Public Sub SaveThenOpen_RestoresEveryGroup()
        Dim model = NewModel("HGM6120TD")
        BigConfig_2100.ConfigList(3).IndataValue = 1234
        BigConfig_2792.ConfigList(2).IndataValue = 7
        Config_string.GSM站点信息 = "ABC"
        Dim file As String = Path.Combine(Dir, "a.hgm")
        Assert.True(model.SaveFile(file))
        ' SaveFile is expected to refuse a path that does not end in .hgm and return False.
        Assert.False(model.SaveFile(Path.Combine(Dir, "a.txt")))
        ' The file is loaded into a newly made model, so the checked values must come from the
        ' file.
        model = NewModel("HGM6120TD")
        Assert.True(model.LoadFile(file))
        Assert.Equal(1234, BigConfig_2100.ConfigList(3).IndataValue)
        Assert.Equal(7, BigConfig_2792.ConfigList(2).IndataValue)
        Assert.Equal("ABC", Config_string.GSM站点信息)
    End Sub

    ''' <summary>
    ''' The element N0001 fills entry 0, so names are counted from 1. Entries missing from a group
    ''' keep their InitValue. A file without Info/IFWriteContrPassword is rejected: LoadFile returns
    ''' False and entry 0 keeps 5 rather than taking 6.
    ''' </summary>
    <Fact>
    Public Sub Open_ShortGroupKeepsTheRestAndMissingPasswordFlagFails()
        Dim model = NewModel("HGM6120TD")
        Dim file As String = Path.Combine(Dir, "b.hgm")
        IO.File.WriteAllText(file, "<Controller><Info><IFWriteContrPassword>0</IFWriteContrPassword></Info><Config><Config_2792><N0001 Value=""5"" /></Config_2792></Config></Controller>")
        Assert.True(model.LoadFile(file))
        Assert.Equal(5, BigConfig_2792.ConfigList(0).IndataValue)
        Assert.Equal(BigConfig_2792.ConfigList(1).InitValue, BigConfig_2792.ConfigList(1).IndataValue)
        IO.File.WriteAllText(file, "<Controller><Config><Config_2792><N0001 Value=""6"" /></Config_2792></Config></Controller>")
        Assert.False(model.LoadFile(file))
        Assert.Equal(5, BigConfig_2792.ConfigList(0).IndataValue)
    End Sub

    ''' <summary>
    ''' The old text format is 10 leading characters followed by 160 fields, each 5 characters wide,
    ''' where field i holds i mod 100. Field 2 ("    2") is expected to give entry 2 the value 2.
    ''' Field 20 holds 20, but entry 20 is expected to read 200.
    ''' </summary>
    <Fact>
    Public Sub Convert_TakesTheFixedFieldsAndPicksAFreeName()
        Dim model = NewModel("HGM6120TD")
        Dim text As String = New String(" "c, 10) & String.Concat(Enumerable.Range(0, 160).Select(Function(i) CStr(i Mod 100).PadLeft(5)))
        Dim source As String = Path.Combine(Dir, "old.txt")
        ' old_1.hgm already exists, so the converter must skip it and write old_2.hgm.
        IO.File.WriteAllText(Path.Combine(Dir, "old_1.hgm"), "")
        Assert.True(model.ConvertConfigFile(source, text))
        Assert.Equal(2, BigConfig_1000.ConfigList(2).IndataValue)
        Assert.Equal(200, BigConfig_1000.ConfigList(20).IndataValue)
        Assert.Equal(6, BigConfig_1106.ConfigList(0).IndataValue)
        Assert.True(IO.File.Exists(Path.Combine(Dir, "old_2.hgm")))
    End Sub
End Class
