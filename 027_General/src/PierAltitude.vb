Imports DataIO
Imports DataIO.CrossTypeEnum
Imports Entity

''' <summary>
''' 桥墩墩身相关高程参数
''' </summary>
Public Class PierAltitude
    ''' <summary>
    ''' Set from the site's Pad in the constructor. GetPierAltitude reads this field for the pad
    ''' groups, the height mode, the minimum pad height and TopDH, and it rebuilds the Pads list
    ''' on it.
    ''' </summary>
    Public Pad As Pad
    ''' <summary>
    ''' 墩柱位置X坐标
    ''' </summary>
    Public CenterX As String
    ''' <summary>
    '''墩柱左侧支座位置X坐标
    ''' </summary>
    Public LeftSupportX As Double
    ''' <summary>
    '''墩柱右侧支座位置X坐标
    ''' </summary>
    Public RightSupportX As Double
    ''' <summary>
    '''墩柱到顶面设计标高
    ''' </summary>
    Public PierTopi As Double
    ''' <summary>
    '''左侧半跨值
    ''' </summary>
    Public LeftHalfGap As Double
    ''' <summary>
    '''右侧半跨值
    ''' </summary>
    Public RightHalfGap As Double
    ''' <summary>
    '''左侧支座所处路线点的投影序号
    ''' </summary>
    Public LeftSupportK As String
    ''' <summary>
    '''右侧支座所处路线点的投影序号
    ''' </summary>
    Public RightSupportK As String
    ''' <summary>
    '''墩柱中心处钢轨的设计标高
    ''' </summary>
    Public CenterDesignY As Double
    ''' <summary>
    '''墩台中心处梁体顶面
    ''' </summary>
    Public PierCenterBeamTopY As Double
    ''' <summary>
    '''左侧支座线路设计标高
    ''' </summary>
    Public LeftSupportDesignY As Double
    ''' <summary>
    '''右侧支座线路设计标高
    ''' </summary>
    Public RightSupportDesignY As Double
    ''' <summary>
    '''左侧墩顶处的梁体顶面
    ''' </summary>
    Public LeftSupportBeamTopY As Double
    ''' <summary>
    '''右侧墩顶处的梁体顶面
    ''' </summary>
    Public RightSupportBeamTopY As Double
    ''' <summary>
    '''左侧梁体累加高
    ''' </summary>
    Public LeftBeamSumH As Double
    ''' <summary>
    '''右侧梁体累加高
    ''' </summary>
    Public RightBeamSumH As Double
    ''' <summary>
    '''左侧墩顶处的梁体底面
    ''' </summary>
    Public LeftSupportBeamBottomY As Double
    ''' <summary>
    '''右侧墩顶处的梁体底面
    ''' </summary>
    Public RightSupportBeamBottomY As Double
    ''' <summary>
    ''' 墩台数据
    ''' </summary>
    Public Site As PiersSite
    ''' <summary>
    ''' Keeps the site for later lookups and takes the pier center's mileage coordinate from
    ''' RouteMain.GetMileX. CenterX is a String, so every numeric use of it relies on implicit
    ''' conversion.
    ''' </summary>
    Sub New(ByVal Site As PiersSite)
        Me.Site = Site
        Me.Pad = Site.Pad
        CenterX = RouteMain.GetMileX(Site.CenterK)
    End Sub
    Private m_PierType As PierTypeID
    ''' <summary>
    ''' 墩台类型
    ''' </summary>
    Public Property PierType As PierTypeID
        Get
            Return m_PierType
        End Get
        Set(value As PierTypeID)
            m_PierType = value
        End Set
    End Property
    ''' <summary>
    '''桥墩台支承类型
    ''' </summary>
    Public ReadOnly Property PierSupportType As PierSupportIndex
        Get
            Dim Index As PierSupportIndex

            ' Read from the site's pier properties on every access, so it follows any later
            ' change to those properties.
            Index = Me.Site.PierProperty.PierSupportType
            Return Index
        End Get
    End Property
    ''' <summary>
    ''' 基础高度
    ''' </summary>
    Private m_BaseHeight As Double
    ''' <summary>
    ''' Filled from the base size in GetSolid. BaseBottomY subtracts it from BaseTopY.
    ''' </summary>
    Public Property BaseHeight As Double
        Get
            Return m_BaseHeight
        End Get
        Set(value As Double)
            m_BaseHeight = value
        End Set
    End Property
    ''' <summary>
    ''' 墩中心处地面设计标高
    ''' </summary>
    Private m_GroundY As Double
    ''' <summary>
    ''' Set in GetTopAltitude by sampling the ground profile at CenterX. BaseCoverHeight
    ''' measures against it.
    ''' </summary>
    Public Property GroundY As Double
        Get
            Return m_GroundY
        End Get
        Set(value As Double)
            m_GroundY = value
        End Set
    End Property
    ''' <summary>
    ''' 墩顶中心点左侧设计标高
    ''' </summary>
    Private m_PierTopLeftY As Double
    ''' <summary>
    ''' Pier top level under the left bearings. GetPierAltitude reads it at transverse position
    ''' 0 of the left top line. On rigid-frame piers it is the value used for both sides.
    ''' </summary>
    Public Property PierTopLeftY As Double
        Get
            Return m_PierTopLeftY
        End Get
        Set(value As Double)
            m_PierTopLeftY = value
        End Set
    End Property
    ''' <summary>
    ''' 墩顶中心点右侧设计标高
    ''' </summary>
    Private m_PierTopRightY As Double
    Public Property PierTopRightY As Double
        Get
            Return m_PierTopRightY
        End Get
        Set(value As Double)
            m_PierTopRightY = value
        End Set
    End Property
    ''' <summary>
    ''' 墩顶中心高程标高
    ''' </summary>
    Public ReadOnly Property PierTopCenterY As Double
        Get
            ' The higher side governs. For example, left 101.20 and right 101.35 give 101.35,
            ' which BaseTopY then starts from.
            Return Math.Max(Me.PierTopLeftY, Me.PierTopRightY)
        End Get
    End Property
    ''' <summary>
    ''' 基础顶面标高
    ''' </summary>
    Public ReadOnly Property BaseTopY As Double
        Get
            ' Drops by the site's pier height and is rounded to three decimals through
            ' FormatNumber. A top of 101.35 and a pier height of 8.0 give a base top of 93.35.
            Return FormatNumber((Me.PierTopCenterY - Me.Site.PierHeight), 3)
        End Get
    End Property
    ''' <summary>
    ''' 基础顶面上方掩盖的高度
    ''' </summary>
    Public ReadOnly Property BaseCoverHeight As Double
        Get
            ' Positive when the ground at the pier center lies above the base top. Ground at
            ' 95.00 over a base top of 93.35 gives a cover of 1.65.
            Return FormatNumber((Me.GroundY - Me.BaseTopY), 3)
        End Get
    End Property
    ''' <summary>
    ''' 基础底面标高
    ''' </summary>
    Public ReadOnly Property BaseBottomY As Double
        Get
            Return FormatNumber((Me.BaseTopY - Me.BaseHeight), 3)
        End Get
    End Property
    ''' <summary>
    ''' 桩底处标高
    ''' </summary>
    Public ReadOnly Property PileBottomY As Double
        Get
            ' Not rounded, unlike the levels above it. The site's pile length is measured down
            ' from the base bottom.
            Return Me.BaseBottomY - Me.Site.PileLength
        End Get
    End Property
    ''' <summary>
    ''' 墩中心位置左右基础最小的地面标高
    ''' </summary>
    Private m_MinGroundY As Double
    ''' <summary>
    ''' Lowest of the ground levels at the pier center and at the two bottom edges of the base.
    ''' GetPierAltitude uses it to set the pier height from the cover rules.
    ''' </summary>
    Public Property MinGroundY As Double
        Get
            Return m_MinGroundY
        End Get
        Set(value As Double)
            m_MinGroundY = value
        End Set
    End Property
    ''' <summary>
    ''' 获取墩台实体
    ''' </summary>
    Public Sub GetSolid()
        ' Builds the solids the rest of the class depends on. It must run before
        ' GetTopAltitude, which samples ground at the base edges only when BaseSize exists. It
        ' must also run before GetTopBoundingBox, which reads TopBeamSolid. It quits with
        ' nothing built when the site has no compose direction ID or no pier properties.
        With Me
            If .Site.ComposeDir_ID = "" Or .Site.PierProperty Is Nothing Then Exit Sub
            Dim SideJoint As New SideBlock(.Site.PierProperty)
            Call SideJoint.Input()
            .LeftTopSide = SideJoint.LeftTopSide
            .RightTopSide = SideJoint.RightTopSide
            .TopBeamSolid = New TopBeamSolid(Me.Site.PierProperty)

            ' An abutment gets an AbutmentSolid and any other support type gets a PierSolid.
            ' Only one of the two is set here, and GetTopBoundingBox chooses between them by
            ' the same test.
            If Me.PierSupportType = PierSupportIndex.桥台 Then
                Me.AbutmentSolid = New AbutmentSolid(Me.Site.PierProperty)
            Else
                .PierSolid = New PierSolid(Me.Site.PierProperty)
            End If
            .BaseSize = New DataIO.DataBase(.Site.PierProperty)
            Call .BaseSize.InputSize()

            .BaseSolid = New BaseSolid(.BaseSize)
            ' The base height and its eccentricities are copied out so that BaseBottomY and
            ' the ground sampling in GetTopAltitude can use them directly.
            Me.BaseHeight = .BaseSize.BaseHeight

            Me.BaseEx = .BaseSize.Ex
            Me.BaseEz = .BaseSize.Ez
        End With
    End Sub
    ''' <summary>
    ''' Side blocks read from the pier properties by SideBlock.Input in GetSolid.
    ''' </summary>
    Public LeftTopSide As DataSideBlock
    Public RightTopSide As DataSideBlock
    Public TopBeamSolid As TopBeamSolid
    Public AbutmentSolid As AbutmentSolid
    Public PierSolid As PierSolid
    Public BaseSize As DataIO.DataBase
    Public BaseSolid As BaseSolid
    ''' <summary>
    ''' Eccentricities. In this class only BaseEx and BaseEz are filled, from the base size, and
    ''' BaseEx shifts the base edge positions used for ground sampling.
    ''' </summary>
    Public TopBeamEx, TopBeamEz, PierEx, PierEz, BaseEx, BaseEz As Double
    ''' <summary>
    ''' Track-to-beam-top distance, beam height and wedge height on each side of the pier
    ''' center, copied from the span data in GetTopAltitude. A zero beam height on one side
    ''' marks the pier as the first or last support.
    ''' </summary>
    Public PierCenterLeftTrackToTop As Double
    Public PierCenterRightTrackToTop As Double
    Public PierCenterLeftBeamHeight As Double
    Public PierCenterRightBeamHeight As Double
    Public PierCenterLeftBeamWedgeHeight As Double
    Public PierCenterRightBeamWedgeHeight As Double
    ''' <summary>
    ''' 获取桥墩上部结构的高程
    ''' </summary>
    Public Sub GetTopAltitude(ByVal vSec As RouteVatical, ByVal Ground As DataGround, ByVal Cross As DataCross, ByVal Data As SpanData)
        ' Must run after GetSolid and before GetPierAltitude, which reads the PierType,
        ' support offsets and beam top levels set here. The support fields end up as signed
        ' offsets from the pier center, left negative, while the locals of the same name hold
        ' absolute mileage. For example, MileX 1000 and a left distance of 0.6 give a field
        ' value of -0.6 and a local of 999.4.
        With Me
            .PierType = Data.PierType
            .LeftSupportX = -Data.PierCenterLeftSupportCenterD
            .RightSupportX = Data.PierCenterRightSupportCenterD
            .LeftHalfGap = Data.PierCenterLeftGap
            .RightHalfGap = Data.PierCenterRightGap

            ' These locals shadow the fields of the same name. Inside this With block the bare
            ' names are the absolute positions, and the dotted or Me-prefixed names are the
            ' offsets.
            Dim LeftSupportX, RightSupportX As Double
            LeftSupportX = Data.MileX + Me.LeftSupportX
            RightSupportX = Data.MileX + Me.RightSupportX
            .CenterDesignY = FormatNumber(vSec.GetH(Data.MileX), 3)

            Dim MidData As CrossData = Cross.GetMidData(Data.MileX)

            ' The center beam top is the profile level at the pier center plus the
            ' cross-section offset for the site elevation. That offset comes from the
            ' cross-section found at the pier center's mileage.
            .PierCenterBeamTopY = .CenterDesignY + Cross.GetCenterAltitudeDY(MidData, Me.Site.SiteElevation)

            .LeftSupportDesignY = FormatNumber(vSec.GetH(LeftSupportX), 3)
            .RightSupportDesignY = FormatNumber(vSec.GetH(RightSupportX), 3)

            .PierCenterLeftTrackToTop = Data.PierCenterLeftTrackToTop
            .PierCenterRightTrackToTop = Data.PierCenterRightTrackToTop
            .PierCenterLeftBeamHeight = Data.PierCenterLeftBeamHeight
            .PierCenterRightBeamHeight = Data.PierCenterRightBeamHeight
            .PierCenterLeftBeamWedgeHeight = Data.PierCenterLeftBeamWedgeHeight
            .PierCenterRightBeamWedgeHeight = Data.PierCenterRightBeamWedgeHeight

            ' Both checks run in turn, so when both beam heights are zero the end type
            ' overrides the start type.
            If .PierCenterLeftBeamHeight = 0 Then
                If Me.PierSupportType = PierSupportIndex.桥台 Then
                    .PierType = PierTypeID.起点桥台
                Else
                    .PierType = PierTypeID.起点桥墩
                End If
            End If
            If .PierCenterRightBeamHeight = 0 Then
                If Me.PierSupportType = PierSupportIndex.桥台 Then
                    .PierType = PierTypeID.终点桥台
                Else
                    .PierType = PierTypeID.终点桥墩
                End If
            End If
            ' Each side's total depth from rail to beam bottom is beam height plus
            ' track-to-top plus wedge height. For example, 2.5 + 0.8 + 0.1 gives 3.4, so a
            ' beam top of 105.00 puts the beam bottom at 101.60.
            .LeftBeamSumH = (Data.PierCenterLeftBeamHeight + Data.PierCenterLeftTrackToTop + Data.PierCenterLeftBeamWedgeHeight)
            .RightBeamSumH = (Data.PierCenterRightBeamHeight + Data.PierCenterRightTrackToTop + Data.PierCenterRightBeamWedgeHeight)
            .LeftBeamSumH = FormatNumber(.LeftBeamSumH, 3)
            .RightBeamSumH = FormatNumber(.RightBeamSumH, 3)

            Dim LeftDataCross As CrossData = Cross.GetMidData(LeftSupportX)
            Dim RightDataCross As CrossData = Cross.GetMidData(RightSupportX)
            .LeftSupportBeamTopY = .LeftSupportDesignY + Cross.GetCenterAltitudeDY(LeftDataCross, Me.Site.SiteElevation)
            .RightSupportBeamTopY = .RightSupportDesignY + Cross.GetCenterAltitudeDY(RightDataCross, Me.Site.SiteElevation)

            .LeftSupportBeamBottomY = .LeftSupportBeamTopY - .LeftBeamSumH
            .RightSupportBeamBottomY = .RightSupportBeamTopY - .RightBeamSumH

            ' Rounding comes after the beam bottoms are derived, so the bottoms are computed
            ' from the unrounded tops.
            .PierCenterBeamTopY = FormatNumber(.PierCenterBeamTopY, 3)
            .LeftSupportBeamTopY = FormatNumber(.LeftSupportBeamTopY, 3)
            .RightSupportBeamTopY = FormatNumber(.RightSupportBeamTopY, 3)
            .LeftSupportBeamBottomY = FormatNumber(.LeftSupportBeamBottomY, 3)
            .RightSupportBeamBottomY = FormatNumber(.RightSupportBeamBottomY, 3)
            .GroundY = Ground.GetH(Me.CenterX)
            .GroundY = FormatNumber(.GroundY, 3)
            Dim LeftGroundY, RightGroundY As Double
            ' Ground is sampled at both bottom edges of the base, shifted by BaseEx. With
            ' CenterX 1000, a bottom length of 6 and BaseEx 0.2, the samples are taken at
            ' 997.2 and 1003.2.
            If BaseSize IsNot Nothing Then
                LeftGroundY = Ground.GetH(CenterX - BaseSize.BottomLengthX / 2 + BaseEx)
                RightGroundY = Ground.GetH(CenterX + BaseSize.BottomLengthX / 2 + BaseEx)
            End If
            .MinGroundY = Math.Min(LeftGroundY, RightGroundY)
            ' The center level is folded in last, so the minimum covers all three samples.
            .MinGroundY = Math.Min(.MinGroundY, .GroundY)
        End With
    End Sub
    ''' <summary>
    ''' Sets the left and right pier top levels and each bearing pad height, then optionally the
    ''' pier height. It relies on GetTopAltitude having set PierType, the support offsets,
    ''' PierCenterBeamTopY and MinGroundY. It quits without changes when the site lacks a
    ''' compose direction ID or pier properties.
    ''' </summary>
    Public Sub GetPierAltitude(ByVal vSec As RouteVatical, ByVal Cross As DataCross, ByVal Data As SpanData, ByVal AutoSetPierHeight As Boolean)
        With Me
            If .Site.ComposeDir_ID = "" Or .Site.PierProperty Is Nothing Then Exit Sub
            ' A rigid-frame pier has no bearings, so its top is the beam bottom at the center:
            ' beam top minus the left beam height and the track-to-top distance. The same
            ' level is used for both sides.
            If Me.PierType = PierTypeID.刚构墩 Then
                .PierTopLeftY = Me.PierCenterBeamTopY - Data.PierCenterLeftBeamHeight - Data.PierCenterLeftTrackToTop
                .PierTopRightY = .PierTopLeftY
            Else
                ' With no pads in either group, the user is told which pier number has zero
                ' supports and the method returns. This also skips the automatic pier height.
                If Me.Site.Pad Is Nothing OrElse ((Me.Site.Pad.PadDataA Is Nothing OrElse Me.Site.Pad.PadDataA.Count = 0) And (Me.Site.Pad.PadDataB Is Nothing OrElse Me.Site.Pad.PadDataB.Count = 0)) Then
                    MsgBox("桥梁墩号为：" & Site.PiernumID & "的支座个数为0，请修改为大于0.", )
                    Exit Sub
                End If
                Dim PnL, PnR As Pline
                Dim P1, P2 As Line

                PnL = Nothing : PnR = Nothing : P1 = Nothing : P2 = Nothing
                ' Group A holds the pads on the left of the pier center. At a start pier or
                ' abutment there is no span on the left, so this group is placed at the right
                ' support offset and builds the right line P2 instead of the left line P1.
                If .Pad.PadDataA IsNot Nothing AndAlso .Pad.PadDataA.Count > 0 Then
                    GetLeftPadIndex(.Pad.PadDataA)
                    If Me.PierType = PierTypeID.起点桥墩 Or Me.PierType = PierTypeID.起点桥台 Then
                        Call GetTopDesignLine(.Pad.PadDataA, Me.RightSupportX, vSec, Cross, Data, PnR, P2)
                    Else
                        Call GetTopDesignLine(.Pad.PadDataA, Me.LeftSupportX, vSec, Cross, Data, PnL, P1)
                    End If
                End If
                ' Group B always builds the right line. At a start pier that also has B pads,
                ' it replaces the line built from group A.
                If .Pad.PadDataB IsNot Nothing AndAlso .Pad.PadDataB.Count > 0 Then
                    GetRightPadIndex(.Pad.PadDataB)
                    Call GetTopDesignLine(.Pad.PadDataB, Me.RightSupportX, vSec, Cross, Data, PnR, P2)
                End If
                ' The chosen mode adjusts the two top lines against each other before pad
                ' heights are read off them. Any other mode leaves the lines as built.
                If .Pad.PadHeightType = PadHeightTypeID.最大差值 Then
                    Call GetLineMaxDiffHeight(P1, P2)
                ElseIf .Pad.PadHeightType = PadHeightTypeID.分别调整 Then
                    Call GetLineHeight_ByAlterationMS(P1, P2)
                ElseIf .Pad.PadHeightType = PadHeightTypeID.按钢轨 Then
                    Call GetLineHeight_ByRail(P1, P2)
                End If
                ' The combined pad list is rebuilt from scratch on every call, with the left
                ' group added first.
                .Pad.Pads = New List(Of PadData)
                If Not P1 Is Nothing Then
                    Dim DesignLine As Pline = P1.ToPline
                    ' The level at transverse position 0, the pier centerline, becomes that
                    ' side's pier top.
                    .PierTopLeftY = DesignLine.GetMidYFromX(0)
                    .PierTopLeftY = FormatNumber(.PierTopLeftY, 3)
                    Dim DsignPs As List(Of PadData) = .Pad.PadDataA
                    For I = 0 To DsignPs.Count - 1
                        Dim PadData As PadData = DsignPs(I)
                        PadData.HeightY = GetHeightY(DesignLine, PadData)
                        ' Assigning the item back stores the new HeightY in the list whether
                        ' PadData is a structure or a class.
                        DsignPs(I) = PadData
                        .Pad.Pads.Add(PadData)
                    Next
                End If
                If Not P2 Is Nothing Then
                    Dim DesignLine As Pline = P2.ToPline
                    .PierTopRightY = DesignLine.GetMidYFromX(0)
                    .PierTopRightY = FormatNumber(.PierTopRightY, 3)
                    Dim DsignPs As List(Of PadData)
                    ' The pads that built P2 are picked by the same start-pier test used
                    ' above, so their heights are read against the line they made.
                    If Me.PierType = PierTypeID.起点桥墩 Or Me.PierType = PierTypeID.起点桥台 Then
                        DsignPs = .Pad.PadDataA
                    Else
                        DsignPs = .Pad.PadDataB
                    End If
                    For I = 0 To DsignPs.Count - 1
                        Dim PadData As PadData = DsignPs(I)
                        PadData.HeightY = GetHeightY(DesignLine, PadData)
                        DsignPs(I) = PadData
                        .Pad.Pads.Add(PadData)
                    Next
                End If
                ' On a continuous-beam middle pier, both sides take the left level.
                If Me.PierType = PierTypeID.连续梁中墩 Then .PierTopRightY = .PierTopLeftY
            End If
            ' The pier height is chosen so the base top sits at least BaseCoverH below the
            ' lowest ground and is a multiple of PierHDivide. For example, with a top of
            ' 105.37, lowest ground 100.00, cover 1.0 and step 0.5, the raw height 6.37 is
            ' floored to 6.0. That leaves only 0.63 of cover, so one step is added, giving 6.5
            ' and a cover of 1.13.
            If AutoSetPierHeight Then
                Dim SetDivide As New SystemData.SetDivide(Site.RouteMain.UserID)
                SetDivide.Input()
                Dim BaseCoverH, PierHDivide As Double
                BaseCoverH = SetDivide.BaseCoverH
                PierHDivide = SetDivide.PierHDivide
                Dim PierTopY As Double = Math.Max(.PierTopRightY, .PierTopLeftY)
                Dim PierH As Double
                PierH = PierTopY - (Me.MinGroundY - BaseCoverH)
                ' Int rounds toward negative infinity, so this floors to the step at or below
                ' the raw height.
                PierH = PierHDivide * Int(PierH / PierHDivide)
                If (Me.MinGroundY - (PierTopY - PierH)) < BaseCoverH Then
                    PierH = PierH + PierHDivide
                End If
                Me.Site.PierHeight = PierH
            End If
        End With
    End Sub
    ''' <summary>
    ''' Sets the two top lines exactly |Pad.TopDH| apart while keeping the higher side higher.
    ''' It only ever lowers one line, moving both of its end points. It does nothing unless both
    ''' lines exist and the required difference is at least 0.001.
    ''' </summary>
    Private Sub GetLineMaxDiffHeight(ByRef P1 As Line, ByRef P2 As Line)
        Dim DiffHeight As Double
        With Me
            DiffHeight = Math.Abs(.Pad.TopDH)
            If P1 Is Nothing Or P2 Is Nothing Or DiffHeight < 0.001 Then Exit Sub
            Dim P As Pline
            Dim Y1, Y2, LsY1, LsY2, NewDH As Double
            If Not P1 Is Nothing Then
                P = P1.ToPline
                Y1 = P.GetMidYFromX(0)
            End If
            If Not P2 Is Nothing Then
                P = P2.ToPline
                Y2 = P.GetMidYFromX(0)
            End If
            LsY1 = Y1 : LsY2 = Y2
            NewDH = Y2 - Y1

            ' Example with a required difference of 0.10: left 100.00 and right 99.95 leave a
            ' gap of 0.05, which is too small, so the right level becomes 99.90. With the
            ' right at 99.80 the gap of 0.20 is too big, so the left level becomes 99.90.
            ' Equal levels take the right-higher branch and lower the left line.
            If NewDH < 0 Then
                '左侧高
                If Math.Abs(NewDH) < DiffHeight Then
                    LsY2 = LsY1 - DiffHeight
                Else
                    LsY1 = LsY2 + DiffHeight
                End If
            Else
                '右侧高
                If Math.Abs(NewDH) < DiffHeight Then
                    LsY1 = LsY2 - DiffHeight
                Else
                    LsY2 = LsY1 + DiffHeight
                End If
            End If
            ' Both end points shift by the same amount, so each line keeps its slope.
            If Not P1 Is Nothing Then
                P1.Pt1(1) = P1.Pt1(1) + LsY1 - Y1
                P1.Pt2(1) = P1.Pt2(1) + LsY1 - Y1
            End If
            If Not P2 Is Nothing Then
                P2.Pt1(1) = P2.Pt1(1) + LsY2 - Y2
                P2.Pt2(1) = P2.Pt2(1) + LsY2 - Y2
            End If
        End With
    End Sub

    ''' <summary>
    ''' Records the measured right-minus-left difference in Pad.TopDH, or zero when one line is
    ''' missing. The higher line then takes the end levels of the lower one, so both sides sit
    ''' at the lower level. Only Y values are copied; each line keeps its own X extent.
    ''' </summary>
    Private Sub GetLineHeight_ByAlterationMS(ByRef P1 As Line, ByRef P2 As Line)
        Dim P As Pline
        Dim Y1, Y2 As Double
        With Me
            If Not P1 Is Nothing Then
                P = P1.ToPline
                Y1 = P.GetMidYFromX(0)
            End If
            If Not P2 Is Nothing Then
                P = P2.ToPline
                Y2 = P.GetMidYFromX(0)
            End If
            .Pad.TopDH = Y2 - Y1
            If P1 Is Nothing Or P2 Is Nothing Then .Pad.TopDH = 0
            If (Not P1 Is Nothing) And (Not P2 Is Nothing) Then
                If .Pad.TopDH < 0 Then
                    '  左侧高
                    P1.Pt1(1) = P2.Pt1(1)
                    P1.Pt2(1) = P2.Pt2(1)
                Else
                    '  右侧高
                    P2.Pt1(1) = P1.Pt1(1)
                    P2.Pt2(1) = P1.Pt2(1)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Records the right-minus-left difference in Pad.TopDH. When it is smaller than the pad
    ''' minimum height, the difference is reset to zero and GetLineMaxDiffHeight stops at its
    ''' 0.001 check. In both cases the lines keep their built levels.
    ''' </summary>
    Private Sub GetLineHeight_ByRail(ByRef P1 As Line, ByRef P2 As Line)
        Dim P As Pline
        Dim Y1, Y2 As Double
        With Me
            If Not P1 Is Nothing Then
                P = P1.ToPline
                Y1 = P.GetMidYFromX(0)
            End If
            If Not P2 Is Nothing Then
                P = P2.ToPline
                Y2 = P.GetMidYFromX(0)
            End If
            .Pad.TopDH = Y2 - Y1
            If P1 Is Nothing Or P2 Is Nothing Then .Pad.TopDH = 0
            Dim DH As Double = .Pad.PadMinHeight
            If Math.Abs(.Pad.TopDH) < .Pad.PadMinHeight Then
                .Pad.TopDH = 0
                Call GetLineMaxDiffHeight(P1, P2)
            End If
        End With
    End Sub
    ''' <summary>
    ''' 求桥墩顶部高程
    ''' </summary>
    Private Function GetHeightY(ByVal DesignLine As Pline, ByVal PadData As PadData) As Double
        ' The pad height is the space between the bearing bottom and the pier top line at the
        ' pad's transverse position Zi. A support top of 102.50, support height 0.20 and line
        ' level 102.00 give a pad height of 0.30, rounded to three decimals.
        With Me
            Dim X As Double = PadData.Zi
            Dim HeightY As Double = DesignLine.GetMidYFromX(X)
            Dim newPadHeight As Double = PadData.SupportTopY - HeightY - PadData.SupportHeight
            Return FormatNumber(newPadHeight, 3)
        End With
    End Function

    ''' <summary>
    ''' 获取顶面连线，当桥墩或桥台为刚构墩时为梁体底面连线
    ''' </summary>
    Private Sub GetTopDesignLine(ByRef Ps As List(Of PadData), ByVal MileX As Double, ByVal vSec As RouteVatical, ByVal Cross As DataCross, ByVal Data As SpanData, ByRef DesignLine As Pline, ByRef P As Line)
        ' Fills each pad's support data and top level, then builds a line through the bearing
        ' bottoms against transverse position Zi, sorted by Zi. GetOutLine turns it into the
        ' pier top line P, using the pad minimum height and PierTopi as the slope. MileX here
        ' is the signed support offset from the pier center and is stored as each pad's Xi.
        ' Pads are written back so the caller's list holds the computed levels.
        Dim I As Integer
        Dim SuppoData As New SystemData.Support
        With Me
            DesignLine = New Pline
            For I = 0 To Ps.Count - 1
                Dim PadData As New PadData
                PadData = Ps(I)
                PadData.Xi = MileX
                PadData.GetSupportData(SuppoData)
                .GetSupportTopY(vSec, Cross, Data, PadData)
                Ps(I) = PadData
                Dim Pt1 As New Point
                Pt1.Pt(0) = PadData.Zi
                Pt1.Pt(1) = PadData.SupportTopY - PadData.SupportHeight
                DesignLine.Pts.Add(Pt1)
            Next
            DesignLine.OrderPtsMinToMaxX()
            P = GetOutLine(DesignLine, Me.Pad.PadMinHeight, Me.PierTopi)
        End With
    End Sub

    ''' <summary>
    ''' 获取桥墩顶面的设计高程
    ''' </summary>
    Private Sub GetSupportTopY(ByVal vSec As RouteVatical, ByVal Cross As DataCross, ByVal Data As SpanData, ByRef PadData As PadData)
        ' The bearing top level is built from four terms: the rail profile at the bearing's
        ' skewed mileage, plus the cross-section offset at the pier center, minus the beam
        ' depth on the pad's side, plus the beam-bottom cross slope times the transverse
        ' offset.
        Dim Angle, CrossH, HeightY, BotmDY, RotationBottom As Double
        Angle = Site.Rotation
        Dim MidData As CrossData = Cross.GetMidData(Me.CenterX)

        Dim SupportX, SupportZ As Double
        ' Math.Tan takes Site.Rotation in radians, and a transverse offset moves the mileage
        ' along the skew. For example, center 1000, Xi -0.6, Zi 2 and a rotation of 0.1 give
        ' about 999.60.
        SupportX = Me.CenterX + PadData.Xi + PadData.Zi * Math.Tan(Angle)
        SupportZ = PadData.Zi + Me.Site.SiteElevation
        HeightY = vSec.GetH(SupportX)
        CrossH = HeightY + Cross.GetCenterAltitudeDY(MidData, Me.Site.SiteElevation)

        ' Pads with Xi below 0.001, which covers the negative left offsets and zero, take the
        ' left span's depth. All others take the right span's depth.
        If PadData.Xi < 0.001 Then
            BotmDY = Data.PierCenterLeftBeamHeight + Data.PierCenterLeftTrackToTop + Data.PierCenterLeftBeamWedgeHeight
        Else
            BotmDY = Data.PierCenterRightBeamHeight + Data.PierCenterRightTrackToTop + Data.PierCenterRightBeamWedgeHeight
        End If
        ' The beam-bottom slope comes from the left or right half of the cross-section,
        ' depending on which side of LeftAutitudeZi the site center Z lies.
        If Site.CenterZ < MidData.LeftAutitudeZi Then
            RotationBottom = MidData.LeftBottomi
        Else
            RotationBottom = MidData.RightBottomi
        End If
        ' For example, CrossH 105.00, depth 3.40, Zi 2 and slope -0.02 give a bearing top of
        ' 101.56.
        PadData.SupportTopY = CrossH - BotmDY + PadData.Zi * RotationBottom
        PadData.SupportTopY = FormatNumber(PadData.SupportTopY, 3)
    End Sub

    ''' <summary>
    ''' 立面出图时获取外轮廓线
    ''' </summary>
    ''' <param name="PadHeight">垫石高度</param>
    ''' <param name="Slope">坡度值</param>
    Private Function GetOutLine(ByVal DesignLine As Pline, ByVal PadHeight As Double, ByVal Slope As Double) As Line
        ' Builds the pier top line below the bearing-bottom line. In separately adjusted mode
        ' it is level, at the lower end point minus the larger of 0.1 and the pad height, and
        ' spans the line's X range. Otherwise it starts below the first point by the pad
        ' height and rises by Slope per unit of X. On Error Resume Next skips any failing step
        ' and returns the line as far as it was filled.
        On Error Resume Next
        Dim OutLine As New Line
        Dim MinY As Double = Math.Min(DesignLine.Pt1(1), DesignLine.Pt2(1))
        If Me.Pad.PadHeightType = PadHeightTypeID.分别调整 Then
            OutLine.Pt1(0) = Math.Min(DesignLine.Pt1(0), DesignLine.Pt2(0))
            OutLine.Pt1(1) = Math.Min(DesignLine.Pt1(1), DesignLine.Pt2(1)) - Math.Max(0.1, PadHeight)
            OutLine.Pt2(0) = Math.Max(DesignLine.Pt1(0), DesignLine.Pt2(0))
            OutLine.Pt2(1) = OutLine.Pt1(1)
        Else
            OutLine.Pt1(0) = DesignLine.Pt1(0)
            OutLine.Pt1(1) = DesignLine.Pt1(1) - PadHeight
            OutLine.Pt2(0) = DesignLine.Pt2(0)
            OutLine.Pt2(1) = OutLine.Pt1(1) + (DesignLine.Pt2(0) - DesignLine.Pt1(0)) * Slope
            ' Both ends then shift so the smaller of the two end gaps equals the pad height.
            ' For example, points (-2, 100.00) and (2, 100.10) with pad height 0.2 and slope 0
            ' give ends at 99.80 and gaps of 0.20 and 0.30, so both ends stay at 99.80.
            Dim HD As Double = Math.Min(DesignLine.Pt1(1) - OutLine.Pt1(1), DesignLine.Pt2(1) - OutLine.Pt2(1)) - PadHeight
            OutLine.Pt1(1) = OutLine.Pt1(1) - HD
            OutLine.Pt2(1) = OutLine.Pt2(1) - HD
        End If
        Return OutLine
    End Function
    ''' <summary>
    ''' 获取桥墩左侧支座序号
    ''' </summary>
    Public Shared Sub GetLeftPadIndex(ByRef Ps As List(Of PadData))
        '判断左右支座，添加序号
        For I = 0 To Ps.Count - 2
            ' Exchange sort by ascending Zi; the labels then follow that order. Zi values 1.5,
            ' -1.5 and 0 become A1 at -1.5, A2 at 0 and A3 at 1.5. The method is Shared and
            ' works on any list; the caller checks for a missing or empty list first.
            For J = I + 1 To Ps.Count - 1
                If Ps(J).Zi < Ps(I).Zi Then
                    Dim Pt As PadData = Ps(J)
                    Ps(J) = Ps(I)
                    Ps(I) = Pt
                End If
            Next
        Next
        For I = 0 To Ps.Count - 1
            Dim Data As PadData = Ps(I)
            Data.Index = "A" & CStr(I + 1) & "左"
            Ps(I) = Data
        Next
    End Sub
    ''' <summary>
    ''' 获取桥墩右侧支座序号
    ''' </summary>
    Public Shared Sub GetRightPadIndex(ByRef Ps As List(Of PadData))
        ' Same ascending Zi sort as the left group, with labels built from B and the sorted
        ' position. It returns at once on a missing or empty list.
        If Ps Is Nothing Then Exit Sub
        If Ps.Count = 0 Then Exit Sub
        Dim I, J As Integer
        For I = 0 To Ps.Count - 2
            For J = I + 1 To Ps.Count - 1
                If Ps(J).Zi < Ps(I).Zi Then
                    Dim Pt As PadData = Ps(J)
                    Ps(J) = Ps(I)
                    Ps(I) = Pt
                End If
            Next
        Next
        For I = 0 To Ps.Count - 1
            Dim Data As PadData = Ps(I)
            Data.Index = "B" & CStr(I + 1) & "右"
            Ps(I) = Data
        Next
    End Sub
    ''' <summary>
    ''' 获取顶部分布情况的包容盒
    ''' </summary>
    Public Sub GetTopBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        ' Merges the top beam's outline box with the pier or abutment top box. GetSolid must
        ' have run first, since TopBeamSolid is read directly. When the top beam has no
        ' sections, both boxes start as three zeros. Only the upper Z bound is merged.
        With Me
            Dim TopSidePline As List(Of Pline) = Nothing
            Dim DivLines As List(Of Line) = Nothing
            If .TopBeamSolid.Size.SecCount > 0 AndAlso .TopBeamSolid.Solids IsNot Nothing Then
                Call .TopBeamSolid.GetTopPline(TopSidePline, DivLines, MinPt, MaxPt)
            Else
                ReDim MinPt(2)
                ReDim MaxPt(2)
            End If
            Dim PMin(2), PMax(2) As Double
            ReDim PMin(2)
            ReDim PMax(2)
            ' Not applies to the whole comparison here. With neither solid present, PMin and
            ' PMax stay at zero, so the box is widened to include zero.
            If Not .PierSupportType = PierSupportIndex.桥台 And Not .PierSolid Is Nothing Then
                .PierSolid.GetPierTopBoundBox(PMin, PMax)
            ElseIf Not .AbutmentSolid Is Nothing Then
                .AbutmentSolid.GetPierTopBoundBox(PMin, PMax)
            End If

            MinPt(0) = Math.Min(MinPt(0), PMin(0))
            MaxPt(0) = Math.Max(MaxPt(0), PMax(0))
            MinPt(1) = Math.Min(MinPt(1), PMin(1))
            MaxPt(1) = Math.Max(MaxPt(1), PMax(1))
            MaxPt(2) = Math.Max(MaxPt(2), PMax(2))

        End With
    End Sub

End Class
