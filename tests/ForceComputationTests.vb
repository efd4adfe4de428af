Imports ElementForce

''' <summary>010_ElementForce: loads on elements turned into equivalent nodal forces, and drawn on the stage sheets (006_ForceIO).</summary>
Public Class ForceComputationTests

    Private Shared Function NewElement(ByVal ID As Integer, ByVal Type As ElementType, ByVal X1 As Double, ByVal X2 As Double) As Element2D
        Dim E As New Element2D(New DataIO.BeamSize("u", "d", "b", False)) With {.ID = ID, .NI = ID, .NJ = ID + 1, .Type = Type}
        E.PtI = {X1, 0, 0} : E.PtJ = {X2, 0, 0} : E.CenterI = E.PtI : E.CenterJ = E.PtJ
        E.R6 = New Double(5, 5) {} : E.RT6 = New Double(5, 5) {}
        For i As Integer = 0 To 5 : E.R6(i, i) = 1 : E.RT6(i, i) = 1 : Next
        Return E
    End Function

    ''' <summary>A girder load of 6 from x = 1 to 4 lies on the element 0-4 only; its end shears follow the load's position.</summary>
    <Fact>
    Public Sub PartialGirderLoadGivesFixedEndShears()
        Dim Eles As New List(Of Element2D) From {NewElement(1, ElementType.桥面单元, 0, 4), NewElement(2, ElementType.桥面单元, 4, 8)}
        Dim Q As New ForceBeamQ(New DataIO.BeamSize("u", "d", "b", False), 1)
        Q.Forces = New List(Of ForceBeamQ.DataQ) From {New ForceBeamQ.DataQ With {.Xi = 1, .Xj = 4, .Qi = 6}}
        Dim F = Q.GetBeamQForce(Eles)
        Assert.Equal(1, F.Count)
        Assert.Equal(6.328, F(0).Fij(1), 0.05)
        Assert.Equal(11.672, F(0).Fij(4), 0.05)
    End Sub

    ''' <summary>A vertical then an axial point load of 8 on one element: each keeps its own direction, and the axial one splits by lever.</summary>
    <Fact>
    Public Sub PointLoadsKeepTheirOwnDirection()
        Dim Eles As New List(Of Element2D) From {NewElement(1, ElementType.桥墩单元, 0, 4)}
        Dim Loads As New List(Of ForceElementP.DataF) From {
            New ForceElementP.DataF With {.EleID = 1, .Dir = 1, .F = 8, .U1 = 2},
            New ForceElementP.DataF With {.EleID = 1, .Dir = 0, .F = 8, .U1 = 1}}
        Dim F = ForceElementP.GetElementPForce(Loads, Eles)
        Dim Expected As Double() = {6, 4, 4, 2, 4, -4}
        For i As Integer = 0 To 5
            Assert.Equal(Expected(i), F(0).Fij(i), 0.000001)
        Next
    End Sub

    ''' <summary>ForceIO.DwgStage draws a load of 10 to 20 over the whole element 0-10: an arrow a metre, labelled with both ends.</summary>
    <Fact>
    Public Sub ElementLoadIsDrawnOverItsElement()
        Dim Q As New ForceElementQ(Nothing, 1)
        Q.ForceI = {New ForceElementQ.DataQ With {.EleSTR = "1", .Qi = 10, .Qj = 20}}
        Dim Ents As New Entity.List
        Dim Draw As New ForceIO.DwgStage(Ents)
        GetType(ForceIO.DwgStage).GetMethod("DrawingLoad", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(ForceElementQ), GetType(List(Of Element2D))}, Nothing).Invoke(Draw, {Q, New List(Of Element2D) From {NewElement(1, ElementType.桥面单元, 0, 10)}})
        Assert.Equal(11, Ents.Arrows.Count)
        Assert.EndsWith("20", Ents.Texts.Single().TextString)
    End Sub

    ''' <summary>A Q235 steel element of area 0.01 cooled by 10 is held by E·α·A·T·1000 = 210000·1e-5·0.01·10·1000 = 210 along its axis.</summary>
    <Fact>
    Public Sub CooledSteelElementGetsAxialForce()
        Dim Size As New DataIO.BeamSize("u", "d", "b", False)
        Dim E = NewElement(1, ElementType.桥墩单元, 0, 4)
        E.MainMat = New SystemData.Properties(SystemData.MaterialType.钢材, "Q235", False)
        E.SectionI = New EleSec(Size, "", "", 0, "") With {.SecM = New SecProperty With {.A = 0.01}}
        E.SectionJ = E.SectionI
        Assert.Equal(-210.0, New ForceT1(Size, 1).GetElementNodeForces(10, New List(Of Element2D) From {E})(0).Fij(0), 6)
    End Sub
End Class
