Imports Entity

Public Class BeamTopLine

    ''' <summary>
    ''' Returns Nothing when Size is Nothing; otherwise appends the left-end points and then the
    ''' right-end points, so the polyline runs from x = 0 to x = SumL along the beam top at y = 0,
    ''' with any rabbet notch stepping down into negative y.
    ''' </summary>
    Public Shared Function GetTopLine(Size As DataIO.BeamSize) As Pline

        If Size Is Nothing Then Return Nothing
        Dim LeftPts = GetLeftPts(Size), RightPts = GetRightPts(Size)
        Dim TopLine As New Pline
        For i = 0 To LeftPts.Count - 1
            TopLine.Pts.Add(LeftPts(i))
        Next
        For i = 0 To RightPts.Count - 1
            TopLine.Pts.Add(RightPts(i))
        Next

        Return TopLine
    End Function

    Public Shared Function GetLeftPts(Size As DataIO.BeamSize) As List(Of Entity.Point)
        ' Each array has indexes 0 to 2, and index 2 is never set, so every point built here keeps
        ' a third coordinate of 0.
        Dim LeftRabbet(2) As Double, LeftOutline(2) As Double, OutlineLeftStartPt(2) As Double, LeftTopPt(2) As Double
        Dim TempPt As Entity.Point, LeftPts As New List(Of Entity.Point)

        With Size
            ' A rabbet is drawn only when both its width and depth exceed 0.001; a near-zero value
            ' in either one gives a square end.
            If .LeftRabbetX > 0.001 And .LeftRabbetY > 0.001 Then
                ' The notch runs down from the top, so points are ordered bottom-left, then inner
                ' corner, then back up to the top: X = 0.5 and Y = 0.3 give (0, -0.3), (0.5,
                ' -0.3), (0.5, 0).
                LeftRabbet(0) = 0 : LeftRabbet(1) = -.LeftSideHeight
                LeftOutline(0) = 0 : LeftOutline(1) = -Math.Abs(.LeftRabbetY)
                OutlineLeftStartPt(0) = .LeftRabbetX : OutlineLeftStartPt(1) = -Math.Abs(.LeftRabbetY)
                LeftTopPt(0) = .LeftRabbetX : LeftTopPt(1) = 0
                ' Clone gives each point its own coordinate array instead of sharing the local
                ' one.
                TempPt = New Entity.Point : TempPt.Pt = DirectCast(LeftOutline.Clone(), Double())
                LeftPts.Add(TempPt)
                TempPt = New Entity.Point : TempPt.Pt = DirectCast(OutlineLeftStartPt.Clone(), Double())
                LeftPts.Add(TempPt)
                TempPt = New Entity.Point : TempPt.Pt = DirectCast(LeftTopPt.Clone(), Double())
                LeftPts.Add(TempPt)
            Else
                TempPt = New Entity.Point
                TempPt.Pt(0) = 0 : TempPt.Pt(1) = 0
                LeftPts.Add(TempPt)
            End If
        End With

        Return LeftPts
    End Function

    ''' <summary>
    ''' Mirrors GetLeftPts about x = SumL but emits the points in reverse order (top first, then
    ''' down), so that joined after the left points the outline keeps moving toward increasing x.
    ''' </summary>
    Public Shared Function GetRightPts(Size As DataIO.BeamSize) As List(Of Entity.Point)
        Dim RightRabbet(2) As Double, RightOutline(2) As Double, OutlineRightStartPt(2) As Double, RightTopPt(2) As Double
        Dim TempPt As Entity.Point, RightPts As New List(Of Entity.Point)
        With Size
            If .RightRabbetX > 0.001 And .RightRabbetY > 0.001 Then
                RightRabbet(0) = .SumL : RightRabbet(1) = -.RightSideHeight
                RightOutline(0) = .SumL : RightOutline(1) = -Math.Abs(.RightRabbetY)
                OutlineRightStartPt(0) = .SumL - .RightRabbetX : OutlineRightStartPt(1) = -Math.Abs(.RightRabbetY)
                ' SumL = 30, X = 0.5 and Y = 0.3 give (29.5, 0), (29.5, -0.3), (30, -0.3).
                RightTopPt(0) = .SumL - .RightRabbetX : RightTopPt(1) = 0
                TempPt = New Entity.Point : TempPt.Pt = DirectCast(RightTopPt.Clone(), Double())
                RightPts.Add(TempPt)
                TempPt = New Entity.Point : TempPt.Pt = DirectCast(OutlineRightStartPt.Clone(), Double())
                RightPts.Add(TempPt)
                TempPt = New Entity.Point : TempPt.Pt = DirectCast(RightOutline.Clone(), Double())
                RightPts.Add(TempPt)
            Else
                TempPt = New Entity.Point
                TempPt.Pt(0) = .SumL : TempPt.Pt(1) = 0
                RightPts.Add(TempPt)
            End If
        End With

        Return RightPts
    End Function

End Class
