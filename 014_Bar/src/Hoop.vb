''' <summary>
''' Stirrup placed in a support. WebSite and Alignment fix a centre line that leans by SlopeY. The
''' top and bottom mid points, the side lines and the five-corner outline all derive from that line.
''' </summary>
Public Class Hoop
    Inherits BarLine
    ''' <summary>
    ''' When True, GetHooKHeadNew returns twice the head length.
    ''' </summary>
    Private pShortDoubleHook As Boolean
    Private pWebSite As WebSiteIndex
    Private pWebWidth As Double
    Private pAlignment As AlignMode
    Private pSlopeY As Double
    Private pSlopeX As Double
    Private pLeftFilletRadius As Double
#Region "基本属性"
    Public Sub New(ByVal Data As Data)
        MyBase.New(Data)
    End Sub
    Public Sub New(ByVal Data As DataHoop)
        MyBase.New(Data)
    End Sub
    ''' <summary>
    ''' Together with AlignMode, picks which of the three InsertPt-to-centre functions sets the
    ''' stirrup's offset from InsertPt.
    ''' </summary>
    Public Enum WebSiteIndex '钢筋是在支座的哪一边   了是的，这个命名非常怪异，WebSite，是支座里的哪一边
        LeftWeb = 0
        MidWeb = 1
        RightWeb = 2
    End Enum
    Public Enum AlignMode '钢筋在支座的对齐方式
        Middle = 0
        Left = 1
        Right = 2
    End Enum
    ''' <summary>
    ''' 获取或设置该箍筋放置的位置在支座里哪一部分。左边，中间，右边
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WebSite() As WebSiteIndex
        Get
            WebSite = pWebSite
        End Get
        Set(ByVal value As WebSiteIndex)
            pWebSite = value
        End Set
    End Property
    Public Property WebWidth() As Double
        Get
            WebWidth = pWebWidth
        End Get
        Set(ByVal Value As Double)
            pWebWidth = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取或设置支座的对齐方式
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Alignment() As AlignMode
        Get
            Alignment = pAlignment
        End Get
        Set(ByVal Value As AlignMode)
            pAlignment = Value
        End Set
    End Property
    Public ReadOnly Property HoopCenterLine() As Entity.Line
        Get
            HoopCenterLine = GetCenterLine()
        End Get
    End Property
    Private Function GetCenterLine() As Entity.Line
        Dim Instance As New Entity.Line
        Dim FirstLineDistance As Double

        ' A WebSite outside the three cases leaves FirstLineDistance at 0, the same result as a
        ' middle-aligned MidWeb.
        If WebSite = WebSiteIndex.MidWeb Then
            FirstLineDistance = GetMidWebInsertPtToHoopCenter()
        ElseIf WebSite = WebSiteIndex.LeftWeb Then
            ' This writes to the stored property, so after any read of the centre line a LeftWeb
            ' stirrup keeps a negative SlopeY. The distance functions square SlopeY, so the sign
            ' only affects which way Pt2 leans.
            SlopeY = -Math.Abs(SlopeY)
            FirstLineDistance = GetLeftWebInsertPtToHoopCenter()
        ElseIf WebSite = WebSiteIndex.RightWeb Then
            FirstLineDistance = GetRightWebInsertPtToHoopCenter()
        End If
        ' Pt1 is InsertPt moved sideways by the distance and raised by the distance times SlopeX.
        Instance.Pt1(0) = InsertPt(0) + FirstLineDistance
        Instance.Pt1(1) = InsertPt(1) + FirstLineDistance * SlopeX

        ' Pt2 sits 100 above Pt1. It is shifted 100·SlopeY sideways
        ' from Pt1, so the line leans by SlopeY per unit of height.
        Instance.Pt2(0) = Instance.Pt1(0) + 100 * SlopeY
        Instance.Pt2(1) = Instance.Pt1(1) + 100

        Return Instance
    End Function
    ''' <summary>
    ''' Offsets are symmetric about InsertPt, with no slope scaling. For example, WebWidth 0.4,
    ''' EndHeadToSide 0.03 and HoopWidth 0.2 give −0.2+0.03+0.1 = −0.07 for Left and +0.07 for
    ''' Right.
    ''' </summary>
    Public Function GetMidWebInsertPtToHoopCenter() As Double
        Dim FirstLineDistance As Double
        If Alignment = AlignMode.Middle Then
            FirstLineDistance = 0
        ElseIf Alignment = AlignMode.Left Then
            FirstLineDistance = -WebWidth / 2 + Data.EndHeadToSide + HoopWidth / 2
        ElseIf Alignment = AlignMode.Right Then
            FirstLineDistance = WebWidth / 2 - Data.EndHeadToSide - HoopWidth / 2
        End If
        Return FirstLineDistance
    End Function
    ''' <summary>
    ''' InsertPt acts as the support's left edge. Left alignment puts the centre EndHeadToSide plus
    ''' half the stirrup width inward from it. Right alignment measures the same amount back from
    ''' WebWidth.
    ''' </summary>
    Public Function GetLeftWebInsertPtToHoopCenter() As Double
        Dim FirstLineDistance As Double
        If Alignment = AlignMode.Middle Then
            FirstLineDistance = WebWidth / 2
        ElseIf Alignment = AlignMode.Left Then
            FirstLineDistance = Data.EndHeadToSide + HoopWidth / 2
        ElseIf Alignment = AlignMode.Right Then
            FirstLineDistance = WebWidth - Data.EndHeadToSide - HoopWidth / 2
        End If
        ' Multiplying by √(1+SlopeY²) turns the horizontal distance into a length along the sloped
        ' line, so 0.13 with SlopeY 0.75 becomes 0.1625. The result is never negative.
        FirstLineDistance = (FirstLineDistance ^ 2 + (FirstLineDistance * SlopeY) ^ 2) ^ 0.5
        Return FirstLineDistance
    End Function
    ''' <summary>
    ''' Mirror of the left case with InsertPt as the right edge: the Left and Right alignment
    ''' formulas swap.
    ''' </summary>
    Public Function GetRightWebInsertPtToHoopCenter() As Double
        Dim FirstLineDistance As Double
        If Alignment = AlignMode.Middle Then
            FirstLineDistance = WebWidth / 2
        ElseIf Alignment = AlignMode.Left Then
            FirstLineDistance = WebWidth - Data.EndHeadToSide - HoopWidth / 2
        ElseIf Alignment = AlignMode.Right Then
            FirstLineDistance = Data.EndHeadToSide + HoopWidth / 2
        End If
        ' Same slope scaling, but negated so the centre falls on the negative x side of InsertPt;
        ' 0.13 with SlopeY 0.75 gives −0.1625.
        FirstLineDistance = -(FirstLineDistance ^ 2 + (FirstLineDistance * SlopeY) ^ 2) ^ 0.5
        Return FirstLineDistance
    End Function
    ''' <summary>
    ''' 获取箍筋顶直线段中点
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TopMidPt() As Double()
        Get
            ' Each read rebuilds the centre line, which for a LeftWeb stirrup also forces SlopeY
            ' negative.
            Dim Instance As Entity.Line = HoopCenterLine
            Dim TopDistance As Double
            ' The top mid point is EndHeadToSide + HoopHeight along the centre line from Pt1, with
            ' the same √(1+SlopeY²) stretch. For example, 0.03 + 0.5 with SlopeY 0 gives 0.53.
            TopDistance = Data.EndHeadToSide + HoopHeight
            TopDistance = (TopDistance ^ 2 + (TopDistance * SlopeY) ^ 2) ^ 0.5
            TopMidPt = Maths.Geometry.PointAtLine(TopDistance, Instance.Pt1, Instance.Pt2)
        End Get
    End Property
    ''' <summary>
    ''' 获取箍筋底部直线段中点
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LowMidPt() As Double()
        Get
            Dim Instance As Entity.Line = HoopCenterLine
            Dim LowDistance As Double
            ' The bottom mid point is EndHeadToSide along the same line. Before the slope stretch,
            ' the two mid points are therefore exactly HoopHeight apart.
            LowDistance = Data.EndHeadToSide
            LowDistance = (LowDistance ^ 2 + (LowDistance * SlopeY) ^ 2) ^ 0.5
            LowMidPt = Maths.Geometry.PointAtLine(LowDistance, Instance.Pt1, Instance.Pt2)
        End Get
    End Property
    ''' <summary>
    ''' 获取支座左边线
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LeftSideLine() As Entity.Line
        Get
            ' The side lines are the centre line shifted half the stirrup width each way, rebuilt
            ' on every read.
            LeftSideLine = Entity.OffSet.OffsetAtLeft(GetCenterLine, HoopWidth / 2)
        End Get
    End Property
    ''' <summary>
    ''' 获取支座右边线
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RightSideLine() As Entity.Line
        Get
            RightSideLine = Entity.OffSet.OffsetAtRight(GetCenterLine, HoopWidth / 2)
        End Get
    End Property
    ''' <summary>
    ''' 获取或设置箍筋与Y轴的两边斜率
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SlopeY() As Double
        Get
            SlopeY = pSlopeY
        End Get
        Set(ByVal Value As Double)
            pSlopeY = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取或设置箍筋与X轴的两边斜率
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SlopeX() As Double
        Get
            SlopeX = pSlopeX
        End Get
        Set(ByVal Value As Double)
            pSlopeX = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取或设置左下倒角的大小
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LeftFilletRadius() As Double
        Get
            LeftFilletRadius = pLeftFilletRadius
        End Get
        Set(ByVal Value As Double)
            pLeftFilletRadius = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取到箍筋上的倒角的大小
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property HoopLeftRadius() As Double
        Get
            ' The support fillet less EndHeadToSide, clamped at zero. For example, 0.05 − 0.03
            ' gives 0.02, while 0.02 − 0.03 gives 0.
            HoopLeftRadius = Math.Max(0, LeftFilletRadius - Data.EndHeadToSide)
        End Get
    End Property
    ''' <summary>
    ''' 获取或设置右下倒角的大小
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private pRightFilletRadius As Double
    Public Property RightFilletRadius() As Double
        Get
            RightFilletRadius = pRightFilletRadius
        End Get
        Set(ByVal Value As Double)
            pRightFilletRadius = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取到箍筋上的倒角的大小
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property HoopRightRadius() As Double
        Get
            ' Same rule as HoopLeftRadius, applied to RightFilletRadius.
            HoopRightRadius = Math.Max(0, RightFilletRadius - Data.EndHeadToSide)
        End Get
    End Property
    ''' <summary>
    ''' 获取或设置箍筋的宽度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private pHoopWidth As Double
    Public Property HoopWidth() As Double
        Get
            HoopWidth = pHoopWidth
        End Get
        Set(ByVal Value As Double)
            pHoopWidth = Value
        End Set
    End Property
    Private pHoopHeight As Double
    ''' <summary>
    ''' 获取或设置箍筋的高度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoopHeight() As Double
        Get
            HoopHeight = pHoopHeight
        End Get
        Set(ByVal Value As Double)
            pHoopHeight = Value
        End Set
    End Property
    Private pFilletR As Double
    Public Property FilletR() As Double
        Get
            FilletR = pFilletR
        End Get
        Set(ByVal Value As Double)
            pFilletR = Value
        End Set
    End Property
#End Region


    '每个箍筋都有不同的长度和不同的倒角R
    Public Enum HoopBarIndex
        WholeHoopBar = 0 '整体箍筋
        SideHoopBar = 1 '边上的箍筋
        MidHoopBar = 2 'Bar in Mid
        SingleHoopBar = 3
    End Enum
    ''' <summary>
    ''' 获取倒直角的长度
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHooKHeadNew() As Double
        ' For example, Diameter 10 gives 0.1 when the flag is set and 0.05 otherwise.
        If pShortDoubleHook = True Then
            GetHooKHeadNew = 10 * Data.Diameter / 1000
        Else
            GetHooKHeadNew = 5 * Data.Diameter / 1000
        End If
    End Function
    ''' <summary>
    ''' 获取箍筋的中线
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetHoopMidLine() As Shape.Curve
        Dim HookPt As Shape.CornerPt()
        ' TopPt and LowPt are read once each, and each read rebuilds the centre line.
        Dim TopPt As Double() = TopMidPt
        Dim LowPt As Double() = LowMidPt
        ReDim HookPt(4)
        For i As Integer = 0 To 4
            HookPt(i) = New Shape.CornerPt
        Next

        ' The outline closes by repeating its first point as the fifth. A RightWeb stirrup starts
        ' top-left and its bottom-right corner carries HoopRightRadius. The others start
        ' top-right, with HoopLeftRadius on the bottom-left corner. Only the bottom corner on the
        ' support's side gets a fillet.
        If WebSite = WebSiteIndex.RightWeb Then
            ' Corners are shifted horizontally by half the width from the mid points. Any
            ' horizontal offset between TopPt and LowPt therefore tilts both sides equally.
            HookPt(0).Pt(0) = TopPt(0) - HoopWidth / 2
            HookPt(0).Pt(1) = TopPt(1)
            HookPt(0).Radius = 0

            HookPt(1).Pt(0) = TopPt(0) + HoopWidth / 2
            HookPt(1).Pt(1) = TopPt(1)
            HookPt(0).Radius = 0

            HookPt(2).Pt(0) = LowPt(0) + HoopWidth / 2
            HookPt(2).Pt(1) = LowPt(1)
            HookPt(2).Radius = HoopRightRadius

            HookPt(3).Pt(0) = LowPt(0) - HoopWidth / 2
            HookPt(3).Pt(1) = LowPt(1)

            HookPt(4).Pt(0) = TopPt(0) - HoopWidth / 2
            HookPt(4).Pt(1) = TopPt(1)
        Else
            HookPt(0).Pt(0) = TopPt(0) + HoopWidth / 2
            HookPt(0).Pt(1) = TopPt(1)

            HookPt(1).Pt(0) = TopPt(0) - HoopWidth / 2
            HookPt(1).Pt(1) = TopPt(1)

            HookPt(2).Pt(0) = LowPt(0) - HoopWidth / 2
            HookPt(2).Pt(1) = LowPt(1)
            HookPt(2).Radius = HoopLeftRadius

            HookPt(3).Pt(0) = LowPt(0) + HoopWidth / 2
            HookPt(3).Pt(1) = LowPt(1)

            HookPt(4).Pt(0) = TopPt(0) + HoopWidth / 2
            HookPt(4).Pt(1) = TopPt(1)
        End If

        Dim Instance As New Shape.Curve
        For i As Integer = 0 To 4
            Instance.Corner.Add(HookPt(i))
        Next
        Return Instance

    End Function

End Class
