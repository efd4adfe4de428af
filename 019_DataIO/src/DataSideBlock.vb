''' <summary>
''' Holds one side wall's sizes and outlines it over a sloped top line. SideBlock creates one
''' instance per side and sets LeftSide to pick the direction in which the widths are laid out.
''' </summary>
Public Class DataSideBlock
    Public LengthX As Double
    Public Height As Double
    Public WidthTop As Double
    Public WidthBottom As Double
    Public SideZ As Double
    Public SideDZ As Double
    Public CornerChamferDY As Double         ' 侧面角点倒角沿Y方向长度及Z方向长度
    Public CornerChamferDZ As Double
    Public LeftSide As Boolean
    '--------------------------------------------------
    '          WB
    '          /\W
    '          ||
    '          /\-WT
    '  t       /    \     t2
    '          \    /
    '      d    \__/
    'SideZ  d  t   t2
    '        o
    ' O-----------------> X   /\y
    'SideZ=SideZ+d
    '          H
    '--------------------------------------------------
    Public Function GetTopSideBlockLine(ByVal TopLine As Entity.Line) As Entity.Pline
#If Not c1 Then
        Dim Pt As Entity.Point
        Dim Y1 As Double
        GetTopSideBlockLine = Nothing
        ' A height under 0.001 counts as no wall and returns Nothing, so callers must handle a
        ' missing outline.
        If Height < 0.001 Then
            Return Nothing
        End If
        GetTopSideBlockLine = Nothing
        ' Y1 is the top line's height at SideZ. Both top corners sit Height above it, so the wall
        ' top stays level even on a sloped line.
        Y1 = GetY(TopLine, SideZ)
        GetTopSideBlockLine = New Entity.Pline
        Pt = New Entity.Point
        If LeftSide Then
            ' For example, SideZ 1, SideDZ 0.1, Height 0.5, WidthTop 0.3 and WidthBottom 0.5 on a
            ' line from (0,0) to (10,-0.2) give (1,-0.02), (1.1,0.48), (1.4,0.48) and
            ' (1.6,-0.032).
            Pt.Pt(0) = SideZ : Pt.Pt(1) = Y1
            GetTopSideBlockLine.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = SideZ + SideDZ : Pt.Pt(1) = Y1 + Height
            GetTopSideBlockLine.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = SideZ + SideDZ + WidthTop : Pt.Pt(1) = Y1 + Height
            GetTopSideBlockLine.Pts.Add(Pt)
            Pt = New Entity.Point
            ' The outer foot takes its height from the line at its own X, so it lands on the slope
            ' rather than at Y1.
            Pt.Pt(0) = SideZ + SideDZ + WidthBottom : Pt.Pt(1) = GetY(TopLine, Pt.Pt(0))
            GetTopSideBlockLine.Pts.Add(Pt)
        Else
            ' Lays the widths toward lower X from SideZ+SideDZ and finishes at the SideZ anchor,
            ' so the outline runs from the sloped foot over the top to the anchor.
            Pt.Pt(0) = SideZ + SideDZ - WidthBottom : Pt.Pt(1) = GetY(TopLine, Pt.Pt(0))
            GetTopSideBlockLine.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = SideZ + SideDZ - WidthTop : Pt.Pt(1) = Y1 + Height
            GetTopSideBlockLine.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = SideZ + SideDZ : Pt.Pt(1) = Y1 + Height
            GetTopSideBlockLine.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt(0) = SideZ : Pt.Pt(1) = Y1
            GetTopSideBlockLine.Pts.Add(Pt)
        End If
#End If
    End Function
    ''' <summary>
    ''' Interpolates linearly through Pt1 along TopLine, also beyond its end points, and a
    ''' horizontal line returns Pt1's Y directly. For example, Pt1 (0,0), Pt2 (10,-0.2) and x 1.6
    ''' give -0.032.
    ''' </summary>
    Private Function GetY(ByVal TopLine As Entity.Line, ByVal x As Double) As Double
#If Not c1 Then
        GetY = Nothing
        If TopLine.Pt2(1) - TopLine.Pt1(1) = 0 Then
            GetY = TopLine.Pt1(1)
        Else
            GetY = TopLine.Pt1(1) + (x - TopLine.Pt1(0)) * (TopLine.Pt2(1) - TopLine.Pt1(1)) / (TopLine.Pt2(0) - TopLine.Pt1(0))
        End If
#End If
    End Function
End Class
