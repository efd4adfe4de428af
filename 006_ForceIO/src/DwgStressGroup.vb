Imports ElementForce
Imports Block
Imports System.Math
Imports MDrawing = ForceIO.Drawing
Imports Section
Imports Entity

''' <summary>
''' Draws axial-stress diagrams for a group of members into the inherited _entityList. Both
''' working methods follow the same steps. They place a title, draw the member outline through
''' DrawingElement, and copy each Force keeping only the first end component. The copies go to
''' DrawMemberForces with a scale coeff. Two horizontal limit lines spanning MaxX are then added
''' at the first force's MaxKi and MinKi, scaled by the same coeff, so the curve and the limits
''' share one vertical scale. DrawingStress places the title above the drawing height MaxY,
''' while GetGrapthStress uses a caller-given centre and picks its scale from the title.
''' </summary>
Public Class DwgStressGroup
    Inherits DwgForce

    Sub New(ByVal EleData As DataElement, ByVal Eles As List(Of Element2D), ByVal List As List)
        MyBase.New(EleData, Eles, List)
    End Sub

    Sub DrawingForces(ByVal Text As String, ByVal EleF As List(Of Force), ByVal BaseX0 As Double, ByVal BaseY0 As Double)
    End Sub

    Sub DrawingSum(ByVal Text As String, ByVal EleF As List(Of Force), ByVal BaseX0 As Double, ByVal BaseY0 As Double)
    End Sub

    Sub DrawingStress(ByVal Text As String, ByVal EleF As List(Of Force), ByVal BaseX0 As Double, ByVal BaseY0 As Double)
        Dim ForcePos(2) As Double, HText As String
        Dim BaseX As Double = BaseX0, BaseY As Double = BaseY0
        Dim II As Integer

        Dim F As Force, EleF1 As List(Of Force)
        Dim coeff As Double, ForceMax As Double
        Dim LineMax As Line, LineMin As Line

        ' The title is centred over the drawing width MaxX and sits 13 units above its top
        ' edge MaxY.
        ForcePos(0) = BaseX + MaxX / 2
        ForcePos(1) = BaseY + MaxY + 13
        HText = Text
        MDrawing.DrawingTitle(ForcePos, HText, False, _entityList)

        DrawingElement(0.5, False, False, BaseX, BaseY)

        ForceMax = 0
        EleF1 = New List(Of Force)
        For II = 0 To EleF.Count - 1
            F = New Force
            ' Only Fi(0) and Fj(0) are kept and the other two slots are zeroed, so only the
            ' first component is plotted; for example Fi = {12, 3, 5} becomes {12, 0, 0}. New
            ' Force objects are built, so the caller's list is left unchanged.
            F.Fi = New Double() {EleF(II).Fi(0), 0, 0}
            F.Fj = New Double() {EleF(II).Fj(0), 0, 0}
            F.EleID = EleF(II).EleID
            F.NI = EleF(II).NI
            F.NJ = EleF(II).NJ
            ForceMax = Max(ForceMax, Abs(EleF(II).Fi(0)))
            ForceMax = Max(ForceMax, Abs(EleF(II).Fj(0)))
            EleF1.Add(F)
        Next

        coeff = 0.5
        Call DrawMemberForces(BaseX, BaseY, EleF1, 0, True, True, coeff)

        BaseX = BaseX0
        LineMax = New Line
        LineMax.Pt1(0) = BaseX
        ' The limits are read from the first force only, so EleF must hold at least one item
        ' or this indexing fails.
        LineMax.Pt1(1) = BaseY + EleF(0).MaxKi * coeff
        LineMax.Pt2(0) = BaseX + MaxX
        LineMax.Pt2(1) = BaseY + EleF(0).MaxKi * coeff
        LineMax.Layer = MDrawing.Layer_Max
        _entityList.Lines.Add(LineMax)

        LineMin = New Line
        LineMin.Pt1(0) = BaseX
        LineMin.Pt1(1) = BaseY + EleF(0).MinKi * coeff
        LineMin.Pt2(0) = BaseX + MaxX
        LineMin.Pt2(1) = BaseY + EleF(0).MinKi * coeff
        LineMin.Layer = MDrawing.Layer_Min
        _entityList.Lines.Add(LineMin)
    End Sub

    Sub GetGrapthStress(ByVal Text As String, ByVal EleF As List(Of Force), ByVal X0 As Double, ByVal Y0 As Double, ByVal CenterX As Double)
        Dim II As Integer
        Dim ForcePos(2) As Double, HText As String

        Dim F As Force, EleF1 As List(Of Force)
        Dim coeff As Double, ForceMax As Double
        Dim LineMax As Line, LineMin As Line

        ' Unlike DrawingStress, the title is offset from the base point Y0 rather than from
        ' the top of the drawing.
        ForcePos(0) = X0 + CenterX
        ForcePos(1) = Y0 + 12
        HText = Text
        MDrawing.DrawingTitle(ForcePos, HText, True, _entityList)
        coeff = 0.4

        ' For this one title the scale grows tenfold, from 0.4 to 4, and Y0 moves up 8 units.
        ' That shift applies to the outline, the curve and both limit lines drawn below.
        If Text = "[--۪. ]" Then
            coeff = 4
            Y0 += 8
        End If
        DrawingElement(0.5, False, False, X0, Y0)
        ForceMax = 0

        EleF1 = New List(Of Force)
        For II = 0 To EleF.Count - 1
            F = New Force
            F.Fi = New Double() {EleF(II).Fi(0), 0, 0}
            F.Fj = New Double() {EleF(II).Fj(0), 0, 0}
            F.EleID = EleF(II).EleID
            F.NI = EleF(II).NI
            F.NJ = EleF(II).NJ
            ForceMax = Max(ForceMax, Abs(EleF(II).Fi(0)))
            ForceMax = Max(ForceMax, Abs(EleF(II).Fj(0)))
            EleF1.Add(F)
        Next

        Call DrawMemberForces(X0, Y0, EleF1, 0, True, True, coeff)

        ' For this one title the max line is left out; the min line below is always drawn.
        If Text <> "[scm5 ]" Then
            LineMax = New Line
            LineMax.Pt1(0) = X0
            LineMax.Pt1(1) = Y0 + EleF(0).MaxKi * coeff
            LineMax.Pt2(0) = X0 + MaxX
            LineMax.Pt2(1) = Y0 + EleF(0).MaxKi * coeff
            LineMax.Layer = MDrawing.Layer_Max
            _entityList.Lines.Add(LineMax)
        End If

        LineMin = New Line
        LineMin.Pt1(0) = X0
        LineMin.Pt1(1) = Y0 + EleF(0).MinKi * coeff
        LineMin.Pt2(0) = X0 + MaxX
        LineMin.Pt2(1) = Y0 + EleF(0).MinKi * coeff
        LineMin.Layer = MDrawing.Layer_Min
        _entityList.Lines.Add(LineMin)
    End Sub


End Class
