Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Drawing
Imports System.Windows.Forms

Imports DataIO
Imports Maths
Imports FormSet
Imports Entity
Imports Shape
Imports Block

Public Class BarSample

    ''' <summary>
    ''' Wraps an existing bar Data. The parameterless constructor leaves Data as Nothing, and both
    ''' Index and Copy allow for that.
    ''' </summary>
    Sub New(ByVal Data As Data)

        Me.Data = Data

    End Sub


    Sub New()

    End Sub

    ''' <summary>
    ''' Returns the bar mark text of Data, or an empty string when there is no Data. OrderInex
    ''' parses this value to sort samples.
    ''' </summary>
    Public ReadOnly Property Index() As String
        Get
            If Data IsNot Nothing Then
                Return Data.Index
            Else
                Return ""

            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the segment lengths of the average Sample's mid line in L, one entry for each
    ''' polyline that GetPlineLength splits it into.
    ''' </summary>
    Public Sub GetLength()

        L = GetPlineLength(Sample)

    End Sub

    ''' <summary>
    ''' Creates a fresh BarLine on every call. It copies the hook directions onto it and forces the
    ''' schematic hook style, then draws the detail from TrueMidLine. As a side effect, the BarLine
    ''' field is replaced.
    ''' </summary>
    Public Function GetDetail(ByVal TrueMidLine As Shape.Curve, ByVal MySys As SystemData.Datas) As Entity.Pline

        BarLine = New BarLine(Data)
        BarLine.StartHookDown = StartHookDown
        BarLine.EndHookDown = EndHookDown
        BarLine.HookStyle = HookEnum.示意弯钩

        Return BarLine.GetDetail(TrueMidLine)

    End Function

    ''' <summary>
    ''' Target point in drawing space, for a caller to pass to AddList as InserPt.
    ''' </summary>
    Public InsertPt() As Double

    Public Data As Data
    ''' <summary>
    ''' Per-segment lengths of Sample. Only GetLength fills this field.
    ''' </summary>
    Private L As Double()
    Public Sample As SampleU        '均值钢筋模型
    Public MaxSample As SampleU     '最大值钢筋模型
    Public MinSample As SampleU     '最小值钢筋模型
    ''' <summary>
    ''' Number of bars merged into this sample. ADDToSample adds the two counts together and passes
    ''' each count along with its Sample when combining averages.
    ''' </summary>
    Public Count As Integer
    Public SumLength As Double

    Public TrueMidLine As Shape.Curve   '钢筋长度计算线
    ''' <summary>
    ''' AddList uses its bounds for placement and GetLengthTextObj uses them for the centre test, so
    ''' it must be set before either runs.
    ''' </summary>
    Public DetailLine As Entity.Pline   '钢筋详图长度

    ''' <summary>
    ''' Drawing copies of the mid line and detail line. AddList scales both, and the label and index
    ''' code read them afterwards.
    ''' </summary>
    Public SampleMidLine As Shape.Curve
    Public SampleDetailLine As Entity.Pline
    Public BarLine As BarLine
    Private jGrade As Short
    Public Property Grade() As Short  '钢筋级别
        Get
            Return jGrade
        End Get
        Set(ByVal value As Short)
            jGrade = value
        End Set
    End Property

    ''' <summary>
    ''' GetSumLength sets these hook lengths from Data's hook heads through BarLine.
    ''' </summary>
    Private StartHook As Double
    Private EndHook As Double
    Private pStartHookDown As Boolean
    Private nEndHookDown As Boolean
    Private mGuidePtSite As GuideLineSite

    ''' <summary>
    ''' Choices for where a guide point sits along the bar, stored through GuidePtSite.
    ''' </summary>
    Public Enum GuideLineSite
        StartSite = 0
        MiddleSite = 1
        EndSite = 2
    End Enum

    Public Property StartHookLength() As Double
        Get
            Return StartHook
        End Get
        Set(ByVal value As Double)
            StartHook = value
        End Set
    End Property


    Public Property EndHookLength() As Double
        Get
            Return EndHook
        End Get
        Set(ByVal value As Double)
            EndHook = value
        End Set
    End Property

    ''' <summary>
    ''' Direction flags that GetDetail passes to BarLine and that Copy carries over.
    ''' </summary>
    Public Property StartHookDown() As Boolean
        Get
            Return pStartHookDown
        End Get
        Set(ByVal value As Boolean)
            pStartHookDown = value
        End Set
    End Property


    Public Property EndHookDown() As Boolean
        Get
            Return nEndHookDown
        End Get
        Set(ByVal value As Boolean)
            nEndHookDown = value
        End Set
    End Property

    Public Property GuidePtSite() As GuideLineSite
        Get
            Return mGuidePtSite
        End Get
        Set(ByVal value As GuideLineSite)
            mGuidePtSite = value
        End Set
    End Property

    ''' <summary>
    ''' Copies Data when present, the three SampleU models, Count and the hook directions.
    ''' MinSample, MaxSample and Sample must all be set, because their Copy is called
    ''' unconditionally. Lines, hook lengths, InsertPt, SumLength, Grade and GuidePtSite start empty
    ''' in the copy.
    ''' </summary>
    Public Function Copy() As BarSample

        Dim ReturnBulkSample As New BarSample

        If Data IsNot Nothing Then
            ReturnBulkSample.Data = Data.Copy()
        End If


        ReturnBulkSample.MinSample = MinSample.Copy()
        ReturnBulkSample.MaxSample = MaxSample.Copy()

        ReturnBulkSample.Sample = Sample.Copy()
        ReturnBulkSample.Count = Count

        ReturnBulkSample.StartHookDown = StartHookDown
        ReturnBulkSample.EndHookDown = EndHookDown

        Return ReturnBulkSample

    End Function

    ''' <summary>
    ''' Places the detail at InserPt. Bounds come from DetailLine, so it must be set or BoundMinPt
    ''' stays Nothing. Both drawing lines are scaled about the lower-left bound corner. MySys.BasePt
    ''' is then set so that corner lands on InserPt: InserPt (100, 50) and corner (10, -5) give
    ''' BasePt (90, 55). The caller's MySys is changed by this.
    ''' </summary>
    Sub AddList(ByVal MySys As SystemData.Datas, ByVal List As Entity.List, ByVal InserPt() As Double, ByVal ScaleKi As Double)

        Dim ScaleK As Double = ScaleKi

        Dim BoundMinPt As Entity.Point = Nothing
        Dim BoundMaxPt As Entity.Point = Nothing

        GetBoundingPt(DetailLine, ScaleKi, BoundMinPt, BoundMaxPt)

        SampleMidLine = SampleMidLine.Scale(BoundMinPt.Pt, ScaleK)
        SampleDetailLine = SampleDetailLine.Scale(BoundMinPt.Pt, ScaleK)


        MySys.BasePt(0) = InserPt(0) - BoundMinPt.Pt(0)
        MySys.BasePt(1) = InserPt(1) - BoundMinPt.Pt(1)
        ' The lines are already scaled by ScaleKi, so later coordinate changes only translate.
        ' AddBarndQuing and GetLengthTextObj divide their offsets by this 1.
        MySys.ScaleK = 1
        List.Add(SampleDetailLine, MySys, "钢筋详图面积")
        ' Adds the index mark first, then one text per segment plus any hook texts, all using the
        ' BasePt set above.
        AddBarndQuing(MySys, List)

        Dim LengthText() As Entity.Text = GetLengthTextObj(MySys)

        For tmpI As Integer = 0 To UBound(LengthText)
            List.Texts.Add(LengthText(tmpI))
        Next

    End Sub

#Region "计算长度"
    '-------------------------------------------------------
    '-----返回数据体的各段长度列表
    Private Function GetPlineLength(ByVal i As SampleU) As Double()

        ' Splits the model's mid line with GetPLines(0.01). Each resulting polyline gives one
        ' length entry, in the same order.
        Dim tmpPlines() As Pline

        tmpPlines = i.GetMidLine.GetPLines(0.01)

        Dim Length() As Double
        ReDim Length(UBound(tmpPlines))

        For tmpI As Integer = 0 To UBound(tmpPlines)
            Length(tmpI) = tmpPlines(tmpI).Length
        Next

        Return Length


    End Function

    '----返回钢筋的实际长度 包含末端弯钩
    Public Function GetSumLength(ByVal TrueMidLine As Curve)

        ' Total bar length is the mid line length plus both hook lengths, for example 3000 + 100 +
        ' 150 = 3250. It also stores the hook lengths in StartHookLength and EndHookLength and
        ' replaces BarLine, so Data must be set.
        Dim tmpPLine As Entity.Pline = TrueMidLine.GetPLine(0.1)

        Dim tmpSumlength As Double
        tmpSumlength = tmpPLine.Length
        BarLine = New BarLine(Data)
        StartHookLength = BarLine.GetHookLength(Data.StartHookHead)
        EndHookLength = BarLine.EndHookLength


        Return tmpSumlength + StartHookLength + EndHookLength
    End Function


    ''' <summary>
    ''' Averages each column of a rows-by-segments table over all rows. Dimension 1 indexes rows and
    ''' dimension 2 indexes segments. For example, rows {1000, 200} and {1200, 400} give {1100,
    ''' 300}.
    ''' </summary>
    Private Function GetAverageLength(ByVal DimLength(,) As Double) As Double()

        Dim tmpResult() As Double
        Dim RowCount As Integer
        Dim LineCount As Integer

        RowCount = UBound(DimLength, 1)
        LineCount = UBound(DimLength, 2)

        ReDim tmpResult(LineCount)

        For tmpi As Integer = 0 To LineCount

            Dim Sum As Double = 0

            For tmpj As Integer = 0 To RowCount
                Sum = Sum + DimLength(tmpj, tmpi)
            Next
            tmpResult(tmpi) = Sum / (RowCount + 1)
        Next

        Return tmpResult

    End Function


    Private Function GetMaxLength() As Double()

        Return GetPlineLength(MaxSample)

    End Function

    Private Function GetMinLength() As Double()

        Return GetPlineLength(MinSample)

    End Function

    ''' <summary>
    ''' Makes one label per segment of MinSample. The label is a single value when max and min agree
    ''' within 0.001, otherwise it reads "min～max". Both arrays are indexed together, so MaxSample
    ''' needs at least as many segments as MinSample.
    ''' </summary>
    Private Function GetLengthText(ByVal MySys As SystemData.Datas) As String()

        Dim tmpMinLength() As Double = GetMinLength()
        Dim tmpMaxLength() As Double = GetMaxLength()
        Dim tmpString() As String
        Dim MinText, MaxText As String
        ReDim tmpString(UBound(tmpMinLength))

        For TmpI As Integer = 0 To UBound(tmpMinLength)

            MinText = MySys.DimTextReplace(tmpMinLength(TmpI))
            MaxText = MySys.DimTextReplace(tmpMaxLength(TmpI))

            If Math.Abs(tmpMaxLength(TmpI) - tmpMinLength(TmpI)) < 0.001 Then
                tmpString(TmpI) = MaxText
            Else
                tmpString(TmpI) = MinText + "～" + MaxText

            End If


        Next

        Return tmpString

    End Function
#End Region

    ''' <summary>
    ''' Returns a new list that keeps, in their original order, only the entries that exist and have
    ''' a Sample. Nothing in gives Nothing out.
    ''' </summary>
    Public Shared Function Clear(ByVal Samples As List(Of BarSample)) As List(Of BarSample)

        If Samples Is Nothing Then Return Nothing

        Dim tmpI As Integer
        Dim ReturnSamples As New List(Of BarSample)

        For tmpI = 0 To Samples.Count - 1
            If Samples(tmpI) IsNot Nothing AndAlso Samples(tmpI).Sample IsNot Nothing Then
                ReturnSamples.Add(Samples(tmpI))
            End If
        Next

        Return ReturnSamples

    End Function

    ''' <summary>
    ''' Builds one sample per group, in order. A group without Plines adds Nothing, so callers can
    ''' pass the result through Clear.
    ''' </summary>
    Public Shared Function GetPlinesBulkSample(ByVal BarLines As List(Of BarGroup), ByVal MySys As SystemData.Datas) As List(Of BarSample)

        Dim ReturnSamples As New List(Of BarSample)

        If BarLines IsNot Nothing Then
            Dim tmpSample As BarSample
            For tmpI As Integer = 0 To BarLines.Count - 1
                tmpSample = GetPlinesBulkSample(BarLines(tmpI), MySys)
                ReturnSamples.Add(tmpSample)
            Next
        End If

        Return ReturnSamples

    End Function

    ''' <summary>
    ''' Same as the list overload, but takes an array of groups.
    ''' </summary>
    Public Shared Function GetPlinesBulkSample(ByVal BarLines() As BarGroup, ByVal MySys As SystemData.Datas) As List(Of BarSample)

        Dim ReturnSamples As New List(Of BarSample)

        If BarLines IsNot Nothing Then
            Dim tmpSample As BarSample
            For tmpI As Integer = 0 To UBound(BarLines)
                tmpSample = GetPlinesBulkSample(BarLines(tmpI), MySys)
                ReturnSamples.Add(tmpSample)
            Next
        End If

        Return ReturnSamples

    End Function

    ''' <summary>
    ''' Summarises a group from its PlineLengths array rather than from its polylines. The min, max
    ''' and average go into the Length of MinSample, MaxSample and Sample, and Count gets the number
    ''' of values. Returns Nothing when the group or its lengths are missing.
    ''' </summary>
    Public Shared Function GetL0BulkSample(ByVal BarLines As BarGroup, ByVal MySys As SystemData.Datas) As BarSample

        Dim ReturnSample As BarSample

        If BarLines Is Nothing OrElse BarLines.L0 Is Nothing Then Return Nothing

        ReturnSample = New BarSample(BarLines.Bar)
        ReturnSample.MaxSample = New SampleU
        ReturnSample.MinSample = New SampleU
        ReturnSample.Sample = New SampleU

        GetPlineLength(BarLines.L0, ReturnSample.MinSample.Length, ReturnSample.MaxSample.Length, ReturnSample.Sample.Length, ReturnSample.Count)

        Return ReturnSample

    End Function

    ''' <summary>
    ''' Summarises a group from its polylines. Polylines that are missing or no longer than 0.2 are
    ''' left out of the totals.
    ''' </summary>
    Public Shared Function GetPlinesBulkSample(ByVal BarLines As BarGroup, ByVal MySys As SystemData.Datas) As BarSample

        Dim ReturnSample As BarSample

        If BarLines Is Nothing OrElse BarLines.Plines Is Nothing Then Return Nothing

        ReturnSample = New BarSample(BarLines.Bar)
        ReturnSample.MaxSample = New SampleU
        ReturnSample.MinSample = New SampleU
        ReturnSample.Sample = New SampleU

        GetPlineLength(BarLines.Plines, ReturnSample.MinSample.Length, ReturnSample.MaxSample.Length, ReturnSample.Sample.Length, ReturnSample.Count)

        Return ReturnSample

    End Function

    ''' <summary>
    ''' Builds a straight two-corner curve from the origin along +X. For example, Length 500 ends at
    ''' (500, 0).
    ''' </summary>
    Public Shared Function GetHLineTurnPoint(ByVal Length As Double) As Shape.Curve

        Dim tmpPt As Shape.CornerPt
        Dim ReturnCurve As New Shape.Curve

        tmpPt = New Shape.CornerPt
        tmpPt.Pt(0) = 0
        tmpPt.Pt(1) = 0
        ReturnCurve.Corner.Add(tmpPt)

        tmpPt = New Shape.CornerPt
        tmpPt.Pt(0) = Length
        tmpPt.Pt(1) = 0
        ReturnCurve.Corner.Add(tmpPt)

        Return ReturnCurve

    End Function

    ''' <summary>
    ''' Concatenates both lists into a new list, with A0 first. Either list may be Nothing. The
    ''' samples themselves are shared, not copied.
    ''' </summary>
    Public Shared Function ADDBulkSamples(ByVal A0 As List(Of BarSample), ByVal A1 As List(Of BarSample)) As List(Of BarSample)

        Dim tmpI As Integer
        Dim ReturnSamples As New List(Of BarSample)

        If A0 IsNot Nothing Then
            For tmpI = 0 To A0.Count - 1
                ReturnSamples.Add(A0(tmpI))
            Next
        End If

        If A1 IsNot Nothing Then
            For tmpI = 0 To A1.Count - 1
                ReturnSamples.Add(A1(tmpI))
            Next
        End If

        Return ReturnSamples

    End Function

    ''' <summary>
    ''' Merges two samples. If neither has a Sample, the result is Nothing. If only one has a
    ''' Sample, a copy of that one is returned. Otherwise Data refers to BulkA's own object, SampleU
    ''' merges the max and min models, the average is combined using each side's Count, and the
    ''' counts add, so 3 + 5 gives 8.
    ''' </summary>
    Public Shared Function ADDToSample(ByVal BulkA As BarSample, ByVal BulkB As BarSample) As BarSample

        Dim ReturnSample As New BarSample

        ' Each side is tested with OrElse, so the outer And never reads a Sample through a Nothing
        ' sample.
        If (BulkA Is Nothing OrElse BulkA.Sample Is Nothing) And (BulkB Is Nothing OrElse BulkB.Sample Is Nothing) Then Return Nothing

        If (BulkA Is Nothing OrElse BulkA.Sample Is Nothing) And Not (BulkB Is Nothing OrElse BulkB.Sample Is Nothing) Then
            ReturnSample = BulkB.Copy()
        ElseIf (BulkB Is Nothing OrElse BulkB.Sample Is Nothing) And Not (BulkA Is Nothing OrElse BulkA.Sample Is Nothing) Then
            ReturnSample = BulkA.Copy()
        Else
            ReturnSample.Data = BulkA.Data
            ReturnSample.MaxSample = SampleU.AddMaxSample(BulkA.MaxSample, BulkB.MaxSample)
            ReturnSample.MinSample = SampleU.AddMinSample(BulkA.MinSample, BulkB.MinSample)
            ReturnSample.Sample = SampleU.AddAverageSample(BulkA.Sample, BulkA.Count, BulkB.Sample, BulkB.Count)
            ReturnSample.Count = BulkA.Count + BulkB.Count
        End If

        Return ReturnSample

    End Function

    ''' <summary>
    ''' Places the bar index mark above the top of the bar near the middle of the detail and adds it
    ''' to List. It works in drawing-line coordinates, then converts the point and guide line with
    ''' MySys.ScaleK and BasePt, so AddList must have set those first.
    ''' </summary>
    Private Sub AddBarndQuing(ByVal MySys As SystemData.Datas, ByVal List As Entity.List)

        Dim Angle As Double
        Dim tmpLine As Entity.Line
        Dim CrossPt() As Double
        Dim IndexPt() As Double
        Dim OffsetX, OffsetY As Double
        Dim tmpI As Integer
        Dim LengthText As String
        Dim MaxPt As Entity.Point
        Dim MaxY, MidX As Double
        Dim MinPt As Entity.Point
        Dim BarIndex As Block.IndexAtLine
        ' Bounds are read from a copy, so the detail line itself is never touched.
        Dim tmpDetailLine As Entity.Pline = SampleDetailLine.Copy(False)

        MinPt = tmpDetailLine.GetMinPt()
        MaxPt = tmpDetailLine.GetMaxPt()

        Dim GuideLine As Entity.Line
        Dim MinX, MaxX As Double
        Dim VLine As Entity.Line = New Entity.Line

        MidX = (MaxPt.Pt(0) + MinPt.Pt(0)) / 2
        VLine.Pt1(0) = MidX - 3
        VLine.Pt1(1) = -1000
        VLine.Pt2(0) = VLine.Pt1(0)
        VLine.Pt2(1) = 1000

        tmpLine = New Entity.Line
        MaxY = -100000

        ' Keeps the highest crossing among mid line segments that strictly straddle MidX. If no
        ' segment does, MaxY stays -100000. After the loop, tmpLine holds the last segment, whose
        ' angle decides the guide direction below.
        For tmpI = 0 To SampleMidLine.Corner.Count - 2
            tmpLine.Pt1 = CType(SampleMidLine.Corner(tmpI).Pt.Clone(), Double())
            tmpLine.Pt2 = CType(SampleMidLine.Corner(tmpI + 1).Pt.Clone(), Double())
            MinX = Math.Min(tmpLine.Pt1(0), tmpLine.Pt2(0))
            MaxX = Math.Max(tmpLine.Pt1(0), tmpLine.Pt2(0))
            If MinX < MidX And MaxX > MidX Then
                CrossPt = Entity.Cross.GetIntersection(tmpLine, VLine)
                If MaxY < CrossPt(1) Then MaxY = CrossPt(1)
            End If
        Next

        ReDim IndexPt(2)
        IndexPt(0) = MidX
        IndexPt(1) = MaxY

        ' The default guide offset is 3 to the right. When the centre minus 3 falls left of the
        ' quarter-width point, the offset shrinks to 2.
        MinX = (MaxPt.Pt(0) + MinPt.Pt(0)) / 2 - 3
        OffsetX = 3 / MySys.ScaleK
        If MinX < MinPt.Pt(0) + (MaxPt.Pt(0) - MinPt.Pt(0)) / 4 Then
            MinX = MinPt.Pt(0) + (MaxPt.Pt(0) - MinPt.Pt(0)) / 4
            OffsetX = 2 / MySys.ScaleK
        End If

        Angle = tmpLine.Angle
        ' VB's And binds tighter than Or, and Atan(1) is π/4, so this tests for angles in (0.0001,
        ' π/2) or (π, 3π/2). For those angles the guide flips to the left with offset -3, or -2
        ' past the three-quarter point.
        If Angle > 0.0001 And Angle < 2 * Math.Atan(1) Or Angle > 4 * Math.Atan(1) And Angle < 6 * Math.Atan(1) Then
            OffsetX = -3 / MySys.ScaleK
            MinX = (MaxPt.Pt(0) + MinPt.Pt(0)) / 2 + 6 / MySys.ScaleK
            If MinX > MaxPt.Pt(0) - (MaxPt.Pt(0) - MinPt.Pt(0)) / 4 Then
                MinX = MaxPt.Pt(0) - (MaxPt.Pt(0) - MinPt.Pt(0)) / 4
                OffsetX = -2 / MySys.ScaleK
            End If
        End If

        ' The guide starts 6 units, divided by ScaleK, above the index point. It then runs 10
        ' units horizontally in the direction of OffsetX's sign.
        OffsetY = 6 / MySys.ScaleK

        GuideLine = New Entity.Line
        If OffsetX > 0.01 Then
            GuideLine.Pt1(0) = IndexPt(0) + OffsetX
            GuideLine.Pt1(1) = IndexPt(1) + OffsetY
            GuideLine.Pt2(0) = GuideLine.Pt1(0) + 10
            GuideLine.Pt2(1) = GuideLine.Pt1(1)
        Else
            GuideLine.Pt1(0) = IndexPt(0) + OffsetX
            GuideLine.Pt1(1) = IndexPt(1) + OffsetY
            GuideLine.Pt2(0) = GuideLine.Pt1(0) - 10
            GuideLine.Pt2(1) = GuideLine.Pt1(1)
        End If
        GuideLine.Enabled = True

        LengthText = MySys.DimTextReplace(SumLength)

        ' Converts from drawing-line coordinates to output coordinates, using the scale and base
        ' point that AddList set.
        IndexPt = Entity.Point.ChangeCoordinates(IndexPt, MySys.ScaleK, MySys.BasePt)
        GuideLine = Entity.Line.ChangeCoordinates(GuideLine, MySys.ScaleK, MySys.BasePt)

        ' Circle-style marks use IndexInCircle; otherwise IndexAtLine is used with automatic text
        ' length. Both take the bar mark and diameter from Data and the text sizes from MySys.
        If MySys.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
            BarIndex = New Block.IndexInCircle(IndexPt, GuideLine.Pt1, GuideLine.Pt2)
        Else
            BarIndex = New Block.IndexAtLine(IndexPt, GuideLine.Pt1, GuideLine.Pt2)
            BarIndex.AutoTextLength = True
        End If

        BarIndex.BarDiameter = CInt(Data.Diameter)
        BarIndex.TopTextString = Data.Index
        BarIndex.AddTextLine = True
        BarIndex.TextHeight = MySys.SetDWG.DimTextH
        BarIndex.FaiHeight = CDbl(MySys.SetDWG.FaiHeight)
        BarIndex.AddList(List)

    End Sub

    ''' <summary>
    ''' Builds one length label per segment of SampleMidLine, plus start and end hook labels when
    ''' those hooks exist. SampleMidLine must split into at least as many polylines as GetLengthText
    ''' returns labels. The array is sized for every possible text and then trimmed to the number
    ''' made.
    ''' </summary>
    Public Function GetLengthTextObj(ByVal MySys As SystemData.Datas) As Entity.Text()

        Dim tmpPlines() As Entity.Pline = SampleMidLine.GetPLines(0.005)
        Dim LengthString() As String = GetLengthText(MySys)
        Dim tmpLine As Entity.Line = New Entity.Line
        Dim MinPt() As Double = DetailLine.GetMinPt().Pt
        Dim MaxPt() As Double = DetailLine.GetMaxPt().Pt
        Dim MidX As Double = (MinPt(0) + MaxPt(0)) / 2
        Dim ReturnText() As Entity.Text
        Dim TextCount As Integer = 0

        ReDim ReturnText(UBound(LengthString) + 2)

        For tmpI As Integer = 0 To UBound(LengthString)

            Dim MidPt() As Double = tmpPlines(tmpI).GetMidPoint()
            ' The label line sits to the right of the segment, offset by the text height plus 0.5.
            ' Maths.Geometry builds it from the segment midpoint and the midpoint of the offset
            ' line.
            Dim OffsetLine As Entity.Pline = Entity.OffSet.OffsetAtRight(tmpPlines(tmpI), MySys.SetDWG.DimTextH + 0.5)
            Dim OffsetMidPt() As Double = OffsetLine.GetMidPoint()

            tmpLine.Pt1 = Maths.Geometry.RightPoint(MidPt, OffsetMidPt, 2)
            tmpLine.Pt2 = Maths.Geometry.LeftPoint(MidPt, OffsetMidPt, 2)

            ' A segment whose midpoint lies within 1 unit of the detail's top centre has its label
            ' moved 3 units left. This keeps it off the area where AddBarndQuing puts the index
            ' mark.
            If Math.Abs(MidPt(0) - MidX) < 1 And Math.Abs(MidPt(1) - MaxPt(1)) < 1 Then
                tmpLine.Pt1(0) = tmpLine.Pt1(0) - 3
                tmpLine.Pt2(0) = tmpLine.Pt2(0) - 3
            End If

            ReturnText(TextCount) = New Entity.Text
            ReturnText(TextCount).TextString = LengthString(tmpI)
            Entity.Text.GetTextCenterInsertPt(ReturnText(TextCount), tmpLine, False)
            ' The position is computed in drawing-line coordinates, then converted with
            ' MySys.ScaleK and BasePt, like the index mark.
            ReturnText(TextCount).InsertPt = Entity.Point.ChangeCoordinates(ReturnText(TextCount).InsertPt, MySys.ScaleK, MySys.BasePt)
            ReturnText(TextCount).Height = MySys.SetDWG.DimTextH
            TextCount = TextCount + 1

        Next

        ' Hook labels are added only for hook heads above 0.01, so a zero hook adds no text.
        If Data.StartHookHead > 0.01 Then
            ReturnText(TextCount) = GetStartHookText(MySys)
            TextCount = TextCount + 1
        End If

        If Data.EndHookHead > 0.01 Then
            ReturnText(TextCount) = GetEndHookText(MySys)
            TextCount = TextCount + 1
        End If

        ' If nothing was labelled, TextCount is 0 and this becomes an empty array with upper bound
        ' -1. AddList's loop then adds nothing.
        ReDim Preserve ReturnText(TextCount - 1)

        Return ReturnText

    End Function

    ''' <summary>
    ''' Labels the start hook with Data.StartHookHead along the first segment of SampleDetailLine,
    ''' offset right by the text height plus 0.5.
    ''' </summary>
    Private Function GetStartHookText(ByVal MySys As SystemData.Datas) As Entity.Text

        Dim MidPt() As Double
        Dim tmpLine As Entity.Line
        Dim tmpText As Entity.Text

        tmpText = New Entity.Text
        tmpText.TextString = MySys.DimTextReplace(Data.StartHookHead)

        tmpLine = New Entity.Line
        tmpLine.Pt1 = CType(SampleDetailLine.Pts(0).Pt.Clone(), Double())
        tmpLine.Pt2 = CType(SampleDetailLine.Pts(1).Pt.Clone(), Double())
        tmpLine = Entity.OffSet.OffsetAtRight(tmpLine, MySys.SetDWG.DimTextH + 0.5)

        MidPt = tmpLine.MidPoint
        Entity.Text.GetTextCenterInsertPt(tmpText, tmpLine, False)
        tmpText.InsertPt = Entity.Point.ChangeCoordinates(tmpText.InsertPt, MySys.ScaleK, MySys.BasePt)
        tmpText.Height = MySys.SetDWG.DimTextH

        Return tmpText

    End Function

    ''' <summary>
    ''' Labels the end hook along the last segment of SampleDetailLine. The point index comes from
    ''' DetailLine's point count, so both lines must have the same number of points.
    ''' </summary>
    Private Function GetEndHookText(ByVal MySys As SystemData.Datas) As Entity.Text

        Dim MidPt() As Double
        Dim tmpLine As Entity.Line
        Dim tmpText As Entity.Text

        tmpText = New Entity.Text
        tmpText.TextString = MySys.DimTextReplace(Data.EndHookHead)

        tmpLine = New Entity.Line
        tmpLine.Pt1 = CType(SampleDetailLine.Pts(DetailLine.Pts.Count - 2).Pt.Clone(), Double())
        tmpLine.Pt2 = CType(SampleDetailLine.Pts(DetailLine.Pts.Count - 1).Pt.Clone(), Double())
        tmpLine = Entity.OffSet.OffsetAtRight(tmpLine, MySys.SetDWG.DimTextH + 0.5)

        MidPt = tmpLine.MidPoint
        Entity.Text.GetTextCenterInsertPt(tmpText, tmpLine, False)
        tmpText.InsertPt = Entity.Point.ChangeCoordinates(tmpText.InsertPt, MySys.ScaleK, MySys.BasePt)
        tmpText.Height = MySys.SetDWG.DimTextH

        Return tmpText

    End Function


    ''' <summary>
    ''' Expands DetailLine's min/max bounds to leave room for the index mark. The top is raised by
    ''' (2.5 + 1) / ScaleKi. The bottom is lowered to the lowest crossing of a vertical line through
    ''' the centre X, minus the same margin, if that is lower. With ScaleKi 0.5 the margin is 7. A
    ''' Nothing DetailLine leaves MinPt and MaxPt untouched.
    ''' </summary>
    Public Shared Sub GetBoundingPt(ByVal DetailLine As Entity.Pline, ByVal ScaleKi As Double, ByRef MinPt As Entity.Point, ByRef MaxPt As Entity.Point)

        If DetailLine Is Nothing Then Return

        Const BarIndexRadius As Double = 2.5
        Dim tmpPline As Entity.Pline = Nothing
        Dim AddTextMinPt As Entity.Point
        Dim AddTextMaxPt As Entity.Point   '可能是最大值也有可能是最小值，不过在这个方法里都一样

        AddTextMinPt = DetailLine.GetMinPt()
        AddTextMaxPt = DetailLine.GetMaxPt()

        MinPt = New Entity.Point()
        MaxPt = New Entity.Point()
        MinPt.Pt(0) = AddTextMinPt.Pt(0)
        MinPt.Pt(1) = AddTextMinPt.Pt(1)
        MaxPt.Pt(0) = AddTextMaxPt.Pt(0)
        MaxPt.Pt(1) = AddTextMaxPt.Pt(1) + (BarIndexRadius + 1) / ScaleKi

        Dim LIne As Entity.Line = New Entity.Line

        LIne.Pt1(0) = (MinPt.Pt(0) + MaxPt.Pt(0)) / 2
        LIne.Pt1(1) = -100000
        LIne.Pt2(0) = (MinPt.Pt(0) + MaxPt.Pt(0)) / 2
        LIne.Pt2(1) = 100000

        Dim IntersectionPt As List(Of Entity.Point) = Cross.GetIntersectionPts(LIne, DetailLine)
        Dim tmpMinPt(2) As Double                 '指标中心引出线与钢筋的交点

        ' With no crossing, the line's midpoint is used instead. With several crossings, the
        ' lowest Y is kept.
        If IntersectionPt Is Nothing OrElse IntersectionPt.Count = 0 Then
            tmpMinPt(0) = DetailLine.GetMidPoint()(0)
            tmpMinPt(1) = DetailLine.GetMidPoint()(1)
        ElseIf IntersectionPt.Count = 1 Then
            tmpMinPt(0) = IntersectionPt(0).Pt(0)
            tmpMinPt(1) = IntersectionPt(0).Pt(1)
        Else
            tmpMinPt(0) = IntersectionPt(0).Pt(0)
            tmpMinPt(1) = IntersectionPt(0).Pt(1)
            For tmpi As Integer = 1 To IntersectionPt.Count - 1
                If tmpMinPt(1) > IntersectionPt(tmpi).Pt(1) Then tmpMinPt(1) = IntersectionPt(tmpi).Pt(1)
            Next
        End If

        MinPt.Pt(1) = Math.Min(MinPt.Pt(1), tmpMinPt(1) - (BarIndexRadius + 1) / ScaleKi)

    End Sub

    ''' <summary>
    ''' Sorts samples in place by bar mark. Samples must not be Nothing. Each Index is parsed into
    ''' four keys. Digits before the first '-' form HINDEX and digits after it form TINDEX. The last
    ''' lowercase letter a–z gives SINDEX 1–26, and a trailing "E" sets VD to 1. For example,
    ''' "12-3b" gives 12, 3, 2, and "5E" gives 5, 0, 0 with VD 1. An empty Index gives all-zero
    ''' keys.
    ''' </summary>
    Public Shared Sub OrderInex(ByRef Samples As List(Of BarSample))
        Dim Count As Integer = Samples.Count
        Dim titlechar As Char
        Dim tempStr As String
        Dim i, j, k As Integer
        Dim tmpLen As Double
        Dim TextFlag As Integer
        Dim HINDEX(Count - 1), TINDEX(Count - 1), SINDEX(Count - 1), ID(Count - 1), VD(Count - 1) As Integer
        Dim tmpSTR(1) As String


        For i = 0 To Count - 1
            tempStr = Samples(i).Index
            tmpLen = Len(tempStr)
            If Right(tempStr, 1) = "E" Then VD(i) = 1

            tmpSTR(0) = "" : tmpSTR(1) = ""
            TextFlag = 0
            k = 0
            For j = 1 To tmpLen
                titlechar = Mid(tempStr, j, 1)

                If Asc(titlechar) >= 97 And Asc(titlechar) <= 122 Then k = Asc(titlechar) - 96

                If titlechar = "-" Then TextFlag = 1

                If Asc(titlechar) >= 48 And Asc(titlechar) <= 57 Then tmpSTR(TextFlag) = tmpSTR(TextFlag) + titlechar


            Next
            If tmpSTR(0) <> "" Then HINDEX(i) = CInt(tmpSTR(0))
            If tmpSTR(1) <> "" Then TINDEX(i) = CInt(tmpSTR(1))
            SINDEX(i) = k
        Next

        ' Exchange sort over all pairs. Whenever the condition ranks j ahead of i, the sample and
        ' its four keys swap together, so the key arrays stay aligned with Samples.
        For i = 0 To Count - 2
            For j = i + 1 To Count - 1
                If HINDEX(j) < HINDEX(i) Or (HINDEX(j) = HINDEX(i) And TINDEX(j) < TINDEX(i)) Or (HINDEX(j) = HINDEX(i) And TINDEX(j) = TINDEX(i) And SINDEX(j) < SINDEX(i)) Or (HINDEX(j) = HINDEX(i) And TINDEX(j) = TINDEX(i) And VD(j) < VD(i)) Or (HINDEX(j) = HINDEX(i) And TINDEX(j) = TINDEX(i) And SINDEX(j) = SINDEX(i) And VD(j) < VD(i)) Then
                    Dim tmpBulkSample As BarSample
                    tmpBulkSample = Samples(i)
                    Dim tmpHINDEX As Integer
                    Dim tmpTINDEX As Integer
                    Dim tmpSINDEX As Integer
                    Dim tmpVD As Integer
                    tmpHINDEX = HINDEX(i)
                    tmpTINDEX = TINDEX(i)
                    tmpSINDEX = SINDEX(i)
                    tmpVD = VD(i)
                    Samples(i) = Samples(j)
                    HINDEX(i) = HINDEX(j)
                    TINDEX(i) = TINDEX(j)
                    SINDEX(i) = SINDEX(j)
                    VD(i) = VD(j)
                    Samples(j) = tmpBulkSample
                    HINDEX(j) = tmpHINDEX
                    TINDEX(j) = tmpTINDEX
                    SINDEX(j) = tmpSINDEX
                    VD(j) = tmpVD

                End If
            Next
        Next

        Return

    End Sub

    ''' <summary>
    ''' Computes min, max, average and count over polylines longer than 0.2; missing and shorter
    ''' ones are skipped. For example, lengths 0.1, 3000 and 5000 give min 3000, max 5000, average
    ''' 4000 and count 2. If none qualify, min and max keep their ±1E20 seeds and the average is 0.
    ''' A Nothing array leaves every output untouched.
    ''' </summary>
    Public Shared Sub GetPlineLength(ByVal Pline() As Entity.Pline, ByRef MinLength As Double, ByRef MaxLength As Double, ByRef AverageLength As Double, ByRef Count As Integer)

        If Pline Is Nothing Then Return


        MinLength = 100000000000000000000.0       '初始化
        MaxLength = -100000000000000000000.0      '初始化

        Dim tmpLength As Double
        Dim tmpAllLength As Double = 0
        Dim i As Integer
        Count = 0


        For i = 0 To UBound(Pline)

            If Pline(i) Is Nothing Then Continue For

            If Pline(i).Length > 0.2 Then

                tmpLength = Pline(i).Length
                MinLength = Math.Min(tmpLength, MinLength)
                MaxLength = Math.Max(tmpLength, MaxLength)
                tmpAllLength = tmpAllLength + tmpLength
                Count = Count + 1

            End If

        Next
        If Count > 0 Then
            AverageLength = tmpAllLength / Count
        Else
            AverageLength = 0
        End If

    End Sub

    ''' <summary>
    ''' Computes the same statistics over raw lengths with no filtering, so Count equals the array
    ''' length. Length(0) seeds min and max, so the array needs at least one element. For example,
    ''' {2, 4, 9} gives min 2, max 9, average 5 and count 3. A Nothing array leaves every output
    ''' untouched.
    ''' </summary>
    Public Shared Sub GetPlineLength(ByVal Length() As Double, ByRef MinLength As Double, ByRef MaxLength As Double, ByRef AverageLength As Double, ByRef Count As Integer)
        If Length Is Nothing Then Return

        MinLength = Length(0)       '初始化
        MaxLength = Length(0)       '初始化

        Dim tmpLength As Double
        Dim tmpAllLength As Double = 0
        Dim i As Integer
        Count = 0


        For i = 0 To UBound(Length)
            tmpLength = Length(i)
            MinLength = Math.Min(tmpLength, MinLength)
            MaxLength = Math.Max(tmpLength, MaxLength)
            tmpAllLength = tmpAllLength + tmpLength
            Count = Count + 1

        Next

        If Count > 0 Then
            AverageLength = tmpAllLength / Count
        Else
            AverageLength = 0
        End If

    End Sub

End Class
