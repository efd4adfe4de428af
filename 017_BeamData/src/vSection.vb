Imports Shape
Imports Entity

''' <summary>
''' Side-view geometry of one girder, in beam coordinates where x runs from 0 to Size.SumL along the
''' top base line and the bottom lies at negative y. GetOutline or GetGapLine must run before any
''' member that reads TopLine or LowLine.
''' </summary>
Public Class vSection
    Public List As Entity.List
    Public OutLine As Entity.Pline
    Public TopBaseLine As Entity.Line
    Public TopLine As Entity.Pline
    Public LowLine As Entity.Pline
    Public LeftVSide As Entity.Line
    Public RightVSide As Entity.Line

    Public Size As DataIO.BeamSize
    ''' <summary>
    ''' Stays Nothing when Size.DataID is 0. GetBeamHeight returns before reaching its loop over
    ''' this array in that case.
    ''' </summary>
    Private LowLineUnit() As Shape.CurveUnit
    ''' <summary>
    ''' Its GetUnit runs once in the constructor, and its DivideX and GetGapX supply joint stations
    ''' to GetLowMidX and GetSectionXi.
    ''' </summary>
    Private BLUnit As Segment
    Public Sub New(ByVal Size As DataIO.BeamSize)
        Me.Size = Size
        BLUnit = New Segment(Size)
        BLUnit.GetUnit()
        If Size.DataID = 0 Then
            LowLineUnit = Nothing
        Else
            LowLineUnit = BeamLowLine.GetBeamLowCurve(Size)
        End If
    End Sub
    Private _DivideLength As Double
    ''' <summary>
    ''' A stored 0 reads back as 1.0, so GetLowMidX always steps forward by a non-zero amount.
    ''' </summary>
    Public Property DivideLength() As Double
        Get
            If _DivideLength = 0 Then
                Return 1.0
            Else
                Return _DivideLength
            End If
        End Get
        Set(ByVal Value As Double)
            _DivideLength = Value
        End Set
    End Property
    Private _StartPierID As String
    Public Property StartPierID() As String
        Get
            Return _StartPierID
        End Get
        Set(ByVal Value As String)
            _StartPierID = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds TopLine, LowLine, the two end lines and a closed OutLine. OutLine runs along the top
    ''' from left to right, back along the bottom from right to left, and ends by repeating its
    ''' first point.
    ''' </summary>
    Public Sub GetOutline()
        Dim I As Integer
        Dim GapXI() As Double = GetLowMidX() '+1 2值為起點與終點
        TopBaseLine = New Line
        TopBaseLine.Pt1(0) = 0.0 : TopBaseLine.Pt1(1) = 0.0
        TopBaseLine.Pt2(0) = Size.SumL : TopBaseLine.Pt2(1) = 0.0

        TopLine = BeamTopLine.GetTopLine(Size)
        LowLine = BeamLowLine.GetLowLine(Size, LowLineUnit, GapXI)
        LeftVSide = New Line : RightVSide = New Line
        ' The end points are cloned so the side lines do not share coordinate arrays with the two
        ' polylines.
        LeftVSide.Pt1 = CType(TopLine.Pts(0).Pt.Clone(), Double())
        LeftVSide.Pt2 = CType(LowLine.Pts(0).Pt.Clone(), Double())

        RightVSide.Pt1 = CType(TopLine.Pts(TopLine.PtNum - 1).Pt.Clone(), Double())
        RightVSide.Pt2 = CType(LowLine.Pts(LowLine.PtNum - 1).Pt.Clone(), Double())
        OutLine = New Pline
        For I = 0 To TopLine.PtNum - 1
            OutLine.Pts.Add(TopLine.Pts(I))
        Next
        For I = LowLine.PtNum - 1 To 0 Step -1
            OutLine.Pts.Add(LowLine.Pts(I))
        Next
        ' Re-adding the first point closes the polyline.
        OutLine.Pts.Add(OutLine.Pts(0))
    End Sub
    ''' <summary>
    ''' The outline is built in beam coordinates, then a scaled and shifted copy made by
    ''' ChangeCoordinates goes into List.
    ''' </summary>
    Public Sub GetOutline(ByVal MySys As SystemData.Datas, ByVal List As Entity.List, ByVal Layer As String)
        GetOutline()
        Dim aPl As Pline
        aPl = Pline.ChangeCoordinates(OutLine, MySys.ScaleK, MySys.BasePt)

        aPl.Layer = Layer
        List.PLines.Add(aPl)
    End Sub
    '為提供繪圖所需 , 給予的單位化底線 , 加上0跟總長 和 腹筋所需要之間距
    Public Function GetLowMidX() As Double()
        Dim I As Integer : Dim TmpI As Integer
        Dim GapXI(10000) As Double
        GapXI(TmpI) = 0.0 : TmpI += 1
        Dim TmpValue As Double
        Do
            TmpValue = GapXI(TmpI - 1) + DivideLength
            If TmpValue < Size.SumL Then GapXI(TmpI) = TmpValue : TmpI += 1 Else Exit Do
        Loop
        For I = 0 To UBound(BLUnit.DivideX)
            ' Only joints strictly inside the girder are added, because 0 and SumL are already
            ' present.
            If BLUnit.DivideX(I) > 0.0 And BLUnit.DivideX(I) < Size.SumL Then GapXI(TmpI) = BLUnit.DivideX(I) : TmpI += 1
        Next
        GapXI(TmpI) = Size.SumL : TmpI += 1
        ReDim Preserve GapXI(TmpI - 1)
        ' Values within 0.001 of each other are merged and the result sorted ascending, since
        ' joints may coincide with regular steps.
        GapXI = Maths.Array.RejectSame(GapXI, 0.001)
        Maths.Array.MintoMax(GapXI)
        Return GapXI
    End Function
    '回傳在此X所在的大樑高度不包括支撐梁
    Public Function GetBeamHeight(ByVal Xi As Double) As Double
        Dim H As Double
        If Size.DataID = 0 Then
            H = -Math.Abs(Size.InputBeamH) : Return Math.Abs(H)
        End If
        If Xi <= 0.01 Then
            H = -Size.LowCurve(0).H1 : Return Math.Abs(H)
        End If
        If Xi >= Size.SumL - 0.01 Then
            H = -Size.LowCurve(UBound(Size.LowCurve)).H1 : Return Math.Abs(H)
        End If
        Dim aXi(2) As Double : Dim GotValue As Boolean = False
        For I As Integer = 0 To UBound(LowLineUnit)
            ' The first unit whose range, widened by 0.0001, contains Xi wins, so at a shared
            ' boundary the earlier unit is used.
            If Xi >= LowLineUnit(I).MinX - 0.0001 And Xi <= LowLineUnit(I).MaxX + 0.0001 Then
                aXi = LowLineUnit(I).GetMidPt(Xi) : H = aXi(1) : GotValue = True : Exit For
            End If
        Next
        If GotValue = False Then '加載部分會超過
            ' This fallback reads LowLine, which exists only after GetOutline or GetGapLine has
            ' run.
            H = LowLine.GetMidYFromX(Xi)
        End If
        Return Math.Abs(H)
    End Function
    ''' <summary>
    ''' Samples top minus bottom every 1.0 from Xi and always samples Xj exactly. For example, Xi 0
    ''' and Xj 2.5 sample at 0, 1, 2 and 2.5. The function name serves as the running maximum and
    ''' starts at 0. If Xi is greater than Xj, only Xj is sampled.
    ''' </summary>
    Public Function GetMaxBeamHeight(ByVal Xi As Double, ByVal Xj As Double) As Double
        Dim H As Double
        Dim TmpXi As Double = Xi
        Dim ToXj As Boolean = False
        Do
            If TmpXi > Xj Then TmpXi = Xj : ToXj = True
            H = TopLine.GetMidYFromX(TmpXi) - LowLine.GetMidYFromX(TmpXi)
            If GetMaxBeamHeight < H Then GetMaxBeamHeight = H
            TmpXi += 1
            If ToXj = True Then Exit Do
        Loop
    End Function
    ''' <summary>
    ''' Returns Nothing when there are no joints. Otherwise returns one vertical line per joint from
    ''' TopLine down to LowLine. TopLine comes from an earlier GetOutline.
    ''' </summary>
    Public Function GetGapLine() As Entity.Line()
        Dim BSUnit As New Segment(Size)
        BSUnit.GetUnit()
        Dim GapX() As Double = BSUnit.GetGapX()
        If GapX Is Nothing Then Return Nothing
        Dim Line(UBound(GapX)) As Entity.Line
        Dim TmpXi() As Double = GetLowMidX()
        ' Rebuilds and overwrites the shared LowLine from the current stations.
        LowLine = BeamLowLine.GetLowLine(Size, LowLineUnit, TmpXi)
        For I As Integer = 0 To UBound(GapX)
            Line(I) = New Entity.Line
            Line(I).Pt1(0) = GapX(I) : Line(I).Pt1(1) = TopLine.GetMidYFromX(GapX(I))
            Line(I).Pt2(0) = GapX(I) : Line(I).Pt2(1) = LowLine.GetMidYFromX(GapX(I))
        Next
        Return Line
    End Function
    ''' <summary>
    ''' Adds the lines in beam coordinates without scaling.
    ''' </summary>
    Public Sub GetGapLine(ByVal List As Entity.List, ByVal Layer As String)
        Dim Line() As Entity.Line = GetGapLine()
        If Line Is Nothing Then Exit Sub
        For I As Integer = 0 To UBound(Line)
            Line(I).Layer = Layer : List.Lines.Add(Line(I))
        Next
    End Sub
    '回傳標註空間
    Public Function GetDimSpace(ByVal Mysys As SystemData.Datas, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim Unit As New Segment(Size)
        Unit.GetUnit()
        If StartX < 0.0 Then StartX = 0.0
        If EndX > Size.SumL Then EndX = Size.SumL
        Dim GapX() As Double = Unit.GetGapX() : If GapX Is Nothing Then GapX = New Double() {}
        Dim X(1 + UBound(GapX) + 1) As Double
        X(0) = 0.0
        Dim TmpJ As Integer = 1
        For I As Integer = 0 To UBound(GapX) : X(TmpJ) = GapX(I) : TmpJ += 1 : Next
        X(TmpJ) = Size.SumL : TmpJ += 1
        X = Maths.Array.RejectSame(X, 0.001)
        Maths.Array.MintoMax(X)
        ' One slot per interval is enough, because the two tests on an interval cannot both pass.
        Dim Dis(UBound(X) - 1) As Double
        ReDim Dis(UBound(X) - 1)
        TmpJ = 0
        For I As Integer = 1 To UBound(X)
            If X(I - 1) + 0.001 > StartX And X(I) - 0.001 < EndX Then Dis(TmpJ) = X(I) - X(I - 1) : TmpJ += 1
            If Mysys.DrawingRange = SystemData.DrawingRangeID.全绘 Then
                If X(I - 1) + 0.001 < EndX And X(I) - 0.001 > EndX Then Dis(TmpJ) = (X(I) - X(I - 1)) / 2 : TmpJ += 1
            End If
        Next
        ReDim Preserve Dis(TmpJ - 1)
        Return Dis
    End Function
    '回傳構件的中心線
    Public Sub GetCenterLine(ByVal StartX As Double, ByVal EndX As Double, ByVal TopD As Double, _
                                 ByVal MySys As SystemData.Datas, ByVal List As Entity.List)
        Dim I As Integer
        Dim XdimDis As Double
        Dim Pts(2) As Double
        Dim WellXs As Double = -Size.LeftGap
        Dim aLine As Line = New Line : Dim PIRS() As String
        Dim TextInCircleIt As Entity.TextInCircle
        PIRS = Size.GetPierString(Me.StartPierID)
        Dim ScaleK As Double = MySys.ScaleK : If ScaleK = 0.0 Then ScaleK = 100.0
        For I = 0 To Size.SpanNum
            If I = 1 Then WellXs = Size.SpansL(0)
            If I = Size.SpanNum Then WellXs += Size.RightGap : If Size.SpanNum > 1 Then WellXs += Size.SpansL(I - 1)
            If I > 1 And I < Size.SpanNum Then WellXs += Size.SpansL(I - 1)
            ' A 0.15 tolerance keeps piers that sit just outside the drawing range.
            If WellXs + Size.LeftGap > StartX - 0.15 And WellXs - Size.RightGap < EndX + 0.15 Then
                XdimDis = MySys.SetDWG.DimTextH
                Dim H As Double = GetBeamHeight(WellXs)
                Dim TmpAngle As Double
                aLine = New Line
                aLine.Pt1(0) = WellXs
                ' The line starts below the girder bottom and ends above the top. Both offsets are
                ' divided by the scale so they keep a fixed drawn size.
                aLine.Pt1(1) = -H - 2.5 * MySys.DimSpace / ScaleK
                aLine.Pt2(0) = WellXs
                aLine.Pt2(1) = (6.0 + TopD) / ScaleK
                aLine = Entity.Line.ChangeCoordinates(aLine, MySys.ScaleK, MySys.BasePt)
                aLine.Layer = ""
                aLine.LineTypeScale = ScaleK / 20.0
                List.Lines.Add(aLine)
                ' Subtracting 2·atan(1), a quarter turn, from the line's angle gives the label's
                ' text angle.
                TmpAngle = aLine.Angle - 2.0 * Math.Atan(1.0)
                Pts(0) = WellXs
                ' The circle centre sits one text height above the top end of the line, and that
                ' text height is also the radius.
                Pts(1) = (6.0 + TopD) / ScaleK + XdimDis / ScaleK
                Pts = Entity.Point.ChangeCoordinates(Pts, MySys.ScaleK, MySys.BasePt)
                TextInCircleIt = New Entity.TextInCircle
                TextInCircleIt.Center = Pts : TextInCircleIt.Radius = XdimDis : TextInCircleIt.TextString = PIRS(I)
                TextInCircleIt.Angle = TmpAngle
                TextInCircleIt.GetList(List)
            End If
        Next
    End Sub

    '回傳下底線的鋼筋彎折點
    Public Function GetVerticalLowTurnPointXi(ByVal Datas As Datas, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim GapXi() As Double
        GapXi = GetSectionXi(Datas)
        GapXi = Maths.Array.AddArray(GapXi, LowLine.GetXi())
        GapXi = Maths.Array.GetRangeArray(StartX, EndX, GapXi, True, True)
        GapXi = Maths.Array.RejectSame(GapXi, 0.001)
        Maths.Array.MintoMax(GapXi)
        Return GapXi
    End Function
    '回傳上底線的鋼筋彎折點
    Public Function GetVerticalTopTurnPointXi(ByVal Datas As Datas, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim GapXi() As Double
        GapXi = GetSectionXi(Datas)
        GapXi = Maths.Array.GetRangeArray(StartX, EndX, GapXi, True, True)
        GapXi = Maths.Array.RejectSame(GapXi, 0.001)
        Maths.Array.MintoMax(GapXi)
        Return GapXi
    End Function
    ''' <summary>
    ''' Concatenates stations from the top deck, the bottom deck, the first web only and the girder
    ''' joints. The result is unsorted and may hold duplicates, which both callers remove.
    ''' </summary>
    Private Function GetSectionXi(ByVal BeamDatas As Datas) As Double()
        Dim GapGapX() As Double
        Dim Gap(1000) As Double
        Dim GapXI() As Double = Nothing
        GapGapX = BLUnit.GetGapX() : Gap = BeamDatas.TopDeck.GetDeckSecXi() : GapXI = Maths.Array.AddArray(GapXI, Gap)  '頂部版分段
        Gap = BeamDatas.LowDeck.GetDeckSecXi() : GapXI = Maths.Array.AddArray(GapXI, Gap)  '低部版分段
        Gap = Web.GetWebSecXi(BeamDatas.Web.Webs(0)) : GapXI = Maths.Array.AddArray(GapXI, Gap)  '腹版分段
        GapXI = Maths.Array.AddArray(GapXI, GapGapX) '鋼筋到基座的彎折點
        Return GapXI
    End Function
End Class

''' <summary>
''' A plain record for one web section. X0 returns CenterX.
''' </summary>
Public Class WebSec
    Public WebID As Short
    Public CenterX As Double
    Public ToBeamCenterD As Double
    Public WebH As Double
    Public WebLineTypeID As Short
    Public LineType As DataIO.CurveTypeID
    Public Angle As Double
    Public ReadOnly Property X0() As Double
        Get
            Return CenterX
        End Get
    End Property

    ''' <summary>
    ''' Every field is a value type, so the copy shares nothing with the original.
    ''' </summary>
    Public Function Copy() As WebSec
        Dim NewSec As New WebSec
        NewSec.WebID = WebID
        NewSec.CenterX = CenterX
        NewSec.WebH = WebH
        NewSec.ToBeamCenterD = ToBeamCenterD
        NewSec.WebLineTypeID = WebLineTypeID
        NewSec.LineType = LineType
        NewSec.Angle = Angle
        Return NewSec
    End Function
End Class
