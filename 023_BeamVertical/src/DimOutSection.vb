Imports Entity
Imports DataIO
Imports BeamData
Imports Maths.Arithmetic
Imports System
Imports System.Collections.Generic

Public Class DimOutSection

#Region "讲试构造函数"
    ''' <summary>
    ''' Public so callers can swap it; the constructor reads MySys, SizeData and vSection from it
    ''' once, while DimOutSection, GapX, Segment, Grids, TopDeck and LowDeck are read from it again
    ''' on every call.
    ''' </summary>
    Public Datas As BeamData.Datas
    ''' <summary>
    ''' Supplies StartX, EndX, RangeLength and DwgVRange to every parameterless method. Only the
    ''' DimTop overload that takes arguments accepts a Nothing range, so those methods need the
    ''' constructor that takes arguments.
    ''' </summary>
    Private rDrawingRangeXY As BeamData.DrawingRangeV
    Private rvSection As BeamData.vSection
    Private rBeamSize As DataIO.BeamSize
    Private rMySys As SystemData.Datas
    ''' <summary>
    ''' Output sink: horizontal and vertical dimensions go to HVdims, and aligned dimensions go to
    ''' Adims.
    ''' </summary>
    Private rEntityList As Entity.List
    Private rSymmetryY As Boolean = False
    ''' <summary>
    ''' 长圈梁 只在起端绘制顶部尺寸线
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SymmetryY() As Boolean
        Get
            Return rSymmetryY
        End Get
        Set(ByVal value As Boolean)
            rSymmetryY = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves every cached field Nothing, so only the DimTop overload that takes arguments can be
    ''' used after this constructor.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Datas must not be Nothing, because MySys, SizeData and vSection are read from it at once.
    ''' The range and list are kept by reference, not copied here.
    ''' </summary>
    Public Sub New(ByVal Datas As BeamData.Datas, ByVal Range As BeamData.DrawingRangeV, ByVal List As Entity.List)
        Me.Datas = Datas
        rDrawingRangeXY = Range
        rMySys = Datas.MySys
        rBeamSize = Datas.SizeData
        rvSection = Datas.vSection

        rEntityList = List
    End Sub

    ''' <summary>
    ''' Kept as text and turned into a number with CDbl inside DimTop, so it must hold a numeric
    ''' string before DimTop runs; the negated value is the offset of the top dimension line.
    ''' </summary>
    Private rTopOutDimHeight As String
    ''' <summary>
    ''' 顶板上标注位置
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TopOutDimHeight() As String
        Get
            Return rTopOutDimHeight
        End Get
        Set(ByVal value As String)
            rTopOutDimHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Read with CDbl by DimLowLength as the offset of the dimension line; DimSegment subtracts
    ''' rMySys.DimSpace from it first.
    ''' </summary>
    Private rLowOutDimHeight As String
    ''' <summary>
    ''' 标注外框梁底板标高尺寸
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LowOutDimHeight() As String
        Get
            Return rLowOutDimHeight
        End Get
        Set(ByVal value As String)
            rLowOutDimHeight = value
        End Set
    End Property

    ''' <summary>
    ''' In DimOutBeamHeight, values above 1 replace the default offset of five text heights; the
    ''' value is negated on the start side.
    ''' </summary>
    Private rStartSideDimOffset As Double
    ''' <summary>
    ''' 区别距离起端边界的偏移
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StartSideDimOffset() As Double
        Get
            Return rStartSideDimOffset
        End Get
        Set(ByVal value As Double)
            rStartSideDimOffset = value
        End Set
    End Property

    Private rLeftExtendLength As Double
    ''' <summary>
    ''' 外框延伸长度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LeftExtendLength() As Double
        Get
            Return rLeftExtendLength
        End Get
        Set(ByVal value As Double)
            rLeftExtendLength = value
        End Set
    End Property

    Private rRightExtendLength As Double
    ''' <summary>
    ''' 右侧外伸长度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RightExtendLength() As Double
        Get
            Return rRightExtendLength
        End Get
        Set(ByVal value As Double)
            rRightExtendLength = value
        End Set
    End Property
#End Region

    Public Sub DimTop()
        ' Forwards the cached system data, range, size and list.
        DimTop(rMySys, rDrawingRangeXY, rBeamSize, rEntityList)
    End Sub
    Public Sub DimTop(ByVal mySys As SystemData.Datas, ByVal Range As BeamData.DrawingRangeV, ByVal Size As DataIO.BeamSize, ByVal List As Entity.List)
        Dim HVdim As Entity.DimHV
        Dim StartX0, EndX1 As Double
        Dim i As Int32
        ' With a zero or negative text height nothing is added at all.
        If mySys.SetDWG.DimTextH > 0 Then
            If Range IsNot Nothing Then
                StartX0 = Range.RangeXi
                EndX1 = Range.RangeXj
            Else
                ' With no range, the start is pushed 0.01 past -LeftGap so the left-gap test below
                ' passes, and 9999 serves as an open right bound.
                StartX0 = -Size.LeftGap - 0.01
                EndX1 = 9999
            End If
            Dim LineA As New Entity.Line
            Dim XPt(1000) As Double, XPtTexts(1000) As String
            Dim n As Int32 = 0
            Dim StartX, EndX As Double
            Dim Y0 As Double = 0
            Dim Y1 As Double = -CDbl(TopOutDimHeight)
            '加绘墙内的标注尺寸
            If (StartX0 + Size.LeftGap) < 0.001 Then
                StartX = -Size.LeftGap
                EndX = 0.0
                HVdim = Entity.DimHV.GetDimH(mySys, StartX, EndX, Y0, Y1, False)
                HVdim.TextMoveDir = TextMoveDirection.Down
                List.HVdims.Add(HVdim)
            End If
            ' The right gap mirrors the left one: it is drawn when EndX1 reaches SumL+RightGap
            ' within 0.001. E.g. SumL 12, RightGap 0.2 and EndX1 9999 give a negative value, so it
            ' is drawn.
            If Size.SumL - (EndX1 - Size.RightGap) < 0.001 Then
                StartX = Size.SumL
                EndX = Size.SumL + Size.RightGap
                HVdim = Entity.DimHV.GetDimH(mySys, StartX, EndX, Y0, Y1, False)
                HVdim.TextMoveDir = TextMoveDirection.Up
                List.HVdims.Add(HVdim)
            End If
            ' A 分段绘 drawing gets a single top dimension over the range ends instead of one
            ' dimension per span.
            If Range IsNot Nothing AndAlso Range.DwgVRange = DrawingVerticalRange.分段绘 Then
                StartX = Range.StartX
                EndX = Range.EndX
                Y1 = -CDbl(TopOutDimHeight)
                HVdim = Entity.DimHV.GetDimH(mySys, StartX, EndX, Y0, Y1, False)
                List.HVdims.Add(HVdim)
            Else
                For i = 0 To Size.SpanNum - 1
                    StartX = Size.SpanXI(i)
                    EndX = Size.SpanXJ(i)
                    ' A span gets a full dimension only when both its ends lie inside [StartX0,
                    ' EndX1], with 0.001 slack on each side.
                    If StartX > (StartX0 - 0.001) And EndX < (EndX1 + 0.001) Then
                        '求标号一样的木梁尺寸 !!!包括重置尺寸信息
                        HVdim = Entity.DimHV.GetDimH(mySys, StartX, EndX, Y0, Y1, False)
                        List.HVdims.Add(HVdim)
                    ElseIf Range IsNot Nothing AndAlso (Range.DwgVRange = DrawingVerticalRange.绘纵向一半 And StartX < Range.EndX And EndX > Range.EndX) Then
                        EndX = Range.EndX
                        HVdim = Entity.DimHV.GetDimH(mySys, StartX, EndX, Y0, Y1, False)
                        HVdim.TextReplace = mySys.DimTextReplace(2 * (EndX - StartX)) & DSS.Chr(110)
                        List.HVdims.Add(HVdim)
                    End If
                Next
            End If

        End If
    End Sub
    ''' <summary>
    ''' Collects the range start, each GapX point strictly inside the range and the range end. E.g.
    ''' range 0–10 with GapX {2, 5, 12} yields {0, 2, 5, 10}. The 1001-slot buffer allows at most
    ''' 999 interior points.
    ''' </summary>
    Public Sub DimSegment()
        Dim GapX() As Double, lGapX As Double, GapXCount As Int32
        Dim XPt(1000) As Double
        Dim i As Int32
        If Me.Datas.DimOutSection Then
            GapX = Datas.GapX
            XPt(0) = rDrawingRangeXY.StartX
            GapXCount += 1
            For i = 0 To UBound(GapX)
                If GapX(i) > rDrawingRangeXY.StartX And GapX(i) < rDrawingRangeXY.EndX Then
                    XPt(GapXCount) = GapX(i)
                    GapXCount += 1
                End If
            Next
            XPt(GapXCount) = rDrawingRangeXY.EndX
            GapXCount += 1
            ReDim Preserve XPt(GapXCount - 1)
            ' RejectSame with a 0.01 tolerance and then MintoMax are applied before the points go
            ' to the group builder.
            XPt = Maths.Array.RejectSame(XPt, 0.01)
            Maths.Array.MintoMax(XPt)
            Dim Y0, Y1 As Double
            Y0 = rDrawingRangeXY.StartX
            Y1 = -rBeamSize.MaxBeamH
            ' The group is offset by LowOutDimHeight less the dimension spacing.
            lGapX = CDbl(LowOutDimHeight) - rMySys.DimSpace
            ' UBound above 1 means three or more points, so at least one interior gap; a range
            ' holding only its two ends adds nothing.
            If UBound(XPt) > 1 Then
                Dim HVDim = Entity.DimHVGroup.GetDimH(XPt, Y0, Y1, lGapX, rMySys, False, True)
                For i = 0 To UBound(HVDim)
                    rEntityList.HVdims.Add(HVDim(i))
                Next
            End If
        End If
    End Sub
    Public Sub DimLowLength()
        If Datas.DimOutSection = False Then Exit Sub
        Dim X0, X1, X2, X3, fx0, fx1, fx2, fx3, X4, X5 As Double
        Dim L0, DimY As Double
        '绘制支座线之间的尺寸线 !!!A2、A3，成腰形长木梁
        Dim HVdim As Entity.DimHV
        Dim vi As Double = rDrawingRangeXY.StartX
        Dim vj As Double = rDrawingRangeXY.EndX
        Dim Size As DataIO.BeamSize = Me.Datas.SizeData
        ' The dimension origin sits 2/ScaleK below the deepest beam height within the range.
        Dim Y0 As Double = -rvSection.GetMaxBeamHeight(vi, vj) - 2 / rMySys.ScaleK
        '特殊范围的梁尺寸
        If Me.rDrawingRangeXY.DwgVRange = DrawingVerticalRange.分段绘 Then
            fx1 = rDrawingRangeXY.StartX
            fx2 = rDrawingRangeXY.EndX
            DimY = CDbl(LowOutDimHeight)
            HVdim = Entity.DimHV.GetDimH(rMySys, fx1, fx2, Y0, DimY, False)
            rEntityList.HVdims.Add(HVdim)
            Exit Sub
        End If
        ' DataID 0 means there is no curve data to split, so nothing is drawn.
        If Size.DataID = 0 Then
            Exit Sub
        End If
        For k As Int32 = 0 To Size.SpanNum - 1
            ' The first span chains A2, A3 and A4 from 0, plus 0 to LeftSupportToSide for the
            ' support.
            If k = 0 Then
                fx0 = 0
                x0 = Size.LowCurve(k).A2
                fx1 = x0 : x1 = fx1 + Size.LowCurve(k).A3
                fx2 = x1 : x2 = fx2 + Size.LowCurve(k).A4
                fx3 = 0 : x3 = Size.LeftSupportToSide
                DimY = CDbl(LowOutDimHeight)
                L0 = DimY - 2
            ElseIf k = Size.SpanNum - 1 Then
                fx0 = Size.SpanXI(k) : x0 = fx0 + Size.LowCurve(k).A4
                fx1 = x0 : x1 = fx1 + Size.LowCurve(k).A3
                fx2 = x1 : x2 = fx2 + Size.LowCurve(k).A2
                fx3 = Size.Suml - Size.RightSupportToSide : x3 = Size.SumL
                DimY = CDbl(LowOutDimHeight)
                L0 = DimY - 2
            Else
                fx0 = Size.SpanXI(k) : x0 = fx0 + Size.LowCurve(k).A1
                fx1 = x0 : x1 = fx1 + Size.LowCurve(k).A2
                fx2 = x1 : x2 = fx2 + Size.LowCurve(k).A3
                fx3 = x2 : x3 = fx3 + Size.LowCurve(k).A4
                X4 = x3 : X5 = X4 + Size.LowCurve(k).A1
                DimY = CDbl(LowOutDimHeight)
                L0 = DimY
            End If
            ' A piece is drawn when it overlaps [vi, vj], touching included; it is not clipped to
            ' the range.
            If Not (fx0 > vj) And Not (x0 < vi) Then
                HVdim = Entity.DimHV.GetDimH(rMySys, fx0, x0, Y0, DimY, False)
                rEntityList.HVdims.Add(HVdim)
            End If
            If Not (fx1 > vj) And Not (x1 < vi) Then
                HVdim = Entity.DimHV.GetDimH(rMySys, fx1, x1, Y0, DimY, False)
                rEntityList.HVdims.Add(HVdim)
            End If
            If Not (fx2 > vj) And Not (x2 < vi) Then
                Dim TextReplace As String = ""
                ' When the third piece is symmetric about mid-beam and the range ends at mid-beam,
                ' x2 is snapped to SumL/2. E.g. SumL 20, fx2 8, x2 12 and vj 10 give a drawn piece
                ' of 8–10.
                If System.Math.Abs(Size.SumL / 2 - fx2 - (x2 - Size.SumL / 2)) < 0.001 And System.Math.Abs(Size.SumL / 2 - vj) < 0.001 Then
                    x2 = Size.SumL / 2
                    TextReplace = rMySys.DimTextReplace(2 * (x2 - fx2)) & DSS.Chr(8)
                End If
                HVdim = Entity.DimHV.GetDimH(rMySys, fx2, x2, Y0, DimY, False)
                If TextReplace <> "" Then HVdim.TextReplace = TextReplace
                rEntityList.HVdims.Add(HVdim)
            End If
            If Not (fx3 > vj) And Not (x3 < vi) Then
                HVdim = Entity.DimHV.GetDimH(rMySys, fx3, x3, Y0, DimY, False)
                rEntityList.HVdims.Add(HVdim)
            End If
            ' X4 and X5 are set only for middle spans, hence the k bounds.
            If k > 0 And k < Size.SpanNum - 1 And Not (X4 > vj) And Not (X5 < vi) Then
                HVdim = Entity.DimHV.GetDimH(rMySys, X4, X5, Y0, DimY, False)
                rEntityList.HVdims.Add(HVdim)
            End If
        Next
    End Sub
    Public Sub DimSegment(ByVal Y0 As Double, ByVal H As Double)
        If Datas.DimOutSection = False Then Exit Sub
        '绘制支座线之间的尺寸线 !!!A2、A3，成腰形长木梁
        Dim HVdim() As Entity.DimHV
        Dim StartX As Double = rDrawingRangeXY.StartX
        Dim EndX As Double = rDrawingRangeXY.EndX
        '-!获取所有节间距
        Dim GapX() As Double = GetDimSpace(StartX, EndX)
        ' One gap equal to the range length means there are no interior points, e.g. range 0–10
        ' gives {10}, so nothing is drawn.
        If UBound(GapX) = 0 And Math.Abs(GapX(0) - rDrawingRangeXY.RangeLength) < 0.001 Then
            Exit Sub
        End If
        Dim vi As Double = StartX
        ' Clamped to 0 to match the start that GetDimSpace uses.
        If vi < 0 Then vi = 0.0
        ' The start and the gap lengths go to DimHVGroup.GetXiFromSpace, and the resulting points
        ' are dimensioned at Y0 with offset H.
        Dim StartXi() As Double = Entity.DimHVGroup.GetXiFromSpace(vi, GapX)

        HVdim = Entity.DimHVGroup.GetDimH(StartXi, vi, Y0, H, rMySys, False, True)
        For k As Int32 = 0 To UBound(HVdim)
            rEntityList.HVdims.Add(HVdim(k))
        Next
    End Sub

    Public Function GetDimSpace(ByVal StartX As Double, ByVal EndX As Double) As Double()
        ' Returns Nothing when Datas is Nothing.
        If Datas Is Nothing Then Exit Function
        Dim GapX() As Double
        Dim lSegment As BeamData.Segment = Datas.Segment
        ' The range is clamped to [0, SumL] before the points are gathered.
        If StartX < 0 Then StartX = 0.0
        If EndX > rBeamSize.SumL Then EndX = rBeamSize.SumL
        GapX = lSegment.GetGapX
        Dim XPt() As Double, XPtCount As Int32
        ' Holds the start, every GapX point and the end.
        ReDim XPt(1 + UBound(GapX) + 1)
        XPt(0) = StartX
        XPtCount += 1
        For i As Int32 = 0 To UBound(GapX)
            If GapX(i) > StartX And GapX(i) < EndX Then
                XPt(XPtCount) = GapX(i)
                XPtCount += 1
            End If
        Next
        XPt(XPtCount) = EndX
        XPtCount += 1
        ReDim Preserve XPt(XPtCount - 1)
        ' Differences are taken in the order the points hold after RejectSame; nothing is sorted
        ' here, so GetGapX must be ascending for positive lengths. E.g. 0–10 with gaps {2, 5}
        ' gives {2, 3, 5}.
        XPt = Maths.Array.RejectSame(XPt, 0.001)
        Dim GapSeg(UBound(XPt) - 1) As Double
        For j As Int32 = 1 To UBound(XPt)
            GapSeg(j - 1) = XPt(j) - XPt(j - 1)
        Next
        Return GapSeg
    End Function

    ''' <summary>
    ''' 绘制支座线构件线  
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DimStructure()
        ' Adds one vertical aligned dimension, from the top at 0 down to BeamLeftH(i), at each
        ' support boundary strictly inside the range.
        If Datas.DimOutSection = False Then Exit Sub
        Dim i As Int32
        Dim HVDim As Entity.DimAligned
        Dim StartX As Double = rDrawingRangeXY.StartX
        Dim EndX As Double = rDrawingRangeXY.EndX
        ' At step i, X0 is the running start of span i. E.g. spans 5, 6, 7 give X0 = 5 at i=1 and
        ' 11 at i=2.
        Dim X0 As Double = 0.0
        For i = 1 To rBeamSize.SpanNum - 1
            X0 += rBeamSize.SpansL(i - 1)
            If X0 > StartX And X0 < EndX Then
                HVDim = New Entity.DimAligned(rMySys)
                HVDim.BaseLine.Pt1(0) = X0 : HVDim.BaseLine.Pt1(1) = 0
                HVDim.BaseLine.Pt2(1) = -rBeamSize.BeamLeftH(i)
                HVDim.TextDistance = -10
                If Datas.Grids IsNot Nothing AndAlso Datas.Grids.Count > 0 Then
                    Dim j As Int32
                    For j = 0 To Datas.Grids.Count - 1
                        ' When a grid lies within 0.3 of X0, the line moves to that
                        ' grid's face (X0 - Thickness/2 - wDx), and the text distance becomes two
                        ' text heights in model units.
                        If i > 0 And System.Math.Abs(Datas.Grids(j).X0 - X0) < 0.3 Then
                            HVDim.BaseLine.Pt1(0) = Datas.Grids(j).X0 - Datas.Grids(j).Thickness / 2 - Datas.Grids(j).wDx
                            HVDim.TextDistance = -2 * rMySys.SetDWG.DimTextH / rMySys.ScaleK
                            Exit For
                        End If
                    Next
                End If
                ' Pt2 must copy Pt1's X before the conversion below, so that the grid shift is
                ' scaled as well.
                HVDim.BaseLine.Pt2(0) = HVDim.BaseLine.Pt1(0)
                ' Model coordinates are passed through Line.ChangeCoordinates with ScaleK and
                ' BasePt; the other dimensions in this class are built through DimHV instead.
                HVDim.BaseLine = Entity.Line.ChangeCoordinates(HVDim.BaseLine, rMySys.ScaleK, rMySys.BasePt)
                If HVDim.TextMovement Then HVDim.TextMoveDir = TextMoveDirection.Right
                rEntityList.Adims.Add(HVDim)
            End If
        Next
    End Sub
    Public Sub DimSupport()
        ' Each support dimension is drawn only when its support line lies strictly inside the
        ' range.
        Dim X0 As Double, vi As Double = rDrawingRangeXY.StartX, vj As Double = rDrawingRangeXY.EndX
        X0 = rBeamSize.LeftSupportToSide
        If X0 > vi And X0 < vj Then
            SetSupportDimV(True)
        End If
        X0 = rBeamSize.SumL - rBeamSize.RightSupportToSide
        If X0 > vi And X0 < vj Then
            SetSupportDimV(False)
        End If
    End Sub
    ''' <summary>
    ''' Draws a horizontal dimension from the beam end to the support.
    ''' </summary>
    Private Sub SetSupportDimV(ByVal Left As Boolean)
        If Datas.DimOutSection = False Then Exit Sub
        '绘制支座线之间的尺寸线 !!!A2、A3，成腰形长木梁
        Dim lG As Double
        Dim HVdim As Entity.DimHV
        Dim x0, x1, X2, X3 As Double
        If Left Then
            x0 = rBeamSize.LeftSupportToSide
            X2 = 0.0
            X3 = x0
        Else
            x0 = rBeamSize.SumL - rBeamSize.RightSupportToSide
            X2 = x0
            X3 = rBeamSize.SumL
        End If
        lG = rvSection.GetBeamHeight(x0)
        ' Placed at two thirds of the beam height at the support, e.g. a height of 0.9 gives -0.6,
        ' with an offset of 0.
        Dim lY As Double = -2 * lG / 3
        x1 = 0
        HVdim = Entity.DimHV.GetDimH(rMySys, X2, X3, lY, x1, False)
        rEntityList.HVdims.Add(HVdim)
    End Sub

    Public Sub DimOutBeamHeight(Optional ByVal LeftExtend As Double = 0, Optional ByVal RightExtend As Double = 0)
        If Datas.DimOutSection = False Then Exit Sub
        Dim HVdim As Entity.DimHV
        ' Negative extensions are clamped to 0, so the dimension never moves inward.
        Dim LeftX As Double = System.Math.Max(0.0, LeftExtend)
        Dim RightX, DimY As Double
        Dim X0 As Double = rDrawingRangeXY.StartX - LeftX
        ' The default offset is five text heights, e.g. DimTextH 2.5 gives -12.5 on the left and
        ' 12.5 on the right.
        If StartSideDimOffset > 1 Then
            DimY = -StartSideDimOffset
        Else
            DimY = -(5 * rMySys.SetDWG.DimTextH)
        End If
        Dim Y0 As Double = -rvSection.GetBeamHeight(rDrawingRangeXY.StartX)
        Dim Y1 As Double = 0.0
        HVdim = Entity.DimHV.GetDimV(rMySys, Y0, Y1, X0, DimY, False)
        ' GetDimV may return Nothing; in that case nothing is added.
        If HVdim IsNot Nothing Then
            HVdim.TextMoveDir = Entity.TextMoveDirection.Left
            rEntityList.HVdims.Add(HVdim)
        End If
        RightX = System.Math.Max(0.0, RightExtend)
        X0 = rDrawingRangeXY.EndX + RightX
        If StartSideDimOffset > 1 Then
            DimY = StartSideDimOffset
        Else
            DimY = 5 * rMySys.SetDWG.DimTextH
        End If
        Y0 = -rvSection.GetBeamHeight(rDrawingRangeXY.EndX)
        Y1 = 0.0
        HVdim = Entity.DimHV.GetDimV(rMySys, Y0, Y1, X0, DimY, False)
        If HVdim IsNot Nothing Then
            HVdim.TextMoveDir = Entity.TextMoveDirection.Left
            rEntityList.HVdims.Add(HVdim)
        End If
    End Sub
    ''' <summary>
    ''' Heights are read at the range ends but dimensioned at the extended X; here the extensions
    ''' are not clamped.
    ''' </summary>
    Public Sub DimInBeamHeight(Optional ByVal LeftExtend As Double = 0, Optional ByVal RightExtend As Double = 0)
        Dim X0 As Double = rDrawingRangeXY.StartX
        Dim X1 As Double = rDrawingRangeXY.StartX - LeftExtend
        DimSideHeight(X0, X1, True)
        X0 = rDrawingRangeXY.EndX
        X1 = rDrawingRangeXY.EndX + RightExtend
        DimSideHeight(X0, X1, False)
    End Sub
    ''' <summary>
    ''' 标注端部梁高分段尺寸
    ''' </summary>
    ''' <param name="X">取梁高的位置</param>
    ''' <param name="DimX">标注位置</param>
    ''' <param name="Left">是否为起端</param>
    ''' <remarks></remarks>
    Private Sub DimSideHeight(ByVal X As Double, ByVal DimX As Double, ByVal Left As Boolean)
        ' Splits the end height into three stacked dimensions: bottom LowH, the part between, and
        ' top TopH.
        If Datas.DimOutSection = False Then Exit Sub
        Dim BeamH As Double = rvSection.GetBeamHeight(X)
        Dim HVdim As Entity.DimHV
        Dim Grid As DataIO.DataGrid
        Dim DimY As Double
        Dim LowSec As DataIO.DeckSecData
        Dim LowH, Dir As Double
        Dim TopSec As DataIO.DeckSecData = Datas.TopDeck.GetMidDeck(X)
        ' LowDeck is cast to BeamData.TopDeck to reach GetMidDeck.
        LowSec = CType(Datas.LowDeck, BeamData.TopDeck).GetMidDeck(X)
        Dim TopH As Double = TopSec.H
        LowH = LowSec.H
        If Left Then
            ' Grids must contain at least one entry: the first grid is used at the start and the
            ' last at the end.
            Grid = Datas.Grids(0)
        Else
            Grid = Datas.Grids(Datas.Grids.Count - 1)
        End If
        If Grid.Holes IsNot Nothing AndAlso Grid.Holes.Length > 0 Then
            ' With holes, the middle part is the first hole. E.g. BeamH 1.0, HoleLowHy 0.3 and
            ' HoleHeight 0.4 give parts from -1.0 to -0.7, -0.7 to -0.3 and -0.3 to 0.
            LowH = Grid.Holes(0).HoleLowHy
            TopH = BeamH - Grid.Holes(0).HoleLowHy - Grid.Holes(0).HoleHeight
        End If
        Dir = 1.0
        If Left Then
            Dir = -1.0
        End If
        X = DimX
        ' The offset is 3 plus DimSpace, outward on each side.
        DimY = Dir * (3 + rMySys.DimSpace)
        Dim Y0 As Double = -BeamH
        Dim Y1 As Double = -BeamH + LowH
        HVdim = Entity.DimHV.GetDimV(rMySys, Y0, Y1, X, DimY, False)
        HVdim.TextMoveDir = Entity.TextMoveDirection.Left
        rEntityList.HVdims.Add(HVdim)
        Y0 = -BeamH + LowH
        Y1 = -TopH
        HVdim = Entity.DimHV.GetDimV(rMySys, Y0, Y1, X, DimY, False)
        HVdim.TextMoveDir = Entity.TextMoveDirection.Left
        rEntityList.HVdims.Add(HVdim)
        Y0 = -TopH
        Y1 = 0.0
        HVdim = Entity.DimHV.GetDimV(rMySys, Y0, Y1, X, DimY, False)
        HVdim.TextMoveDir = Entity.TextMoveDirection.Left
        rEntityList.HVdims.Add(HVdim)
    End Sub
    ''' <summary>
    ''' 标注中间跨梁高
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DimMidBeamH()
        ' Adds a full-height aligned dimension at the midpoint of each middle span.
        If Datas.DimOutSection = False Then Exit Sub
        Dim MidSec() As Double, MidSecCount As Int32
        Dim i As Int32, x0 As Double, upperH As Double
        Dim lDimA As Entity.DimAligned
        Dim StartX As Double = rDrawingRangeXY.StartX
        Dim EndX As Double = rDrawingRangeXY.EndX
        Dim XPt(100) As Double
        Dim textN(100) As String
        If Me.rBeamSize.DataID = 0 Then
            Exit Sub
        End If
        '加绘墙内的标注，只标注腰型的
        '标识中间木梁
        If (rBeamSize.SpanNum < 3) Then Exit Sub
        ' Sized for SpanNum-2 middle spans.
        ReDim MidSec(rBeamSize.SpanNum - 3)
        For i = 1 To rBeamSize.SpanNum - 2
            x0 = (rBeamSize.SpanXI(i) + rBeamSize.SpanXJ(i)) / 2
            ' E.g. a span from 5 to 11 has midpoint 8, which must lie strictly inside the range.
            If x0 > StartX And x0 < EndX Then
                MidSec(MidSecCount) = (rBeamSize.SpanXI(i) + rBeamSize.SpanXJ(i)) / 2
                MidSecCount += 1
            End If
        Next
        If MidSecCount = 0 Then Exit Sub
        For i = 0 To MidSecCount - 1
            upperH = rvSection.GetBeamHeight(MidSec(i))
            Dim line As New Entity.Line
            line.Pt1(0) = MidSec(i)
            line.Pt1(1) = -upperH
            line.Pt2(0) = line.Pt1(0)
            line.Pt2(1) = 0
            lDimA = New Entity.DimAligned(Me.rMySys)
            ' The line is converted with ScaleK and BasePt, as in DimStructure.
            lDimA.BaseLine = Entity.Line.ChangeCoordinates(line, rMySys.ScaleK, rMySys.BasePt)
            rEntityList.Adims.Add(lDimA)
        Next
    End Sub
End Class
