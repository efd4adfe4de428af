Imports DataIO
Imports Entity
Imports Shape
Imports Maths


''' <summary>
''' Wraps one PreShape whose Location and corner list decide how GetVerticalCurve places the tendon
''' corners against a vSection's edge lines.
''' </summary>
Public Class BindVatical
    Public Data As PreShape
    Sub New(ByVal Data As PreShape)
        Me.Data = Data
    End Sub
    ''' <summary>
    ''' Returns Nothing when the shape, its vPts or its corner list is missing, or when there are
    ''' fewer than two corners. Otherwise each corner's X is shifted by InsertPt(0) and keeps its
    ''' radius, while its Y is chosen from Location.
    ''' </summary>
    Public Function GetVerticalCurve(ByVal Vsection As vSection, ByVal InsertPt() As Double) As PreStress
        If Data Is Nothing OrElse Data.vPts Is Nothing OrElse Data.vPts.Corner Is Nothing OrElse Data.vPts.Corner.Count < 2 Then
            Return Nothing
        End If
        Dim PreStrss As New PreStress
        If Data Is Nothing Then
            Return Nothing
        End If
        Dim corner As CornerPt
        Dim Y As Double
        For i As Integer = 0 To Data.vPts.Corner.Count - 1
            corner = New CornerPt
            corner.Pt(0) = Data.vPts.Corner(i).Pt(0) + InsertPt(0)
            corner.Pt(1) = Data.vPts.Corner(i).Pt(1)
            corner.Pt(2) = 0
            corner.Radius = Data.vPts.Corner(i).Radius
            ' Lower keeps the stored Y as a positive magnitude and Wait keeps it as a negative
            ' one. For Top, a Y below 0.0001 counts down from TopLine and any other Y counts up
            ' from LowLine. For example, Y = -0.3 where TopLine is 2.0 gives 1.7.
            If Data.Location = PreLocation.底板纵向束 Then
                Y = Math.Abs(corner.Pt(1))
            ElseIf Data.Location = PreLocation.顶板纵向束 Then
                Y = -Math.Abs(corner.Pt(1))
            ElseIf Data.Location = PreLocation.腹板纵向束 Then
                If corner.Pt(1) < 0.0001 Then
                    Y = Vsection.TopLine.GetMidYFromX(corner.Pt(0)) - Math.Abs(corner.Pt(1))
                Else
                    Y = Vsection.LowLine.GetMidYFromX(corner.Pt(0)) + Math.Abs(corner.Pt(1))
                End If
            End If
            ' InsertPt(1) is added after the location branch, so it shifts every location alike.
            corner.Pt(1) = Y + InsertPt(1)
            PreStrss.Corner.Add(corner)
        Next
        PreStrss = PreStrss.Clears
        If Data.Location = PreLocation.底板纵向束 Then
            ' Arc properties are computed at step 0.1 before the bottom correction, because
            ' ModifyPreStressBottom reads each corner's tangent points. They are computed again
            ' afterwards because the corner list has been rebuilt.
            PreStrss.GetArcProrperty(0.1)
            '得到曲线
            PreStrss = ModifyPreStressBottom(PreStrss, Vsection.LowLine)
            PreStrss.GetArcProrperty(0.1)
        End If
        ' Warns only when the curve passed to it is Nothing.
        ExamPreStress(Data.NumberIndex, PreStrss)
        Return PreStrss
    End Function
    ''' <summary>
    ''' Rebuilds a bottom tendon. Each corner except the last yields its entry tangent point on
    ''' Cline1, then the corner itself with Y equal to the bottom edge at X0 plus the corner's Y and
    ''' with its radius kept, then its exit tangent point on Cline1. These are followed by every
    ''' Cline1 vertex lying between this exit tangent and the next corner's entry tangent, so the
    ''' straight runs follow Cline1.
    ''' </summary>
    Private Function ModifyPreStressBottom(ByVal Pre As PreStress, ByVal Cline As Pline) As PreStress
        '修正预应力曲线
        Dim PNewPre As New PreStress
        Dim NewLine As Pline = Pre.GetPLine(0.1), Cline1 As Pline
        ' Cline1 comes from GetYdirOffsetPLine applied to the bottom edge and to the tendon
        ' sampled at step 0.1.
        Cline1 = Pre.GetYdirOffsetPLine(Cline, NewLine)
        Dim corner As CornerPt, X As Double
        For i As Integer = 0 To Pre.Corner.Count - 2
            Dim X1 As Double = Pre.Corner(i).RightTanPt(0), X0 As Double = Pre.Corner(i).Pt(0), X2 As Double = Pre.Corner(i + 1).LeftTanPt(0)
            corner = New CornerPt
            corner.Pt = Cline1.GetMidPointFromX(Pre.Corner(i).LeftTanPt(0))
            corner.Radius = 0
            PNewPre.Corner.Add(corner)
            corner = New CornerPt
            corner.Pt(0) = X0
            corner.Pt(1) = Cline.GetMidYFromX(X0) + Pre.Corner(i).Pt(1)
            corner.Radius = Pre.Corner(i).Radius
            PNewPre.Corner.Add(corner)
            corner = New CornerPt
            corner.Pt = Cline1.GetMidPointFromX(Pre.Corner(i).RightTanPt(0))
            corner.Radius = 0
            PNewPre.Corner.Add(corner)
            For j As Integer = 0 To Cline1.Pts.Count - 1
                X = Cline1.Pts(j).Pt(0)
                ' The strict comparisons keep vertices that sit exactly at a tangent X from
                ' duplicating the tangent points already added.
                If X > X1 And X < X2 Then
                    corner = New CornerPt
                    corner.Pt = Cline1.Pts(j).Pt.Clone
                    corner.Radius = 0
                    PNewPre.Corner.Add(corner)
                End If
            Next
        Next
        ' The last corner contributes only its X, placed on Cline1 with the radius left at its
        ' default.
        X = Pre.Corner(Pre.Corner.Count - 1).Pt(0)
        corner = New CornerPt
        corner.Pt = Cline1.GetMidPointFromX(X)
        PNewPre.Corner.Add(corner)
        PNewPre = PNewPre.Clears
        PNewPre.GetRecurionCurve()
        Return PNewPre
    End Function
    ''' <summary>
    ''' When Curv is Nothing, shows a message prefixed by NumberIndex saying the tendon lies on the
    ''' bottom edge and that edge may not be the narrowest point across the width. Otherwise it
    ''' returns without doing anything.
    ''' </summary>
    Private Sub ExamPreStress(ByVal NumberIndex As String, ByVal Curv As Curve)
        If Curv Is Nothing Then
            MsgBox(NumberIndex & "；预应力索位于下缘线，下缘线不能是当前宽度方向最窄的地方", , )
            Return
        End If

    End Sub

End Class
