Public Class LowDeck
    Inherits TopDeck
    Public Sub New(ByVal Datas As List(Of DataIO.DeckSecData))
        MyBase.New(Datas)
    End Sub

    ''' <summary>
    ''' Stations are the union of slab-data X0 values and the height curve's low-line X values,
    ''' merged within 0.001 and sorted. At each station, LowPLine0's Y is minus the beam height plus
    ''' the interpolated slab H. LowPLine1 adds the interpolated SideDY on top of that.
    ''' </summary>
    Public Sub GetLowLine(ByVal Vsection As vSection, ByRef LowPLine0 As Entity.Pline, ByRef LowPLine1 As Entity.Pline)
        Dim i As Integer, j As Integer
        Dim temp0 As Double
        Dim S0 As Entity.Point, S1 As Entity.Point, X0 As Double, X1 As Double, Z0 As Double, Z1 As Double, DetaZ0 As Double, DetaZ1 As Double
        Dim NbPt As Integer
        '==================================================
        '考虑线上下全部的点
        Dim XAll(1000000) As Double
        ' XAll is a fixed oversized buffer and is cut to NbPt entries by the ReDim Preserve below.
        NbPt = 0
        For i = 0 To Datas.Count - 1
            XAll(NbPt) = Datas(i).X0
            NbPt += 1
        Next
        For i = 0 To Vsection.LowLine.PtNum - 1
            XAll(NbPt) = Vsection.LowLine.Pts(i).Pt(0)
            NbPt += 1
        Next
        ReDim Preserve XAll(NbPt - 1)
        XAll = Maths.Array.RejectSame(XAll, 0.001)
        Call Maths.Array.MintoMax(XAll)
        NbPt = UBound(XAll) + 1
        '====================================================
        LowPLine0 = New Entity.Pline
        LowPLine1 = New Entity.Pline
        For j = 0 To NbPt - 1
            S0 = New Entity.Point
            S1 = New Entity.Point
            S0.Pt(0) = XAll(j)
            S1.Pt(0) = XAll(j)
            temp0 = Vsection.GetBeamHeight(XAll(j))
            For i = 1 To Datas.Count - 1
                X0 = Datas(i - 1).X0 : X1 = Datas(i).X0
                Z0 = Datas(i - 1).H : Z1 = Datas(i).H
                DetaZ0 = Datas(i - 1).SideDY
                DetaZ1 = Datas(i).SideDY
                ' The first interval containing the station wins, so a shared X0 uses the earlier
                ' segment. For example, X0=0, X1=10, H 0.3 to 0.5, station 5 and beam height 2
                ' give S0.Y = -2+0.4 = -1.6. Stations outside every interval get no Y assigned.
                If XAll(j) >= X0 And XAll(j) <= X1 Then
                    '找到相应的点
                    S0.Pt(1) = (-temp0) + (Z0 + (XAll(j) - X0) / (X1 - X0 + 1E-20) * (Z1 - Z0))
                    S1.Pt(1) = S0.Pt(1) + (DetaZ0 + (XAll(j) - X0) / (X1 - X0 + 1E-20) * (DetaZ1 - DetaZ0))
                    Exit For
                End If
            Next
            LowPLine0.Pts.Add(S0)
            LowPLine1.Pts.Add(S1)
        Next
    End Sub

    ''' <summary>
    ''' The result is the midpoint of the largest and smallest H, not a length-weighted mean. For
    ''' example, H values 0.3, 0.5 and 0.4 give 0.4. The minimum is seeded at 1000 and the maximum
    ''' at 0.
    ''' </summary>
    Public Function GetAverageBottomDeckThickness() As Double
        Dim j As Integer, ZK0 As Double, ZK1 As Double
        If Datas Is Nothing Then
            Return 0
        End If
        ZK1 = 1000.0#
        For j = 0 To Datas.Count - 1
            If ZK0 < Datas(j).H Then
                ZK0 = Datas(j).H
            End If
            If ZK1 > Datas(j).H Then
                ZK1 = Datas(j).H
            End If
        Next

        Return (ZK0 + ZK1) / 2.0#
    End Function

    Public Function GetBottomDeckThickness(ByVal XK As Double) As Double
        Dim i As Integer
        Dim temp1 As Double, BeamZK As Double
        Dim DBeam0 As DataIO.DeckSecData, DBeam1 As DataIO.DeckSecData
        Dim X0 As Double, X1 As Double
        '=========================================
        If Datas Is Nothing Then
            Return 0.0#
        End If

        ' XK is clamped to the range 0 to the last X0 before the search. If the first X0 is above
        ' 0 and XK falls below it, no interval matches and the result is 0.
        If XK < 0 Then XK = 0
        If XK > Datas(Datas.Count - 1).X0 Then
            XK = Datas(Datas.Count - 1).X0
        End If
        For i = 0 To Datas.Count - 2
            DBeam0 = Datas(i) : X0 = DBeam0.X0
            DBeam1 = Datas(i + 1) : X1 = DBeam1.X0
            If XK >= X0 And XK <= X1 Then
                '找到相应的点
                temp1 = DBeam0.H + (XK - X0) * (DBeam1.H - Datas(i).H) / (X1 - X0 + 1E-20)
                BeamZK = temp1
                Exit For
            End If
        Next
        Return BeamZK
    End Function
End Class
