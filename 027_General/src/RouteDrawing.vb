Imports Entity
Imports Maths
Imports BeamData
Imports DataIO
Imports vb = Microsoft.VisualBasic
''' <summary>
''' Builds the plan-view entities for a route: segment curves, start and end markers, chainage
''' labels, and evenly spaced chainage ticks, all appended to a caller's List.
''' </summary>
Public Class RouteDrawing
    ''' <summary>
    ''' Created and filled once in the constructor, and then read by every drawing method. It
    ''' supplies the segment array, the segment count and the mileage-to-point lookups.
    ''' </summary>
    Private MyDatas As DataIO.Datas
    Private RouteMain As RouteMain
    Private UserID As String
    Public Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
        Me.UserID = RouteMain.UserID
        MyDatas = New DataIO.Datas(RouteMain)
        ' GetDatas runs before any drawing call, because GetCurveLines reads SegNum and SEG,
        ' and AddMileMark reads point positions from the same loaded data.
        MyDatas.GetDatas()
    End Sub
    Private MyTextHeight As Double

    ''' <summary>
    ''' An unset or tiny height (below 0.01) reads back as 1, so labels never get zero height.
    ''' GetDividedMarks also uses twice this value as the fixed tick length.
    ''' </summary>
    Public Property TextHeight() As Double
        Get
            Dim Result As Double
            Result = MyTextHeight
            If Result < 0.01 Then Result = 1
            Return Result
        End Get
        Set(ByVal Value As Double)
            MyTextHeight = Value
        End Set
    End Property
    Public Enum TextDirection
        Left
        Center
        Right
        CenterCenter
    End Enum
    Private MyTextDirection As TextDirection
    ''' <summary>
    ''' Chooses which side of the centreline the segment-boundary labels go. Left draws the tick
    ''' from a left offset to the centre, Right from the centre to a right offset, and Center or
    ''' CenterCenter spans both sides.
    ''' </summary>
    Public Property CurveTextDir() As TextDirection
        Get
            Return MyTextDirection
        End Get
        Set(ByVal Value As TextDirection)
            MyTextDirection = Value
        End Set
    End Property

    ''' <summary>
    ''' Curve geometry and boundary labels are added first, then chainage ticks every 20 units.
    ''' MinPt and MaxPt are replaced with new arrays, so the caller's arrays are not filled in
    ''' place.
    ''' </summary>
    Public Sub GetList(ByVal List As List, ByRef MinPt() As Double, ByRef MaxPt() As Double)

        GetCurveLines(List, MinPt, MaxPt)

        GetDividedMarks(MyDatas, 20, List)

    End Sub


    ''' <summary>
    ''' Each segment gets a start circle and a chainage label, then geometry picked from its
    ''' radii. For example, Ri=Rj=1000000 gives a dashed straight line, Ri=Rj=800 gives an arc,
    ''' and Ri=1000000 with Rj=800 gives a sampled polyline.
    ''' </summary>
    Private Sub GetCurveLines(ByVal List As List, ByRef MinPt() As Double, ByRef MaxPt() As Double)
        Dim CurveArc As ARC
        Dim Circle As Circle
        Dim Line As Line
        Dim c As Entity.Pline
        Dim Pt As Entity.Point
        Dim Mile As Double
        Dim PtC() As Double
        Dim PtC_M() As Double
        Dim PtJ() As Double

        Dim Radius1, Radius2, ArcC() As Double
        Dim CurveOffset As Double

        Dim N As Double
        Dim Text As Entity.Text

        Dim PtInsert() As Double
        Dim PtLast() As Double
        Dim Ri_S As String, Rj_S As String, Ri_F As Double, Rj_F As Double, Mile_S As Double
        Dim MileK As String, Head As String


        ReDim PtC(2)
        ReDim PtC_M(2)
        ReDim PtJ(2)
        Line = New Line
        CurveArc = New ARC
        Circle = New Circle
        Text = New Entity.Text
        ReDim PtInsert(2)
        ReDim PtLast(2)


        With MyDatas
            Dim i As Integer
            For i = 0 To .SegNum - 1
                PtC = .SEG(i).StartPt.Clone
                PtC_M = .SEG(i).DirPt.Clone
                Radius1 = .SEG(i).Ri
                Radius2 = .SEG(i).Rj
                Mile = .SEG(i).Length
                ' PtJ is the segment's point at its full length, that is, its end. It serves
                ' as the arc's far end and as the final marker's centre.
                PtJ = .SEG(i).GetCurvePt(Mile, CurveOffset)

                Circle = New Circle
                Circle.Center = PtC.Clone
                ' A radius 0.2 circle on its own layer marks every segment start, so each
                ' radius change point is visible.
                Circle.Radius = 0.2
                Circle.Layer = "半径转点层"
                List.Circles.Add(Circle)

                Ri_F = FormatNumber(Radius1, 4)
                Rj_F = FormatNumber(Radius2, 4)
                Mile_S = FormatNumber(.SEG(i).MileXi, 3)
                ' The first boundary label is the plain chainage text. Later labels are
                ' prefixed with tags that describe the previous and current segments.
                If i = 0 Then
                    MileK = RouteMain.GetMileK(Mile_S)
                    Head = "Ri=" & Ri_F
                    PtInsert = .SEG(i).StartPt.Clone
                Else
                    Ri_S = ""

                    ' The previous segment counts as straight only when Ri is above 99999 and
                    ' Rj is at least 99999, which gives "Li=∞". When its radii differ by less
                    ' than 1, the tag is "Lj=" instead.
                    If .SEG(i - 1).Ri > (99999) And .SEG(i - 1).Rj >= (99999) Then
                        Ri_S = "Li=∞"
                    ElseIf System.Math.Abs(.SEG(i - 1).Ri - .SEG(i - 1).Rj) < 1 Then
                        Ri_S = "Lj="
                    End If
                    Rj_S = ""
                    ' The current segment adds "∞" only when it is straight. The equal-radius
                    ' case leaves Rj_S empty, the same as the default, so the label becomes
                    ' Ri_S & Rj_S & "=" & chainage.
                    If Radius1 > (99999) And Radius2 >= (99999) Then
                        Rj_S = "∞"
                    ElseIf System.Math.Abs(Radius1 - Radius2) < 1 Then
                        Rj_S = ""
                    End If
                    MileK = Ri_S & Rj_S & "=" & RouteMain.GetMileK(Mile_S)
                    Head = "Ri=" & Ri_F
                End If
                Call AddMileMark(MyDatas, Mile_S, MileK, CurveTextDir, List)

                ' Only the last segment gets an end circle and a label at LastMile. PtLast is
                ' set only here, so with SegNum of 0 both extent points stay at the origin.
                If i = .SegNum - 1 Then
                    Circle = New Circle

                    Circle.Center = PtJ.Clone
                    Circle.Radius = 0.2
                    Circle.Layer = "半径转点层"
                    List.Circles.Add(Circle)

                    MileK = RouteMain.GetMileK(FormatNumber(.LastMile, 3))
                    Head = "Rj=" & Rj_F
                    Call AddMileMark(MyDatas, .LastMile, MileK, CurveTextDir, List)
                    PtLast = PtJ.Clone
                End If

                ' This threshold is 999999, unlike the 99999 used for the labels. A segment
                ' whose radii both lie between those values is labelled "∞" but is drawn by
                ' the equal-radius branch.
                If Radius1 >= 999999 And Radius2 >= 999999 Then
                    Line = New Line
                    Line.Pt1 = PtC.Clone
                    ' The line ends at the point Mile along the direction from PtC toward
                    ' PtC_M.
                    Line.Pt2 = Geometry.PointAtLine(Mile, PtC, PtC_M)
                    Line.Layer = "起坡点层"
                    Line.LineType = "ACAD_ISO02W100"
                    Line.LineTypeScale = 0.2
                    List.Lines.Add(Line.Copy)

                ElseIf System.Math.Abs(Radius1 - Radius2) < 1 Then


                    ' Radii within 1 of each other are drawn as a circular arc of Radius1. The
                    ' centre is offset from the start point perpendicular to the direction,
                    ' toward the side set by TurnLeft.
                    CurveArc = New ARC

                    ReDim ArcC(2)


                    ' A non-left turn takes its centre from LeftPoint and sweeps from PtJ to
                    ' PtC. A left turn uses RightPoint and sweeps from PtC to PtJ, so both
                    ' cases span the same two end points.
                    If Not .SEG(i).TurnLeft Then
                        ArcC = Geometry.LeftPoint(PtC_M, PtC, Radius1)
                        CurveArc.StartAngle = Geometry.Angle(PtJ(0) - ArcC(0), PtJ(1) - ArcC(1))
                        CurveArc.EndAngle = Geometry.Angle(PtC(0) - ArcC(0), PtC(1) - ArcC(1))

                    Else
                        ArcC = Geometry.RightPoint(PtC_M, PtC, Radius1)
                        CurveArc.StartAngle = Geometry.Angle(PtC(0) - ArcC(0), PtC(1) - ArcC(1))
                        CurveArc.EndAngle = Geometry.Angle(PtJ(0) - ArcC(0), PtJ(1) - ArcC(1))
                    End If
                    CurveArc.Center = ArcC.Clone
                    CurveArc.Radius = Radius1
                    ' The arc is converted to a polyline before it is added, so it goes into
                    ' PLines rather than a separate arc collection.
                    c = CurveArc.GetPLine(1)
                    c.Layer = "无砟道床"
                    c.LineType = "ACAD_ISO02W100"
                    c.LineTypeScale = 0.2
                    List.PLines.Add(c)
                Else
                    ' A segment whose radii differ is sampled at MM+1 points. For example,
                    ' Mile=45.6 gives MM=45 and steps of 45.6/45, so the last sample lands
                    ' exactly on 45.6.
                    Dim MM As Integer
                    MM = Int(Mile)
                    c = New Entity.Pline
                    For j As Integer = 0 To MM
                        N = j * Mile / MM
                        Pt = New Entity.Point
                        Pt.Pt = .SEG(i).GetCurvePt(N)
                        c.Pts.Add(Pt)
                    Next
                    c.Layer = "曲线里程"
                    c.LineType = "ACAD_ISO02W100"
                    c.LineTypeScale = 0.2
                    List.PLines.Add(c)
                End If

            Next
        End With

        ' The extents come only from the first start point and the last end point, not from
        ' every drawn point. Curves that bulge outside that box are not covered.
        MinPt = New Double(2) {}
        MaxPt = New Double(2) {}
        MinPt(0) = Math.Min(PtInsert(0), PtLast(0))
        MinPt(1) = Math.Min(PtInsert(1), PtLast(1))
        MaxPt(0) = Math.Max(PtInsert(0), PtLast(0))
        MaxPt(1) = Math.Max(PtInsert(1), PtLast(1))
    End Sub

    ''' <summary>
    ''' Asks the data for mileages spaced Width apart and converts them all to chainage text in
    ''' one call. A Nothing result means no ticks are drawn.
    ''' </summary>
    Private Sub GetDividedMarks(ByVal Datas As DataIO.Datas, ByVal Width As Double, ByVal List As List)
        Dim Mile() As Double
        Mile = Datas.GetDividedMileage(Width)
        If Mile Is Nothing Then Exit Sub
        Dim MileK() As String
        MileK = RouteMain.GetMileK(Mile)
        Dim i As Integer
        For i = 0 To UBound(Mile)
            ' A nonzero AverageWidth makes every tick the same length, 2 × TextHeight, and
            ' also switches on a thick line width.
            Call AddMileMark(MyDatas, Mile(i), MileK(i), RouteDrawing.TextDirection.Center, List, TextHeight * 2)
        Next
    End Sub
    ''' <summary>
    ''' With AverageWidth of 0, the tick length follows the label length (0.6 per character, so
    ''' 10 characters gives 6) and the line has zero width. Otherwise the width is TextHeight/5
    ''' clamped to 0.3–0.6. For example, TextHeight 2.5 gives 0.5, 1 gives 0.3 and 5 gives 0.6.
    ''' </summary>
    Private Sub AddMileMark(ByVal Datas As DataIO.Datas, ByVal Mile As Double, ByVal MileK As String, ByVal TextDirect As TextDirection, ByVal List As List, Optional ByVal AverageWidth As Double = 0)

        Dim Text As Entity.Text
        Dim PlineWidth As Double
        Dim Pline As Pline
        Dim Line As Line
        Dim Pt As Entity.Point
        Text = New Entity.Text
        Text.Height = TextHeight
        Text.TextString = MileK
        Pline = New Pline

        If AverageWidth = 0 Then
            AverageWidth = 0.6 * Len(Text.TextString)
            Pline.ConstantWidth = 0
        Else
            PlineWidth = Math.Max(0.3, TextHeight / 5)
            PlineWidth = Math.Min(PlineWidth, 0.6)
            Pline.ConstantWidth = PlineWidth
        End If

        ' Left and Right put the whole length on one side of the centre point. Any other
        ' direction splits it in half on each side.
        If TextDirect = TextDirection.Left Then
            Pt = New Entity.Point
            Pt.Pt = Datas.GetLeftPoint(Mile, AverageWidth, Nothing)
            Pline.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt = Datas.GetCenterPoint(Mile)
            Pline.Pts.Add(Pt)
        ElseIf TextDirect = TextDirection.Right Then
            Pt = New Entity.Point
            Pt.Pt = Datas.GetCenterPoint(Mile)
            Pline.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt = Datas.GetRightPoint(Mile, AverageWidth, Nothing)
            Pline.Pts.Add(Pt)
        Else
            Pt = New Entity.Point
            Pt.Pt = Datas.GetLeftPoint(Mile, AverageWidth / 2, Nothing)
            Pline.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt = Datas.GetRightPoint(Mile, AverageWidth / 2, Nothing)
            Pline.Pts.Add(Pt)
        End If

        Text.Alignment = Entity.Text.acAlignment.acAlignmentCenter
        ' The text follows the tick's angle, and its insert point is derived from a line
        ' joining the tick's two ends, so the label sits along the tick.
        Text.Angle = Pline.MidAngle
        Line = New Line
        Line.Pt1 = Pline.Pt1.Clone
        Line.Pt2 = Pline.Pt2.Clone
        Text.InsertPt = Entity.Text.GetTextCenterInsertPt(TextHeight, Line, True)
        Text.CenterPt = Text.InsertPt.Clone
        ' Only the tick gets a layer. The text keeps whatever layer Entity.Text has by
        ' default.
        Pline.Layer = "标注层"
        List.PLines.Add(Pline)
        List.Texts.Add(Text)

    End Sub


End Class
''' <summary>
''' Builds a vertical height ruler: a rectangular outline plus alternating half-width stripes,
''' one per HeightStep, each with a height label. GetRuler must run before AddList.
''' </summary>
Public Class Ruler
    Public PLine() As Entity.Pline
    Public Text() As Entity.Text
    Public Sub New()

    End Sub
    Private MyScaleK As Double
    Public Property ScaleK() As Double
        Get
            Return MyScaleK
        End Get
        Set(ByVal Value As Double)
            MyScaleK = Value
        End Set
    End Property

    Private MyCenterX As Double
    Public Property CenterX() As Double
        Get
            Return MyCenterX
        End Get
        Set(ByVal Value As Double)
            MyCenterX = Value
        End Set
    End Property
    Private MyStartHeight As Double
    Public Property StartHeight() As Double
        Get
            Return MyStartHeight
        End Get
        Set(ByVal Value As Double)
            MyStartHeight = Value
        End Set
    End Property
    Private MyEndHeight As Double
    Public Property EndHeight() As Double
        Get
            Dim Result As Double
            Result = MyEndHeight
            Return Result
        End Get
        Set(ByVal Value As Double)
            MyEndHeight = Value
        End Set
    End Property

    Private MyHeightStep As Double
    Public Property HeightStep() As Double
        Get
            Dim Result As Double
            Result = MyHeightStep
            ' A zero step reads as 1, which keeps the divisions in GetRuler from dividing by
            ' zero.
            If Result = 0 Then Result = 1
            Return Result
        End Get
        Set(ByVal Value As Double)
            MyHeightStep = Value
        End Set
    End Property
    Private MyTextHeight As Double

    Public Property TextHeight() As Double
        Get
            Return MyTextHeight
        End Get
        Set(ByVal Value As Double)
            MyTextHeight = Value
        End Set
    End Property
    Private MyWidth As Double
    Public Property Width() As Double
        Get
            Dim Result As Double
            Result = MyWidth
            If Result < 0.001 Then

                Result = 1
            End If
            Return Result
        End Get
        Set(ByVal Value As Double)
            MyWidth = Value
        End Set
    End Property



    ''' <summary>
    ''' Both ends are rounded down to whole steps. For example, StartHeight 12.3, EndHeight 47.8
    ''' and step 5 give Hi=10 and Hj=45, so there are 7 stripes. Int floors, so -12.3 becomes
    ''' -15.
    ''' </summary>
    Public Sub GetRuler()

        ' Entry 0 holds the outline and top label and each stripe one more entry; the arrays are
        ' resized once the stripe count is known and trimmed once the loop ends.
        ReDim PLine(1000)
        ReDim Text(1000)

        PLine(0) = New Entity.Pline

        Dim Hi As Double
        Dim Hj As Double
        Dim Pt As Entity.Point

        Hi = HeightStep * Int(StartHeight / HeightStep)
        Hj = HeightStep * Int(EndHeight / HeightStep)
        ' Recomputes Hj as Hi plus a whole number of steps, so the top edge lines up exactly
        ' with the stripe boundaries.
        Hj = Hi + Int((Hj - Hi) / HeightStep) * HeightStep
        ReDim Preserve PLine(Math.Max(0, CInt((Hj - Hi) / HeightStep)))
        ReDim Preserve Text(Math.Max(0, CInt((Hj - Hi) / HeightStep)))

        Pt = New Entity.Point
        Pt.Pt(0) = CenterX - Width / 2
        Pt.Pt(1) = Hi
        PLine(0).Pts.Add(Pt)

        Pt = New Entity.Point
        Pt.Pt(0) = CenterX + Width / 2
        Pt.Pt(1) = Hi
        PLine(0).Pts.Add(Pt)

        Pt = New Entity.Point
        Pt.Pt(0) = CenterX + Width / 2
        Pt.Pt(1) = Hj
        PLine(0).Pts.Add(Pt)

        Pt = New Entity.Point
        Pt.Pt(0) = CenterX - Width / 2
        Pt.Pt(1) = Hj
        PLine(0).Pts.Add(Pt)

        ' The first point object is added again to close the outline back to its start corner.
        PLine(0).Pts.Add(PLine(0).Pts(0))

        Text(0) = New Entity.Text
        Dim X As Double
        With Text(0)
            .TextStyle = "Standard"
            .Height = TextHeight
            .TextString = Hj
            ' Labels sit 0.5*ScaleK/1000 to the right of the ruler. For example, ScaleK 1000
            ' gives an offset of 0.5.
            .InsertPt(0) = CenterX + Width / 2 + 0.5 * ScaleK / 1000
            .InsertPt(1) = Hj - TextHeight / 2
            .Alignment = Entity.Text.acAlignment.acAlignmentMiddleLeft

        End With

        Dim i As Integer
        Dim H As Integer
        i = 1
        ' Stripe positions come from the counter i rather than H. Stripe i spans from
        ' Hi+(i-1)*step up to one step higher.
        For H = 1 To CInt((Hj - Hi) / HeightStep)

            PLine(i) = New Entity.Pline

            ' Stripes switch between the left and right quarter-lines on EvenNumber(i), so
            ' consecutive steps fall on opposite halves.
            If Algebra.EvenNumber(i) Then
                X = CenterX - (Width / 4)
            Else
                X = CenterX + (Width / 4)
            End If
            Pt = New Entity.Point
            Pt.Pt(0) = X
            Pt.Pt(1) = Hi + (i - 1) * HeightStep
            PLine(i).Pts.Add(Pt)

            Pt = New Entity.Point
            Pt.Pt(0) = X
            Pt.Pt(1) = Hi + (i - 1) * HeightStep + HeightStep
            PLine(i).Pts.Add(Pt)
            ' A width of Width/2 centred at ±Width/4 fills exactly one half of the ruler.
            PLine(i).ConstantWidth = Width / 2

            Text(i) = New Entity.Text

            With Text(i)
                .TextStyle = "ZhToL"
                .Height = TextHeight
                .TextString = Hi + (i - 1) * HeightStep
                .InsertPt(0) = CenterX + Width / 2 + 0.5 * ScaleK / 1000
                .InsertPt(1) = Hi + (i - 1) * HeightStep - TextHeight / 2
                .Alignment = Entity.Text.acAlignment.acAlignmentLeft

            End With

            i = i + 1
        Next


        ' The arrays keep entry 0 (the outline and top label) plus one entry per stripe.
        ReDim Preserve PLine(i - 1)
        ReDim Preserve Text(i - 1)
    End Sub
    ''' <summary>
    ''' The arrays are Nothing until GetRuler has run, so calling AddList earlier fails on
    ''' UBound.
    ''' </summary>
    Public Sub AddList(ByVal List As List)
        Dim i As Integer
        For i = 0 To UBound(Text)
            List.Texts.Add(Text(i))
        Next
        For i = 0 To UBound(PLine)
            List.PLines.Add(PLine(i))
        Next
    End Sub

End Class
''' <summary>
''' Drawing settings that are saved to and loaded from a binary file in the route's data folder.
''' </summary>
Public Class SetDwg
    Public ScaleK As Double
    Public StartMileK As String
    Public EndMileK As String
    Public DimH_Style As DimStyleH
    Public DimBeamGap As Boolean
    Public PlaneDwg As PlaneDrawing
    Public DimBase As Boolean
    Public DimPier As Boolean
    Public DimPile As Boolean
    Public DimAtLeft As Boolean

    Public TiltMile As Boolean
    Friend _routeSource As RouteMain
    Public Sub New(ByVal RouteMain As RouteMain)
        _routeSource = RouteMain
    End Sub
    Public ReadOnly Property MinGap() As Double

        Get
            Dim Result As Double
            Result = 0.3

            Return Result
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            ' The file name is fixed inside the data path, so every SetDwg for the same route
            ' shares one file.
            Return _routeSource.GetDataPath() & "\ms.MyData"
        End Get
    End Property

    ''' <summary>
    ''' Fields are read in the same fixed order that Write uses, so adding a field means
    ''' changing both methods. A missing file leaves every field unchanged.
    ''' </summary>
    Public Sub Input()

        ' After any read error the remaining fields keep their current values.
        On Error Resume Next
        If System.IO.File.Exists(FileName) = False Then Exit Sub

        FileOpen(21, FileName, OpenMode.Binary)
        ' Position 1 is the first byte in the 1-based Binary mode.
        Seek(21, 1)
        FileGetObject(21, StartMileK)
        FileGetObject(21, EndMileK)

        FileGetObject(21, ScaleK)
        FileGetObject(21, DimH_Style)
        FileGetObject(21, DimBeamGap)
        FileGetObject(21, PlaneDwg)
        FileGetObject(21, DimPier)
        FileGetObject(21, DimBase)
        FileGetObject(21, DimPile)

        FileGetObject(21, DimAtLeft)
        FileGetObject(21, TiltMile)
        FileClose(21)

        ' An empty chainage is replaced with ±10^20 stored as text, so by default the range is
        ' effectively unbounded on that side.
        If StartMileK = "" Then StartMileK = -10 ^ 20
        If EndMileK = "" Then EndMileK = 10 ^ 20

    End Sub
    ''' <summary>
    ''' Writes the fields in exactly the order Input reads them, including DimPier before
    ''' DimBase. Errors are ignored, so a failed save reports nothing.
    ''' </summary>
    Public Sub Write()
        On Error Resume Next
        FileOpen(11, FileName, OpenMode.Binary)
        FilePutObject(11, StartMileK)
        FilePutObject(11, EndMileK)
        FilePutObject(11, ScaleK)
        FilePutObject(11, DimH_Style)
        FilePutObject(11, DimBeamGap)
        FilePutObject(11, PlaneDwg)
        FilePutObject(11, DimPier)
        FilePutObject(11, DimBase)
        FilePutObject(11, DimPile)
        FilePutObject(11, DimAtLeft)
        FilePutObject(11, TiltMile)

        FileClose(11)
    End Sub
End Class
