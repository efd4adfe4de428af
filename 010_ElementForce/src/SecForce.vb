Imports Maths
Imports DataIO
Imports Entity
Imports SystemData

Public Class SecBarForce
    Dim EL As Element2D
    Public FL6I As SecLoss6
    Public FL6J As SecLoss6
    Public FsI() As Double
    Public FsJ() As Double '非预应力钢筋产生的弯矩
    ''' <summary>
    ''' Age passed to every SecLoss6 built by GetForceI and GetForceJ.
    ''' </summary>
    Dim t0 As Double
    Sub New(ByVal ELe As Element2D, ByVal t As Double)
        EL = ELe
        t0 = t
    End Sub
    ''' <summary>
    ''' 计算I端非预应力钢筋产生的截面力
    ''' </summary>
    ''' <remarks></remarks>
    Sub GetForceI()
        FL6I = New SecLoss6(EL, t0)
        FL6I.GetSecILoss6()
        FsI = GetForce(EL.SectionI, FL6I.TopL6, FL6I.LowL6)
    End Sub
    ''' <summary>
    ''' 计算J端非预应力钢筋产生的截面力
    ''' </summary>
    ''' <remarks></remarks>
    Sub GetForceJ()
        FL6J = New SecLoss6(EL, t0)
        FL6J.GetSecJLoss6()
        Dim Fj() As Double = GetForce(EL.SectionJ, FL6J.TopL6, FL6J.LowL6)
        ReDim Me.FsJ(2)
        If Fj IsNot Nothing Then
            For i = 0 To UBound(Me.FsJ)
                Me.FsJ(i) = -Fj(i)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns {N, 0, M}: bars above the centroid Y0 take stress L6 and the rest take L6_. Each bar
    ''' group's area is Num·π·d²/4 and its force is −area·stress/1000, with a moment arm of (Yc −
    ''' Yi). Example: 4 bars of d=20 give area 1256.64; with stress 50 the force is −62.83, and at
    ''' Yi=0.5 below Yc=1.0 the moment is −31.42. F(1) is never touched, and each bar's Stress field
    ''' is overwritten as a side effect.
    ''' </summary>
    Function GetForce(ByVal Sec As EleSec, ByVal L6 As Double, ByVal L6_ As Double) As Double()
        Dim N As Double, F() As Double, Num As Integer, Bars As List(Of SecXBar), Yc As Double
        ReDim F(2)
        Yc = Sec.SecV.Y0
        Bars = Sec.SecBar

        ' A section without bars yields a zero force vector rather than Nothing.
        If Bars Is Nothing Then GetForce = F : Exit Function

        For Num = 0 To Bars.Count - 1
            N = Bars(Num).Num * Bars(Num).Diameter ^ 2 * 3.1416 / 4
            ' A bar lying exactly at the centroid is treated as a lower bar and gets L6_.
            If Bars(Num).Yi > Yc Then
                Bars(Num).Stress = L6
            Else
                Bars(Num).Stress = L6_
            End If
            Dim F0 As Double = -N * Bars(Num).Stress / 1000
            F(0) += F0
            F(2) += F0 * (Yc - Bars(Num).Yi)
        Next
        GetForce = F
    End Function

End Class
''' <summary>
''' Holds one tendon group at a section: strand count, material, vertical position, angle, current
''' stress, and the stress changes written by SecBindSress0, plus the tendon path polylines.
''' </summary>
Public Class SecBind
    Dim RailWay As Boolean
    Public ShapeID As String
    Public Count As Integer
    ''' <summary>
    ''' Read by SecForce as an angle passed to Math.Cos and Math.Sin when building force vectors.
    ''' </summary>
    Public SecAngle As Double '绑定坐标系方向
    ''' <summary>
    ''' Compared against the section centroid Y0 to decide whether the tendon counts as upper or
    ''' lower.
    ''' </summary>
    Public SecYi As Double
    ''' <summary>
    ''' Concrete stress at the tendon level, (N/A + M·y/I)/1000, written by SecBindSress0.
    ''' </summary>
    Public StressC As Double '砼应力变化
    ''' <summary>
    ''' Tendon stress plus the modular ratio Ep/E times StressC.
    ''' </summary>
    Public Stress0 As Double '预应力筋的应力变化
    Public vPLine, PLine3D As Pline
    Private mMat As Prestress
    Sub New(ByVal RailWay As Boolean)
        Me.RailWay = RailWay
    End Sub
    ''' <summary>
    ''' 预应力筋的应力
    ''' </summary>
    ''' <remarks></remarks>
    Private mStress As Double
    Public Property Stress() As Double
        Get
            Return mStress
        End Get
        Set(ByVal value As Double)
            mStress = value
        End Set
    End Property
    Private mSL6 As Double
    Public Property SL6() As Double
        Get
            Return mSL6
        End Get
        Set(ByVal value As Double)
            mSL6 = value
        End Set
    End Property
    ''' <summary>
    ''' 预应力筋材料
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Mat() As Prestress
        Get
            Return mMat
        End Get
        Set(ByVal value As Prestress)
            mMat = value
        End Set
    End Property
    ''' <summary>
    ''' 钢绞线抗拉强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property fp_() As Double
        Get
            If Not RailWay Then
                Return Mat.fpd_fp_
            Else
                Return Mat.fpd_fp_
            End If
        End Get
    End Property
    ''' <summary>
    ''' 钢绞线抗拉强度标准值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property fp() As Double
        Get
            ' Only the railway branch differs: it scales the standard strength fpk by 0.9 instead
            ' of reading fpd_fp from the material.
            If Not RailWay Then
                Return Mat.fpd_fp
            Else
                'bridge code 7.2.4
                Return 0.9 * Mat.fpk
            End If
        End Get
    End Property
    ''' <summary>
    ''' Total area is the strand count times the single-strand area, so Mat must be set before
    ''' reading it.
    ''' </summary>
    Public ReadOnly Property Area() As Double
        Get
            Area = Count * Me.Mat.Area
        End Get
    End Property


End Class
''' <summary>
''' Builds end-section equivalent loads from the tendon polylines. At each end a force vector is
''' placed at the tendon's point on the section, aimed at the neighbouring polyline vertex, with
''' length equal to the tendon force. Its x and y components give axial and shear, and its offset
''' from the centroid gives the moment.
''' </summary>
Public Class SecBindForce
    Dim EL As Element2D
    Public LineI As List(Of Line), LineJ As List(Of Line)
    Public Fi(), Fj() As Double
    Sub New(ByVal ELe As Element2D)
        EL = ELe
    End Sub

    '计算在元素坐标系的预应力筋等在截面上产生的等效荷载
    Function GetElementForce() As Double()
        ' The result layout is {Fi0, Fi1, Fi2, Fj0, Fj1, Fj2}.
        Dim Ft(5) As Double
        GetSectionForceI() : GetSectionForceJ()
        ReDim Preserve Me.Fi(2), Fj(2)
        Dim Num As Integer
        For Num = 0 To 2
            Ft(Num) = Fi(Num)
            Ft(3 + Num) = Fj(Num)
        Next
        Return Ft
    End Function
    ''' <summary>
    ''' 计算I端预应力筋在截面上产生的等效荷载
    ''' </summary>
    ''' <remarks></remarks>
    Sub GetSectionForceI()
        ReDim Me.Fi(2)
        Dim BindI As List(Of SecBind) = EL.SectionI.SecBind
        Dim Num As Integer
        Dim Pl, Ply, M As Double
        Dim l As Line, Yc As Double = EL.SectionI.SecV.Y0, Xi As Double = EL.SectionI.SecX0
        Me.LineI = New List(Of Line)
        If BindI IsNot Nothing AndAlso BindI.Count > 0 Then
            For Num = 0 To BindI.Count - 1
                l = GetStartDirForce(BindI(Num), Xi)
                ' A tendon with no point or direction at this X is skipped entirely and is not
                ' added to LineI.
                If l Is Nothing Then Continue For
                ' The vector's x span is the axial component and its y span the vertical one. The
                ' moment uses the arm from the tendon point to the centroid. Example: Pl=1000,
                ' Yc=0.8, point y=0.3 gives M=500.
                Pl = l.Pt2(0) - l.Pt1(0) : Ply = l.Pt2(1) - l.Pt1(1)
                M = Pl * (Yc - l.Pt1(1))
                Fi(0) += Pl : Fi(1) += Ply : Fi(2) += M
                Me.LineI.Add(l)
            Next
        End If
    End Sub
    ''' <summary>
    ''' 计算J端预应力筋在截面上产生的等效荷载
    ''' </summary>
    ''' <remarks></remarks>
    Sub GetSectionForceJ()
        ReDim Me.Fj(2)
        Dim BindJ As List(Of SecBind) = EL.SectionJ.SecBind
        Dim Num As Integer
        Dim Pl, Ply, M As Double
        Dim l As Line, Yc As Double = EL.SectionJ.SecV.Y0, Xj As Double = EL.SectionJ.SecX0
        Me.LineJ = New List(Of Line)
        If BindJ IsNot Nothing AndAlso BindJ.Count > 0 Then
            For Num = 0 To BindJ.Count - 1
                ' The J end aims at the nearest vertex on the smaller-x side, so its vector points
                ' back along the tendon.
                l = GetEndDirForce(BindJ(Num), Xj)
                If l Is Nothing Then Continue For
                Pl = l.Pt2(0) - l.Pt1(0) : Ply = l.Pt2(1) - l.Pt1(1)
                M = Pl * (Yc - l.Pt1(1))
                Fj(0) += Pl : Fj(1) += Ply : Fj(2) += M
                Me.LineJ.Add(l)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The vector runs from the polyline point at Xi for a length of Count·Area·Stress/1000 toward
    ''' the next vertex. It is Nothing when Xi falls outside the polyline or no later vertex exists.
    ''' </summary>
    Shared Function GetStartDirForce(ByVal Bind As SecBind, ByVal Xi As Double) As Line
        Dim Pi As Double() = Bind.PLine3D.GetMidPointFromX(Xi)
        Dim NDir As Double() = GetLeftSideDirPt(Bind.PLine3D, Xi)
        If Pi Is Nothing Or NDir Is Nothing Then GetStartDirForce = Nothing : Exit Function
        Dim L As Double = Bind.Count * Bind.Mat.Area * Bind.Stress / 1000
        Dim Ln As New Line
        Ln.Pt1 = Pi.Clone : Ln.Pt2 = Maths.Geometry.PointAtLine(L, Pi, NDir)
        Return Ln
    End Function
    Shared Function GetEndDirForce(ByVal Bind As SecBind, ByVal Xj As Double) As Line
        Dim Pj As Double() = Bind.PLine3D.GetMidPointFromX(Xj)
        Dim NDir As Double() = GetRightSideDirPt(Bind.PLine3D, Xj)
        If Pj Is Nothing Or NDir Is Nothing Then GetEndDirForce = Nothing : Exit Function
        Dim L As Double = Bind.Count * Bind.Mat.Area * Bind.Stress / 1000
        Dim Ln As New Line
        Ln.Pt1 = Pj.Clone : Ln.Pt2 = Maths.Geometry.PointAtLine(L, Pj, NDir)
        Return Ln
    End Function
    ''' <summary>
    ''' Scans vertices from the first onward and returns a copy of the first one whose x exceeds Xi
    ''' by more than 1e-5. It returns Nothing when Xi is at or past the last vertex.
    ''' </summary>
    Shared Function GetLeftSideDirPt(ByVal PLine3D As Pline, ByVal Xi As Double) As Double()
        GetLeftSideDirPt = Nothing
        Dim Num As Integer
        For Num = 0 To PLine3D.Pts.Count - 1
            If PLine3D.Pts(Num).Pt(0) - Xi > 0.00001 Then GetLeftSideDirPt = PLine3D.Pts(Num).Pt.Clone : Exit Function
        Next
    End Function
    ''' <summary>
    ''' Scans vertices from the last one back and returns a copy of the first one whose x is below
    ''' Xj by more than 1e-5.
    ''' </summary>
    Shared Function GetRightSideDirPt(ByVal PLine3D As Pline, ByVal Xj As Double) As Double()
        GetRightSideDirPt = Nothing
        Dim Num As Integer
        For Num = PLine3D.Pts.Count - 1 To 0 Step -1
            If Xj - PLine3D.Pts(Num).Pt(0) > 0.00001 Then GetRightSideDirPt = PLine3D.Pts(Num).Pt.Clone : Exit Function
        Next
    End Function
End Class
''' <summary>
''' Turns element end forces into concrete stresses at each tendon level and the resulting tendon
''' stress changes, writing them into the section's SecBind objects.
''' </summary>
Public Class SecBindSress0
    Dim EL As Element2D
    Public PreFij() As Double
    Sub New(ByVal ELe As Element2D, ByVal PreFij() As Double)
        EL = ELe : Me.PreFij = PreFij
        ' Padding to six entries lets indices 0 and 2 be read even if a shorter array was passed;
        ' the added slots are zero.
        ReDim Preserve Me.PreFij(5)
    End Sub
    Sub GetStress0I()
        Dim N As Double = Me.PreFij(0), M As Double = PreFij(2)
        GetStress0(N, M, EL.SectionI)
    End Sub
    Sub GetStress0J()
        Dim N As Double = Me.PreFij(3), M As Double = PreFij(5)
        GetStress0(N, M, EL.SectionJ)
    End Sub
    Private Sub GetStress0(ByVal N As Double, ByVal M As Double, ByRef Sec As EleSec)
        '根据曲率求截面各钢筋的应力
        If Sec.SecBind Is Nothing OrElse Sec.SecBind.Count = 0 Then Exit Sub

        Dim EpRatio As Double, Num As Integer, Yc As Double
        For Num = 0 To Sec.SecBind.Count - 1
            ' The modular ratio is taken per tendon, because each tendon group may have its own
            ' material.
            EpRatio = Sec.SecBind(Num).Mat.Ep / Sec.MainMat.E
            Yc = Sec.SecV.Y0 - Sec.SecBind(Num).SecYi
            ' Example: N=−2000, A=0.5, M=−1000, y=0.4, I=0.1 gives (−4000 − 4000)/1000 = −8. With
            ' a ratio of 5.6 and Stress 1200, Stress0 becomes 1155.2.
            Sec.SecBind(Num).StressC = (N / Sec.SecV.A + M * Yc / Sec.SecV.IZ) / 1000
            Sec.SecBind(Num).Stress0 = Sec.SecBind(Num).Stress + EpRatio * Sec.SecBind(Num).StressC
        Next
    End Sub
End Class
''' <summary>
''' 计算非预钢筋、钢绞线预应力筋等在截面上产生的内力，还有截面预加力
''' </summary>
''' <remarks>钢绞线预应力筋等在截面上产生的内力，有两端，起点和终点。
''' 不是OpenSEES的内力概念，这里为全面的，内外合一的</remarks>
Public Class SecForce
    Dim mSec As EleSec
    ''' <summary>
    ''' Section forces from Sec.Force2, added into the totals in GetSp0Sp0_.
    ''' </summary>
    Dim ForceSec() As Double
    Sub New(ByVal Sec As EleSec)
        mSec = Sec : ForceSec = Sec.Force2
    End Sub
    ''' <summary>
    ''' Fixed age passed as t to both GetKcs and GetFai.
    ''' </summary>
    ReadOnly Property t() As Double
        Get
            Return 2000
        End Get
    End Property
    ''' <summary>
    ''' Fixed age passed as t0 to both GetKcs and GetFai.
    ''' </summary>
    ReadOnly Property t0() As Double
        Get
            Return 28
        End Get
    End Property
    ''' <summary>
    ''' Fixed age passed as ts to GetKcs only.
    ''' </summary>
    ReadOnly Property ts() As Double
        Get
            Return 15
        End Get
    End Property
    ''' <summary>
    ''' The returned stress is the tendon's Stress minus the modular ratio times the concrete stress
    ''' Sc. Sc comes only from GetMidForce evaluated at this tendon's level.
    ''' </summary>
    Function GetSp0Sp0_(ByVal Bind As SecBind) As Double

        '先计算各钢束所在点砼的总应力，而不计钢束的作用，俗称各点的初始应力
        Dim Mid As Double() = GetMidForce()
        Dim Sp0 As Double, Sp0_ As Double, Np0, Mp0, NpI As Double
        GetLoss6(Sp0, Sp0_)
        Dim Yc As Double = mSec.SecV.Y0, Bar As SecXBar
        If mSec.SecBar IsNot Nothing Then
            For Num = 0 To mSec.SecBar.Count - 1
                Bar = mSec.SecBar(Num)
                '普通钢筋
                NpI = Bar.Num * Bar.Diameter ^ 2 * 3.1416 / 4
                Dim F As Double
                If Bar.Yi > Yc Then
                    F = -NpI * Sp0 / 1000
                Else
                    F = -NpI * Sp0_ / 1000
                End If
                Np0 += F : Mp0 += F * (Yc - Bar.Yi)
            Next
        End If
        ' Pads both arrays to three entries with zeros, so indices 0 and 2 always exist.
        ReDim Preserve Mid(2) : ReDim Preserve ForceSec(2)
        Dim N0 = Mid(0) + Np0 + ForceSec(0)
        Dim M0 = Mid(2) + Mp0 + ForceSec(2)
        Dim Ycon = Yc - Bind.SecYi
        Dim Sc As Double = (Mid(0) / mSec.SecV.A + Mid(2) / mSec.SecV.IZ * Ycon) / 1000
        Dim EpRatio As Double = Bind.Mat.Ep / mSec.MainMat.E

        Return Bind.Stress - EpRatio * Sc
    End Function

    ''' <summary>
    ''' Computes shrinkage and creep loss for tendons above (TopL6) and below (LowL6) the centroid.
    ''' Per side it sums tendon and bar areas and their first moments, then derives eccentricities,
    ''' reinforcement ratios and the concrete stress from the mid force. Each loss is 0.9·(Ep·Kcs +
    ''' Ep/E·σ·Fai)/(1 + 15·ρ·(1 + e²·A/I)).
    ''' </summary>
    Sub GetLoss6(ByRef TopL6 As Double, ByRef LowL6 As Double)
        ' I 跨中截面上下缘砼应力为 σ_pc = - (Ap + Ap_)* Sp0 - Np0 /A0 - ((Ap +Ap_)* e0i + Mp0)*y0i/ I0
        '    σ_pc = - (Ap + Ap_)* Sp0 - Np0 /A_0 - ((Ap *y1 +  Ap_ * y1_)* Sp0 +Mp0)*y1/ I_0
        '砼有效应力 = 钢丝应力 σ_ptI  = Ep * ( εc * Kcs + σ_pc / Ec *Kcd)
        'm_Fai 为徐变系数(t,t0)
        'm_Kcs为收缩系数 (t,ts)
        Dim A As Double, Ap As Double, Ap_ As Double, rap As Double, rap_ As Double
        Dim C1 As Double, C1_ As Double, ro As Double, ro_ As Double
        Dim E6 As Double, SE As ShrinkCreep, m_Kcs As Double, m_Fai As Double
        Dim MidF() As Double, Num As Integer
        Dim s0 As Double, y0 As Double, y0_ As Double
        Dim a1 As Double, a1_ As Double, Yc As Double = mSec.SecV.Y0
        Dim c2_ As Double, s As Double, N0 As Double, M0 As Double
        Dim E3 As Double
        SE = ShrinkCreep.GetShrinkCreep(mSec.SecM, mSec.MainMat)
        m_Kcs = SE.GetKcs(t, t0, ts) : m_Fai = SE.GetFai(t, t0)
        MidF = GetMidForce()
        '计算预钢筋的经摩擦损失力以后，截面上下缘砼初始总应力
        For Num = 0 To mSec.SecBind.Count - 1
            '钢绞线
            A = mSec.SecBind(Num).Area / 1000 ^ 2
            If mSec.SecBind(Num).SecYi > Yc Then
                Ap += A : a1 += A * mSec.SecBind(Num).SecYi
            Else
                Ap_ += A : a1_ += A * mSec.SecBind(Num).SecYi
            End If
        Next
        If mSec.SecBar IsNot Nothing Then
            For Num = 0 To mSec.SecBar.Count - 1
                '普通钢筋
                A = mSec.SecBar(Num).Num * mSec.SecBar(Num).Diameter ^ 2 * 3.1416 / 4 / 1000 ^ 2
                If mSec.SecBar(Num).Yi > Yc Then
                    rap += A : C1_ += A * mSec.SecBar(Num).Yi
                Else
                    rap_ += A : c2_ += A * mSec.SecBar(Num).Yi
                End If
            Next
        End If
        '  预  钢  筋  合  力  点  至 截   面  中  心  的  距  离
        y0 = 0 : If Ap > 0.0000001 Then y0 = Yc - a1 / Ap
        '  预  钢  筋  合 力 点 至 截  面  中  心  的  距  离
        y0_ = Yc - a1_ / (Ap_ + 0.0000000001)
        C1 = Yc - C1_ / (rap + 0.0000000001)
        c2_ = Yc - c2_ / (rap_ + 0.0000000001)
        s = mSec.SecV.A + 0.0000000001
        ro = (Ap + rap) / s : ro_ = (Ap_ + rap_) / s
        ' Here N0 and M0 hold area-weighted eccentricities of tendons plus bars for the upper and
        ' lower side, not forces.
        N0 = (Ap * y0 + rap * C1) / (Ap + rap + 0.0000000001)
        M0 = (Ap_ * y0_ + rap_ * c2_) / (Ap_ + rap_ + 0.0000000001)
        E3 = mSec.SecV.IZ / mSec.SecV.A
        s0 = (MidF(0) / mSec.SecV.A + MidF(2) / mSec.SecV.IZ * N0) / 1000
        s = (MidF(0) / mSec.SecV.A + MidF(2) / mSec.SecV.IZ * M0) / 1000

        Dim PreStress As Double
        ' One plus the eccentricity squared over I/A. Example: e=0.8 and I/A=0.25 give 3.56, so
        ' with ρ=0.01 the denominator is 1.534.
        Dim alp0 = 1 + Math.Pow(N0, 2) / E3 : Dim alp0_ = 1 + Math.Pow(M0, 2) / E3
        If mSec.SecBind IsNot Nothing AndAlso mSec.SecBind.Count > 0 AndAlso mSec.SecBind(0) IsNot Nothing AndAlso mSec.SecBind(0).Mat IsNot Nothing Then
            ' Ep comes from the first tendon only. With no tendon material PreStress stays zero,
            ' and both losses come out as zero.
            PreStress = mSec.SecBind(0).Mat.Ep
        End If
        E6 = PreStress / Me.mSec.MainMat.E
        TopL6 = 0.9 * (PreStress * m_Kcs + E6 * s0 * m_Fai) / (1 + 15 * ro * alp0)
        LowL6 = 0.9 * (PreStress * m_Kcs + E6 * s * m_Fai) / (1 + 15 * ro_ * alp0_)
    End Sub

    ''' <summary>
    ''' Sums the angle-based start vectors of every tendon at this section into {axial, vertical,
    ''' moment}. The moment is −F·(y − Y0) about the centroid. The result is all zeros when there
    ''' are no tendons.
    ''' </summary>
    Function GetMidForce() As Double()
        GetMidForce = New Double(2) {}
        If mSec.SecBind Is Nothing OrElse mSec.SecBind.Count = 0 Then Exit Function
        Dim Num As Integer, LV As Line, s As Double, F As Double, Mz As Double
        For Num = 0 To mSec.SecBind.Count - 1
            LV = Me.GetStartDirForce(mSec.SecBind(Num))
            F = LV.Pt2(0) - LV.Pt1(0) : s = LV.Pt2(1) - LV.Pt1(1)
            Mz = -F * (LV.Pt1(1) - mSec.SecV.Y0)
            GetMidForce(0) += F : GetMidForce(1) += s : GetMidForce(2) += Mz
        Next

    End Function
    ''' <summary>
    ''' Starts at (SecX0, SecYi) and heads along SecAngle. PointAtLine places the end at a distance
    ''' of Count·Area·Stress from the start in that direction.
    ''' </summary>
    Function GetStartDirForce(ByVal Bind As SecBind) As Line
        '预应力钢束及 普通筋钢束
        Dim Sp0 = Bind.Count * Bind.Mat.Area * Bind.Stress, Ag As Double = Bind.SecAngle
        Dim Pi(2) As Double : Pi(0) = mSec.SecX0 : Pi(1) = Bind.SecYi

        Dim Pj(2) As Double
        Pj(0) = Pi(0) + Sp0 * Math.Cos(Ag) : Pj(1) = Pi(1) + Sp0 * Math.Sin(Ag)

        Dim Ln As New Line
        Ln.Pt1 = Pi.Clone : Ln.Pt2 = Maths.Geometry.PointAtLine(Sp0, Pi, Pj)
        Return Ln
    End Function
    ''' <summary>
    ''' Anchored at the section point and aimed opposite to SecAngle. Its length is
    ''' Count·Area·Stress/1000.
    ''' </summary>
    Function GetEndDirForce(ByVal Bind As SecBind) As Line
        Dim L As Double = Bind.Count * Bind.Mat.Area * Bind.Stress / 1000
        Dim Pj As Double() = New Double(2) {}
        Pj(0) = mSec.SecX0 : Pj(1) = Bind.SecYi
        Dim Pi(2) As Double
        Pi(0) = Pj(0) - L * Math.Cos(Bind.SecAngle)
        Pi(1) = Pj(1) - L * Math.Sin(Bind.SecAngle)
        Dim Ln As New Line
        Ln.Pt1 = Pj.Clone : Ln.Pt2 = Maths.Geometry.PointAtLine(L, Pj, Pi)
        Return Ln
    End Function
End Class
