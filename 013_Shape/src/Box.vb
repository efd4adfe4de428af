Imports Entity
''' <summary>
''' An axis-aligned box centered on InsertPt. Each outline method returns a closed five-entry
''' polyline in one projection plane.
''' </summary>
Public Class Box
    ''' <summary>
    ''' xWidth runs along X, yLength along Y and zHeight along Z. Each outline offsets InsertPt by
    ''' half of two of these sizes.
    ''' </summary>
    Public xWidth As Double
    Public yLength As Double
    Public zHeight As Double
    Public Sub New()

    End Sub
    ''' <summary>
    ''' InsertPt must hold three values before any outline method is called, since indices 0 to 2
    ''' are read.
    ''' </summary>
    Public Property InsertPt() As Double()

    ''' <summary>
    ''' This is the product of the three sizes, with no absolute value taken. For example, 2×3×4
    ''' gives 24, and a single negative size gives a negative result.
    ''' </summary>
    Public Function GetValume() As Double
        Dim Valume As Double = xWidth * yLength * zHeight
        Return Valume
    End Function

    ''' <summary>
    ''' This is the X–Z projection, drawn bottom-left, bottom-right, top-right, top-left. For
    ''' example, InsertPt (10,0,5) with width 4 and height 2 gives (8,4), (12,4), (12,6), (8,6).
    ''' </summary>
    Public Function GetFrontPLine() As Pline
        Dim Rtv As New Pline
        Dim Pt As Point
        Dim X, Y As Double
        X = InsertPt(0)
        Y = InsertPt(2)
        Pt = New Point
        Pt.Pt(0) = X - xWidth / 2
        Pt.Pt(1) = Y - zHeight / 2
        Rtv.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = X + xWidth / 2
        Pt.Pt(1) = Y - zHeight / 2
        Rtv.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = X + xWidth / 2
        Pt.Pt(1) = Y + zHeight / 2
        Rtv.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = X - xWidth / 2
        Pt.Pt(1) = Y + zHeight / 2
        Rtv.Pts.Add(Pt)
        ' Closes the outline by adding the same first Point object again, so both entries share
        ' one object.
        Rtv.Pts.Add(Rtv.Pts.Item(0))
        Return Rtv
    End Function
    ''' <summary>
    ''' This is the Y–Z projection, with horizontal values taken from InsertPt(1).
    ''' </summary>
    Public Function GetLateralPLine() As Pline
        Dim Rtv As New Pline
        Dim Pt As Point
        Dim X, Y As Double
        X = InsertPt(1)
        Y = InsertPt(2)
        Pt = New Point
        Pt.Pt(0) = X - yLength / 2
        Pt.Pt(1) = Y - zHeight / 2
        Rtv.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = X + yLength / 2
        Pt.Pt(1) = Y - zHeight / 2
        Rtv.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = X + yLength / 2
        Pt.Pt(1) = Y + zHeight / 2
        Rtv.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = X - yLength / 2
        Pt.Pt(1) = Y + zHeight / 2
        Rtv.Pts.Add(Pt)
        Rtv.Pts.Add(Rtv.Pts.Item(0))
        Return Rtv
    End Function
    ''' <summary>
    ''' This is the X–Y plan, with the vertical values taken from InsertPt(1).
    ''' </summary>
    Public Function GetPlanePLine() As Pline
        Dim Rtv As New Pline
        Dim Pt As Point
        Dim X, Y As Double
        X = InsertPt(0)
        Y = InsertPt(1)
        Pt = New Point
        Pt.Pt(0) = X - xWidth / 2
        Pt.Pt(1) = Y - yLength / 2
        Rtv.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = X + xWidth / 2
        Pt.Pt(1) = Y - yLength / 2
        Rtv.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = X + xWidth / 2
        Pt.Pt(1) = Y + yLength / 2
        Rtv.Pts.Add(Pt)
        Pt = New Point
        Pt.Pt(0) = X - xWidth / 2
        Pt.Pt(1) = Y + yLength / 2
        Rtv.Pts.Add(Pt)
        Rtv.Pts.Add(Rtv.Pts.Item(0))
        Return Rtv
    End Function
End Class
