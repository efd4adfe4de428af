Imports System.Math
Imports Maths.Geometry
Imports Entity
Imports Maths.StringPlus
Imports SystemData
''' <summary>
''' Builds a radius annotation: an arrow at the middle of a sampled arc, a radius text centred
''' beside it, and an outline from arc end to corner to arc end. AddLList puts these into an entity
''' list.
''' </summary>
Public Class DimRadius
    ''' <summary>
    ''' MyArcCenter must hold at least 17 points, because entries 0, 8 and 16 are read.
    ''' </summary>
    Dim MyArcCenter As Entity.Point(), MyCorner(), MyRadius As Double, MyTextAtInner As Boolean
    Public Arrow As Entity.Arrow, CornerPLine As Entity.Pline
    Public Txt As Entity.Text
    Dim MySys As Datas
    Public Sub New(ByVal MySys As Datas, ByVal ArcPoint() As Entity.Point, ByVal Corner() As Double, ByVal Radius As Double, Optional ByVal TextAtInner As Boolean = True, Optional ByVal RadiusTxt As String = "")
        Me.MySys = MySys
        MyArcCenter = ArcPoint
        MyCorner = Corner
        MyRadius = Radius
        MyTextAtInner = TextAtInner
        ' All entities are built here, so AddLList only adds what this call produced.
        DimRadius(RadiusTxt)
    End Sub
    ''' <summary>
    ''' The fillet of Radius at Corner between the lines to LeftPt and RightPt, sampled as 17 arc
    ''' points (the section drawing of 001 calls this form). The second flag has no counterpart here.
    ''' </summary>
    Public Sub New(ByVal MySys As Datas, ByVal LeftPt() As Double, ByVal Corner() As Double, ByVal RightPt() As Double, ByVal Radius As Double, ByVal TextAtInner As Boolean, ByVal Flag As Boolean, ByVal RadiusTxt As String)
        Me.New(MySys, Entity.Point.DivideArcPoint(LeftPt, Corner, RightPt, Radius, 16), Corner, Radius, TextAtInner, RadiusTxt)
    End Sub
    ''' <summary>
    ''' The radius of a circle from Center to ArcPt on it, with the given text (the pile drawing of
    ''' 005 calls this form): all 17 arc points stand at ArcPt, so the outline is the radius line.
    ''' </summary>
    Public Sub New(ByVal MySys As Datas, ByVal Center() As Double, ByVal ArcPt() As Double, ByVal RadiusTxt As String, ByVal TextAtInner As Boolean)
        Me.New(MySys, Enumerable.Range(0, 17).Select(Function(i) New Entity.Point With {.Pt = CType(ArcPt.Clone, Double())}).ToArray, Center, Distance(Center, ArcPt), TextAtInner, RadiusTxt)
    End Sub
    Private Sub DimRadius(ByVal RadiusTxt As String)
        If StringTable.GetFlag(44) Then Exit Sub
        If MyArcCenter Is Nothing Then Exit Sub
        Dim ArrowSize As Double
        Dim Point As Entity.Point
        Dim Pt10X(2) As Double, Pt12X(2) As Double, Pt13X(2) As Double

        ' The corner outline runs entry 0 → corner → entry 16, using cloned coordinates.
        CornerPLine = New Entity.Pline
        Point = New Entity.Point
        Point.Pt = DirectCast(MyArcCenter(0).Pt.Clone, System.Double())
        CornerPLine.Pts.Add(Point)
        Point = New Entity.Point
        Point.Pt = DirectCast(MyCorner.Clone, System.Double())
        CornerPLine.Pts.Add(Point)
        Point = New Entity.Point
        Point.Pt = DirectCast(MyArcCenter(16).Pt.Clone, System.Double())
        CornerPLine.Pts.Add(Point)

        Pt10X = DirectCast(MyArcCenter(0).Pt.Clone, System.Double())
        Pt12X = DirectCast(MyArcCenter(16).Pt.Clone, System.Double())
        Txt = New Entity.Text
        ' Without a supplied text, the radius text is a StringTable prefix followed by
        ' DimTextReplace(MyRadius).
        If RadiusTxt = "" Then
            Txt.TextString = StringTable.GetString(54) & MySys.DimTextReplace(MyRadius)
        Else
            Txt.TextString = RadiusTxt
        End If
        Dim TextLength As Double
        TextLength = Txt.Length
        Arrow = New Entity.Arrow
        Arrow.VertexPt = DirectCast(MyArcCenter(8).Pt.Clone, System.Double())
        ArrowSize = MySys.SetDWG.ArrowSize
        ' A positive distance from the vertex toward the corner is used when the text goes
        ' outside, and a negative one when it goes inside.
        If Not MyTextAtInner Then
            Arrow.ArrowEndPt = PointAtLine(ArrowSize, Arrow.VertexPt, MyCorner)
        Else
            Arrow.ArrowEndPt = PointAtLine(-ArrowSize, Arrow.VertexPt, MyCorner)
        End If
        ' The tail extends past the arrow end by ArrowSize plus TextLength; with ArrowSize 3 and a
        ' text length of 12, the distance is -15.
        Arrow.EndPt = PointAtLine(-ArrowSize - TextLength, Arrow.ArrowEndPt, Arrow.VertexPt)
        Arrow.ArrowEndWidth = 0.3
        Arrow.AddLine = True
        Dim dLine As New Entity.Line
        dLine.Pt1 = DirectCast(Arrow.ArrowEndPt.Clone, System.Double())
        dLine.Pt2 = DirectCast(Arrow.EndPt.Clone, System.Double())
        Txt.Height = MySys.SetDWG.DimTextH
        ' The text is centred on the segment from the arrow end to the tail end.
        Entity.Text.GetTextCenterInsertPt(Txt, dLine, False)
    End Sub
    ''' <summary>
    ''' The corner outline is added only when it was built and AddCornerLine is True, and it goes on
    ''' the layer given by StringTable string 60. The arrow and the text are always added.
    ''' </summary>
    Public Sub AddLList(ByVal List As Entity.List, Optional ByVal AddCornerLine As Boolean = True)
        If CornerPLine Is Nothing = False And AddCornerLine = True Then
            CornerPLine.Layer = StringTable.GetString(60)
            List.PLines.Add(CornerPLine)
        End If
        List.Arrows.Add(Arrow)
        List.Texts.Add(Txt)
    End Sub
End Class
