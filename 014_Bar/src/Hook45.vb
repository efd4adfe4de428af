Imports System.Math
Imports Maths

''' <summary>
''' Holds the hook settings and builds a two-corner outline for a 45-degree hook from the two lines
''' that meet at the bar end. Only HookStyle is read by that geometry.
''' </summary>
Public Class Hook45 'Hook 钩子
    Private pBaseCurve As Shape.Curve
    Private pHoopBar As Boolean
    Private pStartHookDown As Boolean
    Private pEndHookDown As Boolean
    Private pHookStyle As HookEnum
    Public Sub New(ByVal BaseCurve As Shape.Curve)
        pBaseCurve = BaseCurve
    End Sub
    ''' <summary>
    ''' 获取或设置是否是绑扎钢筋 True
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoopBar() As Boolean
        Get
            HoopBar = pHoopBar
        End Get
        Set(ByVal Value As Boolean)
            pHoopBar = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取或设置起始端是否是向下的钩子
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StartHookDown() As Boolean
        Get
            StartHookDown = pStartHookDown
        End Get
        Set(ByVal Value As Boolean)
            pStartHookDown = Value
        End Set
    End Property
    Public Property EndHookDown() As Boolean
        Get
            EndHookDown = pEndHookDown
        End Get
        Set(ByVal Value As Boolean)
            pEndHookDown = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取或设置箍筋的勾头样式
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HookStyle() As HookEnum
        Get
            HookStyle = pHookStyle
        End Get
        Set(ByVal Value As HookEnum)
            pHookStyle = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取45度勾头的点集合
    ''' </summary>
    ''' <param name="StartLine"></param>
    ''' <param name="EndLine"></param>
    ''' <param name="HookHeadLength"></param>
    ''' <param name="HookRadius"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHookPt(ByVal StartLine As Entity.Line, ByVal EndLine As Entity.Line, ByVal HookHeadLength As Double, ByVal HookRadius As Double, ByVal ScaleK As Double) As Shape.Curve
        Dim StartPt() As Double
        Dim IntersectionPt() As Double
        Dim CornerPt1 As Shape.CornerPt
        Dim HookPt() As Double
        Dim NewHookRadius As Double
        NewHookRadius = HookRadius
        ' With HookEnum.示意弯钩 the caller's head length and radius are ignored. They are replaced by
        ' fixed values divided by ScaleK, so ScaleK 0.01 gives a head of 70 and a radius of 85.
        ' Both parameters are ByVal, so the caller's variables keep their values.
        If HookStyle = HookEnum.示意弯钩 Then
            HookHeadLength = 0.7 / ScaleK
            NewHookRadius = 0.85 / ScaleK
        End If

        StartPt = StartLine.Pt1.Clone
        ' Offsetting both lines to the right by the radius and intersecting the offsets gives the
        ' point that lies one radius from each line. The bend is built from that point.
        Dim MinStartLine As Entity.Line = Entity.OffSet.OffsetAtRight(StartLine, NewHookRadius)
        Dim MinEndLine As Entity.Line = Entity.OffSet.OffsetAtRight(EndLine, NewHookRadius)
        IntersectionPt = Entity.Cross.GetIntersection(MinStartLine.Extend(0, 100), MinEndLine.Extend(0, 100))

        ' CenterLine runs from the start of StartLine to that intersection. Offsetting it by the
        ' radius again gives EndHookPt as its far end, and StartHookPt where it crosses StartLine.
        Dim CenterLine As New Entity.Line
        CenterLine.Pt1 = StartPt.Clone
        CenterLine.Pt2 = IntersectionPt.Clone
        Dim MinCenterLine As Entity.Line = Entity.OffSet.OffsetAtRight(CenterLine, NewHookRadius)
        Dim EndHookPt() As Double = MinCenterLine.Pt2.Clone
        Dim StartHookPt() As Double = Entity.Cross.GetIntersection(MinCenterLine.Extend(0, 100), StartLine.Extend(0, 100))
        ' The head point lies on the line through EndHookPt and StartHookPt. The head length is
        ' passed negated, so the point is placed against the sense running from EndHookPt toward
        ' StartHookPt.
        HookPt = Maths.Geometry.PointAtLine(-HookHeadLength, EndHookPt, StartHookPt)

        ' The result always has exactly two corners: the sharp head point first, then the bend.
        ' StartPt and IntersectionPt are used only to build the geometry.
        Dim CurceInstance As New Shape.Curve
        CornerPt1 = New Shape.CornerPt
        ' Clone gives each corner its own point array, separate from the lines it was built from.
        CornerPt1.Pt = HookPt.Clone
        CornerPt1.Radius = 0
        CurceInstance.Corner.Add(CornerPt1)

        ' The schematic style ends at EndHookPt with no fillet. Every other style ends at
        ' StartHookPt, filleted with the hook radius.
        If HookStyle = HookEnum.示意弯钩 Then
            CornerPt1 = New Shape.CornerPt
            CornerPt1.Pt = EndHookPt.Clone
            CornerPt1.Radius = 0
            CurceInstance.Corner.Add(CornerPt1)
        Else
            CornerPt1 = New Shape.CornerPt
            CornerPt1.Pt = StartHookPt.Clone
            CornerPt1.Radius = NewHookRadius
            CurceInstance.Corner.Add(CornerPt1)
        End If

        Return CurceInstance

    End Function

End Class
