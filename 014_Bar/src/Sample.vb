''' <summary>
''' Holds one sample bar built from a BeamData.Data record and its base curve. Index and
''' Diameter always read through Data, so Data must be set before either property is read.
''' </summary>
Public Class Sample

#Region "Define"
    Enum GuideLineSite As Integer
        StartSite = 0
        MiddleSite = 1
        EndSite = 2
    End Enum

#End Region
#Region "Argument"
    ''' <summary>
    ''' Source record for the bar. The constructor sets it, and ADDToSample copies it from the
    ''' first operand.
    ''' </summary>
    Public Data As Bar.Data

#End Region

#Region "Property"

    Public Shapes() As Shape.Curve
    Public Shape0 As Shape.Curve
    ''' <summary>
    ''' Total length that DrawHookBG2 formats as dimension text. No shown method assigns it;
    ''' GetSumLength returns its result instead of storing it.
    ''' </summary>
    Public SumLength As Double

    Public Property Count() As Integer
        Get
            Count = mCount
        End Get
        Set(ByVal Value As Integer)
            mCount = Value
        End Set
    End Property
    Public Property InsertPt() As Double()
        Get
            InsertPt = mInsertPt
        End Get
        Set(ByVal Value As Double())
            mInsertPt = Value
        End Set
    End Property
    Public ReadOnly Property Index() As String
        Get
            Index = Data.Index
        End Get
    End Property
    Public ReadOnly Property Diameter() As Double
        Get
            Diameter = Data.Diameter
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Shapes starts as an empty array with upper bound -1, so For loops up to UBound(Shapes)
    ''' run zero times until shapes are added.
    ''' </summary>
    Public Sub New(ByVal Data As Bar.Data, ByVal Shape0 As Shape.Curve)
        Me.Data = Data
        Me.Shape0 = Shape0

        ReDim Me.Shapes(-1)
    End Sub

#End Region
#Region "Method-主要获取钢筋图形对象数组以及断点长度与Text长度（临时）"

    ''' <summary>
    ''' Replaces the BarLine field with a new BarLine for Data on every call, so any hook
    ''' settings made on the previous BarLine are lost. The detail polyline comes from
    ''' BarLine.GetDetail on the given mid line, using the 示意弯钩 hook style.
    ''' </summary>
    Public Function GetDetail(ByVal TrueMidLine As Shape.Curve, ByVal MySys As SystemData.Datas) As Entity.Pline
        Me.BarLine = New Bar.BarLine(Me.Data)
        BarLine.HookStyle = HookEnum.示意弯钩
        GetDetail = BarLine.GetDetail(TrueMidLine)
    End Function
    Public TrueMidLine As Shape.Curve
    Public DetailLine As Entity.Pline

    Public SampleMidLine As Shape.Curve
    Public SampleDetailLine As Entity.Pline

    Private mCount As Integer
    Private mInsertPt() As Double
    Public BarLine As BarLine

#End Region

#Region "Property"
    Private mGrade As Short
    Public Property Grade() As Short
        Get
            Grade = mGrade
        End Get
        Set(ByVal Value As Short)
            mGrade = Value
        End Set
    End Property 'Given Value of Bar Grade

    Private mStartHookLength As Double
    Public Property StartHookLength() As Double
        Get
            StartHookLength = mStartHookLength
        End Get
        Set(ByVal Value As Double)
            mStartHookLength = Value
        End Set
    End Property 'Given Value of Start HookLength

    Private mEndHookLength As Double
    Public Property EndHookLength() As Double
        Get
            EndHookLength = mEndHookLength
        End Get
        Set(ByVal Value As Double)
            mEndHookLength = Value
        End Set
    End Property 'Given Value of End HookLength

    Private mStartHookDown As Double
    Public Property StartHookDown() As Double
        Get
            StartHookDown = mStartHookDown
        End Get
        Set(ByVal Value As Double)
            mStartHookDown = Value
        End Set
    End Property 'Given Value of Start Hook Down

    Private mEndHookDown As Double
    Public Property EndHookDown() As Double
        Get
            EndHookDown = mEndHookDown
        End Get
        Set(ByVal Value As Double)
            mEndHookDown = Value
        End Set
    End Property 'Given Value of End Hook Down

    Private mGuidePtSite As GuideLineSite
    Public Property GuidePtSite() As GuideLineSite
        Get
            GuidePtSite = mGuidePtSite
        End Get
        Set(ByVal Value As GuideLineSite)
            mGuidePtSite = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Splits the sample's mid line into polylines at a 0.01 tolerance and returns one length
    ''' per polyline, in the same order GetPLines produced them.
    ''' </summary>
    Private Function GetPtsLength(ByVal i As SampleU) As Double()
        Dim Mid_PLine() As Entity.Pline
        Dim n As Integer
        Dim Mid_Curve As Shape.Curve
        Dim PtsLength() As Double

        Mid_Curve = i.GetMidLine()
        Mid_PLine = Mid_Curve.GetPLines(0.01)

        ReDim PtsLength(0 To UBound(Mid_PLine))
        For n = 0 To UBound(Mid_PLine)
            PtsLength(n) = Mid_PLine(n).Length
        Next n
        GetPtsLength = PtsLength

    End Function
    Public Function GetSumLength(ByVal TrueMidLine As Shape.Curve)
        Dim MidLength As Double
        Dim MidPLine As Entity.Pline


        MidPLine = TrueMidLine.GetPLine(0.1)

        MidLength = MidPLine.Length
        Me.BarLine = New Bar.BarLine(Me.Data)

        StartHookLength = BarLine.StartHookLength
        EndHookLength = BarLine.EndHookLength

        GetSumLength = MidLength + StartHookLength + EndHookLength
    End Function
    ''' <summary>
    ''' Averages each column of a two-dimensional array over all its rows. Example: rows {2,4}
    ''' and {4,8} give {3,6}. The division uses UBN + 1, so at least one row is required.
    ''' </summary>
    Private Function GetAverage(Length(,) As Double) As Double()
        Dim n, j As Integer
        Dim UBN, UBJ As Integer
        Dim Ave As Double
        Dim Average() As Double
        GetAverage = Nothing

        UBN = UBound(Length, 1)
        UBJ = UBound(Length, 2)
        ReDim Average(0 To UBJ)

        For j = 0 To UBJ
            Ave = 0
            For n = 0 To UBN

                Ave = Length(n, j) + Ave
            Next n
            Average(j) = Ave / (UBN + 1)

        Next j
        GetAverage = Average
    End Function

    ''' <summary>
    ''' Returns a new list without Nothing entries and without entries whose Sample is Nothing.
    ''' The input list is not changed. A Nothing input returns Nothing, not an empty list.
    ''' </summary>
    Public Shared Function Clear(ByVal Samples As List(Of BarSample)) As List(Of BarSample)
        Dim Bar As Integer
        Dim SampleU As List(Of BarSample)

        If Samples Is Nothing Then Return Nothing
        SampleU = New List(Of BarSample)
        For Bar = 0 To Samples.Count - 1
            If Samples(Bar) Is Nothing Then Continue For
            If Samples(Bar).Sample Is Nothing Then Continue For

            SampleU.Add(Samples(Bar))
        Next Bar

        Clear = SampleU
    End Function
    ''' <summary>
    ''' Measures each group in order through the single-group overload. A group with no Plines
    ''' adds Nothing to the result, so indexes stay aligned with BarLines; Clear removes those
    ''' entries afterwards. A Nothing input gives an empty list.
    ''' </summary>
    Public Shared Function GetPlinesBulkSample(ByVal BarLines As List(Of BarGroup), ByVal MySys As SystemData.Datas) As List(Of BarSample)
        Dim bar As Integer
        Dim BulkSample As BarSample

        GetPlinesBulkSample = New List(Of BarSample)

        If BarLines IsNot Nothing Then
            For bar = 0 To BarLines.Count - 1
                BulkSample = Sample.GetPlinesBulkSample(BarLines(bar), MySys)
                GetPlinesBulkSample.Add(BulkSample)
            Next bar
        End If

    End Function
    ''' <summary>
    ''' Array form of the list overload, with the same behaviour: one entry per group, possibly
    ''' Nothing, and an empty list for a Nothing input.
    ''' </summary>
    Public Shared Function GetPlinesBulkSample(ByVal BarLines As BarGroup(), ByVal MySys As SystemData.Datas) As List(Of BarSample)
        Dim bar As Integer
        Dim BulkSample As BarSample

        GetPlinesBulkSample = New List(Of BarSample)

        If BarLines IsNot Nothing Then
            For bar = 0 To UBound(BarLines)
                BulkSample = Sample.GetPlinesBulkSample(BarLines(bar), MySys)
                GetPlinesBulkSample.Add(BulkSample)
            Next bar
        End If

    End Function

    ''' <summary>
    ''' Builds a BarSample from the precomputed lengths in PlineLengths instead of from
    ''' polylines. The min, max and average are written by reference straight into the three new
    ''' SampleU objects' Length, and the value count goes into Count.
    ''' </summary>
    Public Shared Function GetL0BulkSample(ByVal BarLines As BarGroup, ByVal MySys As SystemData.Datas) As BarSample
        If BarLines Is Nothing Then Return Nothing
        If BarLines.L0 Is Nothing Then Return Nothing

        GetL0BulkSample = New BarSample(BarLines.Bar)
        GetL0BulkSample.MaxSample = New SampleU
        GetL0BulkSample.MinSample = New SampleU
        GetL0BulkSample.Sample = New SampleU

        Sample.GetPlineLength(BarLines.L0, GetL0BulkSample.MinSample.Length, GetL0BulkSample.MaxSample.Length, GetL0BulkSample.Sample.Length, GetL0BulkSample.Count)
    End Function
    ''' <summary>
    ''' Same as GetL0BulkSample, but measures the group's polylines. That overload ignores
    ''' Nothing entries and pieces of length 0.2 or less, so Count can be smaller than the
    ''' number of Plines.
    ''' </summary>
    Public Shared Function GetPlinesBulkSample(ByVal BarLines As BarGroup, ByVal MySys As SystemData.Datas) As BarSample
        If BarLines Is Nothing Then Return Nothing
        If BarLines.Plines Is Nothing Then Return Nothing

        GetPlinesBulkSample = New BarSample(BarLines.Bar)
        GetPlinesBulkSample.MaxSample = New SampleU
        GetPlinesBulkSample.MinSample = New SampleU
        GetPlinesBulkSample.Sample = New SampleU

        Sample.GetPlineLength(BarLines.Plines, GetPlinesBulkSample.MinSample.Length, GetPlinesBulkSample.MaxSample.Length, GetPlinesBulkSample.Sample.Length, GetPlinesBulkSample.Count)

    End Function

    ''' <summary>
    ''' Builds a two-corner straight curve from (0,0) to (Length,0) along the X axis.
    ''' </summary>
    Public Shared Function GetHLineTurnPoint(ByVal Length As Double) As Shape.Curve
        Dim PT As Shape.CornerPt

        GetHLineTurnPoint = New Shape.Curve

        PT = New Shape.CornerPt
        PT.Pt(0) = 0
        PT.Pt(1) = 0

        GetHLineTurnPoint.Corner.Add(PT)

        PT = New Shape.CornerPt
        PT.Pt(0) = Length
        PT.Pt(1) = 0

        GetHLineTurnPoint.Corner.Add(PT)

    End Function

    ''' <summary>
    ''' Concatenates A0 then A1 into a new list, keeping order and any Nothing entries. Either
    ''' input may be Nothing.
    ''' </summary>
    Public Shared Function ADDBulkSamples(A0 As List(Of BarSample), A1 As List(Of BarSample)) As List(Of BarSample)
        Dim s As Integer
        ADDBulkSamples = New List(Of BarSample)

        If A0 IsNot Nothing Then
            For s = 0 To A0.Count - 1
                ADDBulkSamples.Add(A0(s))
            Next s
        End If
        If A1 IsNot Nothing Then
            For s = 0 To A1.Count - 1
                ADDBulkSamples.Add(A1(s))
            Next s
        End If
    End Function
    ''' <summary>
    ''' Merges two bulk samples. If both lack a Sample, it returns Nothing. If only one has a
    ''' Sample, it returns a Copy of that one. Otherwise Data is taken from BulkA, max and min
    ''' are combined, the average is combined using both counts, and the counts add. Example:
    ''' counts 3 and 5 give Count 8.
    ''' </summary>
    Public Shared Function ADDToSample(ByVal BulkA As BarSample, ByVal BulkB As BarSample) As BarSample
        ADDToSample = New BarSample

        If (BulkA Is Nothing OrElse BulkA.Sample Is Nothing) And (BulkB Is Nothing OrElse BulkB.Sample Is Nothing) Then Return Nothing

        If (BulkA Is Nothing OrElse BulkA.Sample Is Nothing) And (BulkB Is Nothing = False AndAlso BulkB.Sample Is Nothing = False) Then
            ADDToSample = BulkB.Copy
            Exit Function
        ElseIf (BulkB Is Nothing OrElse BulkB.Sample Is Nothing) And (BulkA Is Nothing = False AndAlso BulkA.Sample Is Nothing = False) Then
            ADDToSample = BulkA.Copy
            Exit Function
        End If
        ADDToSample.Data = BulkA.Data

        ADDToSample.MaxSample = SampleU.AddMaxSample(BulkA.MaxSample, BulkB.MaxSample)
        ADDToSample.MinSample = SampleU.AddMinSample(BulkA.MinSample, BulkB.MinSample)
        ADDToSample.Sample = SampleU.AddAverageSample(BulkA.Sample, BulkA.Count, BulkB.Sample, BulkB.Count)
        ADDToSample.Count = BulkA.Count + BulkB.Count
    End Function
    ''' <summary>
    ''' Draws the bar index label above the middle of the sample detail line. It uses a copy of
    ''' SampleDetailLine and reads SampleMidLine, so both must be set first. Entities receives
    ''' the label block.
    ''' </summary>
    Private Sub DrawHookBG2(ByVal MySys As SystemData.Datas, ByVal Entities As Entity.List)
        Dim G1 As Entity.Line
        Dim M1 As Double    '弯钩方程的斜率
        Dim M2 As Double
        Dim Mid_Point() As Double  '交点坐标

        Dim B1 As Double
        Dim V1 As Entity.Line
        Dim V0() As Double

        Dim OffSet As Double
        Dim DimString As String
        Dim MinPt, MidPt As Entity.Point

        Dim IndexAtLine As Block.IndexAtLine          '编号模块
        Dim SampleDetailLine2 As Entity.Pline
        Dim ArowLine As Entity.Line
        Dim I As Integer

        ' The bounding box of the detail line fixes the label position: B1 is the middle X,
        ' and the probe line V1 is vertical, 3 units left of B1, long enough (±1000) to cross
        ' the mid line.
        SampleDetailLine2 = SampleDetailLine.Copy(False)

        MinPt = SampleDetailLine2.GetMinPt
        MidPt = SampleDetailLine2.GetMaxPt
        V1 = New Entity.Line
        B1 = (MidPt.Pt(0) + MinPt.Pt(0)) / 2
        V1.Pt1(0) = B1 - 3
        V1.Pt1(1) = -1000
        V1.Pt2(0) = V1.Pt1(0)
        V1.Pt2(1) = 1000


        G1 = New Entity.Line
        Dim G11, G22 As Double

        ' Scans only mid-line segments whose X span strictly contains B1 and keeps the highest
        ' intersection Y. M2 stays -100000 if no segment qualifies. After the loop, G1 holds
        ' the last segment of the mid line, not the crossing one.
        M2 = -100000
        For I = 0 To SampleMidLine.Corner.Count - 2
            G1.Pt1 = (SampleMidLine.Corner.Item(I).Pt.Clone)
            G1.Pt2 = (SampleMidLine.Corner.Item(I + 1).Pt.Clone)
            G11 = Math.Min(G1.Pt1(0), G1.Pt2(0))
            G22 = Math.Max(G1.Pt1(0), G1.Pt2(0))
            If G11 < B1 And G22 > B1 Then
                Mid_Point = Entity.Cross.GetIntersection(G1, V1)
                If M2 < Mid_Point(1) Then M2 = Mid_Point(1)
            End If
        Next

        ReDim V0(0 To 2)
        V0(0) = B1
        V0(1) = M2


        ' If the default label X would fall in the left quarter of the box, it is clamped to
        ' the quarter point and the offset shrinks from 3 to 2 drawing units.
        G11 = (MidPt.Pt(0) + MinPt.Pt(0)) / 2 - 3
        OffSet = (3) / MySys.ScaleK
        If G11 < MinPt.Pt(0) + (MidPt.Pt(0) - MinPt.Pt(0)) / 4 Then
            G11 = MinPt.Pt(0) + (MidPt.Pt(0) - MinPt.Pt(0)) / 4
            OffSet = (2) / MySys.ScaleK
        End If

        ' The angle test compares against 2*Atan(1) = π/2, 4*Atan(1) = π and 6*Atan(1) = 3π/2.
        ' And binds tighter than Or, so the test reads (0.0001 < M1 < π/2) Or (π < M1 < 3π/2).
        ' In those cases the offset becomes negative and the label moves to the right side,
        ' clamped at the right quarter.
        M1 = G1.Angle
        If M1 > 0.0001 And M1 < 2 * Math.Atan(1) Or (M1 > 4 * Math.Atan(1) And M1 < 6 * Math.Atan(1)) Then
            OffSet = (-3) / MySys.ScaleK
            G11 = (MidPt.Pt(0) + MinPt.Pt(0)) / 2 + (6) / MySys.ScaleK
            If G11 > MidPt.Pt(0) - (MidPt.Pt(0) - MinPt.Pt(0)) / 4 Then
                G11 = MidPt.Pt(0) - (MidPt.Pt(0) - MinPt.Pt(0)) / 4
                OffSet = (-2) / MySys.ScaleK
            End If
        End If

        ' Both OffSet and G22 are divided by ScaleK, so they stay a fixed size on paper. G22
        ' lifts the leader 6 units above the mid-line point.
        G22 = (6) / MySys.ScaleK '写编号部分

        ArowLine = New Entity.Line
        ' The sign of OffSet decides which way the 10-unit horizontal leader runs from the
        ' point above V0: to the right when OffSet is positive, otherwise to the left.
        If OffSet > 0.01 Then
            ArowLine.Pt1(0) = V0(0) + OffSet
            ArowLine.Pt1(1) = V0(1) + G22
            ArowLine.Pt2(0) = ArowLine.Pt1(0) + 10
            ArowLine.Pt2(1) = ArowLine.Pt1(1)

        Else
            ArowLine.Pt1(0) = V0(0) + OffSet
            ArowLine.Pt1(1) = V0(1) + G22
            ArowLine.Pt2(0) = ArowLine.Pt1(0) - 10
            ArowLine.Pt2(1) = ArowLine.Pt1(1)
        End If

        ArowLine.Enabled = True
        '----------------写序号-----绘制序号----------------------------------
        DimString = MySys.DimTextReplace(SumLength)

        ' Up to here all points are in the local sample frame. Both the anchor point and the
        ' leader are mapped through ScaleK and BasePt before they are handed to the index
        ' block.
        V0 = Entity.Point.ChangeCoordinates(V0, MySys.ScaleK, MySys.BasePt)
        ArowLine = Entity.Line.ChangeCoordinates(ArowLine, MySys.ScaleK, MySys.BasePt)
        '---------------------调用编号模块将编号添加到列表----------------------
        If MySys.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
            IndexAtLine = New Block.IndexInCircle(V0, ArowLine.Pt1, ArowLine.Pt2)
        Else
            IndexAtLine = New Block.IndexAtLine(V0, ArowLine.Pt1, ArowLine.Pt2)

            IndexAtLine.AutoTextLength = True
        End If

        ' Fix truncates the diameter before CInt, so 25.7 becomes 25.
        IndexAtLine.BarDiameter = CInt(Fix(Data.Diameter))
        IndexAtLine.TopTextString = Data.Index
        IndexAtLine.AddTextLine = True
        IndexAtLine.TextHeight = MySys.SetDWG.DimTextH
        IndexAtLine.FaiHeight = MySys.SetDWG.FaiHeight

        IndexAtLine.AddList(Entities)

    End Sub
    ''' <summary>
    ''' Creates the end-hook length text from Data.EndHookHead. The text is centred on the last
    ''' segment of SampleDetailLine, shifted to its right by the text height plus 0.5, then
    ''' mapped to drawing coordinates. DetailLine must be set, because its point count picks the
    ''' segment.
    ''' </summary>
    Private Function DrawHookLH5(ByVal MySys As SystemData.Datas) As Entity.Text
        Dim EndTextHookPt() As Double

        Dim HookLine As Entity.Line
        Dim DrawHookLeng As Entity.Text

        DrawHookLeng = New Entity.Text
        DrawHookLeng.TextString = MySys.DimTextReplace(Data.EndHookHead)
        HookLine = New Entity.Line
        HookLine.Pt1 = SampleDetailLine.Pts.Item(DetailLine.Pts.Count - 2).Pt.Clone
        HookLine.Pt2 = SampleDetailLine.Pts.Item(DetailLine.Pts.Count - 1).Pt.Clone
        HookLine = Entity.OffSet.OffsetAtRight(HookLine, MySys.SetDWG.DimTextH + 0.5)


        EndTextHookPt = HookLine.MidPoint
        Entity.Text.GetTextCenterInsertPt(DrawHookLeng, HookLine, False)

        DrawHookLeng.InsertPt = Entity.Point.ChangeCoordinates(DrawHookLeng.InsertPt, MySys.ScaleK, MySys.BasePt)
        DrawHookLeng.Height = MySys.SetDWG.DimTextH
        DrawHookLH5 = DrawHookLeng

    End Function
    ''' <summary>
    ''' Computes a label bounding box for a detail line. MaxPt is the line's max point raised by
    ''' (A0+1)/ScaleKi. MinPt is the line's min point, lowered if needed to (A0+1)/ScaleKi below
    ''' the lowest crossing of a vertical line through the box centre. Example: A0 2.5 and
    ''' ScaleKi 0.5 give a margin of 7. When DetailLine is Nothing, MinPt and MaxPt are left as
    ''' passed in.
    ''' </summary>
    Public Shared Sub GetBoundingPt(ByVal DetailLine As Entity.Pline, ByVal ScaleKi As Double, ByRef MinPt As Entity.Point, ByRef MaxPt As Entity.Point)
        Dim CrossPts As List(Of Entity.Point)
        Dim InsertPt(0 To 2) As Double

        Dim DetailLine2 As Entity.Pline
        Dim Pt0, Pt1 As Entity.Point
        Dim V0 As Entity.Line
        Dim A0 As Double
        Dim I As Integer

        DetailLine2 = Nothing

        If DetailLine Is Nothing Then Return

        A0 = 2.5


        Pt0 = DetailLine.GetMinPt
        Pt1 = DetailLine.GetMaxPt


        MinPt = New Entity.Point
        MaxPt = New Entity.Point

        MinPt.Pt(0) = Pt0.Pt(0)
        MinPt.Pt(1) = Pt0.Pt(1)
        MaxPt.Pt(0) = Pt1.Pt(0)
        MaxPt.Pt(1) = Pt1.Pt(1) + (A0 + 1) / ScaleKi

        V0 = New Entity.Line
        V0.Pt1(0) = (MinPt.Pt(0) + MaxPt.Pt(0)) / 2
        V0.Pt1(1) = -100000
        V0.Pt2(0) = (MinPt.Pt(0) + MaxPt.Pt(0)) / 2
        V0.Pt2(1) = 100000
        CrossPts = Entity.Cross.GetIntersectionPts(V0, DetailLine)

        ' With no crossings, the line's midpoint is used. With several crossings, only the
        ' lowest Y matters, because only InsertPt(1) feeds MinPt.
        If CrossPts Is Nothing OrElse CrossPts.Count = 0 Then
            InsertPt(0) = DetailLine.GetMidPoint()(0)
            InsertPt(1) = DetailLine.GetMidPoint()(1)
        ElseIf CrossPts.Count = 1 Then
            InsertPt(0) = CrossPts(0).Pt(0)
            InsertPt(1) = CrossPts(0).Pt(1)
        Else
            InsertPt(0) = CrossPts(0).Pt(0)
            InsertPt(1) = CrossPts(0).Pt(1)
            For I = 1 To CrossPts.Count - 1
                If InsertPt(1) > CrossPts(I).Pt(1) Then InsertPt(1) = CrossPts(I).Pt(1)
            Next

        End If

        MinPt.Pt(1) = Math.Min(MinPt.Pt(1), InsertPt(1) - (A0 + 1) / ScaleKi)

    End Sub
    ''' <summary>
    ''' Sorts the samples in place by keys parsed from each index text. A1 is the digits before
    ''' a '-', A2 is the digits after it, A3 is the alphabet position of the last lowercase
    ''' letter (a=1), and A4 is 1 when the index ends with a backtick. Example: "12-3b`" gives
    ''' A1=12, A2=3, A3=2, A4=1. Every sample must be non-Nothing.
    ''' </summary>
    Public Shared Sub OrderInex(ByRef Samples As List(Of BarSample))
        Dim n As Integer

        '-----------------局部变量-----------------------------

        Dim Type0 As Char
        Dim BarIndex As String
        Dim Len0 As Double
        Dim S0 As Integer

        '-----------------排序时用到的局部变量------------
        Dim InexA0(0 To Samples.Count - 1) As Integer
        Dim InexA1(0 To Samples.Count - 1) As Integer
        Dim InexA2(0 To Samples.Count - 1) As Integer
        Dim InexA3(0 To Samples.Count - 1) As Integer

        Dim InexA4(0 To Samples.Count - 1) As Integer

        Dim strSC() As String
        Dim k, Sum As Integer
        Dim Swap1, Swap2, Swap3, Swap4 As Integer
        Dim bar0 As BarSample

        ReDim strSC(0 To 1)


        For n = 0 To Samples.Count - 1
            BarIndex = Samples(n).Index        '获取编号
            Len0 = Len(BarIndex)    '获取  默认的编号是按每类序号连续的

            If Right(BarIndex, 1) = "`" Then InexA4(n) = 1


            strSC(0) = ""
            strSC(1) = ""

            S0 = 0
            Sum = 0


            ' Digits after a '-' go to strSC(1), and all digits before it go to strSC(0), even
            ' when letters come between them. Only ASCII codes 48–57 count as digits and
            ' 97–122 as lowercase letters.
            For k = 1 To Len0

                Type0 = (Mid(BarIndex, k, 1))
                If Asc(Type0) >= 97 And Asc(Type0) <= 122 Then Sum = Asc(Type0) - 96
                If Type0 = "-" Then S0 = 1
                If Asc(Type0) >= 48 And Asc(Type0) <= 57 Then


                    '生成序号
                    strSC(S0) = strSC(S0) + Type0
                End If
            Next k
            ' The digit strings are converted implicitly to Integer. An index with no digits
            ' in a part keeps 0 for that key.
            If strSC(0) <> "" Then InexA1(n) = strSC(0)
            If strSC(1) <> "" Then InexA2(n) = strSC(1)
            InexA3(n) = Sum
        Next

        ' An exchange sort: for each position n, every later k that compares smaller is
        ' swapped in at once. Samples and all four key arrays are swapped together so the
        ' parallel arrays stay aligned.
        For n = 0 To Samples.Count - 2
            For k = n + 1 To Samples.Count - 1


                ' A1 decides first. With equal A1, a smaller A2, a smaller A3 at equal A2, or
                ' a smaller A4 at equal A1 and A2 moves the later item forward. A4 is tested
                ' only with A2 equal as well, so the backtick never overrides a different A2.
                If (InexA1(k) < InexA1(n)) Or (InexA1(k) = InexA1(n) And InexA2(k) < InexA2(n)) Or (InexA1(k) = InexA1(n) And InexA2(k) = InexA2(n) And InexA3(k) < InexA3(n)) Or (InexA1(k) = InexA1(n) And InexA2(k) = InexA2(n) And InexA4(k) < InexA4(n)) Or (InexA1(k) = InexA1(n) And InexA2(k) = InexA2(n) And InexA3(k) = InexA3(n) And InexA4(k) < InexA4(n)) Then


                    bar0 = Samples(n)
                    Swap1 = InexA1(n)
                    Swap2 = InexA2(n)
                    Swap3 = InexA3(n)
                    Swap4 = InexA4(n)

                    Samples(n) = Samples(k)
                    InexA1(n) = InexA1(k)
                    InexA2(n) = InexA2(k)
                    InexA3(n) = InexA3(k)
                    InexA4(n) = InexA4(k)

                    Samples(k) = bar0
                    InexA1(k) = Swap1
                    InexA2(k) = Swap2
                    InexA3(k) = Swap3
                    InexA4(k) = Swap4


                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' 获取多段线长度
    ''' </summary>
    Public Shared Sub GetPlineLength(ByVal Pline() As Entity.Pline, ByRef MinLength As Double, ByRef MaxLength As Double, ByRef AverageLength As Double, ByRef Count As Integer)
        ' When Pline is Nothing, the ByRef outputs keep their incoming values.
        If Pline Is Nothing Then Exit Sub

        ' Min and max start at ±1E+20. If every piece is skipped, they stay at those values
        ' while the average and Count become 0.
        MinLength = 1.0E+20
        MaxLength = -1.0E+20

        Dim n As Integer
        Dim Sum As Double


        Dim Length As Double

        Sum = 0

        Count = 0

        For n = 0 To UBound(Pline)
            If Pline(n) Is Nothing Then Continue For
            ' Pieces of length 0.2 or less are dropped from the min, max, average and count.
            If Pline(n).Length <= 0.2 Then Continue For

            Length = Pline(n).Length
            MinLength = Math.Min(Length, MinLength)
            MaxLength = Math.Max(Length, MaxLength)
            Sum = Sum + Length
            Count = Count + 1
        Next

        If Count > 0 Then
            AverageLength = Sum / Count
        Else
            AverageLength = 0
        End If
    End Sub
    ''' <summary>
    ''' Seeds min and max from the first element, so the array must hold at least one value.
    ''' Unlike the polyline overload, every value is counted, including zero and negative ones.
    ''' Example: {2,6,4} gives min 2, max 6, average 4 and Count 3.
    ''' </summary>
    Public Shared Sub GetPlineLength(ByVal Length() As Double, ByRef MinLength As Double, ByRef MaxLength As Double, ByRef AverageLength As Double, ByRef Count As Integer)
        If Length Is Nothing Then Exit Sub

        MinLength = Length(0)
        MaxLength = Length(0)

        Dim n As Integer
        Dim K As Double
        Dim Sum As Double

        Sum = 0

        Count = 0

        For n = 0 To UBound(Length)
            K = Length(n)
            MinLength = Math.Min(K, MinLength)
            MaxLength = Math.Max(K, MaxLength)
            Sum = Sum + K
            Count = Count + 1
        Next

        If Count > 0 Then
            AverageLength = Sum / Count
        Else
            AverageLength = 0
        End If
    End Sub

End Class
