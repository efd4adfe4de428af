Imports Entity
Public Class Trapezoid
    ''' <summary>
    ''' Backing store for FileIndex, the path that Input and Write open.
    ''' </summary>
    Private mFileIndex As String
    ''' <summary>
    ''' When True the strip counts as removed material, so Area and Iz come out negated and Sign
    ''' returns -1. CentroidX0, Iy and Jx do not read it.
    ''' </summary>
    Public Property Negative As Boolean
    ''' <summary>
    ''' Scratch flag that GetTrapezoids, CancelReducdant, GetDivideTrapzoid and CombineI_Trapezoid
    ''' set and clear as they work, so any value a caller puts here is overwritten once the strip
    ''' passes through them.
    ''' </summary>
    Public Property Enabled As Boolean

    ReadOnly Property Sign As Integer
        Get
            If Not Negative Then
                Return 1
            Else
                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The strip is held as two horizontal edges. WidthTop and WidthLow are their lengths, Height
    ''' is the vertical gap between them, and LowY0 is the y of the bottom edge.
    ''' </summary>
    Public Property WidthTop As Double
    Public Property WidthLow As Double
    Public Property Height As Double
    ''' <summary>
    ''' Horizontal offset from the bottom-left corner to the top-left corner, so TopLeftX = LowLeftX
    ''' + TopSideDX. With LowCenterX 5, WidthLow 10, TopSideDX 2 and WidthTop 4, the bottom edge
    ''' runs 0..10 and the top edge runs 2..6.
    ''' </summary>
    Public Property TopSideDX As Double
    ''' <summary>
    ''' x of the midpoint of the bottom edge; every other x position is derived from it.
    ''' </summary>
    Public Property LowCenterX As Double

    ''' <summary>
    ''' Top midpoint, built from the bottom-left corner, the side offset and half the top width. In
    ''' the example above this is 0 + 2 + 2 = 4.
    ''' </summary>
    Public ReadOnly Property TopCenterX As Double
        Get
            Return LowLeftX + TopSideDX + WidthTop / 2
        End Get
    End Property
    ReadOnly Property TopY0 As Double
        Get
            Return LowY0 + Height
        End Get
    End Property
    Public Property LowY0 As Double
    ReadOnly Property TopLeftX As Double
        Get
            Return TopCenterX - WidthTop / 2
        End Get
    End Property
    ReadOnly Property LowLeftX As Double
        Get
            Return LowCenterX - WidthLow / 2
        End Get
    End Property
    ReadOnly Property TopRightX As Double
        Get
            Return TopLeftX + WidthTop
        End Get
    End Property
    Public ReadOnly Property LowRightX As Double
        Get
            Return LowLeftX + WidthLow
        End Get
    End Property
    ''' <summary>
    ''' Height of the centroid above the bottom edge, h(2·top + low)/(3(top + low)). Top 4, low 10
    ''' and height 6 give 18/3/14·6 ≈ 2.571; if both widths are zero the result is NaN.
    ''' </summary>
    Public ReadOnly Property CenterToLow As Double
        Get
            Return (2 * WidthTop + WidthLow) / 3 / (WidthTop + WidthLow) * Height
        End Get
    End Property
    Overridable ReadOnly Property CentroidY0 As Double
        Get
            Return LowY0 + CenterToLow
        End Get
    End Property
    Overridable ReadOnly Property CentroidX0 As Double
        Get
            Return GetCentroidX0()
        End Get
    End Property
    ''' <summary>
    ''' Signed area, for example (4 + 10)·6/2 = 42, or -42 when Negative.
    ''' </summary>
    ReadOnly Property Area As Double
        Get
            If Negative Then
                Return -(WidthTop + WidthLow) * Height / 2
            Else
                Return (WidthTop + WidthLow) * Height / 2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Second moment about the horizontal axis through the strip's own centroid, h³(a² + 4ab +
    ''' b²)/(36(a + b)). For top 4, low 10 and height 6 this is 216·276/504 ≈ 118.29.
    ''' </summary>
    ReadOnly Property Iz As Double
        Get
            Iz = (Height ^ 3 * (WidthTop ^ 2 + 4 * WidthTop * WidthLow + WidthLow ^ 2) / (WidthTop + WidthLow) / 36)
            If Negative Then Iz = -Iz
        End Get
    End Property
    ''' <summary>
    ''' Unlike Iz, no sign is applied here, so a Negative strip returns the same value as a positive
    ''' one.
    ''' </summary>
    ReadOnly Property Iy As Double
        Get
            Return GetIy()
        End Get
    End Property
    ReadOnly Property Jx As Double
        Get
            Return GetJx()
        End Get
    End Property
    Public Property Hollow As Boolean

    ''' <summary>
    ''' Copies the geometry and Negative only; Enabled, Hollow and FileIndex stay at their defaults
    ''' in the copy.
    ''' </summary>
    Function Copy() As Trapezoid
        Dim Pl As New Trapezoid
        Pl.Negative = Negative
        Pl.WidthTop = WidthTop
        Pl.WidthLow = WidthLow
        Pl.Height = Height
        Pl.LowY0 = LowY0
        Pl.TopSideDX = TopSideDX
        Pl.LowCenterX = LowCenterX
        Return Pl
    End Function

    ''' <summary>
    ''' Closed outline in the order bottom-left, bottom-right, top-right, top-left. The first Point
    ''' object is added again at the end to close it.
    ''' </summary>
    Overridable Function GetPline() As Pline
        GetPline = New Pline
        Dim Pint As New Point
        Pint.Pt(0) = LowLeftX
        Pint.Pt(1) = LowY0
        GetPline.Pts.Add(Pint)
        Pint = New Point
        Pint.Pt(0) = LowLeftX + WidthLow
        Pint.Pt(1) = LowY0
        GetPline.Pts.Add(Pint)
        Pint = New Point
        Pint.Pt(0) = TopLeftX + WidthTop
        Pint.Pt(1) = TopY0
        GetPline.Pts.Add(Pint)
        Pint = New Point
        Pint.Pt(0) = TopLeftX
        Pint.Pt(1) = TopY0
        GetPline.Pts.Add(Pint)
        GetPline.Pts.Add(GetPline.Pts(0))
    End Function
    ''' <summary>
    ''' The bottom edge runs left to right.
    ''' </summary>
    Function GetLowLine() As Line
        Dim LowLine As New Line
        With LowLine
            .Pt1(0) = LowLeftX
            .Pt1(1) = LowY0
            .Pt2(0) = LowLeftX + WidthLow
            .Pt2(1) = LowY0
        End With
        Return LowLine
    End Function
    ''' <summary>
    ''' The top edge runs right to left, the same direction it takes in GetPline's outline.
    ''' </summary>
    Function GetTopLine() As Line
        Dim TopLine As New Line
        With TopLine
            .Pt1(0) = TopLeftX + WidthTop
            .Pt1(1) = TopY0
            .Pt2(0) = TopLeftX
            .Pt2(1) = TopY0
        End With
        Return TopLine
    End Function
    ''' <summary>
    ''' Splits the strip into a left triangle, a middle rectangle and a right triangle, then returns
    ''' the area-weighted mean of their centroid x. The Area variables hold widths and the St
    ''' variables hold areas.
    ''' </summary>
    Private Function GetCentroidX0() As Double
        Dim St1 As Double, Area1 As Double, Cx1 As Double
        Dim St2 As Double, Area2 As Double, Cx2 As Double
        Dim St3 As Double, Area3 As Double, Cx3 As Double
        Dim h0 As Double
        Dim TotArea As Double, W As Double
        h0 = Height
        '左边三角
        Area1 = Math.Abs(LowLeftX - TopLeftX)
        ' Example with bottom 0..10, top 2..6 and height 6: the left triangle has width 2, area 6
        ' and centroid x 2 − 2/3 ≈ 1.333.
        St1 = h0 * Area1 / 2
        Cx1 = Math.Max(LowLeftX, TopLeftX) - Area1 / 3
        '中心矩形
        Area2 = Math.Min(LowRightX, TopRightX) - Math.Max(LowLeftX, TopLeftX)
        ' The rectangle spans the overlap of the two edges: width 4, area 24, centroid x 4.
        St2 = h0 * Area2
        Cx2 = Math.Max(LowLeftX, TopLeftX) + Area2 / 2
        '右边三角
        Area3 = Math.Abs(LowRightX - TopRightX)
        ' The right triangle has width 4, area 12 and centroid x 6 + 4/3 ≈ 7.333. The total of 42
        ' matches Area, and the result is (8 + 96 + 88)/42 ≈ 4.571. A total area of zero gives
        ' NaN.
        St3 = h0 * Area3 / 2
        Cx3 = Math.Min(LowRightX, TopRightX) + Area3 / 3
        TotArea = St1 + St2 + St3
        Dim Sx As Double
        Sx = (St1 * Cx1 + St2 * Cx2 + St3 * Cx3)
        Return Sx / TotArea
    End Function
    ''' <summary>
    ''' Uses the same three-piece split. Each piece's moment about its own vertical centroid axis
    ''' (hb³/36 for a triangle, hb³/12 for the rectangle) is shifted to the strip's centroid x by
    ''' the parallel-axis term area·distance².
    ''' </summary>
    Private Function GetIy() As Double
        Dim St1 As Double, Area1 As Double, Cx1 As Double
        Dim St2 As Double, Area2 As Double, Cx2 As Double
        Dim St3 As Double, Area3 As Double, Cx3 As Double
        Dim Iy1 As Double, Iy2 As Double, Iy3 As Double
        Dim h0 As Double
        Dim TotArea As Double, W As Double
        h0 = Height
        '左边三角
        Area1 = Math.Abs(LowLeftX - TopLeftX)
        St1 = h0 * Area1 / 2
        Iy1 = h0 * Area1 ^ 3 / 36
        Cx1 = Math.Max(LowLeftX, TopLeftX) - Area1 / 3
        '中心矩形
        Area2 = Math.Min(LowRightX, TopRightX) - Math.Max(LowLeftX, TopLeftX)
        St2 = h0 * Area2
        Iy2 = h0 * Area2 ^ 3 / 12
        Cx2 = Math.Max(LowLeftX, TopLeftX) + Area2 / 2
        '右边三角
        Area3 = Math.Abs(LowRightX - TopRightX)
        St3 = h0 * Area3 / 2
        Iy3 = h0 * Area3 ^ 3 / 36
        Cx3 = Math.Min(LowRightX, TopRightX) + Area3 / 3
        TotArea = St1 + St2 + St3
        Dim Sx As Double
        Sx = (St1 * Cx1 + St2 * Cx2 + St3 * Cx3) / TotArea
        Dim TPI As Double
        ' For the 0..10 / 2..6 strip of height 6 the terms are 1.333 + 62.91, 32 + 7.84 and 10.667
        ' + 91.54, giving about 206.3.
        TPI = Iy1 + St1 * (Cx1 - Sx) ^ 2 + _
              Iy2 + St2 * (Cx2 - Sx) ^ 2 + _
              Iy3 + St3 * (Cx3 - Sx) ^ 2
        Return TPI
    End Function
    ''' <summary>
    ''' Takes the strip centroid from CentroidX0 and CentroidY0. Over the same three pieces it adds
    ''' each triangle's own product of inertia and each piece's area·(x offset)·(y offset) from that centroid.
    ''' </summary>
    Private Function GetJx() As Double
        Dim St1 As Double, Area1 As Double, Cx1 As Double
        Dim St2 As Double, Area2 As Double, Cx2 As Double
        Dim St3 As Double, Area3 As Double, Cx3 As Double
        Dim Iy1 As Double, Iy2 As Double, Iy3 As Double
        Dim h0 As Double
        Dim TotArea As Double, W As Double
        Dim XC As Double, YC As Double

        XC = CentroidX0
        YC = CentroidY0

        h0 = Height
        '左边三角
        Area1 = Math.Abs(LowLeftX - TopLeftX)
        St1 = h0 * Area1 / 2
        Iy1 = h0 * Area1 ^ 3 / 36
        Cx1 = Math.Max(LowLeftX, TopLeftX) - Area1 / 3
        Dim cy1 As Double
        ' When the bottom-left corner lies further out, the left triangle has two corners on the
        ' bottom edge, so its centroid sits at one third of the height. Otherwise two corners lie
        ' on the top edge and the centroid sits at two thirds.
        If LowLeftX < TopLeftX Then
            cy1 = LowY0 + h0 / 3
        Else
            cy1 = LowY0 + h0 * 2 / 3
        End If
        '中心矩形
        Area2 = Math.Min(LowRightX, TopRightX) - Math.Max(LowLeftX, TopLeftX)
        St2 = h0 * Area2
        Iy2 = h0 * Area2 ^ 3 / 12
        Cx2 = Math.Max(LowLeftX, TopLeftX) + Area2 / 2
        '右边三角
        Dim Cy2 As Double
        ' Mid-height of the rectangle. VB names are case-insensitive, so this is the same variable
        ' as the cy2 read in the sum below.
        Cy2 = LowY0 + h0 / 2
        Area3 = Math.Abs(LowRightX - TopRightX)
        St3 = h0 * Area3 / 2
        Iy3 = h0 * Area3 ^ 3 / 36
        Cx3 = Math.Min(LowRightX, TopRightX) + Area3 / 3
        Dim cy3 As Double
        ' Mirror of the left triangle: a bottom-right corner further out puts the centroid at one
        ' third of the height.
        If LowRightX > TopRightX Then
            cy3 = LowY0 + h0 / 3
        Else
            cy3 = LowY0 + h0 * 2 / 3
        End If
        TotArea = St1 + St2 + St3

        Dim TPI As Double
        TPI = St1 * (XC - Cx1) * (YC - cy1) + Math.Sign(TopLeftX - LowLeftX) * (h0 * Area1) ^ 2 / 72 +
              St2 * (XC - Cx2) * (YC - cy2) +
              St3 * (XC - Cx3) * (YC - cy3) + Math.Sign(TopRightX - LowRightX) * (h0 * Area3) ^ 2 / 72
        Return TPI
    End Function

    ''' <summary>
    ''' Runs the single-outline overload on each outline in turn and concatenates the strips in
    ''' outline order.
    ''' </summary>
    Public Shared Function GetTrapezoids(ByVal Plines() As Pline) As List(Of Trapezoid)
        Dim Trz As List(Of Trapezoid), I As Integer, J As Integer
        Dim PLs() As Pline = Plines.Clone
        Dim Tr As New List(Of Trapezoid)
        For I = 0 To UBound(PLs)
            Trz = Trapezoid.GetTrapezoids(Plines(I))
            For J = 0 To Trz.Count - 1
                Tr.Add(Trz(J))
            Next
        Next
        Return Tr
    End Function

    ''' <summary>
    ''' Cuts one closed outline into strips between successive vertex heights. Every edge is split
    ''' at those heights and oriented upward, then the edges crossing each band are paired left to
    ''' right into trapezoids.
    ''' </summary>
    Public Shared Function GetTrapezoids(ByVal PLine As Pline) As List(Of Trapezoid)
        Dim PNode() As Double
        Dim TmpLines() As Entity.Line
        Dim PtN As Integer

        ' Adds a vertex wherever an edge crosses x = 0 or y = 0, so the y = 0 crossing also
        ' becomes a strip boundary.
        PLine = ClearNegativePart(PLine)
        PLine = PLine.ClearPt
        ' The vertex y values, after RejectSame with a 0.0001 tolerance and MintoMax, become the
        ' levels. The strip loop below reads consecutive levels as a lower and an upper bound.
        ReDim PNode(PLine.PtNum - 1)
        For I As Integer = 0 To PLine.PtNum - 1
            PNode(I) = PLine.Pts(I).Pt(1)
        Next
        PNode = Maths.Array.RejectSame(PNode, 0.0001)
        Maths.Array.MintoMax(PNode)

        Dim Lns As List(Of Entity.Line) = PLine.GetLines
        ' After this call, no level lies strictly inside any edge.
        DividePlinebyYo(PNode, Lns)
        For I As Integer = 0 To Lns.Count - 1
            ' Orients every edge so that Pt1 is its lower end, which the strip test below and
            ' GetTrapzoid rely on. Horizontal edges never join a strip because both of their ends
            ' sit on one level.
            Lns(I) = GetLinebyDirection(Lns(I))
            Lns(I).Enabled = True
        Next
        Dim i1 As Double, i2 As Double
        Dim i3 As Integer
        GetTrapezoids = New List(Of Trapezoid)
        For i3 = 0 To UBound(PNode) - 1
            i1 = PNode(i3)
            i2 = PNode(i3 + 1)
            ' Holds at most 1001 edges per strip.
            ReDim TmpLines(1000)
            PtN = 0
            For I As Integer = 0 To Lns.Count - 1
                ' Only edges that run from this level up to the next one belong to the strip.
                If Math.Abs(Lns(I).Pt1(1) - i1) < 0.0001 And _
                    Math.Abs(Lns(I).Pt2(1) - i2) < 0.0001 Then
                    TmpLines(PtN) = Lns(I)
                    PtN += 1
                End If
            Next
            If PtN > 0 Then
                ReDim Preserve TmpLines(PtN - 1)
                SortLine(TmpLines)
                ' With an odd count the last edge is duplicated, so it pairs with itself and gives
                ' a strip of zero width and zero area.
                If Maths.Algebra.EvenNumber(PtN) = False Then
                    ReDim Preserve TmpLines(PtN)
                    TmpLines(PtN) = TmpLines(PtN - 1)
                    PtN = PtN + 1
                End If
                Dim TrZ As Trapezoid
                ' Edges pair off first with second, third with fourth, and so on. An outline that
                ' crosses a band four times therefore yields two strips in that band.
                For I As Integer = 0 To UBound(TmpLines) - 1 Step 2
                    TrZ = GetTrapzoid(TmpLines(I), TmpLines(I + 1))
                    GetTrapezoids.Add(TrZ)
                Next
            End If
        Next
    End Function

    ''' <summary>
    ''' Builds a strip from its left and right sides, both oriented upward. For a left side
    ''' (0,0)-(2,6) and a right side (10,0)-(6,6) this gives WidthLow 10, WidthTop 4, LowCenterX 5
    ''' and TopSideDX 2.
    ''' </summary>
    Public Shared Function GetTrapzoid(ByVal LineI As Entity.Line, ByVal LineJ As Entity.Line) As Trapezoid
        Dim LowLine As Entity.Line, TopLine As Entity.Line, Trz As New Trapezoid
        Dim Line1X As Double = Math.Min(LineI.Pt1(0), LineI.Pt2(0))
        Dim Line2X As Double = Math.Min(LineJ.Pt1(0), LineJ.Pt2(0))
        If Line1X < Line2X Then
            LowLine = LineI
            TopLine = LineJ
        Else
            LowLine = LineJ
            TopLine = LineI
        End If
        ' LowLine is the side with the smaller leftmost x and TopLine is the other side. Height
        ' and LowY0 come from LowLine.
        Trz.Height = LowLine.Pt2(1) - LowLine.Pt1(1)
        Trz.LowY0 = LowLine.Pt1(1)
        Trz.WidthLow = TopLine.Pt1(0) - LowLine.Pt1(0)
        Trz.WidthTop = TopLine.Pt2(0) - LowLine.Pt2(0)
        Trz.LowCenterX = (LowLine.Pt1(0) + TopLine.Pt1(0)) / 2
        Trz.TopSideDX = LowLine.Pt2(0) - LowLine.Pt1(0)

        Return Trz
    End Function
    Private Shared Sub SortLine(ByRef Lns() As Entity.Line)
        Dim TR As Entity.Line
        Dim Value1 As Double, Value2 As Double
        For I As Integer = 0 To UBound(Lns) - 1
            Value1 = Math.Min(Lns(I).Pt1(0), Lns(I).Pt2(0))
            For J As Integer = I + 1 To UBound(Lns)
                Value2 = Math.Min(Lns(J).Pt1(0), Lns(J).Pt2(0))
                If Value2 < Value1 Then
                    TR = Lns(I)
                    Lns(I) = Lns(J)
                    Lns(J) = TR
                    Value1 = Value2
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns a new line whose Pt1 is the lower end. Ends at equal height are swapped, and Enabled
    ''' is not carried over.
    ''' </summary>
    Private Shared Function GetLinebyDirection(ByVal Ln As Entity.Line) As Entity.Line

        Dim NewLn As New Entity.Line
        If Ln.Pt2(1) > Ln.Pt1(1) Then
            NewLn = Ln.Copy
        Else
            NewLn.Pt1 = Ln.Pt2.Clone
            NewLn.Pt2 = Ln.Pt1.Clone
        End If
        Return NewLn
    End Function

    ''' <summary>
    ''' Each pass, for every level, splits the first edge that strictly straddles that level into
    ''' two edges meeting at the level, for example (0,0)-(0,6) at level 3 into (0,0)-(0,3) and
    ''' (0,3)-(0,6).
    ''' </summary>
    Private Shared Sub DividePlinebyYo(ByVal Y() As Double, ByRef Lns As List(Of Entity.Line))
        Dim LineI As Entity.Line
        Dim Pt1() As Double, Pt2() As Double, PtC(2) As Double
        Dim Number As Integer
        Do
            Number = 0
            For I As Integer = 0 To UBound(Y)
                For J As Integer = 0 To Lns.Count - 1
                    Pt1 = Lns(J).Pt1.Clone
                    Pt2 = Lns(J).Pt2.Clone
                    If Y(I) > Pt1(1) And Y(I) < Pt2(1) Or _
                       Y(I) > Pt2(1) And Y(I) < Pt1(1) Then
                        ' The split point's x comes from Maths.Geometry.MidValue, given the edge's
                        ' end y and x values and the level.
                        PtC(0) = Maths.Geometry.MidValue(Pt1(1), Pt1(0), Pt2(1), Pt2(0), Y(I))
                        PtC(1) = Y(I)
                        ' Removing the edge and appending its halves changes the list, so Exit For
                        ' leaves the inner loop. The Do repeats whole passes until a pass splits
                        ' nothing. The strict comparisons mean a level that equals an end is never
                        ' split again, which ends the loop.
                        Lns.Remove(Lns(J))
                        LineI = New Entity.Line
                        LineI.Pt1 = Pt1.Clone
                        LineI.Pt2 = PtC.Clone
                        Lns.Add(LineI)
                        LineI = New Entity.Line
                        LineI.Pt1 = PtC.Clone
                        LineI.Pt2 = Pt2.Clone
                        Lns.Add(LineI)
                        Number += 1
                        Exit For
                    End If
                Next
            Next
        Loop While Number <> 0
    End Sub
    ''' <summary>
    ''' Copies the outline's points and inserts an extra point wherever an edge changes sign in x or
    ''' in y. The result needs at least one source point.
    ''' </summary>
    Private Shared Function ClearNegativePart(ByVal SrcPline As Pline) As Pline
        ClearNegativePart = New Pline
        Dim Pt1(2) As Double, Pt2(2) As Double, PtC(2) As Double
        For I As Integer = 0 To SrcPline.PtNum - 2
            Pt1 = SrcPline.Pts(I).Pt.Clone
            Pt2 = SrcPline.Pts(I + 1).Pt.Clone
            Dim Pt As New Point
            Dim PtX As Point = Nothing
            Pt.Pt = Pt1.Clone
            ClearNegativePart.Pts.Add(Pt)

            If Pt1(0) > 0 And Pt2(0) < 0 Or _
               Pt1(0) < 0 And Pt2(0) > 0 Then
                PtC(0) = 0
                ' The 1e-20 keeps the denominator from being exactly zero. From (-2,0) to (2,4)
                ' the inserted point is (0, 0 + 4/4·2) = (0,2).
                PtC(1) = Pt1(1) + (Pt2(1) - Pt1(1)) / (Pt2(0) - Pt1(0) + 1.0E-20) * -Pt1(0)
                Pt = New Point
                Pt.Pt = PtC.Clone
                ClearNegativePart.Pts.Add(Pt)
                PtX = Pt
            End If
            If Pt1(1) > 0 And Pt2(1) < 0 Or _
               Pt1(1) < 0 And Pt2(1) > 0 Then
                PtC(1) = 0
                ' Both tests use the original end points; when an edge crosses both axes, the two
                ' inserted points are placed in their order along the edge.
                PtC(0) = Pt1(0) + (Pt2(0) - Pt1(0)) / (Pt2(1) - Pt1(1) + 1.0E-20) * -Pt1(1)

                Pt = New Point
                Pt.Pt = PtC.Clone
                If PtX IsNot Nothing AndAlso Math.Abs(Pt1(1) * (Pt2(0) - Pt1(0))) < Math.Abs(Pt1(0) * (Pt2(1) - Pt1(1))) Then
                    Pt.Pt = PtX.Pt
                    PtX.Pt = PtC.Clone
                End If
                ClearNegativePart.Pts.Add(Pt)
            End If
        Next
        ' The last source point is appended as the same object, not as a copy.
        ClearNegativePart.Pts.Add(SrcPline.Pts(SrcPline.PtNum - 1))
    End Function

    ''' <summary>
    ''' Subtracts hollow strips from solid ones level by level. Both lists are cut at every bottom
    ''' and top height either holds, same-level pieces are merged, and each outer strip loses the
    ''' widths of the inner strip at the same level.
    ''' </summary>
    Public Shared Function CombineI_Trapezoid(ByVal OutTrp As List(Of Trapezoid), ByVal InTrp As List(Of Trapezoid)) As List(Of Trapezoid)
        Dim IN_TarZor As List(Of Trapezoid), Out_TarZor As List(Of Trapezoid), Y() As Double
        Dim ReallyOne As Boolean, I As Integer, J As Integer

        ' Holds at most 1001 levels, that is up to 500 strips across both lists.
        ReDim Preserve Y(1000)
        Dim N As Integer = 0
        If OutTrp Is Nothing = False Then
            For I = 0 To OutTrp.Count - 1
                Y(N) = OutTrp(I).LowY0
                N += 1
                Y(N) = OutTrp(I).TopY0
                N += 1
            Next
        End If
        If InTrp Is Nothing = False Then
            For I = 0 To InTrp.Count - 1
                Y(N) = InTrp(I).LowY0
                N += 1
                Y(N) = InTrp(I).TopY0
                N += 1
            Next
        End If
        ReDim Preserve Y(N - 1)
        Y = Maths.Array.RejectSame(Y, 0.0001)
        Maths.Array.MintoMax(Y)
        ' OutTrp must not be Nothing here, because GetDivideTrapzoid reads its Count.
        Out_TarZor = GetDivideTrapzoid(OutTrp, Y)
        Out_TarZor = CancelReducdant(Out_TarZor)
        IN_TarZor = Nothing
        If InTrp Is Nothing = False Then
            If InTrp.Count > 0 Then
                IN_TarZor = Trapezoid.GetDivideTrapzoid(InTrp, Y)
                IN_TarZor = CancelReducdant(IN_TarZor)
            End If
        End If
        CombineI_Trapezoid = New List(Of Trapezoid)
        Dim DY0 As Double, DY1 As Double, H As Double
        For I = 0 To Out_TarZor.Count - 1
            Out_TarZor(I).Enabled = True
            If IN_TarZor Is Nothing = False AndAlso IN_TarZor.Count > 0 Then
                For J = 0 To IN_TarZor.Count - 1
                    If Out_TarZor(I).Enabled And (IN_TarZor(J) Is Nothing) = False Then
                        DY0 = Math.Abs(Out_TarZor(I).TopY0 - IN_TarZor(J).TopY0)
                        DY1 = Math.Abs(Out_TarZor(I).LowY0 - IN_TarZor(J).LowY0)
                        H = Out_TarZor(I).Height
                        ' A match needs the same top and bottom within 0.0001 and a height above
                        ' 0.0001. The outer strip is then disabled, so only the first matching
                        ' inner strip is subtracted from it. Inner strips that match no outer
                        ' strip are dropped.
                        If DY0 < 0.0001 And DY1 < 0.0001 And H > 0.0001 Then
                            CombineI_Trapezoid.Add(MultiTrpTrp_Substract(Out_TarZor(I), IN_TarZor(J)))
                            Out_TarZor(I).Enabled = False
                        End If
                    End If
                Next
            End If
            If Out_TarZor(I).Enabled Then
                CombineI_Trapezoid.Add(Out_TarZor(I))
            End If
        Next
        Return CombineI_Trapezoid
    End Function

    ''' <summary>
    ''' Merges strips that share both top and bottom into one strip centred on x = 0 and drops
    ''' strips of height 0.0005 or less. The Enabled flags of the input strips are changed along the
    ''' way.
    ''' </summary>
    Private Shared Function CancelReducdant(ByVal Trp As List(Of Trapezoid)) As List(Of Trapezoid)
        Dim I As Integer, J As Integer
        CancelReducdant = New List(Of Trapezoid)
        For I = 0 To Trp.Count - 1
            Trp(I).Enabled = True
        Next
        Dim DY0 As Double, DY1 As Double, H As Double
        Dim Number As Integer = 0
        For I = 0 To Trp.Count - 2
            For J = I + 1 To Trp.Count - 1
                If Trp(I).Enabled And Trp(J).Enabled = True Then
                    DY0 = Math.Abs(Trp(I).TopY0 - Trp(J).TopY0)
                    DY1 = Math.Abs(Trp(I).LowY0 - Trp(J).LowY0)
                    H = Trp(I).Height
                    If DY0 < 0.0001 And DY1 < 0.0001 And H > 0.0005 Then
                        ' Two strips at one level with widths 3 and 4 become a single strip of
                        ' width 7 spanning -3.5..3.5.
                        Dim Trp1 As Trapezoid = MultiTrapezoid(Trp(I), Trp(J))
                        CancelReducdant.Add(Trp1)
                        Trp(I).Enabled = False
                        Trp(J).Enabled = False
                        Number = Number + 1
                    End If
                End If
            Next
        Next
        For I = 0 To Trp.Count - 1
            If Trp(I).Enabled And Trp(I).Height > 0.0005 Then
                CancelReducdant.Add(Trp(I))
            End If
        Next
        ' A strip that was merged is disabled for the rest of the pass, so a third strip at the
        ' same level is merged only on the recursive call. Recursion stops once a pass merges
        ' nothing.
        If Number > 0 Then
            CancelReducdant = CancelReducdant(CancelReducdant)
        End If
    End Function
    ''' <summary>
    ''' Cuts every strip at the first level lying strictly inside it into an upper and a lower
    ''' piece, then repeats on the result until no strip is cut. For example, 0..6 with levels
    ''' {0,2,6} gives 0..2 and 2..6.
    ''' </summary>
    Public Shared Function GetDivideTrapzoid(ByVal Trp As List(Of Trapezoid), ByVal Yi() As Double) As List(Of Trapezoid)
        GetDivideTrapzoid = New List(Of Trapezoid)
        Dim Number As Integer = 0
        For I As Integer = 0 To Trp.Count - 1
            Dim TarZor As Trapezoid = Trp(I)
            TarZor.Enabled = True
            Dim y0 As Double = Trp(I).LowY0
            Dim y1 As Double = Trp(I).TopY0
            Dim h As Double = Trp(I).Height
            For J As Integer = 0 To UBound(Yi)
                ' Strips of height 0.0005 or less are never cut.
                If Yi(J) > y0 And Yi(J) < y1 And _
                (Math.Abs(Yi(J) - y0) > 0.0005 Or _
                 Math.Abs(Yi(J) - y1) > 0.0005) And h > 0.0005 Then
                    Dim TrzT As Trapezoid = GetMidTopTrapezoid(Trp(I), Yi(J))
                    Dim TrzL As Trapezoid = GetMidLowTrapezoid(Trp(I), Yi(J))
                    GetDivideTrapzoid.Add(TrzT)
                    GetDivideTrapzoid.Add(TrzL)
                    TarZor.Enabled = False
                    Number += 1
                    Exit For
                End If
            Next
            If TarZor.Enabled Then
                GetDivideTrapzoid.Add(TarZor)
            End If

        Next
        If Number > 0 Then
            GetDivideTrapzoid = GetDivideTrapzoid(GetDivideTrapzoid, Yi)
        End If
    End Function

    ''' <summary>
    ''' Averages every field of the two strips. If one of them is Nothing, a copy of the other with
    ''' Height 0 stands in, so a height of 6 averages to 3. Negative is taken from Ti.
    ''' </summary>
    Public Shared Function GetMidTrapezoid(ByVal Ti As Trapezoid, ByVal Tj As Trapezoid) As Trapezoid
        GetMidTrapezoid = New Trapezoid
        If Ti Is Nothing And Tj Is Nothing Then Return Nothing
        If Ti Is Nothing Then
            Ti = Tj.Copy
            Ti.Height = 0
        End If
        If Tj Is Nothing Then
            Tj = Ti.Copy
            Tj.Height = 0
        End If

        With GetMidTrapezoid
            .Negative = Ti.Negative
            .WidthTop = (Ti.WidthTop + Tj.WidthTop) / 2
            .WidthLow = (Ti.WidthLow + Tj.WidthLow) / 2
            .Height = (Ti.Height + Tj.Height) / 2
            .LowY0 = (Ti.LowY0 + Tj.LowY0) / 2
            .LowCenterX = (Ti.LowCenterX + Tj.LowCenterX) / 2
            .TopSideDX = (Ti.TopSideDX + Tj.TopSideDX) / 2
            .Negative = Ti.Negative

        End With
    End Function
    ''' <summary>
    ''' Part of Ti above Ym, with the new bottom width found by linear interpolation. For bottom
    ''' 0..10, top 2..6, height 6 and Ym 3, the bottom width is 10 + 3/6·(4 − 10) = 7. Returns
    ''' Nothing when Ym lies outside the strip. Negative is not copied.
    ''' </summary>
    Public Shared Function GetMidTopTrapezoid(ByVal Ti As Trapezoid, ByVal Ym As Double) As Trapezoid
        GetMidTopTrapezoid = New Trapezoid
        If Ym > Ti.TopY0 Or Ym < Ti.LowY0 Then Return Nothing
        With GetMidTopTrapezoid
            .Height = Ti.TopY0 - Ym
            .LowY0 = Ym
            .WidthLow = Ti.WidthLow + (Ym - Ti.LowY0) / Ti.Height * (Ti.WidthTop - Ti.WidthLow)
        End With
        With GetMidTopTrapezoid
            .WidthTop = Ti.WidthTop
            ' The bottom midpoint moves from 5 toward the top midpoint 4, giving 4.5. TopSideDX
            ' scales to 3/6·2 = 1, so the piece runs 1..8 at the bottom and 2..6 at the top.
            .LowCenterX = Ti.LowCenterX + (Ym - Ti.LowY0) / Ti.Height * (Ti.TopCenterX - Ti.LowCenterX)
            .TopSideDX = (Ti.TopY0 - Ym) / Ti.Height * Ti.TopSideDX
        End With
    End Function

    ''' <summary>
    ''' Part of Ti below Ym, keeping the original bottom edge. In the same example WidthTop is 7 and
    ''' TopSideDX is 1, so the top runs 1..8. Returns Nothing when Ym lies outside the strip.
    ''' </summary>
    Public Shared Function GetMidLowTrapezoid(ByVal Ti As Trapezoid, ByVal Ym As Double) As Trapezoid
        GetMidLowTrapezoid = New Trapezoid
        If Ym > Ti.TopY0 Or Ym < Ti.LowY0 Then Return Nothing
        With GetMidLowTrapezoid
            .Height = Ym - Ti.LowY0
            .LowY0 = Ti.LowY0
            .WidthTop = Ti.WidthLow + (Ym - Ti.LowY0) / Ti.Height * (Ti.WidthTop - Ti.WidthLow)
        End With
        With GetMidLowTrapezoid
            .WidthLow = Ti.WidthLow
            .LowCenterX = Ti.LowCenterX
            .TopSideDX = (Ym - Ti.LowY0) / Ti.Height * Ti.TopSideDX
        End With
    End Function

    ''' <summary>
    ''' Pairs the two arrays element by element through the scalar overload. If only one array is
    ''' Nothing, the other array itself is returned.
    ''' </summary>
    Public Shared Function GetMidTrapezoid(ByVal Ti() As Trapezoid, ByVal Tj() As Trapezoid) As Trapezoid()
        Dim N As Integer
        If Ti Is Nothing And Tj Is Nothing Then
            Return Nothing
        ElseIf Ti Is Nothing = False And Tj Is Nothing Then
            Return Ti
        ElseIf Ti Is Nothing And Tj Is Nothing = False Then
            Return Tj
        Else
            ' ReDim Preserve on the ByVal parameters makes new arrays local to this method. The
            ' padded slots are Nothing, which the scalar overload treats as a zero-height copy.
            N = Math.Max(UBound(Ti), UBound(Tj))
            ReDim Preserve Ti(N)
            ReDim Preserve Tj(N)
        End If
        Dim TrzG(N) As Trapezoid
        For I As Integer = 0 To N
            TrzG(I) = GetMidTrapezoid(Ti(I), Tj(I))
        Next
        Return TrzG
    End Function
    ''' <summary>
    ''' Sums the widths of two same-level strips. LowCenterX 0 and TopSideDX (WidthLow − WidthTop)/2
    ''' place both edges centred on x = 0.
    ''' </summary>
    Private Shared Function MultiTrapezoid(ByVal Tri As Trapezoid, ByVal Trj As Trapezoid) As Trapezoid
        MultiTrapezoid = New Trapezoid
        With MultiTrapezoid
            .LowY0 = Tri.LowY0
            .Height = Tri.Height
            .WidthTop = Tri.WidthTop + Trj.WidthTop
            .WidthLow = Tri.WidthLow + Trj.WidthLow
            .LowCenterX = 0
            .TopSideDX = (.WidthLow - .WidthTop) / 2
        End With
    End Function
    ''' <summary>
    ''' Subtracts Trj's widths from Tri's. With LowCenterX and TopSideDX at 0, both edges start at
    ''' −WidthLow/2; for widths 10 minus 4 the result runs −3..3.
    ''' </summary>
    Private Shared Function MultiTrpTrp_Substract(ByVal Tri As Trapezoid, ByVal Trj As Trapezoid) As Trapezoid
        MultiTrpTrp_Substract = New Trapezoid
        With MultiTrpTrp_Substract
            .TopSideDX = 0
            .LowCenterX = 0
            .LowY0 = Tri.LowY0
            .Height = Tri.Height
            .WidthTop = Tri.WidthTop - Trj.WidthTop
            .WidthLow = Tri.WidthLow - Trj.WidthLow
        End With
    End Function
    ''' <summary>
    ''' For each same-level pair of one Negative and one positive strip where the negative strip
    ''' lies within the positive one's corners, replaces the pair with their difference. It then
    ''' returns the remaining strips packed together, or Nothing if none remain.
    ''' </summary>
    Private Shared Function InverseReducdantTrapezoid(ByVal Trp() As Trapezoid) As Trapezoid()
        ReDim InverseReducdantTrapezoid(UBound(Trp))
        Dim N As Integer = 0
        Dim DY0 As Double, DY1 As Double, H As Double
        For I As Integer = 0 To UBound(Trp) - 1
            For J As Integer = I + 1 To UBound(Trp)
                If Trp(I) Is Nothing = False And Trp(J) Is Nothing = False Then
                    DY0 = Math.Abs(Trp(I).TopY0 - Trp(J).TopY0)
                    DY1 = Math.Abs(Trp(I).LowY0 - Trp(J).LowY0)
                    If DY0 < 0.0001 And DY1 < 0.0001 Then
                        ' Evaluated left to right as (Trp(I).Negative = False) = Trp(J).Negative,
                        ' which is true only when exactly one of the two strips is Negative.
                        If Trp(I).Negative = False = Trp(J).Negative Then
                            If Trp(I).Negative And (Trp(J).Negative = False) Then
                                If Trp(I).LowLeftX >= Trp(J).LowLeftX And Trp(I).TopLeftX >= Trp(J).TopLeftX And _
                                   Trp(I).LowRightX <= Trp(J).LowRightX And Trp(I).TopRightX <= Trp(J).TopRightX Then
                                    ' The array is shared with the caller, so these element
                                    ' changes are visible there too.
                                    Trp(I) = MultiTrpTrp_SubstractInner(Trp(J), Trp(I))
                                    Trp(J) = Nothing
                                End If
                            ElseIf (Trp(I).Negative = False) And Trp(J).Negative Then
                                If Trp(J).LowLeftX >= Trp(I).LowLeftX And Trp(J).TopLeftX >= Trp(I).TopLeftX And _
                                  Trp(J).LowRightX <= Trp(I).LowRightX And Trp(J).TopRightX <= Trp(I).TopRightX Then
                                    Trp(I) = MultiTrpTrp_SubstractInner(Trp(I), Trp(J))
                                    Trp(J) = Nothing
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        Dim H1 As Double

        Dim N2 As Integer = 0
        For I As Integer = 0 To UBound(Trp)
            If Trp(I) Is Nothing = False Then
                InverseReducdantTrapezoid.SetValue(Trp(I), N)
                N = N + 1
            End If
        Next
        If N > 0 Then
            ReDim Preserve InverseReducdantTrapezoid(N - 1)
        Else
            InverseReducdantTrapezoid = Nothing
        End If
    End Function
    ''' <summary>
    ''' Keeps the widths left after removing Trj from Tri and places the remainder on the side where
    ''' the edges do not coincide.
    ''' </summary>
    Private Shared Function MultiTrpTrp_SubstractInner(ByVal Tri As Trapezoid, ByVal Trj As Trapezoid) As Trapezoid
        MultiTrpTrp_SubstractInner = New Trapezoid
        With MultiTrpTrp_SubstractInner
            .LowY0 = Tri.LowY0
            .Height = Tri.Height
            .WidthTop = Tri.WidthTop - Trj.WidthTop
            .WidthLow = Tri.WidthLow - Trj.WidthLow
        End With
        Dim X As Double
        ' When the left ends coincide, the remainder lies on the right. For bottom 0..10 minus
        ' 0..4, LowCenterX = 10 − (10 − 4)/2 = 7 with WidthLow 6.
        If Math.Abs(Tri.LowLeftX - Trj.LowLeftX) < 0.0001 And Math.Abs(Tri.TopLeftX - Trj.TopLeftX) < 0.0001 Then
            MultiTrpTrp_SubstractInner.LowCenterX = Tri.LowRightX - (Tri.LowRightX - Trj.LowRightX) / 2
            X = Tri.TopRightX - (Tri.TopRightX - Trj.TopRightX) / 2
        Else
            MultiTrpTrp_SubstractInner.LowCenterX = Tri.LowLeftX + (Trj.LowLeftX - Tri.LowLeftX) / 2
            X = Tri.TopLeftX + (Trj.TopLeftX - Tri.TopLeftX) / 2
        End If
        ' TopSideDX is set to the top-side midpoint minus the new LowCenterX.
        MultiTrpTrp_SubstractInner.TopSideDX = X - MultiTrpTrp_SubstractInner.LowCenterX
    End Function

    ''' <summary>
    ''' Same corner order and closing repeat as GetPline, built as CornerPt objects.
    ''' </summary>
    Public Function GetCurve() As Curve
        GetCurve = New Curve
        Dim CornerPt1 As New CornerPt
        CornerPt1.Pt(0) = LowLeftX
        CornerPt1.Pt(1) = LowY0
        GetCurve.Corner.Add(CornerPt1)
        CornerPt1 = New CornerPt
        CornerPt1.Pt(0) = LowLeftX + WidthLow
        CornerPt1.Pt(1) = LowY0
        GetCurve.Corner.Add(CornerPt1)
        CornerPt1 = New CornerPt
        CornerPt1.Pt(0) = TopLeftX + WidthTop
        CornerPt1.Pt(1) = TopY0
        GetCurve.Corner.Add(CornerPt1)
        CornerPt1 = New CornerPt
        CornerPt1.Pt(0) = TopLeftX
        CornerPt1.Pt(1) = TopY0
        GetCurve.Corner.Add(CornerPt1)
        GetCurve.Corner.Add(GetCurve.Corner(0))
    End Function


    Property FileIndex() As String
        Get
            Return mFileIndex
        End Get
        Set(ByVal value As String)
            mFileIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the record with FileGetObject in the order Write stores it, using fixed file number 3
    ''' from the first byte. Opening fails if number 3 is already open.
    ''' </summary>
    Public Overridable Sub Input()
        FileOpen(3, FileIndex, OpenMode.Binary)
        Seek(3, 1)
        FileGetObject(3, Negative)
        FileGetObject(3, WidthTop)
        FileGetObject(3, WidthLow)
        FileGetObject(3, Height)
        Dim Y0 As Double, X1 As Double, X2 As Double
        FileGetObject(3, Y0)
        FileGetObject(3, X1)
        FileGetObject(3, X2)
        FileClose(3)
        LowY0 = Y0 - Height
        LowCenterX = X2 + WidthLow / 2
        TopSideDX = X1 - X2
    End Sub
    ''' <summary>
    ''' Stores Negative, both widths, Height, TopY0 and the two left x values in turn under fixed
    ''' file number 4. Input reads them back in this same order.
    ''' </summary>
    Public Overridable Sub Write()
        FileOpen(4, FileIndex, OpenMode.Binary)

        FilePutObject(4, Negative)
        FilePutObject(4, WidthTop)
        FilePutObject(4, WidthLow)
        FilePutObject(4, Height)
        FilePutObject(4, TopY0)
        FilePutObject(4, TopLeftX)
        FilePutObject(4, LowLeftX)
        FileClose(4)
    End Sub
End Class
