Imports Entity
Imports Shape
Imports Bar
Imports Block
Imports Curve = Shape.Curve
Imports System.Math
Public Class HookLowDeck
    Friend OutLine As BeamData.OutLine
    Friend InLine As BeamData.InLine
    Friend X0 As Double
    Friend BoxNum As Integer
    Friend XSpace As XSpaceLowDeckLow
    Friend Bars As Bar.Bars
    Friend MySys As SystemData.Datas
    Friend mDimXi() As Double
    ''' <summary>
    ''' Holds one BarGroup per box cell. GetHook fills it and AddDXF reads it. An entry is Nothing
    ''' when no hook positions were found for that box.
    ''' </summary>
    Public HookLines() As BarGroup
    Private mMsgSTR As String

    ''' <summary>
    ''' Must run before any other member is used, because every method reads the fields set here.
    ''' </summary>
    Public Sub New(ByVal Donut As XSpaceLowDeckLow, ByVal DimXi() As Double)
        XSpace = Donut
        mDimXi = DimXi
        Bars = Donut.BasePt.Bars
        OutLine = Donut.BasePt.OutLine
        InLine = Donut.BasePt.InLine
        BoxNum = Donut.BasePt.InLine.BoxNum
        X0 = Donut.BasePt.X0
        MySys = Donut.BasePt.Edge.Datas.MySys
    End Sub

    Public Property MsgSTR As String
        Get
            Return mMsgSTR
        End Get
        Set(ByVal value As String)
            mMsgSTR = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new DataHook from the edge data, the low hook bar list and X0 on every access.
    ''' Repeated reads inside loops therefore rebuild it each time.
    ''' </summary>
    Public Overridable ReadOnly Property HookBar As DataHook
        Get
            Return DataHook.GetSectionBarI(XSpace.BasePt.Edge.Datas, XSpace.BasePt.Bars.HooKBar.LowHookBar, X0)
        End Get
    End Property
    ''' <summary>
    ''' Starts as Nothing and grows through AddArray. It stays Nothing when InBoxSpace has no
    ''' entries.
    ''' </summary>
    Public Overridable Function GetInboxPt() As List(Of Entity.Point)
        Dim InboxPt As List(Of Entity.Point) = Nothing
        For I = 0 To XSpace.InBoxSpace.Count - 1
            InboxPt = Entity.Point.AddArray(InboxPt, XSpace.InBoxSpace(I).DrawingCenter)
        Next

        Return InboxPt
    End Function

    ''' <summary>
    ''' Reads SpaceY from the first LowHookBar entry directly. Other members use HookBar.SpaceY
    ''' instead.
    ''' </summary>
    Public Overridable ReadOnly Property HookSpace As Double
        Get
            Return Bars.HooKBar.LowHookBar(0).SpaceY
        End Get
    End Property
    ''' <summary>
    ''' Default property, so the class can be indexed as Me(BoxId). The local HookSpace shadows the
    ''' property of the same name. For example, with SideDX 0.3, MidDX 0.4 and SpaceY 0.5, the wider
    ''' width 0.4 is below 0.5, so the result is Nothing. GetHookGroup then falls back to a height
    ''' taken from LowSec.H.
    ''' </summary>
    Default Public Overridable ReadOnly Property TopHookLine(ByVal BoxId As Integer) As Pline
        Get
            Dim HookSpace As Double = 0
            If HookBar IsNot Nothing Then
                HookSpace = HookBar.SpaceY
            End If
            If Math.Max(InLine.LowSec.SideDX, _
                        InLine.LowSec.MidDX) < HookSpace Then
                Return Nothing
            Else
                Return OffSet.OffsetAtRight(InLine.BoxLowPLine(BoxId), HookBar.StartHeadToSide)
            End If
        End Get

    End Property

    ''' <summary>
    ''' BoxId is not used. Every box gets the outer bottom line offset inward by StartHeadToSide.
    ''' </summary>
    Public Overridable ReadOnly Property LowHookLine(ByVal BoxId As Integer) As Pline
        Get
            Dim pL As Pline = OffSet.OffsetAtLeft(OutLine.BottomLine, HookBar.StartHeadToSide)
            Return pL
        End Get
     
    End Property

    ''' <summary>
    ''' Must run before AddDXF, which exits when HookLines is still Nothing.
    ''' </summary>
    Public Overridable Sub GetHook(ByVal ScaleK As Double)
        If (SoftInstall.InstallBars(132) = False) Then Exit Sub
        If XSpace.BasePt.Bars.HooKBar.LowHookBar Is Nothing Then Exit Sub

       
        ReDim HookLines(BoxNum - 1)
        Dim InboxPt As List(Of Entity.Point) = GetInboxPt()
        Dim L1 As Double, Hooky As Double, PL As Pline

        For I = 0 To BoxNum - 1
            PL = InLine.BoxLowPLine(I)
            ' Keeps half a spacing clear at each end of the box's lower line. For example, with
            ' ends at x 1.0 and 3.0 and SpaceY 0.2, hooks are spread from 1.1 to 2.9.
            Hooky = PL.Pt1(0) + HookBar.SpaceY / 2.0
            L1 = PL.Pt2(0) - HookBar.SpaceY / 2.0
            PL = TopHookLine(I)
            HookLines(I) = GetHookGroup(ScaleK, InboxPt, Hooky, L1, PL, HookBar)
        Next
    End Sub

    Public Overridable Sub AddDXF(ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean, ByVal List As Entity.List)
        If (SoftInstall.InstallBars(136) = False) Then Exit Sub
        If Bars.HooKBar.LowHookBar Is Nothing Then Exit Sub
        If HookLines Is Nothing Then Exit Sub

        ' A vertical line at x = 0, reaching far above and below the section, serves as the cut
        ' between the left and right halves.
        Dim L0 As New Line
        L0.Pt1(0) = 0 : L0.Pt1(1) = -1000
        L0.Pt2(0) = 0 : L0.Pt2(1) = 1000
        For I = 0 To BoxNum - 1
            If HookLines(I) IsNot Nothing Then
                DrawHookGroup(DrawingLeft, DrawingRight, L0, HookLines(I), List)
            End If
        Next
        ' All boxes share one leader annotation, so it is added once after every group has been
        ' drawn.
        GuideInBoxHook(HookLines, List)
    End Sub

    ''' <summary>
    ''' Places bars at the x positions that RemoveSpreadXi derives from the spacing, the in-box
    ''' point x values and the StartX to EndX range. Each bar runs vertically from the bottom line
    ''' up to TopLine at that x.
    ''' </summary>
    Friend Function GetHookGroup(ByVal ScaleK As Double, ByVal InboxPt As List(Of Entity.Point), ByVal StartX As Double, ByVal EndX As Double, ByVal TopLine As Pline, ByVal HookData As Bar.Data) As BarGroup
        If (SoftInstall.InstallBars(140) = False) Then Return Nothing
        If Bars.HooKBar.LowHookBar Is Nothing Then Return Nothing

        Dim LowLine As Pline = LowHookLine(0)
        If InboxPt Is Nothing Then Return Nothing
        Dim InboxX(InboxPt.Count - 1) As Double
        For I = 0 To InboxPt.Count - 1
            InboxX(I) = InboxPt(I).Pt(0)
        Next
        Dim HookXi() As Double = HookSpread.RemoveSpreadXi(HookSpace, InboxX, StartX, EndX)
        Dim Group As BarGroup = Nothing
        If HookXi IsNot Nothing Then
            Dim HookPl(UBound(HookXi)) As Pline
            Dim HookL0(UBound(HookXi)) As Double
            Dim BLine As New BarLine(HookData)
            BLine.ScaleK = ScaleK
            BLine.HookStyle = Bars.BarSet.DrawingHook
            Dim L As New Line
            Dim Cv As Curve
            For I = 0 To UBound(HookXi)
                L.Pt1(0) = HookXi(I) + 0.015
                L.Pt1(1) = LowLine.GetMidYFromX(HookXi(I))
                L.Pt2(0) = HookXi(I) + 0.015
                If TopLine IsNot Nothing Then
                    L.Pt2(1) = TopLine.GetMidYFromX(HookXi(I))
                Else
                    ' Used when TopHookLine returned Nothing. The bar height is the deck thickness
                    ' less StartHeadToSide at both ends. For example, H 0.25 and StartHeadToSide
                    ' 0.03 give 0.19.
                    L.Pt2(1) = L.Pt1(1) + InLine.LowSec.H - HookBar.StartHeadToSide * 2.0
                End If
                Cv = Curve.GetPLinePoint(L.ToPline())
                HookPl(I) = BLine.GetDetail(Cv)
                ' Records the straight vertical length, measured before BLine adds hooks.
                HookL0(I) = Abs(L.Pt2(1) - L.Pt1(1))
            Next
            Group = New BarGroup(HookData, MySys)
            Group.Plines = HookPl.Clone
            Group.L0 = HookL0.Clone
        End If
        Return Group
    End Function
    

    Public Overridable Sub GuideInBoxHook(ByVal HookLines() As BarGroup, ByVal List As Entity.List)
        If (SoftInstall.InstallBars(144) = False) Then Exit Sub
        If Bars.HooKBar.LowHookBar Is Nothing OrElse _
            HookLines Is Nothing OrElse HookLines.Length = 0 Then Exit Sub
        ' Copies every hook polyline of every box into one array, so that a single set of guide
        ' lines can point at all of them. The fixed buffer is cut down to Cnt entries afterwards.
        Dim ReadyPLine(1000) As Pline
        Dim Cnt As Integer = 0
        For I = 0 To UBound(HookLines)
            If HookLines(I) IsNot Nothing AndAlso HookLines(I).Plines IsNot Nothing Then
                For J = 0 To UBound(HookLines(I).Plines)
                    ReadyPLine(Cnt) = HookLines(I).Plines(J).Copy(False)
                    Cnt += 1
                Next
            End If
        Next
        If Cnt = 0 Then Exit Sub
        ReDim Preserve ReadyPLine(Cnt - 1)


        Dim HookData As Bar.Data
        HookData = Bars.HooKBar.LowHookBar(0)
       

        Dim CPt() As Double = ReadyPLine(0).GetMidPoint()
        Dim OCDX As Double, OCDY As Double
        ' Places the leader base left of the bottom line's start point. It moves along the web
        ' slope LeftWEBi by half the deck height, then by a further 3 units along that slope's
        ' direction, scaled to model units by ScaleK.
        OCDX = (OutLine.BottomLine.Pt1(0) - InLine.LowSec.H / 2.0 * OutLine.OutSec.LeftWEBi _
           - 3 * (1 + OutLine.OutSec.LeftWEBi ^ 2) ^ 0.5 / MySys.ScaleK)
        ' Puts the base at the mid-height of the lower deck, measured down from a top at y = 0.
        OCDY = -OutLine.BeamH + InLine.LowSec.H / 2.0


        Dim Dis As Double
        ' With IndexStyle 0 the base also moves left by the label's text length plus 1.5 text
        ' heights along the slope. Otherwise it moves by one text height only. Both are divided by
        ' ScaleK to turn paper size into model size.
        If MySys.SetBar.IndexStyle = 0 Then
            Dis = HookData.GetTextLength(MySys.SetDWG.DimTextH) / MySys.ScaleK _
                + 1.5 * MySys.SetDWG.DimTextH * OutLine.OutSec.LeftWEBi / MySys.ScaleK
        Else
            Dis = MySys.SetDWG.DimTextH * OutLine.OutSec.LeftWEBi / MySys.ScaleK
        End If

        OCDX -= Dis

        Dim L0 As New Line
        L0.Pt1(0) = OCDX : L0.Pt1(1) = OCDY
        ' A horizontal line from the base to x = 1000 along which GetGuides lays the leaders
        ' toward the copied bars.
        L0.Pt2(0) = 1000 : L0.Pt2(1) = OCDY

        Dim GLDim As New GuideLines(MySys.SetBar, Nothing)
        GLDim.BasePt = L0.Pt1.Clone
        GLDim.TextLineSite = TextSite.Left
        GLDim.AddTextLine = True
        GLDim.BarIndex = HookData.Index
        GLDim.ArrowType = MySys.SetBar.GuideArrow
        GLDim.GetGuides(ReadyPLine, L0, MySys.ScaleK)
        GLDim.AddList(List, Nothing, MySys)
    End Sub

    ''' <summary>
    ''' Works on a copy of each polyline, so the stored group stays whole for later calls. When only
    ''' one side is drawn, the part on the other side of CutLine is trimmed away. When both sides or
    ''' neither are drawn, the bar is kept whole.
    ''' </summary>
    Friend Sub DrawHookGroup(ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean, ByVal CutLine As Line, ByVal Group As BarGroup, ByVal List As Entity.List)
        If (SoftInstall.InstallBars(148) = False) OrElse Group Is Nothing Then Exit Sub
        If Group.Plines Is Nothing Then Exit Sub
        If Group IsNot Nothing AndAlso Group.Plines IsNot Nothing Then
            For I = 0 To UBound(Group.Plines)
                Dim PL As Pline = Group.Plines(I).Copy(False)
                If DrawingLeft And Not DrawingRight Then
                    PL = GetTrim.TrimRight(PL, CutLine, False)
                ElseIf Not DrawingLeft And DrawingRight Then
                    PL = GetTrim.TrimLeft(PL, CutLine, False)
                End If
                ' Skips results that trimming removed or reduced to a single point.
                If PL IsNot Nothing AndAlso PL.Pts IsNot Nothing AndAlso PL.Pts.Count > 1 Then
                    List.Add(PL, MySys, "")
                End If
            Next
        End If
    End Sub
End Class
