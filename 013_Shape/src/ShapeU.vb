Imports Entity
Imports Maths

''' <summary>
''' Holds one U-groove profile: its position along the edge, the level it belongs to, its opening
''' width and depth, and the sizes of its inner and outer corners. The shared methods expand one
''' profile into one copy per position, blend two levels, and turn the copies into corner points for
''' one of four faces. Math.Abs is applied only to the four offset fields, so the face chosen, not
''' the sign of an offset, sets which way the groove goes.
''' </summary>
Public Class ShapeU
    ''' <summary>
    ''' Text of all positions for this profile. GetShapeU hands it to Maths.Array.ApartDouble and
    ''' makes one copy per number it returns; the copies do not carry it.
    ''' </summary>
    Public StrXZ As String   'String for XZi Entry
    ''' <summary>
    ''' One position as text. Every method that reads it does arithmetic on it through implicit
    ''' String-to-Double conversion, so it must hold text that converts to a number. GetShapeU and
    ''' interpolate fill it from a Double.
    ''' </summary>
    Public XText As String   'String for XZi Actual-Evaluated
    ''' <summary>
    ''' GetMidShapeU compares this with the requested level to find the bracketing pair, and
    ''' interpolate overwrites it with the requested level.
    ''' </summary>
    Public Yi As Double
    ''' <summary>
    ''' Opening of the groove along the edge; the corner methods put the two side walls at XText
    ''' minus and plus half of it.
    ''' </summary>
    Public Width As Double
    ''' <summary>
    ''' Depth of the groove from the face coordinate. It is added on the top and left faces and
    ''' subtracted on the bottom and right faces.
    ''' </summary>
    Public Height As Double
    ''' <summary>
    ''' Inner corner sizes at the groove bottom. When both exceed 1e-7, each bottom corner becomes
    ''' two points, cut back by InDX along the bottom and by InDY up the wall. Otherwise
    ''' each corner is one point that carries |InDY| as its radius.
    ''' </summary>
    Public InDX As Double
    Public InDY As Double
    ''' <summary>
    ''' Outer corner sizes where the groove meets the face, handled the same way: a two-point cut
    ''' when both are nonzero, else one point with radius |OutDY|.
    ''' </summary>
    Public OutDX As Double
    Public OutDY As Double


    ''' <summary>
    ''' Expands one profile into one copy per position parsed from StrXZ, and each copy shares every
    ''' size and the level of the source. Returns Nothing for a null profile. The copies are new
    ''' objects, so changing them leaves the source as it was.
    ''' </summary>
    Public Shared Function GetShapeU(ByVal U As ShapeU) As ShapeU()
        If U Is Nothing Then Return Nothing

        Dim Zi() As Double = Maths.Array.ApartDouble(U.StrXZ)
        ' The positions go through Maths.Array.MintoMax before copying, so the copies come out in
        ' whatever order that call leaves Zi in. interpolate later pairs the copies of two
        ' profiles by this index.
        Maths.Array.MintoMax(Zi)

        ' W has exactly one slot per position in Zi.
        Dim W(UBound(Zi)) As ShapeU
        For i = 0 To UBound(Zi)
            W(i) = New ShapeU
            ' The Double is stored as text here; the corner methods convert it back when they
            ' compute the wall positions.
            W(i).XText = Zi(i)
            W(i).Yi = U.Yi
            W(i).Width = U.Width
            W(i).Height = U.Height
            W(i).InDX = U.InDX
            W(i).InDY = U.InDY
            W(i).OutDX = U.OutDX
            W(i).OutDY = U.OutDY
        Next

        Return W
    End Function

    ''' <summary>
    ''' Builds the copies for level Yk by blending the two stored profiles whose levels bracket it.
    ''' The list is walked in order and the first adjacent pair with U(i).Yi &gt;= Yk &gt;=
    ''' U(i+1).Yi wins, so the list must be ordered by falling level for the search to work.
    ''' Returns Nothing for a null or empty list, for a single entry, and when Yk lies outside every
    ''' pair.
    ''' </summary>
    Public Shared Function GetMidShapeU(ByVal Yk As Double, ByVal U As List(Of ShapeU)) As ShapeU()
        If U Is Nothing OrElse U.Count = 0 Then Return Nothing

        Dim Ui() As ShapeU = Nothing
        Dim Uj() As ShapeU
        For i = 0 To U.Count - 2
            ' Both bounds are inclusive, so a Yk equal to a stored level matches. If that level is
            ' shared by two pairs, the earlier pair is used.
            If Yk <= U(i).Yi And Yk >= U(i + 1).Yi Then
                Uj = GetShapeU(U(i))
                Ui = GetShapeU(U(i + 1))

                ' The upper profile is passed as j and the lower as o, so the blend ratio runs
                ' from 0 at U(i).Yi to 1 at U(i+1).Yi.
                Return interpolate(Yk, Uj, Ui)
            End If
        Next i

        Return Nothing
    End Function

    ''' <summary>
    ''' Blends two expanded profiles entry by entry at level i, pairing the x-th entry of j with the
    ''' x-th entry of o; o must have at least as many entries as j. The position and every size move
    ''' linearly by the ratio r, and the result's Yi is set to i. Example: j at level 100 with
    ''' width 10, o at level 0 with width 20, and i = 25 give r = (25 - 100) / (0 - 100) = 0.75 and
    ''' width 10 + 10 × 0.75 = 17.5.
    ''' </summary>
    Private Shared Function interpolate(ByVal i As Double, ByVal j() As ShapeU, ByVal o() As ShapeU) As ShapeU()
        If j Is Nothing OrElse (o IsNot Nothing AndAlso UBound(o) < UBound(j)) Then Return Nothing

        Dim r As Double
        Dim W(UBound(j)) As ShapeU
        For x = 0 To UBound(j)
            ' When the two levels differ by no more than 1e-8, the division is skipped and r is 0,
            ' so the j entry is copied unchanged. Otherwise the 1e-20 added to the divisor is far
            ' below the gap and does not change r noticeably.
            If Math.Abs(o(x).Yi - j(x).Yi) > 0.00000001 Then
                r = (i - j(x).Yi) / (o(x).Yi - j(x).Yi + 1.0E-20)
            Else
                r = 0
            End If
            W(x) = New ShapeU
            W(x) = New ShapeU
            ' The subtraction converts both position strings to Double. The + then adds
            ' numerically because one operand is a number, and the result is stored back as text.
            W(x).XText = j(x).XText + (o(x).XText - j(x).XText) * r
            W(x).Yi = i
            W(x).Width = j(x).Width + (o(x).Width - j(x).Width) * r
            W(x).Height = j(x).Height + (o(x).Height - j(x).Height) * r
            W(x).InDX = j(x).InDX + (o(x).InDX - j(x).InDX) * r
            W(x).InDY = j(x).InDY + (o(x).InDY - j(x).InDY) * r
            W(x).OutDX = j(x).OutDX + (o(x).OutDX - j(x).OutDX) * r
            W(x).OutDY = j(x).OutDY + (o(x).OutDY - j(x).OutDY) * r
        Next
        Return W
    End Function

    ''' <summary>
    ''' Lists the corner points of every groove in U on the top face at level Yi, with Pt(0) along
    ''' the edge, Pt(1) the depth coordinate and Pt(2) = Yi. For each groove it emits, in order, the
    ''' left outer corner, the two bottom corners and the right outer corner. Each groove therefore
    ''' gives four to eight points, and the grooves follow U's order. Returns Nothing for a null U.
    ''' </summary>
    Public Shared Function GetTopUCorner(ByVal Yi As Double, ByVal LateralLeftPline As Pline, ByVal U() As ShapeU) As List(Of CornerPt)
        If U Is Nothing Then Return Nothing
        Dim W As New List(Of CornerPt)
        ' Face coordinate at Yi taken from the pline. Every depth is measured from it, and the
        ' groove goes toward larger values by Height.
        Dim LateralLeftX As Double = LateralLeftPline.GetMidXFromY(Yi)

        For i = 0 To UBound(U)
            Dim CnPt As CornerPt
            ' Example with XText 50, Width 20, Height 8, face 0, OutDX 2, OutDY 3 and both inner
            ' offsets 0. This branch gives (38, 0) and (40, 3). The inner else branch gives (40,
            ' 8) and (60, 8) with radius 0. The right side gives (60, 3) and (62, 0).
            If (Math.Abs(U(i).OutDX)) > 0.0000001 And (Math.Abs(U(i).OutDY)) > 0.0000001 Then
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2 - Math.Abs(U(i).OutDX)
                CnPt.Pt(1) = LateralLeftX
                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2
                CnPt.Pt(1) = LateralLeftX + Math.Abs(U(i).OutDY)
                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

            Else
                ' With OutDX or OutDY at zero, the outer corner is a single point on the face line
                ' at the wall, rounded by |OutDY|. If OutDY is zero, this is a sharp corner with
                ' radius 0.
                Dim r As Double = Math.Abs(U(i).OutDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2
                CnPt.Pt(1) = LateralLeftX

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

            ' The bottom corners are cut only when both inner offsets exceed 1e-7. The four points
            ' run from the left wall across the bottom to the right wall.
            If (Math.Abs(U(i).InDX)) > 0.0000001 And (Math.Abs(U(i).InDY)) > 0.0000001 Then

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2
                CnPt.Pt(1) = LateralLeftX + U(i).Height - Math.Abs(U(i).InDY)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2 + Math.Abs(U(i).InDX)
                CnPt.Pt(1) = LateralLeftX + U(i).Height

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2 - Math.Abs(U(i).InDX)
                CnPt.Pt(1) = LateralLeftX + U(i).Height

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2
                CnPt.Pt(1) = LateralLeftX + U(i).Height - Math.Abs(U(i).InDY)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

            Else
                ' Otherwise each bottom corner is one point at full depth with |InDY| as its
                ' radius. An InDX of zero with a nonzero InDY therefore gives rounded
                ' bottom corners.
                Dim r As Double = Math.Abs(U(i).InDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2
                CnPt.Pt(1) = LateralLeftX + U(i).Height

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2
                CnPt.Pt(1) = LateralLeftX + U(i).Height

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

            ' The right outer corner mirrors the left one, listing the wall point first and the
            ' face point last so the outline keeps running left to right.
            If (Math.Abs(U(i).OutDX)) > 0.0000001 And (Math.Abs(U(i).OutDY)) > 0.0000001 Then
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2
                CnPt.Pt(1) = LateralLeftX + Math.Abs(U(i).OutDY)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2 + Math.Abs(U(i).OutDX)
                CnPt.Pt(1) = LateralLeftX

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)
            Else
                Dim r As Double = Math.Abs(U(i).OutDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2
                CnPt.Pt(1) = LateralLeftX

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

        Next
        ' An empty U array skips the loop and returns an empty list, not Nothing.
        Return W
    End Function


    ''' <summary>
    ''' Same outline as GetTopUCorner for the bottom face. The point order, the tests and the radius
    ''' rules are identical, but every depth is subtracted from the face coordinate, so the groove
    ''' goes toward smaller Pt(1) values.
    ''' </summary>
    Public Shared Function GetLowUCorner(ByVal Yi As Double, ByVal LateralRightPline As Pline, ByVal U() As ShapeU) As List(Of CornerPt)
        If U Is Nothing Then Return Nothing
        Dim W As New List(Of CornerPt)
        Dim LateralRightX As Double = LateralRightPline.GetMidXFromY(Yi)

        For i = 0 To UBound(U)
            Dim CnPt As CornerPt
            If (Math.Abs(U(i).OutDX)) > 0.0000001 And (Math.Abs(U(i).OutDY)) > 0.0000001 Then
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2 - Math.Abs(U(i).OutDX)
                CnPt.Pt(1) = LateralRightX
                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2
                ' With face 100 and OutDY 3, the cut point sits at 97, the mirror of the +3 on the
                ' top face.
                CnPt.Pt(1) = LateralRightX - Math.Abs(U(i).OutDY)
                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

            Else
                Dim r As Double = Math.Abs(U(i).OutDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2
                CnPt.Pt(1) = LateralRightX

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

            If (Math.Abs(U(i).InDX)) > 0.0000001 And (Math.Abs(U(i).InDY)) > 0.0000001 Then

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2
                ' The bottom is at LateralRightX − Height, so adding |InDY| moves the wall
                ' point of an inner cut back toward the face.
                CnPt.Pt(1) = LateralRightX - U(i).Height + Math.Abs(U(i).InDY)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2 + Math.Abs(U(i).InDX)
                CnPt.Pt(1) = LateralRightX - U(i).Height

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2 - Math.Abs(U(i).InDX)
                CnPt.Pt(1) = LateralRightX - U(i).Height

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2
                CnPt.Pt(1) = LateralRightX - U(i).Height + Math.Abs(U(i).InDY)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

            Else
                Dim r As Double = Math.Abs(U(i).InDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText - U(i).Width / 2
                CnPt.Pt(1) = LateralRightX - U(i).Height

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2
                CnPt.Pt(1) = LateralRightX - U(i).Height

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

            If (Math.Abs(U(i).OutDX)) > 0.0000001 And (Math.Abs(U(i).OutDY)) > 0.0000001 Then
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2
                CnPt.Pt(1) = LateralRightX - Math.Abs(U(i).OutDY)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2 + Math.Abs(U(i).OutDX)
                CnPt.Pt(1) = LateralRightX

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)
            Else
                Dim r As Double = Math.Abs(U(i).OutDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = U(i).XText + U(i).Width / 2
                CnPt.Pt(1) = LateralRightX

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

        Next
        Return W
    End Function


    ''' <summary>
    ''' Left-face version, with the coordinates swapped: Pt(0) carries the depth measured from the
    ''' face and Pt(1) the position along the edge. The groove goes toward larger Pt(0) values. The
    ''' point order and the cut and radius rules match GetTopUCorner.
    ''' </summary>
    Public Shared Function GetLeftUCorner(ByVal Yi As Double, ByVal FrontLeftPline As Pline, ByVal U() As ShapeU) As List(Of CornerPt)
        If U Is Nothing Then Return Nothing
        Dim W As New List(Of CornerPt)
        Dim FrontLeftX As Double = FrontLeftPline.GetMidXFromY(Yi)

        For i = 0 To UBound(U)
            Dim CnPt As CornerPt
            If (Math.Abs(U(i).OutDX)) > 0.0000001 And (Math.Abs(U(i).OutDY)) > 0.0000001 Then
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                ' With the sizes of the top-face example and face 0, this branch gives (0, 38) and
                ' (3, 40).
                CnPt.Pt(0) = FrontLeftX
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2 - Math.Abs(U(i).OutDX)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX + Math.Abs(U(i).OutDY)
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2
                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

            Else
                Dim r As Double = Math.Abs(U(i).OutDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

            If (Math.Abs(U(i).InDX)) > 0.0000001 And (Math.Abs(U(i).InDY)) > 0.0000001 Then

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX + U(i).Height - Math.Abs(U(i).InDY)
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX + U(i).Height
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2 + Math.Abs(U(i).InDX)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX + U(i).Height
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2 - Math.Abs(U(i).InDX)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX + U(i).Height - Math.Abs(U(i).InDY)
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

            Else
                Dim r As Double = Math.Abs(U(i).InDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX + U(i).Height
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX + U(i).Height
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

            If (Math.Abs(U(i).OutDX)) > 0.0000001 And (Math.Abs(U(i).OutDY)) > 0.0000001 Then
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX + Math.Abs(U(i).OutDY)
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2 + Math.Abs(U(i).OutDX)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)
            Else
                Dim r As Double = Math.Abs(U(i).OutDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontLeftX
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

        Next
        Return W
    End Function

    ''' <summary>
    ''' Right-face version: like GetLeftUCorner with Pt(0) as the depth, but depths are subtracted
    ''' from the face coordinate, so the groove goes toward smaller Pt(0) values.
    ''' </summary>
    Public Shared Function GetRightUCorner(ByVal Yi As Double, ByVal FrontRightPline As Pline, ByVal U() As ShapeU) As List(Of CornerPt)
        If U Is Nothing Then Return Nothing
        Dim W As New List(Of CornerPt)
        Dim FrontRightX As Double = FrontRightPline.GetMidXFromY(Yi)

        For i = 0 To UBound(U)
            Dim CnPt As CornerPt
            If (Math.Abs(U(i).OutDX)) > 0.0000001 And (Math.Abs(U(i).OutDY)) > 0.0000001 Then
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2 - Math.Abs(U(i).OutDX)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                ' The cut point moves |OutDY| in from the face, here toward smaller values.
                CnPt.Pt(0) = FrontRightX - Math.Abs(U(i).OutDY)
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2
                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

            Else
                Dim r As Double = Math.Abs(U(i).OutDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

            If (Math.Abs(U(i).InDX)) > 0.0000001 And (Math.Abs(U(i).InDY)) > 0.0000001 Then

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX - U(i).Height + Math.Abs(U(i).InDY)
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX - U(i).Height
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2 + Math.Abs(U(i).InDX)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX - U(i).Height
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2 - Math.Abs(U(i).InDX)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX - U(i).Height + Math.Abs(U(i).InDY)
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

            Else
                Dim r As Double = Math.Abs(U(i).InDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX - U(i).Height
                CnPt.Pt(1) = U(i).XText - U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX - U(i).Height
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

            If (Math.Abs(U(i).OutDX)) > 0.0000001 And (Math.Abs(U(i).OutDY)) > 0.0000001 Then
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX - Math.Abs(U(i).OutDY)
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)

                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2 + Math.Abs(U(i).OutDX)

                CnPt.Pt(2) = Yi
                CnPt.Radius = 0
                W.Add(CnPt)
            Else
                Dim r As Double = Math.Abs(U(i).OutDY)
                CnPt = New CornerPt
                CnPt.Pt = New Double(2) {}
                CnPt.Pt(0) = FrontRightX
                CnPt.Pt(1) = U(i).XText + U(i).Width / 2

                CnPt.Pt(2) = Yi
                CnPt.Radius = r
                W.Add(CnPt)
            End If

        Next
        ' Each call builds a new list, so a caller can change it without affecting later calls.
        Return W
    End Function


End Class
