Imports Maths

Public Class DimCurve
    Inherits DimAligned


    Public CenterLine As Pline
    ''' <summary>
    ''' Getter falls back to offsetting BaseLine by TextDistance when no line has been assigned; the
    ''' fallback is rebuilt on every read and never stored, so it tracks later changes to BaseLine
    ''' or TextDistance, while an assigned value pins it.
    ''' </summary>
    Public Property DimLine() As Pline
        Get
            If _DimLine Is Nothing Then Return OffSet.Offset(BaseLine, Me.TextDistance)
            Return _DimLine
        End Get
        Set(ByVal Value As Pline)
            _DimLine = Value
        End Set
    End Property
    Private _DimLine As Pline
    Public Property BaseLine() As Pline
        Get
            Return _BaseLine
        End Get
        Set(ByVal Value As Pline)
            _BaseLine = Value
        End Set
    End Property
    Private _BaseLine As Pline

    Public Sub New(ByVal MySys As SystemData.Datas)
        MyBase.New(MySys)
    End Sub
    ''' <summary>
    ''' Straight-line distance between CenterLine's Pt1 and Pt2, or 0 when CenterLine is Nothing;
    ''' this differs from the label in TextString, which uses CenterLine.Length.
    ''' </summary>
    Public Overrides ReadOnly Property DimDistance() As Double
        Get
            Dim D As Double
            If Not CenterLine Is Nothing Then D = Geometry.Distance(CenterLine.Pt1, Me.CenterLine.Pt2)
            Return D
        End Get
    End Property

    Public Overrides ReadOnly Property TextString() As String
        Get

            ' With no replacement text, the label is formatted from CenterLine.Length divided by
            ' ScaleK, so CenterLine must be set here. For example, a length of 250 with ScaleK 10
            ' passes 25 to DimTextReplace.
            If TextReplace = Nothing Or TextReplace = "" Then
                Return DimSettings.DimTextReplace(Me.CenterLine.Length / DimSettings.ScaleK)
            Else
                Return TextReplace
            End If
        End Get
    End Property
    ''' <summary>
    ''' Picks the label point by TextMoveDir and also stores it in TextCenter as a side effect. If
    ''' no branch matches, the fresh three-element zero array is kept. Each helper can return
    ''' Nothing for a missing or near-zero DimLine, and then TextCenter becomes Nothing too.
    ''' </summary>
    Public Overrides Function GetTextPosition() As Double()
        Dim Pt(2) As Double
        If Me.TextMoveDir = TextMoveDirection.NoMove Then
            Pt = GetNoMovePt()
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveLeft Then
            Pt = GetMoveLeftPt()
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveRight Then
            Pt = GetMoveRightPt()
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveUp Then
            Pt = GetMoveUpPt()
        ElseIf Me.TextMoveDir = TextMoveDirection.MoveDown Then
            Pt = GetMoveDownPt()
        End If
        Me.TextCenter = Pt
        Return Pt
    End Function
    ''' <summary>
    ''' Extension line at the first end, built from BaseLine's and DimLine's first points, using
    ''' DimOffset and the negated DimExtend. Returns Nothing when DimLine is missing or shorter than
    ''' 0.0001.
    ''' </summary>
    Public Overrides Function GetLeftLine() As Object
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing

        Dim LeftLine As New Line
        LeftLine.Pt1 = Geometry.PointAtLine(DimSettings.SetDWG.DimOffset, Me.BaseLine.Pt1, Me.DimLine.Pt1)
        LeftLine.Pt2 = Geometry.PointAtLine(-DimSettings.SetDWG.DimExtend, Me.DimLine.Pt1, Me.BaseLine.Pt1)
        Return LeftLine
    End Function
    ''' <summary>
    ''' Mirror of GetLeftLine that uses the Pt2 ends of BaseLine and DimLine.
    ''' </summary>
    Public Overrides Function GetRightLine() As Object
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing

        Dim RightLine As New Line
        RightLine.Pt1 = Geometry.PointAtLine(DimSettings.SetDWG.DimOffset, Me.BaseLine.Pt2, Me.DimLine.Pt2)
        RightLine.Pt2 = Geometry.PointAtLine(-DimSettings.SetDWG.DimExtend, Me.DimLine.Pt2, Me.BaseLine.Pt2)
        Return RightLine
    End Function

    Public Function GetNoMovePt() As Double()
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing
        Dim Pt(2) As Double, PL As New Pline
        ' The label is offset from DimLine by half the text height plus 0.5. For example, DimTextH
        ' 2.5 gives 1.75 before the midpoint is taken.
        PL = OffSet.OffsetAtLeft(DimLine, DimSettings.SetDWG.DimTextH / 2 + 0.5)
        Pt = PL.GetMidPoint


        Return Pt
    End Function

    Public Function GetMoveLeftPt() As Double()
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing
        Dim Pt(2) As Double, PL As New Pline
        Dim Pt1(2) As Double, Pt2(2) As Double, L As Double
        PL = OffSet.OffsetAtLeft(DimLine, DimSettings.SetDWG.DimTextH / 2 + 0.5)
        Pt1 = PL.Pts(0).Pt.Clone
        Pt2 = PL.Pts(1).Pt.Clone
        ' Estimated label width is character count times text height, width factor and 0.9. For
        ' example, "12.50" with DimTextH 2.5 and TextWidth 0.8 gives 5*2.5*0.8*0.9 = 9, so the
        ' distance passed is -4.7.
        L = Len(Me.TextString) * DimSettings.SetDWG.DimTextH * DimSettings.SetDWG.TextWidth * 0.9
        Pt = Geometry.PointAtLine(-L / 2 - 0.2, Pt1, Pt2)
        Return Pt
    End Function
    Public Function GetMoveRightPt() As Double()
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing
        Dim Pt(2) As Double, PL As New Pline
        Dim Pt1(2) As Double, Pt2(2) As Double, L As Double
        PL = OffSet.OffsetAtLeft(DimLine, DimSettings.SetDWG.DimTextH / 2 + 0.5)
        ' Uses the last two vertices, in reverse order, so the same negative distance works from
        ' the far end as GetMoveLeftPt's does from the near end; the offset line needs at least
        ' two points.
        Pt1 = PL.Pts(PL.PtNum - 1).Pt.Clone
        Pt2 = PL.Pts(PL.PtNum - 2).Pt.Clone
        L = Len(Me.TextString) * DimSettings.SetDWG.DimTextH * DimSettings.SetDWG.TextWidth * 0.9
        Pt = Geometry.PointAtLine(-L / 2 - 0.2, Pt1, Pt2)
        Return Pt
    End Function
    Public Function GetMoveUpPt() As Double()
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing
        Dim Pt(2) As Double, PL As New Pline
        ' The upward shift uses ArrowSize instead of 0.5 as the extra clearance, on the same side
        ' as the centered label.
        PL = OffSet.OffsetAtLeft(DimLine, DimSettings.SetDWG.DimTextH / 2 + DimSettings.SetDWG.ArrowSize)
        Pt = PL.GetMidPoint
        Return Pt
    End Function
    Public Function GetMoveDownPt() As Double()
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing
        Dim Pt(2) As Double, PL As New Pline
        ' Offsets to the opposite side from the other placements, by the same distance as
        ' GetMoveUpPt.
        PL = OffSet.OffsetAtRight(DimLine, DimSettings.SetDWG.DimTextH / 2 + DimSettings.SetDWG.ArrowSize)
        Pt = PL.GetMidPoint
        Return Pt
    End Function

    Public Overrides Function GetLeftArrow() As Point()
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing
        Dim Arrow(2) As Point
        For I As Integer = 0 To 2
            Arrow(I) = New Point
        Next
        Dim Pt1(2) As Double, Pt2(2) As Double, Pt3(2) As Double
        Pt1 = Me.DimLine.Pts(0).Pt.Clone
        Pt2 = Me.DimLine.Pts(1).Pt.Clone
        Arrow(0).Pt = Pt1.Clone
        ' The sign of the ArrowSize distance depends on DimLine's length. For example, with
        ' ArrowSize 3 the negative distance is used below 2*3+1 = 7.
        If Me.DimLine.Length < 2 * DimSettings.SetDWG.ArrowSize + 1 Then
            Pt3 = Geometry.PointAtLine(-DimSettings.SetDWG.ArrowSize, Pt1, Pt2)
        Else
            Pt3 = Geometry.PointAtLine(DimSettings.SetDWG.ArrowSize, Pt1, Pt2)
        End If


        ' The two side points of the arrowhead come from the tip and Pt3, each with a sideways
        ' size of ArrowSize/6, for example 0.5 for ArrowSize 3.
        Arrow(1).Pt = Geometry.LeftPoint(Arrow(0).Pt, Pt3, DimSettings.SetDWG.ArrowSize / 6)
        Arrow(2).Pt = Geometry.RightPoint(Arrow(0).Pt, Pt3, DimSettings.SetDWG.ArrowSize / 6)
        Return Arrow
    End Function
    Public Overrides Function GetRightArrow() As Point()
        If Me.DimLine Is Nothing Then Return Nothing
        If Me.DimLine.Length < 0.0001 Then Return Nothing
        Dim Arrow(2) As Point
        For I As Integer = 0 To 2
            Arrow(I) = New Point
        Next
        Dim Pt1(2) As Double, Pt2(2) As Double, Pt3(2) As Double
        Pt1 = Me.DimLine.Pts(Me.DimLine.PtNum - 1).Pt.Clone
        Pt2 = Me.DimLine.Pts(Me.DimLine.PtNum - 2).Pt.Clone
        ' Copies the coordinates into the array that New Point already supplied, so that array
        ' needs at least three elements.
        Arrow(0).Pt(0) = Pt1(0)
        Arrow(0).Pt(1) = Pt1(1)
        Arrow(0).Pt(2) = Pt1(2)
        ' The threshold here is 2*ArrowSize+1, for example 7 with ArrowSize 3, the same as used
        ' for the left arrow.
        If Me.DimLine.Length < 2 * DimSettings.SetDWG.ArrowSize + 1 Then
            Pt3 = Geometry.PointAtLine(-DimSettings.SetDWG.ArrowSize, Pt1, Pt2)
        Else
            Pt3 = Geometry.PointAtLine(DimSettings.SetDWG.ArrowSize, Pt1, Pt2)
        End If

        Arrow(1).Pt = Geometry.LeftPoint(Arrow(0).Pt, Pt3, DimSettings.SetDWG.ArrowSize / 6)
        Arrow(2).Pt = Geometry.RightPoint(Arrow(0).Pt, Pt3, DimSettings.SetDWG.ArrowSize / 6)
        Return Arrow
    End Function

End Class
