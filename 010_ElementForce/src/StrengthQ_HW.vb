Imports System.Math
Imports Entity
Imports DataIO
Imports SystemData
Imports BeamData
Imports FormSet
Imports Maths

''' <summary>
''' Works out the shear capacity of one inclined section under the highway rules. GetStrengthQ
''' stores the section, its side and its sign in fields, and the helper methods read those fields
''' afterwards. So GetStrengthQ, or at least something that sets _EleSec and getString, must run
''' before the other methods are used on their own.
''' </summary>
Public Class StrengthQ_HW
    ''' <summary>
    ''' Compares a bar's Y (Ys) with the section's reference Y (Ym). GetWebBarArea uses it to decide
    ''' which longitudinal steel counts.
    ''' </summary>
    Public Delegate Function GetSite(ByVal Ys As Double, ByVal Ym As Double) As Boolean

    ''' <summary>
    ''' Used when Md is not positive. It keeps bars whose Y is below the reference Y.
    ''' </summary>
    Public Shared Function AtLow(ByVal Ys As Double, ByVal Ym As Double) As Boolean
        Return Ys < Ym
    End Function
    ''' <summary>
    ''' Used when Md is positive. It keeps bars whose Y is above the reference Y.
    ''' </summary>
    Public Shared Function AtTop(ByVal Ys As Double, ByVal Ym As Double) As Boolean
        Return Ys > Ym
    End Function

    ''' <summary>
    ''' 验算截面的抗剪验算抵抗弯矩
    ''' </summary>
    ''' <param name="vSec">验算主线截面</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal vSec As vSection, ByVal StageBinds As List(Of PreBind), ByVal HoopBarData As HoopBar, ByVal vPreData As vPreStress)
        ' Stores references to the tendon, hoop and vertical-prestress data shared by every later
        ' call. BeamSize is taken from the section so the span lookups do not need vSec.
        Me.vSec = vSec : Me.BindList = StageBinds : Me.HoopBar = HoopBarData
        Me.vPre = vPreData
        Me.BeamSize = vSec.Size
    End Sub

    ''' <summary>
    ''' Holds the pier centres, span lengths and total length (SumL). GetAlf1, GetSlopeSecSite and
    ''' the clamping in GetSecSlopeLine depend on it.
    ''' </summary>
    Friend BeamSize As BeamSize
    Friend vSec As vSection

    ''' <summary>
    ''' 是否为铁路桥梁
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property RailWay As Boolean
        Get
            ' The railway subclass overrides this to True. The value is passed into the Reinforce
            ' built for hoop strength in GetVcs.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' All tendons of the stage. GetStrengthA narrows them to the ones inside the inclined
    ''' section's span, and GetAlf2 checks whether any exist at all.
    ''' </summary>
    Friend BindList As List(Of PreBind)
    ''' <summary>
    ''' Set by GetStrengthQ. fcd, fcu_k, BeamH, GetStrengthC, GetVcs and GetWebBarArea all read it,
    ''' so those fail until it has been assigned.
    ''' </summary>
    Friend _EleSec As ElementForce.EleSec
    ''' <summary>
    ''' 轴心受压构件的强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property fcd() As Double
        Get
            Return _EleSec.MainMat.fcd_fs
        End Get
    End Property

    ''' <summary>
    ''' 1.25倍的预应力钢筋的抗拉强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property fpd(ByVal Mat As Prestress) As Double
        Get
            ' A missing material adds no tendon strength instead of raising an error. The getters
            ' below follow the same rule.
            If Mat Is Nothing Then Return 0
            Return Mat.fpd_fp
        End Get
    End Property

    ''' <summary>
    ''' 普通钢筋的抗拉强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property fsd(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fsd
        End Get
    End Property
    ''' <summary>
    ''' 普通钢筋的抗压强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property fsd_(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fsd_
        End Get
    End Property

    ''' <summary>
    ''' 预应力钢筋的抗压强度设计值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property fpd_(ByVal Mat As Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fpd_fp_
        End Get
    End Property
    ''' <summary>
    ''' 混凝土强度等级
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property fcu_k() As Double
        Get
            Return _EleSec.MainMat.fcuk
        End Get
    End Property
    ''' <summary>
    ''' 结构或构件高度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property BeamH() As Double
        Get
            Return _EleSec.BeamH
        End Get
    End Property
    ''' <summary>
    ''' IfMaxQ picks the sign of the capacity: True keeps positive shear terms and False negates
    ''' them. SideJ records which side of the section point was evaluated.
    ''' </summary>
    Friend IfMaxQ As Boolean, SideJ As Boolean
    ''' <summary>
    ''' The section point moved 0.0001 towards the chosen side. Span-half and range tests are done
    ''' here so that a point exactly on a boundary falls clearly into one side.
    ''' </summary>
    Friend SectionViewX As Double
    ''' <summary>
    ''' These are written by GetX_H0 through ByRef. X is the compression depth and H0 is the
    ''' effective depth used by the capacity formulas.
    ''' </summary>
    Public X As Double, H0 As Double
#Region "计算抗剪验算的截面内力"
    ''' <summary>
    ''' 计算抗剪验算的截面内力
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <param name="MaxQ">计算受压区在拉区的钢筋时的最大剪力,True:计算最大抗弯验算时并在受压区在拉区的钢筋时的抗剪内力，False:计算最小抗弯验算时并在受压区在拉区的钢筋时的抗剪内力</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetStrengthQ(ByVal Sec As EleSec, ByVal Md As Double, ByVal Vd As Double, ByVal MaxQ As Boolean, ByVal SideJ As Boolean) As Double
        ' Everything after this reads _EleSec, IfMaxQ and SideJ from the fields, so they must be
        ' stored first.
        Me._EleSec = Sec
        Me.IfMaxQ = MaxQ : Me.SideJ = SideJ
        ' With SideJ True the section is looked at from just left of SecX0, otherwise from just
        ' right of it.
        If SideJ = True Then
            SectionViewX = Sec.SecX0 - 0.0001
        Else
            SectionViewX = Sec.SecX0 + 0.0001
        End If
        Dim B = Sec.SecBind
        Dim ComSite As CompressSite = CompressSite.AtTop
        ' A positive moment compresses the bottom, so the steel above the reference Y is counted.
        ' A negative or zero moment compresses the top and counts the steel below it.
        If Md > 0 Then
            getString = AddressOf AtTop
            ComSite = CompressSite.AtLow
        Else
            getString = AddressOf AtLow
            ComSite = CompressSite.AtTop
        End If
        ' The order matters. The side of the inclined section is needed before its line can be
        ' built, and X and H0 are needed for both C and the line.
        Me.SlopeSec = StrengthQ_HW.GetSlopeSecSite(ComSite, vSec.Size, SectionViewX)
        GetX_H0(ComSite, Sec, X, H0)
        ' C is the horizontal projection of the inclined section.
        Dim C = GetC(X, H0, Md, Vd)
        SecLine = GetSecSlopeLine(vSec, SlopeSec, ComSite, SectionViewX, X, C)
        ' The fallback depth of 0.8 times the beam height is applied after the line is built. It
        ' therefore only changes the H0 that goes into the capacity, not the line's geometry.
        If Math.Abs(X) < 0.0001 Then
            H0 = 0.8 * Sec.BeamH
        End If
        Dim Q = GetStrengthA(Sec.SecBar, SecLine, SectionViewX, H0)
        Return Q

    End Function
    ''' <summary>
    ''' Kept after each call so the caller can read the inclined section that was used.
    ''' </summary>
    Public SecLine As Line, SlopeSec As SlopeSecSite
#End Region

    ''' <summary>
    ''' 计算腹板的公式之和
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <param name="Md">此截面的弯矩</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetStrengthQSec(ByVal Sec As EleSec, ByVal Md As Double) As Double()
        ' Returns Result(0) from GetStrengthB and Result(1) from GetStrengthC. Result(2) is never
        ' written and stays 0. Both formulas read material data through _EleSec, so it must
        ' already be set.
        Dim WebWidth = Sec.GetMidWebWidth

        Dim ComSite As CompressSite = CompressSite.AtTop
        If Md > 0 Then
            getString = AddressOf AtTop
            ComSite = CompressSite.AtLow
        Else
            getString = AddressOf AtLow
            ComSite = CompressSite.AtTop
        End If
        ' This also overwrites the X and H0 fields left by an earlier GetStrengthQ call.
        GetX_H0(ComSite, Sec, X, H0)

        Dim Result(2) As Double
        Result(0) = GetStrengthB(WebWidth, H0)
        Result(1) = GetStrengthC(WebWidth, H0)

        Return Result

    End Function

    ''' <summary>
    ''' 箍筋和弯起钢筋一般与构件轴线垂直，而斜体箍筋不得小于45°
    ''' </summary>
    ''' <param name="Md">计算截面处的计算弯矩值</param>
    ''' <param name="Vd">计算截面处的计算剪力值</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetC(ByVal X0 As Double, ByVal H0 As Double, ByVal Md As Double, ByVal Vd As Double) As Double
        Dim Md_VdH0 As Double
        ' If H0 is zero the ratio stays 0, which gives C = 0.
        If Abs(H0) > 0 Then
            Md_VdH0 = Abs(Md / (Vd * H0))
        End If
        ' The ratio m = |Md / (Vd·H0)| is capped at 3, and C = 0.6·m·H0. For example, Md=3000,
        ' Vd=1000 and H0=1.5 give m=2 and C=1.8. With Md=9000, m=6 is capped to 3 and C=2.7. A
        ' zero Vd makes the ratio infinite, and the cap turns that into 3.
        If Md_VdH0 > 3 Then Md_VdH0 = 3
        Dim R = 0.6 * Abs(Md_VdH0 * H0)
        Return R
    End Function

    ''' <summary>
    ''' 获取弯矩最大或最小时的弯矩处的X与Ho，同时计束在拉区的情况
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <param name="X"></param>
    ''' <param name="H0"></param>
    ''' <remarks></remarks>
    Public Overridable Sub GetX_H0(ByVal Compress As CompressSite, ByVal Sec As EleSec, ByRef X As Double, ByRef H0 As Double)
        ' Compression at the top goes to the minimum-moment helper, and compression at the bottom
        ' goes to the maximum-moment helper. Both return X and H0 through ByRef.
        If Compress = CompressSite.AtTop Then
            Dim SecMax As New SecMinM_HW(Sec)
            SecMax.GetTopCompressX_H0(Sec.SecBind, Sec.SecBar, X, H0)

        Else
            Dim SecMax As New SecMaxM_HW(Sec)
            SecMax.GetLowCompressX_H0(Sec.SecBind, Sec.SecBar, X, H0)
        End If

    End Sub

    ''' <summary>
    ''' 计算极限承载能力的的前部分
    ''' </summary>
    ''' <param name="Bar">纵向放置的钢筋</param>
    ''' <param name="SecLine">验算截面线</param>
    ''' <param name="SecX">截面所处的位置</param>
    ''' <param name="H0"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetStrengthA(ByVal Bar As List(Of SecXBar), ByVal SecLine As Line, ByVal SecX As Double, ByVal H0 As Double) As Double

        ' Keeps only the tendons whose range overlaps the inclined section's horizontal extent.
        ' GetVpb intersects these with the line.
        Dim SectionBind = PreBind.GetRangeBind(BindList, SecLine.Pt1(0), SecLine.Pt2(0))
        Dim Q As Double
        ' Vertical prestress takes priority over hoops. If neither is present, Q stays 0 and only
        ' the tendon term remains.
        If Me._EleSec.SecPreV.Z_Count > 0 Then
            Q = GetVcs(SecLine, _EleSec.SecPreV, Bar, SecX, H0)
        ElseIf _EleSec.SecHoop IsNot Nothing AndAlso _EleSec.SecHoop.Count > 0 Then
            Q = GetVcs(SecLine, _EleSec.SecHoop, Bar, SecX, H0)
        End If
        ' For the minimum-shear check the concrete and stirrup term counts as negative. This lets
        ' it add up with the negative tendon terms that GetVpb keeps in that case.
        If IfMaxQ = False Then
            Q = -Q
        End If

        Dim Vsb = GetVsb(SecLine, Nothing)
        Dim Vpb = GetVpb(SecLine, SectionBind, IfMaxQ)
        Dim Sum = Q + Vsb + Vpb
        Return Sum
    End Function

    ''' <summary>
    ''' 计算腹板的公式B
    ''' </summary>
    ''' <param name="WebB"></param>
    ''' <param name="h0"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetStrengthB(ByVal WebB As Double, ByVal h0 As Double) As Double
        ' The capacity is 0.00051·√fcu_k·b·h0·10⁶. For example, fcu_k=50, b=0.2 and h0=1.5 give
        ' 0.00051·7.071·0.3·10⁶ ≈ 1082.
        Dim R = 0.00051 * Math.Pow(fcu_k, 0.5) * WebB * h0 * 1000 * 1000
        Return R
    End Function

    ''' <summary>
    ''' 计算腹板的公式C
    ''' </summary>
    ''' <param name="WebB"></param>
    ''' <param name="h0"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetStrengthC(ByVal WebB As Double, ByVal h0 As Double) As Double
        Dim Aif2 = GetAlf2()
        ' The capacity is 0.0005·α2·ftd·b·h0·10⁶. For example, α2=1.25, ftd=1.83, b=0.2 and h0=1.5
        ' give 0.000625·1.83·0.3·10⁶ ≈ 343.
        Dim R = 0.0005 * Aif2 * _EleSec.MainMat.ftd_fs_ * WebB * h0 * 1000 * 1000
        Return R
    End Function

    ''' <summary>
    ''' 获取腹板的前面部分(Vz)抗剪能力---主截面部分（普通钢筋）,剪力以取负值
    ''' </summary>
    ''' <param name="Bar"></param>
    ''' <param name="SecX"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetVcs(ByVal SecLine As Line, ByVal SecHoop As List(Of SecHoop), ByVal Bar As List(Of SecXBar), ByVal SecX As Double, ByVal H0 As Double) As Double
        ' The width is taken at mid-web and used for both the stirrup ratio and the reinforcement
        ' percentage.
        Dim WebWidth = _EleSec.GetMidWebWidth
        Dim a1 = GetAlf1(SecX)
        Dim a2 = GetAlf2()

        ' α1 comes from the span position, α2 from whether tendons exist, and α3 is fixed. For
        ' example, 1.0·1.25·1.1 gives a product of 1.375.
        Dim a3 = 1.1

        If SecHoop.Count = 0 Then Return 0

        Dim Sum, SumAri As Double, YiCount As Integer
        ' R, the number of hoops within the section line's x-range, scales the single-bar area.
        ' The second value returned through SumAri is the divisor for the stirrup ratio. It is
        ' rounded into an Integer, so a value below 0.5 becomes 0 and the method returns 0.
        Dim R = HoopBar.GetRangeCount(SecLine.Pt1(0), SecLine.Pt2(0), SumAri)
        YiCount = SumAri
        ' Only the first hoop entry's diameter is used, so all hoops are treated as one size.
        Sum = R * Math.Pow(SecHoop(0).Diameter, 2) * 3.1416 / 4
        If Sum = 0 Or YiCount = 0 Then Return 0

        Dim Re As New Reinforce(Me.RailWay, SecHoop(0).Diameter)
        ' This gives the stirrup ratio. The factors of 1000 scale the width against the bar areas.
        Dim Lm = Sum / YiCount / WebWidth / 1000 / 1000

        Dim S = GetWebBarArea()
        ' P is the tension-side longitudinal steel as a percentage of b·h0, capped at 2.5. For
        ' example, 6000 / (0.2·1.5·10⁶)·100 = 2.0.
        Dim P = S / WebWidth / H0 / 1000 / 1000 * 100
        If P > 2.5 Then P = 2.5
        Dim ReFsd = Re.fsd, Fcuk = _EleSec.MainMat.fcuk
        ' The capacity is α1α2α3·0.00045·b·h0·√((2+0.6P)·√fcuk·Lm·fsd). For example,
        ' 1.375·0.00045·200·1500 ≈ 185.6, and with P=0.5, fcuk=50, Lm=0.003 and fsd=280 the root
        ' is √13.66 ≈ 3.70, giving about 686.
        Dim Gammo = a1 * a2 * a3 * 0.45 * 0.001 * WebWidth * 1000 * H0 * 1000 * Math.Pow(((2 + 0.6 * P) * Math.Pow(Fcuk, 0.5) * Lm * ReFsd), 0.5)
        Return Gammo
    End Function
    ''' <summary>
    ''' 获取腹板的前面部分(Vz)抗剪能力---预应力钢筋
    ''' </summary>
    ''' <param name="Bar"></param>
    ''' <param name="SecX"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetVcs(ByVal SecLine As Line, ByVal vP As SecPreV, ByVal Bar As List(Of SecXBar), ByVal SecX As Double, ByVal H0 As Double) As Double
        Dim WebWidth = _EleSec.GetMidWebWidth
        Dim a1 = GetAlf1(SecX)
        Dim a2 = GetAlf2()
        Dim a3 = 1.1
        Dim Sum, Lm As Double, YiCount As Integer
        Dim RangeStart() As Double = Nothing, RangeEnd() As Double = Nothing
        ' The bars counted come from the shared vertical-prestress data. The count R is both the
        ' bar multiplier and the zero test.
        Dim R = vPre.GetRangeCount(SecLine.Pt1(0), SecLine.Pt2(0), RangeStart, RangeEnd)
        YiCount = R
        ' Returning here avoids dividing by a zero spacing.
        If YiCount = 0 Or vP.Diameter = 0 Or vP.X_Space = 0 Then Return 0
        Sum = R * Math.Pow(vP.Diameter, 2) * 3.1416 / 4
        ' Here the ratio uses the bar spacing X_Space instead of a bar count. The steel strength
        ' comes from the vertical bars' prestress material.
        Lm = Sum / vP.X_Space / WebWidth / 1000 / 1000

        Dim S = GetWebBarArea()
        Dim P = S / WebWidth / H0 / 1000 / 1000 * 100
        If P > 2.5 Then P = 2.5
        Dim PreFpd = vP.Mat.fpd_fp, Fcuk = _EleSec.MainMat.fcuk
        ' This is the same form as the hoop version. The 0.00045 is the product 0.45·0.001 written
        ' out, and fpd_fp replaces fsd.
        Dim Gammo = a1 * a2 * a3 * 0.00045 * WebWidth * 1000 * H0 * 1000 * Math.Pow(((2 + 0.6 * P) * Math.Pow(Fcuk, 0.5) * Lm * PreFpd), 0.5)
        Return Gammo
    End Function

    ''' <summary>
    ''' (Vpb)预应力配筋提高的极限剪力值
    ''' </summary>
    ''' <param name="Secline"></param>
    ''' <param name="Mark">标明计算受压区在拉区的钢筋时的最大剪力或最小剪力:True:计算最大抗剪验算时的抗剪内力，False:计算最小抗剪验算时并在受压区在拉区的钢筋时的抗剪内力</param>
    ''' <param name="BlockList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetVpb(ByVal SecLine As Line, ByVal Binds As List(Of PreBind), ByVal MaxQ As Boolean) As Double
        '计算提高的极限剪力值
        If Binds Is Nothing OrElse Binds.Count = 0 Then Return 0
        Dim R As Double, R_ As Double
        R_ = 0
        For J As Integer = 0 To Binds.Count - 1
            ' A tendon that does not cross the inclined section contributes nothing.
            Dim Pt = Entity.Cross.GetIntersection(Binds(J).vPline, SecLine)
            If Pt Is Nothing Then Continue For
            Dim Angle = Binds(J).vPline.GetMidAngle(Pt(0))
            ' Tan followed by Atan folds the tangent angle into (−90°, 90°), and the negation
            ' flips its sign. For example, 170° folds to −10° and becomes +10°, while 10° becomes
            ' −10°. The sign of Sin therefore marks which way the tendon rises.
            Angle = -Atan(Tan(Angle))
            Dim PreStress = fpd(Binds(J).Mat)     '筋+管
            ' Each tendon gives 0.00075·fpd·area·count·sin θ. The strength comes through the
            ' overridable fpd, so the railway class changes it.
            R = 0.00075 * PreStress * Binds(J).Mat.Area * Binds(J).Count * Sin(Angle)
            ' For the maximum check only positive contributions are kept, and for the minimum
            ' check only negative ones. A tendon sloping the wrong way adds zero rather than
            ' reducing the sum.
            If MaxQ = True And R < 0 Then
                R = 0
            ElseIf MaxQ = False And R > 0 Then
                R = 0
            End If
            R_ = R_ + R
        Next
        Return R_
    End Function

    ''' <summary>
    ''' (Vsb)获取腹板的后面部分抗剪能力----弯筋提高的极限剪力值
    ''' </summary>
    ''' <param name="SecLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetVsb(ByVal SecLine As Line, ByVal SlopeBar As List(Of SlopeData)) As Double
        If SlopeBar Is Nothing OrElse SlopeBar.Count = 0 Then Return 0

        ' The two offsets, 0.001 to each side of the section line, give two nearby points on each
        ' bent bar. The bar's local slope is taken from them.
        Dim LeftKL = Entity.OffSet.OffsetAtLeft(SecLine, 0.001)
        Dim RightKL = Entity.OffSet.OffsetAtRight(SecLine, 0.001)

        Dim R As Double, R_ As Double
        Dim AnglePt As Double
        R_ = 0
        ' These two lines are built from the section line's end points and used to trim each bar
        ' to the section's extent. They reach y ±100 so that the trim covers the full beam depth.
        Dim XY As New Line() : XY.Pt1 = SecLine.Pt1.Clone : XY.Pt2(0) = XY.Pt1(0) : XY.Pt2(1) = 100
        Dim X_Y As New Line : X_Y.Pt2 = SecLine.Pt2.Clone : X_Y.Pt1(0) = X_Y.Pt2(0) : X_Y.Pt1(1) = -100
        For J As Integer = 0 To SlopeBar.Count - 1
            Dim PL = Entity.GetTrim.Trim(SlopeBar(J).PLine, XY, X_Y)
            Dim PT1 = Entity.Cross.GetIntersection(PL, LeftKL)
            Dim PT2 = Entity.Cross.GetIntersection(PL, RightKL)
            If PT1 IsNot Nothing AndAlso PT2 IsNot Nothing Then
                ' The angle is measured between the two offset crossings, and only its absolute
                ' sine is used, so every bent bar adds a non-negative amount.
                AnglePt = Maths.Geometry.Angle(PT1, PT2)
                R = Pow(SlopeBar(J).Diameter, 2) * 3.1416 / 4
                ' Each bar gives 0.00075·fsd·(πd²/4)·count·|sin θ|.
                R_ = R_ + 0.00075 * SlopeBar(J).Mat.fsd * R * SlopeBar(J).Count * Abs(Sin(AnglePt))
            End If
        Next
        Return R_
    End Function

    ''' <summary>
    ''' Set only by GetStrengthQ and GetStrengthQSec. GetWebBarArea would fail if it were called
    ''' before either of them.
    ''' </summary>
    Private getString As GetSite
    ''' <summary>
    ''' 腹板配置的纵筋截面面积
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetWebBarArea() As Double
        Dim wss As Double = 0
        Dim SecBind = _EleSec.SecBind
        If Not SecBind Is Nothing AndAlso SecBind.Count > 0 Then
            For J As Integer = 0 To SecBind.Count - 1
                ' Tendons and plain bars both count only when the delegate accepts their Y against
                ' the section's Y0. Tendons use their material area times count, and bars use
                ' count·πd²/4.
                If getString.Invoke(SecBind(J).SecYi, _EleSec.SecV.Y0) Then
                    wss = wss + SecBind(J).Mat.Area * SecBind(J).Count
                End If
            Next
        End If
        If Not _EleSec.SecBar Is Nothing AndAlso _EleSec.SecBar.Count > 0 Then
            For J As Integer = 0 To _EleSec.SecBar.Count - 1
                If getString.Invoke(_EleSec.SecBar(J).Yi, _EleSec.SecV.Y0) Then
                    wss = wss + _EleSec.SecBar(J).Num * Math.Pow(_EleSec.SecBar(J).Diameter, 2) * 3.1416 / 4
                End If
            Next
        End If
        Return wss
    End Function

    ''' <summary>
    ''' 剪力在Secx处的剪力值
    ''' </summary>
    ''' <param name="SecLine"></param>
    ''' <param name="ComSite"></param>
    ''' <param name="SecX"></param>
    ''' <param name="X"></param>
    ''' <param name="C"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSecSlopeLine(ByVal vSec As vSection, ByVal SlopeSec As SlopeSecSite, ByVal Compress As CompressSite, ByVal SecX As Double, ByVal X As Double, ByVal C As Double) As Line
        ' The section spans C to the left or right of SecX. For example, SecX=10, C=1.8 and AtLeft
        ' give x from 8.2 to 10. Both ends are then clamped to the range 0 to SumL.
        Dim SacL As Double, SacR As Double
        If SlopeSec = SlopeSecSite.AtLeft Then
            SacL = SecX - C : SacR = SecX
        Else
            SacL = SecX : SacR = SecX + C
        End If
        If SacL < 0 Then SacL = 0
        If SacR < 0 Then SacR = 0
        If SacL > vSec.Size.SumL Then SacL = vSec.Size.SumL
        If SacR > vSec.Size.SumL Then SacR = vSec.Size.SumL
        Dim ln As New Line
        ln.Pt1(0) = SacL : ln.Pt2(0) = SacR
        ' Y is 0 at the top and negative downward. With top compression the line runs from the
        ' beam bottom up to the depth −|X|. With bottom compression it runs from the top surface
        ' down to the depth −(h−|X|).
        If Compress = CompressSite.AtTop Then
            If SlopeSec = SlopeSecSite.AtLeft Then
                ln.Pt1(1) = -vSec.GetBeamHeight(SacL)
                ln.Pt2(1) = -Math.Abs(X)
            Else
                ln.Pt1(1) = -Math.Abs(X)
                ln.Pt2(1) = -vSec.GetBeamHeight(SacR)
            End If
        Else
            If SlopeSec = SlopeSecSite.AtLeft Then
                ln.Pt1(1) = 0
                ln.Pt2(1) = -(vSec.GetBeamHeight(SacR) - Math.Abs(X))
            Else
                ln.Pt1(1) = -(vSec.GetBeamHeight(SacL) - Math.Abs(X))
                ln.Pt2(1) = 0
            End If
        End If
        Return ln
    End Function

    ''' <summary>
    ''' 斜截面位置的位置是支座或跨中的标志
    ''' </summary>
    ''' <param name="Compress">受压区的位置</param>
    ''' <param name="Size">跨径</param>
    ''' <param name="SecX">斜截面位置</param>
    ''' <returns>SlopeSecSite.AtLeft:主截面左边，SlopeSecSite.AtRight:主截面右边</returns>
    ''' <remarks></remarks>
    Public Shared Function GetSlopeSecSite(ByVal Compress As CompressSite, ByVal Size As BeamSize, ByVal SecX As Double) As SlopeSecSite
        Dim P As Integer, SlopeSec As SlopeSecSite
        ' If SecX lies in the first half of the span that starts at pier P, top compression puts
        ' the section on the left. In the second half of the span ending at pier P, it goes on the
        ' right, and bottom compression swaps both. For example, piers {0,30} with span 30:
        ' SecX=10 gives AtLeft for top compression, and SecX=20 gives AtRight.
        For P = 0 To UBound(Size.PierCenterX)
            If P < UBound(Size.PierCenterX) AndAlso SecX > Size.PierCenterX(P) AndAlso SecX <= Size.PierCenterX(P) + Size.SpansL(P) / 2 Then
                If Compress = CompressSite.AtTop Then
                    SlopeSec = SlopeSecSite.AtLeft
                Else
                    SlopeSec = SlopeSecSite.AtRight
                End If
                Exit For
            ElseIf P > 0 AndAlso SecX <= Size.PierCenterX(P) AndAlso SecX >= Size.PierCenterX(P - 1) + Size.SpansL(P - 1) / 2 Then
                If Compress = CompressSite.AtTop Then
                    SlopeSec = SlopeSecSite.AtRight
                Else
                    SlopeSec = SlopeSecSite.AtLeft
                End If
                Exit For
            End If
        Next
        ' When no span half contains SecX, for example beyond the last pier, the enum's default
        ' value is returned.
        Return SlopeSec
    End Function

    ''' <summary>
    ''' 获取预应力提高系数α1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAlf1(ByVal SecX As Double) As Double
        ' α1 is 1.0 only when SecX lies strictly inside the first half of the first span or the
        ' last half of the last span, and 0.9 everywhere else. For example, piers {0,30,60} with
        ' spans 30: SecX=10 gives 1.0 and SecX=40 gives 0.9.
        Dim a1 As Double = 0.9
        If (SecX > BeamSize.PierCenterX(0) And SecX < BeamSize.PierCenterX(0) + BeamSize.SpansL(0) / 2) Or
            (SecX > BeamSize.PierCenterX(UBound(BeamSize.PierCenterX)) - BeamSize.SpansL(UBound(BeamSize.SpansL)) / 2 And SecX < BeamSize.PierCenterX(UBound(BeamSize.PierCenterX))) Then
            a1 = 1.0
        End If
        Return a1
    End Function

    ''' <summary>
    ''' 获取预应力配筋的一端或者两端均配置预应力钢筋α2=1.25
    ''' </summary>
    ''' <param name="BlockBind"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAlf2() As Double
        ' α2 depends only on whether the stage has any tendons, not on where they are.
        If Not BindList Is Nothing AndAlso BindList.Count > 0 Then Return 1.25
        Return 1
    End Function

    ''' <summary>
    ''' Queried by x-range in the hoop version of GetVcs to count the stirrups the inclined section
    ''' crosses.
    ''' </summary>
    Friend HoopBar As HoopBar
    Friend vPre As vPreStress
End Class
