''' <summary>
''' Draws a bridge elevation by adding polylines, lines, texts and aligned dimensions to a caller's
''' Entity.List, all in one frame bounded by StartX, EndX, MinY and MaxY. Drawing is the entry point
''' and fixes the order of work: place names first, then DrawingBeam, which loads Sheet and Ground
''' before drawing the ruler, ground line, design line, beam outlines and pier labels. After that
''' come the piers and bases, the elevation marks and finally the data table, which reuses the Sheet
''' and Ground loaded earlier. Piers, CadData, SetDwg, RouteMain, TextH, ColW and the two boundary
''' lines are only read by these methods, so they must hold values before Drawing runs. DimOff is
''' the shared vertical offset that puts span dimensions, pier center lines and pier labels at one
''' height above the design line.
''' </summary>
Public Class DrawVertical
    ''' <summary>
    ''' 控制岸边点
    ''' </summary>
    ''' <remarks></remarks>
    Private StartX, EndX, MinY, MaxY As Double

    ''' <summary>
    ''' 左右边界线
    ''' </summary>
    ''' <remarks></remarks>
    Private LeftLine, RightLine As Entity.Line


    ''' <summary>
    ''' 图号信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sheet As DataIO.RouteVatical


    ''' <summary>
    ''' 墩台基本信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Piers() As PierAltitude

    ''' <summary>
    ''' 绘图参数信息
    ''' </summary>
    ''' <remarks></remarks>
    Private CadData As SystemData.Datas

    ''' <summary>
    ''' 设置对于地面线
    ''' </summary>
    ''' <remarks></remarks>
    Private SetDwg As SetDwg

    ''' <summary>
    ''' 文字高度
    ''' </summary>
    ''' <remarks></remarks>
    Private TextH, ColW As Double

    ''' <summary>
    ''' 主线
    ''' </summary>
    ''' <remarks></remarks>
    Private RouteMain As DataIO.RouteMain

    ''' <summary>
    ''' 地面看线
    ''' </summary>
    ''' <remarks></remarks>
    Private Ground As DataIO.DataGround

    ''' <summary>
    ''' Sets the fields Drawing reads. The mileage range and heights follow Main.DrawingVertical:
    ''' from the later of the setting's start minus 10 and the first pier minus 30 to the earlier of
    ''' the setting's end plus 10 and the last pier plus 30, from the lowest pile bottom to the
    ''' highest design level. The boundary lines run upwards at StartX and EndX.
    ''' </summary>
    Public Sub New(ByVal Piers() As PierAltitude, ByVal CadData As SystemData.Datas, ByVal SetDwg As SetDwg)
        Me.Piers = Piers
        Me.CadData = CadData
        Me.SetDwg = SetDwg
        Me.RouteMain = SetDwg._routeSource
        Me.TextH = CadData.SetDWG.DimTextH
        Me.ColW = CadData.SetDWG.TextWidth
        StartX = System.Math.Max(CDbl(SetDwg.StartMileK) - 10, Piers(0).CenterX - 30)
        EndX = System.Math.Min(CDbl(SetDwg.EndMileK) + 10, Piers(UBound(Piers)).CenterX + 30)
        MinY = 1000000
        MaxY = -1000000
        For Each Pier As PierAltitude In Piers
            MaxY = System.Math.Max(MaxY, Pier.CenterDesignY)
            MinY = System.Math.Min(MinY, Pier.PileBottomY)
        Next
        LeftLine = New Entity.Line
        LeftLine.Pt1(0) = StartX : LeftLine.Pt1(1) = MinY - 1000
        LeftLine.Pt2(0) = StartX : LeftLine.Pt2(1) = MaxY + 1000
        RightLine = New Entity.Line
        RightLine.Pt1(0) = EndX : RightLine.Pt1(1) = MinY - 1000
        RightLine.Pt2(0) = EndX : RightLine.Pt2(1) = MaxY + 1000
    End Sub

    ''' <summary>
    ''' The order matters: DrawingTable needs the Sheet and Ground that DrawingBeam creates, and
    ''' DrawingName needs Piers to hold at least one entry.
    ''' </summary>
    Public Overloads Sub Drawing(ByVal List As Entity.List)
        '绘制起终点名称
        Call DrawingName(List)
        '绘制梁截面
        Call DrawingBeam(List)
        '绘制墩台柱
        Call DrawingPier(List)
        '标注高程
        Call GetDim(List)
        '绘制数据表
        Call DrawingTable(List)
    End Sub

    ''' <summary>
    ''' 绘制梁透视图
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub DrawingBeam(ByVal List As Entity.List)
        '读
        Me.Sheet = New DataIO.RouteVatical(Me.RouteMain)
        ' GetCurve runs right after construction so Sheet holds its curve before
        ' DrawingVerticalSection, DrawingBeamOutline and the table read it; calling DrawingBeam
        ' again replaces both Sheet and Ground.
        Me.Sheet.GetCurve()
        Me.Ground = New DataIO.DataGround(Me.RouteMain)
        ' Input loads the ground data that DrawingGround then reads through GroundPLine.
        Me.Ground.Input()
        '标尺
        Call CreateRuler(List)
        '地面线
        Call DrawingGround(Me.Ground, List)
        '绘制梁截面
        Call DrawingVerticalSection(Sheet, List)
        '绘制梁跨
        Call DrawingBeamOutline(List)
        '绘制墩台索引
        Call DrawingPierIndex(List)
    End Sub

    ''' <summary>
    ''' 标注高程
    ''' </summary>
    ''' <param name="List"></param>
    ''' <remarks></remarks>
    Public Sub GetDim(ByVal List As Entity.List)
        ' One DimPierFront writes every elevation mark into List; the three calls share the same
        ' StartX, EndX and Piers, giving pier, base and pile marks in that order.
        Dim BeamD As New DimPierFront(Me.CadData, List)
        Call BeamD.GetPierAtitude(Me.StartX, Me.EndX, Me.Piers)
        Call BeamD.GetBaseAtitude(Me.StartX, Me.EndX, Me.Piers)
        Call BeamD.GuidePiles(Me.StartX, Me.EndX, Me.Piers)
    End Sub

    ''' <summary>
    ''' 绘制数据表格
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DrawingTable(ByVal List As Entity.List)
        Dim Alignment As New DataIO.Datas(Me.RouteMain)
        ' GetDatas must fill the alignment data before it is handed to the table builder below.
        Call Alignment.GetDatas()
        '-------------------------------------------------------------------------
        Dim PiersList As New vTable(Me.Ground, Me.Sheet, Me.Piers, Me.CadData)
        PiersList.StartX = Me.StartX
        PiersList.EndX = Me.EndX
        ' The table's base line sits ten text heights under the lowest drawing height, e.g. MinY
        ' 12 with TextH 0.5 puts it at 7.
        PiersList.BaseY0 = Me.MinY - 10 * Me.TextH
        PiersList.MaxTopH = Me.MaxY
        Call PiersList.DrawingTable(List, Alignment)
    End Sub

    ''' <summary>
    ''' 创建竖标尺
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateRuler(ByVal List As Entity.List)
        Dim Ruler As New Ruler
        ' The ruler stands 10 units left of StartX and runs from two units under the floor of MinY
        ' to four above the floor of MaxY; MinY 12.7 and MaxY 30.2 give a span from 10 to 34.
        Ruler.CenterX = Me.StartX - 10
        Ruler.StartHeight = Int(Me.MinY) - (2)
        Ruler.EndHeight = Int(Me.MaxY) + 4
        ' Drawings with ScaleK above 1.2 get a narrower ruler with a finer step of 2; all others
        ' get width 1 and step 5.
        If Me.CadData.ScaleK > 1.2 Then
            Ruler.Width = 0.5
            Ruler.HeightStep = 2
        Else
            Ruler.Width = 1
            Ruler.HeightStep = 5
        End If
        Ruler.ScaleK = Me.CadData.ScaleK
        Ruler.TextHeight = Me.CadData.SetDWG.DimTextH
        ' GetRuler has to build the ruler before AddList puts it into List.
        Call Ruler.GetRuler()
        Call Ruler.AddList(List)

    End Sub


    ''' <summary>
    ''' 创建地面线
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DrawingGround(ByVal Ground As DataIO.DataGround, ByVal List As Entity.List)
        Dim PLine As Entity.Pline = Ground.GroundPLine
        ' The ground polyline is cut first at LeftLine and then at RightLine, so only the part
        ' between the boundaries is drawn; when trimming leaves Nothing, no ground line is added.
        PLine = Entity.GetTrim.TrimLeft(PLine, Me.LeftLine)
        PLine = Entity.GetTrim.TrimRight(PLine, Me.RightLine)
        If PLine Is Nothing = False Then
            PLine.Layer = ResourceStrings.ResourceLookup.GetString(148)
            PLine.LineTypeScale = 0.2
            List.PLines.Add(PLine)
        End If
    End Sub

    ''' <summary>
    ''' 绘制爆段线和中线
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DrawingVerticalSection(ByVal vSec As DataIO.RouteVatical, ByVal List As Entity.List)
        Dim PLine As Entity.Pline = vSec.GetPLine(0.5, 1, 1)
        ' The design line is cut at both boundaries in one Trim call; a Nothing result adds
        ' nothing, as with the ground line.
        PLine = Entity.GetTrim.Trim(PLine, Me.LeftLine, Me.RightLine)
        If PLine Is Nothing = False Then
            PLine.Layer = ResourceStrings.ResourceLookup.GetString(168)
            PLine.LineTypeScale = 0.2
            List.PLines.Add(PLine)
        End If

    End Sub

    ''' <summary>
    ''' 添加地名
    ''' </summary>
    ''' <param name="List"></param>
    ''' <remarks></remarks>
    Private Sub DrawingName(ByVal List As Entity.List)
        Dim ArClosed As Entity.ArrowClosed

        Dim PT0(2), Pt1(2), S1(2), E1(2) As Double
        ' The start name is keyed to the first pier and the end name to the last, both six text
        ' heights above the beam top at that pier's center.
        PT0(0) = Me.Piers(0).CenterX
        PT0(1) = Me.Piers(0).PierCenterBeamTopY + 6 * Me.TextH

        Pt1(0) = Me.Piers(UBound(Me.Piers)).CenterX
        Pt1(1) = Me.Piers(UBound(Me.Piers)).PierCenterBeamTopY + 6 * Me.TextH

        '起点名称
        If Me.RouteMain.NameA <> "" Then
            ' The arrow length is (3 + 3.9 × name length) text heights, and the arrow ends ten
            ' text heights left of the first pier; a 4-character name with TextH 1 gives length
            ' 18.6, spanning X − 28.6 to X − 10.
            S1(0) = PT0(0) - (3 + 1.3 * Len(Me.RouteMain.NameA) * 3) * Me.TextH - 10 * Me.TextH
            S1(1) = PT0(1)
            E1(0) = S1(0) + (3 + 1.3 * Len(Me.RouteMain.NameA) * 3) * Me.TextH
            E1(1) = PT0(1)
            ArClosed = New Entity.ArrowClosed


            ' Clone gives the arrow its own point arrays, so reusing S1 and E1 for the end name
            ' below does not move the start arrow.
            ArClosed.VertexPt = S1.Clone
            ArClosed.EndPt = E1.Clone
            ArClosed.Text = Me.RouteMain.NameA
            ArClosed.TextH = 3 * TextH
            ArClosed.ArrowSize = 3 * TextH
            ArClosed.ArrowAtLeft = True
            ArClosed.TextAtLeft = True
            Call ArClosed.AddList(List)
        End If

        '终点终点名称
        If Me.RouteMain.NameB <> "" Then
            ' The end arrow mirrors the start one: the same length formula, covering from ten text
            ' heights right of the last pier outward, with arrow and text on the right.
            S1(0) = Pt1(0) + (3 + 1.3 * Len(Me.RouteMain.NameB) * 3) * Me.TextH + 10 * Me.TextH
            S1(1) = Pt1(1)
            E1(0) = S1(0) - (3 + 1.3 * Len(Me.RouteMain.NameB) * 3) * Me.TextH
            E1(1) = Pt1(1)

            ArClosed = New Entity.ArrowClosed

            ArClosed.VertexPt = S1.Clone
            ArClosed.EndPt = E1.Clone
            ArClosed.Text = Me.RouteMain.NameB
            ArClosed.TextH = 3 * TextH
            ArClosed.ArrowSize = 3 * TextH
            ArClosed.ArrowAtLeft = False
            ArClosed.TextAtLeft = False
            Call ArClosed.AddList(List)
        End If

    End Sub
    ''' <summary>
    ''' 绘制梁跨
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DrawingBeamOutline(ByVal List As Entity.List)
        '获取桩号信息
        Dim AddBeam As New BeamsSite(Me.RouteMain)
        ' Input and GetPlusData must both run before Datas is read by BeamOutLine and by the span
        ' loop below.
        Call AddBeam.Input()
        Call AddBeam.GetPlusData()
        Dim MinGap As Double = Me.SetDwg.MinGap        '最小间跨
        '获取梁截面轮廓
        Dim OutLineObj As New BeamOutLine(AddBeam.Datas)
        ' Each beam outline is shaped against the design curve in Sheet, the drawing scale and the
        ' minimum gap; entries returned as Nothing are skipped.
        Dim PLines() As Entity.Pline = OutLineObj.GetBeamOutline(Me.Sheet, Me.CadData.ScaleK, MinGap)
        Dim I As Integer
        For I = 0 To UBound(PLines)
            If PLines(I) Is Nothing = False Then
                PLines(I).Layer = ResourceStrings.ResourceLookup.GetString(192)
                List.PLines.Add(PLines(I))
            End If
        Next

        '标注梁跨
        Dim Lin As Entity.Line
        Dim SpanGap As Double
        Dim Dim1 As Entity.DimAligned
        I = 0
        Do
            If AddBeam.Datas(I).BeamDirFile <> "" Then '绘制梁跨
                '标注梁跨
                For J As Integer = 0 To AddBeam.Datas(I).Size.SpanNum - 1
                    Dim SpnXp1, SpnXP2, SpnYp1, SpnYp2 As Double
                    SpnXp1 = Me.Piers(I + J - 1).CenterX
                    SpnXP2 = Me.Piers(I + J).CenterX
                    SpnYp1 = Me.Piers(I + J - 1).CenterDesignY
                    SpnYp2 = Me.Piers(I + J).CenterDesignY
                    Lin = New Entity.Line
                    Lin.Pt1(0) = SpnXp1
                    Lin.Pt2(0) = SpnXP2
                    ' With DimBeamGap set, the span text shows the stored span length SpansL(J);
                    ' otherwise it shows the X distance between the two pier centers, e.g. 30 for
                    ' centers at 100 and 130.
                    If Me.SetDwg.DimBeamGap = True Then '标注梁间缝
                        SpanGap = AddBeam.Datas(I).Size.SpansL(J)
                    Else
                        SpanGap = SpnXP2 - SpnXp1
                    End If
                    ' Both ends are lifted by DimOff above the design height at their own piers,
                    ' so the dimension follows the grade.
                    Lin.Pt1(1) = SpnYp1 + Me.DimOff
                    Lin.Pt2(1) = SpnYp2 + Me.DimOff
                    Dim1 = New Entity.DimAligned(Me.CadData)
                    Dim1.BaseLine = Lin.Copy
                    Dim1.TextReplace = (Me.CadData.DimTextReplace(SpanGap))
                    Dim1.TextDistance = 0
                    List.Adims.Add(Dim1)
                    '绘制梁间缝
                    If Me.SetDwg.DimBeamGap = True Then
                        Lin = New Entity.Line()
                        SpnXp1 = Me.Piers(I + J - 1).CenterX
                        SpnYp1 = Me.Piers(I + J - 1).CenterDesignY
                        If J = 0 Then
                            SpanGap = Me.SetDwg.MinGap
                            Lin.Pt1(0) = SpnXp1
                            Lin.Pt2(0) = SpnXp1 + SpanGap
                        ElseIf J = AddBeam.Datas(I).Size.SpanNum - 1 Then
                            SpanGap = Me.SetDwg.MinGap
                            Lin.Pt1(0) = SpnXp1 - SpanGap
                            Lin.Pt2(0) = SpnXp1
                        End If
                        Lin.Pt1(1) = SpnYp1 + 1 * TextH
                        Lin.Pt2(1) = SpnYp1 + 1 * TextH
                        Dim1 = New Entity.DimAligned(Me.CadData)
                        Dim1.BaseLine = Lin.Copy
                        Dim1.TextReplace = (Me.CadData.DimTextReplace(SpanGap))
                        ' The text offset is −(DimOff − TextH), e.g. −8.5 when DimOff is 10.5 and
                        ' TextH is 2.
                        Dim1.TextDistance = -(Me.DimOff - 1 * Me.TextH)
                        List.Adims.Add(Dim1)
                    End If
                Next
                I = I + System.Math.Max(AddBeam.Datas(I).Size.SpanNum, 1)
            Else
                I = I + 1
            End If
        Loop While I < UBound(AddBeam.Datas) + 1

    End Sub

    ''' <summary>
    ''' Each pier with PierProperty set gets a center line, its body and pads, support center lines,
    ''' height dimensions, then its base, piles and pile center lines; piers without PierProperty
    ''' are skipped entirely.
    ''' </summary>
    Public Sub DrawingPier(ByVal List As Entity.List)
        Dim PLs As List(Of Entity.Pline) = Nothing
        Dim PadPls As List(Of Entity.Pline) = Nothing
        Dim Lis As List(Of Entity.Line) = Nothing

        ' S0 is never assigned, so it stays at the origin for every ChangeCoord call, while E0 is
        ' reset for each pier and again for its base.
        Dim S0(2), E0(2) As Double
        Dim WidthX As Double '桩头中心距
        For I As Integer = 0 To UBound(Me.Piers)
            Dim Pier As PierAltitude = Me.Piers(I)
            If Pier.Site.PierProperty Is Nothing = True Then Continue For
            '竖线
            Dim Lin As New Entity.Line
            Lin.Pt1(0) = Pier.CenterX
            ' The center line starts at the same height as the pier label leaders (DimOff plus one
            ' dimension text height above the design line) and ends three text heights below the
            ' base top.
            Lin.Pt1(1) = Pier.CenterDesignY + Me.DimOff + Me.CadData.SetDWG.DimTextH
            Lin.Pt2(0) = Pier.CenterX
            Lin.Pt2(1) = Pier.BaseTopY - 3 * Me.TextH
            Lin.Layer = ResourceStrings.ResourceLookup.GetString(212)
            Lin.LineTypeScale = 0.1 * Me.TextH
            List.Lines.Add(Lin)
            '创建墩柱柱
            Dim DrawObj As FrontPier

            E0(0) = Pier.CenterX + Pier.PierEx
            E0(1) = Pier.PierTopCenterY

            ' Abutments are drawn by FrontAbutment and all other supports by FrontPier, through
            ' the same GetPierFrontLines call, which fills PLs and Lis.
            If Pier.PierSupportType <> DataIO.PierSupportIndex.桥台 Then
                DrawObj = New FrontPier(Me.CadData, Me.Piers(I), List)
                Call DrawObj.GetPierFrontLines(Me.Piers(I), Me.Piers(I).Site.PierHeight, PLs, Lis)
            Else
                DrawObj = New FrontAbutment(Me.CadData, Me.Piers(I), List)
                Call DrawObj.GetPierFrontLines(Me.Piers(I), Me.Piers(I).Site.PierHeight, PLs, Lis)
            End If
            ' An end abutment is mirrored about the vertical line X = −PierEx, so it faces the
            ' opposite way to a start abutment.
            If Pier.PierType = PierTypeID.终点桥台 Then
                Mirror(-Pier.PierEx, PLs)
                Mirror(-Pier.PierEx, Lis)
            End If
            Call Entity.ChangeCoord.GetPlines(PLs, S0, E0, 0, 1, "", Nothing, List, False)
            Call Entity.ChangeCoord.Getlines(Lis, S0, E0, 0, 1, "", Nothing, List, False)

            ' GetPadPLine receives Lis and PLs again, and the two are placed a second time with
            ' the same S0 and E0.
            Call DrawObj.GetPadPLine(Me.Piers(I), Lis, PLs)

            Call Entity.ChangeCoord.GetPlines(PLs, S0, E0, 0, 1, "", Nothing, List, False)
            Call Entity.ChangeCoord.Getlines(Lis, S0, E0, 0, 1, "", Nothing, List, False)

            '轴承中心线
            If Pier.PierType = PierTypeID.边跨连接墩 Or Pier.PierType = PierTypeID.终点桥墩 Or Pier.PierType = PierTypeID.终点桥台 Then
                Lin = New Entity.Line
                Lin.Pt1(0) = Pier.CenterX + Pier.LeftSupportX
                Lin.Pt1(1) = Pier.PierTopCenterY + Math.Min(2, Pier.LeftBeamSumH / 2)
                Lin.Pt2(0) = Lin.Pt1(0)
                Lin.Pt2(1) = Pier.PierTopLeftY - 1
                Lin.Layer = ResourceStrings.ResourceLookup.GetString(236)
                Lin.LineTypeScale = 0.1
                List.Lines.Add(Lin)
            End If

            ' The right-side line follows the same rule for 边跨连接墩, 起点桥墩 and 起点桥台, so a 边跨连接墩 gets
            ' both lines.
            If Pier.PierType = PierTypeID.边跨连接墩 Or Pier.PierType = PierTypeID.起点桥墩 Or Pier.PierType = PierTypeID.起点桥台 Then
                Lin = New Entity.Line
                Lin.Pt1(0) = Pier.CenterX + Pier.RightSupportX
                Lin.Pt1(1) = Pier.PierTopCenterY + Math.Min(2, Pier.RightBeamSumH / 2)
                Lin.Pt2(0) = Lin.Pt1(0)
                Lin.Pt2(1) = Pier.PierTopRightY - 1
                Lin.Layer = ResourceStrings.ResourceLookup.GetString(260)
                Lin.LineTypeScale = 0.1
                List.Lines.Add(Lin)
            End If

            ' Half the base bottom length puts the height dimensions at the left edge of the base
            ' bottom, e.g. 3 left of center for a base 6 long.
            WidthX = Pier.BaseSize.BottomLengthX / 2
            Call Me.DimPierHeights(Me.Piers(I), WidthX, Me.CadData.SetDWG.DimTextH * 1.5, Me.CadData.SetDWG.DimTextH * 2, List)


            '创建承台
            E0(0) = Pier.CenterX + Pier.PierEx + Pier.BaseEx
            E0(1) = Pier.BaseTopY
            PLs = Pier.BaseSolid.Front.GeBasePlines
            Dim LayerPline As Entity.Pline = Pier.BaseSolid.Front.GeLayerPline
            ' The layer outline is appended to the base polylines so both go through one placement
            ' call.
            PLs.Add(LayerPline)
            PadPls = Pier.BaseSolid.Front.GetPileOutLine(Me.Piers(I).Site.PileLength)
            Lis = FrontPier.GetPileCenterLine(Me.Piers(I), Me.Piers(I).Site.PileLength)

            ' For an end abutment, base, piles and pile center lines are mirrored about X =
            ' −PierEx − BaseEx.
            If Pier.PierType = PierTypeID.终点桥台 Then
                Mirror(-Pier.PierEx - Pier.BaseEx, PLs)
                Mirror(-Pier.PierEx - Pier.BaseEx, PadPls)
                Mirror(-Pier.PierEx - Pier.BaseEx, Lis)
            End If

            ' Each group goes on its own layer name from the resource table; only the pile center
            ' lines pass True as the last argument.
            Entity.ChangeCoord.GetPlines(PLs, S0, E0, 0, 1, ResourceStrings.ResourceLookup.GetString(284), Nothing, List, False)
            Entity.ChangeCoord.GetPlines(PadPls, S0, E0, 0, 1, ResourceStrings.ResourceLookup.GetString(304), Nothing, List, False)
            Entity.ChangeCoord.Getlines(Lis, S0, E0, 0, 1, ResourceStrings.ResourceLookup.GetString(324), Nothing, List, True)
        Next

    End Sub
    ''' <summary>
    ''' 镜像
    ''' </summary>
    ''' <param name="X"></param>
    ''' <param name="PLs"></param>
    ''' <remarks></remarks>
    Public Shared Sub Mirror(ByVal X As Double, ByRef PLs As List(Of Entity.Pline))
        ' The mirror line is a vertical segment through X; its ±100 ends only fix the direction.
        ' Each entry is replaced by the polyline Mirror returns, Nothing entries stay as they are,
        ' and a Nothing list makes the call do nothing.
        If PLs Is Nothing Then Exit Sub
        Dim Lin As New Entity.Line
        Lin.Pt1(0) = X
        Lin.Pt1(1) = -100
        Lin.Pt2(0) = X
        Lin.Pt2(1) = 100

        For I As Integer = 0 To PLs.Count - 1
            If PLs(I) Is Nothing = True Then Continue For
            Dim NewPline As Entity.Pline = PLs(I).Mirror(Lin)
            PLs(I) = NewPline
        Next
    End Sub

    ''' <summary>
    ''' Works like the polyline overload, but Lis must not be Nothing, since Lis.Count is read
    ''' without a check.
    ''' </summary>
    Public Shared Sub Mirror(ByVal X As Double, ByRef Lis As List(Of Entity.Line))
        Dim MrLin As New Entity.Line
        MrLin.Pt1(0) = X
        MrLin.Pt1(1) = -100
        MrLin.Pt2(0) = X
        MrLin.Pt2(1) = 100
        For I As Integer = 0 To Lis.Count - 1
            If Lis(I) Is Nothing = True Then Continue For
            Dim NewLine As Entity.Line = Lis(I).Mirror(MrLin)
            Lis(I) = NewLine
        Next
    End Sub

    ''' <summary>
    ''' 注墩台标识
    ''' </summary>
    ''' <param name="List"></param>
    ''' <remarks></remarks>
    Public Sub DrawingPierIndex(ByVal List As Entity.List)
        Dim Lin As Entity.Line

        Dim Xc, Yc As Double
        Dim CenterK As String
        Dim SflPt(2), PierPt(2), TextPt(2) As Double

        Dim MaxNameW As Double = 0
        ' The first pass finds the longest station text so every leader gets the same length and
        ' all circles line up.
        For I As Integer = 0 To UBound(Me.Piers)
            Dim Pier As PierAltitude = Me.Piers(I)
            MaxNameW = Math.Max(MaxNameW, Len(Pier.Site.CenterK))
        Next
        ' Leader length is 0.7 × longest length × ColW + 2 text heights, never under 10 text
        ' heights; 9 characters with ColW 1 and TextH 1 give 8.3, raised to 10.
        MaxNameW = 0.7 * MaxNameW * Me.ColW + 2 * TextH
        MaxNameW = Math.Max(10 * TextH, MaxNameW)

        For I As Integer = 0 To UBound(Me.Piers)
            Dim Pier As PierAltitude = Me.Piers(I)
            '绘制桩号标识
            Xc = Pier.CenterX
            Yc = Pier.CenterDesignY

            CenterK = Pier.Site.CenterK

            ''标识桩号
            SflPt(0) = Xc
            SflPt(1) = Yc + Me.DimOff + CadData.SetDWG.DimTextH
            Dim Txt = New Entity.Text
            Txt.TextString = CenterK
            Txt.Height = CadData.SetDWG.DimTextH
            Txt.TextStyle = ResourceStrings.ResourceLookup.GetString(348)
            ' With TiltMile the leader runs at 45 degrees, each axis offset by MaxNameW/1.414 so
            ' its length stays about MaxNameW, and the text is turned 45 degrees (Atan(1));
            ' otherwise the leader is vertical and the text turned 90 degrees.
            If Me.SetDwg.TiltMile = True Then
                PierPt(0) = Xc + MaxNameW / 1.414
                PierPt(1) = SflPt(1) + MaxNameW / 1.414
                Txt.InsertPt(0) = SflPt(0) + 0.5 * TextH
                Txt.InsertPt(1) = SflPt(1) + 1 * TextH
                Txt.Angle = Math.Atan(1)
            Else
                PierPt(0) = Xc
                PierPt(1) = SflPt(1) + MaxNameW
                Txt.InsertPt(0) = SflPt(0) - 0.5 * TextH
                Txt.InsertPt(1) = SflPt(1) + 1 * TextH
                Txt.Angle = 2 * Math.Atan(1)
            End If

            List.Texts.Add(Txt)
            Lin = New Entity.Line
            ' Clone keeps each line's points apart from SflPt and PierPt, which are overwritten
            ' for the next pier.
            Lin.Pt1 = SflPt.Clone
            Lin.Pt2 = PierPt.Clone

            Lin.Layer = ResourceStrings.ResourceLookup.GetString(358)
            List.Lines.Add(Lin)

            '墩台标识号
            TextPt = Maths.Geometry.PointAtLine(-1.6 * TextH, PierPt, SflPt)
            Dim PierID As Entity.TextInCircle = New Entity.TextInCircle
            PierID.Center = TextPt
            PierID.Radius = 1.6 * TextH
            PierID.TextString = Pier.Site.PiernumID
            Call PierID.GetList(List)
        Next

    End Sub

    ''' <summary>
    ''' 绘制承台和墩柱高度
    ''' </summary>
    ''' <param name="Pier"></param>
    ''' <param name="X"></param>
    ''' <param name="DimBaseLineX"></param>
    ''' <param name="DorP1Y"></param>
    ''' <remarks></remarks>
    Private Sub DimPierHeights(ByVal Pier As PierAltitude, ByVal X As Double, ByVal DimBaseLineX As Double, ByVal DorP1Y As Double, ByVal List As Entity.List)
        ' Dimensions stack on one vertical line X left of the pier center: pile, base, pier body
        ' and, when a top beam solid exists, the cap. Each text is Pt2 minus Pt1, and consecutive
        ' dimensions share their end heights.
        Dim Topy As Double = Pier.PierTopCenterY
        Dim DimBaseX As Double = Pier.CenterX - X
        Dim [Dim] As Entity.DimAligned
        ' When the top beam solid has sections, Topy moves by the Y0 of its last input section,
        ' and the part between Topy and PierTopCenterY is dimensioned on its own; a Y0 of −1.5
        ' reads 1.5.
        If Pier.TopBeamSolid.Size.SecCount > 0 And Pier.TopBeamSolid.Solid Is Nothing = False Then
            Topy = Pier.PierTopCenterY + Pier.TopBeamSolid.Size.InputSec(Pier.TopBeamSolid.Size.InputSec.Count - 1).Y0
            '墩顶标注

            [Dim] = New Entity.DimAligned(Me.CadData)
            [Dim].BaseLine = New Entity.Line
            [Dim].BaseLine.Pt1(0) = DimBaseX
            [Dim].BaseLine.Pt1(1) = Topy
            [Dim].BaseLine.Pt2(0) = DimBaseX
            [Dim].BaseLine.Pt2(1) = Pier.PierTopCenterY
            [Dim].TextReplace = (Me.CadData.DimTextReplace([Dim].BaseLine.Pt2(1) - [Dim].BaseLine.Pt1(1)))
            [Dim].TextDistance = -DimBaseLineX

            List.Adims.Add([Dim])
        End If
        '墩里标注
        [Dim] = New Entity.DimAligned(Me.CadData)
        [Dim].BaseLine = New Entity.Line
        [Dim].BaseLine.Pt1(0) = DimBaseX
        [Dim].BaseLine.Pt1(1) = Pier.BaseTopY
        [Dim].BaseLine.Pt2(0) = DimBaseX
        [Dim].BaseLine.Pt2(1) = Topy
        ' The body dimension then runs from the base top to Topy, e.g. from 10 to 22 reads 12.
        [Dim].TextReplace = (Me.CadData.DimTextReplace([Dim].BaseLine.Pt2(1) - [Dim].BaseLine.Pt1(1)))
        [Dim].TextDistance = -DimBaseLineX

        List.Adims.Add([Dim])

        '承台厚度标注
        [Dim] = New Entity.DimAligned(Me.CadData)
        [Dim].BaseLine = New Entity.Line
        [Dim].BaseLine.Pt1(0) = DimBaseX
        [Dim].BaseLine.Pt1(1) = Pier.BaseBottomY
        [Dim].BaseLine.Pt2(0) = DimBaseX
        [Dim].BaseLine.Pt2(1) = Pier.BaseTopY
        [Dim].TextReplace = Me.CadData.DimTextReplace([Dim].BaseLine.Pt2(1) - [Dim].BaseLine.Pt1(1))
        [Dim].TextDistance = -DimBaseLineX

        List.Adims.Add([Dim])

        '桩长标注
        [Dim] = New Entity.DimAligned(Me.CadData)
        [Dim].BaseLine = New Entity.Line
        [Dim].BaseLine.Pt1(0) = DimBaseX
        [Dim].BaseLine.Pt1(1) = Pier.PileBottomY
        [Dim].BaseLine.Pt2(0) = DimBaseX
        [Dim].BaseLine.Pt2(1) = Pier.BaseBottomY
        [Dim].TextReplace = (Me.CadData.DimTextReplace([Dim].BaseLine.Pt2(1) - [Dim].BaseLine.Pt1(1)))
        [Dim].TextDistance = -DimBaseLineX

        List.Adims.Add([Dim])
        '基层厚度
        If Pier.BaseSolid.Size.LayerHeight > 0.01 Then
            DimBaseX = Pier.CenterX + Math.Abs(X)
            [Dim] = New Entity.DimAligned(Me.CadData)
            [Dim].BaseLine = New Entity.Line
            [Dim].BaseLine.Pt1(0) = DimBaseX
            [Dim].BaseLine.Pt1(1) = Pier.BaseBottomY - Pier.BaseSolid.Size.LayerHeight
            [Dim].BaseLine.Pt2(0) = DimBaseX
            [Dim].BaseLine.Pt2(1) = Pier.BaseBottomY
            [Dim].TextReplace = (Me.CadData.DimTextReplace([Dim].BaseLine.Pt2(1) - [Dim].BaseLine.Pt1(1)))
            [Dim].TextDistance = (DorP1Y)
            [Dim].TextMoveDir = Entity.TextMoveDirection.NewPoint

            List.Adims.Add([Dim])
        End If

    End Sub

    ''' <summary>
    ''' The offset is 3·ColW·TextH + 1/TextH, plus 2·ColW·TextH more when beam gaps are dimensioned;
    ''' ColW 1 and TextH 2 give 6.5, or 10.5 with gaps. A TextH of zero makes the 1/TextH term
    ''' infinite.
    ''' </summary>
    Public ReadOnly Property DimOff() As Double
        Get
            If Me.SetDwg.DimBeamGap = True Then '标注梁间缝
                Return 3 * Me.ColW * Me.TextH + 1 / Me.TextH + 2 * Me.ColW * Me.TextH
            Else
                Return 3 * Me.ColW * Me.TextH + 1 / Me.TextH
            End If
        End Get
    End Property
End Class
