''' <summary>
''' Web tendons of a constant-height beam template (PreModelA.DataWeb): material and anchors,
''' the vertical row count Nv with its Ya/Yb/Yc heights, the lateral pairs Za0/Zb0 (outer webs)
''' and Za1/Zb1 (inner webs), then the curve values. A structure of fields: FileGetObject reads into
''' them, and GetPreDataA fills them without creating one first.
''' </summary>
Public Structure WebPreSameH
    Public Mat, LeftAnchor, RightAnchor, ID0 As String
    Public Nv, Np0, Np1 As Integer
    Public Ya(), Yb(), Yc() As Double
    Public Za0(), Zb0(), Za1(), Zb1() As Double
    Public A1, A2, B1, B2, A2_, B1_, B2_ As Double
    Public R1, R2, R3, R4, d1, d2 As Double
End Structure

''' <summary>
''' Top or bottom slab tendons of a constant-height beam template (PreModelA.DataTop/DataLow):
''' left, right and middle groups with their counts and Za/Zb pairs, then the curve values.
''' </summary>
Public Structure DeckPreSameH
    Public Mat, LeftAnchor, RightAnchor, ID0 As String
    Public NpL, NpR, NpM As Integer
    Public ZaL(), ZbL(), ZaR(), ZbR(), ZaM(), ZbM() As Double
    Public d1, d2, A1, A2, Y1, Y2, R1, R2 As Double
End Structure
