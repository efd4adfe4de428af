Imports System.Math
Imports Entity.WriteEntityName
Public Class BarLineLowDeck

    '输入条件----------------------------------------------------------------------
    Public InLine As BeamData.InLine
    ''' <summary>
    ''' Outer outline of the section; its bottom line and left and right web sides are the lines
    ''' that the bars are offset from and trimmed against.
    ''' </summary>
    Friend OutLine As BeamData.OutLine
    Friend OutSec As DataIO.DataOutSec
    Friend Bars As Bar.Bars
    ''' <summary>
    ''' Number of boxes. It sets the loop bounds and the sizes of the chamfer bar arrays, and it
    ''' decides which web bounds the first and the last box.
    ''' </summary>
    Friend BoxNum As Integer
    Friend Datas As BeamData.Datas
    ''' <summary>
    ''' Passed to GetSectionBar and GetOutWebSlope, so it selects which section face the bars
    ''' and the web slopes are taken for.
    ''' </summary>
    Friend ChamferID As Double

    ''' <summary>
    ''' Builds the section at station Xk: its outline and inner outline, and the bar data of Edge.
    ''' </summary>
    Public Sub New(ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide, ByVal Xk As Double)
        Me.Bars = Bars
        Me.Datas = Edge.Datas
        Me.ChamferID = Xk
        Me.OutSec = BeamData.OutSec.GetMidOutSecData(Xk, Edge)
        Me.OutLine = New BeamData.OutLine(Me.OutSec, Datas.vSection.GetBeamHeight(Xk))
        Me.OutLine.GetOutPLine()
        Me.InLine = New BeamData.InLine(Me.OutLine, Edge, Xk)
        Me.InLine.GetInPLines()
        Me.BoxNum = Me.InLine.BoxNum
    End Sub

    '输出条件----------------------------------------------------------------------
    '底部筋:
    '      2                 4
    '     ／￣–  –        –￣ ＼
    '____／__o_          _o___ ＼
    ' 0 ／   ____        ____ ＼ 1 
    '__／__                 __／　\_
    '  ／                      ／  ５ ＼
    '－ –                    – –  (3)   －
    Public ZBar0 As Bar.BarLine
    ''' <summary>
    ''' ZBar0 is the bar built from LowLowZBar and ZBar1 the bar built from LowTopZBar. Either
    ''' stays Nothing when its bar data is Nothing.
    ''' </summary>
    Public ZBar1 As Bar.BarLine
    ''' <summary>
    ''' One entry per box, indexed by box number. An entry is Nothing when the box has no
    ''' chamfer or the bar is missing.
    ''' </summary>
    Public LeftChrmferBar() As Bar.BarLine
    Public RightChrmferBar() As Bar.BarLine
    ''' <summary>
    ''' The order is ZBar0, then ZBar1, then the chamfer bars of every box. Each bar's data
    ''' comes from GetSectionBar for the same ChamferID and the same Datas.SizeData.SumL.
    ''' </summary>
    Public Overridable Sub GetZBar(ByVal HookStyle As SystemData.HookStyle)
        Dim Bar As Bar.Data
        Bar = Method.GetSectionBar(Bars.Zbar.LowLowZBar, ChamferID, Datas.SizeData.SumL)
        ZBar0 = LowLowZBarLine(Bar)

        Bar = Method.GetSectionBar(Bars.Zbar.LowTopZBar, ChamferID, Datas.SizeData.SumL)
        ZBar1 = LowTopZBarLine(Bar)

        Call GetImpostLeftCharmferBar()
    End Sub
    Public Overridable Function GetCharmferBar() As Bar.Data
        Return Method.GetSectionBar(Bars.Zbar.LowInChamferZBar, ChamferID, Datas.SizeData.SumL)
    End Function
    ''' <summary>
    ''' When this debug switch is on, it leaves without rebuilding, so both arrays keep their
    ''' previous contents.
    ''' </summary>
    Friend Sub GetImpostLeftCharmferBar()
        If Dbg.GetDebug(4) Then Exit Sub

        ' One Bar.Data object is shared by the left and right chamfer bars of every box.
        Dim Bar As Bar.Data = GetCharmferBar()

        ' With BoxNum = 3 this gives indices 0 to 2. With BoxNum = 0 the bound is -1, so the
        ' array is empty and the loop does not run.
        ReDim LeftChrmferBar(BoxNum - 1)
        For I As Integer = 0 To BoxNum - 1
            LeftChrmferBar(I) = LeftCharmferBarLine(I, Bar)
        Next
        ReDim RightChrmferBar(BoxNum - 1)
        For I As Integer = 0 To BoxNum - 1
            RightChrmferBar(I) = RightCharmferBarLine(I, Bar)
        Next
    End Sub
    '========================================================================================
    Public Overridable Function GetCharmferOutTrimLine(ByVal Bar As Bar.Data, ByVal CenterToEdge As Double) As Entity.Pline
        ' Works on a copy of the outer bottom line. The offset distance is the centre-to-edge
        ' distance minus half the diameter divided by 1000, so a CenterToEdge of 0.041 with a
        ' Diameter of 20 gives 0.031.
        Dim BaseLine As Entity.Pline = OutLine.BottomLine.Copy
        Return Entity.OffSet.OffsetAtLeft(BaseLine, CenterToEdge - Bar.Diameter / 2000.0#)
    End Function
    Public Overridable Function GetLeftCharmferBaseLine(ByVal BoxID As Integer, ByVal Bar As Bar.Data, ByVal CenterToEdge As Double) As Entity.Pline
        Dim BaseLine As Entity.Pline = InLine.LeftLowCharmferLine(BoxID).ToPline
        ' Offsets the box's left chamfer line inward to the bar centre, then lengthens it at
        ' each end by the bar's anchor lengths before it is trimmed.
        BaseLine = Entity.OffSet.OffsetAtRight(BaseLine, CenterToEdge)
        BaseLine = BaseLine.Extend(Bar.StartAnchorLength, Bar.EndAnchorLength)
        Return BaseLine
    End Function
    Public Overridable Function GetRightCharmferBaseLine(ByVal BoxID As Integer, ByVal Bar As Bar.Data, ByVal CenterToEdge As Double) As Entity.Pline
        Dim BaseLine As Entity.Pline = InLine.RightLowCharmferLine(BoxID).ToPline
        BaseLine = Entity.OffSet.OffsetAtLeft(BaseLine, CenterToEdge)
        BaseLine = BaseLine.Extend(Bar.StartAnchorLength, Bar.EndAnchorLength)
        Return BaseLine
    End Function
    ''' <summary>
    ''' Overridable constant. The left chamfer bars have both hooks down and the right chamfer
    ''' bars have neither, unless a subclass overrides these.
    ''' </summary>
    Public Overridable ReadOnly Property LeftCharmferHookDown() As Boolean
        Get
            Dim s As Boolean = True
            Return s
        End Get
    End Property
    Public Overridable ReadOnly Property RightCharmferHookDown() As Boolean
        Get
            Dim s As Boolean = False
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Box 0 is bounded by the outer left web. Any other box is bounded by the right web of the
    ''' box before it, so box 2 uses BoxRightWebSide(1).
    ''' </summary>
    Private Function LeftNoCharmferOutTrimLine(ByVal BoxID As Integer, ByVal Bar As Bar.Data, ByVal CenterToEdge As Double) As Entity.Pline
        Dim TopLine As Entity.Pline
        If BoxID = 0 Then
            TopLine = OutLine.LeftWebSide.ToPline
        Else
            TopLine = InLine.BoxRightWebSide(BoxID - 1).ToPline
        End If

        Return Entity.OffSet.OffsetAtRight(TopLine, CenterToEdge - Bar.Diameter / 2000.0#)
    End Function

    ''' <summary>
    ''' The last box (BoxID = BoxNum - 1) is bounded by the outer right web. Any other box is
    ''' bounded by the left web of the next box.
    ''' </summary>
    Private Function RightNoCharmferOutTrimLine(ByVal BoxID As Integer, ByVal Bar As Bar.Data, ByVal CenterToEdge As Double) As Entity.Pline
        Dim TopLine As Entity.Pline
        If BoxID = BoxNum - 1 Then
            TopLine = OutLine.RightWebSide.ToPline
        Else
            TopLine = InLine.BoxLeftWebSide(BoxID + 1).ToPline
        End If
        Return Entity.OffSet.OffsetAtLeft(TopLine, CenterToEdge - Bar.Diameter / 2000.0#)
    End Function
    '========================================================================================
    ''' <summary>
    ''' 生成钢筋及偏审线
    ''' </summary>
    ''' <param name="Bar"></param>
    Private Function LowTopZBarLine(ByVal Bar As Bar.Data) As Bar.BarLine
        ' When the debug switch is on, Exit Function returns Nothing, so ZBar1 stays unset.
        If Dbg.GetDebug(8) Then Exit Function
        '------------------------------------------------------------------
        If Bar Is Nothing Then Return Nothing

        Dim BaseLine As New Entity.Pline
        ' Takes Pt2 of the left and then the right low chamfer line of each box, in box order.
        ' This gives two points per box, for example six points for three boxes, which join
        ' into one polyline along the box bottoms.
        For I As Integer = 0 To BoxNum - 1
            Dim LeftLine As Entity.Line = InLine.LeftLowCharmferLine(I)
            Dim RightLine As Entity.Line = InLine.RightLowCharmferLine(I)
            Dim Pt As New Entity.Point
            Pt.Pt = LeftLine.Pt2.Clone
            BaseLine.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt = RightLine.Pt2.Clone
            BaseLine.Pts.Add(Pt)
        Next
        Dim Slope() As Double = BeamData.OutSec.GetOutWebSlope(ChamferID, Datas.OutSec)
        ' A web slope with an absolute value above 0.01 gets a 45-degree hook at that end. A
        ' slope of 0.005 leaves the hook angle the bar data already had. This must be set
        ' before GetDetail reads the bar.
        If Abs(Slope(0)) > 0.01 Then
            Bar.StartHookAngle = 45
        End If
        If Abs(Slope(1)) > 0.01 Then
            Bar.EndHookAngle = 45
        End If
        '------------------------------------------------------------------------------------
        '添加偏审线
        Dim CenterToEdge As Double = Bars.BarSet.BeamNetCover + Bar.OutDiameter / 2000.0#
        BaseLine = Entity.OffSet.OffsetAtRight(BaseLine, CenterToEdge)

        ' Lengthening both ends by 10 lets the polyline reach past the offset webs so the
        ' trims below can cut it.
        BaseLine = BaseLine.Extend(10, 10)

        Dim TopLine As Entity.Pline = Entity.OffSet.OffsetAtRight(OutLine.LeftWebSide.ToPline, CenterToEdge)
        Dim TopLine1 As Entity.Pline = Entity.OffSet.OffsetAtLeft(OutLine.RightWebSide.ToPline, CenterToEdge)
        ' The web lines are lengthened by 100 so that they still cross the base line after it
        ' has been offset and extended.
        TopLine = TopLine.Extend(100, 100)
        TopLine1 = TopLine1.Extend(100, 100)

        BaseLine = Entity.GetTrim.TrimLeft(BaseLine, TopLine)
        BaseLine = Entity.GetTrim.TrimRight(BaseLine, TopLine1)

        ' Both hooks of this bar are set to point down.
        Dim BarLine As Bar.BarLine = GetDetail(Bar, BaseLine, True, True, Datas.MySys.ScaleK)

        Return BarLine
    End Function
    Private Function LowLowZBarLine(ByVal Bar As Bar.Data) As Bar.BarLine
        If Bar Is Nothing Then Return Nothing
        ' The average bottom deck thickness drives the curve shape that SpecialZbarLine builds
        ' for this bar.
        Dim AvThickness As Double = DataIO.DataLowDeck.GetAverageBottomDeckThickness(Datas.LowDeck.Datas)

        Dim C As Shape.Curve = SpecialZbarLine.LowLowZBarLine(
                Bar, OutLine, AvThickness)

        Dim BaseLine As Entity.Pline = C.GetPLine(0.1)

        ' Unlike ZBar1, this bar has both hooks up, and its hook angles are not adjusted for
        ' the web slope.
        Dim BarLine As Bar.BarLine = GetDetail(Bar, BaseLine, False,
                           False, Datas.MySys.ScaleK)
        Return BarLine
    End Function
    ''' <summary>
    ''' Default indexed property, so an instance can be indexed directly by box number. Box 0
    ''' uses the side chamfer size and every other box uses the middle size.
    ''' </summary>
    Default Public Overridable ReadOnly Property CharmferDX(ByVal BoxID As Integer) As Double
        Get
            If BoxID = 0 Then
                Return InLine.LowSec.SideDX
            Else
                Return InLine.LowSec.MidDX
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property CharmferDY(ByVal BoxID As Integer) As Double
        Get
            If BoxID = 0 Then
                Return InLine.LowSec.SideDY
            Else
                Return InLine.LowSec.MidDY
            End If

        End Get
    End Property
    Private Function LeftCharmferBarLine(ByVal BoxID As Integer, ByVal Bar As Bar.Data) As Bar.BarLine
        If Dbg.GetDebug(12) Then Exit Function

        Dim BaseLine As Entity.Pline
        Dim LeftOutTrimLine As Entity.Pline, RightOutTrimLine As Entity.Pline
        Dim CenterToEdge As Double
        '----------------------------------------------------------------------
        Dim DX As Double = CharmferDX(BoxID)
        Dim DY As Double = CharmferDY(BoxID)
        ' A box whose chamfer DX and DY are both below 0.001 counts as having no chamfer and
        ' gets no bar.
        If Bar Is Nothing Or (DX < 0.001 And DY < 0.001) Then Return Nothing

        CenterToEdge = Bars.BarSet.BeamNetCover + Bar.OutDiameter / 2000.0#
        LeftOutTrimLine = GetCharmferOutTrimLine(Bar, CenterToEdge)
        RightOutTrimLine = LeftNoCharmferOutTrimLine(BoxID, Bar, CenterToEdge)
        BaseLine = GetLeftCharmferBaseLine(BoxID, Bar, CenterToEdge)
        ' The end toward the web is cut at the web offset line, and the other end is cut at
        ' the offset bottom line.
        BaseLine = Entity.GetTrim.TrimLeft(BaseLine, RightOutTrimLine)
        BaseLine = Entity.GetTrim.TrimRight(BaseLine, LeftOutTrimLine)

        '创建配筋线
        Dim BarLine As Bar.BarLine = GetDetail(Bar, BaseLine,
                        LeftCharmferHookDown, LeftCharmferHookDown, Datas.MySys.ScaleK)
        Return BarLine
    End Function

    Private Function RightCharmferBarLine(ByVal BoxID As Integer, ByVal Bar As Bar.Data) As Bar.BarLine
        If Dbg.GetDebug(16) Then Exit Function

        Dim BaseLine As Entity.Pline
        Dim LeftOutTrimLine As Entity.Pline, RightOutTrimLine As Entity.Pline
        Dim CenterToEdge As Double
        '----------------------------------------------------------------------
        Dim DX As Double, DY As Double
        ' The box number is compared with the last box (BoxNum - 1) here, whereas CharmferDX and
        ' CharmferDY test for BoxID = 0.
        If BoxID = BoxNum - 1 Then
            DX = InLine.LowSec.SideDX
            DY = InLine.LowSec.SideDY
        Else
            DX = InLine.LowSec.MidDX
            DY = InLine.LowSec.MidDY
        End If

        If Bar Is Nothing Or (DX < 0.001 And DY < 0.001) Then Return Nothing

        CenterToEdge = Bars.BarSet.BeamNetCover + Bar.OutDiameter / 2000.0#
        LeftOutTrimLine = GetCharmferOutTrimLine(Bar, CenterToEdge)
        RightOutTrimLine = RightNoCharmferOutTrimLine(BoxID, Bar, CenterToEdge)
        BaseLine = GetRightCharmferBaseLine(BoxID, Bar, CenterToEdge)
        BaseLine = Entity.GetTrim.TrimLeft(BaseLine, RightOutTrimLine)
        BaseLine = Entity.GetTrim.TrimRight(BaseLine, LeftOutTrimLine)

        '创建配筋线
        Dim BarLine As Bar.BarLine = GetDetail(Bar, BaseLine,
                        RightCharmferHookDown, RightCharmferHookDown, Datas.MySys.ScaleK)
        Return BarLine
    End Function

    ''' <summary>
    ''' Shared helper used by every bar in this class. It turns the trimmed polyline into a
    ''' curve, sets the hook directions and scale on a new BarLine, takes the hook style from
    ''' the bar set, and stores the computed detail on the BarLine.
    ''' </summary>
    Public Shared Function GetDetail(ByVal Bar As Bar.Data,
     ByVal BaseLine As Entity.Pline,
     ByVal StartHookDown As Boolean,
     ByVal EndHookDown As Boolean, ByVal ScaleK As Double) As Bar.BarLine
        Dim BarLine As New Bar.BarLine(Bar)
        Dim Line As Shape.Curve = Shape.Curve.GetPLinePoint(BaseLine)
        BarLine.StartHookDown = StartHookDown
        BarLine.EndHookDown = EndHookDown
        BarLine.ScaleK = ScaleK

        BarLine.HookStyle = Bar.BarSet.DrawingHook

        ' The hook flags, the scale and the hook style are all assigned before this call, so
        ' the detail is computed with them.
        Dim Detail As Entity.Pline = BarLine.GetDetail(Line)
        BarLine.DetailLine = Detail

        Return BarLine
    End Function

End Class
