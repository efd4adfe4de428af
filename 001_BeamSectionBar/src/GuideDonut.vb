Option Strict On

Imports Entity
Imports System.Math
Imports Block
Imports DataIO
Imports Bar

Imports System.Collections.Generic
Imports SystemData

'''<summary>
'''管筋截面——引出文字标注信息
'''</summary>
'''<remarks></remarks>
Public Class GuideDonut
    ''' <summary>
    ''' Builds the leader labels for the reinforcing bars of one beam cross-section and appends them
    ''' to a caller-supplied entity list. The constructor copies outline, bar and project data from
    ''' a BarDonut, and GetGuide then runs a fixed sequence of placement routines. Each routine
    ''' picks a point group, an offset distance, a text side and an arrow direction, and passes them
    ''' to GuideSectionGradeDonut, which drives Block.GuidePoints. TextLineSite and ArrowDirStr are
    ''' shared fields that several routines read without setting, so they inherit whatever an
    ''' earlier routine left and the call order in GetGuide matters.
    ''' </summary>
    Dim BarDonut As BarDonut

    Dim BarLineTopDeck As BarLineTopDeck
    Dim XBar As Bar.Bars '钢筋信息
    ''' <summary>
    ''' Section index passed with the deck's SumL to Method.GetSectionBar and
    ''' Bar.Data.GetSectionBarI to pick which bar data applies to this cross-section.
    ''' </summary>
    Dim sectionBarIndex As Double
    ''' <summary>
    ''' Upper bound for the middle web groups: GuideBottomDeckIndexInfor walks indices 1 to nDonut -
    ''' 1 of both web point arrays.
    ''' </summary>
    Dim nDonut As Integer
    Dim Outline As BeamData.OutLine   '钢筋混凝土梁外轮廓
    Dim InLine As BeamData.InLine    '钢筋混凝土梁内部框筒轮廓
    Dim OutSect As DataIO.DataOutSec '梁外形具体数据
    Dim BeamDatas As BeamData.Datas

    Dim sys As SystemData.Datas '整个工程的信息

    '20141107 Add
    '截面简化的计算值
    Dim RectangleSize As Double = 0
    Dim mMsgSTR As String
    ''' <summary>
    ''' Inner web side bar for this section, set in GetGuide; used for the right web and the lower
    ''' and middle web labels.
    ''' </summary>
    Dim X1grade As Bar.Data
    ''' <summary>
    ''' First outer web bar, set in GetGuide; used for the first left web group and the last right
    ''' web group.
    ''' </summary>
    Dim X1grade1 As Bar.Data
    ''' <summary>
    ''' Shared text side, written by most routines just before their GuideSectionGradeDonut call and
    ''' read unchanged by routines that do not set it.
    ''' </summary>
    Dim TextLineSite As Block.TextSite
    ''' <summary>
    ''' Shared arrow direction: -1 for left-hand labels, 1 for right-hand ones, and inherited by
    ''' routines that do not assign it.
    ''' </summary>
    Dim ArrowDirStr As Short
    '20141107--end

    Public Sub New(ByVal XBar As BarDonut, ByVal RectangleSize As Double)
        ' Copies references only; sys comes from Outline.FloorData, so the BarDonut's Outline must
        ' already be set.
        Me.BarDonut = XBar
        Me.RectangleSize = RectangleSize
        Me.XBar = XBar.柱筋
        Me.Outline = XBar.外包柱框
        Me.InLine = XBar.箍筋内框
        Me.OutSect = XBar.截面配筋
        Me.BeamDatas = XBar.数据
        Me.sys = Me.BeamDatas.MySys
        Me.nDonut = XBar.筋数
        Me.sectionBarIndex = XBar.宽
    End Sub
    ''' <summary>
    ''' 标注信息
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MsgSTR() As String
        Get
            Return Me.mMsgSTR
        End Get
        Set(ByVal value As String)
            Me.mMsgSTR = value
        End Set
    End Property

    ''' <summary>
    ''' Entry point; X1grade and X1grade1 must be assigned first because the web routines
    ''' dereference them. A positive RectangleSize replaces the arm, box-web and deck-space labels
    ''' with two rectangle index rows, while the later routines always run.
    ''' </summary>
    Public Sub GetGuide(ByVal List As List)
        Me.X1grade1 = Me.XBar.XBar.OutWebXBar(0)
        Me.X1grade1 = Me.XBar.XBar.OutWebXBar(0)
        ' Selects the inner web side bar for this section from InWebSideXbars using the deck data
        ' and sectionBarIndex.
        Me.X1grade = CType(Bar.Data.GetSectionBarI(BarDonut.数据, CType(Me.XBar.XBar.InWebSideXbars, Bar.Data()), Me.sectionBarIndex), Bar.Data)
        Dim TopTopBar As Bar.Data = Method.GetSectionBar(Me.XBar.XBar.TopTopXBar, sectionBarIndex, BarDonut.数据.SizeData.SumL)
        Dim LeftArmTopBar As Bar.Data = Method.GetSectionBar(Me.XBar.XBar.LArmTopXBar, sectionBarIndex, BarDonut.数据.SizeData.SumL)
        Dim RightArmTopBar As Bar.Data = Method.GetSectionBar(Me.XBar.XBar.RArmTopXBar, sectionBarIndex, BarDonut.数据.SizeData.SumL)

        If Me.RectangleSize > 0 Then
            Call GuideDonutAtRectangleTopSpaceInfor(List)
        Else
            Call GuideLeftArmAtTopSpace1(List)
            Call GuideRightArmAtTopSpace1(List)
            Call GuideInBoxWebAtTopSpace(List)
            Call GuideTopSpaceInfor(List)
        End If
        ' From here on the routines run in both modes, each reading the TextLineSite and
        ' ArrowDirStr values left by the routine before it.
        Call GetBottomBarTopSpace(List)
        Call GetTopDeckSideBarAtTopSpace(List)
        Call GetBottomZbarVSpaceInfor(List)
        Call GetLeftWebAtSpace(List)
        Call GetInBoxBottomTopSpace(List)
        Call GuideBottomDeckIndexInfor(List)

    End Sub
    '''<summary>
    '''梁截面标注信息
    ''' <param name="i">返回的可添加进图形的数据</param>
    '''</summary>
    Private Sub GuideDonutAtRectangleTopSpaceInfor(ByVal i As List)
        ' Draws one index row above the top outline for the top deck bars and one below the bottom
        ' outline for the bottom deck bars, both through a Block.SectionIndex.
        Dim TopPline As Pline
        Dim mOffset As Double
        Dim Pts As List(Of Point)
        Dim TextSite As Block.SectionIndex = New Block.SectionIndex()
        '
        If Me.RectangleSize < 1.5 Then
            Me.RectangleSize = 1.5
        ElseIf Me.RectangleSize > 4 Then
            Me.RectangleSize = 4
        End If
        ' The size is held to the range 1.5 to 4 before use, so 0.8 becomes 1.5 and 6 becomes 4;
        ' the clamped value also stays in the field.
        TextSite.RectangleSize = Me.RectangleSize

        ' Scaled by the drawing factor, e.g. ScaleK = 50 gives 0.3 / 50 = 0.006.
        TextSite.MaxHoleDiameter = 0.3 / sys.ScaleK
        '
        '标注宽度，上下侧
        TopPline = Me.Outline.TopLine
        ' Offset is four text heights, not divided by ScaleK as the other offsets in this class
        ' are.
        mOffset = sys.SetDWG.DimTextH * 4
        Pts = Method.GetPts(Me.BarDonut.TopDeckTopSpace.DeckSpace)
        TextSite.DrawingTopIndex(i, sys, TopPline, Pts, mOffset)
        '
        TopPline = Me.Outline.BottomLine
        mOffset = sys.SetDWG.DimTextH * 4
        Pts = Method.GetPts(Me.BarDonut.LowDeckLowSpace.DeckSpace)
        ' Same offset as the top row, but measured from the bottom outline using the BottomSpace
        ' deck points.
        TextSite.DrawingBottomIndex(i, sys, TopPline, Pts, mOffset)
    End Sub
    ''' <summary>
    ''' Labels each top-space bar group of the left cantilever arm, stacking the leaders outward so
    ''' consecutive groups do not overlap. A Nothing list does nothing, and an empty list exits.
    ''' </summary>
    Private Sub GuideLeftArmAtTopSpace1(ByVal i As List)
        Dim XBar As Bar.Data
        Dim TopPline As Pline
        Dim CircleAtTextStartPt As Boolean
        Dim Pts As List(Of Point)
        Dim mOffset As Double

        Dim BarNum As Integer
        If Me.BarDonut.TopDeckTopSpace.LeftArmSpace Is Nothing Then

        ElseIf Me.BarDonut.TopDeckTopSpace.LeftArmSpace.Count = 0 Then
            Exit Sub
        Else
            '
            Dim mOffset1(10) As Double
            ' Offset table: entry 0 is (1.5 + 0.01 * ScaleK) / ScaleK and each later entry adds
            ' (DimTextH + 1) / ScaleK. With ScaleK = 100 and DimTextH = 3 this gives 0.025, 0.065,
            ' 0.105 and so on. The table covers bar numbers 0 to 10.
            mOffset1(0) = (1.5 + 0.01 * sys.ScaleK) / (sys.ScaleK)
            For BarNum = 1 To 10
                mOffset1(BarNum) = mOffset1(BarNum - 1) + (sys.SetDWG.DimTextH + 1) / (sys.ScaleK)
            Next

            TopPline = Me.BarDonut.外包柱框.TopLine
            Pts = Nothing
            For BarNum = 0 To Me.BarDonut.TopDeckTopSpace.LeftArmSpace.Count - 1
                Pts = Me.BarDonut.TopDeckTopSpace.LeftArmSpace(BarNum).DrawingCenter
                XBar = Me.BarDonut.TopDeckTopSpace.LeftArmSpace(BarNum).Bar
                ' Left arm labels put text on the left with the arrow pointing in the -1
                ' direction.
                Me.TextLineSite = TextSite.Left
                mOffset = mOffset1(BarNum)
                Me.ArrowDirStr = -1
                Dim TopPline1 As Pline = Nothing
                ' The top outline shifted by this group's offset becomes the baseline the label is
                ' laid against.
                TopPline1 = Entity.OffSet.OffsetAtLeft(TopPline, mOffset)
                Call GuideSectionGradeDonut(i, XBar, Pts, mOffset, Me.ArrowDirStr, Me.TextLineSite, Nothing, False, CircleAtTextStartPt, TopPline1)

            Next
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the left-arm routine for the right arm: same offset table, text on the right and
    ''' arrow direction 1.
    ''' </summary>
    Private Sub GuideRightArmAtTopSpace1(ByVal i As List)
        Dim XBar As Bar.Data
        Dim TopPline As Pline
        Dim CircleAtTextStartPt As Boolean
        Dim Pts As List(Of Point)
        Dim mOffset As Double

        Dim BarNum As Integer
        If Me.BarDonut.TopDeckTopSpace.RightArmSpace Is Nothing Then

        ElseIf Me.BarDonut.TopDeckTopSpace.RightArmSpace.Count = 0 Then
            Exit Sub
        Else
            '
            Dim mOffset1(10) As Double
            mOffset1(0) = (1.5 + 0.01 * sys.ScaleK) / (sys.ScaleK)
            For BarNum = 1 To 10
                mOffset1(BarNum) = mOffset1(BarNum - 1) + (sys.SetDWG.DimTextH + 1) / (sys.ScaleK)
            Next

            TopPline = Me.BarDonut.外包柱框.TopLine
            Pts = Nothing
            For BarNum = 0 To Me.BarDonut.TopDeckTopSpace.RightArmSpace.Count - 1
                Pts = Me.BarDonut.TopDeckTopSpace.RightArmSpace(BarNum).DrawingCenter
                XBar = Me.BarDonut.TopDeckTopSpace.RightArmSpace(BarNum).Bar

                Me.TextLineSite = TextSite.Right
                Me.ArrowDirStr = 1
                mOffset = mOffset1(BarNum)
                Dim TopPline1 As Pline = Nothing
                TopPline1 = Entity.OffSet.OffsetAtLeft(TopPline, mOffset)
                Call GuideSectionGradeDonut(i, XBar, Pts, mOffset, Me.ArrowDirStr, Me.TextLineSite, Nothing, False, CircleAtTextStartPt, TopPline1)

            Next
        End If
    End Sub
    ''' <summary>
    ''' Labels top-space bars that sit over the interior box webs. Each group's points are copied
    ''' and sorted by X, an index line is centred on an X chosen between the web edge points, and
    ''' the label is drawn from the offset top outline. TextLineSite is not set here and keeps the
    ''' value from the arm routines.
    ''' </summary>
    Private Sub GuideInBoxWebAtTopSpace(ByVal i As List)
        Dim XBar As Bar.Data
        Dim Pts As List(Of Point)
        Dim TopPline As Pline
        Dim CircleAtTextStartPt As Boolean
        Dim mOffset As Double

        If Me.BarDonut.TopDeckTopSpace.InBox_WebSpace Is Nothing Then
            Exit Sub
        End If
        Dim TopPline1 As Pline
        Dim BarNum, n, BoxNum As Integer

        Dim mOffset1(10) As Double
        ' Here every step equals the base value, so the entries are plain multiples; ScaleK = 100
        ' gives 0.025, 0.05, 0.075 and so on.
        mOffset1(0) = (1.5 + 0.01 * sys.ScaleK) / (sys.ScaleK)
        For BarNum = 1 To 10
            mOffset1(BarNum) = mOffset1(BarNum - 1) + mOffset1(0)
        Next
        Dim ZbarSide As Double

        TopPline = Me.BarDonut.外包柱框.TopLine
        Pts = Nothing
        For BarNum = 0 To Me.BarDonut.TopDeckTopSpace.InBox_WebSpace.Count - 1
            If Not Me.BarDonut.TopDeckTopSpace.InBox_WebSpace(BarNum) Is Nothing Then
                If Not Me.BarDonut.TopDeckTopSpace.InBox_WebSpace(BarNum).DrawingCenter Is Nothing Then
                    If Me.BarDonut.TopDeckTopSpace.InBox_WebSpace(BarNum).DrawingCenter.Count > 0 Then
                        Pts = New List(Of Point)
                        For n = 0 To Me.BarDonut.TopDeckTopSpace.InBox_WebSpace(BarNum).DrawingCenter.Count - 1
                            Dim TextPt As Point = New Point
                            ' Each centre's coordinate array is cloned into a new Point, so the
                            ' list sorted below holds its own points rather than the space's
                            ' objects.
                            TextPt.Pt = CType(Me.BarDonut.TopDeckTopSpace.InBox_WebSpace(BarNum).DrawingCenter(n).Pt.Clone, Double())
                            Pts.Add(TextPt)
                        Next
                        Call SortPtsByX(Pts)
                        XBar = Me.BarDonut.TopDeckTopSpace.InBox_WebSpace(BarNum).Bar
                        Dim leftWeb As Double
                        Dim RightWeb As Double
                        Dim WebX As Double
                        ' Groups 1, 3 and 5 are placed at box 1, between WebRightMaxPt2(0) and
                        ' WebLeftMaxPt2(1), and the rest at the last box. With more than one box
                        ' the X is the midpoint. With a single box, the odd groups take the
                        ' quarter point from the right web and the others the three-quarter point;
                        ' e.g. RightWeb = 0 and leftWeb = 4 give X = 1 or X = 3.
                        If BarNum = 1 Or BarNum = 3 Or BarNum = 5 Then
                            BoxNum = 1
                            RightWeb = Me.BarDonut.TopDeckTopSpace.BasePt.WebRightMaxPt2(BoxNum - 1).Pt(0)
                            leftWeb = Me.BarDonut.TopDeckTopSpace.BasePt.WebLeftMaxPt2(BoxNum).Pt(0)
                            If Me.InLine.BoxNum > 1 Then
                                WebX = (leftWeb + RightWeb) / 2
                            Else
                                WebX = RightWeb + (leftWeb - RightWeb) * 1 / 4
                            End If
                        Else
                            BoxNum = Me.InLine.BoxNum
                            RightWeb = Me.BarDonut.TopDeckTopSpace.BasePt.WebRightMaxPt2(BoxNum - 1).Pt(0)
                            leftWeb = Me.BarDonut.TopDeckTopSpace.BasePt.WebLeftMaxPt2(BoxNum).Pt(0)
                            If Me.InLine.BoxNum > 1 Then
                                WebX = (leftWeb + RightWeb) / 2
                            Else
                                WebX = RightWeb + (leftWeb - RightWeb) * 3 / 4
                            End If
                        End If
                        mOffset = mOffset1(BarNum)
                        ' Width of the bar index text at the dimension text height, so a
                        ' horizontal index line can be centred on WebX.
                        ZbarSide = TextAtLine.GetTextLength(False, XBar.Index, sys.SetDWG.DimTextH)
                        Dim IndexLine As Line = New Line
                        ' The vertical style draws a line rising 1.5 text heights from the offset
                        ' top outline. Otherwise a horizontal line as wide as the text is drawn,
                        ' with each end raised by the offset above the outline at its own X so it
                        ' follows a sloped top. E.g. ZbarSide = 12 and ScaleK = 100 give 0.06 on
                        ' each side of WebX.
                        If sys.SetBar.IndexStyle = BarIndexStyle.VerticalBar Then
                            IndexLine.Pt1(0) = WebX
                            IndexLine.Pt1(1) = Me.Outline.TopLine.GetMidYFromX(IndexLine.Pt1(0)) + mOffset
                            IndexLine.Pt2(0) = WebX
                            IndexLine.Pt2(1) = IndexLine.Pt1(1) + 1.5 * sys.SetDWG.DimTextH / sys.ScaleK
                        Else
                            IndexLine.Pt1(0) = WebX - ZbarSide / 2 / sys.ScaleK
                            IndexLine.Pt1(1) = Me.Outline.TopLine.GetMidYFromX(IndexLine.Pt1(0)) + mOffset
                            IndexLine.Pt2(0) = WebX + ZbarSide / 2 / sys.ScaleK
                            IndexLine.Pt2(1) = Me.Outline.TopLine.GetMidYFromX(IndexLine.Pt2(0)) + mOffset
                        End If
                        Me.ArrowDirStr = 1

                        TopPline1 = Entity.OffSet.OffsetAtLeft(TopPline, mOffset)
                        Call GuideSectionGradeDonut(i, XBar, Pts, mOffset, Me.ArrowDirStr, Me.TextLineSite, IndexLine, False, CircleAtTextStartPt, TopPline1)

                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Labels the BottomSpace deck bar groups below the bottom outline. Each group gets its own
    ''' offset baseline and an index line placed between web edge points. ArrowDirStr, and
    ''' TextLineSite unless nDonut is 2, 4 or 6, keep the values left by earlier routines.
    ''' </summary>
    Private Sub GuideTopSpaceInfor(ByVal i As List)
        If Me.BarDonut.LowDeckLowSpace.DeckSpace Is Nothing Then
            Exit Sub
        End If
        Dim TextAtRectangle As Boolean
        Dim XBar As Bar.Data
        Dim Topdeck As Pline
        Dim DeckOffset As Double
        Dim TopPline1 As Pline
        Dim BarNum, BoxNum As Integer

        '
        Dim mOffset1(10) As Double
        Dim webSide As Double
        mOffset1(0) = (1.5 + 0.01 * sys.ScaleK) / (sys.ScaleK)
        For BarNum = 1 To 10
            mOffset1(BarNum) = mOffset1(BarNum - 1) + mOffset1(0)
        Next
        ' The text side is forced to the right only for these donut counts; otherwise the previous
        ' routine's side is kept.
        If Me.BarDonut.筋数 = 2 Or Me.BarDonut.筋数 = 4 Or Me.BarDonut.筋数 = 6 Then
            Me.TextLineSite = TextSite.Right
        End If
        Topdeck = Me.BarDonut.外包柱框.BottomLine.Copy(False)
        DeckOffset = 5 / sys.ScaleK

        If Me.BarDonut.LowDeckLowSpace.DeckSpace Is Nothing Then
        Else
            For BarNum = 0 To Me.BarDonut.LowDeckLowSpace.DeckSpace.Count - 1
                Dim TextPt As List(Of Point) = Me.BarDonut.LowDeckLowSpace.DeckSpace(BarNum).DrawingCenter
                XBar = Me.BarDonut.LowDeckLowSpace.DeckSpace(BarNum).Bar
                ' Each group's baseline is the bottom outline shifted by that group's offset, so
                ' rows stack 0.025, 0.05, ... apart at ScaleK = 100.
                TopPline1 = Entity.OffSet.OffsetAtRight(Topdeck, mOffset1(BarNum))

                Dim WebX As Double
                ' Opposite pairing to the box-web routine: even groups 0, 2 and 4 use the last box
                ' and odd groups use box 1. With a single box, even groups take the three-quarter
                ' point and odd groups the quarter point.
                If BarNum = 0 Or BarNum = 2 Or BarNum = 4 Then
                    BoxNum = Me.InLine.BoxNum
                    Dim leftWeb As Double
                    Dim RightWeb As Double
                    RightWeb = Me.BarDonut.LowDeckLowSpace.BasePt.WebRightMaxPt2(BoxNum - 1).Pt(0)
                    leftWeb = Me.BarDonut.LowDeckLowSpace.BasePt.WebLeftMaxPt2(BoxNum).Pt(0)
                    If Me.InLine.BoxNum > 1 Then
                        WebX = (leftWeb + RightWeb) / 2
                    Else
                        WebX = RightWeb + (leftWeb - RightWeb) * 3 / 4
                    End If
                Else
                    BoxNum = 1
                    Dim leftWeb As Double
                    Dim RightWeb As Double
                    RightWeb = Me.BarDonut.LowDeckLowSpace.BasePt.WebRightMaxPt2(BoxNum - 1).Pt(0)
                    leftWeb = Me.BarDonut.LowDeckLowSpace.BasePt.WebLeftMaxPt2(BoxNum).Pt(0)
                    If Me.InLine.BoxNum > 1 Then
                        WebX = (leftWeb + RightWeb) / 2
                    Else
                        WebX = RightWeb + (leftWeb - RightWeb) * 1 / 4
                    End If
                End If
                webSide = TextAtLine.GetTextLength(False, XBar.Index, sys.SetDWG.DimTextH)
                Dim IndexLine As Line = New Line
                If sys.SetBar.IndexStyle = BarIndexStyle.VerticalBar Then
                    IndexLine.Pt1(0) = WebX
                    ' The vertical index hangs one text height below the offset bottom outline.
                    ' The horizontal one is lowered a further 1.4 text heights, e.g. 1.4 * 3 / 100
                    ' = 0.042 at DimTextH = 3 and ScaleK = 100.
                    IndexLine.Pt1(1) = Me.Outline.BottomLine.GetMidYFromX(IndexLine.Pt1(0)) - mOffset1(BarNum)
                    IndexLine.Pt2(0) = WebX
                    IndexLine.Pt2(1) = IndexLine.Pt1(1) - sys.SetDWG.DimTextH / sys.ScaleK
                Else
                    IndexLine.Pt1(0) = WebX - webSide / 2 / sys.ScaleK
                    IndexLine.Pt1(1) = Me.Outline.BottomLine.GetMidYFromX(IndexLine.Pt1(0)) - mOffset1(BarNum) - 1.4 * sys.SetDWG.DimTextH / sys.ScaleK
                    IndexLine.Pt2(0) = WebX + webSide / 2 / sys.ScaleK
                    IndexLine.Pt2(1) = Me.Outline.BottomLine.GetMidYFromX(IndexLine.Pt2(0)) - mOffset1(BarNum) - 1.4 * sys.SetDWG.DimTextH / sys.ScaleK
                End If
                TextAtRectangle = False

                ' Passes AddTextLine False, an arrow line angle of 90 and GetDrawing False, which
                ' sets this deck label apart from the arm labels.
                GuideSectionGradeDonut(i, XBar, TextPt, mOffset1(BarNum), ArrowDirStr, TextLineSite, IndexLine, TextAtRectangle, False, TopPline1, False, 90, False)

            Next
        End If
    End Sub


    ''' <summary>
    ''' Labels the lower bars of the left and right arms once each, using the first point group of
    ''' each TopLowSpace arm list. The text sits above the bars, and the side depends on the left
    ''' outline depths.
    ''' </summary>
    Private Sub GetBottomZbarVSpaceInfor(ByVal i As List)
        Dim ArmLowBar As Bar.Data
        Dim WebSys As Double
        Dim LeftSide As Double
        Dim ZbarBarSide As Double
        Dim TextPts As List(Of Point)
        Dim mOffset As Double = sys.ScaleK
        '
        ArmLowBar = Method.GetSectionBar(Me.XBar.XBar.LArmLowXBar, sectionBarIndex, BarDonut.数据.SizeData.SumL)
        ZbarBarSide = Me.XBar.Zbar.TopLowZbarOutDiameter
        ' Side clearance is half the bar's outer diameter plus the stirrup diameter, both divided
        ' down by 1000 to match BeamNetCover, plus the cover. E.g. bar 25, stirrup 12 and cover
        ' 0.03 give 0.0125 + 0.012 + 0.03 = 0.0545, and LeftSide then adds 1.5 / ScaleK.
        WebSys = If(ArmLowBar Is Nothing, 0, ArmLowBar.OutDiameter) / 2000 + ZbarBarSide / 1000 + sys.SetBar.BeamNetCover
        LeftSide = 1.5 / sys.ScaleK + WebSys
        '
        If Not ArmLowBar Is Nothing And Not Me.BarDonut.TopDeckLowSpace.LeftArmSpace Is Nothing Then
            TextPts = Me.BarDonut.TopDeckLowSpace.LeftArmSpace(0).DrawingCenter
            '
            Me.ArrowDirStr = -1

            ' When LeftD2 is non-zero and LeftD1 exceeds it by more than 0.01, the text goes on
            ' top; otherwise it goes on the top-space side for that arm.
            If Me.Outline.OutSec.LeftD2 > 0.001 And Me.Outline.OutSec.LeftD1 - Me.Outline.OutSec.LeftD2 > 0.01 Then
                Me.TextLineSite = TextSite.Top
            Else
                Me.TextLineSite = TextSite.TopSpace
            End If

            ' AutoRange is on for both arms, and only the left label puts the circle at the text
            ' start.
            Call GuideSectionGradeDonut(i, ArmLowBar, TextPts, LeftSide, Me.ArrowDirStr, Me.TextLineSite, Nothing, True, True)
        End If
        ArmLowBar = Method.GetSectionBar(Me.XBar.XBar.RArmLowXBar, sectionBarIndex, BarDonut.数据.SizeData.SumL)
        If Not ArmLowBar Is Nothing And Not Me.BarDonut.TopDeckLowSpace.RightArmSpace Is Nothing Then
            TextPts = Me.BarDonut.TopDeckLowSpace.RightArmSpace(0).DrawingCenter
            '
            Me.ArrowDirStr = 1
            If Me.Outline.OutSec.LeftD2 > 0.001 And Me.Outline.OutSec.LeftD1 - Me.Outline.OutSec.LeftD2 > 0.01 Then
                Me.TextLineSite = TextSite.Top
            Else
                Me.TextLineSite = TextSite.TopSpaceRight
            End If

            Call GuideSectionGradeDonut(i, ArmLowBar, TextPts, LeftSide, Me.ArrowDirStr, Me.TextLineSite, Nothing, True, False)
        End If

    End Sub

    ''' <summary>
    ''' Labels the TopLowXBars bar once per box, using the chamfer point groups and the matching box
    ''' top polyline shifted by the base offset. Text goes on top with arrow direction -1.
    ''' </summary>
    Private Sub GetBottomBarTopSpace(ByVal i As List)
        Dim LeftRectangeMax As Boolean
        Dim XBar As Bar.Data
        Dim TopdeckNet As Pline
        Dim TopBarNum As Integer
        Dim showGuide As Boolean = True
        XBar = Method.GetSectionBar(Me.XBar.XBar.TopLowXBars, sectionBarIndex, BarDonut.数据.SizeData.SumL)

        LeftRectangeMax = True
        Dim mOffset1 As Double = (1.5 + 0.01 * sys.ScaleK) / (sys.ScaleK)

        If Not Me.BarDonut.TopDeckLowSpace.InBoxDonut Is Nothing Then
            Dim Pts1() As List(Of Point) = Me.BarDonut.TopDeckLowSpace.InBox_CharmferDonut
            Me.ArrowDirStr = -1
            Me.TextLineSite = TextSite.Top
            For TopBarNum = 0 To UBound(Pts1)
                ' Pts1 and BoxTopPLine are indexed together, so there must be one box top polyline
                ' for every chamfer point group.
                TopdeckNet = Entity.OffSet.OffsetAtRight(Me.InLine.BoxTopPLine(TopBarNum), mOffset1)
                ' This is the only call that passes GetDrawing True, which reaches GuidePoints
                ' because a baseline is given.
                Call GuideSectionGradeDonut(i, XBar, Pts1(TopBarNum), mOffset1, Me.ArrowDirStr, Me.TextLineSite, Nothing, showGuide, False, TopdeckNet, False, 0, True)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Labels the LowTopXBars bar once per box against each box's bottom polyline, with text below.
    ''' The arrow direction is inherited from GetBottomBarTopSpace when that routine ran its loop.
    ''' </summary>
    Private Sub GetTopDeckSideBarAtTopSpace(ByVal i As List)
        Dim XBar As Bar.Data
        Dim BottombarNet As Pline
        Dim TopBarNum As Integer
        Dim showGuide As Boolean = True

        XBar = Method.GetSectionBar(Me.XBar.XBar.LowTopXBars, sectionBarIndex, BarDonut.数据.SizeData.SumL)
        ' A negative base offset, the sign opposite to the top-side routine, is applied with
        ' OffsetAtLeft to the box bottom lines.
        Dim mOffset1 As Double = -(1.5 + 0.01 * sys.ScaleK) / (sys.ScaleK)

        If Not Me.BarDonut.LowDeckTopSpace.InBoxDonut Is Nothing Then
            Dim Pts1() As List(Of Point) = Me.BarDonut.LowDeckTopSpace.InBox_CharmferDonut
            Me.TextLineSite = TextSite.Bottom

            For TopBarNum = 0 To UBound(Pts1)
                BottombarNet = Entity.OffSet.OffsetAtLeft(Me.InLine.BoxLowPLine(TopBarNum), mOffset1)
                Call GuideSectionGradeDonut(i, XBar, Pts1(TopBarNum), mOffset1, Me.ArrowDirStr, Me.TextLineSite, Nothing, showGuide, False, BottombarNet)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Labels the BottomSpace inner-web bar groups along the bottom outline, shifted by 4 / ScaleK
    ''' plus cover, stirrup diameter and half the bar diameter. E.g. ScaleK = 100, cover 0.03,
    ''' stirrup 12 and bar 25 give 0.0945. Every group has text on the left with the circle at the
    ''' start, except the last, which goes right.
    ''' </summary>
    Private Sub GuideInWebAtBottomSpace(ByVal i As List)
        Dim XBar As Bar.Data
        Dim CircleAtTextStartPt As Boolean
        Dim BottomPline As Pline
        Dim BarNum As Integer
        Dim AutoRange As Boolean = False
        Dim mOffset As Double = 4 / sys.ScaleK + Me.XBar.BarSet.BeamNetCover + Me.XBar.Zbar.LowLowZbarOutDiameter / 1000 + Me.XBar.XBar.LowLowXBarDiameter / 2000
        BottomPline = Me.BarDonut.外包柱框.BottomLine.Copy(False)
        BottomPline = Entity.OffSet.OffsetAtRight(BottomPline, mOffset)
        If Not Me.BarDonut.LowDeckLowSpace.InWebSpace Is Nothing Then
            Dim Pts As List(Of Point)
            For BarNum = 0 To Me.BarDonut.LowDeckLowSpace.InWebSpace.Count - 1
                Pts = Me.BarDonut.LowDeckLowSpace.InWebSpace(BarNum).DrawingCenter
                XBar = Me.BarDonut.LowDeckLowSpace.InWebSpace(BarNum).Bar
                Me.TextLineSite = TextSite.Left
                CircleAtTextStartPt = True
                If BarNum = Me.BarDonut.LowDeckLowSpace.InWebSpace.Count - 1 Then
                    Me.TextLineSite = TextSite.Right
                    CircleAtTextStartPt = False
                End If
                Call GuideSectionGradeDonut(i, XBar, Pts, mOffset, Me.ArrowDirStr, Me.TextLineSite, Nothing, AutoRange, CircleAtTextStartPt, BottomPline)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Labels the first left and first right web point groups. The offset is 2 / ScaleK, or 2.2 /
    ''' ScaleK for a rounded left corner with the normal index style, plus ZxBar. ZxBar is half of
    ''' X1grade's outer diameter plus the hoop diameter, both divided down to cover units, plus the
    ''' net cover.
    ''' </summary>
    Private Sub GetLeftWebAtSpace(ByVal i As List)
        Dim ZxBar As Double
        Dim showGuide As Boolean = False
        Dim mOffset As Double
        Dim topbar As Double = Me.XBar.WebBar.HoopBarOutDiameter
        ZxBar = Me.X1grade.OutDiameter / 2000 + topbar / 1000 + sys.SetBar.BeamNetCover
        Dim TextPts As List(Of Point)
        Dim IndexLine As Line = Nothing
        If Not Me.BarDonut.WebDonuts.WebLeftDonut(0) Is Nothing Then
            ' A rounded left corner (LeftR1 above 0.001) puts the text beside the web, switching
            ' to plain Left when the left web has no incline. Otherwise the points are reversed,
            ' so labelling starts from the other end, and the text goes above, or below for a
            ' vertical web in the normal style.
            If Me.Outline.OutSec.LeftR1 > 0.001 Then
                TextPts = Me.BarDonut.WebDonuts.WebLeftDonut(0)
                Me.TextLineSite = TextSite.LeftSide
                If sys.SetBar.IndexStyle = BarIndexStyle.NormalBar Then
                    mOffset = 2.2 / sys.ScaleK + ZxBar
                Else
                    mOffset = 2 / sys.ScaleK + ZxBar
                End If
                If Abs(Me.OutSect.LeftWEBi) < 0.001 Then
                    Me.TextLineSite = TextSite.Left
                End If

            Else
                TextPts = ReversePts(Me.BarDonut.WebDonuts.WebLeftDonut(0))
                mOffset = 2 / sys.ScaleK + ZxBar
                Me.TextLineSite = TextSite.Top
                If Abs(Me.OutSect.LeftWEBi) < 0.001 Then
                    If sys.SetBar.IndexStyle = BarIndexStyle.NormalBar Then
                        Me.TextLineSite = TextSite.Bottom
                    Else
                        Me.TextLineSite = TextSite.Top
                    End If
                End If
            End If
            showGuide = True
            ' The left web uses X1grade1, while the right web below uses X1grade.
            GuideSectionGradeDonut(i, Me.X1grade1, TextPts, mOffset, Me.ArrowDirStr, Me.TextLineSite, Nothing, showGuide, False)
        End If

        If Not Me.BarDonut.WebDonuts.WebRightDonut(0) Is Nothing Then '
            TextPts = Me.BarDonut.WebDonuts.WebRightDonut(0)
            ' An inclined left web puts the right web text below in the normal style and above
            ' otherwise; a vertical left web always puts it above.
            If Abs(Me.OutSect.LeftWEBi) > 0.001 Then
                If sys.SetBar.IndexStyle = BarIndexStyle.NormalBar Then
                    Me.TextLineSite = TextSite.Bottom
                Else
                    Me.TextLineSite = TextSite.Top
                End If
            Else
                Me.TextLineSite = TextSite.Top
            End If
            mOffset = 2 / sys.ScaleK + ZxBar
            showGuide = True
            GuideSectionGradeDonut(i, Me.X1grade, TextPts, mOffset, Me.ArrowDirStr, Me.TextLineSite, Nothing, showGuide, False)
        End If

    End Sub


    ''' <summary>
    ''' Labels the last entries of the right and left web arrays with a local arrow direction of -1
    ''' and leaves the shared fields untouched. The right group is labelled above for a square right
    ''' corner, or reversed and beside the web for a rounded one; the left group is labelled below
    ''' with a negative offset.
    ''' </summary>
    Private Sub GetInBoxBottomTopSpace(ByVal i As List)
        Dim Arrowdir As Short = -1
        Dim ZxBar As Double
        Dim showtext As Boolean
        Dim mOffset As Double
        Dim topbar As Double = Me.XBar.WebBar.HoopBarOutDiameter
        ZxBar = Me.X1grade.OutDiameter / 2000 + topbar / 1000 + sys.SetBar.BeamNetCover
        Dim TextPts As List(Of Point)
        Dim LineSite As Block.TextSite
        ' The last array slot is found with UBound, so this reads the final web group whatever the
        ' array length.
        If Not Me.BarDonut.WebDonuts.WebRightDonut(UBound(Me.BarDonut.WebDonuts.WebRightDonut)) Is Nothing Then
            showtext = True
            If Me.Outline.OutSec.RightR1 < 0.001 Then
                TextPts = Me.BarDonut.WebDonuts.WebRightDonut(UBound(Me.BarDonut.WebDonuts.WebRightDonut))
                LineSite = TextSite.Top
                mOffset = 2 / sys.ScaleK + ZxBar
            Else
                TextPts = ReversePts(Me.BarDonut.WebDonuts.WebRightDonut(UBound(Me.BarDonut.WebDonuts.WebRightDonut)))
                If sys.SetBar.IndexStyle = BarIndexStyle.NormalBar Then
                    mOffset = 2.2 / sys.ScaleK + ZxBar
                Else
                    mOffset = 2 / sys.ScaleK + ZxBar
                End If
                LineSite = TextSite.RightSide
            End If
            GuideSectionGradeDonut(i, Me.X1grade1, TextPts, mOffset, Arrowdir, LineSite, Nothing, showtext, False)
        End If

        If Not Me.BarDonut.WebDonuts.WebLeftDonut(UBound(Me.BarDonut.WebDonuts.WebLeftDonut)) Is Nothing Then '
            TextPts = Me.BarDonut.WebDonuts.WebLeftDonut(UBound(Me.BarDonut.WebDonuts.WebLeftDonut))
            showtext = True
            LineSite = TextSite.Bottom
            mOffset = -2 / sys.ScaleK - ZxBar
            GuideSectionGradeDonut(i, Me.X1grade, TextPts, mOffset, Arrowdir, LineSite, Nothing, showtext, False)
        End If
    End Sub

    ''' <summary>
    ''' Labels the middle web groups, indices 1 to nDonut - 1. Left groups get text below with a
    ''' negative offset and right groups text beside the web with a positive one. Both web arrays
    ''' must therefore have at least nDonut slots.
    ''' </summary>
    Private Sub GuideBottomDeckIndexInfor(ByVal i As List)
        Dim ZxBar As Double
        Dim count As Integer
        Dim showGuide As Boolean = True
        Dim mOffset As Double
        Dim topbar As Double = Me.XBar.WebBar.HoopBarOutDiameter
        ZxBar = Me.X1grade.OutDiameter / 2000 + topbar / 1000 + sys.SetBar.BeamNetCover
        mOffset = 4 / sys.ScaleK + ZxBar
        Dim Pts As List(Of Point)
        For count = 1 To Me.nDonut - 1
            If Not Me.BarDonut.WebDonuts.WebLeftDonut(count) Is Nothing Then
                Pts = Me.BarDonut.WebDonuts.WebLeftDonut(count)
                mOffset = -2 / sys.ScaleK - ZxBar
                Me.TextLineSite = TextSite.Bottom
                GuideSectionGradeDonut(i, Me.X1grade, Pts, mOffset, Me.ArrowDirStr, Me.TextLineSite, Nothing, showGuide, False)
            End If
        Next

        For count = 1 To Me.nDonut - 1
            If Not Me.BarDonut.WebDonuts.WebRightDonut(count) Is Nothing Then
                Pts = Me.BarDonut.WebDonuts.WebRightDonut(count)
                mOffset = 2 / sys.ScaleK + ZxBar
                Me.TextLineSite = TextSite.LeftSide
                GuideSectionGradeDonut(i, Me.X1grade, Pts, mOffset, Me.ArrowDirStr, Me.TextLineSite, Nothing, showGuide, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Wraps Block.GuidePoints: it copies the label options, computes the leader geometry, sets the
    ''' bar index text and appends the result to the list. Nothing is added when the bar or the
    ''' point list is Nothing.
    ''' </summary>
    Private Sub GuideSectionGradeDonut(ByVal i As List, ByVal XBar As Bar.Data, _
                                       ByVal Pts As List(Of Point), _
                                       ByVal mOffset As Double, _
                                       ByVal ArrowDir As Short, _
                                       ByVal TextLineSite As Block.TextSite, _
                                       ByVal IndexLine As Line, _
                                       ByVal AutoRange As Boolean, _
                                       ByVal CircleAtTextStartPt As Boolean, _
                                       Optional ByVal TopPline As Pline = Nothing,
                                       Optional ByVal AddTextLine As Boolean = False,
                                       Optional ByVal ArrowLineAngle As Double = 0,
                                       Optional ByVal GetDrawing As Boolean = False)

        If XBar Is Nothing Or Pts Is Nothing Then
            Exit Sub
        End If

        Dim Guides As Block.GuidePoints
        Guides = New Block.GuidePoints(sys.SetBar, True)
        Guides.CircleAtTextStartPt = CircleAtTextStartPt
        Guides.ArrowDir = ArrowDir
        Guides.TextLineSite = TextLineSite '
        Guides.AutoRange = AutoRange
        Guides.IndexLine = IndexLine
        Guides.AddTextLine = AddTextLine     '
        Guides.ArrowLineAngle = ArrowLineAngle
        ' Without a baseline the offset goes straight into GetGuides. With one, it is stored as
        ' OffsetDitance and GetDrawing takes effect, so GetDrawing only matters when TopPline is
        ' given.
        If TopPline Is Nothing Then '
            Guides.GetGuides(Pts, mOffset, sys.ScaleK, sys.SetDWG.DimTextH)
        Else
            Guides.OffsetDitance = mOffset
            Guides.GetDrawing = GetDrawing
            Guides.GetGuides(Pts, TopPline, sys.ScaleK, sys.SetDWG.DimTextH)
        End If
        ' The bar index is set after the geometry and before AddList, which builds the entities
        ' from it.
        Guides.BarIndex = XBar.Index
        Guides.AddList(i, Nothing, sys)
    End Sub


    ''' <summary>
    ''' Returns a new list of the same Point objects in reverse order and leaves the input list
    ''' unchanged; an empty list gives an empty list.
    ''' </summary>
    Private Function ReversePts(ByVal Pts As List(Of Point)) As List(Of Point)
        Dim NewPts As New List(Of Point)
        For Count As Integer = Pts.Count - 1 To 0 Step -1
            NewPts.Add(Pts(Count))
        Next
        Return NewPts
    End Function

    ''' <summary>
    ''' Sorts the list in place by ascending X with pairwise exchanges, which takes quadratic time.
    ''' Equal X values are not swapped. E.g. X values 3, 1, 2 become 1, 3, 2 after the first pass
    ''' and 1, 2, 3 after the second.
    ''' </summary>
    Private Sub SortPtsByX(ByRef Pts As List(Of Point))
        Dim i As Integer
        Dim j As Integer
        Dim pt1 As Point
        For i = 0 To Pts.Count - 2
            For j = i + 1 To Pts.Count - 1
                If Pts(j).Pt(0) < Pts(i).Pt(0) Then
                    pt1 = Pts(j)
                    Pts(j) = Pts(i)
                    Pts(i) = pt1
                End If
            Next
        Next
    End Sub

End Class
