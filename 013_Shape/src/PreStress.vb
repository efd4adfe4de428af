Public Class PreStress
    Inherits Shape.Curve
    Public Enum BaseIndexNum
        LeftWeb
        BeamCenter
        RightWeb
        BeamTop
        BeamBottom
        NoBase
    End Enum
    ''' <summary>
    ''' Not read anywhere else in this class.
    ''' </summary>
    Private lngVariableNum As Integer = 0
    Private blnReversLine As Boolean

    Private dblLeftSideX As Double
    Private BasePline As Entity.Pline

    ''' <summary>
    ''' Only stored and returned here; Clears does not carry it over to the cleaned copy.
    ''' </summary>
    Property LeftSideX() As Double
        Get
            Return dblLeftSideX
        End Get
        Set(ByVal Value As Double)
            dblLeftSideX = Value
        End Set
    End Property

    ''' <summary>
    ''' Clears passes this polyline reference on to the cleaned copy, so both objects share the same
    ''' polyline.
    ''' </summary>
    Property BaseLine() As Entity.Pline
        Get
            Return BasePline
        End Get
        Set(ByVal Value As Entity.Pline)
            BasePline = Value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors every corner point across AxisLine and keeps each corner's radius. When
    ''' PointOrderOpposite is set, the corners are also added in reverse order, so the last mirrored
    ''' corner becomes the first. Only the corner list is built; Closed, Hollow and BaseLine are
    ''' left at their defaults on the result.
    ''' </summary>
    Public Function GetMirror(ByVal AxisLine As Entity.Line, _
                              ByVal PointOrderOpposite As Boolean) As PreStress
        Dim Presutress1 As New PreStress
        Dim i As Integer
        Dim CornerPt1 As Shape.CornerPt
        If PointOrderOpposite Then
            For i = Corner.Count - 1 To 0 Step -1
                CornerPt1 = New Shape.CornerPt
                CornerPt1.Pt = Entity.Point.Mirror(AxisLine, Corner.Item(i).Pt)
                CornerPt1.Radius = Corner.Item(i).Radius
                Presutress1.Corner.Add(CornerPt1)
            Next
        Else
            For i = 0 To Corner.Count - 1
                CornerPt1 = New Shape.CornerPt
                CornerPt1.Pt = Entity.Point.Mirror(AxisLine, Corner.Item(i).Pt)
                CornerPt1.Radius = Corner.Item(i).Radius
                Presutress1.Corner.Add(CornerPt1)
            Next
        End If
        Return Presutress1
    End Function
    ''' <summary>
    ''' Shifts every corner by MovePt minus BasePt and keeps each corner's radius. For example, base
    ''' (1,0,0) and move (4,2,0) shift each corner by (3,2,0).
    ''' </summary>
    Public Function GetMove(ByVal BasePt() As Double, _
                             ByVal MovePt() As Double) As PreStress
        ' With no target point, this instance itself is returned, not a copy.
        If MovePt Is Nothing Then Return Me
        ' A missing base point becomes a zero-filled array, so MovePt then acts as the offset
        ' itself.
        If BasePt Is Nothing Then
            ReDim BasePt(2)
        End If
        Dim Presutress1 As New PreStress
        Dim CornerPt1 As New Shape.CornerPt
        Dim i As Integer
        For i = 0 To Corner.Count - 1
            CornerPt1 = New Shape.CornerPt
            CornerPt1.Pt(0) = Corner.Item(i).Pt(0) + MovePt(0) - BasePt(0)
            CornerPt1.Pt(1) = Corner.Item(i).Pt(1) + MovePt(1) - BasePt(1)
            CornerPt1.Pt(2) = Corner.Item(i).Pt(2) + MovePt(2) - BasePt(2)
            CornerPt1.Radius = Corner.Item(i).Radius
            Presutress1.Corner.Add(CornerPt1)
        Next
        Return Presutress1
    End Function

    ''' <summary>
    ''' Repeatedly merges corners whose fillet arcs do not fit. An arc does not fit when a tangent
    ''' point lies farther from its corner than the neighbouring segment is long. Only interior
    ''' corners are checked, from index 1 to Count-2. After any merge in a pass, the whole method
    ''' runs again. It stops when a pass makes no change, or when one pass makes 100 or more merges.
    ''' </summary>
    Public Sub GetRecurionCurve()
        Dim i As Boolean
        Dim lngNum As Integer
        Dim lngCount As Integer = 0
        Dim lngCornerNum As Integer
        lngNum = 1
        Do
            ' Called again on every pass because each merge changes the corner list, and LeftTanPt
            ' and RightTanPt are read right after this call.
            GetArcProrperty(0.1)
            lngCornerNum = Corner.Count
            ' The count is read again here because merges shorten the list during the loop.
            If lngNum > lngCornerNum - 2 Then Exit Do
            Dim DtPtP As Double() = CType(Corner.Item(lngNum - 1).Pt.Clone, Double())
            Dim DtPtT As Double() = CType(Corner.Item(lngNum).Pt.Clone, Double())
            Dim DtPtMain As Double() = CType(Corner.Item(lngNum + 1).Pt.Clone, Double())
            Dim DtPtTL As Double() = Corner.Item(lngNum).LeftTanPt
            Dim DtPtTR As Double() = Corner.Item(lngNum).RightTanPt
            Dim Radius As Double = Corner.Item(lngNum).Radius
            Dim a As Double
            Dim b As Double
            a = Maths.Geometry.Distance(DtPtT, DtPtTL)
            ' The 0.001 tolerance keeps an arc that ends almost exactly on the previous corner
            ' from counting as too long.
            b = Maths.Geometry.Distance(DtPtT, DtPtP) + 0.001
            ' Corners with a radius of 0.01 or less are treated as sharp and are never merged.
            If a > b And Radius > 0.01 Then
                GetShorterLeftPt(lngNum, i)
                If Corner.Count < lngCornerNum Then lngCount += 1
            End If
            a = Maths.Geometry.Distance(DtPtT, DtPtTR)
            ' DtPtMain holds the next corner, so the right tangent distance is compared
            ' with the distance to corner lngNum+1.
            b = Maths.Geometry.Distance(DtPtT, DtPtMain) + 0.001
            If a > b And Radius > 0.01 Then
                lngCornerNum = Corner.Count
                GetShorterRightPt(lngNum, i)
                If Corner.Count < lngCornerNum Then lngCount += 1
            End If
            lngNum += 1
        Loop
        ' Each recursive call starts again from corner 1 with freshly computed arcs.
        If lngCount > 0 And lngCount < 100 Then GetRecurionCurve()
    End Sub
    ''' <summary>
    ''' Builds a sharp-cornered profile from a polyline. Each vertex is cloned and given radius 0,
    ''' and the result has one corner per vertex.
    ''' </summary>
    Public Shared Function GetPointsFormPLine( _
            ByVal PL As Entity.Pline) As PreStress
        If PL Is Nothing Then Return Nothing
        Dim Presutress1 As New PreStress
        Dim i As Integer
        Dim CornerPt1 As Shape.CornerPt
        For i = 0 To PL.PtNum - 1
            CornerPt1 = New Shape.CornerPt
            CornerPt1.Pt = CType(PL.Pts.Item(i).Pt.Clone, Double())
            CornerPt1.Radius = 0
            Presutress1.Corner.Add(CornerPt1)
        Next
        Return Presutress1
    End Function

    ''' <summary>
    ''' Replaces corners Nm-1 and Nm with one corner. That corner sits where the segment ending at
    ''' Nm-1 meets the segment starting at Nm, so the short segment between them disappears. For
    ''' example, with 6 corners and Nm=3 the new list is 0, 1, X, 4, 5. The merged corner takes the
    ''' radius of corner Nm. Corner is replaced by a new list.
    ''' </summary>
    Public Sub GetShorterLeftPt( _
                         ByVal Nm As Integer, _
                         ByVal Break As Boolean)
        Dim dblPt() As Double
        Dim i As Integer
        Dim Curve1 As New Curve
        Dim CornerPt1 As Shape.CornerPt
        ' No segment comes before corner Nm-1 when Nm is below 2, so nothing can be intersected
        ' and the list is left as it is.
        If Nm < 2 Then
            Break = True
            Exit Sub
        End If
        dblPt = GetCrossPt(Nm - 1, Me)
        For i = 0 To Corner.Count - 1
            If i < Nm - 1 Then
                CornerPt1 = New Shape.CornerPt
                CornerPt1.Pt = CType(Corner.Item(i).Pt.Clone, Double())
                CornerPt1.Radius = Corner.Item(i).Radius
                Curve1.Corner.Add(CornerPt1)
            ElseIf i = Nm - 1 Then
                CornerPt1 = New Shape.CornerPt
                CornerPt1.Pt = CType(dblPt.Clone, Double())
                CornerPt1.Radius = Corner.Item(Nm).Radius
                Curve1.Corner.Add(CornerPt1)
            ElseIf i > Nm Then
                CornerPt1 = New Shape.CornerPt
                CornerPt1.Pt = CType(Corner.Item(i).Pt.Clone, Double())
                CornerPt1.Radius = Corner.Item(i).Radius
                ' At this point Curve1 holds exactly i-1 corners, so inserting at i-1 appends.
                Curve1.Corner.Insert(i - 1, CornerPt1)
            End If
        Next
        Corner = Curve1.Corner
    End Sub
    ''' <summary>
    ''' Replaces corners Nm and Nm+1 with the intersection of segment Nm-1→Nm and segment Nm+1→Nm+2.
    ''' The merged corner keeps corner Nm's radius. For example, with 6 corners and Nm=2 the result
    ''' is 0, 1, X, 4, 5.
    ''' </summary>
    Public Sub GetShorterRightPt( _
                         ByVal Nm As Integer, _
                         ByVal Break As Boolean)
        Dim dblPt() As Double
        Dim i As Integer
        Dim Curve1 As New Curve
        Dim CornerPt1 As Shape.CornerPt
        ' At least two corners must follow Nm, or GetCrossPt would have no segment after the
        ' removed one.
        If Nm >= Corner.Count - 2 Then
            Break = True
            Exit Sub
        End If
        dblPt = GetCrossPt(Nm, Me)
        For i = 0 To Corner.Count - 1
            If i < Nm Then
                CornerPt1 = New Shape.CornerPt
                CornerPt1.Pt = CType(Corner.Item(i).Pt.Clone, Double())
                CornerPt1.Radius = Corner.Item(i).Radius
                Curve1.Corner.Add(CornerPt1)
            ElseIf i = Nm Then
                CornerPt1 = New Shape.CornerPt
                CornerPt1.Pt = CType(dblPt.Clone, Double())
                CornerPt1.Radius = Corner.Item(Nm).Radius
                Curve1.Corner.Add(CornerPt1)
            ElseIf i > Nm + 1 Then
                CornerPt1 = New Shape.CornerPt
                CornerPt1.Pt = CType(Corner.Item(i).Pt.Clone, Double())
                CornerPt1.Radius = Corner.Item(i).Radius
                Curve1.Corner.Insert(i - 1, CornerPt1)
            End If
        Next
        Corner = Curve1.Corner
    End Sub

    ''' <summary>
    ''' Returns where the segment Num-1→Num meets the segment after the next one, Num+1→Num+2. The
    ''' segment Num→Num+1 between them is skipped. If Num is the last corner, its own point is
    ''' returned, uncloned.
    ''' </summary>
    Private Function GetCrossPt(ByVal Num As Integer, ByVal Crv As Curve) As Double()
        Dim Line1 As New Entity.Line
        Dim Line2 As New Entity.Line
        Line1.Pt1 = CType(Crv.Corner.Item(Num - 1).Pt.Clone, Double())
        Line1.Pt2 = CType(Crv.Corner.Item(Num).Pt.Clone, Double())
        If Crv.Corner.Count <= Num + 1 Then Return Crv.Corner.Item(Num).Pt
        ' With only one corner after Num, the second line is taken as Num→Num+1. It then shares
        ' corner Num with the first line.
        If Crv.Corner.Count = Num + 2 Then
            Line2.Pt1 = CType(Crv.Corner.Item(Num).Pt.Clone, Double())
            Line2.Pt2 = CType(Crv.Corner.Item(Num + 1).Pt.Clone, Double())
        Else
            Line2.Pt1 = CType(Crv.Corner.Item(Num + 1).Pt.Clone, Double())
            Line2.Pt2 = CType(Crv.Corner.Item(Num + 2).Pt.Clone, Double())
        End If

        ' Both lines are lengthened with Extend before intersecting, so that segments which meet
        ' only beyond their ends still produce a point.
        Line1 = Line1.Extend(1000, 1000)
        Line2 = Line2.Extend(1000, 1000)
        Dim dblPt() As Double
        dblPt = Entity.Cross.GetIntersection(Line1, Line2)
        Return dblPt
    End Function

    ''' <summary>
    ''' Builds a polyline whose Y at each X is the sum of both polylines' Y values. The X values
    ''' sampled are the vertex X values of both lines that fall within the X span between YPline's
    ''' Pt1 and Pt2. For example, a base Y of 10 and an offset Y of -2 at x=5 give the point (5, 8).
    ''' The BaseLine parameter hides the property of the same name.
    ''' </summary>
    Public Function GetYdirOffsetPLine(ByVal BaseLine As Entity.Pline, _
                    ByVal YPline As Entity.Pline) As Entity.Pline
        If BaseLine Is Nothing Or YPline Is Nothing Then Return Nothing
        Dim Pline1 As New Entity.Pline
        Dim lngNum As Integer
        Dim dblPt() As Double
        ' Sized for every vertex of both lines plus one, so the collection loops below cannot
        ' overrun the array.
        ReDim dblPt(BaseLine.PtNum + YPline.PtNum)
        Dim dblMin As Double
        Dim dblMax As Double
        Dim lngCount As Integer
        Dim PointEntity As Entity.Point
        dblMin = System.Math.Min(YPline.Pt1(0), YPline.Pt2(0))
        dblMax = System.Math.Max(YPline.Pt1(0), YPline.Pt2(0))
        For lngNum = 0 To BaseLine.PtNum - 1
            If BaseLine.Pts.Item(lngNum).Pt(0) >= dblMin And BaseLine.Pts.Item(lngNum).Pt(0) <= dblMax Then
                dblPt(lngCount) = BaseLine.Pts.Item(lngNum).Pt(0)
                lngCount += 1
            End If
        Next
        For lngNum = 0 To YPline.PtNum - 1
            If YPline.Pts.Item(lngNum).Pt(0) >= dblMin And YPline.Pts.Item(lngNum).Pt(0) <= dblMax Then
                dblPt(lngCount) = YPline.Pts.Item(lngNum).Pt(0)
                lngCount += 1
            End If
        Next
        ReDim Preserve dblPt(lngCount - 1)
        ' X values within 0.001 of each other are treated as one. MintoMax is called on the array
        ' without reassigning it.
        dblPt = Maths.Array.RejectSame(dblPt, 0.001)
        Maths.Array.MintoMax(dblPt)
        For lngNum = 0 To UBound(dblPt)
            PointEntity = New Entity.Point
            PointEntity.Pt(0) = dblPt(lngNum)
            PointEntity.Pt(1) = BaseLine.GetMidYFromX(dblPt(lngNum)) + YPline.GetMidYFromX(dblPt(lngNum))
            Pline1.Pts.Add(PointEntity)
        Next
        Return Pline1
    End Function

    ''' <summary>
    ''' Returns a copy with coincident corners removed. A corner is dropped when it lies within
    ''' 0.0001 of the corner before it in the original list. Fewer than two corners give Nothing.
    ''' The kept CornerPt objects are shared with this instance, not cloned.
    ''' </summary>
    Public Function Clears() As PreStress
        If Corner.Count < 2 Then Return Nothing
        Dim Presutress As New PreStress
        Dim i As Integer
        Dim dblLenght As Double
        Presutress.Corner.Add(Corner.Item(0))
        For i = 1 To Corner.Count - 1
            dblLenght = Maths.Geometry.Distance(Corner.Item(i - 1).Pt, Corner.Item(i).Pt)
            If dblLenght > 0.0001 Then
                Presutress.Corner.Add(Corner.Item(i))
            End If
        Next
        Presutress.Closed = Closed
        Presutress.Hollow = Hollow
        Presutress.BaseLine = BaseLine
        Return Presutress
    End Function

End Class
