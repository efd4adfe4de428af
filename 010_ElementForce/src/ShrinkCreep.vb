Imports BeamData
''' <summary>
''' Computes creep coefficients, shrinkage strain increments and a creep time factor from humidity,
''' concrete strengths and the section's area and perimeter. Fill it through GetShrinkCreep before
''' calling its functions.
''' </summary>
Public Class ShrinkCreep
    Private mRH As Double

    Public Property Fcuk As Double
    Public Property Fck As Double
    Public Property RH As Double
        Get
            ' Returns only 55 or 80: a stored value below 70 falls in the first band and the rest
            ' in the second. Assigning to RH inside Get sets the return value.
            If mRH < 70 Then
                RH = 55
            Else
                RH = 80
            End If
        End Get
        Set(value As Double)
            mRH = value
        End Set
    End Property

    Public Property SecA As Double
    Public Property PerimeterU As Double

    Private ReadOnly Property RHRef As Double
        Get
            Return 100
        End Get
    End Property

    Private ReadOnly Property Fcm As Double
        Get
            Return 0.8 * Fcuk + 8
        End Get
    End Property

    Private ReadOnly Property Fcm0 As Double
        Get
            Return 10
        End Get
    End Property

    Private ReadOnly Property HRef As Double
        Get
            Return 100
        End Get
    End Property

    Private ReadOnly Property H0 As Double
        Get
            ' Gives the notional size. With SecA = 1 and PerimeterU = 4, it returns 500.
            Return 2 * SecA / PerimeterU * 1000
        End Get
    End Property

    Private ReadOnly Property T1 As Double
        Get
            Return 1
        End Get
    End Property

    Private ReadOnly Property FaiRH As Double
        Get
            Dim a1 As Double = (1 - RH / RHRef) / 0.46 / (H0 / HRef) ^ (1 / 3)
            Return 1 + a1
        End Get
    End Property

    Private ReadOnly Property BetaFcm As Double
        Get
            Return 5.3 / (Fcm / Fcm0) ^ 0.5
        End Get
    End Property

    Private ReadOnly Property BetaT0(t0 As Double) As Double
        Get
            ' For t0 = 7 this is 1 / (0.1 + 7^0.2) ≈ 0.635, so a later loading age lowers creep.
            Dim Beta As Double = 1 / (0.1 + (t0 / T1) ^ 0.2)
            Return Beta
        End Get
    End Property

    Private ReadOnly Property BetaH As Double
        Get
            Dim bata As Double
            ' For RH = 80 and H0 = 500: 150 · (1 + 0.96^18 ≈ 1.48) · 5 + 250 ≈ 1360, which is
            ' below the 1500 cap.
            bata = 150 * (1 + (1.2 * RH / RHRef) ^ 18) * H0 / HRef + 250
            If bata > 1500 Then
                bata = 1500
            End If
            Return bata
        End Get
    End Property

    Private ReadOnly Property BetaC(t As Double, t0 As Double) As Object
        Get
            Dim tao As Double
            tao = BetaH + (t - t0) / T1
            ' Rises from 0 at t = t0 toward 1 as t - t0 becomes large compared with BetaH.
            Return ((t - t0) / T1 / tao) ^ 0.3
        End Get
    End Property

    Private ReadOnly Property Fai0(t0 As Double) As Object
        Get
            Dim r As Object = FaiRH * BetaFcm * BetaT0(t0)
            ' Stronger concrete scales creep by the square root of 32.4/Fck, while GetEpsCs0
            ' scales shrinkage by the square of that ratio.
            If Fck > 32.4 Then
                r *= (32.4 / Fck) ^ 0.5
            End If
            Return r
        End Get
    End Property

    Public Function GetKcs(t As Double, t0 As Double, ts As Double) As Double
        ' Clamps the ages: t is at most 600, t0 is no earlier than ts, and t is no earlier than
        ' t0. The result is therefore never negative, and it is zero when t equals t0.
        If t > 600 Then
            t = 600
        End If

        Dim SPYY As Object
        SPYY = GetEpsCs0()
        If t0 < ts Then
            t0 = ts
        End If
        If t < t0 Then
            t = t0
        End If
        Dim BetaSt As Double
        Dim Uot0 As Double
        BetaSt = BetaS(t, ts)
        Uot0 = BetaS(t0, ts)

        Dim kcs As Double
        kcs = SPYY * (BetaSt - Uot0)
        Return kcs
    End Function

    Public Function GetFai(t As Double, t0 As Double) As Double
        If t > 600 Then
            t = 600
        End If
        ' Holds the loading age at 7 or later and keeps t at or after t0, so BetaC never takes a
        ' negative base.
        If t0 < 7 Then
            t0 = 7
        End If
        If t < t0 Then
            t = t0
        End If
        Dim r As Double
        r = Fai0(t0) * BetaC(t, t0)
        Return r
    End Function

    Private Function GetEpsCs0()
        '常数
        Dim r As Double
        Dim BetaSc As Double = 5

        Dim BetaRH As Double
        BetaRH = 1.55 * (1 - (RH / 100) ^ 3)
        r = (160 + 10 * BetaSc * (9 - Fcm / Fcm0)) * 0.000001 * BetaRH
        ' Picks one of two fixed values according to the humidity band.
        If RH < 70 Then
            r = 0.0005290000000000001
        Else
            r = 0.00031
        End If
        If Me.Fck > 32.4 Then
            r *= (32.4 / Me.Fck) ^ 2
        End If
        Return r

    End Function

    Private Function BetaS(t As Double, ts As Double) As Double
        If t > 600 Then
            t = 600
        End If

        Dim e As Double
        Dim Coef As Double
        e = (t - ts) / T1
        Coef = 350 * (H0 / HRef) ^ 2
        ' Time function measured from ts. e must not be negative, which GetKcs ensures by clamping
        ' t0 and t to ts or later.
        Return (e / (Coef + e)) ^ 0.5
    End Function

    Public Shared Function GetShrinkCreep(Sec As SecProperty, Mat As SystemData.Properties) As ShrinkCreep
        Dim SC As New ShrinkCreep
        SC.RH = Mat.RH
        SC.Fcuk = Mat.fcuk
        SC.Fck = Mat.fck_fc

        SC.SecA = Sec.A
        SC.PerimeterU = Sec.PerimeterU

        Return SC
    End Function

    Public Shared Function GetGama(SEC As SecProperty, MainMat As SystemData.Properties, Ti As Double, Ti_1 As Double) As Double
        Dim SC As ShrinkCreep = GetShrinkCreep(SEC, MainMat)
        Dim e As Double = 2.7182818281828

        '设定了一个大于2天的时间间隔，如果小于2天，则强制拉大时间间隔
        Dim tempT As Double = (Ti + Ti_1) / 2

        ' Widens intervals under 2 days to 10 days. FaiTi can still be zero once GetFai clamps the
        ' ages, and then no creep develops, so the factor takes its limit of 1.
        If Ti - Ti_1 < 2 Then
            Ti = Ti_1 + 10
        End If

        Dim FaiTi As Double = SC.GetFai(Ti, Ti_1)
        If FaiTi = 0 Then
            Return 1
        End If
        Dim b As Double = 1 / (1 - e ^ -FaiTi) - 1 / FaiTi

        ' Example: FaiTi = 1 gives b = 1/(1 - 0.368) - 1 ≈ 0.582 and GamaTi = 1/1.582 ≈ 0.632.
        Dim GamaTi As Double = 1 / (1 + b * FaiTi)
        Return GamaTi
    End Function
End Class
