Option Strict Off
Imports System.Math
Imports Shape
Imports Entity
Imports CadDxf

Public Class AbutmentSolid
    ''' <summary>
    ''' Front-view geometry; the constructor builds it, and GeLateralLines later reads its LeftData
    ''' and RightData outlines as the corner references for trimming side-view edges.
    ''' </summary>
    Public Front As PierFront
    ''' <summary>
    ''' Side-view geometry; GeFrontLines uses its LeftData/RightData for the wall edges and its
    ''' LeftDataA/RightDataA for the column edges.
    ''' </summary>
    Public Lateral As AbutmentLateral
    ''' <summary>
    ''' Built by Geo from the column section units; stays Nothing if either section query returns
    ''' Nothing.
    ''' </summary>
    Public ColumnSolid As Solid
    Public WallSolid As Solid
    Public SecData As AbutmentSec
    Public DataMain As PierMain

    ''' <summary>
    ''' GetGeometry runs on Front and Lateral here, and Geo runs last, so every public method sees
    ''' fully built outlines and solids.
    ''' </summary>
    Sub New(ByVal DataMain As PierMain)
        Me.DataMain = DataMain
        Front = New PierFront(DataMain)
        Front.GetGeometry()
        Lateral = New AbutmentLateral(DataMain)
        Lateral.GetGeometry()
        SecData = New AbutmentSec(DataMain)
        Geo()
    End Sub

    ''' <summary>
    ''' 实体模型
    ''' </summary>
    Private Sub Geo()
        '-----------------------------------------------------------------------------
        Dim ColSolid As List(Of SolidUnit) = SecData.GetColumnSolid '桩身实体
        ' One list of units per wall; Geo merges them into a single solid.
        Dim WallSol() As List(Of SolidUnit) = SecData.GetWallSolid '侧墙实体
        ' If either query returns Nothing, both solids stay Nothing, and the two line methods then
        ' return without touching their ByRef outputs.
        If WallSol Is Nothing Or ColSolid Is Nothing Then Exit Sub
        '-----------------------------------------------------------------------------
        Dim i As Int32, J As Int32 '局域变量
        Dim WallUnits As New List(Of SolidUnit)
        ' Flattens the per-wall lists in array order, so WallSolid.Units(0) is the first unit of
        ' the first wall.
        For i = 0 To UBound(WallSol)
            For J = 0 To WallSol(i).Count - 1
                WallUnits.Add(WallSol(i)(J))
            Next
        Next
        WallSolid = New Solid(WallUnits)
        ColumnSolid = New Solid(ColSolid)
    End Sub

    ''' <summary>
    ''' Collects horizontal and vertical side-view edges from both solids into one pool, then keeps
    ''' and trims them against the front outlines at the given pier height.
    ''' </summary>
    Public Sub GeLateralLines(ByVal PierHeight As Double, ByRef Lines As List(Of Line), ByRef PLines As List(Of Pline))
        If WallSolid Is Nothing Or ColumnSolid Is Nothing Then Exit Sub
        '抽取棱线
        WallSolid.GetLateralLine(False)
        ColumnSolid.GetLateralLine(True)
        '修剪棱线
        Dim i As Int32
        Dim tmpLX As New List(Of Line)
        Dim tmpLY As New List(Of Pline)
        For i = 0 To UBound(WallSolid.LateralXLine)
            tmpLX.Add(WallSolid.LateralXLine(i))
        Next
        For i = 0 To UBound(WallSolid.LateralVLine)
            tmpLY.Add(WallSolid.LateralVLine(i))
        Next
        For i = 0 To UBound(ColumnSolid.LateralXLine)
            tmpLX.Add(ColumnSolid.LateralXLine(i))
        Next
        For i = 0 To UBound(ColumnSolid.LateralVLine)
            tmpLY.Add(ColumnSolid.LateralVLine(i))
        Next
        ' Cleared so that the outputs hold only what GetTwoLines builds.
        Lines = Nothing
        PLines = Nothing
        GetTwoLines(Front.LeftData, Front.RightData, PierHeight, tmpLX, tmpLY, Lines, PLines)
    End Sub
    ''' <summary>
    ''' Wall and column edges are filtered separately because each is checked against a different
    ''' pair of side outlines; the results are joined with wall edges first.
    ''' </summary>
    Public Sub GeFrontLines(ByVal PierHeight As Double, ByRef Lines As List(Of Line), ByRef PLines As List(Of Pline))
        If WallSolid Is Nothing Or ColumnSolid Is Nothing Then Exit Sub
        '抽取棱线
        WallSolid.GetFrontLine()
        ColumnSolid.GetFrontLine()
        '修剪棱线
        Dim i As Int32
        Dim tmpLX As New List(Of Line)
        Dim tmpLY As New List(Of Pline)
        For i = 0 To UBound(WallSolid.FrontXLine)
            tmpLX.Add(WallSolid.FrontXLine(i))
        Next
        For i = 0 To UBound(WallSolid.FrontVLine)
            tmpLY.Add(WallSolid.FrontVLine(i))
        Next
        Dim Line1, Line2 As List(Of Line)
        Dim Pline1, Pline2 As List(Of Pline)
        ' Line1 and Pline1 receive new lists from GetTwoLines.
        GetTwoLines(Lateral.LeftData, Lateral.RightData, PierHeight, tmpLX, tmpLY, Line1, Pline1)


        Dim tmpLX2 As New List(Of Line)
        Dim tmpLY2 As New List(Of Pline)
        For i = 0 To UBound(ColumnSolid.FrontXLine)
            tmpLX2.Add(ColumnSolid.FrontXLine(i))
        Next
        For i = 0 To UBound(ColumnSolid.FrontVLine)
            tmpLY2.Add(ColumnSolid.FrontVLine(i))
        Next
        GetTwoLines(Lateral.LeftDataA, Lateral.RightDataA, PierHeight, tmpLX2, tmpLY2, Line2, Pline2)

        ' Fresh lists, so any earlier contents of the caller's lists are dropped.
        Lines = New List(Of Line)
        PLines = New List(Of Pline)
        If Not Line1 Is Nothing Then
            For i = 0 To Line1.Count - 1
                Lines.Add(Line1(i))
            Next
        End If
        If Not Line2 Is Nothing Then
            For i = 0 To Line2.Count - 1
                Lines.Add(Line2(i))
            Next
        End If

        If Not Pline1 Is Nothing Then
            For i = 0 To Pline1.Count - 1
                PLines.Add(Pline1(i))
            Next
        End If

        If Not Pline2 Is Nothing Then
            For i = 0 To Pline2.Count - 1
                PLines.Add(Pline2(i))
            Next
        End If

    End Sub

    Public Function GetLateralTopline() As Line
        Dim Pl As Pline = ColumnSolid.Units(0).PLineI.Copy
        Dim PtMin As Point = Pl.GetMinPt
        Dim PtMax As Point = Pl.GetMaxPt
        Dim L As New Line
        L.Pt1(0) = PtMin.Pt(1)
        L.Pt1(1) = PtMin.Pt(2)
        L.Pt2(0) = PtMax.Pt(1)
        L.Pt2(1) = PtMax.Pt(2)
        Return L
    End Function

    ''' <summary>
    ''' 取桥台最上面的四边形
    ''' </summary>
    Public Function GetPierTopPline() As List(Of Pline)
        Dim Pls As New List(Of Pline)
        Dim PlIIIJ As Pline = ColumnSolid.Units(0).PLineI.Copy
        Dim PlIIIIJ As Pline = ColumnSolid.Units(0).PLineJ.Copy
        Pls.Add(PlIIIJ)
        If Not Pline.CoinSide(PlIIIJ, PlIIIIJ) Then Pls.Add(PlIIIIJ)
        PlIIIJ = WallSolid.Units(0).PLineI.Copy
        Pls.Add(PlIIIJ)
        Return Pls
    End Function

    Public Sub GetPierTopBoundBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Dim Pl As Pline = WallSolid.Units(0).PLineI
        Dim PlJ As Pline = WallSolid.Units(0).PLineJ
        Dim PlMinPt() As Double = Pl.GetMinPt.Pt
        Dim PlJMinPt() As Double = PlJ.GetMinPt.Pt
        Dim PlMaxPt() As Double = Pl.GetMaxPt.Pt
        Dim PlJMaxPt() As Double = PlJ.GetMaxPt.Pt
        Dim MinPt1() As Object = {Min(PlMinPt(0), PlJMinPt(0)), Min(PlMinPt(1), PlJMinPt(1)), Min(PlMinPt(2), PlJMinPt(2))}
        Dim MaxPt1() As Object = {Max(PlMaxPt(0), PlJMaxPt(0)), Max(PlMaxPt(1), PlJMaxPt(1)), Max(PlMaxPt(2), PlJMaxPt(2))}

        Pl = ColumnSolid.Units(0).PLineI
        PlJ = ColumnSolid.Units(0).PLineJ
        PlMinPt = Pl.GetMinPt.Pt
        PlJMinPt = PlJ.GetMinPt.Pt
        PlMaxPt = Pl.GetMaxPt.Pt
        PlJMaxPt = PlJ.GetMaxPt.Pt
        Dim MinPt2() As Object = {Min(PlMinPt(0), PlJMinPt(0)), Min(PlMinPt(1), PlJMinPt(1)), Min(PlMinPt(2), PlJMinPt(2))}
        Dim MaxPt2() As Object = {Max(PlMaxPt(0), PlJMaxPt(0)), Max(PlMaxPt(1), PlJMaxPt(1)), Max(PlMaxPt(2), PlJMaxPt(2))}

        ' ReDim gives the caller new three-element arrays in place of any arrays passed in.
        ReDim MinPt(2)
        ReDim MaxPt(2)
        MinPt(0) = Min(MinPt1(0), MinPt2(0))
        MinPt(1) = Min(MinPt1(1), MinPt2(1))
        MinPt(2) = Min(MinPt1(2), MinPt2(2))
        MaxPt(0) = Max(MaxPt1(0), MaxPt2(0))
        MaxPt(1) = Max(MaxPt1(1), MaxPt2(1))
        MaxPt(2) = Max(MaxPt1(2), MaxPt2(2))
    End Sub

    ''' <summary>
    ''' Gives one min/max pair per polyline, in input order. On Nothing or an empty list it exits at
    ''' once and leaves both outputs unchanged.
    ''' </summary>
    Public Sub GetPierBottomBoundBox(ByVal Pls As List(Of Pline), ByRef MinPts As List(Of Point), ByRef MaxPts As List(Of Point))
        If Pls Is Nothing OrElse Pls.Count = 0 Then Exit Sub
        MinPts = New List(Of Point)
        MaxPts = New List(Of Point)
        For i = 0 To Pls.Count - 1
            Dim MinPt As Point = Pls(i).GetMinPt
            Dim MaxPt As Point = Pls(i).GetMaxPt
            MinPts.Add(MinPt)
            MaxPts.Add(MaxPt)
        Next
    End Sub

    ''' <summary>
    ''' A horizontal edge is kept only if its average Y is within 0.001 of a sharp corner (radius
    ''' below 0.001) of either outline. For example, an edge from (0, -2.5) to (3, -2.5) has v =
    ''' -2.5 and matches a corner at Y -2.5.
    ''' </summary>
    Private Sub GetTwoLines(ByVal Pline1 As Shape.Curve, ByVal Pline2 As Shape.Curve, _
                           ByVal PierHeight As Double, ByVal LineX As List(Of Line), _
                           ByVal LineY As List(Of Pline), _
                           ByRef OutLines As List(Of Line), ByRef OutPlines As List(Of Pline))
        Dim i, j As Int32
        Dim L1 As Line = MakeXLine(PierHeight)
        Dim v, x, r As Double
        '对一个立面的棱线进行修减
        For i = 0 To LineX.Count - 1
            If Not LineX(i) Is Nothing Then
                ' Edges start disabled, so edges that match no corner are dropped below.
                LineX(i).Enabled = False
                v = (LineX(i).Pt1(1) + LineX(i).Pt2(1)) / 2
                For j = 0 To Pline2.Corner.Count - 1
                    x = Pline2.Corner(j).Pt(1)
                    r = Pline2.Corner(j).Radius
                    If r < 0.001 Then
                        If Abs(v - x) < 0.001 Then
                            LineX(i).Enabled = True
                            LineX(i).Layer = DxfLayer.Axis
                            Exit For
                        End If
                    End If
                Next
                ' This check runs after the Pline2 check, so an edge that matches corners on both
                ' outlines ends on the Pile layer, not Axis.
                For j = 0 To Pline1.Corner.Count - 1
                    x = Pline1.Corner(j).Pt(1)
                    r = Pline1.Corner(j).Radius
                    If r < 0.001 Then
                        If Abs(v - x) < 0.001 Then
                            LineX(i).Enabled = True
                            LineX(i).Layer = DxfLayer.Pile
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
        OutLines = New List(Of Line)
        For i = 0 To LineX.Count - 1
            If Not LineX(i) Is Nothing AndAlso LineX(i).Enabled Then
                ' Every enabled edge is trimmed against the pier-height line, and a Nothing result
                ' is skipped. Vertical polylines get no corner check; they are only trimmed.
                Dim L As Line = GetTrim.TrimRight(LineX(i), L1, False)
                If Not L Is Nothing Then OutLines.Add(L)

            End If
        Next
        OutPlines = New List(Of Pline)
        For i = 0 To LineY.Count - 1
            Dim Pl As Pline = GetTrim.TrimRight(LineY(i), L1, False)
            If Not Pl Is Nothing Then OutPlines.Add(Pl)
        Next
    End Sub
    ''' <summary>
    ''' Only the magnitude of the height is used, so 8 and -8 both give the line y = -8, running
    ''' from x = -100 to x = 100.
    ''' </summary>
    Private Function MakeXLine(ByVal PierHeight As Double) As Line
        Dim X As New Line
        X.Pt1(0) = -100
        X.Pt1(1) = -Abs(PierHeight)
        X.Pt2(0) = 100
        X.Pt2(1) = -Abs(PierHeight)
        Return X
    End Function

End Class
