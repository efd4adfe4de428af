Imports System.Math
Imports Entity
Partial Public Class AddDxf

    ''' <summary>
    ''' Writes two records in sequence: the first from pts1 and the second from pts2. Each array is
    ''' indexed 0 to 2, so both must hold at least three points or an IndexOutOfRangeException is
    ''' raised partway through, leaving a partial record in DxfStr. The method writes only when flag
    ''' 40 is true, which is the opposite sense of the check in AppendLineGroup.
    ''' </summary>
    Private Sub AppendSolid(ByVal layer As String, ByVal pts1() As Point, ByVal pts2() As Point, ByVal DxfStr As List(Of String))
        If Resources.StringTable.GetFlag(40) Then
            ' Each array is declared with upper bound 2, giving three slots that start at zero.
            ' Vertex 1 and 2 are replaced by clones of the point arrays, but vertex 3 only has its
            ' x and y assigned, so its z always stays 0.
            Dim fasVertex1(2), fasVertex2(2), fasVertex3(2), farVertex1(2), _
                farVertex2(2), farVertex3(2) As Double
            fasVertex1 = pts1(0).Pt.Clone
            fasVertex2 = pts1(1).Pt.Clone
            ' The third vertex is the x/y midpoint of the second and third input points. For
            ' example, (2,4) and (6,8) give (4,6) with z 0. The third input point is never written
            ' directly.
            fasVertex3(0) = (pts1(1).Pt(0) + pts1(2).Pt(0)) / 2
            fasVertex3(1) = (pts1(1).Pt(1) + pts1(2).Pt(1)) / 2
            farVertex1 = pts2(0).Pt.Clone
            farVertex2 = pts2(1).Pt.Clone
            farVertex3(0) = (pts2(1).Pt(0) + pts2(2).Pt(0)) / 2
            farVertex3(1) = (pts2(1).Pt(1) + pts2(2).Pt(1)) / 2
            ' The handle uses _handleCounter + 1 without changing the counter. The counter is
            ' advanced only at the end of the block, after both records are written.
            DxfStr.Add(Resources.StringTable.GetString(3178)) : DxfStr.Add(Resources.StringTable.GetString(3184)) : DxfStr.Add(Resources.StringTable.GetString(3198)) : DxfStr.Add(Hex(_handleCounter + 1))
            DxfStr.Add(Resources.StringTable.GetString(3204)) : DxfStr.Add(layer)
            DxfStr.Add(Resources.StringTable.GetString(3214)) : DxfStr.Add(Resources.StringTable.GetString(3224))
            DxfStr.Add(Resources.StringTable.GetString(3248)) : DxfStr.Add(Resources.StringTable.GetString(3254))
            DxfStr.Add(Resources.StringTable.GetString(3276)) : DxfStr.Add(Resources.StringTable.GetString(3284))
            DxfStr.Add(Resources.StringTable.GetString(3290)) : DxfStr.Add(Resources.StringTable.GetString(3300))
            '-------------------------------------------------------------------------------
            DxfStr.Add(Resources.StringTable.GetString(3322)) : DxfStr.Add(fasVertex2(0)) : DxfStr.Add(Resources.StringTable.GetString(3330)) : DxfStr.Add(fasVertex2(1)) : DxfStr.Add(Resources.StringTable.GetString(3338)) : DxfStr.Add(fasVertex2(2))
            DxfStr.Add(Resources.StringTable.GetString(3346)) : DxfStr.Add(fasVertex3(0)) : DxfStr.Add(Resources.StringTable.GetString(3354)) : DxfStr.Add(fasVertex3(1)) : DxfStr.Add(Resources.StringTable.GetString(3362)) : DxfStr.Add(fasVertex3(2))
            DxfStr.Add(Resources.StringTable.GetString(3370)) : DxfStr.Add(fasVertex1(0)) : DxfStr.Add(Resources.StringTable.GetString(3378)) : DxfStr.Add(fasVertex1(1)) : DxfStr.Add(Resources.StringTable.GetString(3386)) : DxfStr.Add(fasVertex1(2))
            DxfStr.Add(Resources.StringTable.GetString(3394)) : DxfStr.Add(fasVertex1(0)) : DxfStr.Add(Resources.StringTable.GetString(3402)) : DxfStr.Add(fasVertex1(1)) : DxfStr.Add(Resources.StringTable.GetString(3410)) : DxfStr.Add(fasVertex1(2))
            '-------------------------------------------------------------------------------
            DxfStr.Add(Resources.StringTable.GetString(3418)) : DxfStr.Add(Resources.StringTable.GetString(3424)) : DxfStr.Add(Resources.StringTable.GetString(3438)) : DxfStr.Add(Hex(_handleCounter + 2))
            DxfStr.Add(Resources.StringTable.GetString(3444)) : DxfStr.Add(Resources.StringTable.GetString(3454))
            DxfStr.Add(Resources.StringTable.GetString(3464)) : DxfStr.Add(Resources.StringTable.GetString(3474))
            DxfStr.Add(Resources.StringTable.GetString(3498)) : DxfStr.Add(Resources.StringTable.GetString(3504))
            DxfStr.Add(Resources.StringTable.GetString(3526)) : DxfStr.Add(Resources.StringTable.GetString(3534))
            DxfStr.Add(Resources.StringTable.GetString(3540)) : DxfStr.Add(Resources.StringTable.GetString(3550))
            '-------------------------------------------------------------------------------
            DxfStr.Add(Resources.StringTable.GetString(3572)) : DxfStr.Add(farVertex2(0)) : DxfStr.Add(Resources.StringTable.GetString(3580)) : DxfStr.Add(farVertex2(1)) : DxfStr.Add(Resources.StringTable.GetString(3588)) : DxfStr.Add(farVertex2(2))
            DxfStr.Add(Resources.StringTable.GetString(3596)) : DxfStr.Add(farVertex3(0)) : DxfStr.Add(Resources.StringTable.GetString(3604)) : DxfStr.Add(farVertex3(1)) : DxfStr.Add(Resources.StringTable.GetString(3612)) : DxfStr.Add(farVertex3(2))
            DxfStr.Add(Resources.StringTable.GetString(3620)) : DxfStr.Add(farVertex1(0)) : DxfStr.Add(Resources.StringTable.GetString(3628)) : DxfStr.Add(farVertex1(1)) : DxfStr.Add(Resources.StringTable.GetString(3636)) : DxfStr.Add(farVertex1(2))
            DxfStr.Add(Resources.StringTable.GetString(3644)) : DxfStr.Add(farVertex1(0)) : DxfStr.Add(Resources.StringTable.GetString(3652)) : DxfStr.Add(farVertex1(1)) : DxfStr.Add(Resources.StringTable.GetString(3660)) : DxfStr.Add(farVertex1(2))
            '-------------------------------------------------------------------------------
            _handleCounter = _handleCounter + 2
        End If
    End Sub

    ''' <summary>
    ''' Handles come from the caller-supplied n, not from _handleCounter, and n is not advanced
    ''' here. The header record takes n+1, line1 takes n+2 and line2 takes n+3. Either line3 or the
    ''' polyline takes n+4. For example, n = 15 gives "10", "11", "12" and "13". The caller must
    ''' reserve these handles so they do not collide with others.
    ''' </summary>
    Private Sub AppendLineGroup(ByVal n As Integer, ByVal tn As Integer, _
                        ByVal layer As String, _
                        ByVal line1 As Line, ByVal line2 As Line, ByVal line3 As Line, _
                        ByVal polyline As Pline, _
                        ByVal DxfStr As List(Of String))
        ' Returns without writing anything when flag 44 is true, the inverse of the check that
        ' gates AppendSolid.
        If Resources.StringTable.GetFlag(44) Then Exit Sub
        DxfStr.Add(Resources.StringTable.GetString(3668)) : DxfStr.Add(Resources.StringTable.GetString(3674)) : DxfStr.Add(Resources.StringTable.GetString(3688)) : DxfStr.Add(Hex(n + 1))
        DxfStr.Add(Resources.StringTable.GetString(3694)) : DxfStr.Add(layer)
        DxfStr.Add(Resources.StringTable.GetString(3704)) : DxfStr.Add(Resources.StringTable.GetString(3714))
        DxfStr.Add(Resources.StringTable.GetString(3738)) : DxfStr.Add(Resources.StringTable.GetString(3744))
        DxfStr.Add(Resources.StringTable.GetString(3766)) : DxfStr.Add(Resources.StringTable.GetString(3776))
        ' tn is appended in decimal via CStr to a looked-up string. The same tn is appended again
        ' further down, so both values carry the same number. For example, tn = 7 adds the suffix
        ' "7" to each.
        DxfStr.Add(Resources.StringTable.GetString(3808)) : DxfStr.Add(Resources.StringTable.GetString(3814) & CStr(tn))
        DxfStr.Add(Resources.StringTable.GetString(3822)) : DxfStr.Add(Resources.StringTable.GetString(3830))
        DxfStr.Add(Resources.StringTable.GetString(3836)) : DxfStr.Add(Resources.StringTable.GetString(3844))
        DxfStr.Add(Resources.StringTable.GetString(3850)) : DxfStr.Add(Resources.StringTable.GetString(3858))
        DxfStr.Add(Resources.StringTable.GetString(3864)) : DxfStr.Add(Resources.StringTable.GetString(3872))
        DxfStr.Add(Resources.StringTable.GetString(3878)) : DxfStr.Add(Resources.StringTable.GetString(3884) & CStr(tn))
        ' The value written here is always an empty string.
        DxfStr.Add(Resources.StringTable.GetString(3892)) : DxfStr.Add("")
        '-------------------------------------------------------------------------------
        DxfStr.Add(Resources.StringTable.GetString(3898)) : DxfStr.Add(Resources.StringTable.GetString(3904)) : DxfStr.Add(Resources.StringTable.GetString(3916)) : DxfStr.Add(Hex(n + 2))
        DxfStr.Add(Resources.StringTable.GetString(3922)) : DxfStr.Add(layer)
        DxfStr.Add(Resources.StringTable.GetString(3932)) : DxfStr.Add(Resources.StringTable.GetString(3942))
        DxfStr.Add(Resources.StringTable.GetString(3966)) : DxfStr.Add(Resources.StringTable.GetString(3972))
        DxfStr.Add(Resources.StringTable.GetString(3994)) : DxfStr.Add(Resources.StringTable.GetString(4002))
        DxfStr.Add(Resources.StringTable.GetString(4008)) : DxfStr.Add(Resources.StringTable.GetString(4018))
        DxfStr.Add(Resources.StringTable.GetString(4026)) : DxfStr.Add(Resources.StringTable.GetString(4036))
        ' Three coordinates of Pt1 are followed by three of Pt2. Only line3 and the polyline are
        ' checked for Nothing, so line1 and line2 must always be supplied.
        DxfStr.Add(Resources.StringTable.GetString(4056)) : DxfStr.Add(line1.Pt1(0)) : DxfStr.Add(Resources.StringTable.GetString(4064)) : DxfStr.Add(line1.Pt1(1)) : DxfStr.Add(Resources.StringTable.GetString(4072)) : DxfStr.Add(line1.Pt1(2))
        DxfStr.Add(Resources.StringTable.GetString(4080)) : DxfStr.Add(line1.Pt2(0)) : DxfStr.Add(Resources.StringTable.GetString(4088)) : DxfStr.Add(line1.Pt2(1)) : DxfStr.Add(Resources.StringTable.GetString(4096)) : DxfStr.Add(line1.Pt2(2))
        '-------------------------------------------------------------------------------
        DxfStr.Add(Resources.StringTable.GetString(4104)) : DxfStr.Add(Resources.StringTable.GetString(4110)) : DxfStr.Add(Resources.StringTable.GetString(4122)) : DxfStr.Add(Hex(n + 3))
        DxfStr.Add(Resources.StringTable.GetString(4128)) : DxfStr.Add(layer)
        DxfStr.Add(Resources.StringTable.GetString(4138)) : DxfStr.Add(Resources.StringTable.GetString(4148))
        DxfStr.Add(Resources.StringTable.GetString(4172)) : DxfStr.Add(Resources.StringTable.GetString(4178))
        DxfStr.Add(Resources.StringTable.GetString(4200)) : DxfStr.Add(Resources.StringTable.GetString(4208))
        DxfStr.Add(Resources.StringTable.GetString(4214)) : DxfStr.Add(Resources.StringTable.GetString(4224))
        DxfStr.Add(Resources.StringTable.GetString(4232)) : DxfStr.Add(Resources.StringTable.GetString(4242))
        DxfStr.Add(Resources.StringTable.GetString(4262)) : DxfStr.Add(line2.Pt1(0)) : DxfStr.Add(Resources.StringTable.GetString(4270)) : DxfStr.Add(line2.Pt1(1)) : DxfStr.Add(Resources.StringTable.GetString(4278)) : DxfStr.Add(line2.Pt1(2))
        DxfStr.Add(Resources.StringTable.GetString(4286)) : DxfStr.Add(line2.Pt2(0)) : DxfStr.Add(Resources.StringTable.GetString(4294)) : DxfStr.Add(line2.Pt2(1)) : DxfStr.Add(Resources.StringTable.GetString(4302)) : DxfStr.Add(line2.Pt2(2))
        '-------------------------------------------------------------------------------
        If line3 IsNot Nothing Then
            DxfStr.Add(Resources.StringTable.GetString(4310)) : DxfStr.Add(Resources.StringTable.GetString(4316)) : DxfStr.Add(Resources.StringTable.GetString(4328)) : DxfStr.Add(Hex(n + 4))
            DxfStr.Add(Resources.StringTable.GetString(4334)) : DxfStr.Add(layer)
            DxfStr.Add(Resources.StringTable.GetString(4344)) : DxfStr.Add(Resources.StringTable.GetString(4354))
            DxfStr.Add(Resources.StringTable.GetString(4378)) : DxfStr.Add(Resources.StringTable.GetString(4384))
            DxfStr.Add(Resources.StringTable.GetString(4406)) : DxfStr.Add(Resources.StringTable.GetString(4414))
            DxfStr.Add(Resources.StringTable.GetString(4420)) : DxfStr.Add(Resources.StringTable.GetString(4430))
            DxfStr.Add(Resources.StringTable.GetString(4438)) : DxfStr.Add(Resources.StringTable.GetString(4448))
            DxfStr.Add(Resources.StringTable.GetString(4468)) : DxfStr.Add(line3.Pt1(0)) : DxfStr.Add(Resources.StringTable.GetString(4476)) : DxfStr.Add(line3.Pt1(1)) : DxfStr.Add(Resources.StringTable.GetString(4484)) : DxfStr.Add(line3.Pt1(2))
            DxfStr.Add(Resources.StringTable.GetString(4492)) : DxfStr.Add(line3.Pt2(0)) : DxfStr.Add(Resources.StringTable.GetString(4500)) : DxfStr.Add(line3.Pt2(1)) : DxfStr.Add(Resources.StringTable.GetString(4508)) : DxfStr.Add(line3.Pt2(2))
        ElseIf polyline IsNot Nothing Then
            ' The polyline record shares handle n+4 with the line3 alternative, since at most one
            ' of them is written.
            DxfStr.Add(Resources.StringTable.GetString(4516)) : DxfStr.Add(Resources.StringTable.GetString(4522)) : DxfStr.Add(Resources.StringTable.GetString(4546)) : DxfStr.Add(Hex(n + 4))
            DxfStr.Add(Resources.StringTable.GetString(4552)) : DxfStr.Add(layer)
            DxfStr.Add(Resources.StringTable.GetString(4562)) : DxfStr.Add(Resources.StringTable.GetString(4572))
            DxfStr.Add(Resources.StringTable.GetString(4596)) : DxfStr.Add(Resources.StringTable.GetString(4602))
            DxfStr.Add(Resources.StringTable.GetString(4624)) : DxfStr.Add(Resources.StringTable.GetString(4634))
            ' PtNum is written as the vertex count, and the loop below then emits exactly that
            ' many vertices.
            DxfStr.Add(Resources.StringTable.GetString(4662)) : DxfStr.Add(polyline.PtNum)
            DxfStr.Add(Resources.StringTable.GetString(4670)) : DxfStr.Add(Resources.StringTable.GetString(4678))
            DxfStr.Add(Resources.StringTable.GetString(4684)) : DxfStr.Add(Resources.StringTable.GetString(4692))
            ' Each vertex gets only x and y; no z is written. Pts must hold at least PtNum
            ' entries. When PtNum is 0 the loop body never runs, and the record carries a count of
            ' 0 with no vertices.
            For i As Integer = 0 To polyline.PtNum - 1
                DxfStr.Add(Resources.StringTable.GetString(4698)) : DxfStr.Add(polyline.Pts(i).Pt(0))
                DxfStr.Add(Resources.StringTable.GetString(4706)) : DxfStr.Add(polyline.Pts(i).Pt(1))
            Next
        End If
    End Sub

End Class
