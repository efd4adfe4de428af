Option Strict Off
Imports Entity
Imports System.Math
Imports Maths

''' <summary>
''' Turns the segments loaded into Data into plan entities and labels. Drawing chains GetList
''' and OpenDXF, and GetList fills one shared Entity.List in a fixed order: route geometry, then
''' key-point labels, then station labels.
''' </summary>
Public Class RouteDrawing
    '输入数据
    Private Data As Datas
    Private RouteMain As RouteMain
    Private UserID As String
    Private P_TextHeight As Double
    Public Property CurveTextDir As TextDirection
    Public Enum TextDirection
        Left
        Center
        Right
        CenterCenter
    End Enum
    ''' <summary>
    ''' The segment data is read once, here, so every later drawing call works from this
    ''' snapshot of RouteMain.
    ''' </summary>
    Public Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
        Me.UserID = RouteMain.UserID
        Me.Data = New Datas(RouteMain)
        Me.Data.GetDatas()
    End Sub
    '文字高度(m),<0.01时设为1
    Public Property TextHeight() As Double
        Set(ByVal value As Double)
            P_TextHeight = value
        End Set
        Get
            ' Only the value that is read is replaced. Setting 0.005 keeps 0.005 in
            ' P_TextHeight, but TextHeight reads back as 1.
            Dim H As Double = P_TextHeight
            If H < 0.01 Then H = 1.0#
            TextHeight = H
        End Get
    End Property

    ''' <summary>
    ''' MinPt and MaxPt start as Nothing and are created through ByRef inside EntitiesOutput.
    ''' GetList must therefore run before OpenDXF, which uses them as the drawing extent.
    ''' </summary>
    Public Sub Drawing()
        Dim List As Entity.List = New Entity.List
        Dim MinPt() As Double = Nothing
        Dim MaxPt() As Double = Nothing
        GetList(List, MinPt, MaxPt)

        OpenDXF(UserID, MinPt, MaxPt, List)
    End Sub

    Public Sub GetList(ByVal List As Entity.List, ByRef MinPt() As Double, ByRef MaxPt() As Double)
        EntitiesOutput(List, MinPt, MaxPt)
        ' The key-point window is StartMile to LastMile, so the route start and the route end
        ' are both labelled.
        AddCurvePtsText(Data.StartMile, Data.LastMile, Data, TextHeight, CurveTextDir, List)
        ' Stations are requested at 20-unit spacing over the full mileage range.
        AddDivideText(Data.StartMile, Data.LastMile, Data, 20, TextHeight, List)
    End Sub
    '打开Dxf文件
    Public Shared Sub OpenDXF(ByVal UserID As String, ByVal MinPt() As Double, ByVal MaxPt() As Double, ByVal List As Entity.List)
        ' SystemData is loaded for the same UserID that chooses the file name. The file is
        ' written before it is opened and zoomed to MinPt and MaxPt.
        Dim Dxf As CadDxf.AddDxf

        Dim SysDatas As SystemData.Datas = New SystemData.Datas(UserID)
        SysDatas.GetData()

        Dxf = New CadDxf.AddDxf(SysDatas, MinPt, MaxPt)
        Dxf.AddList(List)
        Dim DxfFileName As String = Method.GetDxfFileName(UserID)
        Dxf.WriteFile(DxfFileName)

        Dim Drawing As Entity.Drawing
        Drawing = New Entity.Drawing(Nothing, SysDatas, False, True)
        Drawing.OpenDxfFile(DxfFileName)
        Drawing.ZoomWindow(MinPt, MaxPt)
    End Sub
    ''' <summary>
    ''' Each segment is drawn on a layer chosen from its two radii Ri and Rj. EndStake is
    ''' carried across iterations, and the last segment's end fixes the extent.
    ''' </summary>
    Private Sub EntitiesOutput(ByVal List As Entity.List, ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Dim R As Double
        Dim K As Integer, N As Integer, Arc As ARC, Line As Line, Pline As Pline
        Dim ArcCenter() As Double, StartPt() As Double, OldEndPt() As Double
        Dim ArcRadius, SearchArcRadius As Double
        '平面图
        Dim StartPt0() As Double = New Double(2) {}
        Dim EndPt0() As Double = New Double(2) {}
        Dim EndStake() As Double = New Double(2) {}
        Line = New Line
        Arc = New ARC
        StartPt = New Double(2) {}
        OldEndPt = New Double(2) {}
        For K = 0 To Data.SegNum - 1
            ' Segments of length 0.001 or less draw nothing, and EndStake keeps the value from
            ' the previous drawn segment.
            If Data.SEG(K).Length > 0.001 Then
                ArcRadius = Data.SEG(K).Ri
                SearchArcRadius = Data.SEG(K).Rj
                StartPt0 = Data.SEG(K).StartPt.Clone
                EndPt0 = Data.SEG(K).DirPt.Clone

                ArcRadius = Data.SEG(K).Ri
                SearchArcRadius = Data.SEG(K).Rj
                R = Data.SEG(K).Length

                ' GetCurvePt at the full length gives the segment's end point. The arc angles
                ' and the extent use it.
                EndStake = Data.SEG(K).GetCurvePt(R)
                ' Both radii at 999999 or more count as a straight. It runs from StartPt0
                ' towards DirPt for exactly the segment length.
                If ArcRadius >= 999999 And SearchArcRadius >= 999999 Then
                    Line = New Line
                    Line.Pt1 = StartPt0.Clone
                    Line.Pt2 = Maths.Geometry.PointAtLine(R, StartPt0, EndPt0)
                    Line.Layer = "直线段"
                    Line.LineType = "Center"
                    Line.LineTypeScale = 0.2
                    List.Lines.Add(Line.Copy)
                ElseIf Abs(ArcRadius - SearchArcRadius) < 1 Then
                    Arc = New ARC
                    ArcCenter = New Double(2) {}
                    ' The two branches swap which end supplies StartAngle, so the start point
                    ' and the end stake trade roles between right and left turns.
                    If Data.SEG(K).TurnLeft = False Then
                        ArcCenter = Maths.Geometry.LeftPoint(EndPt0, StartPt0, ArcRadius)
                        Arc.StartAngle = Maths.Geometry.Angle(EndStake(0) - ArcCenter(0), EndStake(1) - ArcCenter(1))
                        Arc.EndAngle = Maths.Geometry.Angle(StartPt0(0) - ArcCenter(0), StartPt0(1) - ArcCenter(1))
                    Else
                        ArcCenter = Maths.Geometry.RightPoint(EndPt0, StartPt0, ArcRadius)
                        Arc.StartAngle = Maths.Geometry.Angle(StartPt0(0) - ArcCenter(0), StartPt0(1) - ArcCenter(1))
                        Arc.EndAngle = Maths.Geometry.Angle(EndStake(0) - ArcCenter(0), EndStake(1) - ArcCenter(1))
                    End If
                    Arc.Center = ArcCenter.Clone
                    Arc.Radius = ArcRadius
                    Pline = Arc.GetPLine(1)
                    Pline.Layer = "圆曲线"
                    Pline.LineType = "Center"
                    Pline.LineTypeScale = 0.2

                    List.PLines.Add(Pline)
                Else
                    ' Any other segment is sampled at N+1 points spaced Length/N apart, with N
                    ' the whole part of the length, at least 1. For Length 35.6, N is 35 and the step is
                    ' about 1.017, so the last point falls exactly at 35.6.
                    N = Max(1, CInt(Int(R)))
                    Pline = New Pline
                    Dim I As Integer
                    For I = 0 To N
                        Dim ARC_WIDTH As Double = I * R / N
                        Dim Pt As Point = New Point
                        Pt.Pt = Data.SEG(K).GetCurvePt(ARC_WIDTH)
                        Pline.Pts.Add(Pt)
                    Next
                    Pline.Layer = "回头曲线"
                    Pline.LineType = "Center"
                    Pline.LineTypeScale = 0.2

                    List.PLines.Add(Pline)
                End If
            End If
            ' The extent is the box of the first segment's start and the last segment's end.
            ' Start (100,200) and end (50,300) give Min (50,200) and Max (100,300), with z
            ' left at 0.
            If K = 0 Then
                StartPt = Data.SEG(K).StartPt.Clone
            End If
            If K = Data.SegNum - 1 Then
                OldEndPt = EndStake.Clone
            End If
        Next K
        MinPt = New Double(2) {}
        MaxPt = New Double(2) {}
        MinPt(0) = Min(StartPt(0), OldEndPt(0)) : MinPt(1) = Min(StartPt(1), OldEndPt(1))
        MaxPt(0) = Max(StartPt(0), OldEndPt(0)) : MaxPt(1) = Max(StartPt(1), OldEndPt(1))
    End Sub

    ''' <summary>
    ''' For each segment whose start mileage MileXi lies in the window, a 0.2-radius circle
    ''' marks its start point. A mileage label is placed there, prefixed by the types of the
    ''' previous and current segments. A final circle and label mark LastMile when it lies in
    ''' the window.
    ''' </summary>
    Public Shared Sub AddCurvePtsText(ByVal StartK As Double, ByVal EndK As Double, ByVal Datas As Datas, ByVal TextH As Double, ByVal CurveTextDir As TextDirection, ByVal List As Entity.List)
        Dim DeflAngle As Double
        Dim I As Integer, K As Double, R As Double, Ri As Double, Rj As Double, RiValue As Double
        Dim EndStake() As Double = New Double(2) {}
        Dim StartPt() As Double = New Double(2) {}
        Dim Center As Circle = New Circle
        Dim Des As Entity.Text = New Entity.Text
        Dim RouteMain As RouteMain = Datas.RouteMain
        Dim Str As String, Str1 As String
        Dim StartPtText, EndPtText As String
        With Datas
            For I = 0 To .SegNum - 1
                K = .SEG(I).MileXi
                ' The lower bound takes K equal to StartK, within 0.001. The upper bound
                ' excludes K equal to EndK.
                If K > StartK - 0.001 And K < EndK - 0.001 Then
                    StartPt = .SEG(I).StartPt.Clone
                    Ri = .SEG(I).Ri
                    Rj = .SEG(I).Rj
                    R = .SEG(I).Length
                    EndStake = .SEG(I).GetCurvePt(R)

                    Center = New Circle
                    Center.Center = StartPt.Clone
                    Center.Radius = 0.2
                    Center.Layer = "圆心"
                    List.Circles.Add(Center)

                    ' FormatNumber returns a string that is converted back to Double, so K is
                    ' rounded to three decimals before use. For example, 1234.56789 becomes
                    ' 1234.568, and the label text and its position share that rounded value.
                    RiValue = FormatNumber(Ri, 4)
                    K = FormatNumber(K, 3)
                    ' The first segment's label carries only the formatted mileage.
                    If I = 0 Then
                        StartPtText = RouteMain.GetMileK(K)
                        EndPtText = "半径R=" & RiValue
                        '一般起点是直线
                    Else
                        Str = "缓R=" '起点一般有缓和曲线
                        ' "直" means both radii are at least 99999, "圆" means the radii are
                        ' within 1, and anything else stays "缓R=". A straight followed by a
                        ' 500 m circle gives "直圆曲=" followed by the mileage text.
                        If .SEG(I - 1).Ri > 99999 And .SEG(I - 1).Rj >= 99999 Then
                            Str = "直"
                        ElseIf Abs(.SEG(I - 1).Ri - .SEG(I - 1).Rj) < 1 Then
                            Str = "圆"
                        End If
                        Str1 = "缓R="
                        If Ri > 99999 And Rj >= 99999 Then
                            Str1 = "直"
                        ElseIf Abs(Ri - Rj) < 1 Then
                            Str1 = "圆"
                        End If
                        StartPtText = Str & Str1 & "曲=" & RouteMain.GetMileK(K)
                        EndPtText = "=R" & RiValue
                    End If
                    Call AddText(Datas, K, StartPtText, CurveTextDir, List, TextH)
                End If

                ' The end marker sits at EndStake, the end point last computed inside the
                ' window.
                If I = .SegNum - 1 And .LastMile > StartK - 0.001 And .LastMile < EndK + 0.001 Then
                    Center = New Circle
                    Center.Center = EndStake.Clone
                    Center.Radius = 0.2
                    Center.Layer = "圆心"
                    List.Circles.Add(Center)
                    StartPtText = RouteMain.GetMileK(FormatNumber(.LastMile, 3))
                    EndPtText = "偏角=" & DeflAngle
                    Call AddText(Datas, .LastMile, StartPtText, CurveTextDir, List, TextH)
                End If
            Next I
        End With
    End Sub


    ''' <summary>
    ''' Only stations within StartX to EndX, with a tolerance of 0.001, are labelled. Each one
    ''' is centred and has TextLen set to twice the text height, which also gives its tick a
    ''' constant width.
    ''' </summary>
    Public Shared Sub AddDivideText(ByVal StartX As Double, ByVal EndX As Double, ByVal Data As Datas, ByVal DX As Double, ByVal TextH As Double, ByVal List As Entity.List)
        Dim X() As Double = Data.GetDividedMileage(DX)
        ' An empty or missing station list draws nothing.
        If X Is Nothing OrElse X.Length = 0 Then Return

        ' Str and X are indexed in parallel, one formatted string per station.
        Dim Str() As String = Data.RouteMain.GetMileK(X)

        Dim I As Integer
        For I = 0 To UBound(Str)
            If X(I) > StartX - 0.001 And X(I) < EndX + 0.001 Then
                AddText(Data, X(I), Str(I), RouteDrawing.TextDirection.Center, List, TextH, TextH * 2)
            End If
        Next I
    End Sub
    ''' <summary>
    ''' Builds a short two-point polyline across the route at mileage K and a text laid along
    ''' it. Both go to the shared list.
    ''' </summary>
    Private Shared Sub AddText(ByVal Data As Datas, ByVal K As Double, ByVal Str As String, ByVal CurveTextDir As TextDirection, ByVal List As Entity.List, ByVal TextHeight As Double, Optional ByVal TextLen As Double = 0)
        Dim LineW As Double
        Dim Text As Entity.Text = New Entity.Text
        Text.Height = TextHeight
        Text.TextString = Str

        Dim PLine As Pline = New Pline
        If TextLen = 0 Then
            ' The label length is estimated at 0.6 per character, so "K1+234.568" gives 6.0.
            TextLen = 0.6 * Len(Text.TextString)
            PLine.ConstantWidth = 0
        Else
            ' The width is TextHeight/5 clamped to the range 0.3 to 0.6. A height of 1 gives
            ' 0.3, 2 gives 0.4, and 5 gives 0.6.
            LineW = Max(0.3, TextHeight / 5)
            LineW = Min(LineW, 0.6)
            PLine.ConstantWidth = LineW
        End If

        ' Left runs from the left offset point to the centreline, and Right runs from the
        ' centreline outwards. Center and CenterCenter both take half the length on each side.
        If CurveTextDir = TextDirection.Left Then
            Dim Pt As Point
            Pt = New Point : Pt.Pt = Data.GetLeftPoint(K, TextLen)
            PLine.Pts.Add(Pt)
            Pt = New Point : Pt.Pt = Data.GetCenterPoint(K)
            PLine.Pts.Add(Pt)
        ElseIf CurveTextDir = TextDirection.Right Then
            Dim Pt As Point
            Pt = New Point : Pt.Pt = Data.GetCenterPoint(K)
            PLine.Pts.Add(Pt)
            Pt = New Point : Pt.Pt = Data.GetRightPoint(K, TextLen)
            PLine.Pts.Add(Pt)
        Else
            Dim Pt As Point
            Pt = New Point : Pt.Pt = Data.GetLeftPoint(K, TextLen / 2)
            PLine.Pts.Add(Pt)
            Pt = New Point : Pt.Pt = Data.GetRightPoint(K, TextLen / 2)
            PLine.Pts.Add(Pt)
        End If

        Text.Alignment = Entity.Text.acAlignment.acAlignmentCenter
        ' The text takes the polyline's mid angle, and its insertion point is derived from a
        ' Line with the same two ends, so the text lines up with the tick.
        Text.Angle = PLine.MidAngle
        Dim Line As Line = New Line
        Line.Pt1 = PLine.Pt1.Clone
        Line.Pt2 = PLine.Pt2.Clone
        Text.InsertPt = Entity.Text.GetTextCenterInsertPt(TextHeight, Line, True)
        Text.CenterPt = Text.InsertPt.Clone
        PLine.Layer = "曲线要素"
        List.PLines.Add(PLine)
        List.Texts.Add(Text)
    End Sub

End Class
