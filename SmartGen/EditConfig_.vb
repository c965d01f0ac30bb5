Namespace Global.UserControl
    ''' <summary>
    ''' One numeric setting: its caption, a number box with CNumPoint decimals, the unit, a track bar
    ''' from CTrackMin to CTrackMax, the range text and, when CViewStyle = CView, the CView text.
    ''' CValue is the stored integer and the box shows CValue / CNTScale (100 with CNTScale 10 shows
    ''' 10.0). CValueChange is raised whenever CValue is set, the same value again included.
    ''' </summary>
    Public Class EditConfig_
        Inherits System.Windows.Forms.UserControl
        ''' <summary>
        ''' Only CView makes LblView visible, through the CViewStyle setter.
        ''' </summary>
        Public Enum CVType
            None
            CView
        End Enum
        ''' <summary>
        ''' The CValue setter raises this event, and that setter also runs when the user edits the
        ''' box or drags the track. A handler that sets CValue raises the event again.
        ''' </summary>
        Public Event CValueChange As EventHandler

        ''' <summary>
        ''' All parts sit at fixed positions in one 700 by 29 row. The box starts where the
        ''' 210-pixel caption ends.
        ''' </summary>
        Private ReadOnly LblName As New Label With {.AutoSize = False, .Left = 0, .Top = 5, .Width = 210, .Height = 18}
        ''' <summary>
        ''' This is the default upper limit for the box, and CNumMax replaces it. Show_ clamps the
        ''' displayed value to Minimum..Maximum.
        ''' </summary>
        Private ReadOnly Num As New NumericUpDown With {.Left = 210, .Top = 2, .Width = 80, .Maximum = 65535}
        Private ReadOnly LblUnit As New Label With {.AutoSize = True, .Left = 292, .Top = 5}
        Private ReadOnly Track As New TrackBar With {.Left = 330, .Top = 0, .Width = 150, .AutoSize = False, .Height = 26, .TickStyle = TickStyle.None}
        Private ReadOnly LblRange As New Label With {.AutoSize = True, .Left = 485, .Top = 5}
        Private ReadOnly LblView As New Label With {.AutoSize = True, .Left = 580, .Top = 5}
        ''' <summary>
        ''' The setter keeps the scale at 1 or more, so the division in Show_ never divides by zero.
        ''' </summary>
        Private _CNTScale As Long = 1
        Private _CValue As Long
        Private _CViewStyle As CVType
        ''' <summary>
        ''' These fields hold the offset already applied, so each setter moves the controls only by
        ''' the difference from it.
        ''' </summary>
        Private _CNumRightMove As Long
        Private _CRangeRightMove As Long
        ''' <summary>
        ''' Show_ sets this flag while it writes the box and the track. Without it, their
        ''' ValueChanged handlers would write the clamped display value back into CValue and raise
        ''' CValueChange again.
        ''' </summary>
        Private Busy As Boolean

        Public Sub New()
            Size = New Size(700, 29)
            Controls.AddRange(New Control() {LblName, Num, LblUnit, Track, LblRange, LblView})
            ' The box value times the scale becomes the stored integer. For example, 10.5 with
            ' CNTScale 10 gives 105.
            AddHandler Num.ValueChanged, Sub() If Not Busy Then CValue = CLng(Num.Value * _CNTScale)
            ' The track works in stored units, not in the scaled units of the box, so CTrackMin
            ' and CTrackMax are given unscaled.
            AddHandler Track.ValueChanged, Sub() If Not Busy Then CValue = Track.Value
            ' The range label sizes itself to its text, so the view label is moved to stay 4
            ' pixels right of it whenever its width or position changes.
            AddHandler LblRange.SizeChanged, Sub() LblView.Left = LblRange.Right + 4
            AddHandler LblRange.LocationChanged, Sub() LblView.Left = LblRange.Right + 4
        End Sub

        Public Property CName As String
            Get
                Return LblName.Text
            End Get
            Set(ByVal value As String)
                LblName.Text = value
            End Set
        End Property
        Public Property CNTScale As Long
            Get
                Return _CNTScale
            End Get
            Set(ByVal value As Long)
                ' A scale of 0 or below is stored as 1. Show_ then redraws the box with the new
                ' divisor.
                _CNTScale = Math.Max(value, 1)
                Show_()
            End Set
        End Property
        Public Property CNumIncrement As Double
            Get
                Return Num.Increment
            End Get
            Set(ByVal value As Double)
                Num.Increment = value
            End Set
        End Property
        Public Property CNumMax As Double
            Get
                Return Num.Maximum
            End Get
            Set(ByVal value As Double)
                Num.Maximum = value
            End Set
        End Property
        Public Property CNumMin As Double
            Get
                Return Num.Minimum
            End Get
            Set(ByVal value As Double)
                Num.Minimum = value
            End Set
        End Property
        Public Property CNumPoint As Integer
            Get
                Return Num.DecimalPlaces
            End Get
            Set(ByVal value As Integer)
                Num.DecimalPlaces = value
            End Set
        End Property
        Public Property CNumRightMove As Long
            Get
                Return _CNumRightMove
            End Get
            Set(ByVal value As Long)
                ' The unit label moves together with the box. Setting 20 and then 30 moves both
                ' right by 20 and then by 10.
                Num.Left += value - _CNumRightMove
                LblUnit.Left += value - _CNumRightMove
                _CNumRightMove = value
            End Set
        End Property
        Public Property CRange As String
            Get
                Return LblRange.Text
            End Get
            Set(ByVal value As String)
                LblRange.Text = value
            End Set
        End Property
        Public Property CRangeRightMove As Long
            Get
                Return _CRangeRightMove
            End Get
            Set(ByVal value As Long)
                ' Only the range label is moved here. LblView follows it through the
                ' LocationChanged handler.
                LblRange.Left += value - _CRangeRightMove
                _CRangeRightMove = value
            End Set
        End Property
        Public Property CTrackMax As Integer
            Get
                Return Track.Maximum
            End Get
            Set(ByVal value As Integer)
                Track.Maximum = value
            End Set
        End Property
        Public Property CTrackMin As Integer
            Get
                Return Track.Minimum
            End Get
            Set(ByVal value As Integer)
                Track.Minimum = value
            End Set
        End Property
        Public Property CUnit As String
            Get
                Return LblUnit.Text
            End Get
            Set(ByVal value As String)
                LblUnit.Text = value
            End Set
        End Property
        Public Property CView As String
            Get
                Return LblView.Text
            End Get
            Set(ByVal value As String)
                LblView.Text = value
            End Set
        End Property
        Public Property CViewStyle As CVType
            Get
                Return _CViewStyle
            End Get
            Set(ByVal value As CVType)
                _CViewStyle = value
                ' With CVType.None, the view label stays hidden whatever CView holds.
                LblView.Visible = (value = CVType.CView)
            End Set
        End Property
        Public Property CValue As Long
            Get
                Return _CValue
            End Get
            Set(ByVal value As Long)
                ' There is no range check. CValue is stored as given, even outside both controls'
                ' ranges, and only what is displayed is clamped.
                _CValue = value
                ' The box and the track are updated before the event, so handlers already see the
                ' new display.
                Show_()
                RaiseEvent CValueChange(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Shows CValue in the box and on the track bar, each kept within its own range.</summary>
        Private Sub Show_()
            Busy = True
            ' For example, CValue 1234 with CNTScale 10 shows 123.4. If CNumMax is 100, the box
            ' shows 100 while CValue stays 1234.
            Num.Value = Math.Min(Math.Max(CDec(_CValue) / _CNTScale, Num.Minimum), Num.Maximum)
            ' The raw value is clamped to the track range. The same 1234 on a 0 to 1000 track
            ' shows 1000.
            Track.Value = Math.Min(Math.Max(_CValue, Track.Minimum), Track.Maximum)
            Busy = False
        End Sub
    End Class
End Namespace
