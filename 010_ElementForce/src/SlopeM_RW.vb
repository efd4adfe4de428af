Imports BeamData
Imports Entity

Partial Public Class SlopeM_RW

    ''' <summary>
    ''' Keeps the section, the staged tendon list and the other two arguments for later calls;
    ''' GetMpb reads mStageBinds for every section checked.
    ''' </summary>
    Sub New(ByVal vSec As vSection, ByVal StageBinds As List(Of PreBind), HoopBar As HoopBar, vPre As vPreStress)
        mSection = vSec
        mStageBinds = StageBinds
        mHoopBar = HoopBar
        mvPre = vPre
    End Sub

    Friend mSection As vSection
    Friend mStageBinds As List(Of PreBind)
    Private mHoopBar As HoopBar
    Private mvPre As vPreStress

    ''' <summary>
    ''' X and H0 are handed to the compression-depth routines and read right after, for the slope
    ''' ratio and the crack line, so they hold the values of the last call.
    ''' </summary>
    Public X As Double, H0 As Double

    ''' <summary>
    ''' AtLow and AtTop fit the GetSite delegate. They decide whether a y value lies below or above
    ''' the concrete centre, so only steel on the tension side is counted.
    ''' </summary>
    Public Shared Function AtLow(ByVal Ys As Double, ByVal Ym As Double) As Boolean
        Return Ys < Ym
    End Function

    Public Shared Function AtTop(ByVal Ys As Double, ByVal Ym As Double) As Boolean
        Return Ys > Ym
    End Function

    Public SecLine As Line
    ''' <summary>
    ''' Index 0 gets the section x and index 1 gets the y of the concrete compression resultant.
    ''' Every lever arm in GetMxb, GetMsb and GetMpb is measured from this point.
    ''' </summary>
    Public ConcreteCenter(2) As Double

    Delegate Function GetSite(ByVal Ys As Double, ByVal Ym As Double) As Boolean

    Private mSite As GetSite

    Friend mSec As EleSec

    Public ReadOnly Property RailWay As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' This reads mSec, so GetSlopeM must set mSec before any strength routine uses fcd.
    ''' </summary>
    Public ReadOnly Property fcd As Double
        Get
            Return mSec.MainMat.fck_fc
        End Get
    End Property

    ''' <summary>
    ''' This is the default property, so fsd(mat) in GetMxb lands here; a Nothing material gives 0
    ''' and its bars add no moment.
    ''' </summary>
    Default Public ReadOnly Property fsd(ByVal Mat As SystemData.Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fs
        End Get
    End Property

    Public ReadOnly Property fsd_(ByVal Mat As SystemData.Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fs_
        End Get
    End Property

    Public ReadOnly Property fpd_(ByVal Mat As SystemData.Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fpd_fp_
        End Get
    End Property

    ''' <summary>
    ''' The design tendon strength is 0.9 times fpk, for example 0.9 × 1860 = 1674.
    ''' </summary>
    Public ReadOnly Property fpd(ByVal Mat As SystemData.Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return 0.9 * Mat.fpk
        End Get
    End Property

    Private mSlopeBars As List(Of SlopeData)

    Public Function GetSlopeM(ByVal Sec As EleSec, ByVal Md As Double, ByVal Vd As Double) As Double

        ' mSec is shared state read by fcd and the helper routines, so it has to be assigned
        ' before either branch runs.
        mSec = Sec

        Dim SecX As Double = Sec.SecX0
        Dim SecBinds As List(Of SecBind) = Sec.SecBind

        Dim SlopeM As Double

        ' Any Md that is not positive, zero included, takes the negative branch. The result is
        ' then forced to -|M|, so the sign follows the bending direction whatever sign the parts
        ' add up to.
        If Md > 0 Then
            SlopeM = GetMUAtX2(SecBinds, Sec.SecBar, SecX, Md, Vd)
            SlopeM = Math.Abs(SlopeM)
        Else
            SlopeM = GetMDAtX2(SecBinds, Sec.SecBar, SecX, Md, Vd)
            SlopeM = -Math.Abs(SlopeM)
        End If

        Return SlopeM

    End Function

    'X 為距面外緣的距離
    Private Function GetMUAtX2(ByVal SecBinds As List(Of SecBind), ByVal Bar As List(Of SecXBar),
                               ByVal SecX As Double, ByVal Md As Double, ByVal Vd As Double) As Double

        'Cal Section Strain Slope Line
        Dim SecSite As CompressSite = CompressSite.AtLow

        Dim SlopeSecSite As SlopeSecSite = StrengthQ_HW.GetSlopeSecSite(SecSite, mSection.Size, SecX)

        Dim SecStrengthM As New SecMaxM_RW(mSec)
        SecStrengthM.GetLowCompressX_H0(SecBinds, Bar, X, H0)

        ' This is the crack slope ratio |Md/(Vd·H0)|, capped at 3. For example Md=600, Vd=100,
        ' H0=1.5 gives 4, which is cut to 3, so SlopeH = 4.5. With Vd=0 the ratio is infinite and
        ' the cap makes it 3.
        Dim SlopeSlope As Double = Math.Abs(Md / (Vd * H0))

        If SlopeSlope > 3 Then SlopeSlope = 3

        Dim SlopeH As Double = Math.Abs(SlopeSlope * H0)

        ' SecLine is stored on the instance before the early exit, so it stays set even when the
        ' function returns 0.
        SecLine = StrengthQ_HW.GetSecSlopeLine(mSection, SlopeSecSite, SecSite, SecX, X, SlopeH)

        ' When |H0| matches the beam height within 0.0001, no moment is summed and 0 comes back.
        If Math.Abs(Math.Abs(H0) - mSec.BeamH) < 0.0001 Then GoTo Out

        ' y is 0 at the top face and -BeamH at the bottom, as in GetSecLine. With compression at
        ' the bottom, -(BeamH - X) is the upper edge of a compressed zone of depth X.
        Dim Y3 As Double = -(mSec.BeamH - X)
        Dim Cc As Double, C_ As Double
        SecStrengthM.GetTrapzoidForce(mSec, fcd, Y3, Cc, C_)

        ConcreteCenter(0) = SecX
        ' The resultant's height is its first moment divided by its force, |C_/Cc|. It is made
        ' negative to lie inside the section.
        ConcreteCenter(1) = -Math.Abs(C_ / Cc)
        ' With compression below the centre, only steel above it is in tension and counted.
        mSite = AddressOf AtTop

        Dim MUAtX2 As Double
        Dim Mxb As Double = GetMxb(Bar, SecLine, ConcreteCenter, mSite)
        Dim Msb As Double = GetMsb(mSlopeBars, SecLine, ConcreteCenter, mSite)
        Dim Mpb As Double = GetMpb(SecX, SecLine, ConcreteCenter, mSite)
        ' The resisting moment is the sum of the main-bar, sloped-bar and tendon parts, all taken
        ' about the same concrete centre.
        MUAtX2 = Mxb + Msb + Mpb

        Return MUAtX2

Out:
        Return 0

    End Function

    'X 為距面外緣的距離
    Private Function GetMDAtX2(ByVal SecBinds As List(Of SecBind), ByVal Bar As List(Of SecXBar),
                               ByVal SecX As Double, ByVal Md As Double, ByVal Vd As Double) As Double


        'Cal Section Strain Slope Line
        Dim SecSite As CompressSite = CompressSite.AtTop

        Dim SlopeSecSite As SlopeSecSite = StrengthQ_HW.GetSlopeSecSite(SecSite, mSection.Size, SecX)

        Dim SecStrengthM As New SecMinM_RW(mSec)
        SecStrengthM._EpsSec = mSec
        SecStrengthM.GetTopCompressX_H0(SecBinds, Bar, X, H0)

        Dim SlopeSlope As Double = Math.Abs(Md / (Vd * H0))

        If SlopeSlope > 3 Then SlopeSlope = 3

        Dim SlopeH As Double = Math.Abs(SlopeSlope * H0)
        SecLine = StrengthQ_HW.GetSecSlopeLine(mSection, SlopeSecSite, SecSite, SecX, X, SlopeH)

        If Math.Abs(Math.Abs(H0) - mSec.BeamH) < 0.0001 Then GoTo Out

        ' With compression at the top, -|X| is the lower edge of the compressed zone.
        Dim Y3 As Double = -Math.Abs(X)

        Dim Cc As Double, C_ As Double
        SecStrengthM.GetTrapzoidForce(mSec, fcd, Y3, Cc, C_)

        ConcreteCenter(0) = SecX
        ConcreteCenter(1) = -Math.Abs(C_ / Cc)
        ' This mirrors the positive case, so only steel below the concrete centre is counted.
        mSite = AddressOf AtLow

        Dim MDAtX2 As Double
        Dim Mxb As Double = GetMxb(Bar, SecLine, ConcreteCenter, mSite)
        Dim Msb As Double = GetMsb(mSlopeBars, SecLine, ConcreteCenter, mSite)
        Dim Mpb As Double = GetMpb(SecX, SecLine, ConcreteCenter, mSite)
        MDAtX2 = Mxb + Msb + Mpb

        Return MDAtX2

Out:
        Return 0

    End Function

    Public Overridable Function GetMxb(Bar As List(Of SecXBar), SecLine As Entity.Line,
                                       CenterPt() As Double, ByVal Site As GetSite) As Double

        Dim Total As Double = 0

        If Bar Is Nothing OrElse Bar.Count = 0 Then Return 0

        Dim Yi As Double
        Dim Fs As Double
        If Bar Is Nothing Then GoTo SKIP

        For i As Integer = 0 To Bar.Count - 1 Step 1
            Yi = Bar(i).Yi
            ' Bars on the compression side of the centre are skipped.
            If Not Site.Invoke(Yi, CenterPt(1)) Then Continue For
            Fs = fsd(Bar(i).Mat)
            ' The bar area is πd²/4 with π taken as 3.1416. For d=25 that is 490.875; four bars at
            ' fs=300 give 4·490.875·300/1000 = 589.05.
            Dim Area As Double = (Math.Pow(Bar(i).Diameter, 2) * 3.1416) / 4
            Dim Ci As Double = Bar(i).Num * Area * Fs / 1000

            ' The lever arm is the vertical distance from the bar to the resultant, so a bar at
            ' -1.2 with the centre at -0.4 has an arm of 0.8.
            Dim Mxb As Double = Ci * Math.Abs(Yi - CenterPt(1))
            Total += Mxb
        Next
SKIP:

        Return Total

    End Function

    Public Overridable Function GetMsb(ByVal SlopeBar As List(Of SlopeData), ByVal SecLine As Entity.Line,
                                       ByVal CenterPt() As Double, ByVal Site As GetSite) As Double

        If SlopeBar Is Nothing OrElse SlopeBar.Count = 0 Then Return 0

        ' The crack line is offset 0.001 to each side. Each sloped bar then crosses the two offset
        ' lines at two nearby points, which give the bar's local direction at the crack.
        Dim SLine As Line = Entity.OffSet.OffsetAtLeft(SecLine, 0.001)
        Dim LLine As Line = Entity.OffSet.OffsetAtRight(SecLine, 0.001)

        Dim Total As Double = 0.0#
        Dim Area As Double = 0.0#

        ' The trim bounds are a vertical at the crack start x rising to y=100, and a vertical
        ' from (the crack end x, -100) to the crack end.
        Dim MainLine As Line = New Line()
        MainLine.Pt1 = CType(SecLine.Pt1.Clone(), Double())
        MainLine.Pt2(0) = MainLine.Pt1(0)
        MainLine.Pt2(1) = 100.0#

        Dim SecondLine As Line = New Line()
        SecondLine.Pt2 = CType(SecLine.Pt2.Clone(), Double())
        SecondLine.Pt1(0) = SecondLine.Pt2(0)
        SecondLine.Pt1(1) = -100.0#

        For i As Integer = 0 To SlopeBar.Count - 1 Step 1
            Dim SlopeData As SlopeData = SlopeBar(i)
            Dim SlopePline As Pline

            SlopePline = Entity.GetTrim.Trim(SlopeData.PLine, MainLine, SecondLine)

            Dim LeftPt As Double() = Cross.GetIntersection(SlopePline, SLine)
            Dim RightPt As Double() = Cross.GetIntersection(SlopePline, LLine)

            If LeftPt Is Nothing Or RightPt Is Nothing Then Continue For
            ' A sloped bar counts only if both crossing points lie on the tension side. A bar
            ' missing either offset line is skipped.
            If Not (Site.Invoke(LeftPt(1), CenterPt(1)) And Site.Invoke(RightPt(1), CenterPt(1))) Then Continue For

            Dim HoopLine As Line = New Line()
            HoopLine.Pt1 = CType(LeftPt.Clone(), Double())
            HoopLine.Pt2 = CType(RightPt.Clone(), Double())
            ' The two crossing points are extended 100 each way into a line for the perpendicular
            ' distance.
            HoopLine = HoopLine.Extend(100, 100)

            Dim vArea As Double = (Math.Pow(SlopeData.Diameter, 2) * 3.1416) / 4
            ' The force uses the bar material's own fsd and the bar Count, scaled by 1/1000 as in
            ' GetMxb.
            Dim Ci As Double = SlopeData.Mat.fsd * vArea * SlopeBar(i).Count / 1000

            ' The lever arm is the perpendicular distance from the concrete centre to the bar's
            ' direction, not a vertical distance.
            Dim Perpendic As Double = Maths.Geometry.AbsolutDistanece(CenterPt, HoopLine.Pt1, HoopLine.Pt2)
            Dim Mxb As Double = Ci * Perpendic

            Total += Mxb
        Next

        Return Total

    End Function

    Public Overridable Function GetMpb(ByVal SecX As Double, ByVal SecLine As Entity.Line, ByVal CenterPt() As Double, ByVal Site As GetSite) As Double

        ' C=0 keeps only tendons whose x span strictly contains SecX.
        Dim RangeBind As List(Of PreBind) = GetRangeBind(mStageBinds, SecX, 0)
        If RangeBind Is Nothing OrElse RangeBind.Count = 0 Then Return 0

        ' The offset here is 0.005, wider than the 0.001 used for sloped bars.
        Dim SLine As Line = Entity.OffSet.OffsetAtLeft(SecLine, 0.005)
        Dim LLine As Line = Entity.OffSet.OffsetAtRight(SecLine, 0.005)


        Dim Total As Double = 0.0#
        For i As Integer = 0 To RangeBind.Count - 1 Step 1

            Dim LeftPt As Double() = Cross.GetIntersection(RangeBind(i).vPline, SLine)
            Dim RightPt As Double() = Cross.GetIntersection(RangeBind(i).vPline, LLine)


            If LeftPt Is Nothing Or RightPt Is Nothing Then Continue For
            If Not (Site.Invoke(LeftPt(1), CenterPt(1)) And Site.Invoke(RightPt(1), CenterPt(1))) Then Continue For

            Dim HoopLine As Line = New Line
            HoopLine.Pt1 = CType(LeftPt.Clone(), Double())
            HoopLine.Pt2 = CType(RightPt.Clone(), Double())
            HoopLine = HoopLine.Extend(100, 100)

            Dim Perpendic As Double = Maths.Geometry.AbsolutDistanece(CenterPt, HoopLine.Pt1, HoopLine.Pt2)

            ' The tendon force is fpd_fp·Area·Count/1000, read straight from the tendon material
            ' rather than from the fpd properties.
            Dim Ci As Double = RangeBind(i).Mat.fpd_fp * RangeBind(i).Mat.Area * RangeBind(i).Count / 1000

            Dim Mxb As Double = Ci * Perpendic

            Total += Mxb

        Next

        Return Total

    End Function

    Public Shared Function GetRangeBind(Binds As List(Of PreBind), SecX As Double, C As Double) As List(Of PreBind)

        Dim SbSP As Double, SbEP As Double

        Dim RangeBinds As New List(Of PreBind)
        Dim C2Left As Double = SecX - C / 2
        Dim C2Right As Double = SecX + C / 2

        For i As Integer = 0 To Binds.Count - 1 Step 1
            SbSP = Binds(i).vPline.Pt1(0)
            SbEP = Binds(i).vPline.Pt2(0)
            ' A tendon is kept when its span overlaps the open interval (SecX−C/2, SecX+C/2). With
            ' SecX=5 and C=0, a tendon from 2 to 8 is kept, but one ending exactly at 5 is not.
            If SbSP < C2Right And SbEP > C2Left Then RangeBinds.Add(Binds(i))
        Next
        Return RangeBinds

    End Function

    ''' <summary>
    ''' This builds a crack of width C centred on SecX. For Vd&gt;0 with SecX=10, C=2 and BeamH=1.5
    ''' it runs from (9,-1.5) up to (11,0). Vd≤0 gives the line falling the other way.
    ''' </summary>
    Public Shared Function GetSecLine(ByVal Vd As Double, ByVal BeamH As Double, ByVal SecX As Double, ByVal C As Double) As Entity.Line

        Dim SecLine As New Entity.Line

        If Vd > 0 Then
            SecLine.Pt1(0) = SecX - C / 2
            SecLine.Pt1(1) = -BeamH
            SecLine.Pt2(0) = SecX + C / 2
            SecLine.Pt2(1) = 0
        Else
            SecLine.Pt1(0) = SecX - C / 2
            SecLine.Pt1(1) = 0
            SecLine.Pt2(0) = SecX + C / 2
            SecLine.Pt2(1) = -BeamH
        End If

        Return SecLine

    End Function

End Class
