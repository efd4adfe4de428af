''' <summary>
''' 图上的钢筋线
''' </summary>
''' <remarks></remarks>
Public Class BarLine
    '钢筋中心线
    Public Curve As Shape.Curve
    '钢筋详图线
    Public DetailLine As Entity.Pline


    ''' <summary>
    ''' Supplies grade, diameter, hook heads and hook angles to every hook calculation below,
    ''' and the angle and length properties read it directly, so it has to be set before any of
    ''' them is used.
    ''' </summary>
    Public Data As Data
    '钢筋线起始X坐标
    Public StartX As Double
    '钢筋线终止X坐标
    Public EndX As Double

    ''' <summary>
    ''' Only Data is stored, so BarLength starts at zero and GetShape gives a zero-length centre
    ''' line until BarLength is assigned.
    ''' </summary>
    Public Sub New(ByVal Data As Data)
        Me.Data = Data
    End Sub

    ''' <summary>
    ''' Carries over a copy of Data, both hook-direction flags and the X range; BarLength,
    ''' Count, HookStyle, ScaleK, Index, LengthString, HoopBar and InsertPt keep their defaults
    ''' in the new object.
    ''' </summary>
    Public Function Copy() As BarLine
        Dim newObj As New BarLine(Me.Data)
        newObj.Data = Me.Data.Copy
        newObj.StartHookDown = Me.StartHookDown
        newObj.EndHookDown = Me.EndHookDown
        newObj.StartX = Me.StartX
        newObj.EndX = Me.EndX
        Return newObj
    End Function

#Region "将钢筋模型转换成图形模型"
    ''' <summary>
    ''' Builds a straight two-corner centre line on the X axis, centred on the origin, with no
    ''' corner radii; for BarLength 3 the corners are (-1.5, 0) and (1.5, 0).
    ''' </summary>
    Overridable Function GetShape() As Shape.Curve
        '获得钢筋中心线
        Dim MidLine As New Shape.Curve
        Dim Pt As New Shape.CornerPt
        Pt.Pt(0) = -BarLength / 2
        Pt.Pt(1) = 0
        MidLine.Corner.Add(Pt)
        Pt = New Shape.CornerPt
        Pt.Pt(0) = BarLength / 2
        Pt.Pt(1) = 0
        MidLine.Corner.Add(Pt)
        Return MidLine
    End Function

    ''' <summary>
    ''' 获得本钢筋的图形
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function GetPLine() As Entity.Pline
        '获得钢筋中心线
        Me.Curve = Me.GetShape
        ' Curve is assigned first so callers can read the centre line afterwards, and the
        ' outline is then built from that same curve.
        Dim Detail As Entity.Pline = Me.GetDetail(Me.Curve)
        Return Detail
    End Function

#End Region


    '钢筋段长
    Private mL0 As Double
    ''' <summary>
    ''' Length of the straight centre line that GetShape lays out symmetrically about the
    ''' origin.
    ''' </summary>
    Public Property BarLength() As Double
        Get
            Return mL0
        End Get
        Set(ByVal Value As Double)
            mL0 = Value
        End Set
    End Property


    '钢筋根数
    Private mCount As Integer
    Public Property Count() As Integer
        Get
            Return mCount
        End Get
        Set(ByVal Value As Integer)
            mCount = Value
        End Set
    End Property

#Region "得到详图可以用于绘图的数据"
    ''' <summary>
    ''' 根据钢筋的中心线获得钢筋的边线
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property DetailPline(ByVal MidLine As Shape.Curve) As Entity.Pline
        Get
            ' Default property, so an instance can be indexed with a centre line to get its
            ' outline; unlike GetPLine it leaves the Curve field untouched.
            Dim Detail As Entity.Pline = Me.GetDetail(MidLine)
            Return Detail
        End Get
    End Property
#End Region


    Private mHookStyle As HookEnum
    Public Property HookStyle() As HookEnum
        Get
            Return mHookStyle
        End Get
        Set(ByVal Value As HookEnum)
            mHookStyle = Value
        End Set
    End Property


    Private mScaleK As Double
    ''' <summary>
    ''' 模比
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ScaleK() As Double
        Get
            Dim K As Double = mScaleK
            ' Any stored value below 0.001, including the unset zero, reads back as 20, so the
            ' schematic hook sizes never divide by zero; with the fallback a schematic
            ' 90-degree hook leg is 0.7 / 20 = 0.035.
            If K < 0.001 Then
                K = 20
            End If
            Return K
        End Get
        Set(ByVal Value As Double)
            mScaleK = Value
        End Set
    End Property

    Private mIndex As String
    Public Property Index() As String
        Get
            Return mIndex
        End Get
        Set(ByVal Value As String)
            mIndex = Value
        End Set
    End Property

#Region "获得弯钩长"
    ''' <summary>
    ''' 获得钩头半径
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HookRadius As Double
        Get
            ' Recomputed from Data on every read through GetHookRadius, so it follows changes
            ' to Grade or Diameter at once.
            Return Me.GetHookRadius
        End Get
    End Property

    '是否用作箍筋
    Private mHoopBar As Boolean
    Public Property HoopBar() As Boolean
        Get
            Return mHoopBar
        End Get
        Set(ByVal Value As Boolean)
            mHoopBar = Value
        End Set
    End Property

    '起始端钩头是(右或上)
    Private mStartHookDown As Boolean
    ''' <summary>
    ''' Chooses the side of the head line that the start hook bends to; EndHookDown does the
    ''' same for the end hook.
    ''' </summary>
    Public Property StartHookDown() As Boolean
        Get
            Return mStartHookDown
        End Get
        Set(ByVal Value As Boolean)
            mStartHookDown = Value
        End Set
    End Property

    '终止端钩头是(右或上)
    Private mEndHookDown As Boolean
    Public Property EndHookDown() As Boolean
        Get
            Return mEndHookDown
        End Get
        Set(ByVal Value As Boolean)
            mEndHookDown = Value
        End Set
    End Property

    ''' <summary>
    ''' 起始端钩头角度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StartHookAngle() As Integer
        Get
            ' A stored angle of zero means the default: 180 for Grade 1, 90 otherwise; CInt
            ' rounds, so 44.6 becomes 45, and any result other than 45, 90 or 180 makes
            ' GetStartHook return no hook.
            Dim Angle As Integer = CInt(Me.Data.StartHookAngle)
            If Angle = 0 Then
                If Me.Data.Grade = 1 Then
                    Angle = 180
                Else
                    Angle = 90
                End If
            End If
            Return Angle
        End Get
    End Property

    ''' <summary>
    ''' 终止端钩头角度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EndHookAngle() As Integer
        Get
            Dim Angle As Integer = CInt(Me.Data.EndHookAngle)
            If Angle = 0 Then
                If Me.Data.Grade = 1 Then
                    Angle = 180
                Else
                    Angle = 90
                End If
            End If
            Return Angle
        End Get
    End Property

    '用户自定义的钢筋长度
    Private mLengthString As String
    Public Property LengthString() As String
        Get
            Return mLengthString
        End Get
        Set(ByVal Value As String)
            mLengthString = Value
        End Set
    End Property


    Public ReadOnly Property StartHookHeadLength() As Double
        Get
            ' Straight leg length after the bend, taken from Data.StartHookHead: a negative
            ' value selects the standard length, anything else has the bend allowance
            ' subtracted.
            StartHookHeadLength = Me.GetHookHeadLength(Me.Data.StartHookHead)
        End Get
    End Property

    Public ReadOnly Property EndHookHeadLength() As Double
        Get
            EndHookHeadLength = Me.GetHookHeadLength(Me.Data.EndHookHead)
        End Get
    End Property

    Public ReadOnly Property StartHookLength() As Double
        Get
            ' Total hook length: a user value is returned unchanged, while the standard case
            ' is measured by GetNew_HookLength.
            Return Me.GetHookLength(Me.Data.StartHookHead)
        End Get
    End Property

    Public ReadOnly Property EndHookLength() As Double
        Get
            If Me.Data.EndHookHead < -0.01 Then Return Me.GetNew_HookLength(False)
            Return Me.GetHookLength(Me.Data.EndHookHead)
        End Get
    End Property

#End Region

    Private mInsertPt() As Double

    Public Property InsertPt() As Double()
        Get
            Return mInsertPt
        End Get
        Set(ByVal Value As Double())
            mInsertPt = Value
        End Set
    End Property

#Region "详图可以用于绘图的数据"

    ''' <summary>
    ''' Returns Nothing for a missing centre line; otherwise each end hook is built from the
    ''' centre line's end segments and spliced onto it, and the combined curve is converted to a
    ''' polyline.
    ''' </summary>
    Overridable Function GetDetail(ByVal MidLine As Shape.Curve) As Entity.Pline
        If MidLine Is Nothing Then Return Nothing
        Dim StartHook As Shape.Curve = Me.GetStartHook(MidLine)
        Dim EndHook As Shape.Curve = Me.GetEndHook(MidLine)
        Dim Curve As Shape.Curve = Me.MergeHooks(StartHook, MidLine, EndHook)
        ' The curve-to-polyline conversion uses 0.01 here, while GetNew_HookLength uses 0.1.
        Dim Pline As Entity.Pline = Curve.GetPLine(0.01)
        Return Pline
    End Function

    ''' <summary>
    ''' 根据钢筋的中心线获得钢筋的边线(曲线段)
    ''' </summary>
    ''' <param name="MidPLine">中心线曲线</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function GetDetail(ByVal MidPLine As Entity.Pline) As Entity.Pline
        If MidPLine Is Nothing Then Return Nothing
        '将Pline变成曲线模式
        Dim MidCurve As Shape.Curve = Shape.Curve.GetPLinePoint(MidPLine)
        ' Same path as the curve overload once the polyline has been turned into corner
        ' points.
        Dim StartHook As Shape.Curve = Me.GetStartHook(MidCurve)
        Dim EndHook As Shape.Curve = Me.GetEndHook(MidCurve)
        Dim Curve As Shape.Curve = Me.MergeHooks(StartHook, MidCurve, EndHook)
        Dim Pline As Entity.Pline = Curve.GetPLine(0.01)
        Return Pline
    End Function

    ''' <summary>
    ''' 获得一个终止端的钩头
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetEndHook(ByVal MidLine As Shape.Curve) As Shape.Curve
        Dim EndHook As Shape.Curve = Nothing
        ' A curve without corners has no end segment, so no hook can be attached.
        If MidLine.Corner Is Nothing OrElse MidLine.Corner.Count = 0 Then Return Nothing
        Dim HeadLine As Entity.Line = MidLine.GetEndLine
        Dim CrossLine As Entity.Line = HeadLine.GetEndCrossLine
        ' This check has to come before the head-length test on the next line, because
        ' EndHookHeadLength reads Data.
        If Me.Data Is Nothing OrElse Me.Data.BarSet Is Nothing Then Return Nothing
        ' A head length of zero or less, such as a user total shorter than the bend allowance,
        ' suppresses the hook the same way HookEnum.不绘弯钩 does.
        If EndHookHeadLength <= 0.001 Or Me.HookStyle = HookEnum.不绘弯钩 Then Return Nothing
        ' Only 45, 90 and 180 produce a hook; any other angle falls through and leaves EndHook
        ' as Nothing.
        If Me.EndHookAngle = 45 Then
            EndHook = Me.GetHook45(CrossLine, HeadLine, False)
        ElseIf Me.EndHookAngle = 90 Then
            EndHook = Me.GetHook90(CrossLine, HeadLine, False)
        ElseIf Me.EndHookAngle = 180 Then
            EndHook = Me.GetHook180(CrossLine, HeadLine, False)
        End If
        Return EndHook
    End Function

    ''' <summary>
    ''' 获得一个起始端的钩头
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetStartHook(ByVal MidLine As Shape.Curve) As Shape.Curve
        ' Mirror of GetEndHook, using the first segment and the start-end head length and
        ' angle.
        Dim StartHook As Shape.Curve = Nothing
        If MidLine.Corner Is Nothing OrElse MidLine.Corner.Count = 0 Then Return Nothing
        Dim HeadLine As Entity.Line = MidLine.GetStartLine
        Dim CrossLine As Entity.Line = HeadLine.GetStartCrossLine
        If Me.Data Is Nothing OrElse Me.Data.BarSet Is Nothing Then Return Nothing
        If StartHookHeadLength <= 0.001 Or Me.HookStyle = HookEnum.不绘弯钩 Then Return Nothing
        If Me.StartHookAngle = 45 Then
            StartHook = Me.GetHook45(CrossLine, HeadLine, True)
        ElseIf Me.StartHookAngle = 90 Then
            StartHook = Me.GetHook90(CrossLine, HeadLine, True)
        ElseIf Me.StartHookAngle = 180 Then
            StartHook = Me.GetHook180(CrossLine, HeadLine, True)
        End If
        Return StartHook
    End Function

    ''' <summary>
    ''' 获得180度钩
    ''' </summary>
    ''' <param name="CrossLine">钩头的切线</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHook180(ByVal CrossLine As Entity.Line, ByVal HeadLine As Entity.Line, ByVal StartHook As Boolean) As Shape.Curve
        ' Builds the 180-degree hook as three corners: the crossing of the head line with the
        ' cross line, the matching point on a line parallel to the head line, and the free end
        ' of the return leg.
        Dim Hook As Shape.Curve
        Dim HeadLength As Double
        If StartHook = True Then
            HeadLength = Me.StartHookHeadLength
        Else
            HeadLength = Me.EndHookHeadLength
        End If
        ' The parallel return leg sits two hook radii from the head line, and both turn
        ' corners carry one hook radius; with diameter 20 and grade 2, HookRadius = 0.05, so
        ' the offset is 0.1.
        Dim Radius As Double = Me.HookRadius * 2 '钩头半径
        Dim BendRadius As Double = Me.HookRadius

        ' Schematic hooks use sizes fixed on paper and scaled by ScaleK, and sharp corners;
        ' with ScaleK 20 the leg is 0.035 and the offset 0.0425.
        If Me.HookStyle = HookEnum.示意弯钩 Then
            HeadLength = 0.7 / Me.ScaleK
            Radius = 0.85 / Me.ScaleK
            BendRadius = 0
        End If
        Dim IntersectionPt As Double() = Entity.Cross.GetIntersection(HeadLine, CrossLine)

        '求钩头平行线
        Dim HookPline As Entity.Line
        ' Offset side follows this end's direction flag: True offsets to the right of the head line, False
        ' to the left.
        If If(StartHook, Me.StartHookDown, Me.EndHookDown) = True Then
            '弯钩在左或上
            HookPline = Entity.OffSet.OffsetAtRight(HeadLine, Radius + 0.0001) '为了防止重复计算点
        Else
            HookPline = Entity.OffSet.OffsetAtLeft(HeadLine, Radius + 0.0001)
        End If

        ' Second turn corner, where the return leg meets the cross line.
        Dim IntersectionPt1 As Double() = Entity.Cross.GetIntersection(HookPline, CrossLine)

        Dim HookLength As Double()
        If StartHook = True Then
            ' The free end is placed by PointAtLine from IntersectionPt1 using HeadLength,
            ' aimed at the parallel line's Pt2 for a start hook and its Pt1 for an end hook.
            HookLength = Maths.Geometry.PointAtLine(HeadLength, IntersectionPt1, HookPline.Pt2)
        Else
            HookLength = Maths.Geometry.PointAtLine(HeadLength, IntersectionPt1, HookPline.Pt1)
        End If
        Hook = New Shape.Curve
        Dim CornerPt As Shape.CornerPt
        ' A start hook is listed from its free end toward the bar and an end hook from the bar
        ' outward, so that MergeHooks can join them in centre-line order; the corner at
        ' IntersectionPt is the one that stands in for the centre line's end corner.
        If StartHook = True Then

            CornerPt = New Shape.CornerPt
            CornerPt.Pt = HookLength.Clone
            CornerPt.Radius = 0
            Hook.Corner.Add(CornerPt)
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = IntersectionPt1.Clone
            CornerPt.Radius = BendRadius
            Hook.Corner.Add(CornerPt)
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = IntersectionPt.Clone
            CornerPt.Radius = BendRadius
            Hook.Corner.Add(CornerPt)

        Else
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = IntersectionPt.Clone
            CornerPt.Radius = BendRadius
            Hook.Corner.Add(CornerPt)
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = IntersectionPt1.Clone
            CornerPt.Radius = BendRadius
            Hook.Corner.Add(CornerPt)
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = HookLength.Clone
            CornerPt.Radius = 0
            Hook.Corner.Add(CornerPt)
        End If
        Return Hook
    End Function

    ''' <summary>
    ''' 获得90度的钩子曲线
    ''' </summary>
    ''' <param name="CrossLine">钩头的横交线</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHook90(ByVal CrossLine As Entity.Line, ByVal HeadLine As Entity.Line, ByVal StartHook As Boolean) As Shape.Curve
        ' Builds the 90-degree hook as two corners: the head line's own end point, which
        ' carries the bend radius, and the free end of the leg.
        Dim HeadLength As Double
        If StartHook = True Then
            HeadLength = Me.StartHookHeadLength
        Else
            HeadLength = Me.EndHookHeadLength
        End If
        Dim Radius As Double = Me.HookRadius
        If Me.HookStyle = HookEnum.示意弯钩 Then
            HeadLength = 0.7 / Me.ScaleK
            Radius = 0
        End If
        ' Offsets use at least 0.01 so the parallel lines stay apart, while the corner keeps
        ' the unclamped radius; a schematic hook therefore gets a sharp corner but still a
        ' usable direction.
        Dim R As Double = Radius
        If R < 0.01 Then R = 0.01
        Dim A As Entity.Line = CrossLine.Extend(10, 10)
        '防止过长造成偏大 20120410
        Dim L1 As Entity.Line = Entity.OffSet.OffsetAtLeft(A, R)
        Dim L2 As Entity.Line = Entity.OffSet.OffsetAtRight(A, R)
        Dim IntersectionPt1 As Double() = Entity.Cross.GetIntersection(HeadLine, L1)
        Dim IntersectionPt2 As Double() = Entity.Cross.GetIntersection(HeadLine, L2)
        Dim CrossPline As Entity.Line
        If Maths.Geometry.Distance(IntersectionPt1, HeadLine.Pt2) < Maths.Geometry.Distance(IntersectionPt2, HeadLine.Pt2) Then
            '选择较小一个交点
            CrossPline = L1
        Else
            CrossPline = L2
        End If
        Dim HookPline As Entity.Line
        ' The parallel line lies R to the side chosen by this end's direction flag; its end point paired
        ' with the head line's end point gives the direction of the leg.
        If If(StartHook, Me.StartHookDown, Me.EndHookDown) = True Then
            HookPline = Entity.OffSet.OffsetAtRight(HeadLine, R)
        Else
            HookPline = Entity.OffSet.OffsetAtLeft(HeadLine, R)
        End If
        Dim StartPt() As Double
        Dim Pt() As Double
        ' Start hooks work from Pt1 of both lines and end hooks from Pt2.
        If StartHook = True Then
            StartPt = HookPline.Pt1.Clone
            Pt = HeadLine.Pt1.Clone
        Else
            StartPt = HookPline.Pt2.Clone
            Pt = HeadLine.Pt2.Clone
        End If
        ' The free end is placed by PointAtLine with the negative head length along the line
        ' joining StartPt to Pt.
        Dim HookLength As Double() = Maths.Geometry.PointAtLine(-HeadLength, StartPt, Pt)
        Dim Hook As New Shape.Curve
        Dim CornerPt As Shape.CornerPt
        ' Corner order matches GetHook180: the free end comes first for a start hook and last
        ' for an end hook.
        If StartHook = True Then
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = HookLength.Clone
            CornerPt.Radius = 0
            Hook.Corner.Add(CornerPt)
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = Pt.Clone
            CornerPt.Radius = Radius
            Hook.Corner.Add(CornerPt)
        Else
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = Pt.Clone
            CornerPt.Radius = Radius
            Hook.Corner.Add(CornerPt)
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = HookLength.Clone
            CornerPt.Radius = 0
            Hook.Corner.Add(CornerPt)
        End If
        Return Hook
    End Function

    ''' <summary>
    ''' 获得45度的钩子曲线
    ''' </summary>
    ''' <param name="CrossLine">钩头的横交线</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHook45(ByVal CrossLine As Entity.Line, ByVal HeadLine As Entity.Line, ByVal StartHook As Boolean) As Shape.Curve
        ' Builds the 45-degree hook from a diagonal drawn between the head line and a point
        ' offset one radius along and one radius across it, then hangs the straight leg from a
        ' bend corner found on a line parallel to that diagonal.
        Dim HeadLength As Double
        If StartHook = True Then
            HeadLength = Me.StartHookHeadLength
        Else
            HeadLength = Me.EndHookHeadLength
        End If
        Dim Radius As Double = Me.HookRadius
        ' A schematic hook keeps a small nonzero radius; with zero the offset lines would
        ' coincide with the head line and the diagonal would collapse to a point.
        If Me.HookStyle = HookEnum.示意弯钩 Then
            HeadLength = 0.8 / Me.ScaleK
            Radius = 0.001 / Me.ScaleK
        End If
        '破线点
        Dim InterSectionPt As Double() = Entity.Cross.GetIntersection(HeadLine, CrossLine)

        ' The two candidate lines lie one radius either side of the cross line.
        Dim L1 As Entity.Line = Entity.OffSet.OffsetAtLeft(CrossLine, Radius)
        Dim L2 As Entity.Line = Entity.OffSet.OffsetAtRight(CrossLine, Radius)
        Dim IntersectionPt1 As Double() = Entity.Cross.GetIntersection(HeadLine, L1)
        Dim IntersectionPt2 As Double() = Entity.Cross.GetIntersection(HeadLine, L2)
        '求出头点
        Dim HeadPt As Double()
        ' The reference point is the head line's Pt2 for a start hook and its Pt1 for an end
        ' hook; the candidate whose crossing with the head line is nearer that point is kept.
        HeadPt = HeadLine.Pt2.Clone
        If StartHook = False Then
            HeadPt = HeadLine.Pt1.Clone
        End If
        Dim CrossPline As Entity.Line
        If Maths.Geometry.Distance(IntersectionPt1, HeadPt) < Maths.Geometry.Distance(IntersectionPt2, HeadPt) Then
            CrossPline = L1
        Else
            CrossPline = L2
        End If

        '求钩头平行线
        Dim HookPline As Entity.Line
        ' NewPt lies where this line, one radius to the side of this end's direction flag, meets the chosen
        ' cross-line offset; when the cross line is square to the head line, NewPt is Radius
        ' along and Radius across from InterSectionPt, which gives the 45-degree slope, for
        ' example (0.05, 0.05) away.
        If If(StartHook, Me.StartHookDown, Me.EndHookDown) = True Then
            '弯钩在左或上
            HookPline = Entity.OffSet.OffsetAtRight(HeadLine, Radius)
        Else
            HookPline = Entity.OffSet.OffsetAtLeft(HeadLine, Radius)
        End If

        '求与另一个平行线的交点
        Dim NewPt As Double() = Entity.Cross.GetIntersection(HookPline, CrossPline)

        '还要求弯起的直线段
        Dim HookStartPline As New Entity.Line
        ' The diagonal runs from the original head-line and cross-line crossing to NewPt.
        HookStartPline.Pt1 = InterSectionPt.Clone
        HookStartPline.Pt2 = NewPt.Clone

        Dim HookFirstPline As Entity.Line
        ' The side of the diagonal's parallel line depends on both the end and its direction flag:
        ' for an end hook the sides are swapped relative to a start hook.
        If StartHook = True Then
            If StartHookDown = True Then
                HookFirstPline = Entity.OffSet.OffsetAtRight(HookStartPline, Radius) '画弯起钩头的平行线
            Else
                HookFirstPline = Entity.OffSet.OffsetAtLeft(HookStartPline, Radius) '画弯起钩头的平行线
            End If
        Else
            If EndHookDown = True Then
                HookFirstPline = Entity.OffSet.OffsetAtLeft(HookStartPline, Radius) '画弯起钩头的平行线
            Else
                HookFirstPline = Entity.OffSet.OffsetAtRight(HookStartPline, Radius) '画弯起钩头的平行线
            End If
        End If
        '弯起钩头不用加图像的一半就够了
        HookFirstPline = HookFirstPline.Extend(100, 100)
        ' InterSectionPt is reused as the bend corner where the extended parallel meets the
        ' head line; the following call finds the foot of the perpendicular dropped from NewPt
        ' onto that parallel, and the 1.0E-20 keeps -1/K finite when K is zero.
        InterSectionPt = Entity.Cross.GetIntersection(HeadLine, HookFirstPline)
        '求垂线
        Dim InterSectionPt360 As Double() = Entity.Cross.GetIntersection(InterSectionPt, HookFirstPline.Slope, NewPt, -1 / (HookFirstPline.Slope + 1.0E-20))
        '求另一个尾点
        Dim Pt As Double() = Maths.Geometry.PointAtLine(-HeadLength, InterSectionPt360, InterSectionPt)
        '生成钩头
        Dim Hook As New Shape.Curve
        ' The free end Pt is placed by PointAtLine with the negative head length from the
        ' perpendicular foot through the bend corner; corners are listed free end first for a
        ' start hook and bend first for an end hook.
        Dim CornerPt As Shape.CornerPt
        If StartHook = True Then
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = Pt.Clone
            CornerPt.Radius = 0
            Hook.Corner.Add(CornerPt)
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = InterSectionPt.Clone
            CornerPt.Radius = Radius
            Hook.Corner.Add(CornerPt)
        Else
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = InterSectionPt.Clone
            CornerPt.Radius = Radius
            Hook.Corner.Add(CornerPt)
            CornerPt = New Shape.CornerPt
            CornerPt.Pt = Pt.Clone
            CornerPt.Radius = 0
            Hook.Corner.Add(CornerPt)
        End If
        Return Hook
    End Function

    ''' <summary>
    ''' 起点和终点都是钩头,合并起来
    ''' </summary>
    ''' <param name="HookStart"></param>
    ''' <param name="MidLine"></param>
    ''' <param name="HookEnd"></param>
    ''' <remarks></remarks>
    Private Function MergeHooks(ByVal HookStart As Shape.Curve, ByVal MidLine As Shape.Curve,
                         ByVal HookEnd As Shape.Curve) As Shape.Curve
        ' Concatenates corner points: when a start hook exists, the centre line's first corner
        ' is skipped, and when an end hook exists, the last corner added so far is removed;
        ' for a straight bar with two 180-degree hooks this gives 3 + 1 − 1 + 3 = 6 corners.
        Dim Curve As New Shape.Curve
        Dim Count As Integer = 0
        If HookStart Is Nothing = False Then
            For i As Integer = 0 To HookStart.Corner.Count - 1
                Curve.Corner.Add(HookStart.Corner.Item(i))
            Next
        End If
        Dim Start As Integer = 0
        If MidLine Is Nothing = False Then
            ' The start hook's last corner already lies where the head line meets the cross
            ' line, so the centre line's own first corner is dropped.
            If HookStart Is Nothing = False Then
                Start = 1
            End If
            For i As Integer = Start To MidLine.Corner.Count - 1
                Curve.Corner.Add(MidLine.Corner.Item(i))
            Next
        End If
        If HookEnd Is Nothing = False Then
            If MidLine Is Nothing = False Then
                ' Drops the centre line's last corner, because the end hook's first corner
                ' replaces it.
                Curve.Corner.Remove(Curve.Corner(Curve.Corner.Count - 1))
            End If
            For i As Integer = 0 To HookEnd.Corner.Count - 1
                Curve.Corner.Add(HookEnd.Corner.Item(i))
            Next
        End If
        Return Curve
    End Function

    ''' <summary>
    ''' 获得弯钩长
    ''' </summary>
    ''' <param name="HookHead"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHookHeadLength(ByVal HookHead As Double) As Double
        ' A negative head value selects the standard straight length; zero or more is read as
        ' a user total length and reduced by the bend allowance.
        If HookHead < 0 Then
            Return Me.GetNew_HooKHeadLength()
        Else
            Return Me.GetUser_HooKHeadLength(HookHead)
        End If
    End Function

    ''' <summary>
    ''' 获得标准弯钩长
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetNew_HooKHeadLength() As Double
        ' Grade 1 uses 3 diameters and other grades 10, with the diameter scaled by 1/1000;
        ' diameter 20 and grade 2 gives 0.2.
        If Me.Data.Grade = 1 Then
            Return 3 * Me.Data.Diameter / 1000 '一级筋3d
        Else
            Return 10 * Me.Data.Diameter / 1000 '二三级筋10d
        End If
    End Function

    ''' <summary>
    ''' 获得用户的弯钩长
    ''' </summary>
    ''' <param name="UserHookLength">钩头总长</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUser_HooKHeadLength(ByVal UserHookLength As Double) As Double
        Dim TotalLength As Double
        ' Grade 1 subtracts 2.1416 radii and other grades 0.5708 radii; a user total of 0.2
        ' with diameter 20 and grade 2 gives 0.2 − 0.5708 × 0.05 = 0.17146.
        If Me.Data.Grade = 1 Then
            TotalLength = UserHookLength - 2.1416 * Me.HookRadius
        Else
            TotalLength = UserHookLength - 0.5708 * Me.HookRadius
        End If
        GetUser_HooKHeadLength = TotalLength
    End Function

    Public Function GetHookLength(ByVal HookHead As Double) As Double
        ' Uses a threshold of −0.01 rather than zero, so a value such as −0.005 is returned as
        ' is here, while GetHookHeadLength treats it as standard.
        If HookHead < -0.01 Then
            Return Me.GetNew_HookLength
        Else
            Return HookHead
        End If
    End Function

    ''' <summary>
    ''' 获得标准弯钩长
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>标准弯钩长是从弯钩起点到到切线的总长</remarks>
    Public Function GetNew_HookLength() As Double
        Return Me.GetNew_HookLength(True)
    End Function

    Private Function GetNew_HookLength(ByVal StartHook As Boolean) As Double
        ' Measures a standard hook by drawing the start or end hook on a horizontal test line from (0,
        ' 0) to (100, 0), using that end's angle, head length and direction flag and the
        ' current HookStyle.
        Dim Line As New Entity.Line
        Dim Pt1(2) As Double
        Dim Pt2(2) As Double
        Line.Pt1(0) = 0
        Line.Pt1(1) = 0
        Line.Pt2(0) = 100
        Line.Pt2(1) = 0
        Dim CrossLine As Entity.Line = If(StartHook, Line.GetStartCrossLine, Line.GetEndCrossLine)
        Dim Angle As Integer = If(StartHook, Me.StartHookAngle, Me.EndHookAngle)
        Dim Hook As Shape.Curve = Nothing
        If Angle = 45 Then
            Hook = Me.GetHook45(CrossLine, Line, StartHook)
        ElseIf Angle = 90 Then
            Hook = Me.GetHook90(CrossLine, Line, StartHook)
        ElseIf Angle = 180 Then
            Hook = Me.GetHook180(CrossLine, Line, StartHook)
        End If
        If Hook Is Nothing Then Return 0
        Dim Pline As Entity.Pline = Hook.GetPLine(0.1) '图形
        ' The hook's polyline length minus one hook radius is returned as the total standard
        ' hook length.
        Dim L As Double = Pline.Length - Me.HookRadius '求此弯钩总长
        Return L
    End Function

    ''' <summary>
    ''' 弯钩半径
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetHookRadius() As Double
        ' Grade 1 uses 1.75 diameters and other grades 2.5, scaled by 1/1000; diameter 10 and
        ' grade 1 gives 0.0175.
        If Me.Data.Grade = 1 Then
            Return 1.75 * Me.Data.Diameter / 1000 '一级筋 1.75d
        Else
            Return 2.5 * Me.Data.Diameter / 1000 '二三级筋 2.5d
        End If
    End Function

#End Region


End Class
