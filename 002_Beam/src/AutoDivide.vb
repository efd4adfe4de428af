''' <summary>
''' Every method returns one List(Of String) per segment, holding segment number, length, day and
''' order index in that order, with the numbers turned into text as they are added.
''' </summary>
Public Class AutoDivide
    ''' <summary>
    ''' 自动跨内分段
    ''' </summary>
    Public Shared Function AutoDivideDataA(ByVal MySize As DataIO.BeamSize, ByVal Xp As Double, ByVal DayI As Integer, ByVal LeftSideFirst As Boolean) As List(Of String)()
        ' Splits the beam at span boundaries shifted by Xp. The first span grows by Xp and the
        ' last shrinks by Xp, so the total length is unchanged; spans 30, 40, 30 with Xp 5 give
        ' 35, 40, 25. Every segment gets day DayI.
        Dim MyData() As List(Of String)
        If MySize Is Nothing Then Return Nothing
        ' A single span becomes one segment covering SumL, with order index 1.
        If MySize.SpanNum = 1 Then
            ReDim MyData(0)
            MyData(0) = New List(Of String)
            MyData(0).Add(1)
            MyData(0).Add(MySize.SumL)
            MyData(0).Add(DayI)
            MyData(0).Add(1)
        Else
            Dim i As Integer, p As Double, Temp As Double, LeftDayLineCount As Integer, NowDay As Integer
            ReDim MyData(MySize.SpanNum - 1)
            For i = 0 To MySize.SpanNum - 1
                Temp = MySize.SpansL(i)
                If i = 0 Then
                    p = Temp + Xp
                ElseIf i = MySize.SpanNum - 1 Then
                    p = Temp - Xp
                Else
                    p = Temp
                End If
                ' The order index counts from the left when LeftSideFirst is set and from the
                ' right otherwise; three spans give 1, 2, 3 or 3, 2, 1.
                If LeftSideFirst Then
                    LeftDayLineCount = i + 1
                Else
                    LeftDayLineCount = MySize.SpanNum - i
                End If
                NowDay = DayI
                MyData(i) = New List(Of String)
                MyData(i).Add(i + 1)
                MyData(i).Add(p)
                MyData(i).Add(NowDay)
                MyData(i).Add(LeftDayLineCount)
            Next i
        End If
        Return MyData
    End Function
    ''' <summary>
    ''' 自动曲内分段
    ''' </summary>
    Public Shared Function AutoDivideDataB(ByVal MySize As DataIO.BeamSize, ByVal Li() As Double, ByVal Lm As Double, ByVal DayI As Integer, ByVal SideFirst As Boolean) As List(Of String)()
        Dim ArrP() As Double, Ln As Double, n As Integer
        Dim Arrn() As Integer, Ka As Integer(), Kb As Integer()
        Dim Lb As Double, Lc As Double, Lb1 As Double, Lb0 As Double, Lc0 As Double
        Dim i As Integer
        ' L5 is half the second span less half of Lm. Lb0 and Lc0 take L5 and Lm off the first and
        ' last spans to give the default end segment lengths.
        Dim L5 As Double = MySize.SpansL(1) / 2 - Lm / 2
        Lb0 = MySize.SpansL(0) - L5 - Lm : Lc0 = MySize.SpansL(UBound(MySize.SpansL)) - L5 - Lm
        Dim MyData() As List(Of String) = Nothing
        Dim Ln2 As Double = 0
        ' Ln2 is the total length of the group from GetSymmetricLengths: Li(0) counted once in the
        ' middle and every other Li counted twice. For Li = 2, 3, 4 it is 16, so Ln = 8.
        For n = 0 To UBound(Li)
            If n = 0 Then
                Ln2 = Ln2 + Li(n)
            Else
                Ln2 = Ln2 + Li(n) * 2
            End If
        Next n
        ReDim ArrP(1000)
        ReDim Arrn(1000)
        Ln = Ln2 / 2
        Dim Cout2 As Integer = 0
        Dim Lmid() As Double = Nothing
        Dim Kmid() As Integer = Nothing
        ' Each symmetric group is appended after a span's last segment. Half of the group (Ln) is
        ' counted in that span and half in the next, so the groups are centred on the joints
        ' between spans. The first span holds Lb + Lb1 + Ln, an interior span holds Ln + Lb1 + Ln,
        ' and the last span holds Ln + Lb1 + Lb.
        For n = 0 To MySize.SpanNum - 1
            Dim Temp As Double = MySize.SpansL(n)
            If n = 0 Then
                ' If the default end length is about zero, the end segment takes all of the span
                ' beyond the half group. A negative remainder Lb1 is taken off Lb, and no
                ' remainder segment is added.
                Lb = Lb0 : If Lb < 0.001 Then Lb = Temp - Ln
                Lb1 = Temp - Lb - Ln : If Lb1 < 0 Then Lb = Lb + Lb1
                ArrP(Cout2) = Lb
                ' Let m be the number of Li entries. Group segments carry indices 1 to m from
                ' Kmid, with 1 at the centre. The end segment gets m + 1 when SideFirst is set and
                ' m + 2 otherwise, and the remainder segment beside it gets one more.
                If SideFirst Then Arrn(Cout2) = UBound(Li) + 1 + 1 Else Arrn(Cout2) = UBound(Li) + 1 + 1 + 1
                Cout2 = Cout2 + 1
                If Lb1 > 0.001 Then
                    ArrP(Cout2) = Lb1 : If SideFirst Then Arrn(Cout2) = UBound(Li) + 1 + 1 + 1 Else Arrn(Cout2) = UBound(Li) + 1 + 1 + 1 + 1
                    Cout2 = Cout2 + 1 : Lc = Lb1
                End If
                Call GetSymmetricLengths(Li, Lmid, Kmid)
                If Lmid IsNot Nothing And Kmid IsNot Nothing Then
                    For i = 0 To UBound(Lmid)
                        ArrP(Cout2) = Lmid(i) : Arrn(Cout2) = Kmid(i) : Cout2 = Cout2 + 1
                    Next i
                End If
            ElseIf n = MySize.SpanNum - 1 Then
                Lb = Lc0 : If Lb < 0.001 Then Lb = Temp - Ln
                Lb1 = Temp - Lb - Ln
                If Lb1 < 0 Then Lb = Lb + Lb1
                If Lb1 > 0 Then
                    ArrP(Cout2) = Lb1 : If SideFirst Then Arrn(Cout2) = UBound(Li) + 1 + 1 + 1 Else Arrn(Cout2) = UBound(Li) + 1 + 1 + 1 + 1
                    Cout2 = Cout2 + 1
                End If
                ArrP(Cout2) = Lb : If SideFirst Then Arrn(Cout2) = UBound(Li) + 1 + 1 Else Arrn(Cout2) = UBound(Li) + 1 + 1 + 1
                Cout2 = Cout2 + 1
            Else
                ' If an interior span is shorter than two half groups, a message is shown and the
                ' loop stops; the segments collected so far are still returned.
                Lb1 = Temp - Ln * 2 : If Lb1 < 0 Then MsgBox(ResourceLookup.ApplyData.GetMsg(34242)) : Exit For
                ArrP(Cout2) = Lb1
                If SideFirst Then
                    Arrn(Cout2) = UBound(Li) + 1 + 1 + 1
                    ' Lc is set only when the first span produced a remainder segment, and that
                    ' raises interior remainders from m + 2 to m + 3.
                    If Lc > 0.1 Then Arrn(Cout2) = Arrn(Cout2) + 1
                Else
                    Arrn(Cout2) = UBound(Li) + 1 + 1
                End If
                Cout2 = Cout2 + 1
                Call GetSymmetricLengths(Li, Lmid, Kmid)
                If Lmid IsNot Nothing And Kmid IsNot Nothing Then
                    For i = 0 To UBound(Lmid)
                        ArrP(Cout2) = Lmid(i) : Arrn(Cout2) = Kmid(i) : Cout2 = Cout2 + 1
                    Next i : End If
            End If
        Next n
        Ka = Nothing
        ' The fixed buffers are trimmed to the count used; when nothing was collected the result
        ' is Nothing.
        If Cout2 > 0 Then
            ReDim Preserve ArrP(Cout2 - 1) : ReDim Preserve Arrn(Cout2 - 1)
            ReDim MyData(Cout2 - 1)
            For n = 0 To Cout2 - 1
                MyData(n) = New List(Of String)
                MyData(n).Add(n + 1)
                MyData(n).Add(ArrP(n))
                MyData(n).Add(DayI)
                MyData(n).Add(Arrn(n))
            Next n
        End If
        Return MyData
    End Function
    Public Shared Function GetDivideLength(ByVal MySize As DataIO.BeamSize, ByVal L0 As Double, ByVal Lm As Double, ByVal Lmin As Double, ByVal Lmax As Double) As Double()
        ' Returns Nothing for a single span.
        If MySize Is Nothing OrElse MySize.SpanNum = 1 Then Return Nothing
        Dim L5 As Double, Ln As Double, n0 As Integer, Delta As Double
        Dim NowN As Integer, NowX As Integer, NowM As Integer
        ' Ln is half the second span less half of Lm. L5 is what remains on one side after half of
        ' the central piece L0. The search starts at n0, the number of Lmin pieces that fill half
        ' of L5, rounded by the Integer conversion.
        Ln = MySize.SpansL(1) / 2 - Lm / 2
        L5 = Ln - L0 / 2
        Dim Ln3 As Double = L5 / 2
        Dim n00 As Integer = Ln3 / Lmin
        n0 = n00
        Dim MinDelta As Double = 10000, LNX As Integer
        ' For each count NowN of Lmin pieces, Lmax pieces are added one at a time until the
        ' leftover Delta is within Lmax / 2 or LNX reaches 100. The pair of counts with the
        ' smallest leftover is kept.
        For NowN = n0 To n0 + Int(Lmax)
            For LNX = 0 To 100
                Delta = Ln - L0 / 2 - (NowN * Lmin + LNX * Lmax)
                If Math.Abs(Delta) <= Lmax / 2 Or LNX = 100 Then Exit For
            Next LNX
            If Math.Abs(MinDelta) > Math.Abs(Delta) Then
                MinDelta = Delta : NowX = NowN : NowM = LNX
            End If
        Next NowN
        Dim DividStr As String = ""
        ' The leftover is added on both sides of the central piece, which comes first. NowX Lmin
        ' pieces and then NowM Lmax pieces follow, joined with resource separators and passed to
        ' ApartDouble. Example: second span 40, Lm 2, L0 2, Lmin 3, Lmax 4 give Ln 19, L5 18 and
        ' n0 3. NowN 6 with no Lmax piece leaves Delta 0, so the pieces are 2 followed by six 3s.
        DividStr = L0 + MinDelta * 2
        For NowN = 0 To NowX - 1
            DividStr = DividStr & ResourceLookup.ApplyData.GetMsg(34272) & Lmin
        Next NowN
        For NowN = 0 To NowM - 1
            DividStr = DividStr & ResourceLookup.ApplyData.GetMsg(34278) & Lmax
        Next NowN
        Return Maths.Array.ApartDouble(DividStr, True)
    End Function

    ''' <summary>
    ''' Mirrors Li around Li(0). Li = 2, 3, 4 gives lengths 4, 3, 2, 3, 4 and Kmid 3, 2, 1, 2, 3,
    ''' which is 2 * count - 1 entries with 1-based indices. Both outputs are Nothing when Li is
    ''' Nothing.
    ''' </summary>
    Private Shared Sub GetSymmetricLengths(ByVal Li() As Double, ByRef Lmid() As Double, ByRef Kmid() As Integer)
        Dim nx As Integer
        Dim n As Integer
        Lmid = Nothing : Kmid = Nothing
        If Li Is Nothing Then Exit Sub
        ReDim Lmid(2 * UBound(Li))
        ReDim Kmid(2 * UBound(Li))
        For n = UBound(Li) To 1 Step -1
            Lmid(nx) = Li(n)
            Kmid(nx) = n + 1
            nx = nx + 1
        Next n
        For n = 0 To UBound(Li)
            Lmid(nx) = Li(n)
            Kmid(nx) = n + 1
            nx = nx + 1
        Next n
    End Sub
End Class
