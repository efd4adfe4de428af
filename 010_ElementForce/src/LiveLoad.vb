Imports Maths
Imports SystemData
Public Class LiveLoad
    ''' <summary>
    ''' Multiplies every influence ordinate in TraverseF, so it acts as the lane-count factor on all
    ''' results.
    ''' </summary>
    Public LaneNum#
    Public BrakeK#
    Public CentrifugalK#
    Public ImpactK#
    ''' <summary>
    ''' Ordinates across the deck that TraverseF multiplies into each influence line at the same x;
    ''' GetLimitedValue fills it with AutoFx when it is Nothing, and CalValue reads it without that
    ''' default, so GetMaxValue and GetMinValue need it set beforehand.
    ''' </summary>
    Public TransverseFx As Fx
    Public LoadForce As SystemData.LoadData
    Private mFX As Fx
    Private mX As Fx

    Private mBmSectionFormula As String
    Private mSectionX As String
    Private mCurSectionName As String
    Private mIsSapForce As Boolean
    Public Property LoadType As LoadTypeID
    Public Property ForceID As Integer
    Public Property SpanL As Double
    Sub New()
    End Sub

    Private Function TrapzForBrake_TraverseF() As Fx
        Dim FX As New Fx
        FX.Count = 2
        ReDim FX.Xi(1)
        ReDim FX.Yi(1)
        FX.Xi(0) = -1000
        FX.Xi(1) = 5000
        FX.Yi(0) = 1
        FX.Yi(1) = 1
        Return FX
    End Function

    ''' <summary>
    ''' Tests both ends of a segment, with a tolerance of 1e-10 so tiny negative round-off still
    ''' counts as up; a segment that crosses zero fails and contributes nothing.
    ''' </summary>
    Private Function CompareIsUp(ByVal Yi#, ByVal Yj#) As Boolean
        Return (Yi > -0.0000000001) And (Yj > -0.0000000001)
    End Function

    ''' <summary>
    ''' The first end may sit at up to +1e-10 while the second must be strictly below +1e-10, so the
    ''' two ends are not tested symmetrically.
    ''' </summary>
    Private Function CompareIsDown(ByVal Yi#, ByVal Yj#) As Boolean
        Return (Yi <= 0.0000000001) And (Yj < 0.0000000001)
    End Function

    Private Function CompareIsOut(ByVal V#, ByVal Yp#, ByVal Vq#) As Boolean
        Return V > Yp + Vq
    End Function

    Private Function CompareIsLeast(ByVal V#, ByVal Yp#, ByVal Vq#) As Boolean
        Return V < Yp + Vq
    End Function
    ''' <summary>
    ''' CompareY decides whether an ordinate or segment counts toward the sum; CompareV decides
    ''' whether a new total Yp + Vq replaces the running value V.
    ''' </summary>
    Public Delegate Function CompareY(ByVal Y1#, ByVal Y2#) As Boolean
    Public Delegate Function CompareV(ByVal V#, ByVal Yp#, ByVal Vq#) As Boolean

    Public Function GetMaxArea(ByVal StartX#, ByVal EndX#, ByRef FX As Fx) As Double
        Dim CmpF As New CompareY(AddressOf CompareIsUp)
        Dim Sum# = GetFxArea(StartX, EndX, FX, CmpF)
        Return Sum
    End Function
    Public Function GetMinArea(ByVal StartX#, ByVal EndX#, ByRef FX As Fx) As Double
        Dim CmpF As New CompareY(AddressOf CompareIsDown)
        Dim Sum# = GetFxArea(StartX, EndX, FX, CmpF)
        Return Sum
    End Function

    ''' <summary>
    ''' Uses only up or non-negative ordinates and keeps the largest total; with Oppsite the
    ''' mirrored load from GetOppositeLoad is also tried and the larger result wins.
    ''' </summary>
    Public Function GetMaxValue(ByVal INF0 As Fx, ByVal Load As LoadData, ByVal Oppsite As Boolean) As Double
        Dim CmpY As New CompareY(AddressOf CompareIsUp)
        Dim CmpV As New CompareV(AddressOf CompareIsLeast)
        Dim Max# = CalValue(INF0, Load, CmpY, CmpV)
        Dim Max2#
        If Oppsite Then
            Dim LoadOp = GetOppositeLoad(Load)
            Max2 = CalValue(INF0, LoadOp, CmpY, CmpV)
        Else
            Max2 = Max
        End If
        Return Math.Max(Max, Max2)
    End Function

    ''' <summary>
    ''' Mirror of GetMaxValue: uses down ordinates and keeps the smallest total over both load
    ''' directions.
    ''' </summary>
    Public Function GetMinValue(ByVal INF0 As Fx, ByVal Load As LoadData, ByVal Oppsite As Boolean) As Double
        Dim CmpY As New CompareY(AddressOf CompareIsDown)
        Dim CmpV As New CompareV(AddressOf CompareIsOut)
        Dim Min# = CalValue(INF0, Load, CmpY, CmpV)
        Dim Min2#
        If Oppsite Then
            Dim LoadOp = GetOppositeLoad(Load)
            Min2 = CalValue(INF0, LoadOp, CmpY, CmpV)
        Else
            Min2 = Min
        End If
        Return Math.Min(Min, Min2)
    End Function

    ''' <summary>
    ''' Builds the scaled line with TraverseF, then places the load's origin at each grid x of that
    ''' line and sums distributed-load areas plus point-load ordinates, each magnitude taken as
    ''' absolute and divided by 1000.
    ''' </summary>
    Private Function CalValue(ByVal FX_Left As Fx, ByVal LoadF As LoadData, ByVal CmpY As CompareY, ByVal CmpV As CompareV) As Double
        Dim FX_Right As Fx
        FX_Right = Me.TransverseFx
        Dim FX As Fx
        FX = TraverseF(FX_Left, FX_Right, LaneNum)
        ' Starting at 0 means the max search never returns below 0 and the min search never above
        ' 0; a total of -3 is ignored by CompareIsLeast because 0 < -3 is false.
        Dim Value# = 0

        Dim Pp#
        Dim Aq#
        For Fi = 0 To UBound(FX.Xi)
            Dim Xp = FX.Xi(Fi)
            Dim NewForce = Move(LoadF, Xp)
            Pp = 0
            Aq = 0
            If NewForce.Q IsNot Nothing Then
                For i = 0 To UBound(NewForce.Q)
                    Dim A# = GetFxArea(NewForce.QXi(i), NewForce.QXj(i), FX, CmpY)
                    Aq += A * Math.Abs(NewForce.Q(i)) / 1000
                Next
            End If
            If LoadF.P IsNot Nothing Then
                For j = 0 To UBound(NewForce.P)
                    Dim Yp# = FX.GetMidY(NewForce.XP(j))
                    ' Point loads whose ordinate fails CmpY are dropped rather than counted with
                    ' their sign.
                    If CmpY(Yp, 0) Then
                        Pp += Yp * Math.Abs(NewForce.P(j)) / 1000
                    End If
                Next
            End If
            If CmpV(Value, Aq, Pp) Then
                Value = Aq + Pp
            End If
        Next
        Return Value
    End Function

    ''' <summary>
    ''' Reflects the load about x = 0 while keeping the magnitudes; a distributed range 2..5 becomes
    ''' -5..-2, because its ends are swapped as they are negated, so QXi stays the lower end.
    ''' </summary>
    Private Function GetOppositeLoad(ByVal LoadF As LoadData) As LoadData
        Dim oppForce As LoadData
        oppForce = New LoadData
        oppForce.NumP = LoadF.NumP
        oppForce.NumQ = LoadF.NumQ
        oppForce.KQp = LoadF.KQp
        If LoadF.NumP > 0 Then
            ReDim oppForce.P(oppForce.NumP - 1)
            ReDim oppForce.XP(oppForce.NumP - 1)
            For i As Integer = 0 To oppForce.NumP - 1
                oppForce.P(i) = LoadF.P(i)
                oppForce.XP(i) = -LoadF.XP(i)
            Next
        End If
        If LoadF.NumQ > 0 Then
            ReDim oppForce.Q(oppForce.NumQ - 1)
            ReDim oppForce.QXi(oppForce.NumQ - 1)
            ReDim oppForce.QXj(oppForce.NumQ - 1)
            For i As Integer = 0 To oppForce.NumQ - 1
                oppForce.Q(i) = LoadF.Q(i)
                oppForce.QXi(i) = -LoadF.QXj(i)
                oppForce.QXj(i) = -LoadF.QXi(i)
            Next
        End If

        Return oppForce
    End Function

    ''' <summary>
    ''' 计算Inf,M,V,N 的Max,Min及相应的位置
    ''' </summary>
    ''' <param name="LoadF"/><param name="Oppsite"/><param name="FID"/><param name="Inf"/><param name="MaxXp"/><param name="MinXp"/><param name="MaxF"/><param name="MinF"/>
    ''' <remarks>Inf,M,V,N 的影响线及活载数据</remarks>
    Public Sub GetLimitedValue(ByVal LoadF As LoadData, ByVal Oppsite As Boolean, ByVal FID As Integer, ByVal Inf() As Fx, ByRef MaxXp As Double, ByRef MinXp As Double, ByRef MaxF() As Double, ByRef MinF() As Double)
        ' Finds, for influence line FID, the extreme positive and negative totals and the load
        ' shift that gives each. MaxF and MinF receive all three lines' values at that same shift,
        ' so Inf must hold at least three lines.
        If LoadF Is Nothing Then Exit Sub

        Dim FX() As Fx
        ' All lines are put on FID's x grid, which GetArea relies on when it reads FX(0).Xi for
        ' every line.
        FX = ResampleFxs(FID, Inf)

        Dim a#
        a = LaneNum '车道数折减
        Dim bi As Fx
        If TransverseFx Is Nothing Then TransverseFx = Global.ElementForce.TransverseFx.AutoFx()
        bi = Me.TransverseFx
        For i = 0 To UBound(FX)
            ' Each line becomes influence × transverse ordinate × LaneNum before any load is
            ' placed.
            FX(i) = TraverseF(FX(i), bi, a)
        Next

        ' Factor kept at least 1, so a KQp below 1 never reduces the point loads.
        Dim bk# = Math.Max(1, LoadF.KQp)

        ' Shifts tried are FID's grid points plus ten extra steps of 1 past each end, so the load
        ' is tested while entering and leaving the line.
        Dim Xp() As Double = TraverseXpArray(FX(FID).Xi)

        ReDim MaxF(2)
        ReDim MinF(2)
        ' Sentinels of ±1e20 make the first shift always win; only index FID is set, because only
        ' FID's total decides.
        MaxF(FID) = -10 ^ 20
        MinF(FID) = 10 ^ 20
        For i = 0 To UBound(Xp)
            Dim LoadC = Move(LoadF, Xp(i))

            Dim Pp(2) As Double '均布力的最小面积
            Dim Aq(2) As Double '均布力的最大面积
            Dim NewP(2) As Double '集中力(正)
            Dim NewQ(2) As Double '集中力(负)
            Dim Area() As Double
            Dim Yp# '集中力所在位置的Y值
            '## 求均布载荷面积
            If LoadF.Q IsNot Nothing Then
                For j = 0 To UBound(LoadC.Q)
                    ' The max area uses only segments where FID's line is up, and the min area
                    ' only where it is down; the other two lines add their area over those same
                    ' segments.
                    Area = GetMaxArea(FID, FX, LoadC.QXi(j), LoadC.QXj(j))
                    For k = 0 To 2
                        Aq(k) += Area(k) * Math.Abs(LoadC.Q(j)) / 1000
                    Next

                    Area = GetMinArea(FID, FX, LoadC.QXi(j), LoadC.QXj(j))
                    For k = 0 To 2
                        Pp(k) += Area(k) * Math.Abs(LoadC.Q(j)) / 1000
                    Next
                Next
            End If

            '## 求集中荷载(内力值及剪力和弯矩) [一个集中力,变成三个集中力]
            If LoadF.P IsNot Nothing Then
                For j = 0 To UBound(LoadC.P)
                    For k = 0 To 2
                        Yp = FX(k).GetMidY(LoadC.XP(j))
                        If k = 1 Then Yp *= bk
                        ' A positive ordinate feeds the max total; zero or negative ordinates feed
                        ' the min total with their sign, so one point load can add to both sides
                        ' across different lines.
                        If Yp > 0 Then
                            NewP(k) += Yp * Math.Abs(LoadC.P(j)) / 1000
                        Else
                            NewQ(k) += Yp * Math.Abs(LoadC.P(j)) / 1000
                        End If
                    Next
                Next
            End If

            ' Comparison uses line FID only; the other two entries are copied along as companion
            ' values at the same shift.
            If MaxF(FID) < Aq(FID) + NewP(FID) Then
                For k = 0 To 2
                    MaxF(k) = Aq(k) + NewP(k)
                Next
                MaxXp = Xp(i)
            End If

            If MinF(FID) > Pp(FID) + NewQ(FID) Then
                For k = 0 To 2
                    MinF(k) = Pp(k) + NewQ(k)
                Next
                MinXp = Xp(i)
            End If
        Next
        '## 求相对的荷载
        If Oppsite Then
            ' The recursive call passes Oppsite = False, so it runs one level only; it receives
            ' the raw Inf because it redoes resampling and transverse scaling itself.
            Dim oppForce = GetOppositeLoad(LoadF)
            Dim MaxF_() As Double, MinF_() As Double, MaxXp_#, MinXp_#
            GetLimitedValue(oppForce, False, FID, Inf, MaxXp_, MinXp_, MaxF_, MinF_)

            ' The mirrored result replaces the arrays and shift only when it is more extreme on
            ' line FID.
            If MaxF(FID) < MaxF_(FID) Then
                MaxF = MaxF_.Clone
                MaxXp = MaxXp_
            End If
            If MinF(FID) > MinF_(FID) Then
                MinF = MinF_.Clone
                MinXp = MinXp_
            End If
        End If
    End Sub

    '##求影响线的x数组
    Private Function TraverseXpArray(ByVal Xi() As Double) As Double()
        ' For Xi = {0, 5, 10} the result has 23 entries: the three nodes, -1 to -10, and 11 to 20.
        ' The array is over-allocated by 22 and then trimmed to j - 1.
        Dim Xp() As Double = Xi.Clone
        ReDim Preserve Xp(UBound(Xi) + 22)
        Dim j%
        j = UBound(Xi)
        j += 1
        For i = 1 To 10
            Xp(j) = Xi(0) - i
            j += 1
        Next
        For i = 1 To 10
            Xp(j) = Xi(UBound(Xi)) + i
            j += 1
        Next
        ReDim Preserve Xp(j - 1)
        Maths.Array.MintoMax(Xp)
        Return Xp
    End Function

    ''' <summary>
    ''' 按第Id条影响线的X坐标重新取各影响线的值
    ''' </summary>
    ''' <param name="id"/><param name="Infm"/>
    ''' <remarks></remarks>
    Private Function ResampleFxs(ByVal Id%, ByVal Infm() As Fx) As Fx()
        Dim FXs(UBound(Infm)) As Fx
        ' Line Id keeps its own object; each other line is rebuilt on Id's x values, with its
        ' ordinates read by GetMidY at those x.
        Dim Xis#() = Infm(Id).Xi.Clone
        For i = 0 To UBound(Infm)
            If i = Id Then
                FXs(i) = Infm(i)
                Continue For
            End If
            FXs(i) = New Fx
            FXs(i).Xi = Xis.Clone
            ReDim FXs(i).Yi(UBound(FXs(i).Xi))
            For j = 0 To UBound(Xis)
                FXs(i).Yi(j) = Infm(i).GetMidY(Xis(j))
            Next
        Next
        Return FXs
    End Function


    '=> Inf*ybgph*lny
    Private Function TraverseF(ByVal Inf As Fx, ByVal ybgph As Fx, ByVal lny#) As Fx
        Dim FX As New Fx
        FX.Xi = Inf.Xi.Clone
        ReDim FX.Yi(UBound(FX.Xi))
        For i = 0 To UBound(Inf.Xi)
            Dim Y# = ybgph.GetMidY(Inf.Xi(i))
            FX.Yi(i) = Inf.Yi(i) * Y * lny
        Next
        Return FX
    End Function

    '=> 荷载平移Xm
    Public Shared Function Move(ByVal Load As LoadData, ByVal Xm#) As LoadData
        Dim NewForce As New LoadData
        NewForce.NumP = Load.NumP
        NewForce.NumQ = Load.NumQ
        NewForce.KQp = Load.KQp
        If Load.NumQ > 0 Then
            ' Q arrays are sized from Load.Q itself, and P arrays from NumP.
            ReDim NewForce.Q(UBound(Load.Q))
            ReDim NewForce.QXi(UBound(Load.Q))
            ReDim NewForce.QXj(UBound(Load.Q))
            For i = 0 To UBound(NewForce.Q)
                NewForce.Q(i) = Load.Q(i)
                NewForce.QXi(i) = Load.QXi(i) + Xm
                NewForce.QXj(i) = Load.QXj(i) + Xm
            Next
        End If
        '集中荷载
        If Load.NumP > 0 Then
            ReDim NewForce.XP(Load.NumP - 1)
            ReDim NewForce.P(Load.NumP - 1)
            For i = 0 To Load.NumP - 1
                NewForce.P(i) = Load.P(i)
                NewForce.XP(i) = Load.XP(i) + Xm
            Next
        End If
        Return NewForce
    End Function

#Region "##计算Inf,M,V,N 的Max,Min"

    '#### 获取指定荷载作用下最大Max面积
    Public Function GetMaxArea(ByVal fID%, ByRef FX() As Fx, ByVal StartX#, ByVal EndX#) As Double()
        Dim CmpF As New CompareY(AddressOf CompareIsUp)
        Dim SumArr() As Double = GetArea(fID, FX, StartX, EndX, CmpF)
        Return SumArr
    End Function
    '#### 获取指定荷载作用下最小Min面积
    Public Function GetMinArea(ByVal fID%, ByRef FX() As Fx, ByVal StartX#, ByVal EndX#) As Double()
        Dim CmpF As New CompareY(AddressOf CompareIsDown)
        Dim SumArr() As Double = GetArea(fID, FX, StartX, EndX, CmpF)
        Return SumArr
    End Function

    '#### 获取面积
    Public Function GetArea(ByVal fID%, ByRef FX() As Fx, ByVal StartX#, ByVal EndX#, ByVal CompareY As CompareY) As Double()
        Dim Si#, Sj#, Xi#, Xj#
        Si = Math.Min(StartX, EndX)
        Sj = Math.Max(StartX, EndX)
        Dim Xarr() As Double = FX(0).Xi.Clone
        Dim Yp(2), Yq(2), Area(2) As Double
        For i = 0 To UBound(Xarr) - 1
            Xi = Math.Max(Xarr(i), Si)
            Xj = Math.Min(Xarr(i + 1), Sj)
            ' Overlaps of 0.01 or less are skipped, and so are segments entirely outside the
            ' range, whose clipped length is negative.
            If Xj - Xi > 1 * 0.01 Then
                Dim P#
                ' A clipped end is read by GetMidY at the clip point; an unclipped end uses the
                ' stored node ordinate.
                If Xi = Si Then
                    For k = 0 To 2
                        Yp(k) = FX(k).GetMidY(Xi)
                    Next
                Else
                    For k = 0 To 2
                        Yp(k) = FX(k).Yi(i)
                    Next
                End If
                If Xj = Sj Then
                    For k = 0 To 2
                        Yq(k) = FX(k).GetMidY(Xj)
                    Next
                Else
                    For k = 0 To 2
                        Yq(k) = FX(k).Yi(i + 1)
                    Next
                End If
                If CompareY(Yp(fID), Yq(fID)) Then ' 按fid 计算
                    For k = 0 To 2
                        P = (Xj - Xi) * (Yp(k) + Yq(k)) * 0.5
                        Area(k) += P
                    Next
                End If
            End If
        Next
        Return Area
    End Function


    ''' <summary>
    ''' Single-line form of GetArea with the same clipping, tolerance and sign test; the ByVal Xi
    ''' and Xj are reused as the clipped segment ends once Si and Sj are saved.
    ''' </summary>
    Private Function GetFxArea(ByVal Xi#, ByVal Xj#, ByRef FX As Fx, ByVal CmpY As CompareY) As Double
        Dim Si#, Sj#
        Si = Math.Min(Xi, Xj)
        Sj = Math.Max(Xi, Xj)
        Dim Xarr() As Double = FX.Xi.Clone
        Dim Area# = 0
        Dim Yp#, Yq#
        For i = 0 To UBound(Xarr) - 1
            Xi = Math.Max(Xarr(i), Si)
            Xj = Math.Min(Xarr(i + 1), Sj)
            If Xj - Xi > 1 * 0.01 Then
                If Xi = Si Then
                    Yp = FX.GetMidY(Xi)
                Else
                    Yp = FX.Yi(i)
                End If
                If Xj = Sj Then
                    Yq = FX.GetMidY(Xj)
                Else
                    Yq = FX.Yi(i + 1)
                End If
                If CmpY(Yp, Yq) Then
                    Area = Area + (Xj - Xi) * (Yp + Yq) * 0.5
                End If
            End If
        Next
        Return Area
    End Function
#End Region

End Class
