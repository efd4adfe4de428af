Imports Maths
Imports Entity
Imports DataIO
''' <summary>
''' Works out a beam cross-section at a distance Xk along the beam from a list of DataOutSec
''' stations, mostly by straight-line blending between the two stations around Xk. The list overload
''' of GetMidOutSecData does the blending. The PlaneSide overloads clamp Xk to the beam length and
''' blend. When the edge's BeamSideFromRouteSide flag is set, they then replace LeftL and RightL
''' with distances measured on the plan geometry, through the Sub overload and GetCrossPt.
''' GetTopWidth measures widths and arm lengths straight from the plan outline instead of the
''' station list. The other functions read single values, extremes or equality checks from the same
''' list, whose bracketing searches read the stations as ordered by X0.
''' </summary>
Public Class OutSec
    Public Shared Function GetMidOutSecData(ByVal Xk As Double, ByVal Edge As PlaneSide) As DataIO.DataOutSec
        Dim Xk1 As Double
        ' The blend uses Xk clamped to [0, SumL], but the geometric pass and X0 use the raw Xk.
        ' For example, with SumL = 30 and Xk = -2, the values come from station 0 while X0 reads
        ' -2.
        Xk1 = Math.Max(0, Xk)
        Xk1 = Math.Min(Edge.Datas.SizeData.SumL, Xk1)
        Dim DataOutSec As DataOutSec
        DataOutSec = GetMidOutSecData(Xk1, Edge.Datas.OutSec)

        ' Only LeftL and RightL are overwritten here; every other field keeps its interpolated
        ' value.
        If Edge.BeamSite.BeamSideFromRouteSide Then GetMidOutSecData(Xk, Edge, DataOutSec)

        DataOutSec.X0 = Xk

        Return DataOutSec

    End Function
    Public Shared Function GetMidOutSecData(ByVal Xk As Double, ByVal Edge As PlaneSide, ByVal LeftSide As Pline, ByVal RightSide As Pline) As DataIO.DataOutSec
        Dim Xk1 As Double
        ' Same clamping and flag-driven re-measure as the two-argument overload, so the result for
        ' a given Xk and Edge matches it.
        Xk1 = Math.Max(0, Xk)
        Xk1 = Math.Min(Edge.Datas.SizeData.SumL, Xk1)
        Dim DataOutSec As DataOutSec
        DataOutSec = GetMidOutSecData(Xk1, Edge.Datas.OutSec)

        If Edge.BeamSite.BeamSideFromRouteSide Then GetMidOutSecData(Xk, Edge, DataOutSec)

        DataOutSec.X0 = Xk

        Return DataOutSec
    End Function

    ''' <summary>
    ''' Measures LeftL and RightL at Xk by cutting the plan with a cross line and taking distances
    ''' from the centre-line hit to the hits on the two side edges. Only those two fields of OutSec
    ''' are written.
    ''' </summary>
    Public Shared Sub GetMidOutSecData(ByVal Xk As Double, ByVal Edge As PlaneSide, ByRef OutSec As DataIO.DataOutSec)

        Dim CrossPtG As Double()
        Dim CrossLine As Line

        ' The centre curve is addressed from the beam start side, so Xk is offset by
        ' BeamStartSideX before the cross line is taken.
        CrossLine = Edge.PlaneCenter.CenterCurve.GetCrossLine(Xk + Edge.Datas.BeamStartSideX)
        Dim CrossPtLeftSplit As Double()
        Dim CrossPtRightSplit As Double()
        Dim CrossPtLeftWebSplit As Double()
        Dim CrossPtRightWebSplit As Double()


        Dim cBDLeftSide As Entity.Pline
        Dim cBDRightSide As Entity.Pline

        ' Each side edge is lengthened by 10 at both ends so that a cross line near the beam ends
        ' still meets it.
        cBDLeftSide = Edge.LeftSide.SideEdge.Extend(10, 10)
        cBDRightSide = Edge.RightSide.SideEdge.Extend(10, 10)

        Dim cBDLeftWebSide As Entity.Pline
        Dim cBDRightWebSide As Entity.Pline

        cBDLeftWebSide = Edge.LeftSide.TopWebSide.Extend(10, 10)
        cBDRightWebSide = Edge.RightSide.TopWebSide.Extend(10, 10)


        CrossPtLeftSplit = GetCrossPt(CrossLine, cBDLeftSide)
        CrossPtRightSplit = GetCrossPt(CrossLine, cBDRightSide)
        CrossPtLeftWebSplit = GetCrossPt(CrossLine, cBDLeftWebSide)
        CrossPtRightWebSplit = GetCrossPt(CrossLine, cBDRightWebSide)

        ' This centre point is the shared origin for both distances, so LeftL + RightL is the full
        ' width along the cross line.
        CrossPtG = Cross.GetIntersection(CrossLine, Edge.CenterLine.Extend(10, 10))

        OutSec.LeftL = Geometry.Distance(CrossPtLeftSplit, CrossPtG)
        OutSec.RightL = Geometry.Distance(CrossPtRightSplit, CrossPtG)
    End Sub

    ''' <summary>
    ''' Lengthens both the cross line and the side polyline by 100 at each end before intersecting,
    ''' so near-misses at the ends still give a point.
    ''' </summary>
    Public Shared Function GetCrossPt(ByVal BaseLine As Line, ByVal SideLine As Pline) As Double()
        Dim CrossPt As Double()

        CrossPt = Cross.GetIntersection(BaseLine.Extend(100, 100), SideLine.Extend(100, 100))
        Return CrossPt

    End Function

    ''' <summary>
    ''' Blends every section field between the two stations around Xk, using u = (Xk - X0i) / (X0j -
    ''' X0i). Returns Nothing for a null or empty list. The end branches read Datas(1) and
    ''' Datas(Count - 2), so a usable list has at least two stations.
    ''' </summary>
    Public Shared Function GetMidOutSecData(ByVal Xk As Double, ByVal Datas As List(Of DataOutSec)) As DataOutSec
        If Datas Is Nothing OrElse Datas.Count = 0 Then Return Nothing

        Dim i As Integer
        Dim DataI As DataOutSec
        Dim DataJ As DataOutSec
        Dim u As Double
        Dim Datak As DataOutSec

        DataI = Nothing
        DataJ = Nothing
        ' A tolerance of 0.002 lets a point just past the first station still use the first
        ' segment. Any Xk before it also lands here and gets u < 0, which extrapolates backwards.
        If Xk - 0.002 <= Datas(0).X0 Then
            DataI = Datas(0)
            DataJ = Datas(1)
        Else
            ' Points past the last station use the last segment with u > 1. For example, with
            ' stations at 10 and 20, Xk = 25 gives u = 1.5.
            If Xk + 0.002 > Datas(Datas.Count - 1).X0 Then
                DataI = Datas(Datas.Count - 2)
                DataJ = Datas(Datas.Count - 1)
            Else
                For i = 0 To Datas.Count - 2
                    ' Interior search uses a half-open test, X0(i) <= Xk < X0(i+1). A point
                    ' exactly on an inner station therefore starts the next segment with u = 0.
                    If Xk >= Datas(i).X0 And Xk < Datas(i + 1).X0 Then
                        DataI = Datas(i)
                        DataJ = Datas(i + 1)
                        Exit For
                    End If
                Next
            End If
        End If
        Dim DeltaX As Double
        Datak = New DataOutSec
        DeltaX = DataJ.X0 - DataI.X0
        ' The 1e-10 term keeps the division finite when two neighbouring stations share one X0.
        ' Example: stations at 0 and 10 with Xk = 4 give u ≈ 0.4; ToCenter values of 2 and 7 then
        ' blend to 2 + 0.4 * 5 = 4.
        u = (Xk - DataI.X0) / (DeltaX + 0.0000000001)

        Dim AngI As Double
        Dim DiI As Double
        Dim AngJ As Double
        Dim DiJ As Double

        AngI = DataI.Angle
        DiI = DataI.ToCenter
        AngJ = DataJ.Angle
        DiJ = DataJ.ToCenter

        With Datak
            .X0 = Xk
            .ToCenter = DiI + u * (DiJ - DiI)
            .Angle = AngI + u * (AngJ - AngI)

            .LeftArmLength = DataI.LeftArmLength + u * (DataJ.LeftArmLength - DataI.LeftArmLength)

            .LeftL = DataI.LeftL + u * (DataJ.LeftL - DataI.LeftL)

            .LeftD1 = DataI.LeftD1 + u * (DataJ.LeftD1 - DataI.LeftD1)
            .LeftD2 = DataI.LeftD2 + u * (DataJ.LeftD2 - DataI.LeftD2)
            .LeftD0 = DataI.LeftD0 + u * (DataJ.LeftD0 - DataI.LeftD0)

            .LeftH1 = DataI.LeftH1 + u * (DataJ.LeftH1 - DataI.LeftH1)
            .LeftH2 = DataI.LeftH2 + u * (DataJ.LeftH2 - DataI.LeftH2)
            .LeftH3 = DataI.LeftH3 + u * (DataJ.LeftH3 - DataI.LeftH3)

        End With

        With Datak
            .LeftR1 = DataI.LeftR1 + u * (DataJ.LeftR1 - DataI.LeftR1)
            .LeftR2 = DataI.LeftR2 + u * (DataJ.LeftR2 - DataI.LeftR2)

            .LeftWEBi = DataI.LeftWEBi + u * (DataJ.LeftWEBi - DataI.LeftWEBi)
            .LeftLOWi = DataI.LeftLOWi + u * (DataJ.LeftLOWi - DataI.LeftLOWi)


            .lHoofH = DataI.lHoofH + u * (DataJ.lHoofH - DataI.lHoofH)

            .lHoofDx = DataI.lHoofDx + u * (DataJ.lHoofDx - DataI.lHoofDx)
            .lHoofDy = DataI.lHoofDy + u * (DataJ.lHoofDy - DataI.lHoofDy)

            .LeftSideDx = DataI.LeftSideDx + u * (DataJ.LeftSideDx - DataI.LeftSideDx)
            .LeftSideDy = DataI.LeftSideDy + u * (DataJ.LeftSideDy - DataI.LeftSideDy)

            .RightArmLength = DataI.RightArmLength + u * (DataJ.RightArmLength - DataI.RightArmLength)

            .RightL = DataI.RightL + u * (DataJ.RightL - DataI.RightL)

            .RightD1 = DataI.RightD1 + u * (DataJ.RightD1 - DataI.RightD1)
            .RightD2 = DataI.RightD2 + u * (DataJ.RightD2 - DataI.RightD2)
            .RightD0 = DataI.RightD0 + u * (DataJ.RightD0 - DataI.RightD0)

            .RightH1 = DataI.RightH1 + u * (DataJ.RightH1 - DataI.RightH1)
            .RightH2 = DataI.RightH2 + u * (DataJ.RightH2 - DataI.RightH2)
            .RightH3 = DataI.RightH3 + u * (DataJ.RightH3 - DataI.RightH3)

            .RightR1 = DataI.RightR1 + u * (DataJ.RightR1 - DataI.RightR1)
            .RightR2 = DataI.RightR2 + u * (DataJ.RightR2 - DataI.RightR2)

            .RightWEBi = DataI.RightWEBi + u * (DataJ.RightWEBi - DataI.RightWEBi)
            .RightLOWi = DataI.RightLOWi + u * (DataJ.RightLOWi - DataI.RightLOWi)

            .rHoofH = DataI.rHoofH + u * (DataJ.rHoofH - DataI.rHoofH)

            .rHoofDx = DataI.rHoofDx + u * (DataJ.rHoofDx - DataI.rHoofDx)
            .rHoofDy = DataI.rHoofDy + u * (DataJ.rHoofDy - DataI.rHoofDy)

            .RightsideDx = DataI.RightsideDx + u * (DataJ.RightsideDx - DataI.RightsideDx)
            .RightsideDy = DataI.RightsideDy + u * (DataJ.RightsideDy - DataI.RightsideDy)


            ' The low-arc radius and offset are taken from the lower station as they are, not
            ' blended, so they change in steps at each station.
            .LeftLowArcRadius = DataI.LeftLowArcRadius
            .LeftLowArcToSideX = DataI.LeftLowArcToSideX
            .RightLowArcRadius = DataI.RightLowArcRadius
            .RightLowArcToSideX = DataI.RightLowArcToSideX


            .LeftLowArcRadius = DataI.LeftLowArcRadius
            .LeftLowArcToSideX = DataI.LeftLowArcToSideX


            ' The top and bottom slope terms are blended like the other fields.
            .LeftTopi = DataI.LeftTopi + u * (DataJ.LeftTopi - DataI.LeftTopi)
            .RightTopi = DataI.RightTopi + u * (DataJ.RightTopi - DataI.RightTopi)

            .TopDxI = DataI.TopDxI + u * (DataJ.TopDxI - DataI.TopDxI)
            .BottomDxI = DataI.BottomDxI + u * (DataJ.BottomDxI - DataI.BottomDxI)

        End With

        ' X0 is written again after the blend, so the result always reports the requested Xk, even
        ' when u extrapolates.
        Datak.X0 = Xk

        Return Datak

    End Function
    ''' <summary>
    ''' Measures half-widths and arm lengths directly on the plan outline at Xk. The results go out
    ''' through the ByRef arguments. A null Edge leaves all outputs unchanged.
    ''' </summary>
    Public Shared Sub GetTopWidth(ByVal Edge As PlaneSide, ByVal Xk As Double, ByRef LeftWidth As Double, ByRef _
                                       RightWidth As Double, ByRef LeftArmLength As Double, ByRef RightArmLength As Double,
                                         Optional ByRef CornerLine As Line = Nothing)
        If Edge Is Nothing Then Exit Sub

        Dim LSide As Pline
        Dim CenterHline As Pline

        Dim SideWidth As Pline

        Dim LeftSide As Pline
        Dim RightSide As Pline

        LSide = Nothing
        ' The side edges are lengthened by 100 so the cut line can be trimmed against them even at
        ' the beam ends.
        LeftSide = Edge.LeftSide.SideEdge.Extend(100, 100)
        RightSide = Edge.RightSide.SideEdge.Extend(100, 100)

        Dim XkStart As Double
        XkStart = Edge.Datas.BeamStartSideX + Xk
        ' Within 0.0001 of either end, the start or end side outline is used as the cut line in
        ' place of a computed cross line.
        If Xk < 0.0001 Then
            LSide = Edge.StartEndSide.StartZSide
        Else
            If Xk + 0.0001 > Edge.Datas.SizeData.SumL Then
                LSide = Edge.StartEndSide.EndZSide
            Else
                LSide = Edge.GetCrossLine(Xk)
            End If
        End If

        ' The cut line is trimmed between the two side edges before it is split at the centre
        ' line.
        LSide = GetTrim.Trim(LSide, LeftSide, RightSide)
        CenterHline = Edge.PlaneCenter.CenterHLine.Extend(10, 10)

        ' The piece that TrimRight leaves against the centre line is stored as the left width. The
        ' TrimLeft piece below becomes the right width.
        SideWidth = GetTrim.TrimRight(LSide, CenterHline)
        LeftWidth = SideWidth.Length

        SideWidth = GetTrim.TrimLeft(LSide, CenterHline)
        RightWidth = SideWidth.Length

        Dim TopWebSide As Pline

        TopWebSide = Edge.LeftSide.TopWebSide.Extend(10, 10)
        SideWidth = GetTrim.TrimRight(LSide, TopWebSide)
        ' When the cut misses the web side, TrimRight returns Nothing and the arm length is
        ' reported as 0.
        If SideWidth Is Nothing Then
            LeftArmLength = 0
        Else
            LeftArmLength = SideWidth.Length
        End If

        TopWebSide = Edge.RightSide.TopWebSide.Extend(10, 10)

        SideWidth = GetTrim.TrimLeft(LSide, TopWebSide)
        If SideWidth Is Nothing Then
            RightArmLength = 0
        Else
            RightArmLength = SideWidth.Length
        End If
        ' A cut line with more than two points is treated as bent. The corner x is then RightWidth
        ' minus the length of its first segment. Otherwise CornerLine is cleared to Nothing.
        If LSide.PtNum > 2 Then
            CornerLine = New Entity.Line

            CornerLine.Pt1(0) = RightWidth - Maths.Geometry.Distance(LSide.Pts(1).Pt, LSide.Pts(0).Pt)
        Else
            CornerLine = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns the index of the first station of the segment around Xk. Below the first station it
    ''' returns 0, and at or past the last station it returns Count - 2. This keeps id + 1 in range
    ''' for callers once the list has two or more stations.
    ''' </summary>
    Public Shared Function GetMidOutSecDataIndex(ByVal Xk As Double, ByVal Datas As List(Of DataOutSec)) As Integer
        Dim i As Integer

        Dim id As Integer
        If Xk < Datas(0).X0 Then
            id = 0
        Else
            If Xk >= Datas(Datas.Count - 1).X0 Then
                id = Datas.Count - 2
            Else
                For i = 0 To Datas.Count - 2
                    ' Unlike the blending search, this test is closed at both ends. A point on an
                    ' inner station matches the earlier segment first.
                    If Xk >= Datas(i).X0 And Xk <= Datas(i + 1).X0 Then
                        id = i
                        Exit For
                    End If
                Next
            End If
        End If

        Return id
    End Function
    Public Shared Function GetLeftWidth(ByVal Xk As Double, ByVal Datas As List(Of DataOutSec)) As Double

        Dim id As Integer
        id = GetMidOutSecDataIndex(Xk, Datas)

        ' Passes the two bracketing stations and their LeftL values, together with Xk, to
        ' Geometry.MidValue.
        Return Maths.Geometry.MidValue(Datas(id).X0, Datas(id).LeftL,
                                       Datas(id + 1).X0, Datas(id + 1).LeftL, Xk)

    End Function
    Public Shared Function GetRightWidth(ByVal Xk As Double, ByVal Datas As List(Of DataOutSec)) As Double

        Dim id As Integer
        id = GetMidOutSecDataIndex(Xk, Datas)

        Return Maths.Geometry.MidValue(Datas(id).X0, Datas(id).RightL,
                                       Datas(id + 1).X0, Datas(id + 1).RightL, Xk)
    End Function

    Public Shared Function GetLeftArmLength(ByVal Xk As Double, ByVal Datas As List(Of DataOutSec)) As Double
        Dim id As Integer
        id = GetMidOutSecDataIndex(Xk, Datas)

        ' The arm length here is read from LeftD1. GetRightArmLength reads RightD1 in the same
        ' way.
        Return Maths.Geometry.MidValue(Datas(id).X0, Datas(id).LeftD1,
                                       Datas(id + 1).X0, Datas(id + 1).LeftD1, Xk)
    End Function
    Public Shared Function GetRightArmLength(ByVal Xk As Double, ByVal Datas As List(Of DataOutSec)) As Double
        Dim id As Integer
        id = GetMidOutSecDataIndex(Xk, Datas)

        Return Maths.Geometry.MidValue(Datas(id).X0, Datas(id).RightD1,
                                       Datas(id + 1).X0, Datas(id + 1).RightD1, Xk)
    End Function
    ''' <summary>
    ''' Starts from 0, so an empty list, or one whose values are all zero or less, returns 0.
    ''' </summary>
    Public Shared Function GetMaxLeftWidth(ByVal Datas As List(Of DataOutSec)) As Double

        Dim i As Integer

        Dim aa As Double

        aa = 0
        For i = 0 To Datas.Count - 1
            If aa < Datas(i).LeftL Then aa = Datas(i).LeftL
        Next

        Return aa
    End Function
    ''' <summary>
    ''' Takes an array rather than a list and walks it up to UBound; otherwise it works like
    ''' GetMaxLeftWidth.
    ''' </summary>
    Public Shared Function GetMaxRightWidth(ByVal Datas As DataOutSec()) As Double

        Dim i As Integer
        Dim aa As Double

        aa = 0
        For i = 0 To UBound(Datas)
            If aa < Datas(i).RightL Then aa = Datas(i).RightL
        Next

        Return aa
    End Function

    ''' <summary>
    ''' Blends the full section at Xi and reads its LeftWidth field. Unlike the MidValue overloads,
    ''' this one goes through GetMidOutSecData.
    ''' </summary>
    Public Shared Function GetLeftWidth(ByVal Edge As PlaneSide, ByVal Xi As Double, ByVal Datas As List(Of DataOutSec)) As Double

        Dim DataOutSec As DataOutSec
        DataOutSec = GetMidOutSecData(Xi, Datas)

        Return DataOutSec.LeftWidth

    End Function
    Public Shared Function GetRightWidth(ByVal Edge As PlaneSide, ByVal Xi As Double, ByVal Datas As List(Of DataOutSec)) As Double
        Dim DataOutSec As DataOutSec
        DataOutSec = GetMidOutSecData(Xi, Datas)

        Return DataOutSec.RightWidth

    End Function

    ''' <summary>
    ''' Returns the larger of the two blended widths. For example, 1.2 at Xi and 1.5 at Xj give 1.5.
    ''' </summary>
    Public Shared Function GetLeftWidth(ByVal Edge As PlaneSide, ByVal Xi As Double, ByVal Xj As Double,
                                        ByVal Datas As List(Of DataOutSec)) As Double

        Dim LeftWidthI As Double
        Dim LeftWidthJ As Double
        LeftWidthI = GetLeftWidth(Edge, Xi, Datas)
        LeftWidthJ = GetLeftWidth(Edge, Xj, Datas)

        Return Math.Max(LeftWidthI, LeftWidthJ)

    End Function
    Public Shared Function GetRightWidth(ByVal edge As PlaneSide, ByVal Xi As Double, ByVal Xj As Double, ByVal Datas As List(Of DataOutSec)) As Double
        Dim RightWidthI As Double
        Dim RightWidthJ As Double
        RightWidthI = GetRightWidth(edge, Xi, Datas)
        RightWidthJ = GetRightWidth(edge, Xj, Datas)

        Return Math.Max(RightWidthI, RightWidthJ)

    End Function

    ''' <summary>
    ''' The maximum and minimum scans below all walk every station. The Max scans start from 0, and
    ''' the Min scans start from 1000.
    ''' </summary>
    Public Shared Function GetMaxLeftArmLength(ByVal Datas As List(Of DataOutSec)) As Double

        Dim i As Integer

        Dim aa As Double

        aa = 0
        For i = 0 To Datas.Count - 1
            If aa < Datas(i).LeftD1 Then aa = Datas(i).LeftD1
        Next

        Return aa


    End Function
    Public Shared Function GetMaxRightArmLength(ByVal Datas As List(Of DataOutSec)) As Double
        Dim i As Integer

        Dim aa As Double

        aa = 0
        For i = 0 To Datas.Count - 1
            If aa < Datas(i).RightD1 Then aa = Datas(i).RightD1
        Next

        Return aa
    End Function
    Public Shared Function GetMinLeftArmLength(ByVal Datas As List(Of DataOutSec)) As Double

        Dim i As Integer

        Dim aa As Double

        ' Because the scan starts from 1000, an empty list, or one whose values all exceed 1000,
        ' returns 1000.
        aa = 1000
        For i = 0 To Datas.Count - 1
            If aa > Datas(i).LeftD1 Then aa = Datas(i).LeftD1
        Next

        Return aa


    End Function
    Public Shared Function GetMinRightArmLength(ByVal Datas As List(Of DataOutSec)) As Double
        Dim i As Integer

        Dim aa As Double

        aa = 1000
        For i = 0 To Datas.Count - 1
            If aa > Datas(i).RightD1 Then aa = Datas(i).RightD1
        Next

        Return aa
    End Function



    ''' <summary>
    ''' These start-length scans read LeftD2 and RightD2, in the same way as the D1 scans above.
    ''' </summary>
    Public Shared Function GetMaxLeftArmStartLength(ByVal Datas As List(Of DataOutSec)) As Double

        Dim i As Integer

        Dim aa As Double

        aa = 0
        For i = 0 To Datas.Count - 1
            If aa < Datas(i).LeftD2 Then aa = Datas(i).LeftD2
        Next

        Return aa


    End Function
    Public Shared Function GetMaxRightArmStartLength(ByVal Datas As List(Of DataOutSec)) As Double
        Dim i As Integer

        Dim aa As Double

        aa = 0
        For i = 0 To Datas.Count - 1
            If aa < Datas(i).RightD2 Then aa = Datas(i).RightD2
        Next

        Return aa
    End Function
    Public Shared Function GetMinLeftArmStartLength(ByVal Datas As List(Of DataOutSec)) As Double

        Dim i As Integer

        Dim aa As Double

        aa = 1000
        For i = 0 To Datas.Count - 1
            If aa > Datas(i).LeftD2 Then aa = Datas(i).LeftD2
        Next

        Return aa


    End Function
    Public Shared Function GetMinRightArmStartLength(ByVal Datas As List(Of DataOutSec)) As Double
        Dim i As Integer

        Dim aa As Double

        aa = 1000
        For i = 0 To Datas.Count - 1
            If aa > Datas(i).RightD2 Then aa = Datas(i).RightD2
        Next

        Return aa
    End Function

    ''' <summary>
    ''' Sums the absolute left-right differences of L, D1, D2 and D0 at each station. The loop stops
    ''' at the first station whose sum exceeds 0.001. The Boolean result is returned as a Double, so
    ''' VB gives -1 for True and 0 for False. An empty list yields -1.
    ''' </summary>
    Public Shared Function IfTwoArmsBeSame(ByVal Datas As List(Of DataOutSec)) As Double

        Dim aa As Boolean
        Dim i As Integer
        aa = True
        For i = 0 To Datas.Count - 1
            With Datas(i)
                If Math.Abs(.LeftL - .RightL) + Math.Abs(.LeftD1 - .RightD1) +
                    Math.Abs(.LeftD2 - .RightD2) + Math.Abs(.LeftD0 - .RightD0) > 0.001 Then
                    aa = False
                    Exit For
                End If
            End With
        Next

        Return aa
    End Function
    ''' <summary>
    ''' At or before the first station it uses the first two stations, and at or past the last
    ''' station it uses the last two. Otherwise it uses the segment with X0(n-1) &lt; XK &lt;=
    ''' X0(n). The chosen pair goes to Geometry.MidValue.
    ''' </summary>
    Public Shared Function GetSectionCenterToLine(ByVal XK As Double, ByVal Datas As List(Of DataOutSec)) As Double
        Dim ToCenter As Double
        Dim m As Integer
        Dim n As Integer

        m = Datas.Count - 1

        If XK <= Datas(0).X0 Then

            ToCenter = Maths.Geometry.MidValue(Datas(0).X0, Datas(0).ToCenter,
                                   Datas(1).X0, Datas(1).ToCenter, XK)
            ' Every branch jumps to the label at 100, which returns the value it has just set.
            GoTo 100
        End If
        If XK >= Datas(Datas.Count - 1).X0 Then
            ToCenter = Maths.Geometry.MidValue(Datas(m - 1).X0, Datas(m - 1).ToCenter,
                                   Datas(m).X0, Datas(m).ToCenter, XK)
            GoTo 100
        End If


        For n = 1 To m

            If XK > Datas(n - 1).X0 And XK <= Datas(n).X0 Then

                ToCenter = Maths.Geometry.MidValue(Datas(n - 1).X0, Datas(n - 1).ToCenter,
                                       Datas(n).X0, Datas(n).ToCenter, XK)
                GoTo 100

            End If
        Next

100:    Return ToCenter

    End Function

    ''' <summary>
    ''' Returns the first station's angle for Xk &lt;= 0, measured against 0 and not against
    ''' Datas(0).X0. It returns the last station's angle past the last X0. In between it blends
    ''' linearly.
    ''' </summary>
    Public Shared Function GetMidSectionAngle(ByVal Xk As Double, ByVal Datas As List(Of DataOutSec)) As Double
        Dim MidSectionAngle As Double
        Dim j As Integer

        If Xk <= 0 Then
            MidSectionAngle = Datas(0).Angle
        Else
            If Xk > Datas(Datas.Count - 1).X0 Then
                MidSectionAngle = Datas(Datas.Count - 1).Angle
            Else
                ' This loop has no early exit, so the last matching segment sets the result. At a
                ' shared inner station both segments give that station's angle, so the value is
                ' the same.
                For j = 1 To Datas.Count - 1
                    If Xk >= Datas(j - 1).X0 And
                        Xk <= Datas(j).X0 Then
                        MidSectionAngle = Datas(j - 1).Angle + (Xk - Datas(j - 1).X0) * (Datas(j).Angle - Datas(j - 1).Angle) / (Datas(j).X0 - Datas(j - 1).X0 + 0.0000000001)

                    End If
                Next
            End If
        End If
        Return MidSectionAngle
    End Function

    ''' <summary>
    ''' Returns a two-element array: index 0 holds the blended LeftWEBi and index 1 the blended
    ''' RightWEBi. XK is first clamped to [0, last X0].
    ''' </summary>
    Public Shared Function GetOutWebSlope(ByVal XK As Double, ByVal Datas As List(Of DataOutSec)) As Double()
        Dim DxI As Double
        Dim n As Integer

        Dim DxJ As Double

        Dim WebSlope As Double()


        If XK < 0 Then XK = 0
        If XK > Datas(Datas.Count - 1).X0 Then XK = Datas(Datas.Count - 1).X0


        ' ReDim fills the array with zeros. If no segment contains XK, for example when the first
        ' X0 is above the clamped XK, both slopes stay 0.
        ReDim WebSlope(1)
        For n = 0 To Datas.Count - 2
            DxI = Datas(n).X0
            DxJ = Datas(n + 1).X0
            If XK >= DxI And XK <= DxJ Then

                ' The tiny term added to the denominator keeps the division defined when two
                ' stations share one X0.
                WebSlope(0) = Datas(n).LeftWEBi + (XK - DxI) * (Datas(n + 1).LeftWEBi - Datas(n).LeftWEBi) / (DxJ - DxI + 0.00000000000000000001)
                WebSlope(1) = Datas(n).RightWEBi + (XK - DxI) * (Datas(n + 1).RightWEBi - Datas(n).RightWEBi) / (DxJ - DxI + 0.00000000000000000001)

                Exit For

            End If
        Next
        Return WebSlope
    End Function


    ''' <summary>
    ''' Blends only LeftLOWi, clamping XK to [0, last X0] in the same way as GetOutWebSlope. The
    ''' result stays 0 when no segment contains XK.
    ''' </summary>
    Public Shared Function GetBottomSlope(ByVal XK As Double, ByVal Datas As List(Of DataOutSec)) As Double
        Dim DxI As Double
        Dim n As Integer

        Dim DxJ As Double

        Dim WebSlope As Double


        If XK < 0 Then XK = 0
        If XK > Datas(Datas.Count - 1).X0 Then XK = Datas(Datas.Count - 1).X0

        For n = 0 To Datas.Count - 2
            DxI = Datas(n).X0
            DxJ = Datas(n + 1).X0
            If XK >= DxI And XK <= DxJ Then

                WebSlope = Datas(n).LeftLOWi + (XK - DxI) * (Datas(n + 1).LeftLOWi - Datas(n).LeftLOWi) / (DxJ - DxI + 0.00000000000000000001)

                Exit For

            End If
        Next
        Return WebSlope
    End Function

    ''' <summary>
    ''' Compares seventeen fields of the two sections, the left and right widths, arm lengths, L, D
    ''' and H values. The sections count as the same only if every absolute difference is at most
    ''' 0.001.
    ''' </summary>
    Public Shared Function TheSame(ByVal SecI As DataOutSec, ByVal SecJ As DataOutSec) As Boolean
        Dim dVal(0 To 1000) As Double
        Dim i As Integer
        i = 0
        dVal(i) = Math.Abs(SecI.LeftWidth - SecJ.LeftWidth)
        i = i + 1
        dVal(i) = Math.Abs(SecI.LeftArmLength - SecJ.LeftArmLength)
        i = i + 1
        dVal(i) = Math.Abs(SecI.LeftL - SecJ.LeftL)
        i = i + 1
        dVal(i) = Math.Abs(SecI.LeftD1 - SecJ.LeftD1)
        i = i + 1
        dVal(i) = Math.Abs(SecI.LeftD2 - SecJ.LeftD2)
        i = i + 1
        dVal(i) = Math.Abs(SecI.LeftD0 - SecJ.LeftD0)
        i = i + 1
        dVal(i) = Math.Abs(SecI.LeftH1 - SecJ.LeftH1)
        i = i + 1
        dVal(i) = Math.Abs(SecI.LeftH2 - SecJ.LeftH2)
        i = i + 1
        dVal(i) = Math.Abs(SecI.LeftH3 - SecJ.LeftH3)
        i = i + 1
        dVal(i) = Math.Abs(SecI.RightArmLength - SecJ.RightArmLength)
        i = i + 1
        dVal(i) = Math.Abs(SecI.RightL - SecJ.RightL)

        i = i + 1
        dVal(i) = Math.Abs(SecI.RightD1 - SecJ.RightD1)
        i = i + 1
        dVal(i) = Math.Abs(SecI.RightD2 - SecJ.RightD2)
        i = i + 1
        dVal(i) = Math.Abs(SecI.RightD0 - SecJ.RightD0)

        i = i + 1
        dVal(i) = Math.Abs(SecI.RightH1 - SecJ.RightH1)
        i = i + 1
        dVal(i) = Math.Abs(SecI.RightH2 - SecJ.RightH2)
        i = i + 1
        dVal(i) = Math.Abs(SecI.RightH3 - SecJ.RightH3)

        i = i + 1
        ' After the last increment i is 17. The array is therefore cut to indices 0 to 16, and the
        ' check loop sees only the differences that were filled.
        ReDim Preserve dVal(0 To i - 1)
        Dim j As Integer
        Dim TheSame1 As Boolean
        TheSame1 = True
        For j = 0 To UBound(dVal)
            If dVal(j) > 0.001 Then
                TheSame1 = False
                Exit For
            End If
        Next


        Return TheSame1

    End Function

End Class
