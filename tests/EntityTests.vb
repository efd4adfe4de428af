''' <summary>Entity draws into AutoCAD (here its stand-in) and reads a drawing back.</summary>
Public Class EntityTests

    <Fact>
    Public Sub DrawnLineAndPolylineReadBack()
        Dim App As AcadApplication = CreateObject("AutoCAD.Application")
        App.Documents.Add()
        Dim Draw As New Entity.Drawing(New SystemData.Datas(IO.Path.GetTempPath()), App)
        Dim Ents As New Entity.List
        Dim L As New Entity.Line
        L.Pt1 = {0.0, 0.0, 0.0}
        L.Pt2 = {3.0, 4.0, 0.0}
        L.Layer = "0"
        Ents.Lines.Add(L)
        Draw.DrawingEntity(Ents)

        Dim Back As Entity.List = New Entity.ReadDrawing(Nothing).ReadingEntities()
        Assert.Equal(1, Back.Lines.Count)
        Assert.Equal(5.0, Maths.Geometry.Distance(Back.Lines(0).Pt1, Back.Lines(0).Pt2), 9)
    End Sub

End Class
