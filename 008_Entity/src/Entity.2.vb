Imports Maths
Imports System.Collections.Generic


''' <summary>
''' Arrow class
''' </summary>
Public Class Arrow
    Public Property VertexPt As Double()
    Public Property EndPt As Double()
    Public Property ArrowEndPt As Double()
    Public Property ArrowEndWidth As Double
    Public Property AddLine As Boolean
    Public Property HollowArrow As Boolean

    Sub New()
        ' ReDim with upper bound 2 gives each point three Double elements, indices 0 to 2, so none
        ' is Nothing after construction.
        ReDim VertexPt(2), EndPt(2), ArrowEndPt(2)
    End Sub

    ''' <summary>
    ''' Pt1 and Pt2 are cloned into the points, so the returned polyline shares no array with the
    ''' caller.
    ''' </summary>
    Public Shared Function GetArrowPLine(ByVal Pt1 As Double(), _
                            ByVal Pt2 As Double(), _
                            ByVal ArrowSize As Double) As Pline

        ' plot arrow
        ' Pt1 = End Point, Pt2 = Vertex point
        ' NOTE: Pt1 -> Pt2
        Dim APLine As Pline
        Dim APt As Point
        Dim Pt3 As Double()

        APLine = New Pline
        ' Pt3 comes from ArrowSize with Pt2 passed first and Pt1 second, and both barbs are offset
        ' from it.
        Pt3 = Geometry.PointAtLine(ArrowSize, Pt2, Pt1)

        APt = New Point
        APt.Pt = Pt1.Clone()
        APLine.Pts.Add(APt)

        APt = New Point
        APt.Pt = Pt2.Clone()
        APLine.Pts.Add(APt)

        APt = New Point
        ' Barbs sit ArrowSize / 4 to either side, so an ArrowSize of 8 gives offsets of 2.
        APt.Pt = Geometry.LeftPoint(Pt2, Pt3, ArrowSize / 4)
        APLine.Pts.Add(APt)

        APt = New Point
        APt.Pt = Geometry.RightPoint(Pt2, Pt3, ArrowSize / 4)
        APLine.Pts.Add(APt)

        APt = New Point
        ' Repeating the vertex after the right barb gives the order end, vertex, left, right,
        ' vertex.
        APt.Pt = Pt2.Clone()
        APLine.Pts.Add(APt)

        Return APLine

    End Function

End Class

''' <summary>
''' ArrowClosed class
''' </summary>
Public Class ArrowClosed
    Public Property VertexPt As Double()
    Public Property EndPt As Double()
    Public Property ArrowSize As Double
    Public Property Text As String
    Private _textH As Double
    Public Property TextH As Double
        Get
            Dim h As Double = _textH
            ' A stored height of zero, the unset default included, reads back as 2.0; other
            ' values, negatives included, are returned unchanged.
            If h = 0 Then
                h = 2.0
            End If
            Return h
        End Get
        Set(ByVal value As Double)
            _textH = value
        End Set
    End Property
    Public Property ArrowAtLeft As Boolean
    Public Property TextAtLeft As Boolean


    Sub New()
        ReDim VertexPt(2), EndPt(2)
    End Sub

    ''' <summary>
    ''' Add Arrow of arrowClosed to list
    ''' </summary>
    ''' <param name="List">The List</param>
    Public Sub AddList(ByVal List As List)

        Dim APLine As Pline
        Dim APt As Entity.Point
        Dim Pt3 As Double()

        ' plot arrow
        APLine = New Pline
        Pt3 = Geometry.PointAtLine(ArrowSize, VertexPt, EndPt)

        ' Pt2 refers to the same array as EndPt rather than a copy, and it goes uncloned into
        ' tLine.
        Dim Pt2 As Double() = EndPt

        APt = New Point
        APt.Pt = Pt2.Clone()
        APLine.Pts.Add(APt)

        APt = New Point
        APt.Pt = VertexPt.Clone()
        APLine.Pts.Add(APt)

        APt = New Point
        ' Only one barb is drawn, on the side ArrowAtLeft picks, offset ArrowSize / 3, so 6 gives
        ' 2.
        If Me.ArrowAtLeft Then
            APt.Pt = Geometry.LeftPoint(VertexPt, Pt3, ArrowSize / 3)
        Else
            APt.Pt = Geometry.RightPoint(VertexPt, Pt3, ArrowSize / 3)
        End If

        APLine.Pts.Add(APt)

        List.PLines.Add(APLine)

        APt = New Point
        APt.Pt = Pt3.Clone()
        APLine.Pts.Add(APt)

        List.PLines.Add(APLine)


        Dim tLine As New Line()

        ' TextAtLeft reverses the line the label is placed along: Pt3 to Pt2, or Pt2 to Pt3.
        If Not TextAtLeft Then
            tLine.Pt1 = Pt3
            tLine.Pt2 = Pt2
        Else
            tLine.Pt1 = Pt2
            tLine.Pt2 = Pt3
        End If


        Dim tText As New Entity.Text()
        tText.TextString = Text
        tText.Height = TextH

        tText.InsertPt = Entity.Text.GetTextCenterInsertPt(TextH, tLine, False)
        tText.Alignment = Entity.Text.acAlignment.Middle
        List.Texts.Add(tText)

    End Sub

End Class
