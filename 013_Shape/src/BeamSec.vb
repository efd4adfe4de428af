Imports Maths
Imports Entity
''' <summary>
''' BeamSec is a Curve with an Appendage flag and a divide length. Its shared helpers work on
''' Curve.Copy of the input. Most of them first close the copy by appending corner 0 when the first
''' and last corner points are more than 0.0001 apart, so edge loops can run from each corner to the
''' next one.
''' </summary>
Public Class BeamSec
    Inherits Curve
    Public Sub New()
        MyBase.New()
        ' Sizes the inherited InsertPt to three elements, indices 0 to 2.
        ReDim InsertPt(2)
    End Sub

    Public Property Appendage As Boolean

    ''' <summary>
    ''' Holds the value exactly as it was set, including zero or negative values. Only the getter
    ''' applies the floor.
    ''' </summary>
    Private _divideL As Double

    Public Property DivideLength As Double
        Get
            Dim value = _divideL
            ' Any stored value below 0.0001 reads back as 0.1. For example, setting -5 or 0 gives
            ' 0.1 on read, while setting 0.5 gives 0.5.
            If value < 0.0001 Then value = 0.1
            Return value
        End Get
        Set(value As Double)
            _divideL = value
        End Set
    End Property

    ''' <summary>
    ''' Averages the X and Y of the two bounding-box points and leaves Z at 0. For example, points
    ''' (0,0) and (4,2) give (2,1,0).
    ''' </summary>
    Public Shared Function GetCenterPt(ByVal MyCurve As Curve) As Double()
        Dim Pt(2) As Double
        Dim LeftTopPt() As Double = Nothing
        Dim RightLowPt() As Double = Nothing
        MyCurve.GetBoundingBox(LeftTopPt, RightLowPt, Nothing)

        Pt(0) = (LeftTopPt(0) + RightLowPt(0)) / 2
        Pt(1) = (LeftTopPt(1) + RightLowPt(1)) / 2
        Return Pt
    End Function

    ''' <summary>
    ''' Builds a chamfer of length sqrt(DX²+DY²) at corner MidPt. Pt1 is taken on the MidPt–LeftPt
    ''' edge by PointAtLine at distance D. Pt2 is where a line through Pt1 with the chamfer slope
    ''' meets the line through MidPt with the right edge's slope. D is then rescaled until the
    ''' chamfer length matches. The result is Nothing if any of the three points is Nothing.
    ''' </summary>
    Public Shared Function GetCharmferLine(ByVal LeftPt() As Double, ByVal MidPt() As Double, ByVal RightPt() As Double, ByVal DX As Double, ByVal DY As Double) As Line
        Dim Line_ As New Line
        If LeftPt Is Nothing Or MidPt Is Nothing Or RightPt Is Nothing Then
            Return Nothing
        End If
        Dim KMid, KRight As Double
        ' The tiny addend keeps a vertical LeftPt–RightPt span from dividing by zero. At this step
        ' only the sign of KRight is used.
        KRight = (RightPt(1) - LeftPt(1)) / (RightPt(0) - LeftPt(0) + 0.000000000000001)

        ' The chamfer slope magnitude is DY/DX, and its sign follows the LeftPt→RightPt slope. For
        ' example, DX=2, DY=1, left (0,0) and right (10,5) give KMid=0.5.
        KMid = Math.Sign(KRight) * Math.Abs(DY / (DX + 0.000000000000001))

        Dim KLeft As Double
        KLeft = (LeftPt(1) - MidPt(1)) / (LeftPt(0) - MidPt(0) + 0.0000000001)
        ' KRight is overwritten here with the right edge's slope from MidPt. This is the slope
        ' used by the intersection in the loop.
        KRight = (RightPt(1) - MidPt(1)) / (RightPt(0) - MidPt(0) + 0.0000000001)


        Dim DAll As Double
        DAll = Geometry.Distance(LeftPt, MidPt)
        ' This is the target chamfer length. For example, DX=3 and DY=4 give 5.
        Dim ChafferDistance As Double = Math.Pow(Math.Pow(DX, 2) + Math.Pow(DY, 2), 0.5)
        Dim D As Double
        ' This picks the first guess for D. When the left edge is steeper, DY is scaled against
        ' the edge's vertical extent; otherwise DX is scaled against its horizontal extent. For
        ' example, DAll=10, a vertical extent of 8 and DY=4 give D=5.
        If Math.Abs(KLeft) > Math.Abs(KRight) Then
            D = DY / Math.Abs(LeftPt(1) - MidPt(1) + 0.0000000001) * DAll
        Else
            D = DX / Math.Abs(LeftPt(0) - MidPt(0) + 0.0000000001) * DAll
        End If
        Dim DChafferLetRight As Double, Pt1() As Double
        Dim Pt2() As Double
        ' The loop exits only once the measured chamfer is within 0.00001 of ChafferDistance.
        Do
            Pt1 = Geometry.PointAtLine(D, MidPt, LeftPt)
            Pt2 = Cross.GetIntersection(Pt1, KMid, MidPt, KRight)
            DChafferLetRight = Geometry.Distance(Pt1, Pt2)
            ' D is scaled proportionally toward the target length. For example, a target of 5, a
            ' measured 4 and D=8 give a new D of 10.
            D = D * ChafferDistance / DChafferLetRight
            If Math.Abs(DChafferLetRight - ChafferDistance) < 0.00001 Then
                Exit Do
            End If
        Loop
        Line_.Pt1 = Pt1
        Line_.Pt2 = Pt2
        Return Line_
    End Function
    ''' <summary>
    ''' Finds four section corners relative to the bounding-box center. The flattest edge wholly
    ''' above the center becomes the top line, and the flattest wholly below becomes the bottom
    ''' line. The steepest edge wholly right of the center becomes RightTopLine, and the steepest
    ''' wholly left becomes RightLowLine. The extended lines are then intersected pairwise. Any line
    ''' that no edge qualified for stays a fresh Line.
    ''' </summary>
    Public Shared Sub GetInSectionCornerPt(ByVal CPt0 As Curve, ByRef LeftTopPt() As Double, ByRef RightTopPt() As Double, ByRef LeftLowPt() As Double, ByRef RightLowPt() As Double)
        Dim Curve_ = CPt0.Copy
        If Geometry.Distance(Curve_.Corner(0).Pt, Curve_.Corner(Curve_.Corner.Count - 1).Pt) > 0.0001 Then
            Curve_.Corner.Add(Curve_.Corner.Item(0))
        End If

        Dim Pt2() As Double = GetCenterPt(Curve_)
        Dim K As Double
        Dim LeftTopLine As New Line, LeftLowLine As New Line
        Dim RightLowLine As New Line, RightTopLine As New Line
        ' A flat edge is accepted only if its absolute slope is under 10. A steep edge only needs
        ' an absolute slope above 0.
        Dim MaxLeftTopCornerKValue As Double = 10
        Dim MaxLeftLowCornerKValue As Double = 10
        Dim MaxRightTopCornerKValue As Double = 0
        Dim MaxRightLowCornerKValue As Double = 0
        For N = 0 To Curve_.Corner.Count - 2
            Dim Pt1() As Double = Curve_.Corner.Item(N).Pt.Clone
            Dim Pt2_() As Double = Curve_.Corner.Item(N + 1).Pt.Clone
            ' The 0.000001 addend turns a vertical edge into a very large finite slope instead of
            ' a division by zero.
            K = Math.Abs((Pt1(1) - Pt2_(1)) / (Pt1(0) - Pt2_(0) + 0.000001))
            ' The comparisons are strict, so an edge with an endpoint exactly at the center height
            ' or width is never chosen.
            If Pt1(1) > Pt2(1) And Pt2_(1) > Pt2(1) And K < MaxLeftTopCornerKValue Then
                MaxLeftTopCornerKValue = K
                LeftTopLine.Pt1 = Pt1.Clone
                LeftTopLine.Pt2 = Pt2_.Clone
            End If
            If Pt1(1) < Pt2(1) And Pt2_(1) < Pt2(1) And K < MaxLeftLowCornerKValue Then
                MaxLeftLowCornerKValue = K
                LeftLowLine.Pt1 = Pt1.Clone
                LeftLowLine.Pt2 = Pt2_.Clone
            End If
            If Pt1(0) > Pt2(0) And Pt2_(0) > Pt2(0) And K > MaxRightTopCornerKValue Then
                MaxRightTopCornerKValue = K
                RightTopLine.Pt1 = Pt1.Clone
                RightTopLine.Pt2 = Pt2_.Clone
            End If
            If Pt1(0) < Pt2(0) And Pt2_(0) < Pt2(0) And K > MaxRightLowCornerKValue Then
                MaxRightLowCornerKValue = K
                RightLowLine.Pt1 = Pt1.Clone
                RightLowLine.Pt2 = Pt2_.Clone
            End If
        Next

        LeftTopLine = LeftTopLine.Extend(20, 20)
        LeftLowLine = LeftLowLine.Extend(20, 20)
        RightLowLine = RightLowLine.Extend(20, 20)
        RightTopLine = RightTopLine.Extend(20, 20)
        ' Top with the left-side edge gives LeftTopPt, and bottom with the left-side edge gives
        ' LeftLowPt. Top with the right-side edge gives RightTopPt, and bottom with the right-side
        ' edge gives RightLowPt.
        LeftTopPt = Cross.GetIntersection(LeftTopLine, RightLowLine)
        LeftLowPt = Cross.GetIntersection(LeftLowLine, RightLowLine)
        RightTopPt = Cross.GetIntersection(LeftTopLine, RightTopLine)
        RightLowPt = Cross.GetIntersection(LeftLowLine, RightTopLine)
    End Sub

    ''' <summary>
    ''' Finds the highest corner on the minimum-X side and on the maximum-X side of the bounding
    ''' box. It grows a near-horizontal run of corners from each with GetToPlinePt, then merges and
    ''' X-sorts both runs with OrderPts. It returns Nothing when no points remain.
    ''' </summary>
    Public Shared Function GetOutSecTopLine(ByVal CPt0 As Curve) As Pline
        Dim Curve_ = CPt0.Copy
        If Geometry.Distance(Curve_.Corner(0).Pt, Curve_.Corner(Curve_.Corner.Count - 1).Pt) > 0.0001 Then
            Curve_.Corner.Add(Curve_.Corner.Item(0))
        End If
        Dim MinPt() As Double = Nothing
        Dim MaxPt() As Double = Nothing
        Dim Pt2() As Double = Nothing
        Curve_.GetBoundingBox(MinPt, MaxPt, Pt2)
        Dim Pt1() As Double
        ReDim Pt2(2)
        ' -100 is a starting sentinel. A corner on this side whose Y is not above -100 is never
        ' picked, and MaxYIDi then stays 0.
        Pt2(1) = -100
        Dim MaxYIDi As Integer
        For N = 0 To Curve_.Corner.Count - 1
            ' A corner counts as lying on the minimum-X side when its X is within 0.001 of the
            ' bounding-box minimum.
            If Math.Abs(Curve_.Corner(N).Pt(0) - MinPt(0)) < 0.001 Then
                Pt1 = Curve_.Corner(N).Pt.Clone
                If Pt1(1) > Pt2(1) Then
                    Pt2 = Pt1.Clone
                    MaxYIDi = N
                End If
            End If
        Next

        Dim MaxYIDj As Integer
        ' The sentinel is reset so that the right-side search does not inherit the left side's
        ' best Y.
        Pt2(1) = -100
        For N = 0 To Curve_.Corner.Count - 1
            If Math.Abs(Curve_.Corner(N).Pt(0) - MaxPt(0)) < 0.001 Then
                Pt1 = Curve_.Corner(N).Pt.Clone
                If Pt1(1) > Pt2(1) Then
                    Pt2 = Pt1.Clone
                    MaxYIDj = N
                End If
            End If
        Next
        Dim PtsI() As Point = GetToPlinePt(Curve_, MaxYIDi)
        Dim PtsJ() As Point = GetToPlinePt(Curve_, MaxYIDj)
        Dim Pts() As Point = OrderPts(PtsI, PtsJ)
        Dim TopPline As New Pline

        If Pts IsNot Nothing Then
            TopPline = New Pline
            For N = 0 To UBound(Pts)
                TopPline.Pts.Add(Pts(N))
            Next
        Else
            TopPline = Nothing
        End If
        Return TopPline
    End Function

    ''' <summary>
    ''' Returns the points of GetPLine(0.1) that are not within 0.0001 of any point of
    ''' GetOutSecTopLine, kept in their original order. In effect, this is the outline with the top
    ''' run removed.
    ''' </summary>
    Public Shared Function GetOutSecLowPLine(ByVal CPt0 As Curve) As Pline
        Dim Curve_ = CPt0.Copy
        If Geometry.Distance(Curve_.Corner(0).Pt, Curve_.Corner(Curve_.Corner.Count - 1).Pt) > 0.0001 Then
            Curve_.Corner.Add(Curve_.Corner.Item(0))
        End If
        Dim LowPline As Pline = Curve_.GetPLine(0.1)
        Dim TopPline As Pline = GetOutSecTopLine(Curve_)
        Dim Pts As List(Of Point) = TopPline.Pts
        For N = 0 To LowPline.Pts.Count - 1
            ' Each point starts enabled, so only a match found in this call can disable it.
            LowPline.Pts(N).Enabled = True
            For M = 0 To Pts.Count - 1
                Dim Dj = Geometry.Distance(LowPline.Pts(N).Pt, Pts(M).Pt)
                If Dj < 0.0001 Then LowPline.Pts(N).Enabled = False
            Next M
        Next N
        Dim CurvePline As New Pline
        For N = 0 To LowPline.Pts.Count - 1
            If LowPline.Pts(N) IsNot Nothing Then
                If LowPline.Pts(N).Enabled Then
                    CurvePline.Pts.Add(LowPline.Pts(N))
                End If
            End If
        Next
        Return CurvePline
    End Function

    ''' <summary>
    ''' Starting at corner ID, this collects neighbouring corners while the slope from the last
    ''' collected point stays under 0.07. It walks forward first, then backward from ID-1. Each walk
    ''' stops at its first steeper step. The array is sized Count+2 and trimmed to the filled slots.
    ''' </summary>
    Public Shared Function GetToPlinePt(ByVal CPt0 As Curve, ByVal ID As Integer) As Point()
        Dim Curve_ = CPt0.Copy
        If Geometry.Distance(Curve_.Corner(0).Pt, Curve_.Corner(Curve_.Corner.Count - 1).Pt) > 0.0001 Then
            Curve_.Corner.Add(Curve_.Corner.Item(0))
        End If
        Dim Pts(Curve_.Corner.Count + 1) As Point
        Dim M As Integer = 0
        Pts(M) = New Point
        Pts(M).Pt = Curve_.Corner.Item(ID).Pt.Clone
        M = M + 1
        ' When ID is the last index, the forward walk is skipped.
        If Not ID >= Curve_.Corner.Count - 1 Then
            For N = ID + 1 To Curve_.Corner.Count - 1
                Dim P1() As Double = Pts(M - 1).Pt.Clone
                Dim P2() As Double = Curve_.Corner(N).Pt
                Dim K As Double = Math.Abs((P1(1) - P2(1)) / (P1(0) - P2(0) + 0.000001))
                ' For example, going from (0,10) to (5,10.2) has a slope of 0.04 and is kept.
                ' Going from (0,10) to (5,11) has a slope of 0.2 and ends the walk.
                If K < 0.07 Then
                    Pts(M) = New Point
                    Pts(M).Pt = P2.Clone
                    M = M + 1
                Else
                    Exit For
                End If
            Next
        End If
        If ID > 0 Then
            For N = ID - 1 To 0 Step -1
                Dim P1() As Double = Pts(M - 1).Pt.Clone
                Dim P2() As Double = Curve_.Corner(N).Pt
                Dim K As Double = Math.Abs((P1(1) - P2(1)) / (P1(0) - P2(0) + 0.000001))
                If K < 0.07 Then
                    Pts(M) = New Point
                    Pts(M).Pt = P2.Clone
                    M = M + 1
                Else
                    Exit For
                End If
            Next
        End If

        ' M is at least 1 here because the start point is always stored, so this always trims to
        ' the filled slots.
        If M > 0 Then
            ReDim Preserve Pts(M - 1)
        Else
            Return Nothing
        End If
        Return Pts
    End Function

    ''' <summary>
    ''' Takes the first corner whose Y is within 0.001 of the bounding-box minimum. It then chooses
    ''' whichever of its two neighbours joins it with the smaller slope. The returned segment runs
    ''' from lower X to higher X, and IDi and IDj receive the corner indices of its left and right
    ''' ends.
    ''' </summary>
    Public Shared Function GetOutSectionLowCornerPt(ByVal CPt0 As Curve, Optional ByRef IDi As Integer = 0, Optional ByRef IDj As Integer = 0) As Line
        If CPt0 Is Nothing Then Return Nothing
        Dim Curve_ = CPt0.Copy
        If Geometry.Distance(Curve_.Corner(0).Pt, Curve_.Corner(Curve_.Corner.Count - 1).Pt) > 0.0001 Then
            Curve_.Corner.Add(Curve_.Corner.Item(0))
        End If
        Dim MinPt() As Double = Nothing
        Dim MaxPt() As Double = Nothing
        Dim Pt2() As Double = Nothing
        Curve_.GetBoundingBox(MinPt, MaxPt, Pt2)
        Dim LowPt() As Double = Nothing
        Dim NornP As Integer
        For N = 0 To Curve_.Corner.Count - 1
            If Math.Abs(Curve_.Corner(N).Pt(1) - MinPt(1)) < 0.001 Then
                LowPt = Curve_.Corner(N).Pt.Clone
                NornP = N
                Exit For
            End If
        Next
        Dim M, K As Integer
        GetNearNum(Curve_.Corner, NornP, M, K)

        Dim PtI() As Double = Curve_.Corner(M).Pt
        Dim PtJ() As Double = Curve_.Corner(K).Pt
        Dim DIL, DIR As Double
        DIL = Math.Abs((PtI(1) - LowPt(1)) / (PtI(0) - LowPt(0) + 0.000001))
        DIR = Math.Abs((PtJ(1) - LowPt(1)) / (PtJ(0) - LowPt(0) + 0.000001))

        Dim P1() As Double
        Dim Left As Integer
        Dim Right As Integer
        Pt2 = LowPt.Clone
        Left = NornP
        ' When both slopes are equal, the K neighbour is chosen.
        If DIL < DIR Then
            P1 = PtI.Clone
            Right = M
        Else
            P1 = PtJ.Clone
            Right = K
        End If
        Dim OutSectionLowCornerPt As New Line
        ' For example, a low point (3,0) with chosen neighbour (1,0.1) gives Pt1=(1,0.1) and
        ' Pt2=(3,0). IDi is then the neighbour's index.
        If Pt2(0) < P1(0) Then
            OutSectionLowCornerPt.Pt1 = Pt2.Clone
            OutSectionLowCornerPt.Pt2 = P1.Clone
            IDi = Left
            IDj = Right
        Else
            OutSectionLowCornerPt.Pt1 = P1.Clone
            OutSectionLowCornerPt.Pt2 = Pt2.Clone
            IDi = Right
            IDj = Left
        End If
        Return OutSectionLowCornerPt
    End Function

    ''' <summary>
    ''' Uses the corner indices of the bottom segment's ends from GetOutSectionLowCornerPt. At each
    ''' end it takes whichever neighbour joins with the steeper slope. The line runs from the left
    ''' end's choice to the right end's choice.
    ''' </summary>
    Public Shared Function GetOutSectionTopCornerPt(ByVal CPt0 As Curve) As Line
        If CPt0 Is Nothing Then Return Nothing
        Dim Curve_ = CPt0.Copy
        If Geometry.Distance(Curve_.Corner(0).Pt, Curve_.Corner(Curve_.Corner.Count - 1).Pt) > 0.0001 Then
            Curve_.Corner.Add(Curve_.Corner.Item(0))
        End If

        Dim IDi, IDj As Integer

        Dim LowLine As Line = GetOutSectionLowCornerPt(Curve_, IDi, IDj)

        Dim P1() As Double = Nothing
        Dim P2() As Double = Nothing
        Dim II, JJ As Integer
        GetNearNum(Curve_.Corner, IDi, II, JJ)
        Dim Pt_, PtI_, PtJ_ As Double()
        With Curve_
            Pt_ = .Corner.Item(IDi).Pt
            PtI_ = .Corner.Item(II).Pt
            PtJ_ = .Corner.Item(JJ).Pt
        End With
        Dim DIL, DIR As Double
        DIL = Math.Abs((PtI_(1) - Pt_(1)) / (PtI_(0) - Pt_(0) + 0.000001))
        DIR = Math.Abs((PtJ_(1) - Pt_(1)) / (PtJ_(0) - Pt_(0) + 0.000001))


        ' When both slopes are equal, the JJ neighbour is chosen. The same applies at the second
        ' end.
        If DIL > DIR Then
            P1 = PtI_
        Else
            P1 = PtJ_
        End If
        GetNearNum(Curve_.Corner, IDj, II, JJ)
        With Curve_
            Pt_ = .Corner.Item(IDj).Pt
            PtI_ = .Corner.Item(II).Pt
            PtJ_ = .Corner.Item(JJ).Pt
        End With
        DIL = Math.Abs((PtI_(1) - Pt_(1)) / (PtI_(0) - Pt_(0) + 0.000001))
        DIR = Math.Abs((PtJ_(1) - Pt_(1)) / (PtJ_(0) - Pt_(0) + 0.000001))

        If DIL > DIR Then
            P2 = PtI_
        Else
            P2 = PtJ_
        End If

        Dim OutSectionTopCornerPt As New Line
        OutSectionTopCornerPt.Pt1 = P1
        OutSectionTopCornerPt.Pt2 = P2
        Return OutSectionTopCornerPt
    End Function

    ''' <summary>
    ''' Returns the previous and next indices, wrapping at the ends. For example, with Count 5, N=0
    ''' gives i=4 (or i=3 when corner 4 repeats corner 0) and j=1, N=5 gives i=4 and j=0, and N=2
    ''' gives i=1 and j=3.
    ''' </summary>
    Public Shared Sub GetNearNum(ByVal Pt As List(Of CornerPt), ByVal N As Integer, ByRef i As Integer, ByRef j As Integer)

        If N = Pt.Count Then
            i = N - 1
            j = 0
            Exit Sub

        End If
        If N = 0 Then
            i = Pt.Count - 1
            If Pt.Count > 2 AndAlso Geometry.Distance(Pt(0).Pt, Pt(i).Pt) < 0.0001 Then i = Pt.Count - 2
            j = N + 1
            Exit Sub
        End If
        i = N - 1
        j = N + 1
        If j >= Pt.Count Then j = If(Geometry.Distance(Pt(0).Pt, Pt(N).Pt) < 0.0001, 1, 0)
    End Sub

    ''' <summary>
    ''' Merges two point arrays. Points in PtsI that lie within 0.0001 of any PtsJ point are
    ''' dropped, the survivors are cloned, and the result is sorted by X. It returns Nothing if no
    ''' point survives.
    ''' </summary>
    Public Shared Function OrderPts(ByVal PtsI() As Point, ByVal PtsJ() As Point) As Point()
        Dim Pts(UBound(PtsI) + UBound(PtsJ) + 1) As Point
        Dim M As Integer
        If Not PtsI Is Nothing And Not PtsJ Is Nothing Then
            For N As Integer = 0 To UBound(PtsI)
                For N2 As Integer = 0 To UBound(PtsJ)
                    Dim DOrderTop As Double = Geometry.Distance(PtsI(N).Pt, PtsJ(N2).Pt)
                    If DOrderTop < 0.0001 Then
                        ' This clears Pt on the caller's PtsI Point objects themselves, because
                        ' Point is a reference type. The copy loop below then skips them.
                        PtsI(N).Pt = Nothing
                        Exit For
                    End If
                Next
            Next
        End If
        If Not PtsI Is Nothing Then
            For N As Integer = 0 To UBound(PtsI)
                If PtsI(N) Is Nothing OrElse PtsI(N).Pt Is Nothing Then Continue For
                Pts(M) = New Point
                Pts(M).Pt = PtsI(N).Pt.Clone
                M = M + 1
            Next
        End If
        If Not PtsJ Is Nothing Then
            For N As Integer = 0 To UBound(PtsJ)
                If Not PtsJ(N) Is Nothing AndAlso Not PtsJ(N).Pt Is Nothing Then
                    Pts(M) = New Point
                    Pts(M).Pt = PtsJ(N).Pt.Clone
                    M = M + 1
                End If
            Next
        End If
        If M > 0 Then
            ReDim Preserve Pts(M - 1)
            ' Calls the ByRef overload to sort the trimmed array in place.
            OrderPts(Pts)
        Else
            Return Nothing
        End If
        Return Pts
    End Function
    ''' <summary>
    ''' Sorts ascending by X using pairwise swaps. It swaps cloned Pt arrays rather than Point
    ''' objects, so other fields stay in their slots. For example, X values 5, 2, 8 become 2, 5, 8.
    ''' </summary>
    Public Shared Sub OrderPts(ByRef Pts() As Point)
        For N As Integer = 0 To UBound(Pts) - 1
            For M As Integer = N + 1 To UBound(Pts)
                If Pts(M).Pt(0) < Pts(N).Pt(0) Then
                    Dim Pt() As Double = Pts(N).Pt.Clone
                    Pts(N).Pt = Pts(M).Pt.Clone
                    Pts(M).Pt = Pt.Clone
                End If
            Next M
        Next N
    End Sub
End Class
