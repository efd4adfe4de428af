Imports Entity
Imports DataIO
Imports Shape

''' <summary>
''' Holds one drawing segment's range in beam coordinates and the trim lines built from it.
''' GetRangeTrimLine and GetBarTrimLine must run after StartX, EndX, the indexes, the lengths and
''' the segment data are set, and before any AddList, AddListA or AddListB call, because those calls
''' read the trim fields at call time.
''' </summary>
Public Class DrawingRangeV

    Public DwgVRange As DrawingVerticalRange
    '材料范围裁剪
    Public LeftTrim As Pline'顶部纵筋不超筋
    Public RightTrim As Pline'顶部纵筋不超筋

    ''' <summary>
    ''' Built by GetBarTrimLine at StartX - LeftExtendLengthA and EndX + RightExtendLengthA.
    ''' AddListA uses this pair.
    ''' </summary>
    Public LeftTrimA As Pline'底部纵筋送柱内侧
    Public RightTrimA As Pline'底部纵筋送柱内侧

    ''' <summary>
    ''' Built by GetBarTrimLine with the B extension lengths, which are StaggerLength shorter than
    ''' the A ones whenever the extension applies. AddListB uses this pair.
    ''' </summary>
    Public LeftTrimB As Pline'底部纵筋超柱内侧
    Public RightTrimB As Pline'底部纵筋超柱内侧

    '绘制范围 
    Public StartX As Double '绘制开始部位
    Public EndX As Double '绘制截止部位

    Public RangeXi As Double '绘制开始部位
    Public RangeXj As Double '绘制截止部位
    '相关属性
    Public LeftIndex As Integer '左端：在跨的序号位置
    Public RightIndex As Integer '右端：在跨的序号位置

    Public Beam As Datas
    Public SystemInfo As SystemData.Datas
    ' The range's segment, diaphragms and size are those of its beam.
    Private ReadOnly Property _DwgSeg As Segment
        Get
            Return Beam.Segment
        End Get
    End Property
    Private ReadOnly Property _DwgGrids As List(Of DataGrid)
        Get
            Return Beam.Grids
        End Get
    End Property
    Private ReadOnly Property _DwgSize As BeamSize
        Get
            Return Beam.SizeData
        End Get
    End Property
    Private _BarExtendOutLength As Double   '锚固长度
    Private _StaggerLength As Double     '错台距离
    '*************************
    '在范围内--start---
    '***************************************
    ''' <summary>
    '''  判断是否在范围内
    ''' </summary>
    ''' <param name="Xk">位置</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InRange(Xk As Double) As Boolean
        ' Both ends are inclusive. With StartX=0 and EndX=6000, Xk=6000 returns True.
        If Xk >= StartX And Xk <= EndX Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The test is for overlap of [Xi, Xj] with [StartX, EndX], and touching counts. With a range
    ''' of 0–6000, Xi=5000 and Xj=7000 returns True, and Xi=6000 and Xj=8000 also returns True.
    ''' </summary>
    Public Function InRange(Xi As Double, Xj As Double) As Boolean
        If Xi <= EndX And Xj >= StartX Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The result holds only the kept values, in their original order. When none are kept, the
    ''' result is an empty array.
    ''' </summary>
    Public Function InRange(Xk() As Double) As Double()
        Dim Xvs(0) As Double
        ReDim Xvs(UBound(Xk))
        Dim Num As Integer = 0
        For i As Integer = 0 To UBound(Xk)
            ' The tolerance is 1/10000 below StartX but 1/1000 above EndX. A value 0.0005 past
            ' EndX is kept, while a value 0.0005 before StartX is not.
            If Xk(i) + 1 / 10000 >= StartX And Xk(i) - 1 / 1000 <= EndX Then
                Xvs(Num) = Xk(i)
                Num = Num + 1
            End If
        Next
        ReDim Preserve Xvs(Num - 1)
        Return Xvs
    End Function
    Public ReadOnly Property StartSide As Boolean
        '******************************************
        ''' <summary>
        '''  是否在端部 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        '******************************************
        Get
            ' True when the range begins at the left end of the beam, within 0.001 of zero.
            Return Math.Abs(StartX) < 1 / 1000
        End Get
    End Property
    Public ReadOnly Property EndSide As Boolean
        '******************************************
        ''' <summary>
        ''' 是否达到另一侧 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        '******************************************
        Get
            ' True when EndX lies within 0.001 of the total beam length _DwgSize.SumL, in either
            ' direction.
            Return Math.Abs(EndX - _DwgSize.SumL) < 1 / 1000
        End Get
    End Property
    Public Property BarExtendOutLength() As Double
        Get
            Return _BarExtendOutLength
        End Get
        Set(ByVal value As Double)
            _BarExtendOutLength = value
        End Set
    End Property
    Public Property StaggerLength() As Double
        Get
            Return _StaggerLength
        End Get
        Set(ByVal value As Double)
            _StaggerLength = value
        End Set
    End Property
    Public ReadOnly Property RangeLength() As Double
        Get
            Return EndX - StartX
        End Get
    End Property
    ''' <summary>
    ''' This value is recomputed on every read from LeftIndex, StartX and ConUnits. Changing those
    ''' fields after GetBarTrimLine leaves the A and B trim lines stale.
    ''' </summary>
    Public ReadOnly Property LeftExtendLengthA() As Double
        Get
            Return GetLeftBarAnchorageLength()
        End Get
    End Property
    Public ReadOnly Property RightExtendLengthA() As Double
        Get
            Return GetRightBarAnchorageLength()
        End Get
    End Property
    Public ReadOnly Property LeftExtendLengthB() As Double
        Get
            Return GetLeftBarAnchorageLength2()
        End Get
    End Property
    Public ReadOnly Property RightExtendLengthB() As Double
        Get
            Return GetRightBarAnchorageLength2()
        End Get
    End Property
    ''' <summary>
    ''' Returns BarExtendOutLength when the unit before LeftIndex has LeftBarExtend set, and 0
    ''' otherwise. For example, LeftIndex=2 with ConUnits(1).LeftBarExtend True,
    ''' BarExtendOutLength=600 and StartX=3000 gives 600.
    ''' </summary>
    Private Function GetLeftBarAnchorageLength() As Double
        Dim Res As Double = 0
        If LeftIndex > 0 AndAlso _DwgSeg.ConUnits(LeftIndex - 1).LeftBarExtend = True Then
            Res = BarExtendOutLength
        End If
        '考虑端柱再出
        If StartX < 0.1 Then
            Res = 0
        End If
        Return Res
    End Function
    ''' <summary>
    ''' Works like GetLeftBarAnchorageLength but subtracts StaggerLength. With 600 and 200 this
    ''' gives 400, so LeftTrimB sits 200 closer to StartX than LeftTrimA. If StaggerLength exceeds
    ''' BarExtendOutLength, the result is negative and the line falls inside the range.
    ''' </summary>
    Private Function GetLeftBarAnchorageLength2() As Double
        Dim Res As Double = 0
        If LeftIndex > 0 AndAlso _DwgSeg.ConUnits(LeftIndex - 1).LeftBarExtend = True Then
            Res = BarExtendOutLength - StaggerLength
        End If
        '考虑端柱再出
        If StartX < 0.1 Then
            Res = 0
        End If
        Return Res
    End Function
    ''' <summary>
    ''' This is the mirror of the left rule. It reads RightBarExtend on the unit before RightIndex.
    ''' </summary>
    Private Function GetRightBarAnchorageLength() As Double
        Dim Res As Double = 0
        If RightIndex > 0 AndAlso _DwgSeg.ConUnits(RightIndex - 1).RightBarExtend = True Then
            Res = BarExtendOutLength
        End If
        ' The result is zeroed when EndX is within 0.01 of SumL, or beyond it. This tolerance
        ' differs from the 0.1 used on the left side.
        If _DwgSize.SumL - EndX < 1 / 100 Then
            Res = 0
        End If
        Return Res
    End Function
    ''' <summary>
    ''' Gives BarExtendOutLength - StaggerLength at interior right ends, and 0 at the beam's right
    ''' end.
    ''' </summary>
    Private Function GetRightBarAnchorageLength2() As Double
        Dim Res As Double = 0
        If RightIndex > 0 AndAlso _DwgSeg.ConUnits(RightIndex - 1).RightBarExtend = True Then
            Res = BarExtendOutLength - StaggerLength
        End If
        If _DwgSize.SumL - EndX < 1 / 100 Then
            Res = 0
        End If
        Return Res
    End Function
#Region "绘制材料线"
    '************************************
    ''' <summary>
    ''' 获取TRIM范围
    ''' </summary>
    ''' <remarks></remarks>
    '************************************
    Public Overridable Sub GetRangeTrimLine()
        ' Each trim line is a two-point vertical polyline at StartX or EndX, spanning y from -1000
        ' to 1000 whatever the beam depth. TrimDirection is "L>R" on the left and "R>L" on the
        ' right.
        Dim Pt1 As Point
        If StartX < 1 / 1000 Then
            LeftTrim = Nothing
        Else
            LeftTrim = New Pline
            Pt1 = New Point
            Pt1.Pt(0) = StartX
            Pt1.Pt(1) = -1000
            LeftTrim.Pts.Add(Pt1)
            Pt1 = New Point
            Pt1.Pt(0) = StartX
            Pt1.Pt(1) = 1000
            LeftTrim.Pts.Add(Pt1)
            LeftTrim.TrimDirection = "L>R"
        End If

        ' A range ending within 0.001 of SumL gets no right trim line. Likewise, a StartX below
        ' 0.001 gets no left trim line.
        If EndX > _DwgSize.SumL - 1 / 1000 Then
            RightTrim = Nothing
        Else
            RightTrim = New Pline
            Pt1 = New Point
            Pt1.Pt(0) = EndX
            Pt1.Pt(1) = -1000
            RightTrim.Pts.Add(Pt1)
            Pt1 = New Point
            Pt1.Pt(0) = EndX
            Pt1.Pt(1) = 1000
            RightTrim.Pts.Add(Pt1)
            RightTrim.TrimDirection = "R>L"
        End If
    End Sub
    ''' <summary>
    '''  获取错台TRIM范围
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub GetBarTrimLine()
        ' All four lines are always created, even at the beam ends. There the extensions are 0, so
        ' the lines fall on StartX or EndX. Unlike GetRangeTrimLine, no TrimDirection is set here.
        ' For example, StartX=3000, an extension of 600 and a stagger of 200 put LeftTrimA at
        ' x=2400 and LeftTrimB at 2600.
        Dim Pt1 As Point
        LeftTrimA = New Pline
        Pt1 = New Point
        Pt1.Pt(0) = StartX - LeftExtendLengthA
        Pt1.Pt(1) = -1000
        LeftTrimA.Pts.Add(Pt1)
        Pt1 = New Point
        Pt1.Pt(0) = StartX - LeftExtendLengthA
        Pt1.Pt(1) = 1000
        LeftTrimA.Pts.Add(Pt1)


        RightTrimA = New Pline
        Pt1 = New Point
        Pt1.Pt(0) = EndX + RightExtendLengthA
        Pt1.Pt(1) = -1000
        RightTrimA.Pts.Add(Pt1)
        Pt1 = New Point
        Pt1.Pt(0) = EndX + RightExtendLengthA
        Pt1.Pt(1) = 1000
        RightTrimA.Pts.Add(Pt1)


        LeftTrimB = New Pline
        Pt1 = New Point
        Pt1.Pt(0) = StartX - LeftExtendLengthB
        Pt1.Pt(1) = -1000
        LeftTrimB.Pts.Add(Pt1)
        Pt1 = New Point
        Pt1.Pt(0) = StartX - LeftExtendLengthB
        Pt1.Pt(1) = 1000
        LeftTrimB.Pts.Add(Pt1)


        RightTrimB = New Pline
        Pt1 = New Point
        Pt1.Pt(0) = EndX + RightExtendLengthB
        Pt1.Pt(1) = -1000
        RightTrimB.Pts.Add(Pt1)
        Pt1 = New Point
        Pt1.Pt(0) = EndX + RightExtendLengthB
        Pt1.Pt(1) = 1000
        RightTrimB.Pts.Add(Pt1)
    End Sub
    ''' <summary>
    ''' A Nothing array is ignored. Each element goes through the single-entity AddList with the
    ''' range trim fields.
    ''' </summary>
    Public Sub AddList(ByVal List As List, _
  ByVal Lines() As Line, ByVal Layer As String)
        If Lines Is Nothing Then
            Exit Sub
        End If
        For i As Integer = 0 To UBound(Lines)
            AddList(List, Lines(i), Layer, LeftTrim, RightTrim)
        Next
    End Sub
    ''' <summary>
    ''' This is the polyline form of the range-trimmed add. It stores its results in List.PLines.
    ''' </summary>
    Public Sub AddList(ByVal List As List, _
     ByVal PLines() As Pline, ByVal Layer As String)
        If PLines Is Nothing Then
            Exit Sub
        End If
        For i As Integer = 0 To UBound(PLines)
            AddList(List, PLines(i), Layer, LeftTrim, RightTrim)
        Next
    End Sub
    ''' <summary>
    ''' This is the same as AddList, but it clips each line to the anchorage-extended pair LeftTrimA
    ''' and RightTrimA.
    ''' </summary>
    Public Sub AddListA(ByVal List As List, _
 ByVal Lines() As Line, ByVal Layer As String)
        If Lines Is Nothing Then
            Exit Sub
        End If
        For i As Integer = 0 To UBound(Lines)
            AddList(List, Lines(i), Layer, LeftTrimA, RightTrimA)
        Next
    End Sub
    ''' <summary>
    ''' This is the polyline form of AddListA. It also trims against LeftTrimA and RightTrimA.
    ''' </summary>
    Public Sub AddListA(ByVal List As List, _
     ByVal PLines() As Pline, ByVal Layer As String)
        If PLines Is Nothing Then
            Exit Sub
        End If
        For i As Integer = 0 To UBound(PLines)
            AddList(List, PLines(i), Layer, LeftTrimA, RightTrimA)
        Next
    End Sub
    ''' <summary>
    ''' This is the same as AddList, but it clips each line to the stagger-shortened pair LeftTrimB
    ''' and RightTrimB.
    ''' </summary>
    Public Sub AddListB(ByVal List As List, _
  ByVal Lines() As Line, ByVal Layer As String)
        If Lines Is Nothing Then
            Exit Sub
        End If
        For i As Integer = 0 To UBound(Lines)
            AddList(List, Lines(i), Layer, LeftTrimB, RightTrimB)
        Next
    End Sub
    ''' <summary>
    ''' This is the polyline form of AddListB. It also trims against LeftTrimB and RightTrimB.
    ''' </summary>
    Public Sub AddListB(ByVal List As List, _
         ByVal PLines() As Pline, ByVal Layer As String)
        If PLines Is Nothing Then
            Exit Sub
        End If
        For i As Integer = 0 To UBound(PLines)
            AddList(List, PLines(i), Layer, LeftTrimB, RightTrimB)
        Next
    End Sub
    ''' <summary>
    ''' The trim parameters shadow the fields of the same name, so the caller chooses which pair
    ''' applies.
    ''' </summary>
    Public Overridable Sub AddList(ByVal List As List, _
        ByVal Line As Line, _
        ByVal Layer As String, _
        ByVal LeftTrim As Pline,
        ByVal RightTrim As Pline)
        If Line Is Nothing Then
            Exit Sub
        End If
        Dim vLine As Line

        ' Trimming happens in beam coordinates before the transform, because the trim lines are
        ' built in those coordinates.
        vLine = GetTrim.Trim(Line, LeftTrim, RightTrim)

        ' A Nothing result from the trim means nothing survives, so nothing is added.
        If vLine Is Nothing Then

            Exit Sub
        Else
            ' The trimmed copy is scaled by SystemInfo.ScaleK and placed relative to
            ' SystemInfo.BasePt. Only then do the layer assignment and the append to List.Lines
            ' happen.
            vLine = Line.ChangeCoordinates(vLine, SystemInfo.ScaleK, SystemInfo.BasePt)
            vLine.Layer = Layer
            List.Lines.Add(vLine)
        End If
    End Sub
    ''' <summary>
    ''' This follows the same trim, transform, layer and append order as the Line overload, but
    ''' appends to List.PLines.
    ''' </summary>
    Public Overridable Sub AddList(ByVal List As List, _
       ByVal PLine As Pline, _
       ByVal Layer As String, _
       ByVal LeftTrim As Pline, _
       ByVal RightTrim As Pline)
        If PLine Is Nothing Then
            Exit Sub
        End If

        Dim VPline As Pline
        VPline = GetTrim.Trim(PLine, LeftTrim, RightTrim)
        If VPline Is Nothing Then
            Exit Sub
        Else
            VPline = Pline.ChangeCoordinates(VPline, SystemInfo.ScaleK, SystemInfo.BasePt)
            VPline.Layer = Layer
            List.PLines.Add(VPline)
        End If
    End Sub
#End Region
#Region "获取裁剪实体"
    ''' <summary>
    ''' Each entity is trimmed against whichever trim lines are not Nothing, and the result is
    ''' written back into the caller's Entities array. Survivors are then packed into a new array. A
    ''' Nothing input array makes UBound throw.
    ''' </summary>
    Public Function GetTrimedEntities(ByVal Entities() As Circle, ByVal LeftTrim As Pline, ByVal RightTrim As Pline) As Circle()
        Dim Resuts() As Circle
        Dim CountN As Integer
        Dim L As Integer
        Dim I As Integer

        L = UBound(Entities) + 1

        ReDim Resuts(L - 1)
        CountN = 0
        For I = 0 To L - 1
            If Not LeftTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), LeftTrim, False)
            End If
            If Not RightTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), RightTrim, False)
            End If
            ' An entity that is Nothing, either from the start or after a trim, is dropped. This
            ' keeps the result free of gaps.
            If Not Entities(I) Is Nothing Then

                Resuts(CountN) = Entities(I)
                CountN = CountN + 1
            End If
        Next
        ' When no entity survives, CountN is 0, and ReDim Preserve to -1 returns an empty array
        ' rather than Nothing.
        ReDim Preserve Resuts(CountN - 1)
        Return Resuts
    End Function
    ''' <summary>
    ''' This uses the same in-place trim and compaction as the Circle overload, applied to
    ''' polylines.
    ''' </summary>
    Public Function GetTrimedEntities(ByVal Entities() As Pline, ByVal LeftTrim As Pline, ByVal RightTrim As Pline) As Pline()
        Dim Resuts() As Pline
        Dim CountN As Integer
        Dim L As Integer
        Dim I As Integer

        L = UBound(Entities) + 1

        ReDim Resuts(L - 1)
        CountN = 0
        For I = 0 To L - 1
            If Not LeftTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), LeftTrim, False)
            End If
            If Not RightTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), RightTrim, False)
            End If
            If Not Entities(I) Is Nothing Then

                Resuts(CountN) = Entities(I)
                CountN = CountN + 1
            End If
        Next
        ReDim Preserve Resuts(CountN - 1)
        Return Resuts
    End Function
    ''' <summary>
    ''' This uses the same in-place trim and compaction as the Circle overload, applied to lines.
    ''' </summary>
    Public Function GetTrimedEntities(ByVal Entities() As Line, ByVal LeftTrim As Pline, ByVal RightTrim As Pline) As Line()
        Dim Resuts() As Line
        Dim CountN As Integer
        Dim L As Integer
        Dim I As Integer

        L = UBound(Entities) + 1

        ReDim Resuts(L - 1)
        CountN = 0
        For I = 0 To L - 1
            If Not LeftTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), LeftTrim, False)
            End If
            If Not RightTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), RightTrim, False)
            End If
            If Not Entities(I) Is Nothing Then

                Resuts(CountN) = Entities(I)
                CountN = CountN + 1
            End If
        Next
        ReDim Preserve Resuts(CountN - 1)
        Return Resuts
    End Function
    ''' <summary>
    ''' This uses the same in-place trim and compaction as the Circle overload, applied to points.
    ''' </summary>
    Public Function GetTrimedEntities(ByVal Entities() As Point, ByVal LeftTrim As Pline, ByVal RightTrim As Pline) As Point()
        Dim Resuts() As Point
        Dim CountN As Integer
        Dim L As Integer
        Dim I As Integer

        L = UBound(Entities) + 1

        ReDim Resuts(L - 1)
        CountN = 0
        For I = 0 To L - 1
            If Not LeftTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), LeftTrim, False)
            End If
            If Not RightTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), RightTrim, False)
            End If
            If Not Entities(I) Is Nothing Then

                Resuts(CountN) = Entities(I)
                CountN = CountN + 1
            End If
        Next
        ReDim Preserve Resuts(CountN - 1)
        Return Resuts
    End Function
    ''' <summary>
    ''' This uses the same in-place trim and compaction as the Circle overload, applied to arcs.
    ''' </summary>
    Public Function GetTrimedEntities(ByVal Entities() As ARC, ByVal LeftTrim As Pline, ByVal RightTrim As Pline) As ARC()
        Dim Resuts() As ARC
        Dim CountN As Integer
        Dim L As Integer
        Dim I As Integer

        L = UBound(Entities) + 1

        ReDim Resuts(L - 1)
        CountN = 0
        For I = 0 To L - 1
            If Not LeftTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), LeftTrim, False)
            End If
            If Not RightTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), RightTrim, False)
            End If
            If Not Entities(I) Is Nothing Then

                Resuts(CountN) = Entities(I)
                CountN = CountN + 1
            End If
        Next
        ReDim Preserve Resuts(CountN - 1)
        Return Resuts
    End Function
    ''' <summary>
    ''' This uses the same in-place trim and compaction as the Circle overload, applied to text.
    ''' </summary>
    Public Function GetTrimedEntities(ByVal Entities() As Text, ByVal LeftTrim As Pline, ByVal RightTrim As Pline) As Text()
        Dim Resuts() As Text
        Dim CountN As Integer
        Dim L As Integer
        Dim I As Integer

        L = UBound(Entities) + 1

        ReDim Resuts(L - 1)
        CountN = 0
        For I = 0 To L - 1
            If Not LeftTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), LeftTrim, False)
            End If
            If Not RightTrim Is Nothing And Not Entities(I) Is Nothing Then

                Entities(I) = GetTrim.Trim(Entities(I), RightTrim, False)
            End If
            If Not Entities(I) Is Nothing Then

                Resuts(CountN) = Entities(I)
                CountN = CountN + 1
            End If
        Next
        ReDim Preserve Resuts(CountN - 1)
        Return Resuts
    End Function
    ''' <summary>
    ''' If n matches a grid X0 within 0.001, the first such grid's Thickness/4 is subtracted.
    ''' Otherwise n comes back unchanged. For example, X0=3000 and Thickness=400 give 2900.
    ''' </summary>
    Private Function GetBottomAddLength(ByVal n As Double) As Double
        Dim Res As Double
        Dim I As Integer

        Res = n
        For I = 0 To Me._DwgGrids.Count - 1

            If Math.Abs(n - Me._DwgGrids(I).X0) < 1 / 1000 Then
                Res = Res - Me._DwgGrids(I).Thickness / 4
                Exit For
            End If
        Next
        Return Res
    End Function
    ''' <summary>
    ''' This mirrors GetBottomAddLength but adds the quarter thickness. With X0=3000 and
    ''' Thickness=400, it gives 3100.
    ''' </summary>
    Private Function GetTopAddLength(ByVal n As Double) As Double
        Dim Res As Double
        Dim I As Integer

        Res = n
        For I = 0 To Me._DwgGrids.Count - 1

            If Math.Abs(n - Me._DwgGrids(I).X0) < 1 / 1000 Then
                Res = Res + Me._DwgGrids(I).Thickness / 4
                Exit For
            End If
        Next
        Return Res
    End Function
    ''' <summary>
    ''' Splits a text such as "3-5" at its first "-" into StartN=3 and EndN=5. Text with no dash,
    ''' such as "4", sets both to 4. The string pieces convert to Integer implicitly, so non-numeric
    ''' text throws.
    ''' </summary>
    Private Sub GetEndSpaceNum(ByVal n As String, _
                                ByRef StartN As Integer, _
                                  ByRef EndN As Integer)
        Dim StepN As Integer
        Dim C As Char
        Dim I As Integer
        Dim L As Integer
        StepN = 0
        L = Len(n)
        ' Only the first "-" counts. Everything after it goes to EndN.
        For I = 1 To L
            C = Mid(n, I, 1)
            If C = "-" Then
                StepN = I
                Exit For
            End If
        Next
        If StepN = 0 Then
            StartN = n
            EndN = n
        Else
            StartN = Left(n, StepN - 1)
            EndN = Right(n, Len(n) - StepN)
        End If

        ' A parsed 0 is raised to 1, so "0-2" gives StartN=1 and EndN=2.
        If StartN = 0 Then
            StartN = 1
        End If
        If EndN = 0 Then
            EndN = 1
        End If
    End Sub
#End Region
End Class
