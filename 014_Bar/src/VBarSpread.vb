Imports Entity
Public Class VBarSpread
    ''' <summary>
    ''' X position of each station along the span, paired by index with BarYs, so both arrays must
    ''' have the same length.
    ''' </summary>
    Dim BarXs() As Double
    ''' <summary>
    ''' Bar heights at each station; the lists are the caller's own objects, so the sorting and
    ''' padding in GetXPline change them in place.
    ''' </summary>
    Dim BarYs() As List(Of Double)
    ''' <summary>
    ''' Copy of the longest height list after sorting, used as the layer count and as the source of
    ''' fill values for shorter lists.
    ''' </summary>
    Dim slsList As List(Of Double)
    Public Sub New(Xi() As Double, Yi() As List(Of Double))
        BarXs = Xi
        BarYs = Yi
    End Sub

    ''' <summary>
    ''' The order of steps matters: lists are sorted before the longest is copied, and padding needs
    ''' that copy. Layer k then takes the k-th highest height at every station, giving one polyline
    ''' per layer. Returns Nothing when every list is empty.
    ''' </summary>
    Public Function GetXPline() As Entity.Pline()
        LSList()
        slsList = GetSlsList()
        If slsList Is Nothing OrElse slsList.Count = 0 Then Return Nothing
        List2Array()
        ' Holds at most 10001 layers before trimming to the count found.
        Dim PLs(10000) As Entity.Pline
        Dim n As Integer = 0
        For k = 0 To slsList.Count - 1
            Dim PL1 As New Entity.Pline
            For i = 0 To UBound(BarXs)
                Dim myPt As New Entity.Point
                myPt.Pt(0) = BarXs(i)
                ' A station with an empty list never gets padded, so its point keeps whatever Y
                ' the new Point starts with.
                If BarYs(i).Count > 0 Then myPt.Pt(1) = BarYs(i)(k)
                PL1.Pts.Add(myPt)
            Next
            If PL1 IsNot Nothing AndAlso PL1.Length > 0 Then
                PLs(n) = PL1
                n += 1
            End If
        Next
        If n > 0 Then
            ReDim Preserve PLs(n - 1)
        Else
            PLs = Nothing
        End If
        Return PLs
    End Function

    ''' <summary>
    ''' Clips every layer to the range between the vertical lines at Xi and Xj. Only layers that dip
    ''' below the highest point of the clipped bottom line are cut against it, which may yield
    ''' several pieces per layer.
    ''' </summary>
    Public Shared Function GetRangeXLine(Xi As Double, Xj As Double, BottomLine As Entity.Pline, PLs() As Entity.Pline) As Entity.Pline()
        Dim vL1 = Entity.Line.GetVLine(Xi)
        Dim vL2 = Entity.Line.GetVLine(Xj)
        Dim Pl2 = Entity.GetTrim.Trim(BottomLine, vL1, vL2)
        Dim PLs2(10000) As Entity.Pline
        Dim BottomY As Double = GetMaxY(Pl2)
        Dim N As Integer = 0
        For i = 0 To UBound(PLs)
            If PLs(i) Is Nothing OrElse PLs(i).Pts.Count < 2 Then Continue For
            Dim plt = Entity.GetTrim.Trim(PLs(i), vL1, vL2)
            ' The lowest point is taken from the untrimmed layer, so a dip outside the range still
            ' sends the trimmed piece through the bottom cut.
            Dim ymin As Double = 100000
            For j = 0 To PLs(i).Pts.Count - 1
                ymin = System.Math.Min(ymin, PLs(i).Pts(j).Pt(1))
            Next
            Dim pls1() As Entity.Pline
            If ymin < BottomY Then
                pls1 = Entity.GetMultpTrim.MultipleTrimRight(plt, Pl2, False)
            Else
                ReDim pls1(0)
                pls1(0) = plt
            End If
            If pls1 IsNot Nothing AndAlso pls1.Length > 0 Then
                For j = 0 To UBound(pls1)
                    PLs2(N) = pls1(j)
                    N += 1
                Next
            End If
        Next
        If N > 0 Then
            ReDim Preserve PLs2(N - 1)
        Else
            PLs2 = Nothing
        End If
        Return PLs2
    End Function
    ''' <summary>
    ''' Starts from -1000, so an empty polyline, or one lying entirely below -1000, returns -1000.
    ''' </summary>
    Private Shared Function GetMaxY(Pl As Entity.Pline) As Double
        Dim maxY As Double = -1000
        For i = 0 To Pl.Pts.Count - 1
            maxY = System.Math.Max(maxY, Pl.Pts(i).Pt(1))
        Next
        Return maxY
    End Function
    Private Sub LSList()
        For i = 0 To UBound(BarYs)
            SortList(BarYs(i))
        Next
    End Sub
    ''' <summary>
    ''' Exchange sort into descending order: after pass i, slot i holds the largest remaining value.
    ''' Takes O(n²) time, with equal values left side by side.
    ''' </summary>
    Private Sub SortList(ByRef Ysi As List(Of Double))
        For i = 0 To Ysi.Count - 2
            For j = i + 1 To Ysi.Count - 1
                If Ysi(j) > Ysi(i) Then
                    Dim t As Double = Ysi(j)
                    Ysi(j) = Ysi(i)
                    Ysi(i) = t
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Keeps the first list with the strictly greatest count, so a later list of equal length never
    ''' replaces it. Returns Nothing if all lists are empty.
    ''' </summary>
    Private Function GetSlsList() As List(Of Double)
        Dim N As Integer = 0
        Dim rList As List(Of Double) = Nothing
        For i = 0 To UBound(BarYs)
            If N < BarYs(i).Count Then
                N = BarYs(i).Count
                rList = New List(Of Double)
                For j = 0 To BarYs(i).Count - 1
                    rList.Add(BarYs(i)(j))
                Next
            End If
        Next
        Return rList
    End Function

    ''' <summary>
    ''' Fills each shorter non-empty list with the tail of slsList. For example, with slsList
    ''' {9,6,3}, a list {8} becomes {8,6,3}, so every layer index k is valid at every station.
    ''' </summary>
    Private Sub List2Array()
        For i = 0 To UBound(BarYs)
            If BarYs(i).Count > 0 And BarYs(i).Count < slsList.Count Then
                For j = BarYs(i).Count To slsList.Count - 1
                    BarYs(i).Add(slsList(j))
                Next
            End If
        Next
    End Sub
End Class
'有柱类 用于布置
Public Class ZBarSpace
    '1 间距法
    Public SpreadXi() As Double '坐标 第i 个柱子
    '2 实体法
    Public DrawingXi() As Double
    '中心坐标
    Public CenterXi() As Double
    Public IncludeXi As Boolean
    Public InCludeXj As Boolean
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Pairs every element of Bars with every element of BarJ and adjusts a pair only when both
    ''' have spread positions. The Bars element is passed first, so its positions are the ones the
    ''' other bar is snapped to.
    ''' </summary>
    Public Shared Sub SetOverLapBarSpace(ByRef BarJ As List(Of SpreadData), ByRef Bars As List(Of SpreadData), OverlapType As SystemData.OverlapTypeID, ScaleK As Double)
        For j = 0 To Bars.Count - 1
            For i = 0 To BarJ.Count - 1
                Dim N1, N2 As Integer
                If Bars.Item(j) Is Nothing OrElse Bars.Item(j).SpreadZi Is Nothing Then
                    N1 = 0
                Else
                    N1 = 1
                End If
                If BarJ.Item(i) Is Nothing OrElse BarJ.Item(i).SpreadZi Is Nothing Then
                    N2 = 0
                Else
                    N2 = 1
                End If
                ' N1 And N2 is a bitwise And of 0 or 1, which is nonzero only when both are 1.
                If (N1 And N2) Then
                    SetOverLapBarSpace(Bars(j), BarJ(i), OverlapType, ScaleK)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Runs the pairwise adjustment over every bar of every layer in BarSP1 against every bar of
    ''' every layer in BarSP2. Earlier pairs rewrite BarJ.SpreadZi, so later pairs see the snapped
    ''' positions.
    ''' </summary>
    Public Shared Sub SetOverLapBarSpace(ByRef BarSP1() As List(Of SpreadData), ByRef BarSP2() As List(Of SpreadData), OverlapType As SystemData.OverlapTypeID, ScaleK As Double)
        If BarSP1 Is Nothing OrElse BarSP1.Length = 0 OrElse BarSP2 Is Nothing OrElse BarSP2.Length = 0 Then Exit Sub
        For k = 0 To UBound(BarSP1)
            If BarSP1(k) Is Nothing OrElse BarSP1(k).Count <= 0 Then Continue For
            For i = 0 To BarSP1(k).Count - 1
                If BarSP1(k)(i) Is Nothing OrElse BarSP1(k)(i).SpreadZi Is Nothing Then Continue For
                For l = 0 To UBound(BarSP2)
                    If BarSP2(l) Is Nothing OrElse BarSP2(l).Count <= 0 Then Continue For
                    For j = 0 To BarSP2(l).Count - 1
                        If BarSP2(l)(j) Is Nothing OrElse BarSP2(l)(j).SpreadZi Is Nothing Then Continue For
                        SetOverLapBarSpace(BarSP1(k)(i), BarSP2(l)(j), OverlapType, ScaleK)
                    Next
                Next
            Next
        Next
    End Sub
    Public Shared Sub SetOverLapBarSpace(ByRef BarI As SpreadData, ByRef BarJ As SpreadData, OverlapType As SystemData.OverlapTypeID, ScaleK As Double)
        ' Any other overlap type leaves both bars unchanged.
        If OverlapType = 0 Then
            Call GetSideSpreadSpace(BarI, BarJ, ScaleK)
        End If
    End Sub
    ''' <summary>
    ''' For each adjacent pair in Xk narrower than Space, adds its midpoint once for every Xj in
    ''' [xs, xe). For example, Xk={0,100,300}, Xj={50,60} and Space=150 give {50,50}; the 200-wide
    ''' gap adds nothing. Returns Nothing when no point is found.
    ''' </summary>
    Public Shared Function GetMidSpreadSpace(ByRef Xk() As Double, ByRef Xj() As Double, Space As Double) As Double()
        Dim Xm(10000) As Double
        Dim N As Integer = 0
        For i = 0 To UBound(Xk) - 1
            Dim xs As Double = Xk(i)
            Dim xe As Double = Xk(i + 1)
            For j = 0 To UBound(Xj)
                If Xj(j) >= xs And Xj(j) < xe And xe - xs < Space Then
                    Xm(N) = (xs + xe) / 2
                    N += 1
                End If
            Next
        Next
        If N > 0 Then
            ReDim Preserve Xm(N - 1)
        Else
            Xm = Nothing
        End If
        Return Xm
    End Function

    Public Shared Sub GetSideSpreadSpace(ByRef BarK As Bar.SpreadData, ByRef BarJ As Bar.SpreadData, ScaleK As Double)
        Dim Xs() As Double = BarK.SpreadZi.Clone
        Dim Xe() As Double = BarJ.SpreadZi.Clone
        Dim Zm() As Double = BarK.SpreadZi.Clone
        Dim ZS() As Double = BarJ.SpreadZi.Clone
        Dim Cm() As Double = BarK.SpreadZi.Clone
        Dim CS() As Double = BarJ.SpreadZi.Clone
        ' Offset is half the outer diameter divided by 1000, but never less than 0.2/ScaleK. For
        ' example, diameter 20 with ScaleK 1 gives max(0.2, 0.01) = 0.2.
        Dim Rk As Double = BarK.Bar.OutDiameter / 2000
        Rk = Math.Max(0.2 / ScaleK, Rk)
        For i = 0 To UBound(Xs) - 1
            Dim xk1 As Double = Xs(i)
            Dim xk2 As Double = Xs(i + 1)
            For j = 0 To UBound(Xe)
                ' For each BarJ position inside a BarK interval, both ends included, the BarJ
                ' position snaps to the nearer BarK end, with a tie going to the right end. BarK
                ' is then drawn Rk left of that end and BarJ Rk right of it. For example,
                ' Xs={0,200} and Xe={50} give Zm(0)=-0.2, ZS(0)=0.2 and CS(0)=0.
                If Xe(j) >= xk1 And Xe(j) <= xk2 Then
                    If Xe(j) - xk1 < xk2 - Xe(j) Then
                        Zm(i) = Xs(i) - Rk
                        ZS(j) = Xs(i) + Rk
                        CS(j) = Xs(i)
                    Else
                        Zm(i + 1) = Xs(i + 1) - Rk
                        ZS(j) = Xs(i + 1) + Rk
                        CS(j) = Xs(i + 1)
                    End If
                End If
            Next
        Next
        ' BarJ positions outside every interval keep their original values in all three outputs.
        BarK.DrawingZi = Zm.Clone
        BarJ.DrawingZi = ZS.Clone
        BarJ.SpreadZi = CS.Clone
        BarJ.CenterZi = CS.Clone
    End Sub
End Class
