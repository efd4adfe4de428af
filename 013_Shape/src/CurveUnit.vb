Imports Entity
Imports Maths

''' <summary>
''' A planar curve segment from StartPt to EndPt that is sampled by X coordinate. Every point it
''' produces keeps the requested X and computes only Y, so the segment is handled as a function of X
''' between MinX and MaxX.
''' </summary>
Public Class CurveUnit
    ''' <summary>
    ''' GetMidPt tests only for Line and Arc; nPower and any other value go to the power-curve
    ''' evaluator.
    ''' </summary>
    Public Enum CurveIndex
        Line = 0
        Arc = 1
        nPower = 2
    End Enum
    Private _curveType As CurveUnit.CurveIndex

    Private _startPt As Double()
    Private _endPt As Double()
    ''' <summary>
    ''' For an arc, the line from DirPt through StartPt is intersected with the chord's
    ''' perpendicular bisector. For a power curve, that same line is the axis along which the
    ''' exponent is applied.
    ''' </summary>
    Private _dirPt As Double()
    Private _power As Double

    Public Sub New()
        StartPt = New Double(2) {}
        EndPt = New Double(2) {}
        DirPt = New Double(2) {}
    End Sub

    ''' <summary>
    ''' The three point arrays are cloned, so moving a point of the copy leaves this segment
    ''' unchanged.
    ''' </summary>
    Public Function Copy() As CurveUnit
        Dim _CurveUnit1 As CurveUnit = New CurveUnit()
        _CurveUnit1.CurveType = Me.CurveType
        _CurveUnit1.DirPt = CType(Me.DirPt.Clone(), Double())
        _CurveUnit1.StartPt = CType(Me.StartPt.Clone(), Double())
        _CurveUnit1.EndPt = CType(Me.EndPt.Clone(), Double())
        _CurveUnit1.Power = Me.Power
        Return _CurveUnit1
    End Function

    Public Property CurveType As CurveUnit.CurveIndex
        Get
            Return Me._curveType
        End Get
        Set(ByVal value As CurveUnit.CurveIndex)
            Me._curveType = value
        End Set
    End Property

    Public Property StartPt As Double()
        Get
            Return Me._startPt
        End Get
        Set(ByVal value As Double())
            Me._startPt = value
        End Set
    End Property

    Public Property EndPt As Double()
        Get
            Return Me._endPt
        End Get
        Set(ByVal value As Double())
            Me._endPt = value
        End Set
    End Property

    Public ReadOnly Property MinX As Double
        Get
            Dim num As Double = Math.Min(Me.StartPt(0), Me.EndPt(0))
            Return num
        End Get
    End Property

    Public ReadOnly Property MaxX As Double
        Get
            Dim num As Double = Math.Max(Me.StartPt(0), Me.EndPt(0))
            Return num
        End Get
    End Property

    Public Property DirPt As Double()
        Get
            Return Me._dirPt
        End Get
        Set(ByVal value As Double())
            Me._dirPt = value
        End Set
    End Property

    Public Property Power As Double
        Get
            Return Me._power
        End Get
        Set(ByVal value As Double)
            Me._power = value
        End Set
    End Property

    ''' <summary>
    ''' Returns points at MinX, at each Xi strictly between MinX and MaxX, and at MaxX. A Line
    ''' ignores Xi, so it returns only its two ends. Example: an arc with ends at X 0 and 10 and Xi
    ''' = {3, 12, 7} collects 0, 3, 7, 12 and 10. The value 12 is outside the range and is dropped.
    ''' </summary>
    Public Function GetDividePt(ByVal Xi As Double()) As List(Of Point)
        Dim num As Integer
        Dim num3 As Double
        Dim num2 As Double
        Dim num4 As Integer
        Dim Xii As Double()

        ' Leaves room for every Xi plus the two ends; the ReDim below cuts off the slots that are
        ' not used.
        If Xi Is Nothing OrElse Xi.Length = 0 Then
            Xii = New Double(2) {}
        Else
            Xii = New Double(UBound(Xi, 1) + 2) {}
        End If

        num3 = Math.Min(Me.StartPt(0), Me.EndPt(0))
        num2 = Math.Max(Me.StartPt(0), Me.EndPt(0))
        num4 = 0
        Xii(0) = num3
        num4 = num4 + 1
        If Xi IsNot Nothing AndAlso Xi.Length > 0 Then
            For num = 0 To UBound(Xi, 1)
                If Xi(num) > num3 And Xi(num) < num2 And Me.CurveType <> CurveUnit.CurveIndex.Line Then
                    Xii(num4) = Xi(num)
                    num4 = num4 + 1
                End If
            Next
        End If

        Xii(num4) = num2
        num4 = num4 + 1
        ReDim Preserve Xii(num4 - 1)
        ' Xi may arrive unordered or with repeats, so the collected values pass through RejectSame
        ' with a 0.001 tolerance and then MintoMax before they are evaluated.
        Xi = Maths.Array.RejectSame(Xii, 0.001)
        Maths.Array.MintoMax(Xi)
        Dim _Point1 As Point
        Dim _List2 As List(Of Point) = New List(Of Point)()
        For num = 0 To UBound(Xi, 1)
            _Point1 = New Point()
            ' This overload adds the Point even when GetMidPt returns Nothing, unlike the spacing
            ' overload.
            _Point1.Pt = Me.GetMidPt(Xi(num))
            _List2.Add(_Point1)
        Next
        Return _List2
    End Function

    ''' <summary>
    ''' The count is Ceiling(chord length / DivideLength), and the X extent is split evenly by that
    ''' count. Example: ends (0,0) and (6,8) with DivideLength 3 give chord 10, count 4 and step
    ''' 1.5, so X = 0, 1.5, 3, 4.5, 6. A chord under 0.001 returns Nothing.
    ''' </summary>
    Public Function GetDividePt(ByVal DivideLength As Double) As List(Of Point)
        Dim num As Double = Geometry.Distance(Me.StartPt, Me.EndPt)
        If num < 0.001 Then
            Return Nothing
        End If

        Dim divideCount As Integer
        If DivideLength > 0 Then
            divideCount = CInt(Math.Ceiling(num / DivideLength))
        End If

        Dim Xi As Double() = New Double(divideCount + 3) {}
        Dim num1 As Integer
        Dim num3 As Double = Math.Min(Me.StartPt(0), Me.EndPt(0))
        Dim num2 As Double = Math.Max(Me.StartPt(0), Me.EndPt(0))
        Dim Xm As Double = (num2 - num3) / divideCount
        Dim num4 As Integer = 0
        Dim x As Double
        Xi(0) = num3
        num4 = num4 + 1
        ' The steps stop once the next X is not below MaxX, so MaxX is appended exactly once,
        ' after the loop.
        Do
            x = Xi(num4 - 1) + Xm
            If Not (x < num2) Then
                Exit Do
            End If
            Xi(num4) = x
            num4 = num4 + 1
        Loop Until x > num2

        Xi(num4) = num2
        num4 = num4 + 1
        ReDim Preserve Xi(num4 - 1)
        Dim _Point2 As Point
        Dim _List6 As List(Of Point) = New List(Of Point)()
        For num1 = 0 To UBound(Xi, 1)
            _Point2 = New Point()
            _Point2.Pt = Me.GetMidPt(Xi(num1))
            ' Points that the arc or power evaluator could not compute are left out, so the list
            ' may be shorter than count + 1.
            If _Point2.Pt IsNot Nothing Then
                _List6.Add(_Point2)
            End If
        Next
        Return _List6
    End Function

    Public Function GetMidPt(ByVal Xm As Double) As Double()
        Dim _Double7 As Double()
        If Me.CurveType = CurveUnit.CurveIndex.Line Then
            _Double7 = Me.GetLinePt(Xm)
        ElseIf Me.CurveType = CurveUnit.CurveIndex.Arc Then
            _Double7 = Me.GetArcPt(Xm)
        Else
            _Double7 = Me.GetPowerPt(Xm)
        End If
        Return _Double7
    End Function

    Private Function GetLinePt(ByVal Xm As Double) As Double()
        Dim NewPts As Double() = New Double(2) {}
        NewPts(0) = Xm
        ' Y comes from Geometry.MidValue on the straight StartPt–EndPt chord at Xm.
        NewPts(1) = Geometry.MidValue(Me.StartPt(0), Me.StartPt(1), Me.EndPt(0), Me.EndPt(1), Xm)
        Return NewPts
    End Function

    Private Function GetArcPt(ByVal Xm As Double) As Double()
        Dim num As Double
        Dim num3 As Double
        Dim angle As Double
        Dim num8 As Double
        Dim array As Double()
        Dim RadiusPt As Double()
        Dim LineK11 As Double
        Dim LineK2 As Double
        Dim Center As Double()
        Dim num9 As Double
        Dim array2 As Double()
        Dim Radius As Double

        ' The 1.0E-20 keeps slopes finite for vertical lines. LineK2 becomes the slope
        ' perpendicular to the chord, and Center is the chord midpoint. RadiusPt is therefore
        ' where the DirPt line meets the chord's perpendicular bisector.
        LineK11 = (Me.StartPt(1) - Me.DirPt(1)) / (Me.StartPt(0) - Me.DirPt(0) + 1.0E-20)
        LineK2 = (Me.EndPt(1) - Me.StartPt(1)) / (Me.EndPt(0) - Me.StartPt(0) + 1.0E-20)
        LineK2 = -1.0 / LineK2
        Center = New Double(2) {}
        Center(0) = (Me.StartPt(0) + Me.EndPt(0)) / 2.0
        Center(1) = (Me.StartPt(1) + Me.EndPt(1)) / 2.0
        RadiusPt = Cross.GetIntersection(Me.StartPt, LineK11, Center, LineK2)
        Dim num10 As Double = Geometry.Distance(Me.StartPt, RadiusPt)
        num3 = 0.5 * Geometry.Distance(Me.StartPt, Me.EndPt)
        num8 = Geometry.Distance(Center, RadiusPt)
        ' Coincident points or a zero chord collapse the triangle StartPt–midpoint–RadiusPt, so no
        ' point is returned.
        If num10 < 0.001 Or num3 < 0.001 Or num8 < 0.001 Then
            Return Nothing
        End If
        ' This is the similar-right-triangle relation that holds when the DirPt line is tangent at
        ' StartPt: radius / half-chord = |StartPt–RadiusPt| / |midpoint–RadiusPt|. num11 is the
        ' distance from the chord midpoint to the circle center. array2 is therefore taken num8 +
        ' num11 from RadiusPt along the bisector.
        Radius = num10 * num3 / (num8 + 1.0E-20)
        Dim num11 As Double = Math.Pow(Math.Pow(Radius, 2.0) - Math.Pow(num3, 2.0), 0.5)
        array2 = Geometry.PointAtLine(num8 + num11, RadiusPt, Center)
        array = New Double(2) {}

        array(0) = Xm
        array(1) = Geometry.MidValue(Me.StartPt(0), Me.StartPt(1), Me.EndPt(0), Me.EndPt(1), Xm)

        ' array2 serves as the center. The law of sines in the triangle center–chord point–arc
        ' point gives num3, the Y offset from the chord to the arc. 4·Atan(1) is π.
        num9 = Math.Abs(Xm - array2(0))
        num = Geometry.Distance(array, array2)
        angle = Math.Atan(Math.Abs(num9 / (array(1) - array2(1))))
        num3 = 4.0 * Math.Atan(1.0) - Math.Asin(num9 / Radius)
        num8 = 4.0 * Math.Atan(1.0) - num3 - angle

        ' When Xm is directly above or below the center, the sine form would divide by zero. The
        ' offset is then taken to the circle point on the side of the chord away from the center.
        If Math.Abs(angle) < 0.00001 Then
            num3 = array2(1) - Radius * Math.Sign(array2(1) - array(1)) - array(1)
        Else
            num3 = Math.Sin(num8) * Math.Abs(Radius / Math.Sin(angle)) * Math.Sign(array2(1) - array(1))
        End If
        Dim NewPts As Double() = New Double(2) {}
        NewPts(0) = Xm
        NewPts(1) = array(1) + num3
        Return NewPts
    End Function

    Private Function GetPowerPt(ByRef Xm As Double) As Double()
        Dim dist1 As Double
        Dim dist2 As Double
        Dim K1 As Double
        Dim K2 As Double
        Dim Line1Pt As Double()
        Dim Pt As Double()
        Dim Intersection1 As Double()
        Dim array As Double()
        Dim array1 As Double()
        Dim XPt As Double()
        Dim k3 As Double

        array = Me.DirPt
        array1 = Me.StartPt
        Line1Pt = Me.EndPt
        ' The 1.0E-50 keeps the slope finite for vertical lines. K1 is perpendicular to the
        ' DirPt–StartPt axis, so Intersection1 is the foot of EndPt on that axis. Pt is the axis
        ' point at Xm, and XPt is where the perpendicular through Pt meets the chord.
        K2 = (array1(1) - array(1)) / (array1(0) - array(0) + 1.0E-50)
        K1 = -1.0 / (K2 + 1.0E-50)
        Intersection1 = Cross.GetIntersection(array, K2, Line1Pt, K1)
        Pt = New Double(2) {}
        Pt(0) = Xm
        Pt(1) = Geometry.MidValue(array1(0), array1(1), Intersection1(0), Intersection1(1), Xm)
        k3 = (array1(1) - Line1Pt(1)) / (array1(0) - Line1Pt(0) + 1.0E-50)

        XPt = Cross.GetIntersection(Pt, K1, Line1Pt, k3)
        dist1 = Geometry.Distance(array1, Intersection1)
        dist2 = Geometry.Distance(Line1Pt, Intersection1)
        Dim array2 As Double() = Nothing
        ' The offset from Pt toward XPt is dist2·(s/dist1)^Power, where s is the distance from
        ' StartPt to Pt. Example: dist1 10, dist2 5, Power 2 and s 4 give 0.8. An axis of 0.0001
        ' or shorter returns Nothing.
        If dist1 > 0.0001 Then
            Dim num As Double = dist2 / Math.Pow(dist1, Me.Power)
            Dim num4 As Double = Geometry.Distance(array1, Pt)
            Dim num6 As Double = num * Math.Pow(num4, Me.Power)
            array2 = Geometry.PointAtLine(num6, Pt, XPt)
        End If
        Return array2
    End Function
End Class
