Imports Bar
Imports Entity
Imports BeamSectionBar.BeamSec

Partial Public Class XSpaceTopDeckLow
    Inherits XSpaceLowDeckTop

    '左支间1
    Public LeftArmSpace0 As List(Of SpreadData)
    '右支间1
    Public RightArmSpace0 As List(Of SpreadData)
    '*****左支座空隔
    Public LeftArmSpace As List(Of SpreadData)
    '*****支座空隔
    Public RightArmSpace As List(Of SpreadData)

    Public Sub New(ByVal BasePt As BasePt, ByVal MySys As SystemData.Datas)
        MyBase.New(BasePt, MySys)
    End Sub

    ''' <summary>
    ''' GetCenterSpaces is what creates LeftArmSpace and RightArmSpace, and GetDonut reads them at
    ''' index 0. Because of that, GetSpaces must run before GetDonut.
    ''' </summary>
    Public Overrides Sub GetSpaces()
        '左右支间
        GetMidSpace()
        '获取跨中的空隔
        GetCenterSpaces()
    End Sub
    ''' <summary>
    ''' Both steps use the same SpreadX0 positions. GetLeftArmDonut needs LeftArmSpace and
    ''' RightArmSpace to each hold at least one entry.
    ''' </summary>
    Public Overrides Sub GetDonut(ByVal SpreadX0() As Double)
        '支间1
        GetMiddle(SpreadX0)
        '支座的空隔
        GetLeftArmDonut(SpreadX0)
    End Sub
    Public Overrides ReadOnly Property DeckXbar As Bar.Data
        Get
            ' Picks, from the TopLowX bar set, the bar data that applies at this section's X0,
            ' read against the edge data.
            Dim b = Bar.Data.GetSectionBarI(BasePt.Edge.Datas, Bars.XBar.TopLowX, BasePt.X0)
            Return b
        End Get
    End Property
    Public Overrides ReadOnly Property DeckXDividebar As Bar.Data
        Get
            Dim b = Bar.Data.GetSectionBarI(BasePt.Edge.Datas, Bars.XBar.LowTopXBars, BasePt.X0)
            Return b
        End Get
    End Property

    '取支座的空隔(訂正左右弯上下弯的问题)
    Private Sub GetLeftArmDonut(ByVal SpreadX0 As Double())
        '左弯筋上下筋的间隙----订正0802
        Dim ArmDonutLine As Pline = DonutLine.GetLeftArmLowDonutLine(Bars, BasePt.OutLine)
        ' The positions are first worked out from the space's own MinSpace. They are then snapped
        ' by GetAlignSpreadXi onto the bar's SpreadSpace so they line up with SpreadX0, and only
        ' then given drawing centres on the donut line at ScaleK. The right side repeats these
        ' steps with its own donut line.
        LeftArmSpace(0).GetSpreadZi(LeftArmSpace(0).MinSpace, True)
        LeftArmSpace(0).SpreadZi = Bar.GetSpread.GetAlignSpreadXi(LeftArmSpace(0).Bar.SpreadSpace, LeftArmSpace(0).SpreadZi, SpreadX0)
        LeftArmSpace(0).GetDrawingCenter(ArmDonutLine, 0.0001, MySys.ScaleK)
        '右弯筋上下筋的间隙----订正0802
        ArmDonutLine = DonutLine.GetRightArmLowDonutLine(Bars, BasePt.OutLine)
        RightArmSpace(0).GetSpreadZi(RightArmSpace(0).MinSpace, True)
        RightArmSpace(0).SpreadZi = Bar.GetSpread.GetAlignSpreadXi(RightArmSpace(0).Bar.SpreadSpace, RightArmSpace(0).SpreadZi, SpreadX0)
        RightArmSpace(0).GetDrawingCenter(ArmDonutLine, 0.0001, MySys.ScaleK)
    End Sub
    Public Overrides Function GetBoxMidDonutLine(ByVal BoxId As Integer, ByVal Bars As Bar.Bars, ByVal InLine As BeamData.InLine) As Entity.Line
        ' The offset is net cover plus the full outer diameter of the top-low Z bar plus half the
        ' outer diameter of the first TopLowX bar, with both diameters divided by 1000. For
        ' example, cover 0.03, Z bar 12 and X bar 20 give 0.03 + 0.012 + 0.010 = 0.052.
        Dim s As Double = Bars.BarSet.BeamNetCover + Bars.Zbar.TopLowZbarOutDiameter() / 1000 + CType(Bars.XBar.TopLowX(0), Bar.Data).OutDiameter / 2000
        Dim BottomLine As Entity.Line = InLine.BoxTopMidLine(BoxId)
        ' Shifts the box's top middle line to its left by s. If the offset gives Nothing, that is
        ' returned; otherwise the line is lengthened by 5 at both ends.
        Dim DonutLine = Entity.OffSet.OffsetAtLeft(BottomLine, s)
        If Not DonutLine Is Nothing Then
            DonutLine = DonutLine.Extend(5, 5)
        End If
        Return DonutLine
    End Function
    ''' <summary>
    ''' 取表面上和里面非抗扭、面筋下部的中间筋的空当
    ''' (Xbar)
    ''' </summary>
    Private Sub GetCenterSpaces()
        Dim XBar As Bar.Data
        '从支座的右边的内筋左边到支间1筋右边的横向距离，是跨中间筋的空间
        Dim OutSysToInSysX2 As Double, OutSysToInSysX1 As Double
        '*****************左跨中的空隔
        XBar = Bars.XBar.LArmLowXBar(0)
        Dim ArmSpace As SpreadData
        ' The left span starts at the arm side point's x and ends at the x of the first left web
        ' point, so 0.500 and 2.100 spread bars over 0.500 to 2.100.
        OutSysToInSysX1 = BasePt.LeftArmSidePt(0)
        OutSysToInSysX2 = BasePt.WebLeftPt1(0).Pt(0)
        '上下倒角点#1001
        If T0.OutSec.LeftR1 > 0.01 Then
            ' When LeftR1 is above 0.01, the end moves to the x of Pt2 of the left arm low donut
            ' line. The web point is kept only if that line is Nothing.
            Dim DonutSpace As New OutDonutLine(T0, Bars)
            Dim DonutLine = DonutSpace.GetLeftArmLowDonutLine
            If Not DonutLine Is Nothing Then
                OutSysToInSysX2 = DonutLine.Pt2(0)
            End If
        End If
        '在总集合中增加此空当
        Me.LeftArmSpace = New List(Of SpreadData)
        ' Both ends pass through FormatNumber with three decimals, so 2.34567 is stored as 2.346.
        ArmSpace = New SpreadData(XBar)
        ArmSpace.Zi = FormatNumber(OutSysToInSysX1, 3)
        ArmSpace.Zj = FormatNumber(OutSysToInSysX2, 3)
        ' The arm side end is included and the web end excluded, with bars aligned from the left.
        ' A bar may therefore sit on Zi but not on Zj.
        ArmSpace.IncludeZi = True
        ArmSpace.IncludeZj = False
        ArmSpace.AlignMode = Alignment.LeftAlign
        Me.LeftArmSpace.Add(ArmSpace)
        '*****************右跨中的空隔
        OutSysToInSysX1 = BasePt.WebRightPt1(UBound(BasePt.WebRightPt1)).Pt(0)
        OutSysToInSysX2 = BasePt.RightArmSidePt(0)
        If T0.OutSec.RightR1 > 0.01 Then
            Dim DonutSpace As New OutDonutLine(T0, Bars)
            Dim DonutLine = DonutSpace.GetRightArmLowDonutLine
            If Not DonutLine Is Nothing Then
                OutSysToInSysX1 = DonutLine.Pt2(0)
            End If
        End If
        '在总集合中增加此空当
        Me.RightArmSpace = New List(Of SpreadData)
        ArmSpace = New SpreadData(XBar)
        ArmSpace.Zi = FormatNumber(OutSysToInSysX1, 3)
        ArmSpace.Zj = FormatNumber(OutSysToInSysX2, 3)
        ' The web end is excluded here too, but now it is Zi, and bars align from the right.
        ArmSpace.IncludeZi = False
        ArmSpace.IncludeZj = True
        ArmSpace.AlignMode = Alignment.RightAlign
        Me.RightArmSpace.Add(ArmSpace)
    End Sub

    '取底部筋的四个倒角线
    Default Public Overrides ReadOnly Property LeftCharmferDonutLine(ByVal BoxId As Integer) As Entity.Pline
        Get
            Return DonutLine.GetBoxLeftTopChamferDonutLine(BoxId, Bars, BasePt.InLine)
        End Get
    End Property
    Public Overrides ReadOnly Property RightCharmferDonutLine(ByVal BoxId As Integer) As Entity.Pline
        Get
            Return DonutLine.GetBoxRightTopChamferDonutLine(BoxId, Bars, BasePt.InLine)
        End Get
    End Property
    Public Overrides ReadOnly Property LeftCharmferDX(ByVal BoxId As Integer) As Double
        Get
            ' Box 0 takes the side chamfer width and every other box takes the middle one;
            ' LeftCharmferDY follows the same rule.
            If BoxId = 0 Then
                Return BasePt.InLine.TopSec.SideDX
            Else
                Return BasePt.InLine.TopSec.MidDX
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property LeftCharmferDY(ByVal BoxId As Integer) As Double
        Get
            If BoxId = 0 Then
                Return BasePt.InLine.TopSec.SideDY
            Else
                Return BasePt.InLine.TopSec.MidDY
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property RightCharmferDX(ByVal BoxId As Integer) As Double
        Get
            ' On the right, the side chamfer size goes to the last box (BoxNum - 1), and
            ' all others get the middle size.
            If BoxId = BoxNum - 1 Then
                Return BasePt.InLine.TopSec.SideDX
            Else
                Return BasePt.InLine.TopSec.MidDX
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property RightCharmferDY(ByVal BoxId As Integer) As Double
        Get
            If BoxId = BoxNum - 1 Then
                Return BasePt.InLine.TopSec.SideDY
            Else
                Return BasePt.InLine.TopSec.MidDY
            End If
        End Get
    End Property
    '倒角的最大深度
    Public Overrides ReadOnly Property MaxLeftCharmferDX(ByVal BoxId As Integer) As Double
        Get
            ' The side or middle maximum is looked up in the top deck data, using the same box
            ' rule as the chamfer sizes.
            If BoxId = 0 Then
                Return DataIO.DataTopDeck.GetSideChamferMaxDX(lX0, rX0, BasePt.Edge.Datas.TopDeck.Datas)
            Else
                Return DataIO.DataTopDeck.GetMidChamferMaxDX(lX0, rX0, BasePt.Edge.Datas.TopDeck.Datas)
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property MaxRightCharmferDX(ByVal BoxId As Integer) As Double
        Get
            If BoxId = BoxNum Then
                Return DataIO.DataTopDeck.GetSideChamferMaxDX(lX0, rX0, BasePt.Edge.Datas.TopDeck.Datas)
            Else
                Return DataIO.DataTopDeck.GetMidChamferMaxDX(lX0, rX0, BasePt.Edge.Datas.TopDeck.Datas)
            End If
        End Get
    End Property

End Class
