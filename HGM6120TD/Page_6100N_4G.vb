Imports SmartGen.Common
''' <summary>
''' A page of the tree built from its registers, in the pattern of Frm_PressureSensor: Load fills the
''' lists, sets the texts of the language and reads the values; re-enabling reads (ReadValueFlag) or
''' writes them; closing writes them. A register is named by its member of a Config_ enum: the block is
''' the enum's, the word its value, the simplified Chinese text its name. Numbers are EditConfig_ rows,
''' choices ComboBox rows, 0/1 CheckBox rows, text kept two characters a word (low byte first) TextBox rows.
''' </summary>
Public Class Page_6100N_4G
    Inherits Form
    ''' <summary>
    ''' Rows stack top to bottom in the order they are added, one per line.
    ''' </summary>
    Friend ReadOnly Panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
    ''' <summary>
    ''' Linguister, ReadValue and WriteValue walk this list in the order the rows were registered.
    ''' </summary>
    Private ReadOnly Rows As New List(Of Row)

    ''' <summary>
    ''' Item is Nothing only for headings. Lists is set only by Pick, and Caption only for captioned
    ''' rows. Words is above 1 only for TextRow.
    ''' </summary>
    Private Class Row
        Public Item As [Enum]
        Public Words As Integer
        Public Texts() As String
        Public Lists()() As String
        Public Caption As Label
        Public Control As Control
    End Class

    ''' <summary>
    ''' Rows must exist before Load fires, because Page_Load fills the combos and reads the values
    ''' once. Closing the page writes the values back.
    ''' </summary>
    Public Sub New()
        Controls.Add(Panel)
        AddHandler Load, AddressOf Page_Load
        AddHandler EnabledChanged, AddressOf Page_EnabledChanged
        AddHandler FormClosed, Sub() WriteValue()
    End Sub

    ''' <summary>The block of the program that holds the registers of a Config_ enum.</summary>
    Public Shared Function Block(ByVal t As Type) As BigConfig
        ' Dispatch is by type name only. Any other enum type, Config_ or not, falls to the GSM
        ' block.
        Select Case t.Name
            Case "Config_1000" : Return BigConfig_1000
            Case "Config_1106" : Return BigConfig_1106
            Case "Config_2000" : Return BigConfig_2000
            Case "Config_2100" : Return BigConfig_2100
            Case "Config_2500" : Return BigConfig_2500
            Case "Config_2792" : Return BigConfig_2792
            Case "Config_3000" : Return BigConfig_3000
            Case Else : Return BigConfig_GSM_2600
        End Select
    End Function
    Protected Shared Function Word(ByVal Item As [Enum], Optional ByVal Offset As Integer = 0) As Config
        ' The enum value is the index into the block's list. A member with value 5 and Offset 2
        ' reaches entry 7.
        Return Block(Item.GetType).ConfigList(Convert.ToInt32(Item) + Offset)
    End Function

    Private Function Add(ByVal Item As [Enum], ByVal C As String, ByVal TW As String, ByVal E As String, ByVal Control As Control, Optional ByVal Caption As Boolean = True) As Row
        ' When C is Nothing, the simplified Chinese text is the enum member's name.
        Dim r As New Row With {.Item = Item, .Texts = {If(C, [Enum].GetName(Item.GetType, Item)), TW, E}, .Control = Control, .Words = 1}
        ' Pick and TextRow get a 220-wide label beside the control. Num, Check and Heading have no
        ' label and show their text inside the control.
        If Caption Then
            r.Caption = New Label With {.Width = 220, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft}
            Dim line As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .Margin = New Padding(0)}
            line.Controls.Add(r.Caption)
            line.Controls.Add(Control)
            Panel.Controls.Add(line)
        Else
            Panel.Controls.Add(Control)
        End If
        Rows.Add(r)
        Return r
    End Function

    ''' <summary>A number: Min-Max as shown, stored times Scale.</summary>
    Protected Function Num(ByVal Item As [Enum], ByVal TW As String, ByVal E As String, ByVal Min As Double, ByVal Max As Double, Optional ByVal Unit As String = "", Optional ByVal Scale As Integer = 1, Optional ByVal C As String = Nothing) As UserControl.EditConfig_
        ' Scale sets the decimal places. With Scale 10, Min 0 and Max 99.9, the step is 0.1, one
        ' decimal place is shown, the range reads "(0-99.9)", and the stored words run 0-999.
        Dim ec As New UserControl.EditConfig_ With {.CNTScale = Scale, .CNumPoint = If(Scale = 1, 0, CInt(Math.Log10(Scale))), .CNumIncrement = 1 / Scale, .CNumMax = Max, .CNumMin = Min,
            .CTrackMin = Min * Scale, .CTrackMax = Max * Scale, .CUnit = Unit, .CRange = "(" & Min & "-" & Max & ")" & Unit, .CViewStyle = UserControl.EditConfig_.CVType.None}
        Add(Item, C, TW, E, ec, False)
        Return ec
    End Function
    ''' <summary>A choice from the list of the language; the word holds its index.</summary>
    Protected Function Pick(ByVal Item As [Enum], ByVal TW As String, ByVal E As String, ByVal ListC() As String, ByVal ListTW() As String, ByVal ListE() As String, Optional ByVal C As String = Nothing) As ComboBox
        Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 220}
        ' The lists are kept here and added to the combo in Page_Load, in the three languages'
        ' order.
        Add(Item, C, TW, E, cb).Lists = {ListC, ListTW, ListE}
        Return cb
    End Function
    ''' <summary>A 0/1 word.</summary>
    Protected Function Check(ByVal Item As [Enum], ByVal TW As String, ByVal E As String, Optional ByVal C As String = Nothing) As CheckBox
        Dim ck As New CheckBox With {.Width = 440}
        Add(Item, C, TW, E, ck, False)
        Return ck
    End Function
    ''' <summary>Text of Words words from Item on, two characters a word, low byte first.</summary>
    Protected Function TextRow(ByVal Item As [Enum], ByVal Words As Integer, ByVal C As String, ByVal TW As String, ByVal E As String) As TextBox
        ' One character per byte, so Words words hold Words*2 characters.
        Dim tb As New TextBox With {.Width = 220, .MaxLength = Words * 2}
        Add(Item, C, TW, E, tb).Words = Words
        Return tb
    End Function
    ''' <summary>A heading between rows.</summary>
    Protected Sub Heading(ByVal C As String, ByVal TW As String, ByVal E As String)
        ' With no Item, ReadValue and WriteValue skip this row; only Linguister touches it.
        Add(Nothing, C, TW, E, New Label With {.Width = 440, .Height = 22, .ForeColor = Color.Blue, .TextAlign = ContentAlignment.BottomLeft}, False)
    End Sub

    Public Shared Function Lang(ByVal Texts() As String) As String
        Return Txt(Texts(0), Texts(1), Texts(2))
    End Function

    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' The combos are filled before ReadValue, because with no items every SelectedIndex would
        ' be set to -1.
        For Each r As Row In Rows.Where(Function(x) x.Lists IsNot Nothing)
            AddComboItem(r.Control, r.Lists(0), r.Lists(1), r.Lists(2))
        Next
        Linguister()
        ReadValue()
    End Sub
    Private Sub Page_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only re-enabling acts. SaveFile clears ReadValueFlag and toggles Enabled, so the page
        ' writes its values before the groups are saved. LoadFile sets the flag and toggles, so
        ' the page reads the values just loaded.
        If Me.Enabled Then
            If ReadValueFlag Then
                ReadValue()
            Else
                WriteValue()
            End If
        End If
    End Sub

    Protected Overridable Sub Linguister()
        For Each r As Row In Rows
            Dim t As String = Lang(r.Texts)
            If r.Caption IsNot Nothing Then
                r.Caption.Text = t
            ElseIf TypeOf r.Control Is UserControl.EditConfig_ Then
                CType(r.Control, UserControl.EditConfig_).CName = t
            Else
                r.Control.Text = t
            End If
        Next
    End Sub

    Protected Overridable Sub ReadValue()
        Try
            For Each r As Row In Rows.Where(Function(x) x.Item IsNot Nothing)
                Dim v As UInt16 = Word(r.Item).IndataValue
                Select Case True
                    Case TypeOf r.Control Is UserControl.EditConfig_ : CType(r.Control, UserControl.EditConfig_).CValue = v
                    ' A stored index past the list leaves the combo with no selection.
                    Case TypeOf r.Control Is ComboBox : CType(r.Control, ComboBox).SelectedIndex = If(v < CType(r.Control, ComboBox).Items.Count, v, -1)
                    ' Any value other than 1 shows as unchecked.
                    Case TypeOf r.Control Is CheckBox : CType(r.Control, CheckBox).Checked = (v = 1)
                    Case Else
                        Dim s As New System.Text.StringBuilder
                        For i As Integer = 0 To r.Words - 1
                            Dim w As UInt16 = Word(r.Item, i).IndataValue
                            ' The low byte comes first, so the word &H4241 gives "AB". Trailing
                            ' NULs are trimmed below.
                            s.Append(ChrW(w And &HFF)).Append(ChrW(w >> 8))
                        Next
                        r.Control.Text = s.ToString.TrimEnd(ChrW(0))
                End Select
            Next
        Catch exp As Exception
            ' A failure stops the loop, and rows before the failing one keep their new contents.
            MsgBox(Me.Text & " - ReadValue() Error!", MsgBoxStyle.Information, "提示")
        End Try
    End Sub

    Protected Overridable Sub WriteValue()
        Try
            For Each r As Row In Rows.Where(Function(x) x.Item IsNot Nothing)
                Select Case True
                    Case TypeOf r.Control Is UserControl.EditConfig_ : Word(r.Item).IndataValue = CType(r.Control, UserControl.EditConfig_).CValue
                    Case TypeOf r.Control Is ComboBox
                        ' With no selection, the stored word is left as it was.
                        If CType(r.Control, ComboBox).SelectedIndex >= 0 Then Word(r.Item).IndataValue = CType(r.Control, ComboBox).SelectedIndex
                    Case TypeOf r.Control Is CheckBox : Word(r.Item).IndataValue = IIf(CType(r.Control, CheckBox).Checked, 1, 0)
                    Case Else
                        ' Code page 28591 maps each character to one byte, and characters above
                        ' U+00FF are replaced. Padding guarantees Words*2 bytes, so "AB" in two
                        ' words gives bytes 41 42 00 00, which become the words &H4241 and 0.
                        Dim b() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(r.Control.Text.PadRight(r.Words * 2, ChrW(0)))
                        For i As Integer = 0 To r.Words - 1
                            Word(r.Item, i).IndataValue = b(i * 2) Or (CInt(b(i * 2 + 1)) << 8)
                        Next
                End Select
            Next
        Catch exp As Exception
            ' Registers written before the failing row keep their new values.
            MsgBox(Me.Text & " - WriteValue() Error!", MsgBoxStyle.Information, "提示")
        End Try
    End Sub
End Class
