Imports System.Math
Imports DataIO.ModEnumeration
''' <summary>
''' Supplies the pier front-view drawing routines for an abutment by taking the abutment solid from
''' the site data and handing line, polyline and bounding-box work to it. The top side block outline
''' is the only geometry built here, as a rectangle drawn from the origin.
''' </summary>
Public Class FrontAbutment
    Inherits FrontPier
    Private _AbutmentSolid As DataIO.AbutmentSolid
    Public Sub New(ByVal MySys As SystemData.Datas, ByVal Site As PierAltitude, ByVal List As Entity.List)
        MyBase.New(MySys, Site, List)
        _AbutmentSolid = Site.AbutmentSolid
    End Sub
    Public Overrides Sub GetPierFrontLines(ByVal Site As PierAltitude, ByVal DwgPierHeight As Double, ByRef PLs As List(Of Entity.Pline), ByRef Lis As List(Of Entity.Line))
        ' Both output lists are replaced with new empty lists before filling, so any lists the
        ' caller passed in are discarded.
        Lis = New List(Of Entity.Line)
        PLs = New List(Of Entity.Pline)
        _AbutmentSolid.GeFrontLines(DwgPierHeight, Lis, PLs)
    End Sub
    Public Overrides Sub GetTopBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Call _site.AbutmentSolid.GetPierTopBoundBox(MinPt, MaxPt)
    End Sub
    Public Overrides Sub GetBottomBoundingBox(ByRef MinPts As List(Of Entity.Point), ByRef MaxPts As List(Of Entity.Point))
        ' Negating the absolute height always cuts the mid section below the top, so a
        ' RealPierHeight of 5 or -5 both cut at -5.
        Dim MidSecs As List(Of Entity.Pline) = _site.AbutmentSolid.SecData.GetMidSection(-Math.Abs(RealPierHeight))
        Call _site.AbutmentSolid.GetPierBottomBoundBox(MidSecs, MinPts, MaxPts)
    End Sub
    Public Overrides Function GetTopSidePline() As Entity.Pline
        Dim StartAx As Double = 0.0
        Dim ResultPl As Entity.Pline = Nothing
        Dim ResultPt As Entity.Point
        Dim TemSideBlock As DataIO.DataSideBlock = Nothing
        StartAx = 0.0
        If Me._topSideBlock IsNot Nothing Then
            ' A missing block or a height of 0.01 or less yields Nothing rather than a degenerate
            ' rectangle.
            If Me._topSideBlock.Height > 0.01 Then
                TemSideBlock = Me._topSideBlock
            Else
                GoTo ExitPoint
            End If
        Else
            GoTo ExitPoint
        End If
        ResultPl = New Entity.Pline
        ResultPt = New Entity.Point
        ' The four corners run up, across and down. For example, Height 1.2 and LengthX 3 give
        ' (0,0), (0,1.2), (3,1.2), (3,0).
        ResultPt.Pt(0) = StartAx
        ResultPt.Pt(1) = 0.0
        ResultPl.Pts.Add(ResultPt)
        ResultPt = New Entity.Point
        ResultPt.Pt(0) = StartAx
        ResultPt.Pt(1) = TemSideBlock.Height
        ResultPl.Pts.Add(ResultPt)
        ResultPt = New Entity.Point
        ResultPt.Pt(0) = StartAx + TemSideBlock.LengthX
        ResultPt.Pt(1) = TemSideBlock.Height
        ResultPl.Pts.Add(ResultPt)
        ResultPt = New Entity.Point
        ResultPt.Pt(0) = StartAx + TemSideBlock.LengthX
        ResultPt.Pt(1) = 0.0
        ResultPl.Pts.Add(ResultPt)
        TemSideBlock = Nothing
ExitPoint:
        Return ResultPl
    End Function
End Class
