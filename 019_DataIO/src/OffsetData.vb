Imports Entity, Maths, FormSet
Public Class OffsetData

    '所在KI段(精度2)
    Public Ki As String
    '里程机偏移量
    Public MileX, OffsetD As Double
    '机内线上偏移距离
    Public InnerDZ As Double
    '曲线半径
    Public R As Double
    '线类型
    Public LineType As CurveTypeID


    ''' <summary>
    ''' 生成拆分段数（曲线化线点）
    ''' </summary>
    Public Shared Function GetDivideSeg(ByVal Datas As List(Of DataIO.OffsetData)) As Segment()

        ' Returns Nothing for a null or empty list, and also (below) when fewer than two Curve
        ' points exist, because at least two break mileages are needed to form one segment.
        If Datas Is Nothing OrElse Datas.Count = 0 Then Return Nothing
        Dim Secs(Datas.Count - 1) As Segment
        Dim KArr(Datas.Count - 1) As Double
        Dim I, j, k, Flag As Integer
        '曲线段数
        Flag = 0
        ' Gathers the mileages of Curve points only into the front of KArr; Flag counts them
        ' and is the used length.
        For I = 0 To Datas.Count - 1
            If Datas(I).LineType = CurveTypeID.Curve Then
                KArr(Flag) = Datas(I).MileX
                Flag += 1
            End If
        Next

        If Flag <= 1 Then Return Nothing

        ReDim Preserve KArr(Flag - 1)
        Array.MintoMax(KArr)

        ' N break mileages give N-1 segments; the loop below expects KArr in ascending order,
        ' since each Length is the next break minus this one.
        ReDim Secs(UBound(KArr) - 1)
        For I = 0 To UBound(KArr) - 1
            Secs(I) = New Segment
            Secs(I).MileXi = KArr(I)
            Secs(I).Length = KArr(I + 1) - KArr(I)
            Secs(I).Ri = 0
            Secs(I).Rj = 0

            ' Any point of any type lying strictly inside the segment, with a 0.0001
            ' tolerance, sets both radii to 9999999; otherwise they stay 0. For example,
            ' breaks at 0 and 20 with a Line point at 10 mark segment 0–20.
            For k = 0 To Datas.Count - 1
                Dim Ki As Double = Datas(k).MileX
                If Ki > KArr(I) + 0.0001 And Ki < KArr(I + 1) - 0.0001 Then
                    Secs(I).Ri = 9999999
                    Secs(I).Rj = 9999999
                    Exit For
                End If
            Next

        Next
        Return Secs

    End Function

    ''' <summary>
    ''' 获取中边线
    ''' </summary>
    ''' <param name="SidePLine">边线</param>
    ''' <param name="CenterCurve">中线</param>
    ''' <param name="MileI">起点里程</param>
    ''' <param name="MileJ">终点里程</param>
    Public Shared Function GetCenterModeOffset(ByVal SidePLine As Pline, ByVal CenterCurve As Datas,
                                               ByVal MileI As Double, ByVal MileJ As Double) As List(Of OffsetData)

        If SidePLine Is Nothing Then Return Nothing

        ' The working range is the overlap of the requested range and the centre curve's own
        ' mileage range.
        Dim MinMile As Double = Math.Max(CenterCurve.StartMile, MileI)
        Dim MaxMile As Double = Math.Min(CenterCurve.LastMile, MileJ)

        Dim MidPT() As Double = Nothing
        Dim OBJ As OffsetData = Nothing
        Dim Datas As New List(Of OffsetData)

        Dim I, j, Flag As Integer

        Flag = 0


        ' The side of the centre line is decided once, from the side line's first vertex
        ' against the direction line at that vertex's mileage, extended by 100 at both ends;
        ' every offset then gets the same sign.
        Dim Pcurve As Line = CenterCurve.GetDirLine(CenterCurve.GetMileageFormPoint(SidePLine.Pt1, True))

        Pcurve = Pcurve.Extend(100, 100)

        Dim AddSign As Short = 1

        If PointDir.AtLeft(SidePLine.Pt1, Pcurve) Then
            AddSign = -1
        End If


        For I = 0 To SidePLine.Pts.Count - 1
            Dim PI() As Double = SidePLine.Pts(I).Pt.Clone
            Dim MILEEE As Double = CenterCurve.GetMileageFormPoint(PI, True)
            If MILEEE >= MinMile - 0.0001 And MILEEE <= MaxMile + 0.0001 Then

                ' A vertex is kept only if its mileage is greater than the last kept one, so
                ' the result rises strictly in MileX and vertices that step back along the
                ' centre line are dropped.
                If Flag = 0 Or (Flag > 0 AndAlso MILEEE > Datas(Flag - 1).MileX) Then

                    MidPT = CenterCurve.GetCenterPoint(MILEEE, 0)
                    OBJ = New OffsetData
                    OBJ.MileX = MILEEE
                    ' The offset is the distance from the vertex to the centre point at the
                    ' same mileage, negative when the first vertex lay left of the direction
                    ' line.
                    OBJ.OffsetD = AddSign * Geometry.Distance(PI, MidPT)
                    Datas.Add(OBJ)


                    Flag += 1
                End If
            End If
        Next

        Return Datas

    End Function

    ''' <summary>
    ''' Sorts by MileX in place with pairwise swaps, then keeps a point only if it is more than
    ''' 0.001 from its sorted predecessor; the list must hold at least one item, and the
    ''' caller's reference is replaced with the new list.
    ''' </summary>
    Public Shared Sub OrderCurvePoint(ByRef CurvePt As List(Of OffsetData))

        Dim I, j As Integer
        Dim ObjTemp As OffsetData
        For I = 0 To CurvePt.Count - 2
            For j = I + 1 To CurvePt.Count - 1
                If CurvePt(j).MileX < CurvePt(I).MileX Then
                    ObjTemp = CurvePt(I)
                    CurvePt(I) = CurvePt(j)
                    CurvePt(j) = ObjTemp
                End If
            Next
        Next
        Dim NewDatas As New List(Of OffsetData)
        NewDatas.Add(CurvePt(0))
        For I = 1 To CurvePt.Count - 1
            ' Each point is compared with the previous sorted point, not the last kept one, so
            ' points at 0, 0.0008 and 0.0016 collapse to the first.
            If Math.Abs(CurvePt(I).MileX - CurvePt(I - 1).MileX) > 0.001 Then
                NewDatas.Add(CurvePt(I))
            End If
        Next
        CurvePt = Nothing
        CurvePt = NewDatas


    End Sub

    ''' <summary>
    ''' 获取综合偏移
    ''' </summary>
    Public Shared Function GetOffData(ByVal SecOFf As List(Of OffsetData),
                                      ByVal SideLineOff As List(Of OffsetData)) As List(Of OffsetData)

        ' The result is sampled at the union of both lists' mileages, with near duplicates
        ' within 0.001 removed, in sorted order.
        Dim Arr() As Double = GetOffDataXi(SecOFf)
        Dim Arr1() As Double = GetOffDataXi(SideLineOff)
        Arr = Array.AddArray(Arr, Arr1)
        Arr = Array.RejectSame(Arr, 0.001)
        Array.MintoMax(Arr)

        Dim OFDatas As List(Of OffsetData)
        Dim Obj As OffsetData
        Dim I As Integer
        OFDatas = New List(Of OffsetData)
        Dim DR1, DR2 As Double
        For I = 0 To UBound(Arr)
            ' Each offset is read with the first GetMidOffset overload, which clamps outside a
            ' list's range. For example, SecOFf {0:1, 10:3} and SideLineOff {5:2} give 3 at 0
            ' and 5 at 10, because the single side point gives 2 everywhere.
            DR1 = GetMidOffset(SecOFf, Arr(I))
            DR2 = GetMidOffset(SideLineOff, Arr(I))

            ' Only MileX and OffsetD are set, so LineType keeps its default.
            Obj = New OffsetData
            Obj.MileX = Arr(I)
            Obj.OffsetD = DR1 + DR2
            OFDatas.Add(Obj)
        Next
        Return OFDatas
    End Function

    ''' <summary>
    ''' 范围分割段(2011.11.8)
    ''' </summary>
    Public Shared Function GetRangeSegment(ByVal Curve As Datas, ByVal MileXi As Double, ByVal MileXj As Double) As Segment()

        Dim Parts As Segment()
        Dim I, J1 As Integer
        ReDim Parts(UBound(Curve.SEG))
        J1 = 0
        For I = 0 To UBound(Curve.SEG)
            ' A segment is kept when it overlaps the range by more than 0.0001, so one that
            ' only touches the range at an end is left out.
            If MileXi <= Curve.SEG(I).MileXj - 0.0001 And MileXj >= Curve.SEG(I).MileXi + 0.0001 Then
                Parts(J1) = Curve.SEG(I).Copy
                J1 += 1
            End If
        Next
        If J1 = 0 Then
            ' Returns Nothing rather than an empty array when no segment overlaps.
            Parts = Nothing
        Else
            ReDim Preserve Parts(J1 - 1)
        End If
        Return Parts
    End Function

    ''' <summary>
    ''' 范围内获取超断面数
    ''' </summary>
    Public Shared Function GetRangeOffsetData(ByVal Pts As List(Of OffsetData),
                                              ByVal MileXi As Double, ByVal MileXj As Double) As List(Of OffsetData)

        ' A null Pts gives an empty list, not Nothing.
        Dim NewData As New List(Of OffsetData)


        Dim I As Integer
        Dim Obj As OffsetData

        If Not Pts Is Nothing Then

            ' The range ends are always present: their offset and type are read from Pts at
            ' MileXi and MileXj, and the points strictly between them are copied in list
            ' order, so Pts must be sorted ascending.
            Obj = New OffsetData
            Obj.MileX = MileXi
            Obj.OffsetD = GetMidOffset(Pts, MileXi)
            Obj.LineType = GetMidLineType(Pts, MileXi)
            NewData.Add(Obj)

            For I = 0 To Pts.Count - 1
                If Pts(I).MileX > MileXi And Pts(I).MileX < MileXj Then
                    Obj = Copy(Pts(I))
                    NewData.Add(Obj)
                End If
            Next

            Obj = New OffsetData
            Obj.MileX = MileXj
            Obj.OffsetD = GetMidOffset(Pts, MileXj)
            Obj.LineType = GetMidLineType(Pts, MileXj)
            NewData.Add(Obj)
        End If
        Return NewData
    End Function

    ''' <summary>
    ''' Needs Pts sorted ascending; an empty or null list gives Curve, and mileages outside the
    ''' list take the nearest end point's type.
    ''' </summary>
    Public Shared Function GetMidLineType(ByVal Pts As List(Of OffsetData), ByVal MileK As Double) As CurveTypeID

        If Pts Is Nothing OrElse Pts.Count = 0 Then Return CurveTypeID.Curve
        Dim I As Integer
        Dim Xi, XJ As Double
        If MileK <= Pts(0).MileX Then
            Return Pts(0).LineType
        End If
        If MileK >= Pts(Pts.Count - 1).MileX Then
            Return Pts(Pts.Count - 1).LineType
        End If
        For I = 1 To Pts.Count - 1
            Xi = Pts(I - 1).MileX : XJ = Pts(I).MileX
            ' Inside the range, the type of the later point of the first bracketing pair is
            ' used, with a 0.0001 tolerance on both ends.
            If MileK >= Xi - 0.0001 And MileK <= XJ + 0.0001 Then
                Return Pts(I).LineType
            End If
        Next
    End Function

    ''' <summary>
    ''' 复制坐标
    ''' </summary>
    ''' <param name="mOFF"></param>
    Public Shared Function Copy(ByVal mOFF As OffsetData) As OffsetData
        ' InnerDZ and R are not copied and stay 0.
        Copy = New OffsetData
        Copy.Ki = mOFF.Ki
        Copy.MileX = mOFF.MileX
        Copy.OffsetD = mOFF.OffsetD
        Copy.LineType = mOFF.LineType
    End Function

    ''' <summary>
    ''' Returns the mileages in list order; a null list gives Nothing, an empty list a
    ''' zero-length array.
    ''' </summary>
    Public Shared Function GetOffDataXi(ByVal OffData As List(Of OffsetData)) As Double()

        If OffData Is Nothing Then Return Nothing

        Dim I As Integer
        Dim DValue(OffData.Count - 1) As Double
        For I = 0 To OffData.Count - 1
            DValue(I) = OffData(I).MileX
        Next
        Return DValue
    End Function

    ''' <summary>
    ''' 获取里程点的偏移值
    ''' </summary>
    Public Shared Function GetMidOffset(ByVal Pts As List(Of OffsetData), ByVal MileK As Double) As Double

        ' Needs Pts sorted ascending by MileX; a null or empty list gives 0, and outside the
        ' list the nearest end value is used unchanged.
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return 0
        Dim I As Integer
        Dim Xi, XJ, DValueI, DValueJ As Double
        If MileK <= Pts(0).MileX Then
            GetMidOffset = Pts(0).OffsetD
            Exit Function
        End If
        If MileK >= Pts(Pts.Count - 1).MileX Then
            GetMidOffset = Pts(Pts.Count - 1).OffsetD
            Exit Function
        End If
        For I = 1 To Pts.Count - 1
            Xi = Pts(I - 1).MileX : XJ = Pts(I).MileX
            If MileK >= Xi - 0.0001 And MileK <= XJ + 0.0001 Then
                DValueI = Pts(I - 1).OffsetD : DValueJ = Pts(I).OffsetD
                ' The value comes from Geometry.MidValue on the first pair that brackets
                ' MileK.
                Return Geometry.MidValue(Xi, DValueI, XJ, DValueJ, MileK)
            End If
        Next
    End Function

    ''' <summary>
    ''' 获取中间点偏移(2013.10.4,包含前段和后段的情况)
    ''' </summary>
    Public Shared Function GetMidOffset(ByVal Pts As List(Of OffsetData), ByVal MileK As Double,
                                        ByRef PtI As OffsetData, ByRef PtJ As OffsetData) As OffsetData

        ' Like the first overload, but it returns a new point at MileK with both offset and
        ' type, and it reports the bracketing pair through PtI and PtJ.
        If Pts Is Nothing OrElse Pts.Count = 0 Then Return Nothing
        Dim I As Integer
        Dim Xi, XJ, DValueI, DValueJ As Double
        GetMidOffset = New OffsetData
        GetMidOffset.MileX = MileK
        If MileK <= Pts(0).MileX Then
            GetMidOffset.OffsetD = Pts(0).OffsetD
            GetMidOffset.LineType = Pts(0).LineType
            ' Before the start, the first two points are reported, or the single point twice
            ' if the list has one item.
            PtI = Pts(0)
            If Pts.Count > 1 Then
                PtJ = Pts(1)
            Else
                PtJ = Pts(0)
            End If

            Exit Function
        End If
        If MileK >= Pts(Pts.Count - 1).MileX Then
            GetMidOffset.OffsetD = Pts(Pts.Count - 1).OffsetD
            GetMidOffset.LineType = Pts(Pts.Count - 1).LineType


            ' Past the end, the last two points are reported, or the single point twice.
            If Pts.Count > 1 Then
                PtI = Pts(Pts.Count - 2)
            Else
                PtI = Pts(0)

            End If
            PtJ = Pts(Pts.Count - 1)

            Exit Function
        End If
        For I = 1 To Pts.Count - 1
            Xi = Pts(I - 1).MileX : XJ = Pts(I).MileX
            If MileK >= Xi - 0.0001 And MileK <= XJ + 0.0001 Then
                DValueI = Pts(I - 1).OffsetD : DValueJ = Pts(I).OffsetD
                GetMidOffset.OffsetD = Geometry.MidValue(Xi, DValueI, XJ, DValueJ, MileK)
                GetMidOffset.LineType = Pts(I).LineType
                ' Line wins: if either neighbour is Line, the interpolated point is Line, even
                ' though the later point's type was taken first.
                If Pts(I - 1).LineType = CurveTypeID.Line Or Pts(I).LineType = CurveTypeID.Line Then
                    GetMidOffset.LineType = CurveTypeID.Line
                End If

                PtI = Pts(I - 1)
                PtJ = Pts(I)
                Exit For
            End If
        Next
    End Function

End Class
