''' <summary>上部 girder cross-section bars (001_BeamSectionBar).</summary>
Public Class BeamSectionBarMendTests

    ''' <summary>A guide over a single bar keeps the given mid point.</summary>
    <Fact>
    Public Sub MidPointOfOneBarIsTheGivenPoint()
        Dim Pts As New List(Of Entity.Point) From {New Entity.Point With {.Pt = {1.0, 2.0, 0.0}}}
        Assert.Equal({5.0, 6.0, 0.0}, BeamSectionBar.Method.GetMidPoint(Pts, {5.0, 6.0, 0.0}))
    End Sub

End Class
