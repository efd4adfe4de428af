Imports SystemData
Imports Shape

''' <summary>
''' Builds, for every element, envelopes of top, bottom and principal stresses at both ends over
''' the governing force groups, with the concrete limits taken from the element's material.
''' </summary>
Public Class StressUsage
    Public EleStress As List(Of EleStress)
    Dim AllEleList As List(Of Element2D)
    ''' <summary>
    ''' Total prestress end forces per element; each is matched to an element by its EleID.
    ''' </summary>
    Dim UsageSumP As List(Of Force)

    Dim RailWay As Boolean
    ''' <summary>
    ''' Default property giving the normal compressive stress limit; for example fck_fc = 30
    ''' gives 15.
    ''' </summary>
    Default Public ReadOnly Property LimitedScc(MainMat As Properties) As Double
        Get
            Return 0.5 * MainMat.fck_fc
        End Get
    End Property
    '需要小于0
    Public ReadOnly Property LimitedSct(MainMat As Properties) As Double
        Get
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Principal compressive stress limit; fck_fc = 30 gives 18.
    ''' </summary>
    Public ReadOnly Property LimitedScp(MainMat As Properties) As Double
        Get
            Return 0.6 * MainMat.fck_fc
        End Get
    End Property
    '混凝土的限制是正值，因为截面上缘是负值
    Public ReadOnly Property LimitedStp(MainMat As Properties) As Double
        Get
            Return -0.5 * MainMat.ftk_fct
        End Get
    End Property
    ''' <summary>
    ''' Only stores the lists given; nothing is computed until GetStress is called.
    ''' </summary>
    Public Sub New(Eles As List(Of Element2D), UsageSumPreF As List(Of Force), RailWay As Boolean)
        AllEleList = Eles
        Me.RailWay = RailWay
        UsageSumP = UsageSumPreF
    End Sub
    ''' <summary>
    ''' GroupN, GroupQ and GroupM are read by position, so each must have an entry at every
    ''' index of the element list, in the same order. EleID is taken as position + 1, and that
    ''' number is also the key used to find the element's prestress.
    ''' </summary>
    Public Sub GetStress(GroupN As List(Of Force), GroupQ As List(Of Force), GroupM As List(Of Force))
        EleStress = New List(Of EleStress)
        For Index = 0 To AllEleList.Count - 1
            Dim Ele As New EleStress
            Ele.EleID = Index + 1
            Ele.NI = AllEleList(Index).NI
            Ele.NJ = AllEleList(Index).NJ
            Ele.SecStressI = New SectionStress
            ' Max fields start at -10000 and Min fields at 10000, so the first computed value
            ' replaces each seed through Math.Max/Math.Min.
            Ele.SecStressI.MaxLowStress = -10000
            Ele.SecStressI.MaxTopStress = -10000
            Ele.SecStressI.MaxZLStress = -10000
            Ele.SecStressI.MinLowStress = 10000
            Ele.SecStressI.MinTopStress = 10000
            Ele.SecStressI.MinZLStress = 10000

            Ele.SecStressJ = New SectionStress
            Ele.SecStressJ.MaxLowStress = -10000
            Ele.SecStressJ.MaxTopStress = -10000
            Ele.SecStressJ.MaxZLStress = -10000
            Ele.SecStressJ.MinLowStress = 10000
            Ele.SecStressJ.MinTopStress = 10000
            Ele.SecStressJ.MinZLStress = 10000
            ' If no prestress entry matches this element, the zero arrays remain and only load
            ' stresses are enveloped.
            Dim FI0 As Double() = New Double(2) {}
            Dim FJ0 As Double() = New Double(2) {}
            For JJ = 0 To UsageSumP.Count - 1
                If UsageSumP(JJ).EleID = Ele.EleID Then
                    FI0 = Force.GetFi(UsageSumP(JJ).Fij)
                    FJ0 = Force.GetFj(UsageSumP(JJ).Fij)
                    Exit For
                End If
            Next
            ' Flips the J-end prestress to the I-end sign convention, the same way StressStage
            ' does.
            For INdex2 = 0 To 2
                FJ0(INdex2) = -FJ0(INdex2)
            Next
            Ele.LimitedScc = LimitedScc(AllEleList(Index).MainMat)
            Ele.LimitedSct = LimitedSct(AllEleList(Index).MainMat)
            Ele.LimitedScp = LimitedScp(AllEleList(Index).MainMat)
            Ele.LimitedStp = LimitedStp(AllEleList(Index).MainMat)
            ' Each group supplies a maximum and a minimum end-force vector, and all of them
            ' accumulate into the same SectionStress. The envelope at each end therefore
            ' covers six force vectors.
            GetStress(AllEleList(Index).SectionI, GroupN(Index).MaxFi, GroupN(Index).MinFi, FI0, Ele.SecStressI)
            GetStress(AllEleList(Index).SectionI, GroupM(Index).MaxFi, GroupM(Index).MinFi, FI0, Ele.SecStressI)
            GetStress(AllEleList(Index).SectionI, GroupQ(Index).MaxFi, GroupQ(Index).MinFi, FI0, Ele.SecStressI)
            GetStress(AllEleList(Index).SectionJ, GroupN(Index).MaxFj, GroupN(Index).MinFj, FJ0, Ele.SecStressJ)
            GetStress(AllEleList(Index).SectionJ, GroupM(Index).MaxFj, GroupM(Index).MinFj, FJ0, Ele.SecStressJ)
            GetStress(AllEleList(Index).SectionJ, GroupQ(Index).MaxFj, GroupQ(Index).MinFj, FJ0, Ele.SecStressJ)
            EleStress.Add(Ele)
        Next

    End Sub
    ''' <summary>
    ''' For both MaxF and MinF, computes the top and bottom fibre stresses with StressStage and
    ''' widens the envelope in Es. It then computes the principal stresses through the web and
    ''' widens the ZL envelope the same way.
    ''' </summary>
    Public Shared Sub GetStress(Section As EleSec, MaxF As Double(), MinF As Double(), PreF As Double(), ByRef Es As SectionStress)
        Dim MaxZL As Double
        Dim MinZL As Double
        Dim SecV As SecProperty = Section.SecV
        Dim SecPreV As SecPreV = Section.SecPreV
        Dim Bind As List(Of SecBind) = Section.SecBind

        '水平应力

        Dim MaxS As Double = StressStage.GetTopStress(MaxF, PreF, Section)
        Es.MaxTopStress = Math.Max(Es.MaxTopStress, MaxS)
        Es.MinTopStress = Math.Min(Es.MinTopStress, MaxS)
        MaxS = StressStage.GetTopStress(MinF, PreF, Section)
        Es.MaxTopStress = Math.Max(Es.MaxTopStress, MaxS)
        Es.MinTopStress = Math.Min(Es.MinTopStress, MaxS)
        MaxS = StressStage.GetLowStress(MaxF, PreF, Section)
        Es.MaxLowStress = Math.Max(Es.MaxLowStress, MaxS)
        Es.MinLowStress = Math.Min(Es.MinLowStress, MaxS)
        MaxS = StressStage.GetLowStress(MinF, PreF, Section)
        Es.MaxLowStress = Math.Max(Es.MaxLowStress, MaxS)
        Es.MinLowStress = Math.Min(Es.MinLowStress, MaxS)

        '主应力
        SecV = Section.SecV
        Bind = Section.SecBind
        GetZLStress(Section, SecV, MaxF, PreF, Bind, SecPreV, MinZL, MaxZL)
        Es.MaxZLStress = Math.Max(Es.MaxZLStress, MaxZL)
        Es.MinZLStress = Math.Min(Es.MinZLStress, MinZL)

        GetZLStress(Section, SecV, MinF, PreF, Bind, SecPreV, MinZL, MaxZL)
        Es.MaxZLStress = Math.Max(Es.MaxZLStress, MaxZL)
        Es.MinZLStress = Math.Min(Es.MinZLStress, MinZL)

    End Sub
    ''' <summary>
    ''' Walks the web strips in SecV.WebYi and WebWidth. At each strip it combines longitudinal
    ''' stress, shear stress and vertical prestress into principal stresses, and returns the
    ''' smallest and largest values found.
    ''' </summary>
    Public Shared Sub GetZLStress(Sec As EleSec, SecV As SecProperty, Fij As Double(), PreF As Double(), Binds As List(Of SecBind), vPC As SecPreV, ByRef MinZL As Double, ByRef MaxZL As Double)
        ReDim Preserve Fij(2)
        ReDim Preserve PreF(2)
        ' Prestress uses the SecV properties (suffix k) and external loads use the SecH
        ' properties (suffixes i and j).
        Dim yik As Double = Sec.SecV.Y0
        Dim Ak As Double = Sec.SecV.A
        Dim Ik As Double = Sec.SecV.IZ
        Dim Ai As Double = Sec.SecH.A
        Dim Ii As Double = Sec.SecH.IZ
        Dim yij As Double = Sec.SecH.Y0
        Dim Qv As Double
        'k  neutral axis of the whole section (Myk=0), namely  yk=Myk/Ak
        Dim Vh As Double = Fij(1)
        ' These seeds are returned unchanged if no strip is wider than 0.1.
        MinZL = 10000
        MaxZL = -10000

        '以下求预应力
        Dim S0 As Double
        Dim Sk As Double
        '纵向应力计算 
        Dim Num As Integer = Sec.SecPreV.Z_Count
        Dim Ap As Double
        Dim fckc As Double
        Dim SpjV As Double
        Dim PkV As Double
        ' The vertical prestress inputs are read only when the section has vertical bars;
        ' otherwise PkV stays zero.
        If Num > 0 Then
            Ap = (Sec.SecPreV.Diameter ^ 2) * 3.1416 / 4
            SpjV = Sec.SecPreV.X_Space
            fckc = Sec.SecPreV.Mat.Stress
        End If
        ' Qv is the vertical component of the inclined prestress, and it offsets the load
        ' shear Vh.
        Qv = GetPresQ(Binds, vPC)
        For Index1 = 0 To UBound(SecV.WebYi)
            Dim cVi As Double = SecV.WebWidth(Index1)
            ' Strips of width 0.1 or less are skipped, which keeps the divisions by cVi away
            ' from near-zero widths.
            If cVi > 0.1 Then
                Dim yiV As Double = SecV.WebYi(Index1)
                Dim SikV As Double = (PreF(0) / Ak + PreF(2) / Ik * (yik - yiV)) / 1000
                ' Writing the lever arm as centroid minus level gives the same sign as the
                ' fibre formula -M*(y - y0)/I.
                Dim SijV As Double = (Fij(0) / Ai + Fij(2) / Ii * (yij - yiV)) / 1000
                Dim SxV As Double = SikV + SijV
                S0 = GetS0(Sec, yiV)
                Sk = GetSn(Sec.SecV, yiV)
                ' This is the shear stress V*S/(b*I). Load shear uses the transformed first
                ' moment S0 with Ii, while prestress shear uses the concrete-only Sk with Ik.
                Dim Sig1w As Double = Vh * S0 / cVi / Ii / 1000
                Dim Sig2w As Double = Qv * Sk / cVi / Ik / 1000
                Dim Sig1 As Double = Sig1w - Sig2w
                PkV = 0
                If Num > 0 And Ap > 0 And SpjV > 0 Then
                    ' Vertical prestress force (0.6 of bar count times stress times area)
                    ' spread over web width times spacing gives a vertical compressive stress.
                    PkV = 0.6 * Num * fckc * Ap / 1000 / cVi / SpjV / 1000
                End If
                ' Mohr's circle. With SxV=4, PkV=0 and Sig1=1.5, the centre is 2 and the
                ' radius is sqrt(4+2.25)=2.5, giving -0.5 and 4.5.
                Dim SdownV As Double = (SxV + PkV) / 2 - (((SxV - PkV) / 2) ^ 2 + Sig1 ^ 2) ^ 0.5
                Dim SupV As Double = (SxV + PkV) / 2 + (((SxV - PkV) / 2) ^ 2 + Sig1 ^ 2) ^ 0.5
                MinZL = Math.Min(MinZL, SdownV)
                MaxZL = Math.Max(MaxZL, SupV)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sums Stress*Count*Area*sin(-SecAngle)/1000 over the bars, with the angle in radians.
    ''' Example: 1000, 2, 140 and angle -0.1 give about 27.96. A Nothing or empty list gives 0.
    ''' </summary>
    Public Shared Function GetPresQ(Binds As List(Of SecBind), vPr As SecPreV) As Double
        Dim Qv As Double
        Dim AngleV As Double
        Dim YiV As Double
        Dim Linev As Double
        If Binds IsNot Nothing Then
            For Index1 = 0 To Binds.Count - 1
                YiV = Binds(Index1).SecYi
                AngleV = -Binds(Index1).SecAngle
                Linev = Binds(Index1).Stress * Binds(Index1).Count * Binds(Index1).Mat.Area * Math.Sin(AngleV) / 1000
                Qv += Linev
            Next
        End If
        Return Qv
    End Function
    ''' <summary>
    ''' a/fck时，=-0.5ftk/fctm
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <param name="Yi"></param>
    ''' <param name="Traps"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSn(Sec As SecProperty, Yi As Double, Optional Traps As List(Of Trapezoid) = Nothing)
        Dim yk As Double = Sec.Y0
        '所取截面主压区的梯形块
        Traps = New List(Of Trapezoid)
        Dim MaxTrapArea As Double
        For Index = 0 To Sec.Trapezoids.Count - 1
            Dim TopY As Double = Sec.Trapezoids(Index).TopY0
            Dim DownY As Double = Sec.Trapezoids(Index).LowY0
            Dim Trap As Trapezoid = Nothing
            If Yi > yk Then
                If DownY >= Yi Then
                    Trap = Sec.Trapezoids(Index)
                ElseIf Yi > DownY And Yi <= TopY Then
                    Trap = Trapezoid.GetMidTopTrapezoid(Sec.Trapezoids(Index), Yi)
                End If
            Else
                If TopY <= Yi Then
                    Trap = Sec.Trapezoids(Index)
                ElseIf Yi >= DownY And Yi < TopY Then
                    Trap = Trapezoid.GetMidLowTrapezoid(Sec.Trapezoids(Index), Yi)
                End If
            End If
            If Trap IsNot Nothing Then
                Dim AreaV As Double = Trap.Area * (Trap.CentroidY0 - yk)
                MaxTrapArea = MaxTrapArea + AreaV
                Traps.Add(Trap)
            End If

        Next
        Return System.Math.Abs(MaxTrapArea)
    End Function
    ''' <summary>
    ''' 没有乘以基本压应力Scc或者rou*fck_fc，后续计算自行加入
    '''水平的正应力；基本应力为a/fck
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <param name="Yi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetS0(Sec As EleSec, Yi As Double)
        Dim Sn1 As Double = GetSn(Sec.SecV, Yi)
        Dim S2 As Double = GetS02(Sec, Yi)
        Dim S3 As Double = GetS03(Sec, Yi)
        Return Sn1 + S2 + S3
    End Function
    ''' <summary>
    ''' 普通钢筋 
    ''' 单位 kN/m2
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <param name="Yi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetS02(ByVal Sec As EleSec, ByVal Yi As Double) As Double
        Dim S2 As Double
        If Sec.SecBind Is Nothing OrElse Sec.SecBind.Count = 0 Then Return 0

        Dim ykk As Double = Sec.SecH.Y0
        Dim Bar As SecBind
        For Index1 = 0 To Sec.SecBind.Count - 1
            Dim yib As Double = Sec.SecBind(Index1).SecYi
            Dim Sigc As Double = 0
            Bar = Sec.SecBind(Index1)
            Dim E As Double = Bar.Mat.Ep / Sec.MainMat.E
            ' VB's And binds tighter than Or, so this reads (Yi>ykk And yib>Yi) Or (Yi<ykk And
            ' yib<Yi).
            If Yi > ykk And yib > Yi Or Yi < ykk And yib < Yi Then
                Sigc = Bar.Area * Bar.Count / 10 ^ 6 * E * (yib - ykk)
            End If
            Bar = Nothing
            S2 = S2 + Sigc
        Next
        Return S2
    End Function
    ''' <summary>
    ''' Same rule as GetS02 for the SecBar bars. Area is pi*d^2/4 times Num, divided by 10^6 and
    ''' scaled by the material's na.
    ''' </summary>
    Private Shared Function GetS03(ByVal Sec As EleSec, ByVal Yi As Double) As Double
        Dim S2 As Double
        If Sec.SecBar Is Nothing OrElse Sec.SecBar.Count = 0 Then Return 0

        Dim ykk As Double = Sec.SecH.Y0
        Dim na As Double = Sec.MainMat.na
        Dim Bar As SecXBar
        For Index1 = 0 To Sec.SecBar.Count - 1
            Dim yib As Double = Sec.SecBar(Index1).Yi
            Dim Sigc As Double = 0
            Bar = Sec.SecBar(Index1)
            If Yi > ykk And yib > Yi Or Yi < ykk And yib < Yi Then
                Sigc = (Bar.Diameter ^ 2) * 3.1416 / 4 * Bar.Num / 10 ^ 6 * na * (yib - ykk)
            End If
            Bar = Nothing
            S2 = S2 + Sigc
        Next
        Return S2
    End Function
End Class
