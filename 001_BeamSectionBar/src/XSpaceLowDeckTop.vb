''' <summary>
''' Lays out the transverse bars of the lower deck of each box, box by box. GetSpaces must run
''' before GetDonut, because GetMiddle reads the per-box spans that GetMidSpace stores in
''' InBoxSpace.
''' </summary>
Public Class XSpaceLowDeckTop
    Friend T0 As BeamData.OutLine '扩展外轮廓线
    Public BasePt As BasePt
    Public InWebDonutBar() As Bar.Data '梁腹板内侧箍筋
    Public InBoxDonutBar() As Bar.Data '梁盒子内侧箍筋   
    ''' <summary>
    ''' Holds one list of spread spans per box, indexed 0 to BoxNum - 1. GetMidSpace fills it
    ''' and GetMiddle turns it into drawing points.
    ''' </summary>
    Public InBoxSpace() As List(Of Bar.SpreadData)
    Public InWebDonut() As List(Of Entity.Point) '腹板外侧放射筋
    Public InBoxDonut0() As List(Of Entity.Point)
    ''' <summary>
    ''' Holds the drawing centres of the straight deck bars of each box, flattened out of
    ''' InBoxSpace by GetPt.
    ''' </summary>
    Public InBoxDonut() As List(Of Entity.Point)
    ''' <summary>
    ''' Holds, per box, the straight-deck points followed by the left and then the right chamfer
    ''' points, before OrderPt reorders them.
    ''' </summary>
    Public InBox_CharmferDonut() As List(Of Entity.Point)
    Public LeftCharmferDonut() As List(Of Entity.Point)
    Public RightCharmferDonut() As List(Of Entity.Point)
    Public DimXi() As Double
    Public Bars As Bar.Bars
    Friend MySys As SystemData.Datas
    ''' <summary>
    ''' lX0 and rX0 are the segment range around BasePt.X0. The Max chamfer DX lookups read
    ''' them.
    ''' </summary>
    Friend lX0 As Double
    Friend rX0 As Double
    ''' <summary>
    ''' Sets the length of every per-box array that this class resizes.
    ''' </summary>
    Friend BoxNum As Integer
    Public Sub New(ByVal BasePt As BasePt, ByVal MySys As SystemData.Datas)
        Me.MySys = MySys
        Me.BasePt = BasePt
        Me.Bars = BasePt.Bars
        BoxNum = BasePt.InLine.BoxNum
        T0 = BasePt.OutLine
        ' Passes lX0 and rX0 to GetSegmentRange together with BasePt.X0, so the chamfer
        ' maximum lookups depend on this call running in the constructor.
        Call BasePt.Edge.Datas.GetSegmentRange(BasePt.X0, lX0, rX0)
    End Sub
    ''' <summary>
    ''' Shifts BasePt.X0 by the beam start side offset. GetMidSpace copies this value into every
    ''' span it builds. Inside GetMiddle and the chamfer methods, a parameter or local named X0
    ''' hides this property.
    ''' </summary>
    Public ReadOnly Property X0() As Double
        Get
            Return BasePt.X0 + BasePt.Edge.Datas.BeamStartSideX
        End Get
    End Property
    Public Overridable Sub GetSpaces()
        Call GetMidSpace()
    End Sub
    Public Overridable Sub GetDonut(ByVal SpreadX0() As Double)
        Call GetMiddle(SpreadX0)
    End Sub
    ''' <summary>
    ''' For each box, this builds the offset donut line and projects the box's spans onto it at
    ''' offset -0.0001. It then adds the chamfer points and finally reorders every per-box array
    ''' with OrderPt.
    ''' </summary>
    Friend Sub GetMiddle(ByVal X0() As Double)
        '获取盒子顶板外缘捆扎箍筋引注线和标注

        ReDim InBoxDonut(BoxNum - 1)
        ' After ReDim every element is Nothing, so the first AddArray call for each box starts
        ' from an empty slot.
        ReDim InBox_CharmferDonut(BoxNum - 1)
        ReDim LeftCharmferDonut(BoxNum - 1)
        ReDim RightCharmferDonut(BoxNum - 1)
        Dim pl As Entity.Pline
        For n As Integer = 0 To BoxNum - 1
            pl = GetBoxMidDonutLine(n, Bars, Me.BasePt.InLine).ToPline
            ' X0() is the list of aligning positions passed in by GetDonut, not the X0
            ' property.
            Call GetSpreadZi(InBoxSpace(n), pl, -0.0001, X0)
            InBoxDonut(n) = GetPt(InBoxSpace(n))
            LeftCharmferDonut(n) = GetLeftChamferDonut(n)
            RightCharmferDonut(n) = GetRightChamferDonut(n)
            ' The chamfer lists can be Nothing when a chamfer is too small, so the merge goes
            ' through AddArray instead of appending directly.
            InBox_CharmferDonut(n) = Entity.Point.AddArray(InBox_CharmferDonut(n), InBoxDonut(n))
            InBox_CharmferDonut(n) = Entity.Point.AddArray(InBox_CharmferDonut(n), LeftCharmferDonut(n))
            InBox_CharmferDonut(n) = Entity.Point.AddArray(InBox_CharmferDonut(n), RightCharmferDonut(n))
        Next
        Call Bar.SpreadData.OrderPt(InBoxDonut)
        Call Bar.SpreadData.OrderPt(LeftCharmferDonut)
        Call Bar.SpreadData.OrderPt(RightCharmferDonut)
        Call Bar.SpreadData.OrderPt(InBox_CharmferDonut)
    End Sub
    Public Overridable ReadOnly Property DeckXbar() As Bar.Data
        Get
            Return Bar.Data.GetSectionBarI(BasePt.Edge.Datas, Bars.XBar.LowTopX, BasePt.X0)
        End Get
    End Property
    Public Overridable ReadOnly Property DeckXDividebar() As Bar.Data
        Get
            Return Bar.Data.GetSectionBarI(BasePt.Edge.Datas, Bars.XBar.LowTopXBars, BasePt.X0)
        End Get
    End Property
    ''' <summary>
    ''' Flattens the DrawingCenter points of every span into one list and skips spans with no
    ''' centres. A Nothing or empty input gives an empty list, never Nothing.
    ''' </summary>
    Private Function GetPt(ByVal Space As List(Of Bar.SpreadData)) As List(Of Entity.Point)
        GetPt = New List(Of Entity.Point)
        If Not (Space Is Nothing OrElse Space.Count <= 0) Then
            For M = 0 To Space.Count - 1
                If Not Space(M).DrawingCenter Is Nothing Then
                    For n = 0 To Space(M).DrawingCenter.Count - 1
                        GetPt.Add(Space(M).DrawingCenter(n))
                    Next
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Leaves InBoxSpace untouched when the base point has no left chamfer points.
    ''' </summary>
    Friend Sub GetMidSpace()
        If BasePt.LeftCharmferPt0 Is Nothing Then Exit Sub
        Dim MidLowBar As Bar.Data
        MidLowBar = DeckXbar
        ReDim InBoxSpace(BoxNum - 1)
        '获取盒子顶板外缘捆扎箍筋引注线和标注
        MySys.SetBar.XBarAlign = SystemData.SpreadAlignment.CenterAlign
        Dim Space As Bar.SpreadData
        Dim LeftX, RightX As Double
        For m As Integer = 0 To BoxNum - 1 '每个盒子
            InBoxSpace(m) = New List(Of Bar.SpreadData)
            ' Each box's deck runs horizontally between the X coordinates of its left and
            ' right chamfer start points.
            LeftX = BasePt.LeftCharmferPt0(m).Pt(0)
            RightX = BasePt.RightCharmferPt0(m).Pt(0)
            If MySys.SetBar.XBarAlign = SystemData.SpreadAlignment.CenterAlign Then
                Space = New Bar.SpreadData(MidLowBar)
                ' FormatNumber rounds to three decimals, so LeftX = -2.34567 gives -2.346.
                Space.Zi = FormatNumber(LeftX, 3)
                Space.Zj = FormatNumber(RightX, 3)
                Space.AlignMode = Entity.Alignment.CenterAlign
                Space.IncludeZi = True
                Space.IncludeZj = True
                ' A span is flagged as opposite only when both of its ends lie at positive X.
                If LeftX > 0 And RightX > 0 Then Space.OppsiteSpace = True
                InBoxSpace(m).Add(Space)
            Else
                ' Splits the deck at its midpoint into two spans. For LeftX = 1 and RightX =
                ' 5, the spans are 1 to 3, which includes 3, and 3 to 5, which excludes 3, so
                ' no bar is placed twice at the midpoint.
                Space = New Bar.SpreadData(MidLowBar)
                Space.Zi = FormatNumber(LeftX, 3)
                Space.Zj = FormatNumber((LeftX + RightX) / 2, 3)
                Space.IncludeZi = True
                Space.IncludeZj = True
                Space.AlignMode = Entity.Alignment.LeftAlign
                InBoxSpace(m).Add(Space)
                Space = New Bar.SpreadData(MidLowBar)
                Space.Zi = FormatNumber((LeftX + RightX) / 2, 3)
                Space.Zj = FormatNumber(RightX, 3)
                Space.IncludeZi = False
                Space.IncludeZj = True
                Space.AlignMode = Entity.Alignment.RightAlign
                InBoxSpace(m).Add(Space)
            End If
            For n = 0 To InBoxSpace(m).Count - 1
                ' Spreads each span using its own minimum spacing, then stamps it with the
                ' shifted X0 property.
                Call InBoxSpace(m)(n).GetSpreadZi(InBoxSpace(m)(n).MinSpace, True)
                InBoxSpace(m)(n).X0 = X0
            Next
        Next
    End Sub
    ''' <summary>
    ''' For every span, this snaps SpreadZi onto the bar spacing aligned to X0() and then
    ''' projects the result onto Pt, using Offset and the drawing scale ScaleK. A Nothing or
    ''' empty list does nothing.
    ''' </summary>
    Private Sub GetSpreadZi(ByRef Space As List(Of Bar.SpreadData), ByVal Pt As Entity.Pline, ByVal Offset As Double, ByVal X0() As Double)
        If Not (Space Is Nothing OrElse Space.Count <= 0) Then
            '求点位坐标
            For n = 0 To Space.Count - 1
                Space(n).SpreadZi = Bar.GetSpread.GetAlignSpreadXi(Space(n).Bar.SpreadSpace, Space(n).SpreadZi, X0)
                Call Space(n).GetDrawingCenter(Pt, Offset, MySys.ScaleK)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Offsets the box's lower middle line to the right by d and extends it by 5 at both ends.
    ''' It returns Nothing when the offset gives Nothing, because the value first assigned to
    ''' the function name is replaced by Return Line.
    ''' </summary>
    Public Overridable Function GetBoxMidDonutLine(ByVal BoxId As Integer, ByVal Bars As Bar.Bars, ByVal InLine As BeamData.InLine) As Entity.Line
        Dim d As Double
        ' d is the net cover plus the Z bar outer diameter divided by 1000, plus half the
        ' first X bar outer diameter (divided by 2000), which puts the line through the X bar
        ' centres. For example, 0.035 + 16/1000 + 20/2000 = 0.061.
        d = Bars.BarSet.BeamNetCover + Bars.Zbar.LowTopZbarOutDiameter / 1000 + Bars.XBar.LowTopX(0).OutDiameter / 2000
        GetBoxMidDonutLine = InLine.BoxLowMidLine(BoxId)
        Dim Line As Entity.Line = Entity.OffSet.OffsetAtRight(GetBoxMidDonutLine, d)
        If Not Line Is Nothing Then
            Line = Line.Extend(5D, 5D)
        End If
        Return Line
    End Function

    ''' <summary>
    ''' Being the Default property, an instance indexed by a box number returns that box's left
    ''' chamfer donut polyline.
    ''' </summary>
    Default Public Overridable ReadOnly Property LeftCharmferDonutLine(ByVal BoxId As Integer) As Entity.Pline
        Get
            Return DonutLine.GetBoxLeftLowChamferDonutLine(BoxId, Bars, Me.BasePt.InLine).ToPline
        End Get
    End Property
    Public Overridable ReadOnly Property RightCharmferDonutLine(ByVal BoxId As Integer) As Entity.Pline
        Get
            Return DonutLine.GetBoxRightLowChamferDonutLine(BoxId, Bars, Me.BasePt.InLine).ToPline
        End Get
    End Property
    Public Overridable ReadOnly Property LeftCharmferDX(ByVal BoxId As Integer) As Double
        Get
            ' Only box 0 uses the side chamfer size; every other box uses the middle chamfer
            ' size.
            If BoxId = 0 Then   ''顶 板 大 圆 倒 角 侧 边 X
                LeftCharmferDX = Me.BasePt.InLine.LowSec.SideDX
            Else
                LeftCharmferDX = Me.BasePt.InLine.LowSec.MidDX   'X
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property LeftCharmferDY(ByVal BoxId As Integer) As Double
        Get
            If BoxId = 0 Then   ''顶 板 大 圆 倒 角 侧 边 Y
                LeftCharmferDY = Me.BasePt.InLine.LowSec.SideDY
            Else
                LeftCharmferDY = Me.BasePt.InLine.LowSec.MidDY   'Y
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property RightCharmferDX(ByVal BoxId As Integer) As Double
        Get
            ' The side chamfer size is used only when BoxId equals BoxNum - 1; any other value
            ' gets the middle size.
            If BoxId = BoxNum - 1 Then   ''顶 板 大 圆 倒 角 侧 边 X
                RightCharmferDX = Me.BasePt.InLine.LowSec.SideDX
            Else
                RightCharmferDX = Me.BasePt.InLine.LowSec.MidDX   'X
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property RightCharmferDY(ByVal BoxId As Integer) As Double
        Get
            If BoxId = BoxNum - 1 Then   ''顶 板 大 圆 倒 角 侧 边 Y
                RightCharmferDY = Me.BasePt.InLine.LowSec.SideDY
            Else
                RightCharmferDY = Me.BasePt.InLine.LowSec.MidDY   'Y
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property MaxLeftCharmferDX(ByVal BoxId As Integer) As Double
        Get
            If BoxId = 0 Then
                ' Casts LowDeck to TopDeck and reads the largest side chamfer DX within lX0 to
                ' rX0.
                MaxLeftCharmferDX = DataIO.DataTopDeck.GetSideChamferMaxDX(lX0, rX0, CType(Me.BasePt.Edge.Datas.LowDeck, BeamData.TopDeck).Datas)
            Else
                MaxLeftCharmferDX = DataIO.DataTopDeck.GetMidChamferMaxDX(lX0, rX0, CType(Me.BasePt.Edge.Datas.LowDeck, BeamData.TopDeck).Datas)
            End If
        End Get
    End Property
    Public Overridable ReadOnly Property MaxRightCharmferDX(ByVal BoxId As Integer) As Double
        Get
            If BoxId = BoxNum Then
                MaxRightCharmferDX = DataIO.DataTopDeck.GetSideChamferMaxDX(lX0, rX0, CType(Me.BasePt.Edge.Datas.LowDeck, BeamData.TopDeck).Datas)
            Else
                MaxRightCharmferDX = DataIO.DataTopDeck.GetMidChamferMaxDX(lX0, rX0, CType(Me.BasePt.Edge.Datas.LowDeck, BeamData.TopDeck).Datas)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when the chamfer is smaller than 0.001 in either direction. It returns
    ''' an empty list when the chamfer's horizontal width is no more than the minimum spread.
    ''' Otherwise it places bars leftward from the chamfer's inner point onto the left chamfer
    ''' donut line.
    ''' </summary>
    Public Function GetLeftChamferDonut(ByVal BoxID As Integer) As List(Of Entity.Point)
        Dim dX, dY As Double '底板大圆倒角的剖面尺寸
        dX = LeftCharmferDX(BoxID)
        dY = LeftCharmferDY(BoxID)

        If dX < 0.001 Or dY < 0.001 Then Return Nothing
        Dim MaxDx As Double
        MaxDx = MaxLeftCharmferDX(BoxID)
        Dim X1 As Double = BasePt.LeftCharmferPt1(BoxID).Pt(0)
        ' This local X0 is the chamfer start point and hides the X0 property.
        Dim X0 As Double = BasePt.LeftCharmferPt0(BoxID).Pt(0)
        Dim MidLowBar As Bar.Data = DeckXbar
        Dim Spread, MinSpread As Double
        Spread = MidLowBar.SpreadSpace
        MinSpread = MidLowBar.MinSpreadSpace
        GetLeftChamferDonut = New List(Of Entity.Point)
        If Math.Abs(X0 - X1) <= MinSpread Then GoTo line1
        Dim ra() As Double = Nothing
        ' Spreads positions from 0 to the chamfer width, centred and with both ends excluded,
        ' so no bar sits on the straight-deck end point or on the far chamfer end.
        ra = Entity.GetSpread.GetSpreadXi(0D, Math.Abs(X0 - X1), Spread, MinSpread, Entity.Alignment.CenterAlign, False, False, 0)
        If Not ra Is Nothing Then
            Dim Pline As Entity.Pline = LeftCharmferDonutLine(BoxID)
            Dim Pt As Entity.Point
            For n = 0 To UBound(ra)
                ' Measures leftward from X0. With X0 = 2.0 and offsets 0.1, 0.2 and 0.3, the
                ' points land at 1.9, 1.8 and 1.7, each found by HOffsetPt on the chamfer
                ' polyline.
                Dim xi As Double = X0 - Math.Abs(ra(n))
                Pt = New Entity.Point
                Pt.Pt = Method.HOffsetPt(Pline, xi)
                GetLeftChamferDonut.Add(Pt)
            Next
        End If
line1:
    End Function
    ''' <summary>
    ''' Mirrors GetLeftChamferDonut, spreading across the right chamfer and stepping rightward
    ''' from the right chamfer start point.
    ''' </summary>
    Public Function GetRightChamferDonut(ByVal BoxID As Integer) As List(Of Entity.Point)
        Dim dX, dY As Double '底板大圆倒角的剖面尺寸
        dX = RightCharmferDX(BoxID)
        dY = RightCharmferDY(BoxID)
        If dX < 0.001 Or dY < 0.001 Then Return Nothing
        Dim MaxDx As Double
        MaxDx = MaxRightCharmferDX(BoxNum)
        Dim X1 As Double = BasePt.RightCharmferPt1(BoxID).Pt(0)
        Dim X0 As Double = BasePt.RightCharmferPt0(BoxID).Pt(0)
        Dim MidLowBar As Bar.Data = DeckXbar
        Dim Spread, MinSpread As Double
        Spread = MidLowBar.SpreadSpace
        MinSpread = MidLowBar.MinSpreadSpace
        Dim ra() As Double = Nothing
        GetRightChamferDonut = New List(Of Entity.Point)
        ' The GoTo skips the spread and returns the empty list created just above.
        If Math.Abs(X0 - X1) <= MinSpread Then GoTo line1
        ra = Entity.GetSpread.GetSpreadXi(0D, Math.Abs(X0 - X1), Spread, MinSpread, Entity.Alignment.CenterAlign, False, False, 0)

        If Not ra Is Nothing Then
            Dim Pline As Entity.Pline = RightCharmferDonutLine(BoxID)
            Dim Pt As Entity.Point
            For n = 0 To UBound(ra)
                ' Measures rightward from X0. With X0 = 5.0 and offsets 0.1 and 0.2, the
                ' points land at 5.1 and 5.2.
                Dim xi As Double = X0 + Math.Abs(ra(n))
                Pt = New Entity.Point
                Pt.Pt = Method.HOffsetPt(Pline, xi)
                GetRightChamferDonut.Add(Pt)
            Next
        End If
line1:
    End Function

End Class
