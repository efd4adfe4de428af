Public Class ForOutLine
    ''' <summary>
    ''' Builds the left web edge from the left end of the bottom corner line up to the left top
    ''' corner point. Both ends come from the same OutSec and BeamH, so the web meets the bottom
    ''' line exactly at its corner.
    ''' </summary>
    Public Shared Function GetLeftWebSide(ByVal OutSec As DataIO.DataOutSec, ByVal BeamH As Double) As Entity.Line
        Dim Line1 As New Entity.Line

        Dim PL1 As Entity.Pline = GetBottomCornerLine(OutSec, BeamH)
        Line1.Pt1 = PL1.Pt1
        Line1.Pt2 = GetLeftTopCornerPt(OutSec)
        Line1 = Line1.Extend(2, 2)
        Return Line1
    End Function
    ''' <summary>
    ''' Mirror of GetLeftWebSide. It starts from the right end (Pt2) of the bottom corner line and
    ''' runs to the right top corner point.
    ''' </summary>
    Public Shared Function GetRightWebSide(ByVal outsec As DataIO.DataOutSec, ByVal BeamH As Double) As Entity.Line
        Dim Line1 As New Entity.Line

        Dim PL1 As Entity.Pline = GetBottomCornerLine(outsec, BeamH)
        Line1.Pt1 = PL1.Pt2
        Line1.Pt2 = GetRightTopCornerPt(outsec)
        Line1 = Line1.Extend(2, 2)
        Return Line1

    End Function

    ''' <summary>
    ''' The left side of the section lies at negative x, so the left arm tip is at x = -LeftL. Its
    ''' height is read off the top line at that x. The array has three slots (indices 0 to 2), and
    ''' the third stays 0.
    ''' </summary>
    Public Shared Function GetLeftArmTopPt(ByVal OutSec As DataIO.DataOutSec) As Double()
        Dim Pt(2) As Double
        Pt(0) = -OutSec.LeftL
        Pt(1) = OutSec.TopPLine.GetMidYFromX(Pt(0))
        Return Pt

    End Function
    Public Shared Function GetRightArmTopPt(ByVal OutSec As DataIO.DataOutSec) As Double()
        Dim Pt(2) As Double
        Pt(0) = OutSec.RightL
        Pt(1) = OutSec.TopPLine.GetMidYFromX(Pt(0))
        Return Pt
    End Function


    ''' <summary>
    ''' Builds the outer side profile of the left arm, running from the top line downwards.
    ''' LeftSideDx picks the shape: a chamfer, a stepped notch, or a plain vertical edge. LeftH1
    ''' always sets the depth of the last point below the top line.
    ''' </summary>
    Public Shared Function GetLeftArmSide(ByVal OutSec As DataIO.DataOutSec) As Entity.Pline
        Dim PL As New Entity.Pline
        Dim Pt As Entity.Point
        Dim PL0 As Entity.Pline = OutSec.TopPLine
        Dim DX As Double = OutSec.LeftSideDx
        Dim X As Double = -OutSec.LeftWidth
        ' Chamfer case. Example with a flat top line at y = 0, LeftWidth 500, DX 50, LeftSideDy 30
        ' and LeftH1 200: the points are (-450, 0), (-500, -30) and (-500, -200). Any DX from 0 up
        ' to 0.001 falls through to the plain case.
        If OutSec.LeftSideDx > 0.001 Then
            Pt = New Entity.Point
            Pt.Pt(0) = X + Math.Abs(DX)
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0))
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = -OutSec.LeftWidth
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0)) - OutSec.LeftSideDy
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = -OutSec.LeftWidth
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0)) - OutSec.LeftH1
            PL.Pts.Add(Pt)
        ElseIf OutSec.LeftSideDx < 0 Then
            Pt = New Entity.Point
            Pt.Pt(0) = X + Math.Abs(DX)
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0))
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = PL.Pts(0).Pt(0)
            Pt.Pt(1) = PL.Pts(0).Pt(1) - OutSec.LeftSideDy
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = -OutSec.LeftWidth
            Pt.Pt(1) = PL.Pts(1).Pt(1)
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = -OutSec.LeftWidth
            Pt.Pt(1) = PL0.Pts(0).Pt(1) - OutSec.LeftH1
            PL.Pts.Add(Pt)
        Else
            ' No side offset, so the profile is just two points: on the top line at -LeftWidth and
            ' LeftH1 below it.
            Pt = New Entity.Point
            Pt.Pt(0) = X
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0))
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = -OutSec.LeftWidth
            Pt.Pt(1) = PL.Pts(0).Pt(1) - OutSec.LeftH1
            PL.Pts.Add(Pt)
        End If
        Return PL
    End Function


    Public Shared Function GetRightArmSide(ByVal OutSec As DataIO.DataOutSec) As Entity.Pline
        ' Returns Nothing when RightD1 is below 0.001. Callers that read members of the result
        ' need RightD1 of at least 0.001.
        If OutSec.RightD1 < 0.001 Then Return Nothing
        Dim PL As New Entity.Pline
        Dim Pt As Entity.Point
        Dim PL0 As Entity.Pline = OutSec.TopPLine
        Dim DX As Double = OutSec.RightsideDx
        If OutSec.RightsideDx > 0.001 Then
            Pt = New Entity.Point
            Pt.Pt(0) = OutSec.RightWidth - Math.Abs(DX)
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0))
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = OutSec.RightWidth
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0)) - OutSec.RightsideDy
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = OutSec.RightWidth
            ' The chamfer case measures the bottom depth from the top line at RightWidth. The
            ' notch case below measures it from the last vertex (PtNum - 1).
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0)) - OutSec.RightH1
            PL.Pts.Add(Pt)
        ElseIf OutSec.RightsideDx < 0 Then
            Pt = New Entity.Point
            Pt.Pt(0) = OutSec.RightWidth - Math.Abs(DX)
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0))
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = PL.Pts(0).Pt(0)
            Pt.Pt(1) = PL.Pts(0).Pt(1) - OutSec.RightsideDy
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = OutSec.RightWidth
            Pt.Pt(1) = PL.Pts(1).Pt(1)
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = OutSec.RightWidth
            Pt.Pt(1) = PL0.Pts(PL0.PtNum - 1).Pt(1) - OutSec.RightH1
            PL.Pts.Add(Pt)
        Else
            Pt = New Entity.Point
            Pt.Pt(0) = OutSec.RightWidth
            Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0))
            PL.Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = OutSec.RightWidth
            Pt.Pt(1) = PL.Pts(0).Pt(1) - OutSec.RightH1
            PL.Pts.Add(Pt)
        End If
        Return PL
    End Function

    ''' <summary>
    ''' Replaces the first and last vertices of TopPLine with the starting points of the left and
    ''' right arm sides. Ends are swapped, not added, so the vertex count stays the same. Both arm
    ''' sides are built before any edit, so their heights come from the top line as it stood on
    ''' entry.
    ''' </summary>
    Public Shared Function GetTrueTopLine(ByVal OutSec As DataIO.DataOutSec) As Entity.Pline
        Dim PL1 As Entity.Pline = OutSec.TopPLine
        Dim PL2 As Entity.Pline = GetLeftArmSide(OutSec)
        Dim PL3 As Entity.Pline = GetRightArmSide(OutSec)
        Dim Pt As Entity.Point

        If Not PL2 Is Nothing Then
            Pt = New Entity.Point
            Pt.Pt = PL2.Pts(0).Pt.Clone
            PL1.Pts.Remove(PL1.Pts(0))
            PL1.Pts.Insert(0, Pt)
        End If

        ' Only the right side can be Nothing here, when RightD1 is below 0.001. In that case the
        ' top line keeps its original last vertex.
        If Not PL3 Is Nothing Then
            Pt = New Entity.Point
            Pt.Pt = PL3.Pts(0).Pt.Clone
            PL1.Pts.Remove(PL1.Pts(PL1.Pts.Count - 1))
            PL1.Pts.Add(Pt)
        End If

        Return PL1
    End Function
    ''' <summary>
    ''' The corner sits LeftD1 inside the arm tip and LeftH3 below the top line. For example, LeftL
    ''' 600, LeftD1 150 and LeftH3 40 give x = -450, 40 below the top line there.
    ''' </summary>
    Public Shared Function GetLeftTopCornerPt(ByVal OutSec As DataIO.DataOutSec) As Double()
        Dim Pt(2) As Double
        Dim PL1 As Entity.Pline = OutSec.TopPLine
        Pt(0) = -OutSec.LeftL + OutSec.LeftD1
        Pt(1) = PL1.GetMidYFromX(Pt(0)) - OutSec.LeftH3
        Return Pt

    End Function
    Public Shared Function GetRightTopCornerPt(ByVal OutSec As DataIO.DataOutSec) As Double()
        Dim Pt(2) As Double
        Dim PL1 As Entity.Pline = OutSec.TopPLine
        Pt(0) = OutSec.RightL - OutSec.RightD1
        Pt(1) = PL1.GetMidYFromX(Pt(0)) - OutSec.RightH3
        Return Pt

    End Function

    ''' <summary>
    ''' Returns a three-point pline: the left bottom corner, the bottom point Pb, and the right
    ''' bottom corner. Pb sits at x = BottomDxI, BeamH below the top line.
    ''' </summary>
    Public Shared Function GetBottomCornerLine(ByVal OutSec As DataIO.DataOutSec, ByVal BeamH As Double) As Entity.Pline
        Dim PL1 As Entity.Pline = OutSec.TopPLine
        Dim Pb(2) As Double
        Pb(0) = OutSec.BottomDxI
        Pb(1) = PL1.GetMidYFromX(Pb(0)) - BeamH

        Dim Pa As Double() = GetLeftTopCornerPt(OutSec)
        ' 2 * Atan(1) is pi/2, and tan(pi/2 + a) = -1/tan(a). So k1 = -1/|LeftWEBi|: with LeftWEBi
        ' 0.1 the slope is -10, and the web moves 1 inwards for every 10 it drops. A LeftWEBi of 0
        ' gives a huge slope, so the web is effectively vertical.
        Dim k1 As Double = Math.Tan((2 * Math.Atan(1)) + Math.Atan(Math.Abs(OutSec.LeftWEBi)))
        Dim y As Double = OutSec.LeftLOWi

        ' GetIntersection receives the left web (through Pa at slope k1) together with Pb and
        ' LeftLOWi. Its result p1 becomes the left end of the corner line.
        Dim p1 As Double() = Entity.Cross.GetIntersection(Pa, k1, Pb, y)
        Dim Pc As Double() = GetRightTopCornerPt(OutSec)
        ' tan(pi/2 - a) = 1/tan(a), so k2 = +1/|RightWEBi|. This is the mirror of k1, and it leans
        ' the right web inwards as it descends.
        Dim k2 As Double = Math.Tan((2 * Math.Atan(1)) - Math.Atan(Math.Abs(OutSec.RightWEBi)))
        Dim y1 As Double = OutSec.RightLOWi


        Dim p2 As Double() = Entity.Cross.GetIntersection(Pc, k2, Pb, y1)

        Dim PL As New Entity.Pline
        Dim Pt As New Entity.Point
        ' Each point is cloned so the returned pline shares no arrays with p1, Pb or p2.
        Pt.Pt = p1.Clone
        PL.Pts.Add(Pt)

        Pt = New Entity.Point
        Pt.Pt = Pb.Clone
        PL.Pts.Add(Pt)

        Pt = New Entity.Point
        Pt.Pt = p2.Clone
        PL.Pts.Add(Pt)

        Return PL
    End Function

    Public Shared Function GetLeftLastArmSide(ByVal OutSec As DataIO.DataOutSec) As Entity.Line
        ' Returns Nothing when LeftLastLength is below 0.001. Otherwise it returns a vertical line
        ' at x = -LeftLastLength, running from LeftH1 below the top line (Pt1) up to the top line
        ' (Pt2).
        If OutSec.LeftLastLength < 0.001 Then Return Nothing
        Dim X, DX As Double
        Dim PL1 As Entity.Pline = OutSec.TopPLine
        DX = -OutSec.LeftLastLength
        Dim Line1 As New Entity.Line
        X = DX
        Line1.Pt1(0) = X
        Line1.Pt1(1) = PL1.GetMidYFromX(Line1.Pt1(0)) - OutSec.LeftH1
        Line1.Pt2(0) = X
        Line1.Pt2(1) = PL1.GetMidYFromX(Line1.Pt1(0))
        Return Line1
    End Function
    ''' <summary>
    ''' Prepends the point LeftH1 below the top line at x = -LeftLastLength to the left arm's lower
    ''' pline. There is no length guard here, so a LeftLastLength of 0 puts that point at x = 0.
    ''' </summary>
    Public Shared Function GetLeftLastArmLowLine(ByVal OutSec As DataIO.DataOutSec) As Entity.Pline
        Dim X, DX As Double
        Dim PL1 As Entity.Pline = GetLeftArmLowPLine(OutSec)
        Dim PL2 As New Entity.Pline
        Dim PL0 As Entity.Pline = OutSec.TopPLine
        Dim Pt As New Entity.Point
        DX = -OutSec.LeftLastLength
        X = DX
        Pt.Pt(0) = X
        Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0)) - OutSec.LeftH1
        PL2.Pts.Add(Pt)
        For i As Integer = 0 To PL1.PtNum - 1
            PL2.Pts.Add(PL1.Pts(i))
        Next
        Return PL2
    End Function
    Public Shared Function GetRightLastArmSide(ByVal OutSec As DataIO.DataOutSec) As Entity.Line
        ' Returns Nothing when RightLastLength is below 0.001. The line's x is taken from
        ' RightLastLength.
        If OutSec.RightLastLength < 0.001 Then Return Nothing
        Dim X, DX As Double
        Dim PL1 As Entity.Pline = OutSec.TopPLine
        DX = OutSec.RightLastLength
        Dim Line1 As New Entity.Line
        X = DX
        Line1.Pt1(0) = X
        Line1.Pt1(1) = PL1.GetMidYFromX(Line1.Pt1(0)) - OutSec.RightH1
        Line1.Pt2(0) = X
        Line1.Pt2(1) = PL1.GetMidYFromX(Line1.Pt1(0))
        Return Line1
    End Function
    ''' <summary>
    ''' Mirror of GetLeftLastArmLowLine. It starts at x = RightLastLength, RightH1 below the top
    ''' line, followed by the right arm's lower pline.
    ''' </summary>
    Public Shared Function GetRightLastArmLowLine(ByVal OutSec As DataIO.DataOutSec) As Entity.Pline
        Dim X, DX As Double
        Dim PL1 As Entity.Pline = GetRightArmLowPLine(OutSec)
        Dim PL2 As New Entity.Pline
        Dim PL0 As Entity.Pline = OutSec.TopPLine
        Dim Pt As New Entity.Point
        DX = OutSec.RightLastLength
        X = DX
        Pt.Pt(0) = X
        Pt.Pt(1) = PL0.GetMidYFromX(Pt.Pt(0)) - OutSec.RightH1
        PL2.Pts.Add(Pt)
        For i As Integer = 0 To PL1.PtNum - 1
            PL2.Pts.Add(PL1.Pts(i))
        Next
        Return PL2
    End Function

    Public Shared Function GetLeftArmMidPt(ByVal OutSec As DataIO.DataOutSec) As Double()
        Dim Pt As Double() = Nothing
        Dim PL0 As Entity.Pline
        ' A separate mid point exists only when LeftD2 exceeds 0.01 and LeftD1 exceeds LeftD2 by
        ' more than 0.001. It lies LeftD2 inside -LeftWidth and LeftH2 below the top line.
        If OutSec.LeftD2 > 0.01 And OutSec.LeftD1 - OutSec.LeftD2 > 0.001 Then
            PL0 = OutSec.TopPLine
            ReDim Pt(2)
            Pt(0) = -OutSec.LeftWidth + OutSec.LeftD2
            Pt(1) = PL0.GetMidYFromX(Pt(0)) - OutSec.LeftH2
        Else
            ' Without a mid point, the bottom end of the arm side stands in, so callers always get
            ' a point back.
            Pt = GetLeftArmSide(OutSec).Pt2
        End If
        Return Pt
    End Function
    Public Shared Function GetRightArmMidPt(ByVal OutSec As DataIO.DataOutSec) As Double()
        Dim Pt As Double() = Nothing
        Dim PL0 As Entity.Pline
        ' The test here is D2 > 0.01, the same as in GetRightArmLowPts, so GetRightArmLowPLine
        ' and the curve agree on whether the mid point is present.
        If OutSec.RightD2 > 0.01 And OutSec.RightD1 - OutSec.RightD2 > 0.001 Then
            PL0 = OutSec.TopPLine
            ReDim Pt(2)
            Pt(0) = OutSec.RightWidth - OutSec.RightD2
            Pt(1) = PL0.GetMidYFromX(Pt(0)) - OutSec.RightH2
        Else
            ' When RightD1 is below 0.001, GetRightArmSide returns Nothing and reading Pt2 throws
            ' a NullReferenceException.
            Pt = GetRightArmSide(OutSec).Pt2
        End If
        Return Pt
    End Function
    ''' <summary>
    ''' Builds the left arm's lower outline as an ordered corner list. It runs from the arm tip
    ''' bottom Pb, through an optional circular cut-out and the optional mid point, to the top
    ''' corner Pa. Pa is rounded with LeftTopR.
    ''' </summary>
    Public Shared Function GetLeftArmLowPts(ByVal OutSec As DataIO.DataOutSec, ByVal LeftTopR As Double) As Shape.Curve
        Dim D As Double = OutSec.LeftLowArcDiameter
        Dim DX As Double = OutSec.LeftLowArcToSideX
        Dim Pb(2) As Double
        Pb(0) = -OutSec.LeftL
        Pb(1) = OutSec.TopPLine.GetMidYFromX(Pb(0)) - OutSec.LeftH1
        Dim Pd As Double() = GetLeftArmMidPt(OutSec)
        Dim Pa As Double() = GetLeftTopCornerPt(OutSec)
        Dim Cur As New Shape.Curve
        Dim Cornor As Shape.CornerPt
        Cornor = New Shape.CornerPt
        Cornor.Pt = Pb
        Cur.Corner.Add(Cornor)
        Dim PL0 As Entity.Pline
        Dim Pc(2), Pe(2), Pf(2), Pg(2), Ph(2) As Double
        ' The cut-out is added only when both the diameter and its distance from the tip exceed
        ' 0.01. Its centre Pc lies on the lower pline at x = -LeftL + DX.
        If D > 0.01 And DX > 0.01 Then
            PL0 = GetLeftArmLowPLine(OutSec)
            Pc(0) = -OutSec.LeftL + DX
            Pc(1) = PL0.GetMidYFromX(Pc(0))

            ' PointAtLine gets the signed offsets +/-(D/2 + 0.001) on the Pc–Pb line. The extra
            ' 0.001 keeps the straight-edge points just off the circle.
            Pe = Maths.Geometry.PointAtLine(D / 2 + 0.001, Pc, Pb)
            Pf = Maths.Geometry.PointAtLine(-D / 2 - 0.001, Pc, Pb)

            ' Pg and Ph carry Radius D/2, so the curve rounds through them to form the
            ' semicircular cut between Pe and Pf.
            Pg = Maths.Geometry.RightPoint(Pc, Pe, D / 2)
            Ph = Maths.Geometry.LeftPoint(Pc, Pf, D / 2)
            Cornor = New Shape.CornerPt
            Cornor.Pt = Pe.Clone
            Cur.Corner.Add(Cornor)
            Cornor = New Shape.CornerPt
            Cornor.Pt = Pg.Clone
            Cornor.Radius = D / 2
            Cur.Corner.Add(Cornor)
            Cornor = New Shape.CornerPt
            Cornor.Pt = Ph.Clone
            Cornor.Radius = D / 2
            Cur.Corner.Add(Cornor)
            Cornor = New Shape.CornerPt
            Cornor.Pt = Pf.Clone
            Cur.Corner.Add(Cornor)
        End If
        If OutSec.LeftD2 > 0.01 And OutSec.LeftD1 - OutSec.LeftD2 > 0.001 Then
            Cornor = New Shape.CornerPt
            Cornor.Pt = Pd.Clone
            Cur.Corner.Add(Cornor)
        End If
        ' The top corner is always last, and is the only corner given LeftTopR.
        Cornor = New Shape.CornerPt
        Cornor.Radius = LeftTopR
        Cornor.Pt = Pa.Clone
        Cur.Corner.Add(Cornor)
        Return Cur
    End Function
    ''' <summary>
    ''' Mirror of GetLeftArmLowPts in reverse order. It starts at the rounded top corner Pa, passes
    ''' the optional mid point and cut-out, and ends at the arm tip bottom Pb.
    ''' </summary>
    Public Shared Function GetRightArmLowPts(ByVal OutSec As DataIO.DataOutSec, ByVal RightTopR As Double) As Shape.Curve
        Dim D As Double = OutSec.RightLowArcDiameter
        Dim DX As Double = OutSec.RightLowArcToSideX
        Dim Pb(2) As Double
        Pb(0) = OutSec.RightL
        Pb(1) = OutSec.TopPLine.GetMidYFromX(Pb(0)) - OutSec.RightH1
        Dim Pa As Double() = GetRightTopCornerPt(OutSec)
        Dim Cur As New Shape.Curve
        Dim Cornor As Shape.CornerPt
        Cornor = New Shape.CornerPt
        Cornor.Pt = Pa.Clone
        Cornor.Radius = RightTopR
        Cur.Corner.Add(Cornor)
        If OutSec.RightD2 > 0.01 And OutSec.RightD1 - OutSec.RightD2 > 0.001 Then
            Dim Px As Double() = GetRightArmMidPt(OutSec)
            Cornor = New Shape.CornerPt
            Cornor.Pt = Px.Clone
            Cur.Corner.Add(Cornor)
        End If
        Dim PL0 As Entity.Pline
        Dim Pc(2), Pe(2), Pf(2), Pg(2), Ph(2) As Double
        If D > 0.01 And DX > 0.01 Then
            ' The lower pline is reversed with Opposite before the centre height is read. The
            ' offset signs for Pe and Pf are swapped relative to the left side, so the cut points
            ' follow the curve's direction.
            PL0 = GetRightArmLowPLine(OutSec).Opposite
            Pc(0) = OutSec.RightL - DX
            Pc(1) = PL0.GetMidYFromX(Pc(0))
            Pe = Maths.Geometry.PointAtLine(-D / 2 - 0.001, Pc, Pb)
            Pf = Maths.Geometry.PointAtLine(D / 2 + 0.001, Pc, Pb)

            Pg = Maths.Geometry.RightPoint(Pc, Pe, D / 2)
            Ph = Maths.Geometry.LeftPoint(Pc, Pf, D / 2)

            Cornor = New Shape.CornerPt
            Cornor.Pt = Pe.Clone
            Cur.Corner.Add(Cornor)

            Cornor = New Shape.CornerPt
            Cornor.Pt = Pg.Clone
            Cornor.Radius = D / 2
            Cur.Corner.Add(Cornor)

            Cornor = New Shape.CornerPt
            Cornor.Pt = Ph.Clone
            Cornor.Radius = D / 2
            Cur.Corner.Add(Cornor)

            Cornor = New Shape.CornerPt
            Cornor.Pt = Pf.Clone
            Cur.Corner.Add(Cornor)
        End If

        Cornor = New Shape.CornerPt
        Cornor.Pt = Pb.Clone
        Cur.Corner.Add(Cornor)
        Return Cur
    End Function
    Public Shared Function GetLeftArmLowArcCenter(ByVal OutSec As DataIO.DataOutSec) As Double()
        Dim PL0 As Entity.Pline = GetLeftArmLowPLine(OutSec)
        ' Here the centre x is measured from -LeftWidth. GetLeftArmLowPts instead measures its
        ' cut-out centre from -LeftL.
        Dim X As Double = -OutSec.LeftWidth + OutSec.LeftLowArcToSideX

        Return PL0.GetMidPointFromX(X)
    End Function
    Public Shared Function GetRightArmLowArcCenter(ByVal OutSec As DataIO.DataOutSec) As Double()
        Dim PL0 As Entity.Pline = GetRightArmLowPLine(OutSec).Opposite
        Dim X As Double = OutSec.RightWidth - OutSec.RightLowArcToSideX
        Return PL0.GetMidPointFromX(X)
    End Function
    ''' <summary>
    ''' Runs from the bottom of the arm side, through the mid point if present, to the top corner.
    ''' When there is no mid point, Pd comes from the same side Pt2 as the first point, so that
    ''' point appears twice.
    ''' </summary>
    Public Shared Function GetLeftArmLowPLine(ByVal OutSec As DataIO.DataOutSec) As Entity.Pline
        Dim Px As Entity.Pline = GetLeftArmSide(OutSec)
        Dim Pd As Double() = GetLeftArmMidPt(OutSec)
        Dim Pa As Double() = GetLeftTopCornerPt(OutSec)
        Dim PL As New Entity.Pline
        Dim Pt As New Entity.Point
        Pt.Pt = Px.Pt2.Clone
        PL.Pts.Add(Pt)
        If Not Pd Is Nothing Then
            Pt = New Entity.Point
            Pt.Pt = Pd.Clone
            PL.Pts.Add(Pt)
        End If
        Pt = New Entity.Point
        Pt.Pt = Pa.Clone
        PL.Pts.Add(Pt)
        Return PL
    End Function

    ''' <summary>
    ''' Mirror of GetLeftArmLowPLine. It also needs RightD1 of at least 0.001, because both
    ''' GetRightArmMidPt and Px.Pt2 read the result of GetRightArmSide.
    ''' </summary>
    Public Shared Function GetRightArmLowPLine(ByVal OutSec As DataIO.DataOutSec) As Entity.Pline

        Dim Pd As Double() = GetRightArmMidPt(OutSec)
        Dim Pa As Double() = GetRightTopCornerPt(OutSec)
        Dim PL As New Entity.Pline
        Dim Pt As New Entity.Point
        Dim i As Integer = 0
        Dim Px As Entity.Pline = GetRightArmSide(OutSec)
        Pt.Pt = Px.Pt2.Clone
        PL.Pts.Add(Pt)

        If Not Pd Is Nothing Then
            Pt = New Entity.Point
            Pt.Pt = Pd.Clone
            PL.Pts.Add(Pt)
        End If

        Pt = New Entity.Point
        Pt.Pt = Pa.Clone
        PL.Pts.Add(Pt)
        Return PL
    End Function

End Class
