Imports Maths

''' <summary>
''' Holds a 3D coordinate in Pt with an ID and a Mile value, plus helpers to copy, translate,
''' rescale, mirror, sort and merge points, arrays and lists. Instance Move and Mirror leave the
''' point unchanged and return new values, while the shared Move overloads change the given
''' coordinates in place. DivideArcPoint fits an arc of radius R into the corner at PM, between the
''' legs towards PL and PR, and samples it at equal angles. The spacing overload turns a spacing
''' into an even count and hands off to the count overload.
''' </summary>
Public Class Point
    Public Pt() As Double = New Double(2) {}
    Public Mile As Double

    Private istrue As Boolean
    Public Property Enabled() As Boolean
        Get
            Return istrue
        End Get
        Set(ByVal value As Boolean)
            istrue = value
        End Set
    End Property

    Private _ID As String
    Public Property ID() As String
        Get
            Return _ID
        End Get
        Set(ByVal value As String)
            _ID = value
        End Set
    End Property

    Public ReadOnly Property X As Double
        Get
            X = Pt(0)
        End Get
    End Property
    Public ReadOnly Property Y As Double
        Get
            Y = Pt(1)
        End Get
    End Property
    Public ReadOnly Property Z As Double
        Get
            Z = Pt(2)
        End Get
    End Property

    ''' <summary>
    ''' Carries ID and Mile but not Enabled; the clone gives the copy its own coordinate array.
    ''' </summary>
    Public Function Copy() As Point
        If Pt Is Nothing Then
            Return Nothing
        End If

        Copy = New Point
        Copy.Pt = Pt.Clone

        Copy.ID = ID

        Copy.Mile = Mile
    End Function

    Public Function Mirror(ByVal Axis As Line) As Double()
        ' Perpendicular slope; the tiny term keeps the division finite for a horizontal axis. The
        ' foot of the perpendicular on the axis is found, and PointAtLine is asked for the point
        ' twice that distance from Pt toward it, which is the reflection.
        Dim k As Double = -1 / (Axis.Slope + 0.00000000000000000001)
        Dim Pt2() As Double = Geometry.GetIntersection(Pt, k, Axis.Pt1, Axis.Slope)
        Dim Dt As Double = Geometry.Distance(Pt, Pt2)
        Mirror = Geometry.PointAtLine(2 * Dt, Pt, Pt2)
    End Function

    Public Shared Function Mirror(ByVal Axis As Line, ByVal Pt() As Double) As Double()
        Dim k As Double = -1 / (Axis.Slope + 0.00000000000000000001)
        Dim Pt2() As Double = Geometry.GetIntersection(Pt, k, Axis.Pt1, Axis.Slope)
        Dim Dt As Double = Geometry.Distance(Pt, Pt2)
        Mirror = Geometry.PointAtLine(2 * Dt, Pt, Pt2)
    End Function

    ''' <summary>
    ''' Scales X and Y by ScaleK, then shifts by BasePt; Z stays 0. Example: (2, 3) with ScaleK 10
    ''' and BasePt (100, 200) gives (120, 230).
    ''' </summary>
    Public Shared Function ChangeCoordinates(ByVal Point() As Double, ByVal ScaleK As Double, ByVal BasePt() As Double) As Double()
        If Point Is Nothing Then Return Nothing
        Dim Result() As Double = New Double(2) {}
        Result(0) = Point(0) * ScaleK + BasePt(0)
        Result(1) = Point(1) * ScaleK + BasePt(1)
        ChangeCoordinates = Result
    End Function

    Public Shared Function ChangeCoordinates(ByVal Point As Point, ByVal ScaleK As Double, ByVal BasePt() As Double) As Point
        If Point Is Nothing Then Return Nothing
        ChangeCoordinates = New Point
        ChangeCoordinates.Pt(0) = Point.Pt(0) * ScaleK + BasePt(0)
        ChangeCoordinates.Pt(1) = Point.Pt(1) * ScaleK + BasePt(1)
    End Function

    ''' <summary>
    ''' Returns a new Point moved by PtM minus PtB. Without PtM the same instance comes back, not a
    ''' copy; without PtB the offset is PtM itself.
    ''' </summary>
    Public Function Move(ByVal PtB() As Double, ByVal PtM() As Double) As Point
        If PtM Is Nothing Then Return Me
        If PtB Is Nothing Then ReDim PtB(2)

        Move = New Point
        Move.Pt(0) = Pt(0) + (PtM(0) - PtB(0))
        Move.Pt(1) = Pt(1) + (PtM(1) - PtB(1))
        Move.Pt(2) = Pt(2) + (PtM(2) - PtB(2))
    End Function
    ''' <summary>
    ''' In-place exchange sort by ascending X; ties can change order, e.g. X values 1, 1, 0 end with
    ''' the two ones reversed.
    ''' </summary>
    Public Shared Sub X_OrderPts(ByRef Pts As List(Of Point))
        If Pts Is Nothing Then Exit Sub
        Dim i, j As Integer
        Dim Pt3 As Point
        For i = 0 To Pts.Count - 2
            For j = i + 1 To Pts.Count - 1
                If Pts(j).Pt(0) < Pts(i).Pt(0) Then
                    Pt3 = Pts(i)
                    Pts(i) = Pts(j)
                    Pts(j) = Pt3
                End If
            Next
        Next
    End Sub
    Public Shared Function Copy(ByVal A0() As Point) As Point()
        If A0 Is Nothing Then Return Nothing

        Dim Result() As Point
        ReDim Result(UBound(A0))
        Dim i As Integer
        For i = 0 To UBound(A0)
            Result(i) = New Point
            Result(i).Pt(0) = A0(i).Pt(0)
            Result(i).Pt(1) = A0(i).Pt(1)
            Result(i).Pt(2) = A0(i).Pt(2)
        Next
        Copy = Result
    End Function
    Public Shared Function AddArray(ByVal A0() As Point, ByVal A1() As Point) As Point()
        AddArray = Nothing
        If A0 Is Nothing And A1 Is Nothing Then Return Nothing
        Dim LA0 As Integer = 0
        Dim LA1 As Integer = 0
        If A0 IsNot Nothing Then LA0 = UBound(A0) + 1
        If A1 IsNot Nothing Then LA1 = UBound(A1) + 1
        Dim Result() As Point
        ' Sized for every slot, then trimmed to the j non-Nothing points: A0 of 3 with one Nothing
        ' plus A1 of 2 gives 5 slots, trimmed to 4. If every entry is Nothing the result is an
        ' empty array.
        ReDim Result(LA0 + LA1 - 1)
        Dim i As Integer
        Dim j As Integer = 0
        If A0 IsNot Nothing Then
            For i = 0 To UBound(A0)
                If A0(i) IsNot Nothing Then
                    Result(j) = New Point
                    Result(j).Pt = A0(i).Pt.Clone
                    j += 1
                End If
            Next
        End If
        If A1 IsNot Nothing Then
            For i = 0 To UBound(A1)
                If A1(i) IsNot Nothing Then
                    Result(j) = New Point
                    Result(j).Pt = A1(i).Pt.Clone
                    j += 1
                End If
            Next
        End If
        ReDim Preserve Result(j - 1)
        AddArray = Result
    End Function

    ''' <summary>
    ''' Unlike the array overload, this adds the same instances rather than clones and gives an
    ''' empty list when both inputs are Nothing.
    ''' </summary>
    Public Shared Function AddArray(ByVal A0 As List(Of Point), ByVal A1 As List(Of Point)) As List(Of Point)
        AddArray = New List(Of Point)
        Dim i As Integer
        If A0 IsNot Nothing Then
            For i = 0 To A0.Count - 1
                If A0(i) IsNot Nothing Then AddArray.Add(A0(i))
            Next
        End If

        If A1 IsNot Nothing Then
            For i = 0 To A1.Count - 1
                If A1(i) IsNot Nothing Then AddArray.Add(A1(i))
            Next
        End If
    End Function

    Public Shared Sub Move(ByRef Pt() As Double, ByVal Pt0() As Double, ByVal Pt1() As Double)
        If Pt Is Nothing Then Exit Sub

        Pt(0) = Pt(0) + Pt1(0) - Pt0(0)
        Pt(1) = Pt(1) + Pt1(1) - Pt0(1)
        Pt(2) = Pt(2) + Pt1(2) - Pt0(2)
    End Sub
    ''' <summary>
    ''' Changes this Point itself, so every reference to it sees the move.
    ''' </summary>
    Public Shared Sub Move(ByRef Pt As Point, ByVal Pt0() As Double, ByVal Pt1() As Double)
        If Pt Is Nothing Then Exit Sub

        Pt.Pt(0) = Pt.Pt(0) + Pt1(0) - Pt0(0)
        Pt.Pt(1) = Pt.Pt(1) + Pt1(1) - Pt0(1)
        Pt.Pt(2) = Pt.Pt(2) + Pt1(2) - Pt0(2)
    End Sub

    ''' <summary>
    ''' Returns Ndivide + 1 points, from the tangent point on the PL leg to the one on the PR leg;
    ''' Center receives the arc centre.
    ''' </summary>
    Public Shared Function DivideArcPoint(ByVal PL() As Double, ByVal PM() As Double, ByVal PR() As Double, ByVal R As Double, ByVal Ndivide As Integer, Optional ByRef Center() As Double = Nothing) As Point()
        If Ndivide < 6 Then Ndivide = 6
        Dim Pts() As Point = New Point(Ndivide) {}
        Dim PtT() As Double = New Double(2) {}
        Dim PtTT() As Double = New Double(2) {}
        Dim PtTL() As Double = New Double(2) {}
        Dim PtTR() As Double = New Double(2) {}
        Dim PtCenter() As Double = New Double(2) {}
        Dim Alfa1 As Double
        Dim LML, LMT, LTTM, AlfaJ As Double
        Dim J As Integer

        LML = Geometry.Distance(PL, PM)
        ' PtT lies on the PR leg as far from PM as PL does, so the midpoint PtTT lies on the
        ' corner's bisector.
        PtT = Geometry.PointAtLine(LML, PM, PR)
        PtTT(0) = (PL(0) + PtT(0)) / 2
        PtTT(1) = (PL(1) + PtT(1)) / 2
        PtTT(2) = (PL(2) + PtT(2)) / 2
        LMT = Geometry.Distance(PtTT, PM)
        LTTM = Math.Sqrt(LML * LML - LMT * LMT)
        ' LTTM is half the chord PL–PtT, making Alfa1 180 degrees minus the corner angle, which is
        ' the arc's central angle.
        Alfa1 = 2 * Math.Atan(LMT / (LTTM + 0.0000000001))
        ' Corner-to-centre and corner-to-tangent distances: a right-angled corner gives Alfa1 of
        ' 90 degrees, dd = R and dDD = R times the square root of 2.
        Dim dDD As Double = R / Math.Cos(Alfa1 / 2)
        Dim dd As Double = R * Math.Tan(Alfa1 / 2)
        PtTL = Geometry.PointAtLine(dd, PM, PL)
        PtTR = Geometry.PointAtLine(dd, PM, PR)

        Pts(0) = New Point
        Pts(0).Pt = PtTL.Clone
        Center = Geometry.PointAtLine(dDD, PM, PtTT)

        For J = 1 To Ndivide
            AlfaJ = J * Alfa1 / Ndivide
            Dim AlfaJp As Double = Alfa1 / 2 - AlfaJ
            ' Distance along the chord PtTL–PtTR where the radius at angle AlfaJ crosses it; at J
            ' = Ndivide it is the whole chord, so the last point is PtTR. Projecting out to R from
            ' Center puts each point on the arc.
            Dim TJ_h As Double = 2 * R * Math.Sin(AlfaJ / 2) * (Math.Cos(Alfa1 / 2 - AlfaJ / 2) + Math.Sin(Alfa1 / 2 - AlfaJ / 2) * Math.Tan(AlfaJp))
            PtT = Geometry.PointAtLine(TJ_h, PtTL, PtTR)
            Pts(J) = New Point
            Pts(J).Pt = Geometry.PointAtLine(R, Center, PtT)
        Next
        Return Pts
    End Function

    Public Shared Function DivideArcPoint(ByVal PL() As Double, ByVal PM() As Double, ByVal PR() As Double, ByVal R As Double, ByVal divideL As Double, Optional ByRef Center() As Double = Nothing) As Point()

        Dim PtT() As Double = New Double(2) {}
        Dim PtTT() As Double = New Double(2) {}
        Dim PtTL() As Double = New Double(2) {}
        Dim PtTR() As Double = New Double(2) {}
        Dim PtCenter() As Double = New Double(2) {}
        Dim Alfa1 As Double
        Dim LML, LMT, LTTM As Double

        LML = Geometry.Distance(PL, PM)
        PtT = Geometry.PointAtLine(LML, PM, PR)
        PtTT(0) = (PL(0) + PtT(0)) / 2
        PtTT(1) = (PL(1) + PtT(1)) / 2
        PtTT(2) = (PL(2) + PtT(2)) / 2

        LMT = Geometry.Distance(PtTT, PM)
        LTTM = Math.Sqrt(LML * LML - LMT * LMT)
        Alfa1 = 2 * Math.Atan(LMT / (LTTM + 0.0000000001))
        If divideL < 0.001 Then divideL = 0.01
        ' Arc length over spacing, truncated, then raised to even: R 10 on a 90-degree arc is
        ' about 15.71 long, so spacing 2 gives 7, raised to 8, which yields nine points.
        Dim Ndivide As Integer = Int(Alfa1 * R / divideL)
        If Ndivide / 2 - Int(Ndivide / 2) > 0 Then Ndivide += 1
        ' An Integer count selects the count overload, which still enforces at least six
        ' divisions.
        DivideArcPoint = DivideArcPoint(PL, PM, PR, R, Ndivide, Center)

    End Function

End Class
