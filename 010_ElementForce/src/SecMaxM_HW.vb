Imports System.Math
Imports Entity.Element2D
Imports SystemData.Reinforce
Imports SystemData.Prestress

''' <summary>
''' Computes the ultimate moment under highway rules: it finds the compression depth by force
''' balance, then takes moments of the resultants about the H0 line.
''' </summary>
Public Class SecMaxM_HW : Inherits SecMinM_HW
    Sub New(ByVal Sec As EleSec)
        MyBase.New(Sec)
    End Sub
    Overridable Function GetMaxM(ByRef Yc As Double, ByRef H0 As Double) As Double
        '获取受压区高度
        Dim N, Ma, Mb, Mc, Mpj, Fap, Faz, Fbp, Fcp, Fcz, M0 As Double
        _GetTopSite = New GetSite(AddressOf AtLow)
        _GetLowSite = New GetSite(AddressOf AtTop)
        '获取本身力，然后计算偏心力的弯矩
        Dim X_H0 As Double = 0 : H0 = 0
        GetLowCompressX_H0(_SecBind, _SecBar, X_H0, H0)

        ' X_H0 is measured from BottomY; Yc passes it on as -(H - X_H0), the level at which
        ' GetForceBasic is evaluated.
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
        ' Each resultant acts at its position measured from BottomY (Ap, Bp, Cp), and its lever
        ' arm is H0 minus that position; a near-zero force keeps position 0 but adds almost
        ' nothing.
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
            ' If the tension-side forces fall short, Fcz is dropped first, and Fcp is dropped only
            ' if they still fall short.
            If Fap + Fbp < Fcp + Fcz Then Fcz = 0
            If Fap + Fbp < Fcp + Fcz Then Fcp = 0
            DeltX = Fap + Fbp - (Fcp + Fcz + DeltN)
            SJ = GetWebWidth(_EpsSec, X1)
            ' The step is the imbalance divided by web width, fcd and 2000, so 600/0.3/20/2000 =
            ' 0.05; the level is clamped to the section, and the loop stops at |DeltX| < 1 or
            ' after 101 passes.
            MM = DeltX / SJ / fcd / 2000
            X1 = X1 + MM
            X1 = Min(TopY, X1)
            X1 = Max(BottomY, X1)
            Jk += 1
        Loop Until Abs(DeltX) < 1 Or Jk > 100
        X1 = Min(TopY, X1)
        X1 = Max(BottomY, X1)

        X = X1 - BottomY
        X00 = X
        Dim A, A_ As Double
        If Fcp > 0.0001 Then A = H - (Abs(Mc / Fcp))
        If Fcz > 0.0001 Then A_ = H - (Abs(Mpj / Fcz))
        MinXh = 0
        ' MinXh is twice A, and the tendon term takes precedence over the Fcz term.
        If Not SecBinds Is Nothing And Fcp > 0 Then
            MinXh = 2 * A
        ElseIf Not Bar Is Nothing And Fcz <> 0 Then
            MinXh = 2 * A_
        End If

        ' The upper limit KSIb·H0 is applied last, so it wins whenever it falls below MinXh.
        X = Math.Max(X, MinXh)
        H0 = GetCompress_H0(Ma, Mb, Fap, Fbp)
        Dim KSIb As Double = GetKsib()
        X = Math.Min(X, KSIb * H0)
        MaxXh = KSIb * H0
    End Sub
    Public Overrides Function GetCompress_H0(ByVal Mp As Double, ByVal Ms As Double, ByVal Fp As Double, ByVal Fs As Double) As Double
        Dim H0 As Double
        If Abs(Fp + Fs) > 0.0001 Then
            ' H0 is the combined centroid of the tension forces: Mp 300, Ms 100, Fp 1000 and Fs
            ' 500 give 0.2667 - BottomY; with no tension force H0 is 0.
            H0 = (Mp + Ms) / (Fp + Fs) - BottomY
        End If
        Return H0
    End Function
    Public Overrides Sub GetTrapzoidForce(ByVal Sec As EleSec, ByVal fcd As Double, ByVal Ym As Double, ByRef Fc As Double, ByRef Mc As Double _
    , Optional ByRef Traps As List(Of Shape.Trapezoid) = Nothing)
        Traps = New List(Of Shape.Trapezoid)
        For i = 0 To Sec.SecH.Trapezoids.Count - 1
            ' Trapezoids with TopY0 at or below Ym are kept whole, and one straddling Ym is
            ' clipped to its lower part.
            If Sec.SecH.Trapezoids(i).TopY0 <= Ym Then
                Traps.Add(Sec.SecH.Trapezoids(i))
            ElseIf Sec.SecH.Trapezoids(i).LowY0 < Ym And Sec.SecH.Trapezoids(i).TopY0 > Ym Then
                Dim HTz As Shape.Trapezoid = Shape.Trapezoid.GetMidLowTrapezoid(Sec.SecH.Trapezoids(i), Ym)
                Traps.Add(HTz)
            End If
        Next
        SumTrapezoidForce(Traps, Fc, Mc)
    End Sub
End Class
