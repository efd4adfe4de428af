Imports Entity.Element2D

''' <summary>
''' Computes the shrinkage-and-creep prestress loss at one element end for steel above the centroid
''' Yc (TopL6) and for steel at or below it (LowL6); call GetSecILoss6 or GetSecJLoss6, then read
''' the public fields.
''' </summary>
Public Class SecLoss6
    Dim Elem As Element2D
    Dim t As Double
    Public TopL6, LowL6 As Double
    Public Kcst0_t, Fait0_t, Yc As Double
    ''' <summary>
    ''' A name without a trailing underscore belongs to the group above Yc, and a name with one
    ''' belongs to the group at or below it.
    ''' </summary>
    Public Ap, Ap_, Sp, Sp_, Ag, Ag_, Sg, Sg_, ep, ep_, eg, eg_, A, p, p_, eps, eps_ As Double
    Public i2 As Double
    Public Spc, Spc_, Pps, Pps_ As Double
    Public Ey, AlfEp As Double
    Public Fi() As Double
    Public Sub New(ByVal ELe As Element2D, ByVal t As Double)
        Elem = ELe
        Me.t = t
    End Sub
    Public ReadOnly Property t0() As Double
        Get
            Return 28
        End Get
    End Property
    Public ReadOnly Property ts() As Double
        Get
            Return 15
        End Get
    End Property
    Sub GetSecILoss6()
        Dim HGet As New SecBindForce(Elem)
        HGet.GetSectionForceI()
        ReDim Fi(2)
        ' When no forces come back, GetLoss6 is skipped, so TopL6 and LowL6 keep their earlier
        ' values.
        If Not HGet.Fi Is Nothing Then
            For i = 0 To 2
                Fi(i) = HGet.Fi(i)
            Next
            GetLoss6(Elem.SectionI, Fi)
        End If
    End Sub
    Sub GetSecJLoss6()
        Dim HGet As New SecBindForce(Elem)
        HGet.GetSectionForceJ()
        ReDim Fi(2)
        If Not HGet.Fj Is Nothing Then
            For i = 0 To 2
                Fi(i) = -HGet.Fj(i)
            Next
            GetLoss6(Elem.SectionJ, Fi)
        End If
    End Sub
    Sub GetLoss6(ByVal Sec As EleSec, ByVal Fi() As Double)
        TopL6 = 0 : LowL6 = 0
        If Sec.SecBind Is Nothing Then Exit Sub
        If Sec.SecBind.Count = 0 Then Exit Sub
        Dim Area As Double
        Dim ShrinkCreep As ShrinkCreep = ShrinkCreep.GetShrinkCreep(Sec.SecM, Sec.MainMat)

        Yc = Sec.SecV.Y0
        Ap = 0 : Ap_ = 0 : Sp = 0 : Sp_ = 0 : Ag = 0 : Ag_ = 0 : Sg = 0 : Sg_ = 0
        For i = 0 To Sec.SecBind.Count - 1
            Area = Sec.SecBind(i).Area / 10 ^ 6
            If Sec.SecBind(i).SecYi > Yc Then
                Ap += Area
                Sp += Area * Sec.SecBind(i).SecYi
            Else
                Ap_ += Area
                Sp_ += Area * Sec.SecBind(i).SecYi
            End If
        Next
        If Not Sec.SecBar Is Nothing Then
            For i = 0 To Sec.SecBar.Count - 1
                ' For example, four bars of diameter 20 give 4·400·3.1416/4/10^6 = 0.00125664.
                Area = Sec.SecBar(i).Num * Sec.SecBar(i).Diameter ^ 2 * 3.1416 / 4 / 10 ^ 6
                If Sec.SecBar(i).Yi > Yc Then
                    Ag += Area
                    Sg += Area * Sec.SecBar(i).Yi
                Else
                    Ag_ += Area
                    Sg_ += Area * Sec.SecBar(i).Yi
                End If
            Next
        End If
        ' The 10^-20 padding keeps the divisions below finite; an empty group gets S/A = 0, so its
        ' eccentricity equals Yc.
        Ap += 10 ^ -20
        Ap_ += 10 ^ -20
        Ag += 10 ^ -20
        Ag_ += 10 ^ -20

        ' Eccentricity is Yc minus the group centroid, so Yc 0.8 and a centroid of 1.1 give -0.3.
        ep = Yc - Sp / Ap
        ep_ = Yc - Sp_ / Ap_
        eg = Yc - Sg / Ag
        eg_ = Yc - Sg_ / Ag_

        A = Sec.SecV.A
        p = (Ap + Ag) / A
        p_ = (Ap_ + Ag_) / A
        eps = (Ap * ep + Ag * eg) / (Ap + Ag)
        eps_ = (Ap_ * ep_ + Ag_ * eg_) / (Ap_ + Ag_)
        i2 = Sec.SecV.IZ / (Sec.SecV.A + 10 ^ -20)

        Spc = (Fi(0) / Sec.SecV.A + Fi(2) / Sec.SecV.IZ * eps) / 1000
        Spc_ = (Fi(0) / Sec.SecV.A + Fi(2) / Sec.SecV.IZ * eps_) / 1000
        Pps = 1 + eps ^ 2 / i2
        Pps_ = 1 + eps_ ^ 2 / i2
        If Not Sec.SecBind Is Nothing Then
            If Sec.SecBind.Count > 0 Then
                If Not Sec.SecBind(0) Is Nothing Then
                    If Not Sec.SecBind(0).Mat Is Nothing Then Ey = Sec.SecBind(0).Mat.Ep
                End If
            End If
        End If

        Kcst0_t = ShrinkCreep.GetKcs(t, t0, ts)
        Fait0_t = ShrinkCreep.GetFai(t, t0)
        ' Ey is taken from the first tendon's material only.
        AlfEp = Ey / Sec.MainMat.E

        ' Ey 195000, Kcs 0.0002, AlfEp 5.65, Spc 10 and Fai 1.5 give 0.9·(39 + 84.75) = 111.375;
        ' with p 0.005 and Pps 2 the divisor is 1.15, so TopL6 is about 96.85.
        TopL6 = 0.9 * (Ey * Kcst0_t + AlfEp * Spc * Fait0_t) / (1 + 15 * p * Pps)
        LowL6 = 0.9 * (Ey * Kcst0_t + AlfEp * Spc_ * Fait0_t) / (1 + 15 * p_ * Pps_)
    End Sub
    
End Class
