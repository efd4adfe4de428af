''' <summary>
''' A corner record. The constructor sizes every point array to three elements, so none of them is
''' Nothing after construction.
''' </summary>
Public Class CornerPt
    Public Pt() As Double
    Public DX As Double
    Public DY As Double
    Public Radius As Double
    Public LeftTanPt() As Double
    Public RightTanPt() As Double
    Public ArcMidPt() As Double
    Public Center() As Double
    Public Sub New()
        ReDim Pt(2)
        ReDim LeftTanPt(2)
        ReDim RightTanPt(2)
        ReDim ArcMidPt(2)
        ReDim Center(2)
    End Sub
End Class
