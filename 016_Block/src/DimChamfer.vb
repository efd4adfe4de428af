Imports System.Math
Imports Maths.Geometry
Imports Maths.StringPlus
Imports Entity
Imports SystemData
''' <summary>
''' Builds a chamfer annotation made of a size text laid along a short baseline and a three-point
''' leader polyline. Set the points, text distance, text and placement first, through the second
''' constructor or the properties, then call GetDim to add the entities to a list.
''' </summary>
Public Class DimChamfer
    Dim MySys As Datas
    Public PLine As Entity.Pline
    Public TextA As Entity.Text
    ''' <summary>
    ''' DX and DY are fields, so when ParseDeltas leaves one of them unset it keeps the value from
    ''' an earlier GetDim call, or 0 on the first call.
    ''' </summary>
    Dim DX, DY As Double
    ''' <summary>
    ''' Picks where the text sits relative to the chamfer midpoint. The plain Left/Right members set
    ''' the text angle to 0 or a quarter turn, and the Align members tilt the text using DX and DY.
    ''' </summary>
    Public Enum TextDirection
        LeftHorizontal
        LeftVertical
        RightHorizontal
        RightVertical
        LeftAlignHorizontal
        LeftAlignVertical
        RightAlignHorizontal
        RightAlignVertical
        Horizontal_UP
        Vertical_Right
    End Enum
    ''' <summary>
    ''' Point1 and Point2 start as three-element arrays of zeros until a caller sets them.
    ''' </summary>
    Public Sub New(ByVal MySys As Datas)
        Me.MySys = MySys
        ReDim Point1(2)
        ReDim Point2(2)
        PLine = New Entity.Pline
        TextA = New Entity.Text
    End Sub
    Public Sub New(ByVal MySys As Datas, ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal MyTextDistance As Double, Optional ByVal myTextString As String = "", Optional ByVal myTextSite As TextDirection = TextDirection.LeftHorizontal)
        ' If either point is Nothing the constructor returns before any field is set, so MySys,
        ' PLine and TextA stay Nothing.
        If Pt1 Is Nothing Or Pt2 Is Nothing Then Exit Sub
        Me.MySys = MySys
        Point1 = Pt1
        Point2 = Pt2
        TextDistance = MyTextDistance
        TextString = myTextString
        TextSite = myTextSite
        PLine = New Entity.Pline
        TextA = New Entity.Text
    End Sub
    ''' <summary>
    ''' The setter stores the caller's array reference, not a copy, so later edits to that array
    ''' change this dimension; GetDim reads only elements 0 and 1.
    ''' </summary>
    Public Property Point1() As Double()
        Get
            Return MyPt1
        End Get
        Set(ByVal value As Double())
            MyPt1 = value
        End Set
    End Property
    Public Property Point2() As Double()
        Get
            Return MyPt2
        End Get
        Set(ByVal value As Double())
            MyPt2 = value
        End Set
    End Property
    Dim mTextString As String
    Public Property TextString() As String
        Get
            Return mTextString
        End Get
        Set(ByVal value As String)
            mTextString = value
        End Set
    End Property
    Dim MyTextDistance As Double
    ''' <summary>
    ''' In most placements its sign picks LeftPoint or RightPoint for the bend of the leader, but
    ''' RightHorizontal always uses RightPoint.
    ''' </summary>
    Public Property TextDistance() As Double
        Get
            Return MyTextDistance
        End Get
        Set(ByVal value As Double)
            MyTextDistance = value
        End Set
    End Property
    Dim mTextSite As TextDirection
    Public Property TextSite() As TextDirection
        Get
            Return mTextSite
        End Get
        Set(ByVal value As TextDirection)
            mTextSite = value
        End Set
    End Property
    Dim MyPt1(), MyPt2() As Double
    ''' <summary>
    ''' Works out the text, then the baseline Pt1–Pt2 and the leader bend NewPt3 for the chosen
    ''' TextSite. It hands the baseline to TextAtLine and appends the leader TextPt → NewPt3 →
    ''' NewPt1 to PLine.
    ''' </summary>
    Public Sub GetDim(ByVal List As Entity.List)
        ' When StringTable flag 28 is set, nothing is added and no state changes.
        If StringTable.GetFlag(28) Then Exit Sub
        Dim DeltaAngle As Double

        Dim TextPt(2), NewPt1(2), NewPt2(2) As Double
        Dim DimAtLine As TextAtLine
        Dim PP, NewPt3, Pt1, Pt2, VV As Double()
        Dim TextLength As Object
        Dim Point As Entity.Point
        Dim dLine As Entity.Line
        PP = Point1
        VV = Point2
        ' The leader starts at the chamfer midpoint; for points (0,0) and (20,10) TextPt is
        ' (10,5).
        TextPt(0) = (PP(0) + VV(0)) / 2
        TextPt(1) = (PP(1) + VV(1)) / 2
        ' A generated text is written back to TextString, so a second GetDim call parses it
        ' through ParseDeltas instead of rebuilding it.
        If TextString = "" Then
            DX = Abs(Point1(0) - Point2(0))
            DY = Abs(Point1(1) - Point2(1))
            ' The legs are divided by ScaleK before DimTextReplace; a leg of 20 with ScaleK 2
            ' gives 10.
            TextString = MySys.DimTextReplace(DX / MySys.ScaleK) & StringTable.GetString(8) & MySys.DimTextReplace(DY / MySys.ScaleK)
            DX = MySys.DimTextReplace(DX / MySys.ScaleK)
            DY = MySys.DimTextReplace(DY / MySys.ScaleK)
        Else
            ParseDeltas(TextString, DX, DY)
        End If
        ' A leg under 0.001 in either direction drops the whole annotation and sets PLine and
        ' TextA to Nothing.
        If DX < 0.001 Or DY < 0.001 Then
            PLine = Nothing
            TextA = Nothing
            Exit Sub
        End If

        TextA.TextString = TextString
        TextA.Height = MySys.SetDWG.DimTextH
        TextA.Width = MySys.SetDWG.TextWidth
        TextLength = TextAtLine.GetTextLength(False, TextString, MySys.SetDWG.DimTextH)
        Pt1 = New Double(2) {}
        Pt2 = New Double(2) {}
        NewPt3 = New Double(2) {}
        ' For horizontal text the baseline runs TextLength to one side of NewPt3, and NewPt1 is
        ' the far end of the text, which is also the last leader point.
        If TextSite = TextDirection.LeftHorizontal Then
            If TextDistance > 0 Then
                NewPt3 = LeftPoint(PP, TextPt, TextDistance)
            Else
                NewPt3 = RightPoint(PP, TextPt, TextDistance)
            End If
            TextA.Angle = 0.0#
            NewPt1(0) = NewPt3(0) - TextLength
            NewPt1(1) = NewPt3(1)
            Pt1(0) = NewPt1(0)
            Pt1(1) = NewPt1(1)
            Pt2(0) = NewPt3(0)
            Pt2(1) = NewPt3(1)
        ElseIf TextSite = TextDirection.RightHorizontal Then
            NewPt3 = RightPoint(PP, TextPt, TextDistance)
            TextA.Angle = 0.0#
            NewPt1(0) = NewPt3(0) + TextLength
            NewPt1(1) = NewPt3(1)
            Pt1(0) = NewPt3(0)
            Pt1(1) = NewPt3(1)
            Pt2(0) = NewPt1(0)
            Pt2(1) = NewPt1(1)
        ElseIf TextSite = TextDirection.LeftVertical Then
            If TextDistance > 0 Then
                NewPt3 = LeftPoint(PP, TextPt, TextDistance)
            Else
                NewPt3 = RightPoint(PP, TextPt, TextDistance)
            End If
            ' 2·Atan(1) is π/2, so the text turns a quarter turn and the baseline runs along Y
            ' from NewPt3.
            TextA.Angle = 2.0# * Atan(1.0#)
            NewPt1(0) = NewPt3(0)
            NewPt1(1) = NewPt3(1) + TextLength
            Pt1(0) = NewPt3(0)
            Pt1(1) = NewPt3(1)
            Pt2(0) = NewPt1(0)
            Pt2(1) = NewPt1(1)
        ElseIf TextSite = TextDirection.RightVertical Then
            If TextDistance > 0 Then
                NewPt3 = RightPoint(PP, TextPt, TextDistance)
            Else
                NewPt3 = LeftPoint(PP, TextPt, TextDistance)
            End If
            TextA.Angle = 2.0# * Atan(1.0#)
            NewPt1(0) = NewPt3(0)
            NewPt1(1) = NewPt3(1) - TextLength
            Pt1(0) = NewPt1(0)
            Pt1(1) = NewPt1(1)
            Pt2(0) = NewPt3(0)
            Pt2(1) = NewPt3(1)
        ElseIf TextSite = TextDirection.LeftAlignHorizontal Then
            If TextDistance > 0 Then
                NewPt3 = LeftPoint(PP, TextPt, TextDistance)
            Else
                NewPt3 = RightPoint(PP, TextPt, TextDistance)
            End If
            ' The text direction is built from DY along the leader and DX through LeftPoint, then
            ' PointAtLine trims it so NewPt1 lies TextLength from NewPt3.
            NewPt1 = PointAtLine(-DY, NewPt3, TextPt)
            NewPt1 = LeftPoint(NewPt3, NewPt1, DX)
            NewPt1 = PointAtLine(TextLength, NewPt3, NewPt1)
            TextA.Angle = Angle(NewPt1, NewPt3)
            Pt1(0) = NewPt1(0)
            Pt1(1) = NewPt1(1)
            Pt2(0) = NewPt3(0)
            Pt2(1) = NewPt3(1)
        ElseIf TextSite = TextDirection.RightAlignHorizontal Then
            If TextDistance > 0 Then
                NewPt3 = RightPoint(PP, TextPt, TextDistance)
            Else
                NewPt3 = LeftPoint(PP, TextPt, TextDistance)
            End If
            NewPt1 = PointAtLine(-DY, NewPt3, TextPt)
            NewPt1 = LeftPoint(NewPt3, NewPt1, DX)
            NewPt1 = PointAtLine(TextLength, NewPt3, NewPt1)
            TextA.Angle = Angle(NewPt3, NewPt1)
            Pt1(0) = NewPt3(0)
            Pt1(1) = NewPt3(1)
            Pt2(0) = NewPt1(0)
            Pt2(1) = NewPt1(1)
        ElseIf TextSite = TextDirection.LeftAlignVertical Then
            If TextDistance > 0 Then
                NewPt3 = LeftPoint(PP, TextPt, TextDistance)
            Else
                NewPt3 = RightPoint(PP, TextPt, TextDistance)
            End If
            ' The vertical align cases swap the roles of DX and DY relative to the horizontal
            ' align cases.
            NewPt1 = PointAtLine(-DX, NewPt3, TextPt)
            NewPt1 = LeftPoint(NewPt3, NewPt1, DY)
            NewPt1 = PointAtLine(TextLength, NewPt3, NewPt1)
            TextA.Angle = Angle(NewPt3, NewPt1)
            Pt1(0) = NewPt1(0)
            Pt1(1) = NewPt1(1)
            Pt2(0) = NewPt3(0)
            Pt2(1) = NewPt3(1)
        ElseIf TextSite = TextDirection.RightAlignVertical Then
            If TextDistance > 0 Then
                NewPt3 = RightPoint(PP, TextPt, TextDistance)
            Else
                NewPt3 = LeftPoint(PP, TextPt, TextDistance)
            End If
            NewPt1 = PointAtLine(-DX, NewPt3, TextPt)
            NewPt1 = LeftPoint(NewPt3, NewPt1, DY)
            NewPt1 = PointAtLine(TextLength, NewPt3, NewPt1)
            TextA.Angle = Angle(NewPt1, NewPt3)
            Pt1(0) = NewPt3(0)
            Pt1(1) = NewPt3(1)
            Pt2(0) = NewPt1(0)
            Pt2(1) = NewPt1(1)
        End If

        dLine = New Entity.Line
        ' When the Pt1→Pt2 angle falls between π/2 and 3π/2 (each plus 0.001), the ends are
        ' swapped, so TextAtLine starts from the other end.
        DeltaAngle = Angle(Pt1, Pt2)
        If DeltaAngle > 2.0# * Atan(1.0#) + 0.001 And DeltaAngle < 6.0# * Atan(1.0#) + 0.001 Then
            dLine.Pt1 = Pt2
            dLine.Pt2 = Pt1
        Else
            dLine.Pt1 = Pt1
            dLine.Pt2 = Pt2
        End If
        ' The visible text comes from TextAtLine; TextA is filled above but is not added to List
        ' in this method.
        DimAtLine = New TextAtLine(dLine, dLine.Pt1, MySys.SetDWG.DimTextH, TextString, "")
        DimAtLine.AddList(List)
        Point = New Entity.Point
        ' Points are cloned so later changes to TextPt, NewPt3 or NewPt1 do not move the polyline.
        Point.Pt = DirectCast(TextPt.Clone, System.Double())
        ' PLine is created once per instance, so each GetDim call appends three more points to it.
        PLine.Pts.Add(Point)
        Point = New Entity.Point
        Point.Pt = DirectCast(NewPt3.Clone, System.Double())
        PLine.Pts.Add(Point)
        Point = New Entity.Point
        Point.Pt = DirectCast(NewPt1.Clone, System.Double())
        PLine.Pts.Add(Point)
        PLine.Layer = StringTable.GetString(14)
        List.PLines.Add(PLine)
    End Sub
    ''' <summary>
    ''' Splits a text into DX before and DY after the first separator, converting each substring to
    ''' Double. With the separator at position 3 in a five-character text, DX takes characters 1–2
    ''' and DY takes characters 4–5.
    ''' </summary>
    Public Sub ParseDeltas(ByVal TXT As String, ByRef DX As Double, ByRef DY As Double)
        Dim I, N As Integer
        If StringTable.GetFlag(32) Then Exit Sub
        For I = 1 To Len(TXT)
            ' Either of two StringTable strings counts as a separator, and only the first match is
            ' used.
            If Mid(TXT, I, 1) = StringTable.GetString(36) Or Mid(TXT, I, 1) = StringTable.GetString(42) Then
                N = I
                Exit For
            End If
        Next
        If N = 0 Then Exit Sub
        DX = Left(TXT, N - 1)
        ' When DX parses to 0, DY keeps its previous value.
        If DX = 0 Then Exit Sub
        DY = Mid(TXT, N + 1, Len(TXT) - N)
    End Sub
End Class
