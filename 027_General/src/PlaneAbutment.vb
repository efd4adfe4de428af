Imports Entity
Imports DataIO
Imports SystemData

Public Class PlaneAbutment
    Inherits PlanePier

    ''' <summary>
    ''' Hands everything to the PlanePier constructor; no abutment-specific state is set up here.
    ''' </summary>
    Public Sub New(ByVal MySys As SystemData.Datas, ByVal Site As PierAltitude, ByVal List As List)
        MyBase.New(MySys, Site, List)
    End Sub

    Public Overrides Sub GetTopOutline(ByRef PLs() As System.Collections.Generic.List(Of Pline), ByRef Lis() As System.Collections.Generic.List(Of Line))
        ' Abutments return no loose lines, so callers must handle Lis being Nothing and rely only
        ' on PLs.
        Lis = Nothing
        ' The array is rebuilt with exactly one polyline, the abutment top outline, replacing
        ' anything the caller passed in.
        ReDim PLs(0)
        PLs(0) = _site.AbutmentSolid.GetPierTopPline

        '对于后面的桥台，只绘制左半部分
        If _site.PierType = PierTypeID.终点桥台 Then
            ' Only the end abutment takes this branch; its outline is mirrored about a line built
            ' from the negated PierEx, while the start abutment keeps the outline as returned.
            Dim Lx As Line = CreateMirrorLine(-_site.PierEx)
            ChangeCoord.Mirror(PLs(0), Lx)
        End If
    End Sub

    ''' <summary>
    ''' Builds up to four polylines spanning X from 0 to LengthX: a top band and an optional lower
    ''' step for each side block. A block is skipped if it is Nothing or its Height is 0.01 or less,
    ''' and the list comes back empty if both are skipped.
    ''' </summary>
    Public Overrides Function GetTopSideLines(ByVal LeftZ As Double, ByVal RightZ As Double) As System.Collections.Generic.List(Of Pline)
        Dim Pls As New System.Collections.Generic.List(Of Pline)
        Dim NewPl As Pline
        Dim NewPt As Point

        '绘制内侧顶部
        If _leftTopSide IsNot Nothing AndAlso _leftTopSide.Height > 0.01 Then
            ' The inner block grows toward +Y from SideZ + SideDZ. For example, SideZ=2,
            ' SideDZ=0.5, WidthTop=1 and LengthX=3 give the points (0,2.5), (0,3.5), (3,3.5) and
            ' (3,2.5).
            With _leftTopSide
                NewPl = New Pline
                NewPt = New Point
                NewPt.Pt(0) = 0
                NewPt.Pt(1) = .SideZ + .SideDZ
                NewPl.Pts.Add(NewPt)
                NewPt = New Point
                NewPt.Pt(0) = 0
                NewPt.Pt(1) = .SideZ + .SideDZ + .WidthTop
                NewPl.Pts.Add(NewPt)
                NewPt = New Point
                NewPt.Pt(0) = .LengthX
                NewPt.Pt(1) = .SideZ + .SideDZ + .WidthTop
                NewPl.Pts.Add(NewPt)
                NewPt = New Point
                NewPt.Pt(0) = .LengthX
                NewPt.Pt(1) = .SideZ + .SideDZ
                NewPl.Pts.Add(NewPt)
                ' The first point is added again only when SideDZ is not about zero, which closes
                ' the band. With SideDZ near 0, the edge at SideZ is left undrawn and the shape
                ' stays open on three sides.
                If Math.Abs(.SideDZ) > 0.001 Then
                    NewPl.Pts.Add(NewPl.Pts(0))
                End If
                Pls.Add(NewPl)


                ' A lower step is drawn only when the bottom is wider than the top by more than
                ' 0.001. Continuing the example with WidthBottom=1.4, the step spans Y 3.5 to 3.9
                ' and is left open along Y 3.5, where it meets the top band.
                If .WidthBottom - .WidthTop > 0.001 Then
                    '绘制倒台的下部
                    NewPl = New Pline

                    NewPt = New Point
                    NewPt.Pt(0) = 0
                    NewPt.Pt(1) = .SideZ + .SideDZ + .WidthTop
                    NewPl.Pts.Add(NewPt)

                    NewPt = New Point
                    NewPt.Pt(0) = 0
                    NewPt.Pt(1) = .SideZ + .SideDZ + .WidthBottom
                    NewPl.Pts.Add(NewPt)

                    NewPt = New Point
                    NewPt.Pt(0) = .LengthX
                    NewPt.Pt(1) = .SideZ + .SideDZ + .WidthBottom
                    NewPl.Pts.Add(NewPt)

                    NewPt = New Point
                    NewPt.Pt(0) = .LengthX
                    NewPt.Pt(1) = .SideZ + .SideDZ + .WidthTop
                    NewPl.Pts.Add(NewPt)
                    Pls.Add(NewPl)
                End If

            End With
        End If

        '绘制外侧顶部
        If _rightTopSide IsNot Nothing AndAlso _rightTopSide.Height > 0.01 Then
            ' The outer block uses the same layout as the inner one with the widths subtracted, so
            ' it extends toward −Y from SideZ + SideDZ.
            With _rightTopSide
                NewPl = New Pline
                NewPt = New Point
                NewPt.Pt(0) = 0
                NewPt.Pt(1) = .SideZ + .SideDZ
                NewPl.Pts.Add(NewPt)
                NewPt = New Point
                NewPt.Pt(0) = 0
                NewPt.Pt(1) = .SideZ + .SideDZ - .WidthTop
                NewPl.Pts.Add(NewPt)
                NewPt = New Point
                NewPt.Pt(0) = .LengthX
                NewPt.Pt(1) = .SideZ + .SideDZ - .WidthTop
                NewPl.Pts.Add(NewPt)
                NewPt = New Point
                NewPt.Pt(0) = .LengthX
                NewPt.Pt(1) = .SideZ + .SideDZ
                NewPl.Pts.Add(NewPt)
                If Math.Abs(.SideDZ) > 0.001 Then
                    NewPl.Pts.Add(NewPl.Pts(0))
                End If
                Pls.Add(NewPl)

                ' Same widening test as for the inner block, mirrored downward: for example, the
                ' band runs from SideZ+SideDZ−WidthTop to SideZ+SideDZ−WidthBottom.
                If .WidthBottom - .WidthTop > 0.001 Then
                    '绘制倒台的下部
                    NewPl = New Pline

                    NewPt = New Point
                    NewPt.Pt(0) = 0
                    NewPt.Pt(1) = .SideZ + .SideDZ - .WidthTop
                    NewPl.Pts.Add(NewPt)

                    NewPt = New Point
                    NewPt.Pt(0) = 0
                    NewPt.Pt(1) = .SideZ + .SideDZ - .WidthBottom
                    NewPl.Pts.Add(NewPt)

                    NewPt = New Point
                    NewPt.Pt(0) = .LengthX
                    NewPt.Pt(1) = .SideZ + .SideDZ - .WidthBottom
                    NewPl.Pts.Add(NewPt)

                    NewPt = New Point
                    NewPt.Pt(0) = .LengthX
                    NewPt.Pt(1) = .SideZ + .SideDZ - .WidthTop
                    NewPl.Pts.Add(NewPt)
                    Pls.Add(NewPl)
                End If

            End With
        End If

        Return Pls
    End Function

    ''' <summary>
    ''' Left empty so that abutments draw no support numbers.
    ''' </summary>
    Public Overrides Sub AddPadIndex(ByVal MinX As Double, ByVal MaxX As Double, ByVal BasePt() As Double, ByVal MovePt() As Double, ByVal Rotation As Double, ByVal ScaleK As Double, ByVal List As List)
    End Sub

End Class
