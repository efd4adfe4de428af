Imports Shape
Imports Entity
Imports DataIO

''' <summary>
''' Groups shared routines that compute the volume of the beam's body and of its internal plates;
''' GetValume drives the calculation and calls the other two functions.
''' </summary>
Public Class Valume
    'VléÏéZèo
    Public Shared Sub GetValume(ByVal Edge As PlaneSide, ByVal Xi As Double, ByVal Xj As Double, ByRef V0 As Double, ByRef VG As Double, Optional ByVal Write As Boolean = False)
        '--BeamÇÃVléÏéZèo
        Dim nVske As Integer
        Dim Xs() As Double
        ReDim Preserve Xs(nVske)
        Dim Data As Datas = Edge.Datas
        ' Xs has room for 10001 positions. It collects breakpoints from the top and lower decks,
        ' the webs and the segment divisions, then adds a fixed 0.5 grid.
        ReDim Xs(10000)
        ' Only Xj is limited to the total length SumL; Xi is used as given.
        If Xj > Data.SizeData.SumL Then Xj = Data.SizeData.SumL
        For i As Integer = 0 To Data.TopDeck.Datas.Count - 1
            Dim T As DeckSecData = Data.TopDeck.Datas(i)
            Dim x0 As Double = T.X0
            ' The comparison is strict, so breakpoints equal to Xi or Xj are skipped here; both
            ' ends are added explicitly further down.
            If x0 > Xi And x0 < Xj Then
                Xs(nVske) = x0
                nVske += 1
            End If
        Next
        For i As Integer = 0 To Data.LowDeck.Datas.Count - 1
            Dim T As DeckSecData = Data.LowDeck.Datas(i)
            Dim x0 As Double = T.X0
            If x0 > Xi And x0 < Xj Then
                Xs(nVske) = x0
                nVske += 1
            End If
        Next
        For ix As Integer = 0 To UBound(Data.Webs)
            For i As Integer = 0 To Data.Webs(ix).Count - 1
                Dim x0 As Double = Data.Webs(ix)(i).X0
                If x0 > Xi And x0 < Xj Then
                    Xs(nVske) = x0
                    nVske += 1
                End If
            Next
        Next
        For i As Integer = 0 To UBound(Data.Segment.DivideXj)
            Dim x As Double = Data.Segment.DivideXi(i)
            If x > Xi And x < Xj Then
                Xs(nVske) = x
                nVske += 1
            End If
            x = Data.Segment.DivideXj(i)
            If x > Xi And x < Xj Then
                Xs(nVske) = x
                nVske += 1
            End If
        Next
        Xs(nVske) = Xi
        nVske += 1
        ' The loop always adds Xi+0.5 before it checks the limit. With Xi=0 and Xj=1.2 this gives
        ' 0, 0.5, 1.0, then 1.2 from the next step. With Xj=0.3 the stray 0.5 is removed by the
        ' range filter that follows.
        Do
            Xs(nVske) = Xs(nVske - 1) + 0.5
            nVske += 1
            If Xs(nVske - 1) + 0.5 > Xj Then Exit Do
        Loop
        Xs(nVske) = Xj
        nVske += 1
        ReDim Preserve Xs(nVske - 1)
        Xs = Maths.Array.RejectSame(Xs, 0.001)
        Dim Xs2(UBound(Xs)) As Double
        nVske = 0
        For i As Integer = 0 To UBound(Xs)
            ' Keeps only positions inside [Xi, Xj] with a small tolerance. MintoMax then orders
            ' them, so neighbouring entries bound one integration slice.
            If Xs(i) >= Xi - 0.00001 And Xs(i) <= Xj + 0.0001 Then
                Xs2(nVske) = Xs(i)
                nVske += 1
            End If
        Next
        ReDim Preserve Xs2(nVske - 1)
        Maths.Array.MintoMax(Xs2)
        Dim x1(UBound(Xs2) - 1) As Double
        Dim x2(UBound(Xs2) - 1) As Double
        Dim A(UBound(Xs2) - 1) As Double, dA(UBound(Xs2) - 1) As Double
        Dim dV(UBound(Xs2) - 1) As Double
        V0 = 0
        For i As Integer = 0 To UBound(Xs2) - 1
            ' Positions are rounded to 3 decimals before the area lookups, so the report shows
            ' exactly the values that were integrated.
            x1(i) = FormatNumber(Xs2(i), 3)
            x2(i) = FormatNumber(Xs2(i + 1), 3)
            A(i) = GetSecArea(Edge, x1(i))
            dA(i) = GetSecArea(Edge, x2(i))
            A(i) = FormatNumber(A(i), 3)
            dA(i) = FormatNumber(dA(i), 3)
            ' The trapezoid rule gives each slice's volume. For example, areas 2 and 3 over a
            ' length of 0.5 give 1.25.
            dV(i) = (A(i) + dA(i)) / 2 * (x2(i) - x1(i))
            dV(i) = FormatNumber(dV(i), 3)
            V0 += dV(i)
        Next
        ' Each slice volume is rounded to 3 decimals before summing, and the total is rounded to 2
        ' decimals.
        V0 = FormatNumber(V0, 2)

        '--ê}äOÇÃVléÏéZèo
        VG = 0
        ' dVs has one entry per grid, but only grids strictly between Xi and Xj are filled. The
        ' others stay 0, and the report still prints them.
        Dim dVs(Data.Grids.Count - 1) As Double
        For i As Integer = 0 To Data.Grids.Count - 1
            If Data.Grids(i).X0 > Xi And Data.Grids(i).X0 < Xj Then
                dVs(i) = GetGridValume(Edge, Data.Grids(i))
                dVs(i) = FormatNumber(dVs(i), 3)
                VG += dVs(i)
            End If
        Next
        VG = FormatNumber(VG, 2)

        If Write Then
            'ÉtÉ@ÉCÉãèëÇ´çûÇ›
            On Error Resume Next
            ' The report goes to file number 11. Its name is built from the helpText entries and
            ' the beam ID.
            FileOpen(11, helpText(16) & Data.SizeData.BeamID & helpText(17), OpenMode.Output)
            PrintLine(11, helpText(18))
            PrintLine(11, helpText(19))
            Dim s As String, L As Double
            For i As Integer = 0 To UBound(Xs2) - 1
                ' The slice length is recomputed and rounded for the report only; V0 is not
                ' affected.
                L = FormatNumber(x2(i) - x1(i), 3)
                s = x1(i) & helpText(20) & x2(i) & helpText(21) & A(i) & helpText(22) & dA(i) & helpText(23) & L & helpText(24) & dV(i)
                PrintLine(11, s)
            Next
            PrintLine(11, helpText(25) & V0)
            PrintLine(11, helpText(26))
            For i As Integer = 0 To Data.Grids.Count - 1
                PrintLine(11, dVs(i))
            Next
            PrintLine(11, helpText(27) & VG)
            ' The last line of the report is the sum of the body volume and the plate volume.
            PrintLine(11, helpText(28) & (V0 + VG))
            FileClose(11)
        End If
    End Sub

    '--òAë±Ç∑ÇÈÉîÅ[Éh
    '*ÇΩÇæÇµÅADimRFSecDatas(4)Ç≈ÇÕBH(2)Ç™îºí íÜÇÕÇ»ÇÃÇ≈íçà”!!
    Public Shared Function GetSecArea(ByVal Edge As PlaneSide, ByVal Xi As Double) As Double
        ' The net section area at Xi is the area of the outer outline, built at the beam height
        ' for Xi, minus the area of the inner polylines.
        Dim H As Double = Edge.Datas.vSection.GetBeamHeight(Xi)
        Dim Inener As Double, O As Double
        Dim SecData As DataOutSec = OutSec.GetMidOutSecData(Xi, Edge)
        Dim Out As New OutLine(SecData, H)
        Out.GetOutPLine()
        Dim Inn As New InLine(Out, Edge, Xi)
        Inn.GetInPLines()
        O = Shape.Region.GetArea(Out.OutPLine)
        Inener = Shape.Region.GetArea(Inn.InPLines)
        Return O - Inener
    End Function

    '--ê}äOÇÃÉîÅ[ÉhÅiÇÕÇ¡Ç©ÇøÅj
    Public Shared Function GetGridValume(ByVal Edge As PlaneSide, ByVal Grid As DataGrid) As Double
        'x0ÇÃShapeÇ
        Dim DataIO As DataOutSec, H As Double
        Dim OutLine As OutLine, Ken() As Pline
        Dim InLine As InLine
        Dim Vol As Double = 0
        Dim x As Double = Grid.X0

        H = Edge.Datas.vSection.GetBeamHeight(x)
        DataIO = OutSec.GetMidOutSecData(x, Edge)  'x0ÇÃMidSecÇÃÉfÅ[É^ÇçÏê¨
        OutLine = New OutLine(DataIO, H)
        OutLine.GetOutPLine()
        Dim P As Pline = OutLine.OutPLine
        InLine = New InLine(OutLine, Edge, x)   'Out,In
        InLine.GetInPLines()
        Ken = InLine.InPLines
        Dim Gr As GridLine = New GridLine(InLine, Grid)


        Dim OArea As Double = Shape.Region.GetArea(Ken)
        Dim IArea As Double = Shape.Region.GetArea(Gr.HoleLines)
        ' The plate's own volume is the area inside the inner outline, minus its holes, times the
        ' plate thickness.
        Vol += (OArea - IArea) * Grid.Thickness
        '--ñ{ëÃÇ∆ÇÃó÷Çí¥Ç¶ÇÈïîï™
        Dim DXX As Double = Math.Max(Grid.tDx, Grid.bDx)
        DXX = Math.Max(DXX, Grid.tDx)
        Dim Dx0 As Double = DXX
        ' The extension toward the start is cut off at the beam start. For x=0.3, thickness 0.02
        ' and DXX=0.5, Dx is min(0.29, 0.5) = 0.29.
        Dim Dx As Double = Math.Min(x - Grid.Thickness / 2, DXX)
        If Dx < 0 Then Dx = 0
        ' The extension toward the far end is capped in the same way by the distance from the
        ' plate face to SumL. It is never below 0.
        Dx0 = Math.Min(Edge.Datas.SizeData.SumL - x - Grid.Thickness / 2, DXX)
        If Dx0 < 0 Then Dx0 = 0
        OArea = Shape.Region.GetArea(Ken)
        IArea = Shape.Region.GetArea(Gr.ChamferLines)
        ' Each side adds the section minus the chamfer area over half its extension length.
        Vol += (OArea - IArea) * Dx / 2
        Vol += (OArea - IArea) * Dx0 / 2
        Return Vol
    End Function

End Class
