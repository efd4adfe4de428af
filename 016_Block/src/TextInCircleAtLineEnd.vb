Public Class TextInCircleAtLineEnd
    Inherits Entity.TextInCircle
    ''' <summary>
    ''' Each of the three points may be Nothing and is then skipped, so the leader ends up with one
    ''' or two segments, or too few points to draw anything.
    ''' </summary>
    Dim Pt0() As Double
    Dim Pt1() As Double
    Dim Pt2() As Double
    Public Sub New(ByVal Pt0() As Double, ByVal Pt1() As Double, ByVal Pt2() As Double)
        Me.Pt0 = Pt0
        Me.Pt1 = Pt1
        Me.Pt2 = Pt2
    End Sub
    ''' <summary>
    ''' Builds the leader from the non-null points in their order, Pt0 first. Each vertex gets a
    ''' cloned array, so moving the last vertex later never changes the stored Pt fields.
    ''' </summary>
    Private Function GetPline() As Entity.Pline
        Dim Pline As New Entity.Pline
        Dim Pt As Entity.Point
        If Pt0 IsNot Nothing Then
            Pt = New Entity.Point
            Pt.Pt = Pt0.Clone
            Pline.Pts.Add(Pt)
        End If
        If Pt1 IsNot Nothing Then
            Pt = New Entity.Point
            Pt.Pt = Pt1.Clone
            Pline.Pts.Add(Pt)
        End If

        If Pt2 IsNot Nothing Then
            Pt = New Entity.Point
            Pt.Pt = Pt2.Clone
            Pline.Pts.Add(Pt)
        End If

        Return Pline
    End Function
    Public Property HorizontalText As Boolean
    Public Sub GetList(ByVal List As Entity.List, Optional ByVal AddLine As Boolean = True)
        Dim Line As New Entity.Line
        Dim Pline As Entity.Pline = GetPline()
        ' A circle needs a final segment to sit on, so with fewer than two points nothing at all
        ' is added to the list.
        If Pline.Pts.Count < 2 Then Exit Sub

        Line.Pt1 = Pline.Pts(Pline.Pts.Count - 2).Pt.Clone
        Line.Pt2 = Pline.Pts(Pline.Pts.Count - 1).Pt.Clone
        ' The circle is centred on the leader's last point, and that vertex is pulled back toward
        ' the previous one by Radius so the line stops at the circle's edge. For example, a
        ' segment (0,0)→(10,0) with Radius 2 ends at (8,0).
        Center = Line.Pt2.Clone
        Dim Pt As New Entity.Point
        Pt.Pt = Maths.Geometry.PointAtLine(Me.Radius, Line.Pt2, Line.Pt1)
        Pline.Pts(Pline.Pts.Count - 1) = Pt

        ' The base entity is built only after Center has been set to the line's end.
        MyBase.GetEntity()
        If HorizontalText Then
            Me.Text.Angle = 0
        Else
            ' 2·Atan(1) is π/2, so the text runs perpendicular to the last segment; a segment
            ' pointing along +X gives −π/2.
            Angle = Line.Angle - 2 * Math.Atan(1)
        End If
        ' With AddLine False, only the circle and its text are added.
        If AddLine Then
            Pline.Layer = "HJB-0003-标注"
            List.PLines.Add(Pline)
        End If
        List.Circles.Add(Me.Circle)
        List.Texts.Add(Me.Text)
    End Sub

End Class
