Imports Maths.Geometry
Imports Entity

''' <summary>
''' Draws a section-cut mark on a base line: a thick stroke at each end, an arrow at each end
''' pointing to one side, and the section name beside each stroke. AddList builds every piece
''' through GetWideLine, GetArrow and GetText, then adds the texts, strokes and arrows to the
''' drawing list. Each AddList call rebuilds the pieces from the stored base line, text and
''' direction.
''' </summary>
Public Class SectionArrow
    ''' <summary>
    ''' Picks the side for the arrows and labels; Middle gives no arrows, and its labels use the
    ''' left offset.
    ''' </summary>
    Private Direction As ArrowDir
    Private m_BaseLine As Entity.Line
    Private MyTextString As String
    Public LeftWideLine As Entity.Pline
    Public RightWideLine As Entity.Pline
    Public LeftArrow As Entity.Arrow
    Public RightArrow As Entity.Arrow
    Public LeftText As Entity.Text
    Public RightText As Entity.Text
    Public Property TextHorizontal As Boolean
    Public Property WideLineLength As Double
        Get
            WideLineLength = m_WideLineLength
            ' An unset length of 0 reads as 5.
            If WideLineLength = 0 Then WideLineLength = 5
        End Get
        Set(ByVal val As Double)
            m_WideLineLength = val
        End Set
    End Property
    Private m_WideLineLength As Double
    Public Sub New(ByVal MyBaseLine As Entity.Line, ByVal MyTextString As String, _
                   ByVal Direction As ArrowDir)
        m_BaseLine = MyBaseLine
        Me.MyTextString = MyTextString
        Me.Direction = Direction
    End Sub

    ''' <summary>
    ''' Each stroke runs from one end of the base line inward along it for WideLineLength at width
    ''' 0.6. Points are cloned so the strokes share no coordinate arrays with the base line.
    ''' </summary>
    Private Sub GetWideLine()
        Dim P0 As Double()
        Dim P1 As Double()
        Dim P As Entity.Point

        P0 = PointAtLine(Me.WideLineLength, m_BaseLine.Pt1, m_BaseLine.Pt2)
        P1 = m_BaseLine.Pt1.Clone
        LeftWideLine = New Entity.Pline
        P = New Entity.Point
        P.Pt = P0.Clone
        LeftWideLine.Pts.Add(P)
        P = New Entity.Point
        P.Pt = P1.Clone
        LeftWideLine.Pts.Add(P)
        LeftWideLine.ConstantWidth = 0.6

        P0 = PointAtLine(Me.WideLineLength, m_BaseLine.Pt2, m_BaseLine.Pt1)
        P1 = m_BaseLine.Pt2.Clone
        RightWideLine = New Entity.Pline
        P = New Entity.Point
        P.Pt = P0.Clone
        RightWideLine.Pts.Add(P)
        P = New Entity.Point
        P.Pt = P1.Clone
        RightWideLine.Pts.Add(P)
        RightWideLine.ConstantWidth = 0.6
    End Sub

    Private Sub GetArrow()
        ' With Middle, LeftArrow and RightArrow are not created here.
        If Direction = ArrowDir.Middle Then Exit Sub
        Dim P0 As Double()
        Dim P1 As Double()
        P1 = m_BaseLine.Pt1
        ' Each arrow's vertex lies 5 off the base line at its own end. The second call runs the
        ' line in the reverse direction, so LeftPoint and RightPoint are swapped between the two
        ' calls to put both vertices on the same side.
        If Me.Direction = ArrowDir.Left Then
            P0 = RightPoint(m_BaseLine.Pt2, m_BaseLine.Pt1, 5)
        Else
            P0 = LeftPoint(m_BaseLine.Pt2, m_BaseLine.Pt1, 5)
        End If
        ' The arrow head spans 2.5 from the vertex toward the base line end.
        Dim ArrowEndPt As Double() = PointAtLine(2.5, P0, P1)
        LeftArrow = New Entity.Arrow
        LeftArrow.VertexPt = P0.Clone
        LeftArrow.ArrowEndPt = ArrowEndPt
        LeftArrow.EndPt = P1
        LeftArrow.ArrowEndWidth = 0.6
        LeftArrow.AddLine = True

        P1 = m_BaseLine.Pt2
        If Me.Direction = ArrowDir.Left Then
            P0 = LeftPoint(m_BaseLine.Pt1, m_BaseLine.Pt2, 5)
        Else
            P0 = RightPoint(m_BaseLine.Pt1, m_BaseLine.Pt2, 5)
        End If
        ArrowEndPt = PointAtLine(2.5, P0, P1)
        RightArrow = New Entity.Arrow
        RightArrow.VertexPt = P0.Clone
        RightArrow.ArrowEndPt = ArrowEndPt
        RightArrow.EndPt = P1
        RightArrow.ArrowEndWidth = 0.6
        RightArrow.AddLine = True
    End Sub

    Private Sub GetText()
        Dim MyGouJian As Double = 4
        Dim TextLine As Entity.Line
        If Direction = ArrowDir.Right Then
            ' Labels sit on a line offset 3 (MyGouJian − 1) to the chosen side; Left and Middle
            ' both use the left offset.
            TextLine = Entity.OffSet.OffsetAtRight(m_BaseLine, MyGouJian - 1)
        Else
            TextLine = Entity.OffSet.OffsetAtLeft(m_BaseLine, MyGouJian - 1)
        End If
        Dim P0 As Double() = TextLine.Pt1
        Dim P1 As Double() = TextLine.Pt2
        Dim MyAngle As Double
        MyAngle = m_BaseLine.Angle
        LeftText = New Entity.Text
        ' Text follows the base line's angle unless TextHorizontal is set.
        If Not TextHorizontal Then LeftText.Angle = MyAngle
        LeftText.Height = 3.5
        LeftText.Alignment = Entity.Text.acAlignment.Middle
        LeftText.TextString = MyTextString
        ' Each label is centred WideLineLength/2 from its end of the offset line, beside the
        ' middle of that end's stroke; with the default length of 5 that is 2.5 in from the end.
        LeftText.InsertPt = PointAtLine(Me.WideLineLength / 2, P0, P1)
        RightText = New Entity.Text
        RightText.TextString = MyTextString
        If Not TextHorizontal Then RightText.Angle = MyAngle
        RightText.Height = 3.5
        RightText.Alignment = Entity.Text.acAlignment.Middle
        RightText.InsertPt = PointAtLine(Me.WideLineLength / 2, P1, P0)
    End Sub

    Public Sub AddList(ByVal Lst As Entity.List)
        ' All three builders must run before the adds, because the adds read the fields they set.
        GetWideLine()
        GetArrow()
        GetText()
        Lst.Texts.Add(LeftText)
        Lst.Texts.Add(RightText)
        Lst.PLines.Add(LeftWideLine)
        Lst.PLines.Add(RightWideLine)
        If Direction <> ArrowDir.Middle Then
            Lst.Arrows.Add(LeftArrow)
            Lst.Arrows.Add(RightArrow)
        End If
    End Sub

End Class
