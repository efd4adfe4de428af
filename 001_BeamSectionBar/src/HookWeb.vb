Imports BeamData.Section
Imports Entity.GetTrim
Imports Entity
Imports Bar
Imports DataIO
Imports BeamData
Imports SystemData
Imports Maths
Imports Block
Imports System.Math

''' <summary>
''' 腰筋拉筋
''' </summary>
''' <remarks></remarks>
Public Class HookWeb
  
    Friend Bars As Bars '钢筋
    Friend OutLine As BeamData.OutLine '外部定位线  
    Friend InLine As BeamData.InLine '内部定位线

    ''' <summary>
    ''' Cross-section station passed to the slope, thickness and mid-web lookups.
    ''' </summary>
    Public X0 As Double    
    ''' <summary>
    ''' Heights of the tie bars, one list per web from 0 to BoxNum. A list is Nothing when that web
    ''' has no positions.
    ''' </summary>
    Public HookYi() As List(Of Double)
    ''' <summary>
    ''' Web width along each web's tie-bar line, with the outer webs widened for their slope.
    ''' </summary>
    Public WebWidth() As Double
    ''' <summary>
    ''' Index of the last web, so every per-web array holds BoxNum + 1 entries.
    ''' </summary>
    Friend BoxNum As Integer
    Friend DonutWeb As DonutWeb
    Private BarData As Bar.Data
    Private SetData As SystemData.Datas
    Private Data As BeamData.Datas

    ''' <summary>
    ''' Takes the section (bars, outlines, station, webs) from the web donuts, whose GetWebPt has run.
    ''' </summary>
    Public Sub New(ByVal DonutWeb As DonutWeb, ByVal SetData As SystemData.Datas)
        Me.DonutWeb = DonutWeb
        Me.SetData = SetData
        Me.Bars = DonutWeb.Bars
        Me.OutLine = DonutWeb.OutLine
        Me.InLine = DonutWeb.InLine
        Me.X0 = DonutWeb.X0
        Me.BoxNum = DonutWeb.InLine.BoxNum
        Me.Data = DonutWeb.Datas
        Me.BarData = Bar.Data.GetSectionBarI(Data, Bars.HooKBar.WebHookBar, X0)
    End Sub

    ''' <summary>
    ''' One bar group per web, filled by GetHook. A slot is Nothing when its web got no heights.
    ''' </summary>
    Public WebHook() As BarGroup
    
    ''' <summary>
    ''' Must run before GetHook reads HookYi. The first WebHookBar's SpaceY is both the spacing
    ''' handed to GetYi and the source of the quarter-space inset.
    ''' </summary>
    Public Sub GetHookYi()
        ReDim HookYi(BoxNum), WebWidth(BoxNum)
        Dim rB As Double = Bars.HooKBar.WebHookBar(0).SpaceY
        Dim CenterLine As Entity.Line = Nothing
        Dim InnerLine As Entity.Line = Nothing
        Dim ST() As Double
        ST = BeamData.OutSec.GetOutWebSlope(X0, Data.OutSec)
        For i As Integer = 0 To BoxNum
            Dim Donut As List(Of Entity.Point) = GetDonutLine(i)
            CenterLine = GetOuterLine(i)
            InnerLine = GetInnerLine(i)

            Dim L As Double, R As Double
            ' Pulls both bounds inward by a quarter of SpaceY. For example, with SpaceY 0.4 and
            ' point heights from 0.1 to 2.1, L = 0.2 and R = 2.0.
            L = GetDonutLeft(i) + Bars.HooKBar.WebHookBar(0).SpaceY / 4
            R = GetDonutRight(i) - Bars.HooKBar.WebHookBar(0).SpaceY / 4
            HookYi(i) = GetYi(Donut, rB, L, R)
            WebWidth(i) = BeamData.Web.GetWebThickness(X0, Data.Webs(i))
            Dim theta As Double = 0
            ' Only the first and last webs use a slope, taken from the first and last entries of
            ' ST. Inner webs keep theta 0, so dividing by Cos(0) = 1 leaves them unchanged. When
            ' BoxNum is 0, the single web takes the i = 0 branch and uses ST(0).
            If i = 0 Then
                theta = Atan(ST(0) / 1)
            ElseIf i = BoxNum Then
                theta = Atan(ST(UBound(ST)) / 1)
            End If
            ' Gives the width measured across the sloped web. For example, slope 0.25 and
            ' thickness 0.5 give theta ≈ 0.245, cos ≈ 0.970, width ≈ 0.515.
            WebWidth(i) /= Cos(theta)
        Next
    End Sub

    ''' <summary>
    ''' Collects the y of every point, passes the array through Maths.Array.MintoMax, and lets
    ''' HookSpread.RemoveSpreadXi choose the heights between Top and Bottom at the given spacing.
    ''' Returns Nothing when there are no points or no result.
    ''' </summary>
    Private Function GetYi(ByVal Donut As List(Of Entity.Point), ByVal Distance As Double, ByVal Top As Double, ByVal Bottom As Double) As List(Of Double)
        If Donut Is Nothing Then Return Nothing
        Dim DonutXi(Donut.Count - 1) As Double
        For i As Integer = 0 To Donut.Count - 1
            DonutXi(i) = Donut(i).Pt(1)
        Next
        Maths.Array.MintoMax(DonutXi)
        Dim Y() As Double = HookSpread.RemoveSpreadXi(Distance, DonutXi, Top, Bottom)

        If Y Is Nothing Then Return Nothing
        Dim ListY As New List(Of Double)
        For i As Integer = 0 To UBound(Y)
            ListY.Add(Y(i))
        Next
       
        Return ListY
    End Function

    ''' <summary>
    ''' Without a web hook bar definition nothing is built, and WebHook stays unset. AddDXF returns
    ''' early in the same case.
    ''' </summary>
    Public Sub GetHook()
        If Bars.HooKBar.WebHookBar Is Nothing Then Exit Sub
       
        GetHookYi()
        ReDim WebHook(BoxNum)
        Dim rB As Double = Bars.HooKBar.WebHookBar(0).SpaceY
        For i As Integer = 0 To BoxNum
            Dim Donut As List(Of Entity.Point) = GetDonutLine(i)
            Dim CenterLine As Entity.Line = GetOuterLine(i)
            Dim InnerLine As Entity.Line = GetInnerLine(i)
            Dim Left As Double = GetDonutLeft(i)
            Dim Right As Double = GetDonutRight(i)
            WebHook(i) = GetBar(HookYi(i), CenterLine, InnerLine)
        Next
    End Sub

    ''' <summary>
    ''' GetHook must have run first, because WebHook is indexed here for every web.
    ''' </summary>
    Public Overridable Sub AddDXF(ByVal TopDonut As XSpaceTopDeckTop, ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean, ByVal List As Entity.List)
        If Bars.HooKBar.WebHookBar Is Nothing Then Exit Sub
       
        ' Vertical line at x = 0. When only one half of the section is drawn, each bar is cut
        ' along it.
        Dim TopLine As New Entity.Line
        TopLine.Pt1(0) = 0
        TopLine.Pt1(1) = -1000
        TopLine.Pt2(0) = 0
        TopLine.Pt2(1) = 1000
        For i As Integer = 0 To BoxNum

            AddWebHookBar(DrawingLeft, DrawingRight, TopLine, WebHook(i), List)
            AddHookGuidLine(List, i, TopDonut)
        Next
    End Sub
    
    Private Sub AddHookGuidLine(ByVal L As Entity.List, ByVal Index As Short, ByVal TopDonut As XSpaceTopDeckTop)
        ' Webs without bars get no leader.
        If Not WebHook(Index) Is Nothing Then
            If WebHook(Index).Plines Is Nothing Then
                Return
            End If
            Dim DimXi() As Double = TopDonut.DimXi
            Dim BarPlines() As Entity.Pline = WebHook(Index).Plines
            Dim Center As Double = (InLine.WebCenterLine(Index).Pt1(0) + InLine.WebCenterLine(Index).Pt2(0)) / 2
            Dim Offset, GuidX, Y0, LineY As Double
            Dim TextSite As TextSite
            ' The first web is checked before the centre test, so a single web always takes this
            ' branch. A web whose centre-line midpoint lies within 0.001 of x = 0 places its guide
            ' a quarter of WebH past ToBeamCenterD. Every other web steps 0.02 in from
            ' WebRightPt1.
            If Index = 0 Then
                Offset = TopDonut.BasePt.WebLeftPt1(Index).Pt(0) + 0.02
                TextSite = Block.TextSite.Left
                GuidX = Method.GetMidPointX(DimXi, Offset)
            ElseIf Abs(Center) < 0.001 Then
                Offset = InLine.WebSec(Index).ToBeamCenterD + InLine.WebSec(Index).WebH / 4
                TextSite = Block.TextSite.Right
                GuidX = Offset
            Else
                Offset = TopDonut.BasePt.WebRightPt1(Index).Pt(0) - 0.02
                TextSite = Block.TextSite.Right
                GuidX = Method.GetMidPointX(DimXi, Offset)
            End If
            ' The leader is anchored at mid-height between the web's two max points.
            Y0 = (TopDonut.BasePt.WebLeftMaxPt(Index).Pt(1) + TopDonut.BasePt.WebRightMaxPt(Index).Pt(1)) / 2
            Dim GP(2) As Double
            GP(0) = GuidX
            GP(1) = Y0
            Dim L1 As New Entity.Line
            ' Cloned and reversed, so the moves below leave InLine's centre line untouched. After
            ' the Move, L1 runs from the anchor along the web direction.
            L1.Pt1 = CType(InLine.WebCenterLine(Index).Pt2.Clone, Double())

            L1.Pt2 = CType(InLine.WebCenterLine(Index).Pt1.Clone, Double())
            L1 = L1.Move(L1.Pt1, GP)
            L1 = L1.Extend(10, 10)
            ' Sets the leader's horizontal text line above the outer top line at the guide x,
            ' raised by 1.5 or 2 scaled text heights depending on the index style.
            If SetData.SetBar.IndexStyle = BarIndexStyle.Style1 Then
                LineY = OutLine.TopLine.GetMidYFromX(GP(0)) + 1.5 * SetData.SetDWG.DimTextH / SetData.ScaleK
            Else
                LineY = OutLine.TopLine.GetMidYFromX(GP(0)) + 2 * SetData.SetDWG.DimTextH / SetData.ScaleK
            End If
            Dim SectionLine As New Entity.Line
            SectionLine.Pt1(0) = -100
            SectionLine.Pt1(1) = LineY
            SectionLine.Pt2(0) = 100
            SectionLine.Pt2(1) = LineY
            ' Trims the guide line against a horizontal line at LineY, so its start lands on the
            ' text line.
            L1 = TrimLeft(L1, SectionLine)
            Dim TextLength As Double
            Dim StartX As Double
            If Index = 0 Then
                ' For an outer web with near-zero LeftWEBi, the start is pushed out by LeftL -
                ' LeftD1 - |Offset|. For example, LeftL 6, LeftD1 1 and Offset -3.5 give -1.5, so
                ' StartX = -5. Otherwise the trimmed guide start is used.
                If OutLine.OutSec.LeftWEBi < 0.0001 Then
                    TextLength = -(OutLine.OutSec.LeftL - OutLine.OutSec.LeftD1 - Abs(Offset))
                    StartX = Offset + TextLength
                Else
                    StartX = L1.Pt1(0)
                End If

                ' TextLength is reused here as the text run, negative so the text line extends to
                ' the left of the first web.
                If SetData.SetBar.IndexStyle = BarIndexStyle.Style1 Then
                    TextLength = -BarData.GetTextLength(SetData.SetDWG.DimTextH) / SetData.ScaleK
                Else
                    TextLength = -1.5 * SetData.SetDWG.DimTextH / SetData.ScaleK
                End If

            ElseIf Index = BoxNum Then
                ' Mirror of the first-web case, with the text running to the right.
                If OutLine.OutSec.RightWEBi < 0.0001 Then
                    TextLength = (OutLine.OutSec.RightL - OutLine.OutSec.RightD1 - Abs(Offset))
                    StartX = Offset + TextLength
                Else
                    StartX = L1.Pt1(0)
                End If

                If SetData.SetBar.IndexStyle = BarIndexStyle.Style1 Then
                    TextLength = BarData.GetTextLength(SetData.SetDWG.DimTextH) / SetData.ScaleK
                Else
                    TextLength = 1.5 * SetData.SetDWG.DimTextH / SetData.ScaleK
                End If
            Else

                Dim Web As WebSec = BeamData.Web.GetMidWeb(DonutWeb.PlaneSide, X0, Data.Webs(Index))
                Dim td1, td2 As Double
                BeamData.Web.GetWebThicknessRange(Data.Webs(Index), td1, td2)
                ' Offset cancels out, so StartX = ToBeamCenterD + td2/2 + half the first
                ' TopTopInWebXBar average spacing. For example, 3 + 0.3 + 0.1 = 3.4.
                TextLength = td2 / 2 - (Offset - Web.ToBeamCenterD)
                StartX = Offset + TextLength + Bars.XBar.TopTopInWebXBar(0).AverageSpace / 2
                If SetData.SetBar.IndexStyle = BarIndexStyle.Style1 Then
                    TextLength = BarData.GetTextLength(SetData.SetDWG.DimTextH) / SetData.ScaleK
                Else
                    TextLength = 1.5 * SetData.SetDWG.DimTextH / SetData.ScaleK
                End If
            End If

            Dim gLine As New Entity.Line

            ' Style1 starts the text line at StartX. Other styles start it where the trimmed guide
            ' meets LineY, so StartX only sets the end point.
            If SetData.SetBar.IndexStyle = BarIndexStyle.Style1 Then
                gLine.Pt1(0) = StartX
                gLine.Pt1(1) = LineY
            Else
                gLine.Pt1 = L1.Pt1
            End If

            gLine.Pt2(0) = StartX + TextLength
            gLine.Pt2(1) = LineY

            Dim G As New Block.GuideLines(SetData.SetBar, gLine)
            G.AddTextLine = True
            G.TextLineSite = Block.TextSite.Center
            G.BarIndex = Bars.HooKBar.WebHookBar(0).Index
            G.ArrowType = SetData.SetBar.GuideArrow

            ' Draws guides from the text line to every tie bar of this web and labels them with
            ' the first WebHookBar's index.
            G.GetGuides(BarPlines, L1, SetData.ScaleK)
            G.AddList(L, Nothing, SetData)

        End If
    End Sub

    ''' <summary>
    ''' Returns one of the two lines that bound a web's tie bars. Edge webs put the bounds WebH
    ''' apart starting at the centre line; inner webs put them WebH/2 either side of it. Each bound
    ''' is then moved toward the other by StartHeadToSide. For example, WebH 0.5 and StartHeadToSide
    ''' 0.03 leave a 0.44 gap.
    ''' </summary>
    Private Function GetOuterLine(ByVal i As Integer) As Entity.Line
        Dim L As Double = BarData.StartHeadToSide

        If i = 0 Then
            GetOuterLine = InLine.WebCenterLine(i)
        ElseIf i = BoxNum Then
            GetOuterLine = OffSet.OffsetAtLeft(InLine.WebCenterLine(i), InLine.WebSec(i).WebH)
        Else
            GetOuterLine = OffSet.OffsetAtLeft(InLine.WebCenterLine(i), InLine.WebSec(i).WebH / 2)
        End If
        GetOuterLine = OffSet.OffsetAtRight(GetOuterLine, L)
    End Function

    ''' <summary>
    ''' Counterpart of GetOuterLine, offset the opposite way.
    ''' </summary>
    Private Function GetInnerLine(ByVal i As Integer) As Entity.Line
        Dim L As Double = BarData.StartHeadToSide

        If i = BoxNum Then
            GetInnerLine = InLine.WebCenterLine(i)
        ElseIf i = 0 Then
            GetInnerLine = OffSet.OffsetAtRight(InLine.WebCenterLine(i), InLine.WebSec(i).WebH)
        Else
            GetInnerLine = OffSet.OffsetAtRight(InLine.WebCenterLine(i), InLine.WebSec(i).WebH / 2)
        End If
        GetInnerLine = OffSet.OffsetAtLeft(GetInnerLine, L)
    End Function

    Private Function GetDonutLine(ByVal i As Integer) As List(Of Entity.Point)
        ' Returns Nothing for every web, edge webs included, when WebRightDonut is unset. The
        ' last web reads WebLeftDonut, and the first and inner webs read WebRightDonut.
        If DonutWeb.WebRightDonut Is Nothing Then Return Nothing
        If i = 0 Then
            GetDonutLine = DonutWeb.WebRightDonut(0)
        ElseIf i = BoxNum Then
            GetDonutLine = DonutWeb.WebLeftDonut(BoxNum)
        Else
            GetDonutLine = DonutWeb.WebRightDonut(i)
        End If
    End Function

    ''' <summary>
    ''' Y of the first point of the web's list. The first web reads WebRightDonut, and the others
    ''' read WebLeftDonut. If the list is missing, it falls through and returns 0.
    ''' </summary>
    Private Function GetDonutLeft(ByVal i As Integer) As Double
        If i = 0 And (Not DonutWeb.WebRightDonut Is Nothing AndAlso Not DonutWeb.WebRightDonut(i) Is Nothing) Then
            GetDonutLeft = DonutWeb.WebRightDonut(i)(0).Pt(1)
        ElseIf i = BoxNum And (Not DonutWeb.WebLeftDonut Is Nothing AndAlso Not DonutWeb.WebLeftDonut(i) Is Nothing) Then
            GetDonutLeft = DonutWeb.WebLeftDonut(i)(0).Pt(1)
        Else
            If Not DonutWeb.WebLeftDonut Is Nothing AndAlso Not DonutWeb.WebLeftDonut(i) Is Nothing Then
                GetDonutLeft = DonutWeb.WebLeftDonut(i)(0).Pt(1)
            End If

        End If
    End Function

    ''' <summary>
    ''' Y of the last point of the same list GetDonutLeft reads, and 0 when that list is missing.
    ''' </summary>
    Private Function GetDonutRight(ByVal i As Integer) As Double
        If i = 0 And (Not DonutWeb.WebRightDonut Is Nothing AndAlso Not DonutWeb.WebRightDonut(i) Is Nothing) Then
            GetDonutRight = DonutWeb.WebRightDonut(i)(DonutWeb.WebRightDonut(i).Count - 1).Pt(1)
        ElseIf i = BoxNum And (Not DonutWeb.WebLeftDonut Is Nothing AndAlso Not DonutWeb.WebLeftDonut(i) Is Nothing) Then
            GetDonutRight = DonutWeb.WebLeftDonut(i)(DonutWeb.WebLeftDonut(i).Count - 1).Pt(1)

        Else
            If Not DonutWeb.WebLeftDonut Is Nothing AndAlso Not DonutWeb.WebLeftDonut(i) Is Nothing Then
                GetDonutRight = DonutWeb.WebLeftDonut(i)(DonutWeb.WebLeftDonut(i).Count - 1).Pt(1)
            End If

        End If
    End Function

    Friend Function GetBar(ByVal Hy As List(Of Double), ByVal CenterLine As Entity.Line, ByVal InnerLine As Entity.Line) As BarGroup
        ' Returns Nothing for missing or empty heights, so the web gets no group.
        If Hy Is Nothing OrElse Hy.Count = 0 Then Return Nothing
        Dim Plines(Hy.Count - 1) As Entity.Pline
        Dim L0(Hy.Count - 1) As Double
        Dim BL As New BarLine(BarData)
        Dim HLine As New Entity.Line
        For i As Integer = 0 To Hy.Count - 1
            HLine.Pt1(0) = -500
            HLine.Pt1(1) = Hy(i) + 0.015
            HLine.Pt2(0) = 500
            HLine.Pt2(1) = Hy(i) + 0.015
            HLine = GetTrim.Trim(HLine, CenterLine, InnerLine)
            Dim Curve As Shape.Curve = Shape.Curve.GetPLinePoint(HLine.ToPline())
            BL.StartHookDown = True
            BL.EndHookDown = True
            Plines(i) = BL.GetDetail(Curve)
            ' Straight length between the trimmed ends. For example, ends at x 2.78 and 3.22 give
            ' 0.44.
            L0(i) = Abs(HLine.Pt1(0) - HLine.Pt2(0))
        Next
        Dim Group As New BarGroup(BarData, SetData)
        ' Copies the arrays into the group rather than handing over the loop's arrays.
        Group.Plines = CType(Plines.Clone, Entity.Pline())
        Group.L0 = CType(L0.Clone, Double())
        Return Group
    End Function

    Friend Sub AddWebHookBar(ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean, ByVal TopLine As Entity.Line, ByVal Group As BarGroup, ByVal List As Entity.List)
        If Bars.HooKBar.WebHookBar Is Nothing Then Exit Sub
        If Not Group Is Nothing AndAlso Not Group.Plines Is Nothing Then
            For i As Integer = 0 To UBound(Group.Plines)
                ' Works on a copy, so trimming leaves WebHook's bars intact for later calls.
                Dim P As Entity.Pline = Group.Plines(i).Copy(False)
                ' When both halves or neither half are drawn, the bar is added whole.
                If DrawingLeft And Not DrawingRight Then
                    P = GetTrim.TrimRight(P, TopLine, False)
                ElseIf Not DrawingLeft And DrawingRight Then
                    P = GetTrim.TrimLeft(P, TopLine, False)
                End If
                ' Skips bars that the cut removed entirely or reduced to a single point.
                If Not P Is Nothing AndAlso Not P.Pts Is Nothing AndAlso P.Pts.Count > 1 Then
                    List.Add(P, SetData, "")
                End If
            Next
        End If
    End Sub
End Class
