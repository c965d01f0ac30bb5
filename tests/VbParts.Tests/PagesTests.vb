Imports System.IO
Imports SmartGen
Imports HGM6120TD
Imports HGM6120TD.Define_6100N_4G
''' <summary>The pages of the tree: each node's page, the languages, the pressure and start condition 2 pages.</summary>
<Collection("link")>
Public Class PagesTests
    ''' <summary>
    ''' Flattens a node collection depth first, with each node followed by all of its descendants,
    ''' so the tests can search and visit every node however deeply it is nested.
    ''' </summary>
    Private Shared Function Nodes(ByVal c As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return c.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function
    ''' <summary>
    ''' Collects the IndataValue of every config entry across the eight blocks in a fixed order, so
    ''' that two snapshots line up index by index and can be compared.
    ''' </summary>
    Private Shared Function Words() As UInt16()
        Return {BigConfig_1000, BigConfig_1106, BigConfig_2000, BigConfig_2100, BigConfig_2500, BigConfig_GSM_2600, BigConfig_2792, BigConfig_3000}.SelectMany(Function(b) b.ConfigList.Select(Function(c) c.IndataValue)).ToArray
    End Function
    ''' <summary>
    ''' Loads a fresh tree into a throwaway TreeView and fires the select handler for the node whose
    ''' Name equals Key, then returns whatever Common.fr holds as the opened page; First throws if
    ''' no node has that name.
    ''' </summary>
    Private Shared Function Open(ByVal Model As Common, ByVal Key As String) As Form
        Dim tv As New TreeView
        Model.LoadTree(tv)
        Model.TreeViewEvents(New TreeViewEventArgs(Nodes(tv.Nodes).First(Function(n) n.Name = Key)))
        Return Common.fr
    End Function

    <Fact>
    Public Sub EveryNode_OpensItsPageUnderTheHeaderAndWritesAnEditedValue()
        Common.Language = Common._Language.C
        Dim model = NewModel("HGM6120TD")
        Common.Frm_MDI.Show()
        Dim tv As New TreeView
        model.LoadTree(tv)
        ' Thirty counts nodes at every depth, not only the roots.
        Assert.Equal(30, Nodes(tv.Nodes).Count)
        For Each node In Nodes(tv.Nodes)
            model.TreeViewEvents(New TreeViewEventArgs(node))
            Assert.Equal(node.Text, Common.TopLable.Text)
            Assert.Same(Common.Frm_MDI, Common.fr.MdiParent)
            ' Searches the page's controls only three levels deep, so an EditConfig_ nested deeper
            ' is not found.
            Dim edit = Common.fr.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(x.Controls.Cast(Of Control))))).OfType(Of UserControl.EditConfig_).FirstOrDefault
            ' The before and after snapshots are compared only for this page type, with Close
            ' being the step expected to write the edit back.
            If TypeOf Common.fr Is Page_6100N_4G AndAlso edit IsNot Nothing Then
                Dim before = Words()
                edit.CValue += 1
                Common.fr.Close()
                Dim after = Words()
                ' Exactly one word across all blocks may differ, so a single +1 edit must touch
                ' one stored word and nothing else.
                Assert.Single(Enumerable.Range(0, after.Length).Where(Function(i) after(i) <> before(i)))
            End If
        Next
    End Sub

    <Fact>
    Public Sub Languages_NameTheTreeAndThePages()
        Dim model = NewModel("HGM6120TD")
        Common.Frm_MDI.Show()
        ' Each tuple holds a language, the expected text of the first tree node, and a label
        ' expected on the Gens page.
        For Each l In {(Common._Language.E, "Module", "Poles"), (Common._Language.TW, "模塊配置", "發電機極數"), (Common._Language.C, "模块配置", "发电机极数")}
            Common.Language = l.Item1
            Dim tv As New TreeView
            model.LoadTree(tv)
            Assert.Equal(l.Item2, tv.Nodes(0).Text)
            Dim page = Open(model, "Gens")
            ' The label is looked for among the children of the first child of the page's first
            ' control.
            Assert.Contains(l.Item3, page.Controls(0).Controls(0).Controls.Cast(Of Control).Select(Function(c) c.Text))
            page.Close()
        Next
    End Sub

    <Fact>
    Public Sub PressurePage_ShowsEnablesAndCopiesPresetCurves()
        Common.Language = Common._Language.C
        Dim model = NewModel("HGM6120TD")
        Common.Frm_MDI.Show()
        ' Setting word 82 of block 1000 before opening should make the page preselect index 1 in
        ' ComboBox1.
        BigConfig_1000.ConfigList(82).IndataValue = 1
        Dim page As Frm_PressureSensor = Open(model, "PressureSensor")
        Assert.Equal(1, page.ComboBox1.SelectedIndex)
        page.EditConfig_1.CValue = 80
        ' 80 kPa is shown with its psi and bar conversions; for example, 80 kPa is 0.80 bar.
        Assert.Equal("80kPa(11.60psi,0.80bar)", page.EditConfig_1.CView)
        page.ComboBox3.SelectedIndex = 1
        Assert.False(page.EditConfig_1.Enabled)
        Assert.True(page.EditConfig_5.Enabled)
        page.CheckBox3.Checked = False
        Assert.False(page.Panel4.Enabled)
        page.ComboBox1.SelectedIndex = 3
        Using d As New Dialogs
            page.Button1.PerformClick()
            Assert.Equal(1, page.ComboBox1.SelectedIndex)
        End Using
        Assert.Equal(2400, BigConfig_1106.ConfigList(16).IndataValue)
        Dim curve As String = Path.GetTempFileName
        ' Writes eight lines of the form "i,i*100", for example "8,800"; after import, words 23
        ' and 31 of block 1106 are expected to hold 80 and 800.
        File.WriteAllLines(curve, Enumerable.Range(1, 8).Select(Function(i) i & "," & i * 100))
        Using d As New Dialogs With {.Input = curve}
            page.Button2.PerformClick()
        End Using
        Assert.Equal(80, BigConfig_1106.ConfigList(23).IndataValue)
        Assert.Equal(800, BigConfig_1106.ConfigList(31).IndataValue)
        ' Index 4 is chosen just before Close, and the asserts that follow expect Close to write
        ' word 16 of block 1106 and word 95 of block 2000.
        page.ComboBox1.SelectedIndex = 4
        page.Close()
        Assert.Equal(100, BigConfig_1106.ConfigList(16).IndataValue)
        Assert.Equal(1, BigConfig_2000.ConfigList(95).IndataValue)
    End Sub

    <Fact>
    Public Sub StartCondition2Page_ReadsAndWritesItsWords()
        Dim model = NewModel("HGM6120TD")
        Common.Frm_MDI.Show()
        ' Word 65 of block 2000 feeds EditConfig_1 on open, while EditConfig_4 is expected back in
        ' word 73 after Close.
        BigConfig_2000.ConfigList(65).IndataValue = 33
        Dim page As Frm_StartDetail_4020T = Open(model, "Auto Start2")
        Assert.Equal(33, page.EditConfig_1.CValue)
        page.EditConfig_4.CValue = 20
        page.Close()
        Assert.Equal(20, BigConfig_2000.ConfigList(73).IndataValue)
    End Sub
End Class
