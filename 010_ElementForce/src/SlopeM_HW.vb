Partial Public Class SlopeM_HW
    ''' <summary>
    ''' Computes the ultimate bending resistance of an inclined section and the shear resistance
    ''' along a section line for one beam section. GetSlopeM stores the section in mSec and picks a
    ''' branch by the sign of Md. The branch solves the compression depth, builds the inclined line
    ''' from that depth and the projection length GetC gives, and takes the level of the concrete
    ''' compression resultant as a moment centre. It then sums the moments of ordinary bars, bent
    ''' bars and tendons about that centre. GetForceV reads the mSec left by an earlier GetSlopeM
    ''' call, so GetSlopeM must run first.
    ''' </summary>
    Friend mBeamSize As DataIO.BeamSize
    Friend mSection As BeamData.vSection
    Friend mStageBinds As List(Of PreBind)
    Private mHoopBar As HoopBar
    Private mvPre As vPreStress

    ''' <summary>
    ''' Only stores the section, the staged tendon layouts, the hoop data and the vertical prestress
    ''' data; GetMpb, GetForceV and the GetVcs overloads read them later.
    ''' </summary>
    Sub New(ByVal vSec As BeamData.vSection, _
            ByVal StageBinds As List(Of PreBind), _
            ByVal HoopBarData As HoopBar, _
            ByVal vPreData As vPreStress)
        mSection = vSec
        mStageBinds = StageBinds
        mHoopBar = HoopBarData
        mvPre = vPreData
        mBeamSize = vSec.Size
    End Sub
    ''' <summary>
    ''' Set only by GetSlopeM; fcd, GetSlopeLine and GetForceV dereference it, so they need
    ''' GetSlopeM to have run for the current section.
    ''' </summary>
    Private mSec As EleSec
    Private mSlopeBars As List(Of SlopeData)

    ''' <summary>
    ''' Both GetVcs overloads pass this to the Reinforce constructor, so a derived class returning
    ''' True selects which reinforcement strength the shear terms use.
    ''' </summary>
    Public Overridable ReadOnly Property RailWay As Boolean
        Get
            Return False
        End Get
    End Property

#Region " Beam Material "
    ''' <summary>
    ''' 获取受弯钢筋参与计算的设计强度
    ''' </summary>
    ''' <param name="Mat">钢筋材料对象</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>各类型构件获取钢筋强度的具体方式，可能有变化，故使用外部函数定义</remarks>
    Public Overridable ReadOnly Property fsd(ByVal Mat As SystemData.Reinforce) As Double
        Get
            ' A missing material yields 0, so that bar adds nothing to GetMxb.
            If Not Mat Is Nothing Then Return Mat.fsd
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' 获取预应力钢筋参与计算的设计强度
    ''' </summary>
    ''' <param name="Mat">预应力钢筋材料对象</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>各类型构件获取预应力设计强度的具体方式，可能有变化，故使用外部函数定义</remarks>
    Public Overridable ReadOnly Property fpd(ByVal Mat As SystemData.Prestress) As Double
        Get
            If Not Mat Is Nothing Then Return Mat.fpd_fp
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' 获取混凝土受压承载能力
    ''' </summary>
    ''' <remarks>各类型构件获取抗压承载能力的具体方式，可能有变化，故使用外部函数定义</remarks>
    Public Overridable ReadOnly Property fcd() As Double
        Get
            ' Reads mSec, so it is only valid after GetSlopeM has assigned the section.
            Return mSec.MainMat.fcd_fs
        End Get
    End Property
#End Region

#Region " Logic "
    ''' <summary>
    ''' The first argument is the steel's vertical value and the second the moment-centre level
    ''' CenterPt(1); both tests are strict, so steel exactly at that level is not counted.
    ''' </summary>
    Public Delegate Function GetSite(ByVal Ys As Double, ByVal Ym As Double) As Boolean
    Public Shared Function AtLow(ByVal Ys As Double, ByVal Ym As Double) As Boolean
        Return Ys < Ym
    End Function
    Public Shared Function AtTop(ByVal Ys As Double, ByVal Ym As Double) As Boolean
        Return Ys > Ym
    End Function
#End Region

#Region " Entry "
    ''' <summary>
    ''' 计算截面极限抗弯承载能力
    ''' </summary>
    ''' <param name="Sec">截面元素（EleSec）对象</param>
    ''' <param name="Md">弯矩设计值</param>
    ''' <param name="Vd">对应的剪力设计值</param>
    ''' <param name="Gama0">构件重要性系数</param>
    ''' <returns></returns>
    ''' <remarks>截面正负弯矩都应正确响应</remarks>
    Public Function GetSlopeM(ByVal Sec As EleSec, _
                            ByVal Md As Double, _
                            ByVal Vd As Double, _
                            ByVal Gama0 As Double) As Double

        ' Must come before the branch calls, because fcd and GetSlopeLine read mSec rather than
        ' taking the section as an argument.
        mSec = Sec
        Dim SecX As Double = Sec.SecX0
        Dim SecBinds As List(Of SecBind) = Sec.SecBind
        Dim SlopeBar As List(Of SecXBar) = Sec.SecBar

        ' An Md of exactly 0 takes the negative branch.
        If Md > 0 Then
            Return GetPositiveM(SecBinds, SlopeBar, SecX, Md, Vd, Gama0)
        Else
            Return GetNegativeM(SecBinds, SlopeBar, SecX, Md, Vd, Gama0)
        End If
    End Function

    Private Function GetPositiveM(ByVal SecBinds As List(Of SecBind), _
                                ByVal Bar As List(Of SecXBar), _
                                ByVal SecX As Double, _
                                ByVal Md As Double, _
                                ByVal Vd As Double, _
                                ByVal Gama0 As Double) As Double
        Dim CenterPt As Double() = Nothing
        Dim Sec As EleSec
        Dim Compress As CompressSite
        Dim X As Double
        Dim Result As Double
        Result = 0
        Sec = mSec
        ' The positive branch pairs CompressSite.AtLow with the AtTop filter further down; the
        ' negative branch uses the mirror pair.
        Compress = CompressSite.AtLow
        Dim SecSite As SlopeSecSite
        SecSite = StrengthQ_HW.GetSlopeSecSite(Compress, mSection.Size, SecX)

        Dim SecLine As Entity.Line
        SecLine = GetSlopeLine(Compress, Md, Vd)


        Dim SlopeIgnore As Double
        Dim H0 As Double
        Dim SecMax As SecMaxM_RW
        SecMax = New SecMaxM_RW(Sec)
        ' Returns the compression depth in SlopeIgnore and the effective depth H0 through ByRef
        ' arguments.
        SecMax.GetLowCompressX_H0(SecBinds, Bar, SlopeIgnore, H0) 'solve

        ' Turns the depth into a negative level: BeamH 2000 and SlopeIgnore 400 give X = -1600,
        ' the boundary passed to GetTrapzoidForce.
        X = -(Sec.BeamH - SlopeIgnore)

        Dim SlopeCount As Double
        Dim Phi As Double
        ' Returns SlopeCount and Phi by reference; their ratio gives the level used as the moment
        ' centre.
        SecMax.GetTrapzoidForce(Sec, fcd, X, SlopeCount, Phi, Nothing)

        ReDim CenterPt(2)
        CenterPt(0) = SecX
        ' The centre level is forced negative; e.g. Phi 3.2e8 and SlopeCount 2e5 give -1600. A
        ' SlopeCount of 0 makes this infinite or NaN.
        CenterPt(1) = -Math.Abs(Phi / SlopeCount)
        Dim Site As New GetSite(AddressOf AtTop)
        Dim Mxb, Msb, Mpb As Double
        Mxb = GetMxb(Bar, SecLine, CenterPt, Site)
        Msb = GetMsb(mSlopeBars, SecLine, CenterPt, Site)
        Mpb = GetMpb(SecX, SecLine, CenterPt, Site)

        ' No concrete term is added, because the moments are taken about the concrete resultant
        ' itself.
        Result = Mxb + Msb + Mpb

        Return Result
    End Function
    Private Function GetNegativeM(ByVal SecBinds As List(Of SecBind), _
                                ByVal Bar As List(Of SecXBar), _
                                ByVal SecX As Double, _
                                ByVal Md As Double, _
                                ByVal Vd As Double, _
                                ByVal Gama0 As Double) As Double
        Dim CenterPt As Double() = Nothing
        Dim Sec As EleSec
        Dim Compress As CompressSite
        Dim X As Double
        Dim Result As Double
        Result = 0
        Sec = mSec
        Compress = CompressSite.AtTop
        Dim SecSite As SlopeSecSite
        SecSite = StrengthQ_HW.GetSlopeSecSite(Compress, mSection.Size, SecX)

        Dim SecLine As Entity.Line
        SecLine = GetSlopeLine(Compress, Md, Vd)

        Dim SlopeIgnore As Double
        Dim H0 As Double
        Dim SecMin As SecMinM_RW
        SecMin = New SecMinM_RW(Sec)
        SecMin._EpsSec = Sec
        SecMin.GetTopCompressX_H0(SecBinds, Bar, SlopeIgnore, H0) 'solve
        ' Depth taken straight from the solved value and forced negative: SlopeIgnore 400 gives X
        ' = -400.
        X = -Math.Abs(SlopeIgnore)

        Dim SlopeCount As Double
        Dim Phi As Double
        SecMin.GetTrapzoidForce(Sec, fcd, X, SlopeCount, Phi, Nothing)

        ReDim CenterPt(2)
        CenterPt(0) = SecX
        CenterPt(1) = -Math.Abs(Phi / SlopeCount)
        Dim Site As New GetSite(AddressOf AtLow)
        Dim Mxb, Msb, Mpb As Double
        Mxb = GetMxb(Bar, SecLine, CenterPt, Site)
        Msb = GetMsb(mSlopeBars, SecLine, CenterPt, Site)
        Mpb = GetMpb(SecX, SecLine, CenterPt, Site)
        ' Negated so a negative design moment yields a negative resistance.
        Result = -(Mxb + Msb + Mpb)
        Return Result
    End Function

    ''' <summary>
    ''' Solves X and H0 with GetX_H0 and feeds them to GetC. It then passes the depth and projection
    ''' length C to StrengthQ_HW.GetSecSlopeLine, which draws the line starting at mSec.SecX0.
    ''' </summary>
    Private Function GetSlopeLine(ByVal Compress As CompressSite, ByVal Md As Double, ByVal Vd As Double) As Entity.Line
        Dim C, H0 As Double
        Dim SlopeLine As Entity.Line
        Dim SecSite As SlopeSecSite
        SecSite = StrengthQ_HW.GetSlopeSecSite(Compress, Me.mSection.Size, mSec.SecX0)
        Dim X As Double
        GetX_H0(Compress, mSec, X, H0)
        C = GetC(X, H0, Md, Vd)
        SlopeLine = StrengthQ_HW.GetSecSlopeLine(Me.mSection, SecSite, Compress, mSec.SecX0, X, C)
        Return SlopeLine
    End Function


    ''' <summary>
    ''' 计算混凝土受压区高度
    ''' </summary>
    ''' <param name="X0"></param>
    ''' <param name="H0"></param>
    ''' <param name="Md"></param>
    ''' <param name="Vd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetC(ByVal X0 As Double, ByVal H0 As Double, ByVal Md As Double, ByVal Vd As Double) As Double
        ' Lamda is the shear span ratio |Md/(Vd·H0)| capped at 3, and C = 0.6·Lamda·H0. Example:
        ' Md 3000, Vd 1000, H0 1.5 give Lamda 2 and C 1.8; Md 9000 caps Lamda at 3, giving C 2.7.
        ' An H0 of 0 leaves Lamda at 0, so C is 0; a Vd of 0 makes Lamda infinite, capped to 3,
        ' unless Md is also 0, which gives NaN.
        Dim Lamda As Double
        If Math.Abs(H0) > 0 Then
            Lamda = Math.Abs(Md / (Vd * H0))
        End If
        If Lamda > 3 Then Lamda = 3
        Return 0.6 * Math.Abs(Lamda * H0)
    End Function

    ''' <summary>
    ''' Top compression is solved with SecMinM_HW and bottom compression with SecMaxM_HW, both from
    ''' the section's own binds and bars, and the results come back through X and H0.
    ''' </summary>
    Public Overridable Sub GetX_H0(ByVal Compress As CompressSite, ByVal Sec As EleSec, ByRef X As Double, ByRef H0 As Double)
        If Compress = CompressSite.AtTop Then
            Dim SecBot As New SecMinM_HW(Sec) ' 混凝土截面
            SecBot.GetTopCompressX_H0(Sec.SecBind, Sec.SecBar, X, H0) 'solve
        Else
            Dim SecTop As New SecMaxM_HW(Sec)
            SecTop.GetLowCompressX_H0(Sec.SecBind, Sec.SecBar, X, H0) 'solve
        End If
    End Sub
#End Region

#Region " Chasnel/Binds "
    ''' <summary>
    ''' 计算普通钢筋贡献的抗弯承载能力
    ''' </summary>
    ''' <param name="Bar">截面钢筋信息</param>
    ''' <param name="SecLine">素截面偏面（数组）</param>
    ''' <param name="CenterPt">偏面圆心</param>
    ''' <param name="Site">截面离底部距离大于截面顶部离底部距离，</param>
    ''' <returns></returns>
    ''' <remarks>主要用于计算翼缘部分</remarks>
    Public Overridable Function GetMxb(ByVal Bar As List(Of SecXBar), _
              ByVal SecLine As Entity.Line, _
              ByVal CenterPt() As Double, _
              ByVal Site As GetSite) As Double

        Dim Chasnel As Double = 0
        Dim i%

        ' A missing or empty bar list contributes no moment.
        If Bar Is Nothing OrElse Bar.Count = 0 Then Return 0
        If Bar IsNot Nothing Then
            For i = 0 To Bar.Count - 1
                Dim SlopeDistance As Double
                ' The lever arm is the vertical distance from the bar's Yi to the centre level.
                ' Site tests Yi itself, not this distance, against CenterPt(1).
                SlopeDistance = Math.Abs(Bar(i).Yi - CenterPt(1))
                If Site(Bar(i).Yi, CenterPt(1)) Then
                    Dim dHeghtness As Double
                    Dim Area As Double
                    dHeghtness = fsd(Bar(i).Mat)
                    Area = Math.Pow(Bar(i).Diameter, 2) * Math.PI / 4
                    ' Each bar group adds Num × πd²/4 × fsd / 1000 × lever arm. For example, 4
                    ' bars of diameter 20 (area 314.16) at fsd 330 with lever arm 1.2 add about
                    ' 497.6.
                    Chasnel = Chasnel + Bar(i).Num * Area * dHeghtness / 1000 * SlopeDistance
                End If
            Next
        End If

        Return Chasnel
    End Function

    ''' <summary>
    ''' 计算弯起钢筋贡献的抗弯承载能力
    ''' </summary>
    ''' <param name="SlopeBar">弯起钢筋</param>
    ''' <param name="SecLine">素截面偏面（数组）</param>
    ''' <param name="CenterPt">偏面圆心</param>
    ''' <param name="Site">截面离底部距离大于截面顶部离底部距离，</param>
    ''' <returns></returns>
    ''' <remarks>主要用于计算翼缘部分</remarks>
    Public Overridable Function GetMsb(ByVal SlopeBar As List(Of SlopeData), _
          ByVal SecLine As Entity.Line, _
          ByVal CenterPt() As Double, _
          ByVal Site As GetSite) As Double

        Dim Chasnel As Double = 0
        Dim i%

        If SlopeBar Is Nothing OrElse SlopeBar.Count = 0 Then Return 0

        Dim Lpt1 As Entity.Line
        Dim Lpt2 As Entity.Line
        ' Two lines offset 1/1000 either side of the section line; a bar must cross both, so its
        ' local direction can be taken from the two crossing points.
        Lpt1 = Entity.OffSet.OffsetAtLeft(SecLine, 1 / 1000)
        Lpt2 = Entity.OffSet.OffsetAtRight(SecLine, 1 / 1000)

        Dim Area As Double
        Dim aLine As Entity.Line

        Chasnel = 0
        Dim aPLine As Entity.Pline
        Dim Overlapline As Entity.Line

        ' Overlapline runs vertically at the section line's first x up to y = 100. CutLine runs
        ' vertically from y = -100 at the second point's x to that point. Each bent bar's
        ' polyline is trimmed by these two before the intersections are taken.
        Overlapline = New Entity.Line
        Overlapline.Pt1 = SecLine.Pt1.Clone
        Overlapline.Pt2(0) = Overlapline.Pt1(0)
        Overlapline.Pt2(1) = 100
        Dim CutLine As New Entity.Line
        CutLine.Pt2 = SecLine.Pt2.Clone
        CutLine.Pt1(0) = CutLine.Pt2(0)
        CutLine.Pt1(1) = -100

        For i = 0 To SlopeBar.Count - 1
            With SlopeBar(i)
                aPLine = Entity.GetTrim.Trim(.PLine, Overlapline, CutLine)
            End With
            Dim Pt1() As Double = Entity.Cross.GetIntersection(aPLine, Lpt1)
            Dim Pt2() As Double = Entity.Cross.GetIntersection(aPLine, Lpt2)
            If Not Pt1 Is Nothing And Not Pt2 Is Nothing Then
                If Site(Pt1(1), CenterPt(1)) And Site(Pt2(1), CenterPt(1)) Then
                    Dim avLine As New Entity.Line
                    avLine.Pt1 = Pt1.Clone
                    avLine.Pt2 = Pt2.Clone
                    ' The short segment between the crossings gives the bar's direction; it is
                    ' extended by 100 at each end before the distance from CenterPt is measured.
                    avLine = avLine.Extend(100, 100)

                    Dim Distance As Double
                    Distance = Maths.Geometry.AbsolutDistanece(CenterPt, avLine.Pt1, avLine.Pt2)
                    Area = Math.Pow(SlopeBar(i).Diameter, 2) * 3.1416 / 4
                    ' Adds fsd × πd²/4 × Count / 1000 × distance, using 3.1416 for π. Mat.fsd is
                    ' read directly, so overrides of the fsd property do not apply here.
                    Chasnel = Chasnel + SlopeBar(i).Mat.fsd * Area * SlopeBar(i).Count / 1000 * Distance
                End If
            End If
        Next
        Return Chasnel
    End Function
    Public Overridable Function GetMpb(ByVal SecX As Double, _
                                    ByVal SecLine As Entity.Line, _
                                    ByVal CenterPt() As Double, _
                                    ByVal Site As GetSite) As Double

        Dim Chasnel As Double = 0
        Dim i%
        Dim Binds As List(Of PreBind)
        ' With C = 0, From and To both equal SecX, so only tendons whose x-span strictly straddles
        ' SecX are kept.
        Binds = GetRangeBind(mStageBinds, SecX, 0)

        If Binds Is Nothing OrElse Binds.Count = 0 Then Return 0
        Dim Lpt1 As Entity.Line
        Dim Lpt2 As Entity.Line
        ' These offsets are 5/1000, wider than the 1/1000 used for bent bars and in GetVpb.
        Lpt1 = Entity.OffSet.OffsetAtLeft(SecLine, 5 / 1000)
        Lpt2 = Entity.OffSet.OffsetAtRight(SecLine, 5 / 1000)

        Chasnel = 0
        For i = 0 To Binds.Count - 1
            Dim Pt1() As Double = Entity.Cross.GetIntersection(Binds(i).vPline, Lpt1)
            Dim Pt2() As Double = Entity.Cross.GetIntersection(Binds(i).vPline, Lpt2)
            If Not Pt1 Is Nothing And Not Pt2 Is Nothing Then
                If Site(Pt1(1), CenterPt(1)) And Site(Pt2(1), CenterPt(1)) Then
                    Dim avLine As New Entity.Line
                    avLine.Pt1 = Pt1.Clone
                    avLine.Pt2 = Pt2.Clone
                    avLine = avLine.Extend(100, 100)

                    Dim Distance As Double
                    Distance = Maths.Geometry.AbsolutDistanece(CenterPt, avLine.Pt1, avLine.Pt2)
                    ' Adds fpd_fp × Area × Count / 1000 × distance to the tendon's local line. For
                    ' example, fpd_fp 1260, Area 139, Count 12 and distance 1.1 give about 2312.
                    Chasnel = Chasnel + Binds(i).Mat.fpd_fp * Binds(i).Mat.Area * Binds(i).Count / 1000 * Distance
                End If
            End If
        Next
        Return Chasnel
    End Function

    ''' <summary>
    ''' 获得受压区预应力布置线性分布率
    ''' </summary>
    ''' <param name="Binds">全部预应力布置原始数据</param>
    ''' <param name="SecX">当前截面X坐标</param>
    ''' <param name="C">受压区高度</param>
    ''' <returns>受压预应力布置有效数据</returns>
    ''' <remarks></remarks>
    Public Shared Function GetRangeBind(ByVal Binds As List(Of PreBind), _
                   ByVal SecX As Double, ByVal C As Double) As List(Of PreBind)
        GetRangeBind = New List(Of PreBind)
        ' Keeps, in the original order, each layout whose x-span from Pt1 to Pt2 overlaps the open
        ' interval SecX ± C/2; merely touching an end is excluded. For example, SecX 10 and C 2
        ' give (9, 11), so a tendon from 11 to 20 is dropped. The test treats Pt1 as the left end,
        ' and a Nothing list throws.
        Dim From As Double = SecX - C / 2
        Dim [To] As Double = SecX + C / 2
        Dim i As Integer
        Dim ptI, ptJ As Double
        For i = 0 To Binds.Count - 1
            ptI = Binds(i).vPline.Pt1(0)
            ptJ = Binds(i).vPline.Pt2(0)
            If (ptI < [To]) And (ptJ > From) Then GetRangeBind.Add(Binds(i))
        Next i
    End Function
#End Region

#Region " ShearForce "
    ''' <summary>
    ''' 获得截面受剪承载能力
    ''' </summary>
    ''' <param name="SecLine">受剪截面偏面（数组）；(index=0)面积,(index=1)宽度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetForceV(ByVal SecLine As Entity.Line, ByVal SecX As Double) As Double
        Dim IgnDynBinds As List(Of PreBind)
        ' Tendons are picked with PreBind.GetRangeBind over the line's x-range, not with this
        ' class's GetRangeBind.
        IgnDynBinds = PreBind.GetRangeBind(mStageBinds, SecLine.Pt1(0), SecLine.Pt2(0))

        Dim Vcs As Double = 0
        ' Vertical prestress bars take precedence, and stirrups are used only when SecPreV has
        ' none. With neither, Vcs stays 0.
        If Me.mSec.SecPreV.Z_Count > 0 Then
            Vcs = GetVcs(SecLine.Pt1(0), SecLine.Pt2(0), Me.mSec.SecPreV, SecX)
        ElseIf Not Me.mSec.SecHoop Is Nothing AndAlso Me.mSec.SecHoop.Count > 0 Then
            Vcs = GetVcs(SecLine.Pt1(0), SecLine.Pt2(0), Me.mSec.SecHoop, SecX)
        End If
        Dim Vsb As Double = 0
        Dim VPb As Double = Me.GetVpb(SecLine, IgnDynBinds)
        Return Vcs + Vsb + VPb
    End Function

    Public Function GetVcs(ByVal Xi As Double, ByVal Xj As Double, ByVal SecHoop As List(Of SecHoop), ByVal SecX As Double) As Double
        Dim OneCountShear As Double
        ' Counts the stirrups from mHoopBar between Xi and Xj and uses only the first SecHoop
        ' entry's diameter, so the list must be non-empty; GetForceV checks this before calling.
        Dim Count As Integer = mHoopBar.GetRangeCount(Xi, Xj)
        OneCountShear = Count * Math.Pow(SecHoop(0).Diameter, 2) * Math.PI / 4
        Dim fy As Double
        Dim reinEx As New SystemData.Reinforce(RailWay, SecHoop(0).Diameter)
        fy = reinEx.fsd
        ' For example, 10 stirrups of diameter 12 give an area of about 1131; at fsd 280 that is
        ' about 316.7.
        Return fy * OneCountShear / 1000
    End Function
    Public Function GetVcs(ByVal Xi As Double, ByVal Xj As Double, ByVal vP As SecPreV, ByVal SecX As Double) As Double
        Dim OneCountShear As Double
        ' Counts the vertical bars from mvPre between Xi and Xj, passing Nothing for the two
        ' remaining arguments.
        Dim Count As Integer = mvPre.GetRangeCount(Xi, Xj, Nothing, Nothing)
        ' A zero count, diameter or X_Space returns 0; apart from this check, X_Space plays no
        ' part in the result.
        If Count = 0 Or vP.Diameter = 0 Or vP.X_Space = 0 Then Return 0
        OneCountShear = Count * Math.Pow(vP.Diameter, 2) * Math.PI / 4
        Dim fy As Double
        Dim reinEx As New SystemData.Reinforce(RailWay, vP.Diameter)
        fy = reinEx.fsd
        Return fy * Math.Abs(OneCountShear) / 1000
    End Function

    Public Function GetVpb(ByVal SecLine As Entity.Line, ByVal Binds As List(Of PreBind)) As Double
        Dim Shear As Double = 0
        Dim i%

        If Binds Is Nothing OrElse Binds.Count = 0 Then Return 0

        ' Only the left offset line is intersected below; Lpt2 is not read.
        Dim Lpt1 = Entity.OffSet.OffsetAtLeft(SecLine, 1 / 1000)
        Dim Lpt2 = Entity.OffSet.OffsetAtRight(SecLine, 1 / 1000)
        Dim Phi As Double
        Dim IgnAxialVfAtOnePre As Double

        Shear = 0
        For i = 0 To Binds.Count - 1
            Dim Pt1() As Double = Entity.Cross.GetIntersection(Binds(i).vPline, Lpt1)
            If Not Pt1 Is Nothing Then
                ' GetMidAngle gives the tendon angle at the crossing x. It goes straight into
                ' Math.Sin, so it is in radians.
                Phi = Binds(i).vPline.GetMidAngle(Pt1(0))
                Dim fy As Double = Binds(i).Mat.fpd_fp
                ' For example, fpd_fp 1260, Area 139, Count 12 and Phi 0.1 give 2101.68 × 0.0998 ≈
                ' 209.8.
                IgnAxialVfAtOnePre = fy * Binds(i).Mat.Area * Binds(i).Count * Math.Sin(Phi) / 1000
                Shear = Shear + IgnAxialVfAtOnePre
            End If
        Next

        ' The signed components are summed first and the absolute value is taken only at the end,
        ' so tendons sloping opposite ways cancel each other.
        Return Math.Abs(Shear)
    End Function
#End Region
End Class
