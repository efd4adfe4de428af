''' <summary>
''' Turns beam geometry inside one drawn range into drawing entities. GetRangeTrimLine must run
''' first: it sets the left and right cut lines and HTrim from StartX, EndX, Edge and DwgPRange.
''' Each line or polyline then takes the same path: GetHTrim cuts it at HTrim,
''' Entity.GetTrim.Trim cuts it between the left and right cut lines, Exchange rotates it into
''' plane coordinates, and ChangeCoordinates applies SystemInfo.ScaleK about SystemInfo.BasePt.
''' Layer is assigned last. Any step that yields Nothing drops the item without error.
''' </summary>
Public Class DrawingRangeP
    Inherits DrawingRangeV

    Public Exchange As PlaneExchange                '左右梁，顶，底之间的坐标转换
    Public HTrim As Entity.Pline                    '顶的梁左右梁的媒介水平方向切边线
    Public Edge As PlaneSide
    ''' <summary>
    ''' Only the value 全绘 leaves HTrim unset in GetRangeTrimLine. Every other value cuts
    ''' geometry at the edge's centre line.
    ''' </summary>
    Public DwgPRange As DrawingPlanePart
    Public LimitedStartX As Object                  '开始
    Public LimitedEndX As Object                    '结束
    Public Property TrimLeft As Boolean             '判断是否是从左水平切边否则从右边水平切边
    ''' <summary>
    ''' 获取范围内顶图切梁的侧生投影 
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub GetRangeTrimLine()
        ' A start within 0.01 of the beam start snaps to 0 and clears the left cut, so the
        ' range runs from the beam end. Example: StartX = 0.005 becomes 0 with LeftTrim =
        ' Nothing.
        If StartX < 0.01 Then
            StartX = 0
            LeftTrim = Nothing
        Else
            LeftTrim = Edge.GetCrossLineAlignGrid(StartX, -1)
        End If

        ' An end within 0.01 of SumL, or past it, is clamped to SumL and the right cut is
        ' cleared. Example: SumL = 8.0 and EndX = 7.995 gives -0.005 > -0.01, so EndX becomes
        ' 8.0.
        If EndX - Edge.Datas.SizeData.SumL > -0.01 Then
            EndX = Edge.Datas.SizeData.SumL
            RightTrim = Nothing
        Else
            RightTrim = Edge.GetCrossLineAlignGrid(EndX, -1)
        End If

        ' Cleared on every call so that a centre-line cut from an earlier range does not carry
        ' over into a full drawing.
        HTrim = Nothing

        '获取用于顶图截断另外一侧顶图的水平切边
        If DwgPRange = DrawingPlanePart.全绘 Then Return

        HTrim = Edge.CenterLine
    End Sub

    ''' <summary>
    ''' 获取范围内根据主筋长度的投影轴线
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub GetBarTrimLine()
        ' Widens the range by the A extension lengths and clamps it to 0.0001 through SumL -
        ' 0.0001, so the cut position stays strictly inside the beam. Example: StartX = 0.3
        ' and LeftExtendLengthA = 0.5 give Max(0.0001, -0.2) = 0.0001.
        Dim mStartX As Double = Math.Max(0.0001, StartX - LeftExtendLengthA)
        Dim mEndX As Double = Math.Min(Beam.SizeData.SumL - 0.0001, EndX + RightExtendLengthA)
        LeftTrimA = Edge.GetCrossLineAlignGrid(mStartX, 0)
        RightTrimA = Edge.GetCrossLineAlignGrid(mEndX, 0)

        ' The same widening and clamping, repeated with the B extension lengths to give the
        ' second pair of bar cut lines.
        mStartX = Math.Max(0.0001, StartX - LeftExtendLengthB)
        mEndX = Math.Min(Beam.SizeData.SumL - 0.0001, EndX + RightExtendLengthB)
        LeftTrimB = Edge.GetCrossLineAlignGrid(mStartX, 0)
        RightTrimB = Edge.GetCrossLineAlignGrid(mEndX, 0)

    End Sub

    ''' <summary>
    ''' The order is fixed: centre-line cut, then end cuts, then rotation, then scaling, because
    ''' the cut lines are in beam coordinates. This overload passes LeftTrim and RightTrim
    ''' through unchanged. AddLines supplies their defaults.
    ''' </summary>
    Public Overrides Sub AddList(ByVal List As Entity.List, ByVal Line As Entity.Line, ByVal Layer As String, ByVal LeftTrim As Entity.Pline, ByVal RightTrim As Entity.Pline)
        If Line Is Nothing Then Return
        Dim mLine = GetHTrim(Line)
        If mLine Is Nothing Then Return

        mLine = Entity.GetTrim.Trim(mLine, LeftTrim, RightTrim)
        If mLine Is Nothing Then Return
        ' Rotation into the plane frame happens before the drawing scale and base point are
        ' applied.
        Dim I = Exchange.CoodinatesExchange(mLine)
        I = Entity.Line.ChangeCoordinates(I, SystemInfo.ScaleK, SystemInfo.BasePt)
        I.Layer = Layer
        List.Lines.Add(I)

    End Sub
    Public Sub AddLines(ByVal List As Entity.List, _
                      ByVal Lines As Entity.Line(), _
                         ByVal Layer As String, _
                         ByVal LeftTrim As Entity.Pline, _
                         ByVal RightTrim As Entity.Pline)
        ' A missing cut line falls back to the edge's start or end Z side, passed through
        ' Extend(100, 100).
        If LeftTrim Is Nothing Then LeftTrim = Edge.StartEndSide.StartZSide.Extend(100, 100)
        If RightTrim Is Nothing Then RightTrim = Edge.StartEndSide.EndZSide.Extend(100, 100)
        ' A Nothing array adds nothing.
        If Lines Is Nothing = False Then
            For I As Integer = 0 To UBound(Lines)
                AddList(List, Lines(I), Layer, LeftTrim, RightTrim)
            Next
        End If
    End Sub
    Public Sub AddPLines(ByVal List As Entity.List, _
                           ByVal pLines As Entity.Pline(), _
                              ByVal Layer As String, _
                              ByVal LeftTrim As Entity.Pline, _
                              ByVal RightTrim As Entity.Pline)

        ' A Nothing array adds nothing, and no default cut lines are built.
        If pLines Is Nothing Then Return

        If LeftTrim Is Nothing Then LeftTrim = Edge.StartEndSide.StartZSide.Extend(100, 100)
        If RightTrim Is Nothing Then RightTrim = Edge.StartEndSide.EndZSide.Extend(100, 100)

        For I As Integer = 0 To UBound(pLines)
            AddList(List, pLines(I), Layer, LeftTrim, RightTrim)
        Next

    End Sub '增加曲线

    ''' <summary>
    ''' When HTrim is set, TrimLeft decides which of the two trim calls keeps the line. When
    ''' HTrim is Nothing, the line is returned unchanged. Callers skip a Nothing result.
    ''' </summary>
    Public Function GetHTrim(ByVal Line As Entity.Line) As Entity.Line
        If HTrim Is Nothing = False Then
            If TrimLeft Then
                Return Entity.GetTrim.TrimLeft(Line, HTrim, False)
            Else
                Return Entity.GetTrim.TrimRight(Line, HTrim, False)
            End If
        Else
            Return Line
        End If
    End Function


    ''' <summary>
    ''' Unlike the line overload, this one fills in missing cut lines itself, so direct callers
    ''' may pass Nothing.
    ''' </summary>
    Public Overrides Sub AddList(ByVal List As Entity.List, ByVal PLine As Entity.Pline, ByVal Layer As String, ByVal LeftTrim As Entity.Pline, ByVal RightTrim As Entity.Pline)
        If PLine Is Nothing Then Return
        If LeftTrim Is Nothing Then LeftTrim = Edge.StartEndSide.StartZSide.Extend(100, 100)
        If RightTrim Is Nothing Then RightTrim = Edge.StartEndSide.EndZSide.Extend(100, 100)
        Dim mPline = GetHTrim(PLine)
        If mPline Is Nothing Then Return
        mPline = Entity.GetTrim.Trim(mPline, LeftTrim, RightTrim)
        If mPline Is Nothing Then Return
        Dim pl = Exchange.CoodinatesExchange(mPline)
        pl = Entity.Pline.ChangeCoordinates(pl, SystemInfo.ScaleK, SystemInfo.BasePt)
        ' This overrides the layer that CoodinatesExchange copied from the source polyline.
        pl.Layer = Layer
        List.PLines.Add(pl)
    End Sub

    ''' <summary>
    ''' The polyline twin of the line GetHTrim, with the same TrimLeft choice and the same
    ''' unchanged pass-through when HTrim is Nothing.
    ''' </summary>
    Public Function GetHTrim(ByVal PLine As Entity.Pline) As Entity.Pline
        If HTrim Is Nothing = False Then
            If TrimLeft Then
                Return Entity.GetTrim.TrimLeft(PLine, HTrim, False)
            Else
                Return Entity.GetTrim.TrimRight(PLine, HTrim, False)
            End If
        Else
            Return PLine
        End If
    End Function '获取水平轴线
End Class
