Imports System.Math
Imports Entity
Imports DataIO
Imports SystemData
Imports BeamData
Imports FormSet
Imports Maths
''' <summary>
''' Applies the railway rules to the same inclined-section procedure. It changes the material
''' strengths, the way X and H0 are found, the tendon term and the hoop term. The vertical-prestress
''' version of GetVcs is not overridden, so that branch still uses the highway formula with α1, α2
''' and α3.
''' </summary>
Public Class StrengthQ_RW
    Inherits StrengthQ_HW
    Public Sub New(ByVal vSec As vSection, ByVal StageBinds As List(Of PreBind), ByVal HoopBar As HoopBar, ByVal vPre As vPreStress)
        MyBase.New(vSec, StageBinds, HoopBar, vPre)
    End Sub

    ''' <summary>
    ''' 是否为铁路桥梁
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property RailWay As Boolean
        Get
            ' The Reinforce built in GetVcs receives this value, so hoop strengths are looked up
            ' under the railway rules.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' 轴心抗压强度设计值 C35
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property fcd() As Double
        Get
            ' The railway version reads fck_fc instead of the highway fcd_fs.
            Return _EleSec.MainMat.fck_fc
        End Get
    End Property
    ''' <summary>
    ''' 普通钢筋的抗拉强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property fsd(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            ' fs replaces the highway fsd here and in fsd_.
            Return Mat.fs
        End Get
    End Property
    ''' <summary>
    ''' 普通钢筋的抗压强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property fsd_(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fs_
        End Get
    End Property

    ''' <summary>
    ''' 预应力钢筋的抗压强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property fpd_(ByVal Mat As Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fpd_fp_
        End Get
    End Property

    ''' <summary>
    ''' 1.25倍的预应力钢筋的抗拉强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property fpd(ByVal Mat As Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            ' The railway strength is 0.9·fpk, so a tendon with fpk 1860 gives 1674.
            Return 0.9 * Mat.fpk
        End Get
    End Property
#Region "计算极限承载能力的的前部分"

    ''' <summary>
    ''' 计算极限承载能力的的前部分
    ''' </summary>
    ''' <param name="Bar">纵向放置的钢筋</param>
    ''' <param name="SecLine">验算截面线</param>
    ''' <param name="SecX">截面最大或最小弯矩所在的位置</param>
    ''' <param name="H0"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetStrengthA(ByVal Bar As List(Of SecXBar), ByVal SecLine As Line, ByVal SecX As Double, ByVal H0 As Double) As Double
        ' This is the same sequence as the base class. The difference comes from the railway
        ' overrides of GetVcs and GetVpb that it calls.
        Dim SectionBind = PreBind.GetRangeBind(BindList, SecLine.Pt1(0), SecLine.Pt2(0))
        Dim Q As Double
        If Me._EleSec.SecPreV.Z_Count > 0 Then '采用预应力配筋
            Q = GetVcs(SecLine, _EleSec.SecPreV, Bar, SecX, H0)
        ElseIf _EleSec.SecHoop IsNot Nothing AndAlso _EleSec.SecHoop.Count > 0 Then '采用普通钢筋配箍
            Q = GetVcs(SecLine, _EleSec.SecHoop, Bar, SecX, H0)
        End If
        If IfMaxQ = False Then '取最小剪力，遇最小剪力时钢筋受压
            Q = -Q
        End If
        Dim Vsb = GetVsb(SecLine, Nothing)
        Dim Vpb = GetVpb(SecLine, SectionBind, IfMaxQ)
        Dim Sum = Q + Vsb + Vpb
        Return Sum
    End Function

#End Region

#Region "计算腹板的公式*******已在计算公式时更改"

    ''' <summary>
    ''' 计算腹板的公式B
    ''' </summary>
    ''' <param name="WebB"></param>
    ''' <param name="h0"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetStrengthB(ByVal WebB As Double, ByVal h0 As Double) As Double
        ' Both web-limit checks in GetStrengthQSec return 0 for railway beams.
        Return 0
    End Function

    ''' <summary>
    ''' 计算腹板的公式C
    ''' </summary>
    ''' <param name="WebB"></param>
    ''' <param name="h0"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetStrengthC(ByVal WebB As Double, ByVal h0 As Double) As Double
        Return 0
    End Function

#End Region

    ''' <summary>
    ''' 获取弯矩最大或最小时的弯矩处的X与Ho，同时计束在拉区的情况
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <param name="X"></param>
    ''' <param name="H0"></param>
    ''' <remarks></remarks>
    Public Overrides Sub GetX_H0(ByVal Compress As CompressSite, ByVal Sec As EleSec, ByRef X As Double, ByRef H0 As Double)
        ' Uses the railway moment helpers. The top-compression one is also given this object's
        ' _EleSec, so GetStrengthQ must already have set it.
        If Compress = CompressSite.AtTop Then
            Dim SecMax As New SecMinM_RW(Sec)
            SecMax._EpsSec = Me._EleSec
            SecMax.GetTopCompressX_H0(Sec.SecBind, Sec.SecBar, X, H0)

        Else
            Dim SecMax As New SecMaxM_RW(Sec)
            SecMax.GetLowCompressX_H0(Sec.SecBind, Sec.SecBar, X, H0)
        End If

    End Sub

    ''' <summary>
    ''' (Vpb)预应力配筋提高的极限剪力值
    ''' </summary>
    ''' <param name="Secline"></param>
    ''' <param name="Mark">标明计算受压区在拉区的钢筋时的最大剪力或最小剪力:True:计算最大抗剪验算时的抗剪内力，False:计算最小抗剪验算时并在受压区在拉区的钢筋时的抗剪内力</param>
    ''' <param name="BlockList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetVpb(ByVal SecLine As Line, ByVal Binds As List(Of PreBind), ByVal MaxQ As Boolean) As Double
        '计算提高的极限剪力值
        If Binds Is Nothing OrElse Binds.Count = 0 Then Return 0
        Dim R As Double, R_ As Double
        R_ = 0
        For J As Integer = 0 To Binds.Count - 1
            Dim Pt = Entity.Cross.GetIntersection(Binds(J).vPline, SecLine)
            If Pt Is Nothing Then Continue For
            ' The strength is computed inline as 0.9·fpk instead of going through fpd. The result
            ' is the same value.
            Dim PreFpd As Double = 0.9 * Binds(J).Mat.fpk
            Dim Angle = Binds(J).vPline.GetMidAngle(Pt(0))
            ' The angle is folded and negated as in the highway version, so the sign of Sin marks
            ' which way the tendon rises.
            Angle = -Atan(Tan(Angle))
            ' Each tendon gives 0.9·(0.9·fpk)·area·count·sin θ, scaled down by 10⁶ and
            ' multiplied by 1000 after the loop. For example, fpk=1860, area 140, count 7 and θ=8°
            ' give 1506.6·980·0.1392 / 10⁶ ≈ 0.2055, which becomes about 205.5.
            R = 0.9 * PreFpd * Binds(J).Mat.Area * Binds(J).Count * Sin(Angle) / 1000 / 1000
            ' Keeps the same sign rule as the highway version, applied to each tendon's term.
            If MaxQ = True Then If R < 0 Then R = 0
            If MaxQ = False Then If R > 0 Then R = 0
            R_ = R_ + R
        Next
        R_ = R_ * 1000
        Return R_
    End Function

    ''' <summary>
    ''' 获取腹板的前面部分(Vz)抗剪能力---主截面部分（普通钢筋）,剪力以取负值
    ''' </summary>
    ''' <param name="Bar"></param>
    ''' <param name="SecX"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetVcs(ByVal SecLine As Line, ByVal Hoop As List(Of SecHoop), ByVal Bar As List(Of SecXBar), ByVal SecX As Double, ByVal H0 As Double) As Double
        Dim WebWidth = _EleSec.GetMidWebWidth
        ' No hoop entries means no stirrup term.
        If Hoop.Count = 0 Then Return 0  '如果弯起钢筋与斜筋的根数之和为零,则抗剪强度等于0
        Dim AriSum As Double

        '计算箍筋的根数时，需要将箍筋的标签的钢筋根数像截取跨段处的钢筋条数

        Dim YiCount, YiSum, Lm As Double
        ' Counting works as in the highway version. R scales the single-bar area, and the value
        ' returned through AriSum divides it to give the stirrup ratio. A zero count or a zero
        ' area returns 0.
        YiSum = HoopBar.GetRangeCount(SecLine.Pt1(0), SecLine.Pt2(0), AriSum)
        YiCount = AriSum
        YiSum = YiSum * Pow(Hoop(0).Diameter, 2) * 3.1416 / 4
        If YiSum = 0 Or YiCount = 0 Then Return 0
        Dim Re As New Reinforce(Me.RailWay, Hoop(0).Diameter) '此计算公式需要乘1.32
        Lm = YiSum / YiCount / WebWidth / 1000 / 1000

        Dim S1 = GetWebBarArea()
        Dim Rou = S1 / WebWidth / H0 / 1000 / 1000 * 100
        ' In the railway formula the reinforcement percentage is capped at 3.5 instead of 2.5, and
        ' it enters as (2+ρ) instead of (2+0.6ρ).
        If Rou > 3.5 Then Rou = 3.5
        '首先根据规范，HRB335的强度设计值为0.87*1.32=1.148, 抗拉强度设计值要乘1.32的系数
        Dim ReFs = Re.fs
        Dim Fctk = _EleSec.MainMat.ftk_fct
        ' The capacity is b·h0·√(1.32·(2+ρ)·fctk^0.75·Lm·fs)·1000. It uses the concrete's tensile
        ' value fctk, has no α factors and no 0.00045 factor. For example, b=0.2, h0=1.5, ρ=1,
        ' fctk=2.5, Lm=0.003 and fs=180 give 0.3·√(1.32·3·1.99·0.54)·1000 ≈ 0.3·2.06·1000 ≈ 618.
        Dim Qs = WebWidth * H0 * Pow(1.32 * (2 + Rou) * Pow(Fctk, 0.75) * Lm * ReFs, 0.5)
        Qs = Qs * 1000
        Return Qs
    End Function


End Class
