Imports System.Math
Imports Entity.Element2D
Imports SystemData

''' <summary>
''' Runs the compression-depth and ultimate-moment search under railway rules, overriding the
''' material strengths, the depth limit and the effective depth.
''' </summary>
Public Class SecMaxM_RW : Inherits SecMinM_HW
    Sub New(ByVal Sec As EleSec)
        MyBase.New(Sec)
    End Sub
    Public Overrides ReadOnly Property RailWay() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property fcd() As Double
        Get
            ' Because fcd is overridden, fck_fc also scales the balance step in
            ' GetLowCompressX_H0.
            Return _EpsSec.MainMat.fck_fc
        End Get
    End Property
    Default Public Overrides Overloads ReadOnly Property fsd(ByVal Mat As Reinforce) As Double
        Get
            ' Each strength getter returns 0 when the material is missing.
            If Mat Is Nothing Then Return 0
            Return Mat.fs
        End Get
    End Property
    Public Overrides Overloads ReadOnly Property fsd_(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fs_
        End Get
    End Property
    Public Overrides Overloads ReadOnly Property fpd_(ByVal Mat As Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fpd_fp_
        End Get
    End Property
    Public Overrides Overloads ReadOnly Property fpd(ByVal Mat As Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            ' The tendon design value is 0.9·fpk, so fpk 1860 gives 1674.
            Return 0.9 * Mat.fpk
        End Get
    End Property
    Overridable Function GetMaxM(ByRef Yc As Double, ByRef H0 As Double) As Double
        '获取受压区高度
        Dim N, Ma, Mb, Mc, Mpj, Fap, Faz, Fbp, Fcp, Fcz, M0 As Double
        _GetTopSite = New GetSite(AddressOf AtLow)
        _GetLowSite = New GetSite(AddressOf AtTop)
        '获取本身力，然后计算偏心力的弯矩
        Dim X_H0 As Double = 0 : H0 = 0
        GetLowCompressX_H0(_SecBind, _SecBar, X_H0, H0)
        ' The sequence matches the highway class, but here H0 comes from tendons alone when they
        ' carry tension, and from bars otherwise.
        Yc = -(H - X_H0)
        GetSectionForce(_GetTopSite, _GetLowSite, Yc, N, Faz, Fap, Ma, Fbp, Mb, Fcp, Mc, Fcz, Mpj)
        M0 = Ma + Mb + Mc + Mpj + Faz
        Dim Ap, Bp, Cp, BigM As Double
        If Abs(N) > 10 ^ -5 Then
            Ap = Faz / N - BottomY
        End If
        If Abs(Fcp) > 10 ^ -5 Then
            Bp = Mc / Fcp - BottomY
        End If
        If Abs(Fcz) > 10 ^ -5 Then
            Cp = Mpj / Fcz - BottomY
        End If
        ' N 1000 at Ap 0.1 and Fcp 200 at Bp 0.9, with H0 1.2, give 1000·1.1 + 200·0.3 = 1160.
        BigM = N * (H0 - Ap) + Fcp * (H0 - Bp) + Fcz * (H0 - Cp)
        Return BigM
    End Function
    '获取低应力一侧受拉区域高度，最小抗压区对应的数值，还有换算高度
    Sub GetLowCompressX_H0(ByVal SecBinds As List(Of SecBind), ByVal Bar As List(Of SecXBar), ByRef X As Double, ByRef H0 As Double)
        Dim SJ, X1 As Double
        _GetTopSite = New GetSite(AddressOf AtLow)
        _GetLowSite = New GetSite(AddressOf AtTop)
        Dim DeltX, MM As Double
        Dim Ma, Mb, Mc As Double

        X1 = -(H - 0.1)
        Dim Jk As Integer
        Dim Fap, Faz, Fbp, Fcp, Fcz, DeltN As Double
        Dim Mpj As Double
        Jk = 0
        Do
            GetSectionForce(_GetTopSite, _GetLowSite, X1, DeltN, Faz, Fap, Ma, Fbp, Mb, Fcp, Mc, Fcz, Mpj)
            If Fap + Fbp < Fcp + Fcz Then Fcz = 0
            If Fap + Fbp < Fcp + Fcz Then Fcp = 0
            DeltX = Fap + Fbp - (Fcp + Fcz + DeltN)
            SJ = GetWebWidth(_EpsSec, X1)
            ' An imbalance of 800 with web width 0.4 and fcd 25 moves the level by 800/0.4/25/2000
            ' = 0.04.
            MM = DeltX / SJ / fcd / 2000
            X1 = X1 + MM
            X1 = Min(TopY, X1)
            X1 = Max(BottomY, X1)
            Jk += 1
        Loop Until Abs(DeltX) < 1 Or Jk > 100
        ' The clamp is repeated after the loop, so X1 lies within BottomY to TopY whether the loop
        ' converged or ran out of passes.
        X1 = Min(TopY, X1)
        X1 = Max(BottomY, X1)

        X = X1 - BottomY
        X00 = X
        Dim A, A_ As Double
        If Fcp > 0.0001 Then A = H - (Abs(Mc / Fcp))
        If Fcz > 0.0001 Then A_ = H - (Abs(Mpj / Fcz))
        MinXh = 0
        ' The tendon term wins over the Fcz term; `And` evaluates both sides of each test.
        If Not SecBinds Is Nothing And Fcp > 0 Then
            MinXh = 2 * A
        ElseIf Not Bar Is Nothing And Fcz <> 0 Then
            MinXh = 2 * A_
        End If

        X = Math.Max(X, MinXh)
        H0 = GetCompress_H0(Ma, Mb, Fap, Fbp)
        Dim KSIb As Double = GetKsib()
        ' With KSIb 0.4 and H0 1.5, X is capped at 0.6, and that cap is stored in MaxXh.
        X = Math.Min(X, KSIb * H0)
        MaxXh = KSIb * H0
    End Sub
    Public Overrides Sub GetTrapzoidForce(ByVal Sec As EleSec, ByVal fcd As Double, ByVal Ym As Double, ByRef Fc As Double, ByRef Mc As Double _
    , Optional ByRef Traps As List(Of Shape.Trapezoid) = Nothing)
        ' Traps is always replaced by a new list, so a list passed in by the caller is not filled.
        Traps = New List(Of Shape.Trapezoid)
        For i = 0 To Sec.SecH.Trapezoids.Count - 1
            If Sec.SecH.Trapezoids(i).TopY0 <= Ym Then
                Traps.Add(Sec.SecH.Trapezoids(i))
            ElseIf Sec.SecH.Trapezoids(i).LowY0 < Ym And Sec.SecH.Trapezoids(i).TopY0 > Ym Then
                Dim HTz As Shape.Trapezoid = Shape.Trapezoid.GetMidLowTrapezoid(Sec.SecH.Trapezoids(i), Ym)
                Traps.Add(HTz)
            End If
        Next
        SumTrapezoidForce(Traps, Fc, Mc)
    End Sub

    ''' <summary>
    ''' The limit ratio is fixed at 0.4 whatever the section or material.
    ''' </summary>
    Overrides Function GetKsib()
        Return 0.4
    End Function
    Overrides Function GetCompress_H0(ByVal Mp As Double, ByVal Ms As Double, ByVal Fp As Double, ByVal Fs As Double) As Double
        Dim H0 As Double
        ' Tendon moment over tendon force is used when the tendons carry tension; Mp 450 with Fp
        ' 1500 gives 0.3 - BottomY. Otherwise the bar resultant is used, and H0 stays 0 when
        ' neither force reaches 0.0001.
        If Abs(Fp) > 0.0001 Then
            H0 = Mp / Fp - BottomY
        ElseIf Abs(Fp + Fs) > 0.0001 Then
            H0 = (Mp + Ms) / (Fp + Fs) - BottomY
        End If
        Return H0
    End Function
End Class
