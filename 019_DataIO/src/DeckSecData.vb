''' <summary>
''' One deck (top or bottom slab) section: Axis and xSTR place it, X0 is its absolute position
''' (GetAbsolutX), H the thickness, R and Hy the fillet radius and camber. sDX and sDY hold the
''' chamfer sizes as text "side,mid"; GetDX_DY splits them into SideDX/MidDX and SideDY/MidDY.
''' A structure: callers copy it out of the list, change it and store it back.
''' </summary>
Public Structure DeckSecData
    Public Axis As String
    Public xSTR As String
    Public X0 As Double
    Public H As Double
    Public sDX As String
    Public sDY As String
    Public R As Double
    Public Hy As Double
    Public SideDX As Double
    Public SideDY As Double
    Public MidDX As Double
    Public MidDY As Double

    Public Sub GetDX_DY()
        GetSideMid(sDX, SideDX, MidDX)
        GetSideMid(sDY, SideDY, MidDY)
    End Sub

    ''' <summary>
    ''' "0.3,0.2" gives side 0.3 and mid 0.2; a single value serves both.
    ''' </summary>
    Private Shared Sub GetSideMid(ByVal Text As String, ByRef Side As Double, ByRef Mid As Double)
        Side = 0 : Mid = 0
        If Text Is Nothing OrElse Text.Trim = "" Then Exit Sub
        Dim Values() As String = Text.Split(","c)
        Side = Val(Values(0))
        Mid = Side
        If Values.Length > 1 Then Mid = Val(Values(1))
    End Sub
End Structure

''' <summary>
''' Bottom curve of one span: A1..A4 the lengths of its parts, H1..H3 the beam heights at the
''' support, the quarter point and mid-span, CurveType the curve kind.
''' </summary>
Public Class BeamLowCurve
    Public A1 As Double
    Public A2 As Double
    Public A3 As Double
    Public A4 As Double
    Public H1 As Double
    Public H2 As Double
    Public H3 As Double
    Public CurveType As Single
End Class
