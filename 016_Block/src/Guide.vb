Imports BeamData
Imports SystemData
Imports Entity
''' <summary>
''' Guide holds the settings for one bar-number label: its index line, base point, bar index text
''' and arrow options. AddList is the main path. It moves the index line and base point through the
''' optional plane exchange and then the drawing scale, and turns the line so it starts at the end
''' nearest the base point. It then builds an IndexInCircle or an IndexAtLine, chosen by the bar
''' settings' index style, and that object adds itself to the entity list. GuideXBarLine is a shared
''' helper that places a label on a polyline at a given X, and GetGrossLine trims a polyline and
''' orients it from the cut. AddList overwrites IndexLine and BasePt with their transformed values,
''' so calling it twice on one Guide transforms them twice.
''' </summary>
Public Class Guide

    Friend BarSettings As SystemData.SetBar
    Public IndexLine As Entity.Line
    Sub New(ByVal BarSet As SystemData.SetBar, ByVal IndexLine As Entity.Line)
        BarSettings = BarSet
        Me.IndexLine = IndexLine
    End Sub

    Private _ArrowSize As Double
    Public Property ArrowSize As Double
        Get
            ' The unset default of zero reads as 1.2, so an arrow size of exactly zero can never
            ' be returned.
            If _ArrowSize = 0 Then Return 1.2
            Return _ArrowSize
        End Get
        Set(ByVal value As Double)
            _ArrowSize = value
        End Set
    End Property

    Private _AddIndexArrow As Boolean
    Public Property AddIndexArrow As Boolean
        Get
            Return _AddIndexArrow
        End Get
        Set(ByVal value As Boolean)
            _AddIndexArrow = value
        End Set
    End Property

    Private _NotFound As Boolean
    Public Property NotFound As Boolean
        Get
            Return _NotFound
        End Get
        Set(ByVal value As Boolean)
            _NotFound = value
        End Set
    End Property

    Private _ArrowType As ArrowStyle
    Public Property ArrowType As ArrowStyle
        Get
            Return _ArrowType
        End Get
        Set(ByVal value As ArrowStyle)
            _ArrowType = value
        End Set
    End Property

    Private _BarIndex As String
    Public Property BarIndex As String
        Get
            Return _BarIndex
        End Get
        Set(ByVal value As String)
            _BarIndex = value
        End Set
    End Property

    Private _BarDiameter As Integer
    Public Property BarDiameter As Integer
        Get
            Return _BarDiameter
        End Get
        Set(ByVal value As Integer)
            _BarDiameter = value
        End Set
    End Property

    Private _BasePt() As Double
    Public Property BasePt() As Double()
        Get
            Return _BasePt
        End Get
        Set(ByVal value() As Double)
            _BasePt = value
        End Set
    End Property

    Public ReadOnly Property CircleRadius() As Double
        Get
            CircleRadius = 1.5
        End Get
    End Property

    ''' <summary>
    ''' The estimated text length is the character count of BarIndex, plus 3 for diameters 6 to 9 or
    ''' plus 4 for 10 and above; R is 0.65 × length × TextHeight, with a floor of 4. For example,
    ''' "12" with diameter 8 and text height 2.5 gives length 5 and R = 8.125, while an empty index
    ''' gives 4.
    ''' </summary>
    Friend Function ComputeCircleRadius() As Double
        Dim NumberStringLen As Integer
        If Me.BarIndex <> "" Then
            NumberStringLen = Len(Me.BarIndex)
            If Me.BarDiameter >= 6 And Me.BarDiameter < 10 Then
                NumberStringLen = NumberStringLen + 3
            ElseIf Me.BarDiameter >= 10 Then
                NumberStringLen = NumberStringLen + 4
            End If
        End If
        Dim R As Double
        R = 0.65 * NumberStringLen * BarSettings.TextHeight
        Return Math.Max(4.0, R)
    End Function

    Private _CircleAtTextStartPt As Boolean
    Public Property CircleAtTextStartPt As Boolean
        Get
            Return _CircleAtTextStartPt
        End Get
        Set(ByVal value As Boolean)
            _CircleAtTextStartPt = value
        End Set
    End Property


    Private _TextLineSite As TextSite
    Public Property TextLineSite As TextSite
        Get
            Return _TextLineSite
        End Get
        Set(ByVal value As TextSite)
            _TextLineSite = value
        End Set
    End Property

    Private _OffsetDitance As Double
    Public Property OffsetDitance As Double
        Get
            Return _OffsetDitance
        End Get
        Set(ByVal value As Double)
            _OffsetDitance = value
        End Set
    End Property

    Private _AddFai As Boolean
    Public Property AddFai As Boolean
        Get
            Return _AddFai
        End Get
        Set(ByVal value As Boolean)
            _AddFai = value
        End Set
    End Property

    Public ReadOnly Property FaiAtLow As Boolean
        Get
            FaiAtLow = False
        End Get
    End Property

    Private _ArrowDir As Short
    Public Property ArrowDir As Short
        Get
            Return _ArrowDir
        End Get
        Set(ByVal value As Short)
            _ArrowDir = value
        End Set
    End Property

    Private _AddTextLine As Boolean
    Public Property AddTextLine As Boolean
        Get
            Return _AddTextLine
        End Get
        Set(ByVal value As Boolean)
            _AddTextLine = value
        End Set
    End Property

    Private _HorizontalTextLine As Boolean
    Public Property HorizontalTextLine As Boolean
        Get
            Return _HorizontalTextLine
        End Get
        Set(ByVal value As Boolean)
            _HorizontalTextLine = value
        End Set
    End Property

    ''' <summary>
    ''' The result is the trimmed polyline, reversed when needed so that its Pt1 is the end nearest
    ''' the point where PLine meets TrimLine.
    ''' </summary>
    Shared Function GetGrossLine(ByVal PLine As Pline, ByVal TrimLine As Line) As Pline
        Dim NewPline As Pline
        Dim BasePoint() As Double
        Dim BasePoint1() As Double
        Dim BasePoint2() As Double
        Dim D1, D2 As Double
        NewPline = Entity.GetTrim.Trim(PLine, TrimLine, False)
        ' The intersection is taken with the untrimmed PLine and is used only as the reference
        ' point for the distance comparison.
        BasePoint = Entity.Cross.GetIntersection(PLine, TrimLine)
        BasePoint1 = NewPline.Pt1.Clone
        BasePoint2 = NewPline.Pt2.Clone
        D1 = Maths.Geometry.Distance(BasePoint, BasePoint1)
        D2 = Maths.Geometry.Distance(BasePoint, BasePoint2)
        If (D2 < D1) Then NewPline = NewPline.Opposite
        GetGrossLine = NewPline
    End Function

    ''' <summary>
    ''' The call does nothing when NotFound is set; otherwise one label is added to List.
    ''' </summary>
    Overridable Sub AddList(ByVal List As Entity.List, ByVal Exchange As PlaneExchange, ByVal MySys As SystemData.Datas)
        If NotFound Then Exit Sub
        ' The plane exchange is applied first and the scale and base-point shift second, and
        ' either step is skipped when its argument is Nothing.
        If Not IndexLine Is Nothing Then
            If Not Exchange Is Nothing Then IndexLine = Exchange.CoodinatesExchange(IndexLine)
            If Not MySys Is Nothing Then IndexLine = Entity.Line.ChangeCoordinates(IndexLine, MySys.ScaleK, MySys.BasePt)
        End If
        If Not BasePt Is Nothing Then
            If Not Exchange Is Nothing Then BasePt = Exchange.CoodinatesExchange(BasePt)
            If Not MySys Is Nothing Then BasePt = Entity.Point.ChangeCoordinates(BasePt, MySys.ScaleK, MySys.BasePt)
        End If

        If Not IndexLine Is Nothing Then
            Dim B, Pt1, Pt2 As Double()
            Dim D1, D2 As Double

            B = Nothing
            Pt1 = IndexLine.Pt1
            Pt2 = IndexLine.Pt2
            ' Without a base point, B stays Nothing and the line keeps its own point order.
            If Not BasePt Is Nothing Then

                B = BasePt
                D1 = Maths.Geometry.Distance(BasePt, Pt1)
                D2 = Maths.Geometry.Distance(BasePt, Pt2)
                ' With BasePt (0,0), Pt1 (10,0) and Pt2 (1,0), D1 = 10 is greater than D2 = 1, so
                ' the points swap and the leader runs from (1,0).
                If D1 > D2 Then
                    Pt1 = IndexLine.Pt2
                    Pt2 = IndexLine.Pt1
                End If
            End If
            Dim Index As IndexAtLine
            ' The circle style is given the fixed CircleRadius of 1.5, not the value from
            ' ComputeCircleRadius.
            If BarSettings.IndexStyle = BarIndexStyle.园圈 Then
                Index = New IndexInCircle(B, Pt1, Pt2)
                CType(Index, IndexInCircle).Radius = Me.CircleRadius
            Else
                Index = New IndexAtLine(B, Pt1, Pt2)
            End If
            Index.BarDiameter = 0
            Index.TextSite = TextLineSite
            Index.TopTextString = BarIndex
            Index.AddTextLine = Me.AddTextLine
            Index.TextHeight = BarSettings.TextHeight

            ' When arrows are off, the 无箭头 style is passed whatever ArrowType holds.
            If AddIndexArrow Then
                Index.ArrowType = Me.ArrowType
            Else
                Index.ArrowType = ArrowStyle.无箭头
            End If
            Index.AddList(List)
        End If
    End Sub

    ''' <summary>
    ''' The label is placed on XLine at x = DimX, with its leader or text line offset by TextLineDX
    ''' and TextLineDY. The offsets are divided by the drawing scale when MySys is given.
    ''' </summary>
    Public Shared Sub GuideXBarLine(ByVal XLine As Entity.Pline, _
                                    ByVal BarIndex As String, _
                                    ByVal DimX As Double, _
                                    ByVal TextLineDX As Double, _
                                    ByVal TextLineDY As Double, _
                                    ByVal SetBar As SystemData.SetBar, _
                                    ByVal List As Entity.List, _
                                    ByVal ExChange As PlaneExchange, _
                                    ByVal MySys As SystemData.Datas)

        Dim IndexLine As Entity.Line
        Dim BasePt(2) As Double
        Dim Guide As Block.Guide

        Dim TextLineEnd As Entity.Line
        Dim TextL As Double
        Dim K As Double

        ' A missing polyline or endpoint means no label is added.
        If XLine Is Nothing Then Exit Sub
        If XLine.Pt1 Is Nothing Then Exit Sub
        If XLine.Pt2 Is Nothing Then Exit Sub
        ' This makes Pt1 the end with the smaller X before the Y at DimX is read.
        If XLine.Pt1(0) > XLine.Pt2(0) Then XLine = XLine.Opposite

        IndexLine = New Entity.Line
        BasePt(0) = DimX
        ' BasePt(2) stays 0.
        BasePt(1) = XLine.GetMidYFromX(DimX)

        ' TextLineEnd is given to the Guide as its index line before its points are filled in, so
        ' the edits below are what AddList later uses.
        TextLineEnd = New Entity.Line : Guide = New Block.Guide(SetBar, TextLineEnd)


        K = 1.0
        If Not MySys Is Nothing Then K = MySys.ScaleK
        ' The text length is 0.55 × 2 per character plus 0.8, divided by the scale. For example,
        ' "3" with K = 0.5 gives (1.1 + 0.8) / 0.5 = 3.8.
        TextL = (Len(BarIndex) * 0.55 * 2 + 0.8) / K
        ' In text style, a horizontal line starts at the offset point and runs TextL in the
        ' direction of TextLineDX. A TextLineDX of 0 gives a zero-length line, because
        ' Math.Sign(0) is 0.
        If SetBar.IndexStyle = BarIndexStyle.N字头 Then
            TextLineEnd.Pt1(0) = DimX + TextLineDX
            TextLineEnd.Pt1(1) = BasePt(1) + TextLineDY
            TextLineEnd.Pt2(0) = TextLineEnd.Pt1(0) + Math.Sign(TextLineDX) * TextL
            TextLineEnd.Pt2(1) = TextLineEnd.Pt1(1)
            Guide.TextLineSite = TextSite.TopMiddle
        Else
            ' In circle style, Pt1 shares the BasePt array, and the leader runs vertically from it
            ' by TextLineDY plus the scaled circle radius in the same direction.
            TextLineEnd.Pt1 = BasePt : TextLineEnd.Pt2(0) = DimX
            TextLineEnd.Pt2(1) = BasePt(1) + TextLineDY + Math.Sign(TextLineDY) * Guide.CircleRadius / K
        End If

        ' A label made here always has a text line and an arrow, and the arrow style is taken from
        ' SetBar.GuideArrow.
        Guide.BarIndex = BarIndex
        Guide.BasePt = BasePt
        Guide.AddTextLine = True
        Guide.AddIndexArrow = True
        Guide.ArrowType = SetBar.GuideArrow

        ' With MySys Nothing, K stays 1 and AddList applies no scaling or base shift.
        Guide.AddList(List, ExChange, MySys)
    End Sub

End Class
