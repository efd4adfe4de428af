Imports System.Math
Imports System.Windows.Forms
Imports Entity
Imports Shape

''' <summary>
''' Turns the sizes held in Size into plan geometry: layer outlines, pile circles, the bounding box
''' and the base lines for dimensions.
''' </summary>
Public Class BasePlane
    Public Size As DataBase

    Public Sub New(ByVal Size As DataBase)
        Me.Size = Size
    End Sub

    Public Function GetBaseOutLine() As List(Of Pline)
        If Me.Size.ShapeID = BaseShapeID.工形 Then
            If Me.Size.I_ShapeY = False Then
                Return GetWbaseO()
            Else
                Return GetIbaseO()
            End If
        ElseIf Me.Size.ShapeID = BaseShapeID.王形 Then
            If Me.Size.I_ShapeY = False Then
                Return GetWUbaseO()
            Else
                Return GetIUbaseO()
            End If
        End If
        Return GetHbaseOutLine()
    End Function
    ''' <summary>
    ''' Each pile takes its x from row 0 and its y from row 1 of PileCenter, column I. A diameter of
    ''' 600 gives radius 300. PileNum = 0 returns an empty list.
    ''' </summary>
    Public Function GetPileOutLine() As List(Of Circle)
        Dim pl As Circle
        Dim I As Integer
        Dim NUM As Integer
        NUM = Size.PileNum

        Dim ListL As New List(Of Circle)

        For I = 0 To NUM - 1
            pl = New Circle()
            pl.Radius = Size.PileDiameter / 2
            pl.Center(0) = Size.PileCenter(0, I)
            pl.Center(1) = Size.PileCenter(1, I)
            ListL.Add(pl)
        Next

        Return ListL
    End Function
    ''' <summary>
    ''' MinPt and MaxPt serve first as scratch for each outline's own box, and are then overwritten
    ''' with the running extremes. The sentinels of ±100000 are replaced by the first outline's
    ''' values.
    ''' </summary>
    Public Sub GetBottomBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Dim I As Integer
        Dim Maxx As Double = -100000, Maxy As Double = -100000
        Dim Minx As Double = 100000, Miny As Double = 100000
        ReDim MinPt(2)
        ReDim MaxPt(2)
        With GetBaseOutLine()
            For I = 0 To .Count - 1
                .Item(I).GetBoundingBox(MinPt, MaxPt)
                Maxx = Max(Maxx, MaxPt(0))
                Maxy = Max(Maxy, MaxPt(1))
                Minx = Min(Minx, MinPt(0))
                Miny = Min(Miny, MinPt(1))
            Next
            MinPt(0) = Minx
            MinPt(1) = Miny
            MaxPt(0) = Maxx
            MaxPt(1) = Maxy
        End With
    End Sub
    ''' <summary>
    ''' Builds a new array on each read, so the base point is always (0, 0, 0) and callers may
    ''' change it freely.
    ''' </summary>
    Public ReadOnly Property BasePt() As Double()
        Get
            Dim Pt(2) As Double
            Pt(0) = 0 : Pt(1) = 0
            Return Pt
        End Get
    End Property
    ''' <summary>
    ''' Layers 1 to 4 take their sizes from LengthXn and WidthYn in layer order. The list keeps that
    ''' order, which GetSolids relies on to pair each outline with its depth range.
    ''' </summary>
    Private Function GetHbaseOutLine() As List(Of Pline)
        Dim LayerNum As Integer
        Dim Shape() As Shape.Rectangle
        LayerNum = Size.LayerNum
        ReDim Shape(LayerNum - 1)
        Shape(0) = New Shape.Rectangle
        Shape(0).Width = Size.LengthX1
        Shape(0).Height = Size.WidthY1
        If LayerNum > 1 Then
            Shape(1) = New Shape.Rectangle
            Shape(1).Width = Size.LengthX2
            Shape(1).Height = Size.WidthY2
        End If
        If LayerNum > 2 Then
            Shape(2) = New Shape.Rectangle
            Shape(2).Width = Size.LengthX3
            Shape(2).Height = Size.WidthY3
        End If
        If LayerNum > 3 Then
            Shape(3) = New Shape.Rectangle
            Shape(3).Width = Size.LengthX4
            Shape(3).Height = Size.WidthY4
        End If
        Dim I As Integer
        Dim BaseOutLine As New List(Of Entity.Pline)
        For I = 0 To UBound(Shape)
            BaseOutLine.Add(Shape(I).GetOutLine())
        Next
        Return BaseOutLine
    End Function

    Private Function GetIbaseO() As List(Of Pline)
        Dim Shape(0) As Shape.I_Shape
        Shape(0) = New Shape.I_Shape
        Shape(0).TopWidth = Size.I_Width
        Shape(0).LowWidth = Size.I_Width
        Shape(0).Height = Size.I_Height
        Shape(0).MidWidth = Size.I_inWidth
        Shape(0).MidHeight = Size.I_inHeight
        Shape(0).DX = Size.I_DX
        Shape(0).DY = Size.I_DY
        Shape(0).YDir = Size.I_ShapeY

        Dim BaseOutLine As New List(Of Entity.Pline)
        BaseOutLine.Add(Shape(0).GetOutLine())
        Return BaseOutLine
    End Function
    ''' <summary>
    ''' The same parameter mapping as GetIbaseO, applied to a WangShape.
    ''' </summary>
    Private Function GetIUbaseO() As List(Of Pline)
        Dim Shape(0) As Shape.WangShape
        Shape(0) = New Shape.WangShape
        Shape(0).TopWidth = Size.I_Width
        Shape(0).LowWidth = Size.I_Width
        Shape(0).Height = Size.I_Height
        Shape(0).MidWidth = Size.I_inWidth
        Shape(0).MidHeight = Size.I_inHeight
        Shape(0).DX = Size.I_DX
        Shape(0).DY = Size.I_DY
        Shape(0).YDir = Size.I_ShapeY

        Dim BaseOutLine As New List(Of Entity.Pline)
        BaseOutLine.Add(Shape(0).GetOutLine())
        Return BaseOutLine
    End Function
    Private Function GetWbaseO() As List(Of Pline)
        Dim PList As List(Of Pline) = GetIbaseO()
        Dim pl As Pline
        pl = PList.Item(0).Rotate(Nothing, 2 * Math.Atan(1))
        PList = New List(Of Pline)
        PList.Add(pl)
        Return PList
    End Function
    Private Function GetWUbaseO() As List(Of Pline)
        Dim PList As List(Of Pline) = GetIUbaseO()
        Dim pl As Pline
        pl = PList.Item(0).Rotate(Nothing, 2 * Math.Atan(1))
        PList = New List(Of Pline)
        PList.Add(pl)
        Return PList
    End Function
    ''' <summary>
    ''' The line runs along the bottom edge, centred on the origin. For BottomLengthX = 2000 and
    ''' BottomWidthY = 1600 it goes from (-1000, -800) to (1000, -800).
    ''' </summary>
    Public Function GetBaseLengthDimBaseLine() As Entity.Line
        Dim line As New Entity.Line
        Dim y As Double
        y = -Size.BottomWidthY / 2
        line.Pt1(0) = -Size.BottomLengthX / 2
        line.Pt1(1) = y
        line.Pt2(0) = Size.BottomLengthX / 2
        line.Pt2(1) = y

        Return line
    End Function

    ''' <summary>
    ''' The line runs along the left edge, at x = -BottomLengthX / 2, from -BottomWidthY / 2 up to
    ''' +BottomWidthY / 2.
    ''' </summary>
    Public Function GetBaseWidethDimBaseLine() As Entity.Line
        Dim line As New Entity.Line
        Dim x As Double
        x = -Size.BottomLengthX / 2
        line.Pt1(0) = x
        line.Pt1(1) = -Size.BottomWidthY / 2
        line.Pt2(0) = x
        line.Pt2(1) = Size.BottomWidthY / 2

        Return line
    End Function
End Class

''' <summary>
''' Stacks the plan outlines into a layered solid and returns its front and side projection lines.
''' </summary>
Public Class BaseSolid
    Public Size As DataBase

    Public Front As BaseFront
    Public Lateral As BaseLateral
    Public Plane As BasePlane
    Public Solid As Shape.Solid

    Private TempPanel As Panel
    Public Sub New(ByVal Size As DataBase)
        Me.Size = Size
        TempPanel = TempPanel
        Init()
    End Sub

    ''' <summary>
    ''' Front, Lateral and Plane are all built from the same Size the constructor received.
    ''' </summary>
    Private Sub Init()
        Me.Plane = New BasePlane(Size)
        Me.Front = New BaseFront(Size)
        Me.Lateral = New BaseLateral(Size)
    End Sub

    ''' <summary>
    ''' Solid is Nothing until this runs, so GetSolid must be called before GeLateralPlines or
    ''' GeFrontPlines.
    ''' </summary>
    Public Sub GetSolid()
        Dim solidList As List(Of SolidUnit) = GetSolids()
        Me.Solid = New Shape.Solid(solidList)
        Me.Solid.GetFrontLine()
        Me.Solid.GetLateralLine(True)
    End Sub


    ''' <summary>
    ''' The returned list holds the converted LateralXLine entries first, then copies of the
    ''' LateralVLine polylines.
    ''' </summary>
    Public Function GeLateralPlines() As List(Of Pline)
        Dim XX As Line() = Me.Solid.LateralXLine
        Dim VV As Pline() = Me.Solid.LateralVLine
        Dim ListPlines As List(Of Pline) = New List(Of Pline)
        Dim I As Integer
        For I = 0 To UBound(XX)
            ListPlines.Add(XX(I).ToPline)
        Next
        For I = 0 To UBound(VV)
            ListPlines.Add(VV(I).Copy(False))
        Next
        Return ListPlines
    End Function


    ''' <summary>
    ''' Has the same ordering as GeLateralPlines, but reads the front arrays instead.
    ''' </summary>
    Public Function GeFrontPlines() As List(Of Pline)
        Dim XX As Line() = Me.Solid.FrontXLine
        Dim VV As Pline() = Me.Solid.FrontVLine
        Dim ListPlines As List(Of Pline) = New List(Of Pline)
        Dim I As Integer
        For I = 0 To UBound(XX)
            ListPlines.Add(XX(I).ToPline)
        Next
        For I = 0 To UBound(VV)
            ListPlines.Add(VV(I).Copy(False))
        Next
        Return ListPlines
    End Function
    ''' <summary>
    ''' Reads each outline's extreme points through GetMinPt and GetMaxPt and widens the box in x
    ''' and y.
    ''' </summary>
    Public Sub GetBaseBoundBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Dim BaseOutLine As List(Of Pline) = Me.Plane.GetBaseOutLine
        ReDim MinPt(2)
        ReDim MaxPt(2)
        Dim tempMinPt() As Double
        Dim tempMaxPt() As Double
        Dim I As Integer
        For I = 0 To BaseOutLine.Count - 1
            tempMinPt = BaseOutLine.Item(I).GetMinPt.Pt
            tempMaxPt = BaseOutLine.Item(I).GetMaxPt.Pt
            MinPt(0) = Min(MinPt(0), tempMinPt(0))
            MinPt(1) = Min(MinPt(1), tempMinPt(1))
            MaxPt(0) = Max(MaxPt(0), tempMaxPt(0))
            MaxPt(1) = Max(MaxPt(1), tempMaxPt(1))
        Next
    End Sub
    ''' <summary>
    ''' Builds one SolidUnit per layer. Its top sits at the previous layer's LayerYi value (0 for
    ''' the first layer) and its bottom at its own. For LayerYi = {300, 700}, layer 0 spans 0 to 300
    ''' and layer 1 spans 300 to 700. The plan outline needs at least LayerNum items.
    ''' </summary>
    Public Function GetSolids() As List(Of SolidUnit)
        Dim List As New List(Of SolidUnit)
        Dim BaseOutLine As List(Of Pline) = Me.Plane.GetBaseOutLine
        Dim Layer As Integer = Size.LayerNum
        Dim HArea() As Double = Size.LayerYi
        Dim Hup, HDown As Double
        Dim I, K As Integer
        For I = 0 To Layer - 1
            If I = 0 Then
                Hup = 0.0#
            Else
                Hup = HArea(I - 1)
            End If
            HDown = HArea(I)
            Dim ptList As New Pline
            For K = 0 To BaseOutLine(I).Pts.Count - 1
                Dim Point As New Point
                ' Cloning the coordinate array means setting Z below leaves the plan outline's
                ' point untouched.
                Point.Pt = BaseOutLine(I).Pts(K).Pt.Clone
                Point.Pt(2) = Hup
                ptList.Pts.Add(Point)
            Next
            Dim baseListdown As New Pline
            ' Builds a second copy of the same outline, placed at the layer's bottom depth.
            For K = 0 To BaseOutLine(I).Pts.Count - 1
                Dim Point As New Point
                Point.Pt = BaseOutLine(I).Pts(K).Pt.Clone
                Point.Pt(2) = HDown
                baseListdown.Pts.Add(Point)
            Next
            Dim SolutUnit As New SolidUnit(ptList, baseListdown, Hup, HDown, 0.0#, 0.0#)
            List.Add(SolutUnit)
        Next
        Return List
    End Function

End Class
