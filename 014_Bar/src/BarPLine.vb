Public Class BarPLine
    Public PLine0 As Entity.Pline
    ''' <summary>
    ''' DetailLine holds the finished outline, hooks included. Copy duplicates it, AverageLength
    ''' falls back to its length, and AddBarLine trims it and places it on the drawing.
    ''' </summary>
    Public MidLine As Shape.Curve, MidPLine As Entity.Pline, DetailLine As Entity.Pline, Data As Data
    Public StartX As Double, EndX As Double
    Public Enum AccordingStandard
        公路老规范
        铁路老规范
        公路04
        铁路04
    End Enum

    ''' <summary>
    ''' Only Data is set here. HookStyle starts as 不绘弯钩, the enum's first value, so no hooks are
    ''' drawn until a style is assigned. ScaleK reads as its default of 20 until a scale is set.
    ''' </summary>
    Public Sub New(ByVal Data As Data)
        Me.Data = Data
    End Sub

    ''' <summary>
    ''' 复制编辑钢筋线,线的形状,起弯,端弯,间距算法等钢筋图集配筋相关属性都会复制
    ''' </summary>
    Public Function Copy() As BarLine
        ' The new BarLine gets Data.Copy and DetailLine.Copy(False), plus the two hook directions
        ' and StartX/EndX. This method sets nothing else, so HookStyle, ScaleK, Index,
        ' LengthString, AverageLength, InsertPt and Count are left to the constructor.
        Dim B As New BarLine(Me.Data)
        B.Data = Me.Data.Copy
        B.DetailLine = DetailLine.Copy(False)
        B.StartHookDown = StartHookDown
        B.EndHookDown = EndHookDown
        B.StartX = StartX
        B.EndX = EndX
        Return B
    End Function

    ''' <summary>
    ''' With 不绘弯钩, GetStartHook and GetEndHook return Nothing. With 示意弯钩, the hook builders replace
    ''' true lengths and radii with fixed sizes derived from ScaleK. With 真实弯钩, they use the
    ''' grade-based values.
    ''' </summary>
    Public Enum HookEnum
        不绘弯钩
        真实弯钩
        示意弯钩
    End Enum
    Public Property Count As Integer
    ''' <summary>
    ''' GetDetail recomputes this on every read, so it reflects the current Data, HookStyle and
    ''' ScaleK; nothing is cached.
    ''' </summary>
    Public ReadOnly Property DetailPline(ByVal MidLine As Shape.Curve) As Entity.Pline
        Get
            Return GetDetail(MidLine)
        End Get
    End Property

    Public Property HookStyle As BarPLine.HookEnum

    ''' <summary>
    ''' 用户自定义缩放比例，全局唯一，在genDeatail之前完整指定, 用于超大弯钩的示意弯钩绘制
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ScaleK() As Double
        Get
            Dim Data As Double = Me.scaleK0
            ' Any stored value below 0.001, including the unset zero and negatives, reads as 20. A
            ' schematic hook tail of 1/ScaleK is therefore 0.05 until a scale is assigned.
            If Data < 0.001 Then
                Data = 20
            End If
            Return Data
        End Get
        Set(ByVal value As Double)
            scaleK0 = value
        End Set
    End Property
    Dim scaleK0 As Double

    '钢筋序号
    Public Property Index As String
        Get
            Return Index0
        End Get
        Set(ByVal value As String)
            Index0 = value
        End Set
    End Property
    Dim Index0 As String

    '弯钩半径=倍数*级别*直径
    Public ReadOnly Property HookRadius As Double
        Get
            Return GetHookRadius()
        End Get
    End Property

    '起点是否向下弯
    Public Property StartHookDown As Boolean
        Get
            Return StartHookDown0
        End Get
        Set(ByVal value As Boolean)
            StartHookDown0 = value
        End Set
    End Property
    Dim StartHookDown0 As Boolean

    '终点是否向下弯
    Public Property EndHookDown As Boolean
        Get
            Return EndHookDown0
        End Get
        Set(ByVal value As Boolean)
            EndHookDown0 = value
        End Set
    End Property
    Dim EndHookDown0 As Boolean
    '起弯角度，从Data中读取,如果角度为零，将按等级得到默认角度
    Public ReadOnly Property StartHookAngle() As Integer
        Get
            Dim Angle As Integer = Me.Data.StartHookAngle
            ' A zero angle falls back by grade: grade 1 gives 180 and grade 2 gives 90. Any other
            ' grade keeps 0, which matches none of the 45/90/180 branches, so no start hook is
            ' drawn.
            If Angle = 0 Then
                If Me.Data.Grade = 1 Then Angle = 180
                If Me.Data.Grade = 2 Then Angle = 90
            End If
            Return Angle
        End Get
    End Property

    '端弯角度，从Data中读取
    Public ReadOnly Property EndHookAngle() As Integer
        Get
            Dim Angle As Integer = Me.Data.EndHookAngle
            ' This uses the same fallback as the start angle. An end angle other than 45, 90 or
            ' 180 leaves the end hook as Nothing.
            If Angle = 0 Then
                If Me.Data.Grade = 1 Then Angle = 180
                If Me.Data.Grade = 2 Then Angle = 90
            End If
            Return Angle
        End Get
    End Property

    '在表格中显示的数据字符串，外部计算时赋值，在显示中读取
    Public Property LengthString As String
        Get
            Return LengthString0
        End Get
        Set(ByVal value As String)
            LengthString0 = value
        End Set
    End Property
    Dim LengthString0 As String

    '起点带弯钩总长，根据弯钩计算方法（目前三种：旧调用钢筋图集，新按弯钩的直段定义，和用户给定长度）以及缩放比例和弯钩图形大小等计算得到
    Public ReadOnly Property StartHookHeadLength As Double
        Get
            ' Data.StartHookHead selects the method in GetHookHeadLength: -1 and -2 are flags, and
            ' any other value is a user-given length.
            Return GetHookHeadLength(Me.Data.StartHookHead)
        End Get
    End Property

    '端点带弯钩总长，根据弯钩计算方法（目前三种：旧调用钢筋图集，新按弯钩的直段定义，和用户给定长度）以及缩放比例和弯钩图形大小等计算得到
    Public ReadOnly Property EndHookHeadLength As Double
        Get
            Return GetHookHeadLength(Me.Data.EndHookHead)
        End Get
    End Property

    '钢筋弯钩的直段长度（从起点到直弧分界），等于半径*Sin(角度)
    Public ReadOnly Property StartHookLength As Double
        Get
            Return GetHookLength(Me.Data.StartHookHead)
        End Get
    End Property

    '钢筋弯钩的直段长度（从端点到直弧分界），等于半径*Sin(角度)
    Public ReadOnly Property EndHookLength As Double
        Get
            Return GetHookLength(Me.Data.EndHookHead)
        End Get
    End Property

    '钢筋的平均长度，默认来自DetailLine，外部计算时赋值
    Public Property AverageLength As Double
        Get
            Dim Data As Double = Me.AverageLength0
            ' A stored zero means not assigned, so the current DetailLine length is returned
            ' instead; assigning 0 restores this fallback.
            If Data = 0 Then
                Data = Me.DetailLine.Length
            End If
            Return Data
        End Get
        Set(ByVal value As Double)
            AverageLength0 = value
        End Set
    End Property
    Dim AverageLength0 As Double
    '钢筋在视图中的定位点，用于排列序号
    Public Property InsertPt As Double()
        Get
            Return InsertPt0
        End Get
        Set(ByVal value As Double())
            InsertPt0 = value
        End Set
    End Property
    Dim InsertPt0() As Double

    '计算细线，细部线group表的普通PLine，一般把DetailPline转换为厚度PLine送入集合
    Public Overridable Function GetDetail(ByVal MidLine As Shape.Curve) As Entity.Pline
        ' Hooks are built from the middle line's first and last segments, then MergeCurve splices
        ' them onto it. GetPLine(0.01) turns the cornered curve, with its radii, into a polyline.
        If MidLine Is Nothing Then Return Nothing
        Dim StartHook As Shape.Curve, EndHook As Shape.Curve, NewCurve As Shape.Curve, NewPLine As Entity.Pline
        StartHook = GetStartHook(MidLine)
        EndHook = GetEndHook(MidLine)
        NewCurve = MergeCurve(StartHook, MidLine, EndHook)
        NewPLine = NewCurve.GetPLine(0.01)
        Return NewPLine
    End Function
    Public Overridable Function GetDetail(ByVal MidPLine As Entity.Pline) As Entity.Pline
        If MidPLine Is Nothing Then Return Nothing
        Dim StartHook As Shape.Curve, EndHook As Shape.Curve, NewCurve As Shape.Curve, NewPLine As Entity.Pline
        ' The polyline is turned into a Shape.Curve first, so this overload follows the same hook
        ' and merge path as the Curve overload.
        Dim Line As Shape.Curve = Shape.Curve.GetPLinePoint(MidPLine)
        StartHook = GetStartHook(Line)
        EndHook = GetEndHook(Line)
        NewCurve = MergeCurve(StartHook, Line, EndHook)
        NewPLine = NewCurve.GetPLine(0.01)
        Return NewPLine
    End Function

    '计算终点弯钩
    Public Function GetEndHook(ByVal MidLine As Shape.Curve) As Shape.Curve
        Dim EndHook As Shape.Curve, EndPt As Entity.Line, CrossLine As Entity.Line
        ' A curve without corners yields no hook; the Data and BarSet checks below also return
        ' Nothing.
        If MidLine.Corner Is Nothing OrElse MidLine.Corner.Count = 0 Then Return Nothing
        EndHook = Nothing
        EndPt = MidLine.GetEndLine
        ' The end hook is built against the last segment and its end cross line. False tells the
        ' builder to work from the segment's end side and to use the end corner order.
        CrossLine = EndPt.GetEndCrossLine
        If Me.Data Is Nothing OrElse Me.Data.BarSet Is Nothing Then Return Nothing
        ' The test uses the true-scale head length even for 示意弯钩, so a bar whose computed head
        ' length is at most 0.001 gets no schematic hook either. Example: grade 1, diameter 20,
        ' user head 0.07 gives 0.07 - 2.1416*0.035 ≈ -0.005, so no hook.
        If EndHookHeadLength > 0.001 And HookStyle <> BarPLine.HookEnum.不绘弯钩 Then
            If Me.EndHookAngle = 45 Then
                EndHook = GetHook45(CrossLine, EndPt, False)
            ElseIf Me.EndHookAngle = 90 Then
                EndHook = GetHook90(CrossLine, EndPt, False)
            ElseIf Me.EndHookAngle = 180 Then
                EndHook = GetHook180(CrossLine, EndPt, False)
            End If
        End If
        Return EndHook
    End Function
    '计算起点弯钩
    Public Function GetStartHook(ByVal MidLine As Shape.Curve) As Shape.Curve
        Dim StartHook As Shape.Curve, StartPt As Entity.Line, CrossLine As Entity.Line
        If MidLine.Corner Is Nothing OrElse MidLine.Corner.Count = 0 Then Return Nothing
        StartHook = Nothing
        StartPt = MidLine.GetStartLine
        ' This mirrors GetEndHook, using the first segment, its start cross line and True.
        CrossLine = StartPt.GetStartCrossLine
        If Me.Data Is Nothing OrElse Me.Data.BarSet Is Nothing Then Return Nothing
        If StartHookHeadLength > 0.001 And HookStyle <> BarPLine.HookEnum.不绘弯钩 Then
            If Me.StartHookAngle = 45 Then
                StartHook = GetHook45(CrossLine, StartPt, True)
            ElseIf Me.StartHookAngle = 90 Then
                StartHook = GetHook90(CrossLine, StartPt, True)
            ElseIf Me.StartHookAngle = 180 Then
                StartHook = GetHook180(CrossLine, StartPt, True)
            End If
        End If
        Return StartHook
    End Function
    '计算弯钩180度
    Public Function GetHook180(ByVal CrossLine As Entity.Line, ByVal HeadLine As Entity.Line, ByVal StartHook As Boolean) As Shape.Curve
        Dim HookHeadLength As Double, CrossPt() As Double, DirectLine As Entity.Line, HookPt() As Double, CurvePt() As Double, NewCurve As Shape.Curve, NewPt As Shape.CornerPt, HookRadius As Double
        If StartHook Then
            HookHeadLength = StartHookHeadLength
        Else
            HookHeadLength = EndHookHeadLength
        End If
        ' True-scale hooks offset the tail sideways by twice the bend radius, e.g. 0.1 for grade
        ' 2, diameter 20. Schematic hooks use 1/ScaleK for both the offset and the tail, with
        ' radius 0, which gives sharp corners.
        Dim HookDistance As Double = 2 * Me.HookRadius
        HookRadius = Me.HookRadius
        If Me.HookStyle = BarPLine.HookEnum.示意弯钩 Then
            HookHeadLength = 1 / ScaleK
            HookDistance = 1 / ScaleK
            HookRadius = 0
        End If
        ' CrossPt is where the bar segment meets the cross line. It becomes the hook corner that
        ' MergeCurve lays over the bar's own end point.
        CrossPt = Entity.Cross.GetIntersection(HeadLine, CrossLine)
        ' StartHookDown for a start hook, or EndHookDown for an end hook, picks the offset side,
        ' right when true and left when false. The extra 0.0001 keeps the offset line apart from
        ' HeadLine even when HookDistance is 0.
        If HookDown(StartHook) Then
            DirectLine = Entity.OffSet.OffsetAtRight(HeadLine, HookDistance + 0.0001)
        Else
            DirectLine = Entity.OffSet.OffsetAtLeft(HeadLine, HookDistance + 0.0001)
        End If
        ' HookPt is the far corner of the U, on the offset line level with CrossPt.
        HookPt = Entity.Cross.GetIntersection(DirectLine, CrossLine)
        If StartHook Then
            ' The tail tip is set HookHeadLength from HookPt along the offset line: toward Pt2 for
            ' a start hook, back over the bar, and toward Pt1 for an end hook.
            CurvePt = Maths.Geometry.PointAtLine(HookHeadLength, HookPt, DirectLine.Pt2)
        Else
            CurvePt = Maths.Geometry.PointAtLine(HookHeadLength, HookPt, DirectLine.Pt1)
        End If

        NewCurve = New Shape.Curve
        ' Start hooks list tip, HookPt, CrossPt so the curve runs into the bar; end hooks list
        ' them in reverse so it runs out of it. Both bend corners carry HookRadius, and the tip
        ' has radius 0.
        If StartHook Then
            NewPt = New Shape.CornerPt
            NewPt.Pt = CurvePt.Clone
            NewPt.Radius = 0
            NewCurve.Corner.Add(NewPt)

            NewPt = New Shape.CornerPt
            NewPt.Pt = HookPt.Clone
            NewPt.Radius = HookRadius
            NewCurve.Corner.Add(NewPt)

            NewPt = New Shape.CornerPt
            NewPt.Pt = CrossPt.Clone
            NewPt.Radius = HookRadius
            NewCurve.Corner.Add(NewPt)
        Else
            NewPt = New Shape.CornerPt
            NewPt.Pt = CrossPt.Clone
            NewPt.Radius = HookRadius
            NewCurve.Corner.Add(NewPt)

            NewPt = New Shape.CornerPt
            NewPt.Pt = HookPt.Clone
            NewPt.Radius = HookRadius
            NewCurve.Corner.Add(NewPt)

            NewPt = New Shape.CornerPt
            NewPt.Pt = CurvePt.Clone
            NewPt.Radius = 0
            NewCurve.Corner.Add(NewPt)
        End If

        Return NewCurve
    End Function

    '计算弯钩
    Public Function GetHook90(ByVal CrossLine As Entity.Line, ByVal HeadLine As Entity.Line, ByVal StartHook As Boolean) As Shape.Curve
        Dim HookHeadLength As Double, Hook As Shape.Curve, HookPt() As Double, FirstPt() As Double, TmpLine2 As Entity.Line, TmpLine As Entity.Line, PtLine3 As Entity.Line, PtLine4 As Entity.Line, CrossLine1 As Entity.Line, PT0() As Double, PT1() As Double, PT2() As Double, NewPt As Shape.CornerPt, HookRadius As Double
        If StartHook Then
            HookHeadLength = StartHookHeadLength
        Else
            HookHeadLength = EndHookHeadLength
        End If
        HookRadius = Me.HookRadius
        If Me.HookStyle = BarPLine.HookEnum.示意弯钩 Then
            HookHeadLength = 1 / ScaleK
            HookRadius = 0
        End If

        ' Gap is the bend radius but never below 0.01, so the sideways offset stays nonzero in
        ' schematic mode, where the radius is 0.
        Dim Gap As Double = HookRadius
        If Gap < 0.01 Then Gap = 0.01
        TmpLine2 = CrossLine.Extend(10, 10)
        PtLine3 = Entity.OffSet.OffsetAtLeft(TmpLine2, Gap)
        PtLine4 = Entity.OffSet.OffsetAtRight(TmpLine2, Gap)
        PT1 = Entity.Cross.GetIntersection(HeadLine, PtLine3)
        PT2 = Entity.Cross.GetIntersection(HeadLine, PtLine4)
        If Maths.Geometry.Distance(PT1, HeadLine.Pt2) < Maths.Geometry.Distance(PT2, HeadLine.Pt2) Then
            CrossLine1 = PtLine3
        Else
            CrossLine1 = PtLine4
        End If

        If HookDown(StartHook) Then
            ' TmpLine is HeadLine moved sideways by Gap. Its point beside the hooked end gives the
            ' direction of the hook leg.
            TmpLine = Entity.OffSet.OffsetAtRight(HeadLine, Gap)
        Else
            TmpLine = Entity.OffSet.OffsetAtLeft(HeadLine, Gap)
        End If
        If StartHook Then
            FirstPt = TmpLine.Pt1.Clone
            PT0 = HeadLine.Pt1.Clone
        Else
            FirstPt = TmpLine.Pt2.Clone
            PT0 = HeadLine.Pt2.Clone
        End If

        ' A negative distance puts HookPt beyond FirstPt, away from PT0, so the leg from PT0
        ' measures Gap plus HookHeadLength. Example: schematic at the default scale gives 0.01 +
        ' 0.05 = 0.06.
        HookPt = Maths.Geometry.PointAtLine(-HookHeadLength, FirstPt, PT0)
        Hook = New Shape.Curve
        ' The bend corner PT0 is the bar's own end point with HookRadius, so MergeCurve can drop
        ' the bar's duplicate corner. The tip has radius 0.
        If StartHook Then '起弯
            NewPt = New Shape.CornerPt
            NewPt.Pt = HookPt.Clone
            NewPt.Radius = 0
            Hook.Corner.Add(NewPt)

            NewPt = New Shape.CornerPt
            NewPt.Pt = PT0.Clone
            NewPt.Radius = HookRadius
            Hook.Corner.Add(NewPt)
        Else
            NewPt = New Shape.CornerPt
            NewPt.Pt = PT0.Clone
            NewPt.Radius = HookRadius
            Hook.Corner.Add(NewPt)

            NewPt = New Shape.CornerPt
            NewPt.Pt = HookPt.Clone
            NewPt.Radius = 0
            Hook.Corner.Add(NewPt)
        End If

        Return Hook
    End Function

    '计算弯钩
    Public Function GetHook45(ByVal CrossLine As Entity.Line, ByVal HeadLine As Entity.Line, ByVal StartHook As Boolean) As Shape.Curve
        Dim HookHeadLength As Double, DirectLine As Entity.Line, CrossLine1 As Entity.Line, HookPt() As Double, VerticalPt() As Double, CrossPt() As Double, NewCurve As Shape.Curve, OffsetLine1 As Entity.Line, OffsetLine2 As Entity.Line, CurvePt() As Double, Pt0() As Double, NewPt As Shape.CornerPt, HookRadius1 As Double, HookRadius2 As Double, line1 As Entity.Line, CrossPt1() As Double, CrossPt2() As Double, Pt3() As Double
        If StartHook Then
            HookHeadLength = StartHookHeadLength
        Else
            HookHeadLength = EndHookHeadLength
        End If
        ' Both radii start equal. Schematic mode uses 0.001/ScaleK (0.00005 at the default scale)
        ' instead of 0, so the construction lines below stay distinct.
        HookRadius1 = Me.HookRadius
        HookRadius2 = Me.HookRadius
        If Me.HookStyle = BarPLine.HookEnum.示意弯钩 Then
            HookHeadLength = 1 / ScaleK
            HookRadius1 = 0.001 / ScaleK
            HookRadius2 = 0.001 / ScaleK
        End If

        CrossPt = Entity.Cross.GetIntersection(HeadLine, CrossLine)
        ' The cross line is shifted by the radius both ways. The copy whose crossing with HeadLine
        ' lies nearer Pt0 is kept: Pt2 for a start hook and Pt1 for an end hook, i.e. toward the
        ' bar's interior.
        OffsetLine1 = Entity.OffSet.OffsetAtLeft(CrossLine, HookRadius1)
        OffsetLine2 = Entity.OffSet.OffsetAtRight(CrossLine, HookRadius1)
        CrossPt1 = Entity.Cross.GetIntersection(HeadLine, OffsetLine1)
        CrossPt2 = Entity.Cross.GetIntersection(HeadLine, OffsetLine2)
        Pt0 = HeadLine.Pt2.Clone
        If Not StartHook Then Pt0 = HeadLine.Pt1.Clone
        If Maths.Geometry.Distance(CrossPt1, Pt0) < Maths.Geometry.Distance(CrossPt2, Pt0) Then
            CrossLine1 = OffsetLine1
        Else
            CrossLine1 = OffsetLine2
        End If

        If HookDown(StartHook) Then
            DirectLine = Entity.OffSet.OffsetAtRight(HeadLine, HookRadius1)
        Else
            DirectLine = Entity.OffSet.OffsetAtLeft(HeadLine, HookRadius1)
        End If
        ' VerticalPt lies on the sideways-offset bar line where it meets the shifted cross line,
        ' one radius sideways and one radius inward from CrossPt.
        VerticalPt = Entity.Cross.GetIntersection(DirectLine, CrossLine1)
        ' line1 runs diagonally from CrossPt to VerticalPt. It is offset by the radius, to the
        ' opposite side for end hooks, then extended by 100 both ways so that its crossing with
        ' HeadLine is found even beyond the short segment.
        line1 = New Entity.Line
        line1.Pt1 = CrossPt.Clone
        line1.Pt2 = VerticalPt.Clone
        If StartHook Then
            If Me.StartHookDown Then
                line1 = Entity.OffSet.OffsetAtRight(line1, HookRadius1)
            Else
                line1 = Entity.OffSet.OffsetAtLeft(line1, HookRadius1)
            End If
        Else
            If Me.EndHookDown Then
                line1 = Entity.OffSet.OffsetAtLeft(line1, HookRadius1)
            Else
                line1 = Entity.OffSet.OffsetAtRight(line1, HookRadius1)
            End If
        End If
        line1 = line1.Extend(100, 100)
        ' CrossPt moves to where the offset diagonal meets the bar, and this point becomes the
        ' bend corner.
        CrossPt = Entity.Cross.GetIntersection(HeadLine, line1)
        ' Pt3 is where the line through CrossPt with the diagonal's slope K meets the line through
        ' VerticalPt with slope -1/K. The 1.0E-20 keeps -1/K finite when K is zero.
        Pt3 = Entity.Cross.GetIntersection(CrossPt, line1.Slope, VerticalPt, -1 / (line1.Slope + 1.0E-20))

        ' The tip lies HookHeadLength beyond Pt3 along the diagonal, away from CrossPt.
        CurvePt = Maths.Geometry.PointAtLine(-HookHeadLength, Pt3, CrossPt)
        NewCurve = New Shape.Curve
        ' As in the other builders, start hooks end at the bend corner and end hooks begin there,
        ' so MergeCurve can splice them over the bar's end corner.
        If StartHook Then
            NewPt = New Shape.CornerPt
            NewPt.Pt = CurvePt.Clone
            NewPt.Radius = 0
            NewCurve.Corner.Add(NewPt)

            NewPt = New Shape.CornerPt
            NewPt.Pt = CrossPt.Clone
            NewPt.Radius = HookRadius2
            NewCurve.Corner.Add(NewPt)
        Else
            NewPt = New Shape.CornerPt
            NewPt.Pt = CrossPt.Clone
            NewPt.Radius = HookRadius2
            NewCurve.Corner.Add(NewPt)

            NewPt = New Shape.CornerPt
            NewPt.Pt = CurvePt.Clone
            NewPt.Radius = 0
            NewCurve.Corner.Add(NewPt)
        End If

        Return NewCurve
    End Function


    ''' <summary>
    ''' A start hook's last corner replaces the middle line's first corner, and an end hook's first
    ''' corner replaces the merged curve's last corner. Example: hooks of 3 corners and a middle of
    ''' 4 give 3 + 3 - 1 + 3 = 8 corners.
    ''' </summary>
    Private Function MergeCurve(ByVal StartHook As Shape.Curve, ByVal MidLine As Shape.Curve, ByVal EndHook As Shape.Curve) As Shape.Curve
        Dim I As Integer, NewCurve As Shape.Curve, StartIndex As Integer = 0, EndIndex As Integer = 0
        NewCurve = New Shape.Curve
        If StartHook IsNot Nothing Then
            For I = 0 To StartHook.Corner.Count - 1
                NewCurve.Corner.Add(StartHook.Corner(I))
            Next
        End If
        StartIndex = 0
        If MidLine IsNot Nothing Then
            If StartHook IsNot Nothing Then
                StartIndex = 1
            End If
            EndIndex = MidLine.Corner.Count - 1
            For I = StartIndex To EndIndex
                NewCurve.Corner.Add(MidLine.Corner(I))
            Next
        End If
        ' When MidLine is Nothing, no corner is removed and the end hook is appended whole.
        If EndHook IsNot Nothing Then
            If MidLine IsNot Nothing Then
                NewCurve.Corner.Remove(NewCurve.Corner(NewCurve.Corner.Count - 1))
            End If
            For I = 0 To EndHook.Corner.Count - 1
                NewCurve.Corner.Add(EndHook.Corner(I))
            Next
        End If
        Return NewCurve
    End Function

    ''' <summary>
    ''' -1 selects the old method and -2 the new one; any other value is treated as a user-given
    ''' length that includes the bend.
    ''' </summary>
    Public Function GetHookHeadLength(ByVal HookHead As Double) As Double
        If HookHead = -1 Then '采用此标志，0.002直径钢筋可以画示意小弯钩
            Return GetOld_HooKHeadLength()
        ElseIf HookHead = -2 Then
            Return GetNew_HooKHeadLength()
        Else
            Return GetUser_HooKHeadLength(HookHead)
        End If
    End Function
    '旧调用钢筋图集，公路Ⅰ级钢筋为6.25d，Ⅱ级钢筋为4.25d考虑弯钩缩小0.34Ra
    Public Function GetOld_HooKHeadLength() As Double
        ' Example: grade 1, diameter 20 gives 6.25*0.02 - 2.142*0.035 = 0.05003. Any grade other
        ' than 1 takes the second formula.
        If Me.Data.Grade = 1 Then
            Return 6.25 * Me.Data.Diameter / 1000 - 2.142 * Me.HookRadius
        Else
            Return 4.25 * Me.Data.Diameter / 1000 - 0.571 * Me.HookRadius
        End If
    End Function

    '新09前调用法，按照GB50010-2010第8.3.1条规定 1 180°弯钩时,不应小于钢筋直径的3.5倍　，不用考虑弯钩减小值。
    Public Overridable Function GetNew_HooKHeadLength() As Double
        If Me.Data.Grade = 1 Then
            ' Grade 1 gives 3d and every other grade 10d, with no radius deduction. For example,
            ' diameter 12, grade 2 gives 0.12.
            Return 3 * Me.Data.Diameter / 1000
        Else
            Return 10 * Me.Data.Diameter / 1000
        End If
    End Function

    '用户自定义弯钩数据+弯钩弧度
    Public Function GetUser_HooKHeadLength(ByVal UserHookLength As Double) As Double
        ' The user length includes the bend, so a multiple of the radius is subtracted. Grade 2,
        ' diameter 20, 0.2 gives 0.2 - 0.5708*0.05 = 0.17146; a result at most 0.001 suppresses
        ' the hook.
        If Me.Data.Grade = 1 Then
            Return UserHookLength - 2.1416 * Me.HookRadius
        Else
            Return UserHookLength - 0.5708 * Me.HookRadius
        End If
    End Function

    '代码计算，设计输入，旧法计算
    Public Function GetHookLength(ByVal HookHead As Double) As Double
        If HookHead = -1 Then '采用此标志，0.002直径钢筋可以画示意小弯钩
            Return GetOld_HookLength()
        ElseIf HookHead = -2 Then
            Return GetNew_HookLength()
        Else
            ' Any value other than the two flags is returned unchanged as the straight length.
            Return HookHead
        End If
    End Function
    '钢筋弯钩的直段长度，Ⅰ级＝12.5d，Ⅱ级＝8.5d
    Public Function GetOld_HookLength() As Double
        ' Here the diameter is divided by 2000. For example, grade 1, diameter 20 gives
        ' 12.5*20/2000 = 0.125.
        If Me.Data.Grade = 1 Then
            Return 12.5 * Me.Data.Diameter / 2000
        Else
            Return 8.5 * Me.Data.Diameter / 2000
        End If
    End Function

    '新法求钢筋弯钩的直段长度Hook向上，HeadLine向右，起始点在圆弧和直线交点
    Public Function GetNew_HookLength() As Double
        Dim HeadLine As Entity.Line, Pline As Entity.Pline, Length As Double, ArcMidPt() As Double, CenterPt() As Double, CrossLine As Entity.Line, Hook As Shape.Curve

        ' A reference bar from (0,0) to (100,0) keeps the measurement independent of the drawing.
        ' The hook is built as a start hook with the current style, radius and head length, and
        ' its polyline length minus one radius is returned. The builders read head length, not
        ' hook length, so this call does not recurse.
        HeadLine = New Entity.Line
        ArcMidPt = New Double(2) {}
        CenterPt = New Double(2) {}
        HeadLine.Pt1(0) = 0
        HeadLine.Pt1(1) = 0
        HeadLine.Pt2(0) = 100
        HeadLine.Pt2(1) = 0
        CrossLine = HeadLine.GetStartCrossLine
        Hook = Nothing
        If Me.StartHookAngle = 45 Then
            Hook = GetHook45(CrossLine, HeadLine, True)
        ElseIf Me.StartHookAngle = 90 Then
            Hook = GetHook90(CrossLine, HeadLine, True)
        ElseIf Me.StartHookAngle = 180 Then
            Hook = GetHook180(CrossLine, HeadLine, True)
        End If
        If Hook Is Nothing Then Return 0
        Pline = Hook.GetPLine(0.1)
        Length = Pline.Length - Me.HookRadius
        Return Length
    End Function

    Public Shared Sub AddBarLine(MySys As SystemData.Datas, List As Entity.List, XBar As BarLine(), Optional LeftTrim As Entity.Pline = Nothing, Optional RightTrim As Entity.Pline = Nothing)
        ' A Nothing array adds nothing. Each element goes through the single-bar overload, which
        ' skips Nothing entries.
        If XBar Is Nothing Then Return
        For I As Integer = 0 To UBound(XBar)
            AddBarLine(MySys, List, XBar(I), LeftTrim, RightTrim)
        Next
    End Sub
    Public Shared Sub AddBarLine(MySys As SystemData.Datas, List As Entity.List, XBar As BarLine, Optional LeftTrim As Entity.Pline = Nothing, Optional RightTrim As Entity.Pline = Nothing)
        Dim TrimLine As Entity.Pline
        If XBar Is Nothing Then Return
        If XBar.DetailLine Is Nothing Then Return
        ' Bars without an outline, or with length at most 0.01, add nothing.
        If XBar.DetailLine.Length <= 0.01 Then Return
        TrimLine = XBar.DetailLine.Copy(False)
        ' Trim's result replaces TrimLine; when it is Nothing, no polyline is added.
        TrimLine = Entity.GetTrim.Trim(TrimLine, LeftTrim, RightTrim)
        If TrimLine IsNot Nothing Then
            ' The line is scaled and shifted with the system's ScaleK and BasePt into drawing
            ' coordinates, put on layer "bar" and appended to List.PLines.
            TrimLine = Entity.Pline.ChangeCoordinates(TrimLine, MySys.ScaleK, MySys.BasePt)
            TrimLine.Layer = "bar"
            List.PLines.Add(TrimLine)
        End If
    End Sub


    Private Function HookDown(ByVal StartHook As Boolean) As Boolean
        If StartHook Then Return Me.StartHookDown
        Return Me.EndHookDown
    End Function

    '弯钩半径=倍数*级别*直径,Ⅰ级＝1.75ｄ，Ⅱ级＝2.5ｄ
    Public Function GetHookRadius() As Double
        ' Grade 1 gives 1.75d and every other grade 2.5d, with the diameter divided by 1000; grade
        ' 2, diameter 20 gives 0.05. This radius feeds the hook geometry and every head-length
        ' formula.
        If Me.Data.Grade = 1 Then
            Return 1.75 * Me.Data.Diameter / 1000
        Else
            Return 2.5 * Me.Data.Diameter / 1000
        End If
    End Function


End Class
