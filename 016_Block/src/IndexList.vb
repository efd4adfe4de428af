Imports BeamData

Imports Maths
Imports System.Math

''' <summary>
''' Holds one reinforcement index label: an optional anchor point plus a leader from StartPt to
''' EndPt, and the text, bar-diameter and arrowhead settings used to turn them into drawing
''' entities.
''' </summary>
Public Class IndexAtLine
    ''' <summary>
    ''' When Nothing, the leader is only the StartPt–EndPt segment, and the arrowhead sits at
    ''' StartPt.
    ''' </summary>
    Friend AnchorPt() As Double

    Friend StartPt() As Double

    Friend EndPt() As Double

    ''' <summary>
    ''' The three arrays are stored as given, not copied.
    ''' </summary>
    Sub New(Pt0() As Double, Pt1() As Double, Pt2() As Double)
        Me.AnchorPt = Pt0
        Me.StartPt = Pt1
        Me.EndPt = Pt2
    End Sub

    Public Property ArrowType As ArrowStyle

    ''' <summary>
    ''' An unset value of 0 reads as 1, so the arrowhead length 1.2 / ScaleK never divides by
    ''' zero; for example, ScaleK 2 gives an arrowhead 0.6 long.
    ''' </summary>
    Public Property ScaleK As Double
        Get
            Dim re As Double = _ScaleK
            If re = 0 Then re = 1
            Return re
        End Get
        Set(value As Double)
            _ScaleK = value
        End Set
    End Property
    Private _ScaleK As Double

    ''' <summary>
    ''' Anything below 0.01, negatives included, reads as 1.5.
    ''' </summary>
    Public Property Radius As Double
        Get
            Dim R As Double = _Radius
            If R < 0.01 Then
                R = 1.5
            End If
            Return R
        End Get
        Set(value As Double)
            _Radius = value
        End Set
    End Property
    Private _Radius As Double

    Public Property TextSite As TextSite

    Public Property BarDiameter As Integer

    Public Property TopTextString As String

    Public Property LowTextString As String


    ''' <summary>
    ''' Zero reads as 2, so text always gets a nonzero height.
    ''' </summary>
    Public Overridable Property TextHeight As Double
        Get
            Dim r As Double = _TextHeight
            If r = 0 Then r = 2
            Return r
        End Get
        Set(value As Double)
            _TextHeight = value
        End Set
    End Property

    Private _TextHeight As Double

    ''' <summary>
    ''' Zero reads as 2.2.
    ''' </summary>
    Public Overridable Property FaiHeight As Double
        Get
            Dim r As Double = _FaiHeight
            If r = 0 Then r = 2.2
            Return r
        End Get
        Set(value As Double)
            _FaiHeight = value
        End Set
    End Property

    Private _FaiHeight As Double

    Public Property AutoTextLength As Boolean

    ''' <summary>
    ''' When False, the leader polyline is not added and AddArrowHead draws nothing; text and
    ''' the diameter symbol are still added.
    ''' </summary>
    Public Property AddTextLine As Boolean

    ''' <summary>
    ''' The layer of the leader and of the hollow arrowhead.
    ''' </summary>
    Public Property LineLayer As String

    ''' <summary>
    ''' The text style of the lower text.
    ''' </summary>
    Public Property LeftMidPointMultiStyle As String

    ''' <summary>
    ''' Builds the leader as anchor, then the nearer of A and B, then the farther one. Missing
    ''' points are skipped. The swap only reassigns the local parameters, so callers' arrays
    ''' keep their order.
    ''' </summary>
    Friend Function BuildPolyline(A() As Double, B() As Double) As Entity.Pline
        Dim Center() As Double
        Dim PL As New Entity.Pline
        If AnchorPt IsNot Nothing Then
            Dim P As New Entity.Point
            P.Pt = AnchorPt.Clone
            PL.Pts.Add(P)
            Dim DA As Double = Geometry.Distance(A, AnchorPt)
            Dim DB As Double = Geometry.Distance(B, AnchorPt)
            ' Example: with anchor (0,0), A (10,0) and B (2,0), DA 10 > DB 2, so the points
            ' come out as (0,0), (2,0), (10,0).
            If DA > DB Then
                Center = A.Clone
                A = B.Clone
                B = Center.Clone
            End If
        End If

        If A IsNot Nothing Then
            Dim P As New Entity.Point
            P.Pt = A.Clone
            PL.Pts.Add(P)
        End If

        If B IsNot Nothing Then
            Dim P As New Entity.Point
            P.Pt = B.Clone
            PL.Pts.Add(P)
        End If
        Return PL
    End Function

    ''' <summary>
    ''' This fixed 0.5 gap separates text and symbol from the leader.
    ''' </summary>
    Public ReadOnly Property TextDY As Double
        Get
            Dim r As Double = 0.5
            Return r
        End Get
    End Property

    ''' <summary>
    ''' Fills the leader, top text, lower text and diameter symbol through ByRef arguments.
    ''' Outputs whose condition fails are left untouched, so callers pass Nothing and test the
    ''' results.
    ''' </summary>
    Public Overridable Sub GetEntity(ByRef PL As Entity.Pline, ByRef TextA As Entity.Text, ByRef TextB As Entity.Text, ByRef Fai As Entity.GreekF)
        If AnchorPt IsNot Nothing Then
            Dim DA As Double = Geometry.Distance(StartPt, AnchorPt)
            Dim DB As Double = Geometry.Distance(EndPt, AnchorPt)
            ' Unlike BuildPolyline, this swap replaces the fields themselves. After GetEntity
            ' runs, StartPt is the end nearer the anchor, and AddArrowHead sees that order.
            If DA > DB Then
                Dim Center() As Double = StartPt.Clone
                StartPt = EndPt.Clone
                EndPt = Center.Clone
            End If
        End If

        Dim Deta As Double

        Dim Line As New Entity.Line
        Line.Pt1 = StartPt.Clone
        Line.Pt2 = EndPt.Clone
        Dim TextInCircle As New TextAtLine(Line, StartPt, TextHeight, TopTextString, "")
        ' Everything after this point uses the line returned by TextAtLine.GetLine, not the
        ' raw StartPt/EndPt.
        Line = TextInCircle.GetLine(Line)

        PL = BuildPolyline(Line.Pt1, Line.Pt2)

        Deta = TextDY

        If TopTextString <> "" Then
            TextA = TextInCircle.GetText(Line)
        End If
        Dim Pt() As Double
        If BarDiameter > 0 Then
            Fai = New Entity.GreekF
            Fai.Diameter = BarDiameter
            Fai.Angle = Line.Angle
            Fai.Height = FaiHeight
            ' For a 10-long line, Pt lies 4.5 from Pt1, which is 0.5 short of the midpoint.
            ' Both the symbol and the top text are inserted at a point offset TextDY sideways
            ' from Pt via LeftPoint.
            Pt = Geometry.PointAtLine((Line.Length / 2) - 0.5, Line.Pt1, Line.Pt2)
            Fai.InsertPt = Geometry.LeftPoint(Line.Pt1, Pt, Deta)
            If TopTextString <> "" Then
                TextA.InsertPt = Geometry.LeftPoint(Line.Pt1, Pt, TextDY)
                TextA.Alignment = Entity.Text.acAlignment.Left
            End If
        End If

        If LowTextString <> "" Then
            Pt = Line.MidPoint
            TextB = New Entity.Text
            TextB.TextStyle = LeftMidPointMultiStyle
            TextB.TextString = LowTextString
            TextB.Height = TextHeight
            ' The offset is TextDY + TextHeight on the RightPoint side, which is 2.5 with
            ' default heights. Bottom-centre alignment puts the text's base at that point.
            TextB.InsertPt = Geometry.RightPoint(Line.Pt1, Pt, TextDY + TextHeight)
            TextB.Alignment = Entity.Text.acAlignment.BottomCenter
        End If
    End Sub

    ''' <summary>
    ''' The entity order in the list is leader, top text, symbol, lower text, then arrowhead.
    ''' </summary>
    Public Overridable Sub AddList(List As Entity.List)
        Dim PL As Entity.Pline = Nothing
        Dim TextA As Entity.Text = Nothing
        Dim TextB As Entity.Text = Nothing

        Dim Fai As Entity.GreekF = Nothing
        GetEntity(PL, TextA, TextB, Fai)

        If AddTextLine And Not PL Is Nothing Then
            PL.Layer = LineLayer
            List.PLines.Add(PL)
        End If

        If TextA IsNot Nothing Then List.Texts.Add(TextA)
        If Fai IsNot Nothing Then List.FAIs.Add(Fai)
        If TextB IsNot Nothing Then List.Texts.Add(TextB)
        AddArrowHead(List)
    End Sub

    ''' <summary>
    ''' Draws the arrowhead at PT1, pointing along PT1→PT2, with its base at PtC.
    ''' </summary>
    Friend Sub AddArrowHead(List As Entity.List)

        If ArrowType = ArrowStyle.无箭头 Or Not AddTextLine Then Return

        Dim PT1() As Double
        Dim PT2() As Double
        If AnchorPt Is Nothing Then
            PT1 = StartPt
            PT2 = EndPt
        Else
            Dim DA As Double = Geometry.Distance(AnchorPt, StartPt)
            ' An anchor that coincides with StartPt (within 0.0001) would give a zero-length
            ' direction, so the StartPt→EndPt segment is used instead.
            If DA < 0.0001 Then
                PT1 = StartPt
                PT2 = EndPt
            Else
                PT1 = AnchorPt
                PT2 = StartPt
            End If
        End If


        Dim PtA() As Double = PT1.Clone
        ' PtC lies 1.2 / ScaleK from the tip along the leader, for example 1.2 when ScaleK is
        ' unset.
        Dim PtC() As Double = Geometry.PointAtLine(1.2 / ScaleK, PT1, PT2)
        If ArrowType = ArrowStyle.空心箭头 Then
            Dim PL As New Entity.Pline
            Dim Pt As New Entity.Point
            Pt.Pt = PT1.Clone
            PL.Pts.Add(Pt)
            Pt = New Entity.Point
            ' The hollow head is a triangle from the tip to points 0.2 either side of PtC.
            ' Re-adding the first point closes it.
            Pt.Pt = Geometry.LeftPoint(PtA, PtC, 0.2)
            PL.Pts.Add(Pt)
            Pt = New Entity.Point
            Pt.Pt = Geometry.RightPoint(PtA, PtC, 0.2)
            PL.Pts.Add(Pt)
            PL.Pts.Add(PL.Pts(0))
            PL.Layer = LineLayer
            List.PLines.Add(PL)

        ElseIf ArrowType = ArrowStyle.实心箭头 Then
            Dim Arrow As New Entity.Arrow
            Arrow.VertexPt = PT1.Clone
            Arrow.ArrowEndPt = PtC.Clone
            ' The solid head is 0.4 wide at its base, which matches the hollow triangle's
            ' total width. AddLine False adds no shaft, since the leader is drawn separately.
            Arrow.ArrowEndWidth = 0.4
            Arrow.AddLine = False
            List.Arrows.Add(Arrow)
        ElseIf ArrowType = ArrowStyle.斜线 Then
            Dim PL As New Entity.Pline
            Dim Pt As New Entity.Point
            Pt.Pt = PT1.Clone
            PL.Pts.Add(Pt)
            Pt = New Entity.Point
            ' The slash is a single segment from the tip to a point 0.4 to one side of PtC.
            Pt.Pt = Geometry.LeftPoint(PtA, PtC, 0.4)
            PL.Pts.Add(Pt)
            List.PLines.Add(PL)
        End If
    End Sub

End Class

''' <summary>
''' This label style puts the top text in a circle at the leader's end, drawn by
''' TextInCircleAtLineEnd, instead of as text beside the line.
''' </summary>
Public Class IndexInCircle
    Inherits IndexAtLine

    Sub New(Pt0() As Double, Pt1() As Double, Pt2() As Double)
        MyBase.New(Pt0, Pt1, Pt2)
    End Sub

    ''' <summary>
    ''' GetEntity is not called here, so StartPt and EndPt keep the caller's order.
    ''' </summary>
    Public Overrides Sub AddList(List As Entity.List)
        Dim TextInCircle As New TextInCircleAtLineEnd(AnchorPt, StartPt, EndPt)
        TextInCircle.TextString = TopTextString
        TextInCircle.Radius = Radius
        TextInCircle.GetList(List, AddTextLine)

        Dim Line As New Entity.Line
        Dim PL As Entity.Pline = BuildPolyline(StartPt, EndPt)
        ' With fewer than two points there is no last segment, so neither the symbol nor the
        ' arrowhead is drawn.
        If PL.Pts.Count < 2 Then Return
        Line.Pt1 = PL.Pts(PL.Pts.Count - 2).Pt.Clone
        Line.Pt2 = PL.Pts(PL.Pts.Count - 1).Pt.Clone
        ' This pulls the far end back by Radius so the segment stops at the circle. For
        ' example, a 10-long segment with Radius 1.5 leaves 8.5.
        Line.Pt2 = Geometry.PointAtLine(Radius, Line.Pt2, Line.Pt1)
        Line = Line.OrderLineDirecton
        Dim Fai As Entity.GreekF
        If BarDiameter > 0 Then
            Fai = New Entity.GreekF
            Dim textnew As Double = FaiHeight
            Fai.Diameter = BarDiameter
            Fai.Angle = Line.Angle
            Fai.Height = FaiHeight
            Dim Deta As Double = TextDY
            ' The symbol goes 0.3 along the segment from Pt1, offset TextDY to the side.
            Line.Pt2 = Geometry.PointAtLine(0.3, Line.Pt1, Line.Pt2)
            Fai.InsertPt = Geometry.LeftPoint(Line.Pt1, Line.Pt2, Deta)
            List.FAIs.Add(Fai)
        End If

        AddArrowHead(List)
    End Sub
End Class
