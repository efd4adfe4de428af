''' <summary>
''' Drain holes of the bottom slab, shared by the elevation and the plan drawings.
''' </summary>
Public Class WaterHole
    ''' <summary>
    ''' Stations of the drain holes between XS and XE: the low points of the bottom slab line Pl,
    ''' the vertices lower than both neighbours, where water gathers. A station in the first half
    ''' of the range comes back positive and one in the second half negative, so that its label
    ''' runs into the range. Nothing when there is none.
    ''' </summary>
    Public Shared Function GetHoleXi(ByVal XS As Double, ByVal XE As Double, ByVal Pl As Entity.Pline) As Double()
        If Pl Is Nothing OrElse Pl.PtNum < 3 Then Return Nothing
        Dim Xi As New List(Of Double)
        For i As Integer = 1 To Pl.PtNum - 2
            Dim X As Double = Pl.Pts(i).Pt(0), Y As Double = Pl.Pts(i).Pt(1)
            If X > XS And X < XE And Y < Pl.Pts(i - 1).Pt(1) And Y < Pl.Pts(i + 1).Pt(1) Then
                If X < (XS + XE) / 2 Then Xi.Add(X) Else Xi.Add(-X)
            End If
        Next
        If Xi.Count = 0 Then Return Nothing
        Return Xi.ToArray()
    End Function
End Class
