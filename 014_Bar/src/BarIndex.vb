Public Class BarIndex
    '''<summary>
    ''' 通过迭代，将单根钢筋TSD.BarGroup变成数组TSD.BarGroup()
    '''</summary>
    Public Shared Function GetBarsFromLength(ByVal BAR As BarGroup, ByVal MySys As SystemData.Datas) As BarGroup()
        Dim Bars() As BarGroup
        If Entity.Model.HasCopy(260) = True Then GoTo aaaa
        If BAR Is Nothing OrElse BAR.Plines Is Nothing Then Exit Function

        Dim L0() As Double = BAR.L0.Clone
        Dim IdNum As Integer
        Dim Index() As Integer = GetLengthIndex(L0, IdNum)

        ReDim Bars(100)
        Dim j As Integer = -1
        Dim k As Integer = 0
        For i = 0 To UBound(Index)
            ' A new sub-group opens whenever the length number changes between neighbouring
            ' segments, so a number that comes back later opens a second group with the same
            ' suffix.
            If (i = 0) Or (i > 0 AndAlso Index(i) <> Index(i - 1)) Then
                j = j + 1
                Bars(j) = New BarGroup
                Bars(j).Bar = BAR.Bar.Copy
                ' Plines is sized for every segment, then cut to the real count k when this group
                ' closes: either when the next group opens or after the loop.
                ReDim Bars(j).Plines(UBound(Index))
                Bars(j).StartX = Math.Min(BAR.Plines(i).Pt1(0), BAR.Plines(i).Pt2(0))
                Bars(j).Bar.Index = BAR.Index
                ' Number 0 keeps the plain mark, while number n appends the nth lower-case letter,
                ' e.g. 1 gives "a" and 2 gives "b".
                If Index(i) > 0 Then Bars(j).Bar.Index = BAR.Index & Chr(96 + Index(i))
                If j > 0 Then ReDim Preserve Bars(j - 1).Plines(k - 1)
                k = 0
            End If
            Bars(j).Plines(k) = BAR.Plines(i).Copy(False)
            ' EndX is overwritten for each segment, so it ends as the far end of the group's last
            ' segment, while StartX comes from its first.
            Bars(j).EndX = Math.Max(BAR.Plines(i).Pt1(0), BAR.Plines(i).Pt2(0))
            k = k + 1
        Next
        ' Cuts the array to the groups made and closes the last group's Plines, which the loop
        ' never closes.
        ReDim Preserve Bars(j)
        ReDim Preserve Bars(j).Plines(k - 1)

aaaa:
        Dim Sort As New BarGroup(BAR.Bar, MySys)
        ' Selection sort, ascending by StartX+EndX, which is twice the group's midpoint. Sort
        ' holds a copy of the smallest so far, so each swap moves it into slot i and the displaced
        ' group into slot ii. Example: sums 30,10,20 become 10,30,20 after i=0 and 10,20,30 after
        ' i=1.
        For i = 0 To j - 1
            Sort.Bar = Bars(i).Bar.Copy
            Sort.Index = Bars(i).Index
            Sort.Plines = Bars(i).Plines.Clone
            Sort.StartX = Bars(i).StartX
            Sort.EndX = Bars(i).EndX
            Dim Sum As Double = Bars(i).StartX + Bars(i).EndX
            For ii = i + 1 To j
                Dim sum2 As Double = Bars(ii).StartX + Bars(ii).EndX
                If sum2 < Sum Then
                    Bars(i).Bar = Bars(ii).Bar.Copy
                    Bars(i).Index = Bars(ii).Index
                    Bars(i).Plines = Bars(ii).Plines.Clone
                    Bars(i).StartX = Bars(ii).StartX
                    Bars(i).EndX = Bars(ii).EndX
                    Bars(ii).Bar = Sort.Bar.Copy
                    Bars(ii).Index = Sort.Index
                    Bars(ii).Plines = Sort.Plines.Clone
                    Bars(ii).StartX = Sort.StartX
                    Bars(ii).EndX = Sort.EndX
                    Sort.Bar = Bars(i).Bar.Copy
                    Sort.Index = Bars(i).Index
                    Sort.Plines = Bars(i).Plines.Clone
                    Sort.StartX = Bars(i).StartX
                    Sort.EndX = Bars(i).EndX
                    Sum = sum2
                End If
            Next
        Next
        GetBarsFromLength = Bars
    End Function
    '''<summary>
    ''' 根据长度变化情况，返回长度号序列
    ''' </summary>
    ''' <param name="IdNum">返回长度号的数量</param>
    Public Shared Function GetLengthIndex(ByVal L0() As Double, ByRef IdNum As Integer) As Integer()
        If Entity.Model.HasCopy(264) = True Then GoTo aaaa
        Dim LIndex(UBound(L0)) As Integer
        Dim i As Integer
        Dim n As Integer = 0
        Dim m As Integer = 0

        ' Flag 100 marks a segment whose length differs by more than 0.001 from every neighbour it
        ' has, and flag 1 marks one equal to at least one neighbour. Example: 5,5,6,7,7 gives
        ' 1,1,100,1,1.
        For i = 0 To UBound(L0)
            If (i = 0 AndAlso (UBound(L0) = 0 OrElse Math.Abs(L0(i) - L0(i + 1)) > 0.001)) Or (i = UBound(L0) AndAlso i > 0 AndAlso Math.Abs(L0(i) - L0(i - 1)) > 0.001) _
            Or (i > 0 And i < UBound(L0) AndAlso Math.Abs(L0(i) - L0(i + 1)) > 0.001 AndAlso Math.Abs(L0(i) - L0(i - 1)) > 0.001) Then
                LIndex(i) = 100
                n = n + 1
            Else
                LIndex(i) = 1
                m = m + 1
            End If
        Next

        IdNum = 0
        Dim Index(UBound(L0)) As Integer
        Dim L02() As Double = Nothing

        ' With no repeated length every segment is isolated, so below they all get number 0.
        If m <= 0 Then GoTo bbbb
        Dim L01(UBound(L0)) As Double
        Dim k As Integer = 0
        For i = 0 To UBound(L0)
            ' Gathers only the repeated lengths, in order, as candidates for distinct numbers.
            If LIndex(i) = 1 Then
                L01(k) = L0(i)
                k = k + 1
            End If
        Next
aaaa:
        ReDim Preserve L01(k - 1)

        L02 = Maths.Array.RejectSame(L01, 0.001)
        IdNum = UBound(L02) + 1
        ' Each distinct length j numbers every segment within 0.001 of it, including isolated
        ' ones, which are overwritten below. In the example, if RejectSame yields 5 and 7, Index
        ' becomes 0,0,0,1,1 and IdNum becomes 2.
        For j = 0 To UBound(L02)
            For i = 0 To UBound(L0)
                If Math.Abs(L0(i) - L02(j)) < 0.001 Then
                    Index(i) = j
                End If
            Next
        Next

bbbb:
        ' All isolated segments share one extra number, the last. In the example IdNum becomes 3
        ' and the 6 gets 2, giving 0,0,2,1,1, so the marks carry no suffix, no suffix, "b", "a",
        ' "a".
        If n > 0 Then
            IdNum = IdNum + 1
            For i = 0 To UBound(L0)
                If LIndex(i) = 100 Then
                    Index(i) = IdNum - 1
                End If
            Next

        End If

        GetLengthIndex = Index
    End Function
End Class
