Public Structure SlicePoint
    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public.
    ''' </summary>
    Dim Pt1 As Entity.Point
    Dim Pt2 As Entity.Point
    Dim Pt3 As Entity.Point
    Dim SolidID As Integer
End Structure
Public Structure SolidData
    Dim Negative As Boolean
    ''' <summary>
    ''' These arrays are Nothing until assigned, and copying a SolidData shares the same arrays.
    ''' </summary>
    Dim SectionPointsI() As Entity.Point
    Dim SectionPointsJ() As Entity.Point
    Dim BoundaryPointsI() As Entity.Point
    Dim BoundaryPointsJ() As Entity.Point
End Structure
