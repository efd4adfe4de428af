Imports Entity
Imports Maths
Imports FormSet

''' <summary>
''' A field-only holder with no behaviour; none of its arrays is allocated here, so callers must
''' size them before use.
''' </summary>
Public Class DataCenterTypeA
    Public JdNum As Integer
    Public JDPt() As Point
    Public LsI() As Double
    Public LsJ() As Double
    Public Ri() As Double
    Public StartR() As Double
    Public EndR() As Double
End Class


''' <summary>
''' Another field-only holder; its arrays start as Nothing, and EndK is kept as text rather than
''' as numbers.
''' </summary>
Public Class DataCenterTypeB
    Public StartPt() As Double
    Public StartAngle As Double
    Public CurveNum As Integer
    Public Ri() As Double
    Public Rj() As Double
    Public Length() As Double
    Public EndK() As String
    Public TurnLeft() As Boolean
End Class
