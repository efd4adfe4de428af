''' <summary>
''' Every method reduces its case to one point against one line segment and decides by the sign of
''' the point's Y after changeCoordinates has put that line on the X axis.
''' </summary>
Public Class PointDir

    ''' <summary>
    ''' Tra ve True neu Point nam ben phai duong thang LineA
    ''' </summary>
    Public Overloads Shared Function AtRight(ByVal Point As Double(), ByVal LineA As Line) As Boolean

        If Point Is Nothing Then Return False
        If LineA.Pt1 Is Nothing Or LineA.Pt2 Is Nothing Then Return False

        Dim Alf As Double
        Dim Pc As Double()
        Dim LeftPt As Double() = LineA.Pt1.Clone
        Dim RightPt As Double() = LineA.Pt2.Clone

        ' In the frame with origin Pt1 and X axis along Alf, a negative Y means the point is
        ' clockwise from the line, i.e. on the right when walking from Pt1 to Pt2 with Y pointing
        ' up.
        Alf = Maths.Geometry.Angle(LeftPt, RightPt)
        Pc = changeCoordinates(Point, LeftPt, Alf)

        If Pc Is Nothing Then Return False

        ' A point exactly on the line gives Y = 0, so it counts as neither right nor left.
        AtRight = (Pc(1) < 0)

    End Function

    ''' <summary>
    ''' Tra ve True neu Point nam ben phai duong thang Line PtA,PtB
    ''' </summary>
    Public Overloads Shared Function AtRight(ByVal Point As Double(), ByVal PtA As Double(), ByVal PtB As Double()) As Boolean

        If Point Is Nothing Then Return False
        If PtA Is Nothing Or PtB Is Nothing Then Return False

        ' This is the same test without building a Line; Point was already checked, so
        ' changeCoordinates cannot return Nothing here.
        Dim Alfai As Double = Maths.Geometry.Angle(PtA, PtB)
        Dim Pc As Double() = changeCoordinates(Point, PtA, Alfai)

        AtRight = Pc(1) < 0

    End Function

    ''' <summary>
    ''' Tra ve True neu Point nam Tren duong thang LineA
    ''' </summary>
    Public Shared Function AtLine(ByVal Point As Double(), ByVal LineA As Line) As Boolean

        If Point Is Nothing Then Return False
        If LineA.Pt1 Is Nothing Or LineA.Pt2 Is Nothing Then Return False

        ' The first test is that the point lies within 0.0001 of LineA, as LineA.Distance measures
        ' it.
        If LineA.Distance(Point) < 0.0001 Then
            Dim LineLen As Double = LineA.Length

            Dim Pm1 As Double = Maths.Geometry.Distance(Point, LineA.Pt1)
            Dim Pm2 As Double = Maths.Geometry.Distance(Point, LineA.Pt2)

            ' A point between the ends makes Pm1 + Pm2 equal the length. For example, segment
            ' (0,0)–(10,0) with point (12,0) gives 12 + 2 against 10, so the point is rejected.
            If (Math.Abs(LineLen - Pm1 - Pm2) < 0.0001) Then Return True
            Return False
        End If

        Return False

    End Function

    ''' <summary>
    ''' Tra ve True neu Point nam ben trai duong thang LineA
    ''' </summary>
    Public Overloads Shared Function AtLeft(ByVal Point As Double(), ByVal LineA As Line) As Boolean

        If Point Is Nothing Then Return False
        ' OrElse short-circuits, so a Nothing LineA returns False here.
        If LineA Is Nothing OrElse LineA.Pt1 Is Nothing OrElse LineA.Pt2 Is Nothing Then Return False

        Dim Diri As Double
        Dim Pi0 = New Double(2) {}
        Pi0 = CType(LineA.Pt1.Clone(), Double())

        Dim Pci = New Double(2) {}
        ' The direction comes from LineA.Angle here rather than Maths.Geometry.Angle.
        Diri = LineA.Angle
        Pci = changeCoordinates(Point, Pi0, Diri)

        ' The test is strictly positive, so points on the line are not counted as left either.
        AtLeft = Pci(1) > 0

    End Function

    ''' <summary>
    ''' Tra ve True neu Point nam ben trai duong thang Line PtA,PtB
    ''' </summary>
    Public Overloads Shared Function AtLeft(ByVal Point As Double(), ByVal PtA As Double(), ByVal PtB As Double()) As Boolean

        If Point Is Nothing Then Return False
        If PtA Is Nothing Or PtB Is Nothing Then Return False

        Dim Alfai As Double = Maths.Geometry.Angle(PtA, PtB)
        Dim Pc As Double() = changeCoordinates(Point, PtA, Alfai)

        AtLeft = Pc(1) > 0

    End Function

    ''' <summary>
    ''' Tra ve True neu 2 da tuyen cat nhau
    ''' </summary>
    Public Shared Function CrossPoint(PLine1 As Pline, Pline2 As Pline) As Boolean
        Dim PLi = New Line()
        Dim CrossPti As Double()
        PLi = New Line()

        CrossPti = Nothing
        CrossPoint = False
        ' Each segment of PLine1 is tested against the whole of Pline2, and the first hit ends the
        ' search. A polyline with fewer than two points gives False, because the loop never runs.
        For i As Integer = 0 To PLine1.PtNum - 2
            ' PLi is reused, and its ends are replaced with clones on each pass.
            PLi.Pt1 = CType(PLine1.Pts(i).Pt.Clone(), Double())
            PLi.Pt2 = CType(PLine1.Pts(i + 1).Pt.Clone(), Double())
            CrossPti = Cross.GetIntersection(PLi, Pline2)
            If CrossPti IsNot Nothing Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Tra Ve True Neu Pline nam ben trai duong truong TrimPline
    ''' </summary>
    Public Overloads Shared Function AtLeft(PLine1 As Pline, TrimPline As Pline, Optional ByRef Crossed As Boolean = False) As Boolean


        'Crossing
        Crossed = CrossPoint(PLine1, TrimPline)

        'Pline Right
        Return Not AtRight(PLine1, TrimPline)

    End Function


    ''' <summary>
    ''' Tra Ve True Neu Pline nam ben phai duong truong TrimPline
    ''' </summary>
    Public Overloads Shared Function AtRight(Pline1 As Pline, TrimPline As Pline, Optional ByRef Crossed As Boolean = False) As Boolean
        ' 1.tim duong thang song song gan nhat voi duong truong PL1-
        Dim Distancei As Double
        ' Starting at 1e50 means the first real distance always replaces it.
        Dim DistanceMin As Double = 1.0E+50
        Dim LineMin As Line
        Dim L0 As Line
        Dim Pt0 As Double()

        LineMin = New Line()
        L0 = New Line()
        Pt0 = Nothing

        ' Crossed is ByRef, so callers receive the crossing result; it also selects the branch
        ' below.
        Crossed = CrossPoint(Pline1, TrimPline)

        ' Tim duong thang truong gan nhat
        For i As Integer = 0 To TrimPline.PtNum - 2
            L0.Pt1 = CType(TrimPline.Pts(i).Pt.Clone(), Double())
            L0.Pt2 = CType(TrimPline.Pts(i + 1).Pt.Clone(), Double())
            ' Segments of 0.00001 or shorter are skipped because they give no direction.
            If L0.Length > 0.00001 Then
                ' Every vertex of Pline1 is measured against every segment. The smallest distance
                ' chooses both the reference segment and the vertex Pt0, and the first of equal
                ' minima is kept.
                For j As Integer = 0 To Pline1.PtNum - 1

                    'Khoang cach giua 2 duong thang song song
                    Distancei = L0.AbsolutDistanece(Pline1.Pts(j).Pt)

                    If DistanceMin > Distancei Then
                        DistanceMin = Distancei
                        ' L0 is reused on every pass, so the chosen segment is copied rather than
                        ' held by reference.
                        LineMin = L0.Copy()
                        Pt0 = CType(Pline1.Pts(j).Pt.Clone(), Double())
                    End If
                Next
            End If
        Next
        LineMin = LineMin.Extend(1000, 1000)

        ' xac dinh diem thuoc duong truong
        If Crossed = False Then
            ' With no crossing, the nearest vertex alone decides; if no segment qualified, Pt0 is
            ' still Nothing and the answer is False.
            Return AtRight(Pt0, LineMin)

        Else
            'dua vao duong truong xac dinh trai phai
            Dim PtT As Double() = Pt0.Clone()
            ' With a crossing, the vertex closest to Pt0 and more than 0.0001 from it is tested
            ' instead. For example, Pt0 (5,1) against the line (0,0)–(10,0) has Y 1 > 0, so the
            ' answer is not right.
            DistanceMin = 1.0E+50
            For j As Integer = 0 To Pline1.PtNum - 1
                Distancei = Maths.Geometry.Distance(PtT, Pline1.Pts(j).Pt)
                If Distancei > 0.0001 Then
                    If (DistanceMin > Distancei) Then
                        DistanceMin = Distancei
                        Pt0 = CType(Pline1.Pts(j).Pt.Clone(), Double())
                    End If
                End If
            Next

            Return AtRight(Pt0, LineMin)
        End If
    End Function

    ''' <summary>
    ''' Tra ve True neu Line1 nam ben trai duong TrimPline
    ''' </summary>
    Public Overloads Shared Function AtLeft(Line1 As Line, TrimPline As Pline) As Boolean
        ' This is the negation of AtRight, so a chosen end lying exactly on the segment counts as
        ' left.
        Return Not AtRight(Line1, TrimPline)
    End Function

    ''' <summary>
    ''' Tra ve True neu Line1 nam ben phai duong TrimPline
    ''' </summary>
    Public Overloads Shared Function AtRight(Line1 As Line, TrimPline As Pline) As Boolean

        ' 1.tim duong thang song song gan nhat voi duong truong PL1-
        Dim DistanceMin As Double = 1.0E+50
        Dim L0 As Line
        Dim Pt0 = New Double(2) {}
        Dim Pt01 = New Double(2) {}
        Dim Pt02 = New Double(2) {}
        Dim PtNext = New Double(2) {}


        L0 = New Line()
        Pt01 = New Double(2) {}

        ' Tim duong thang truong gan nhat
        For i As Integer = 0 To TrimPline.PtNum - 2
            Pt01 = CType(TrimPline.Pts(i).Pt.Clone(), Double())
            Pt02 = CType(TrimPline.Pts(i + 1).Pt.Clone(), Double())

            ' Zero-length segments are skipped. Only X and Y of the midpoint PtNext are set, so
            ' its Z stays 0.
            If Maths.Geometry.Distance(Pt01, Pt02) > 0.0001 Then
                'midpoint
                PtNext(0) = (Pt01(0) + Pt02(0)) / 2.0
                PtNext(1) = (Pt01(1) + Pt02(1)) / 2.0

                ' Each segment's midpoint is compared with both ends of Line1, and the closest
                ' pairing chooses the segment L0 and the end Pt0 to test. Pt1 wins a tie because
                ' it is checked first.
                Dim Distance1 As Double = Maths.Geometry.Distance(PtNext, Line1.Pt1)

                'Khoang cach giua 2 duong thang song song
                If DistanceMin > Distance1 Then
                    DistanceMin = Distance1
                    L0.Pt1 = CType(Pt01.Clone(), Double())
                    L0.Pt2 = CType(Pt02.Clone(), Double())
                    Pt0 = CType(Line1.Pt1.Clone(), Double())
                End If

                Dim Distance2 As Double = Maths.Geometry.Distance(PtNext, Line1.Pt2)
                If DistanceMin > Distance2 Then
                    DistanceMin = Distance2
                    L0.Pt1 = CType(Pt01.Clone(), Double())
                    L0.Pt2 = CType(Pt02.Clone(), Double())
                    Pt0 = CType(Line1.Pt2.Clone(), Double())
                End If

            End If
        Next

        ' The side of that one end against that one segment stands for the whole of Line1.
        Return AtRight(Pt0, L0)
    End Function

    ''' <summary>
    ''' Tra ve True neu Point nam ben trai duong TrimPline
    ''' </summary>
    Public Overloads Shared Function AtLeft(ByVal Point As Double(), ByVal TrimPline As Pline) As Boolean
        ' This is the negation of AtRight, so points on the line and a Nothing TrimPline both give
        ' True.
        Return Not AtRight(Point, TrimPline)
    End Function

    ''' <summary>
    ''' Tra ve True neu Point nam ben phai duong TrimPline
    ''' </summary>
    Public Overloads Shared Function AtRight(ByVal Point As Double(), ByVal TrimPline As Pline) As Boolean

        If TrimPline Is Nothing Then Return False

        ' 1.tim duong thang song song gan nhat voi duong truong PL1-
        Dim Distancei As Double
        Dim DistanceMin As Double = 1.0E+50
        Dim LineMin As Line

        Dim Pt01 As Double()

        LineMin = New Line()

        Dim Pt02 As Double()
        ' Tim duong thang truong gan nhat

        For i As Integer = 0 To TrimPline.PtNum - 2
            ' Pt01 and Pt02 are the polyline's own arrays; they are cloned only when kept, so
            ' LineMin never shares arrays with TrimPline.
            Pt01 = TrimPline.Pts(i).Pt
            Pt02 = TrimPline.Pts(i + 1).Pt

            'Khoang cach giua 2 duong thang song song
            Distancei = Maths.Geometry.AbsolutDistanece(Point, Pt01, Pt02)
            If DistanceMin > Distancei Then
                DistanceMin = Distancei
                LineMin.Pt1 = CType(Pt01.Clone(), Double())
                LineMin.Pt2 = CType(Pt02.Clone(), Double())
            End If
        Next

        Return AtRight(Point, LineMin)
    End Function

    ''' <summary>
    ''' Bien doi toa do diem
    ''' </summary>
    Public Shared Function changeCoordinates(ByVal Pti As Double(), ByVal Pt0 As Double(), ByVal Alf As Double) As Double()

        ' Nothing in gives Nothing out, which the Line overload of AtRight checks for; Pt0 must
        ' not be Nothing.
        If Pti Is Nothing Then
            Return Nothing
        End If

        ' The point is translated by Pt0 and then rotated by −Alf, so the line through Pt0 at
        ' angle Alf becomes the X axis. For example, Pt0 (0,0), Alf π/2 and Pti (1,0) give (0,
        ' −1), which is right of an upward line.
        Dim Pc = New Double(2) {}

        Pc(0) = (Pti(0) - Pt0(0)) * Math.Cos(Alf) + (Pti(1) - Pt0(1)) * Math.Sin(Alf)
        Pc(1) = (Pti(1) - Pt0(1)) * Math.Cos(Alf) - (Pti(0) - Pt0(0)) * Math.Sin(Alf)
        Return Pc
    End Function

End Class
