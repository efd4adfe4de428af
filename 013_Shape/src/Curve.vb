Imports Entity
Imports Maths

Public Class Curve
    '2013,1,15 Created
    '   A utility class For changing curve into polygon
#Region "Property"
    Public Corner As New List(Of CornerPt)

    Public Property Hollow As Boolean
    Public Property Closed As Boolean
    Public Property ID As String

    Public Property Elevation As Double
    Public Property NumberDivideArc As Boolean
    Private _DivideNum As Integer
    Public Property DivideNum() As Integer
        Get
            If _DivideNum = 0 Then Return 16
            Return _DivideNum
        End Get
        Set(ByVal value As Integer)
            _DivideNum = value
        End Set
    End Property
    Public Property InsertPt As Double() = New Double(2) {}

    Public Property PtsIndex As String
    Public Property FileIndex As String
#End Region

#Region "Inout"
    ''' <summary>
    ''' Reads an outline saved by Write, field for field in the same order: corner count, Hollow,
    ''' Closed, then x, y, z and Radius for each corner, and finally ID. The existing corners are
    ''' replaced. File number 3 is fixed, so that number must not be in use elsewhere when this
    ''' runs.
    ''' </summary>
    Public Overridable Sub Input(ByVal FileIndex As String)
        On Error Resume Next
        Corner = New List(Of CornerPt)
        FileOpen(3, FileIndex, OpenMode.Binary)
        ' Binary record positions start at 1, so this rewinds to the first byte, where Write put
        ' the corner count.
        Seek(3, 1)

        Dim PtNum As Integer
        FileGetObject(3, PtNum)
        FileGetObject(3, Hollow)
        FileGetObject(3, Closed)

        Dim i As Integer
        Dim CornerPtX As CornerPt
        For i = 0 To PtNum - 1
            CornerPtX = New CornerPt
            ' Each corner gets a fresh three-element array before its coordinates are read into
            ' it.
            ReDim CornerPtX.Pt(2)
            FileGetObject(3, CornerPtX.Pt(0))
            FileGetObject(3, CornerPtX.Pt(1))
            FileGetObject(3, CornerPtX.Pt(2))

            FileGetObject(3, CornerPtX.Radius)
            Corner.Add(CornerPtX)
        Next i


        FileGetObject(3, ID)
        FileClose(3)
    End Sub
    ''' <summary>
    ''' Writes the layout that Input reads back: count, Hollow, Closed, then x, y, z and Radius per
    ''' corner, then ID. Any change to the order or types here must be made in Input as well. It
    ''' uses fixed file number 4.
    ''' </summary>
    Public Overridable Sub Write(ByVal FileIndex As String)
        If Corner Is Nothing Then Exit Sub
        FileOpen(4, FileIndex, OpenMode.Binary)

        FilePutObject(4, Corner.Count)
        FilePutObject(4, Me.Hollow)
        FilePutObject(4, Me.Closed)

        Dim i As Integer
        If Corner.Count > 0 Then
            For i = 0 To Corner.Count - 1
                FilePutObject(4, Corner(i).Pt(0))
                FilePutObject(4, Corner(i).Pt(1))
                FilePutObject(4, Corner(i).Pt(2))

                FilePutObject(4, Corner(i).Radius)
            Next i
        End If
        FilePutObject(4, ID)
        FileClose(4)
    End Sub
#End Region

    ''' <summary>
    ''' Flattens the outline to a polyline and then forces every vertex onto the plane z = Zi, so
    ''' any z values in the corners are discarded.
    ''' </summary>
    Public Overridable Function Get3dPLine(ByVal Zi As Double) As Pline
        'this function is made for beam,plate,profile

        Dim pline As Pline = GetPLine()
        If pline Is Nothing Then Return Nothing

        Dim i As Integer
        For i = 0 To pline.Pts.Count - 1
            pline.Pts(i).Pt(2) = Zi
        Next i

        Return pline
    End Function

    ''' <summary>
    ''' Only corner data is copied; Hollow, Closed, ID, DivideNum and the other properties of the
    ''' new curve keep their defaults. Each corner's LeftTanPt, RightTanPt, ArcMidPt and Center is
    ''' cloned, so all of them must already be set.
    ''' </summary>
    Public Function Copy() As Curve
        Dim NewCurve As New Curve
        Dim i As Integer
        Dim NewCornerPt As CornerPt
        For i = 0 To Corner.Count - 1
            NewCornerPt = New CornerPt
            NewCornerPt.Pt = Corner(i).Pt.Clone
            NewCornerPt.Radius = Corner(i).Radius
            NewCornerPt.LeftTanPt = Corner(i).LeftTanPt.Clone
            NewCornerPt.RightTanPt = Corner(i).RightTanPt.Clone
            NewCornerPt.ArcMidPt = Corner(i).ArcMidPt.Clone
            NewCornerPt.Center = Corner(i).Center.Clone
            NewCurve.Corner.Add(NewCornerPt)
        Next i
        Return NewCurve
    End Function

    ''' <summary>
    ''' Walks the corners and emits straight vertices for sharp corners and arc points for rounded
    ''' ones, then adds the end point. When Closed, CloseCorner first appends the first corner to
    ''' Corner itself, so the curve is changed by this call.
    ''' </summary>
    Public Function GetPLine(Optional ByVal DivideLength As Double = 0.1) As Pline
        'notice GetPLine may be empty ,not all twocorner pt form arc will be put into pline
        '2016,6,30 created, because some curve ,the corner has 2 pt,and this 2 pt has the same xy with ratation but the z not the same
        'and can not delete this repeat pt,so this pline has length==0 ,and can not be add to drawing,so throw away here
        If Corner Is Nothing OrElse Corner.Count = 0 Then Return Nothing
        Dim i As Integer

        'here not deal with ratation,only deal with arc corner
        Dim LeftPt(2), MidPt(2), RightPt(2) As Double
        Dim Dpt() As Point = Nothing
        Dim CornerPt As CornerPt
        Dim ArcMidPt() As Double

        Dim LeftArcLength, RightArcLength As Double
        Dim j As Integer
        Dim pline As New Pline

        Dim NewPt As Point

        j = 0
        If Closed = True Then
            CloseCorner()
        End If

        ' A single scratch CornerPt receives each arc's center and tangent points, so the corners
        ' in Corner are not updated here; GetArcProrperty does that.
        CornerPt = New CornerPt
        ArcMidPt = Nothing

        For i = 0 To Corner.Count - 2
            'make sure first point will not be put int pline one more time
            '2013,8,28 if closed points ,we extend one more pt ,chage i-1 into corner count-2
            If i = 0 Then
                If Closed Then
                    LeftPt = Corner(Corner.Count - 2).Pt.Clone
                Else
                    LeftPt = Corner(i).Pt.Clone
                End If
            Else
                LeftPt = Corner(i - 1).Pt.Clone
            End If
            RightPt = Corner(i + 1).Pt.Clone
            Dim Radius As Double = Math.Abs(Corner(i).Radius)
            MidPt = Corner(i).Pt.Clone

            If Radius > 0.0000001 Then
                '2016,6,29 if leftarclength,rightarclength two small ,ignore the divide,or the pline may has length=0 ,can not to be add to drawing
                LeftArcLength = Geometry.Distance(LeftPt, MidPt)
                RightArcLength = Geometry.Distance(RightPt, MidPt)
                ' A rounded corner whose legs fail these length tests adds no point at all, not
                ' even the corner itself, which is how the result can end up with fewer points or
                ' be empty.
                If LeftArcLength > 0.000001 And RightArcLength > 0.00001 Then
                    GetArcPt(i, LeftPt, MidPt, RightPt, Radius, _
                                 Dpt, CornerPt.Center, CornerPt.LeftTanPt, _
                CornerPt.ArcMidPt, CornerPt.RightTanPt, DivideLength)

                    For j = 0 To UBound(Dpt)
                        NewPt = New Point
                        NewPt.Pt = Dpt(j).Pt.Clone
                        pline.Pts.Add(NewPt)
                    Next j
                End If
            Else
                '2014,4,26 whether radius>0,we put the leftpoint in Pline,
                NewPt = New Point
                NewPt.Pt = Corner(i).Pt.Clone
                pline.Pts.Add(NewPt)
            End If
        Next i

        ' The loop stops before the last corner. For an open curve that corner is added as given;
        ' for a closed one the first vertex object is added again, so both ends are the same Point
        ' instance.
        If Closed = False Then
            NewPt = New Point
            NewPt.Pt = Corner(Corner.Count - 1).Pt.Clone
            pline.Pts.Add(NewPt)
        ElseIf pline.Pts.Count > 0 Then
            pline.Pts.Add(pline.Pts.Item(0))
        End If

        Return pline
    End Function
    ''' <summary>
    ''' Splits the outline into separate polylines. Even slots 2i hold the straight piece between
    ''' corners i and i+1; odd slots 2i-1 hold the arc at corner i. For example, four corners give
    ''' straight pieces in slots 0, 2, 4 and arcs in slots 1 and 3. The first and last corners are
    ''' never rounded here.
    ''' </summary>
    Public Overridable Function GetPLines(ByVal DivideLength As Double) As Pline()
        '2013,5,9 created
        Dim i As Integer
        'here not deal with ratation,only deal withj arc corner
        Dim LeftPt(2), MidPt(2), RightPt(2) As Double
        Dim Dpt() As Point = Nothing
        Dim ArcMidPt() As Double

        Dim j As Integer
        Dim Plines(), Pline0() As Pline

        ReDim Pline0(Corner.Count * 2)
        ArcMidPt = Nothing

        'form leftcornerpt and righctrnerpt
        Dim LeftCornerPt(Corner.Count - 1), RightCornerPt(Corner.Count - 1) As Point
        For i = 0 To Corner.Count - 1
            LeftCornerPt(i) = New Point
            RightCornerPt(i) = New Point
            LeftCornerPt(i).Pt = Corner(i).Pt.Clone
            RightCornerPt(i).Pt = Corner(i).Pt.Clone
        Next i

        For i = 1 To Corner.Count - 2
            'get the arc curve,and insert arc corner to corner
            j = 2 * (i - 1) + 1
            If Corner(i).Radius > 0.001 Then
                Dim LeftPt0() As Double = Corner(i - 1).Pt.Clone
                Dim MidPt0() As Double = Corner(i).Pt.Clone
                Dim RightPt0() As Double = Corner(i + 1).Pt.Clone

                ' In this call the arc center is written into the local ArcMidPt, and the arc
                ' midpoint result is dropped.
                GetArcPt(i, LeftPt0, MidPt0, RightPt0, Corner(i).Radius, Dpt, ArcMidPt, LeftCornerPt(i).Pt, Nothing, RightCornerPt(i).Pt, DivideLength)


                Pline0(j) = New Pline
                For k = 0 To UBound(Dpt)
                    Pline0(j).Pts.Add(Dpt(k))
                Next k
            Else
                Pline0(j) = Nothing
            End If
        Next i

        For i = 0 To Corner.Count - 2
            'get next linear corner
            j = i * 2
            Pline0(j) = New Pline
            ' A straight piece starts at the corner itself when the corner is sharp or is the
            ' first one, and otherwise at the right tangent point of that corner's arc.
            If Corner(i).Radius < 0.0001 Or i = 0 Then
                Dim NewPt As New Point
                NewPt.Pt = Corner(i).Pt.Clone
                Pline0(j).Pts.Add(NewPt)
            Else
                Dim NewPt As New Point
                NewPt.Pt = RightCornerPt(i).Pt.Clone
                Pline0(j).Pts.Add(NewPt)
            End If

            ' In the same way, it ends at the next corner when that corner is sharp or is the last
            ' one, and otherwise at that corner's left tangent point.
            If Corner(i + 1).Radius < 0.0001 Or i + 1 = Corner.Count - 1 Then
                Dim NewPt As New Point
                NewPt.Pt = Corner(i + 1).Pt.Clone
                Pline0(j).Pts.Add(NewPt)
            Else
                Dim NewPt As New Point
                NewPt.Pt = LeftCornerPt(i + 1).Pt.Clone
                Pline0(j).Pts.Add(NewPt)
            End If
        Next i

        j = 0
        ReDim Plines(Corner.Count * 2)
        For i = 0 To UBound(Pline0)
            ' Empty slots and pieces no longer than 0.0001 are dropped and the rest are packed to
            ' the front. If nothing remains, j is 0 and the array is resized to no elements.
            If Pline0(i) Is Nothing OrElse Pline0(i).Length <= 0.0001 Then Continue For
            Plines(j) = Pline0(i)
            j = j + 1
        Next i
        ReDim Preserve Plines(j - 1)

        Return Plines
    End Function

    ''' <summary>
    ''' Appends corner 0 to the end unless the last corner already lies within 0.0001 of it. The
    ''' same CornerPt object is added, not a copy.
    ''' </summary>
    Private Sub CloseCorner()
        Dim LeftPt() As Double = Corner(0).Pt.Clone
        Dim Rightpt() As Double = Corner(Corner.Count - 1).Pt.Clone
        If Geometry.Distance(LeftPt, Rightpt) > 0.0001 Then
            Corner.Add(Corner(0))
        End If
    End Sub

    ''' <summary>
    ''' Divides the arc either into DivideNum parts or by DivideLength, depending on
    ''' NumberDivideArc. The first and last division points become the tangent points. The middle
    ''' one is at CInt(UBound / 2), which rounds half to even: UBound 16 gives index 8, and UBound 5
    ''' gives 2.5, which rounds to 2.
    ''' </summary>
    Public Overridable Sub GetArcPt(ByVal I As Integer, ByVal LeftPt() As Double, ByVal MidPt() As Double, ByVal RightPt() As Double, ByVal Radius As Double, ByRef Dpt() As Point, ByRef CenterPt() As Double, ByRef LeftTanPt() As Double, ByRef ArcMidPt() As Double, ByRef RightTanPt() As Double, ByVal DivideLength As Double)
        If NumberDivideArc Then
            Dpt = Entity.Point.DivideArcPoint(LeftPt, MidPt, RightPt, Radius, Me.DivideNum, CenterPt)
        Else
            Dpt = Entity.Point.DivideArcPoint(LeftPt, MidPt, RightPt, Radius, DivideLength, CenterPt)
        End If

        LeftTanPt = Dpt(0).Pt.Clone
        ArcMidPt = Dpt(CInt(UBound(Dpt) / 2)).Pt.Clone
        RightTanPt = Dpt(UBound(Dpt)).Pt.Clone
    End Sub
    '2013,2,3
    Public Sub GetArcProrperty(Optional ByVal Dividelength As Double = 0.1)
        Dim i As Integer
        Dim LeftPt0(), MidPt0(), RightPt0() As Double

        'here only form the arc point ,not form the pline

        For i = 0 To Corner.Count - 1
            Corner(i).LeftTanPt = Corner(i).Pt.Clone
            Corner(i).RightTanPt = Corner(i).Pt.Clone
            Corner(i).ArcMidPt = Corner(i).Pt.Clone
        Next i

        ' The first and last corners are skipped because an arc needs a neighbour on both sides.
        For i = 1 To Corner.Count - 2
            If Corner(i).Radius > 0.001 Then
                LeftPt0 = Corner(i - 1).Pt.Clone
                MidPt0 = Corner(i).Pt.Clone
                RightPt0 = Corner(i + 1).Pt.Clone

                ' The division points are discarded; only the center, tangent points and arc
                ' midpoint are stored on the corner.
                GetArcPt(i, LeftPt0, MidPt0, RightPt0, Corner(i).Radius, Nothing, Corner(i).Center, Corner(i).LeftTanPt, Corner(i).ArcMidPt, Corner(i).RightTanPt, Dividelength)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Shifts every corner by MovePt - BasePt. For example, BasePt (1, 1, 0) and MovePt (4, 5, 0)
    ''' give a shift of (3, 4, 0). With BasePt Nothing the base is the origin, so MovePt is the
    ''' offset itself. Only Pt and Radius are carried over.
    ''' </summary>
    Public Function Move(ByVal BasePt() As Double, ByVal MovePt() As Double) As Curve
        If BasePt Is Nothing Then
            ReDim BasePt(2)
        End If
        Dim LineX As New Curve

        LineX.Corner = New List(Of CornerPt)
        Dim i As Integer
        Dim CornerPtX As CornerPt

        For i = 0 To Corner.Count - 1
            CornerPtX = New CornerPt
            ReDim CornerPtX.Pt(2)
            CornerPtX.Pt(0) = Corner(i).Pt(0) + MovePt(0) - BasePt(0)
            CornerPtX.Pt(1) = Corner(i).Pt(1) + MovePt(1) - BasePt(1)
            CornerPtX.Pt(2) = Corner(i).Pt(2) + MovePt(2) - BasePt(2)
            CornerPtX.Radius = Corner(i).Radius
            LineX.Corner.Add(CornerPtX)
        Next i

        Return LineX
    End Function

    ''' <summary>
    ''' Reflects each corner across AxisLine and keeps its radius. A reflection reverses winding, so
    ''' PointOrderOpposite = True also reverses the corner order, which gives back the original
    ''' direction of travel.
    ''' </summary>
    Public Function Mirror(ByVal AxisLine As Entity.Line, ByVal PointOrderOpposite As Boolean) As Curve
        Dim NewCurve As New Curve
        Dim i As Integer
        Dim CornerPtTemp As CornerPt

        NewCurve.Corner = New List(Of CornerPt)

        If PointOrderOpposite Then
            For i = Corner.Count - 1 To 0 Step -1
                CornerPtTemp = New CornerPt
                ReDim CornerPtTemp.Pt(2)
                CornerPtTemp.Pt = Entity.Point.Mirror(AxisLine, Corner(i).Pt)
                CornerPtTemp.Radius = Corner(i).Radius
                NewCurve.Corner.Add(CornerPtTemp)
            Next i
        Else
            For i = 0 To Corner.Count - 1
                CornerPtTemp = New CornerPt
                ReDim CornerPtTemp.Pt(2)
                CornerPtTemp.Pt = Entity.Point.Mirror(AxisLine, Corner(i).Pt)
                CornerPtTemp.Radius = Corner(i).Radius
                NewCurve.Corner.Add(CornerPtTemp)
            Next i
        End If

        Return NewCurve
    End Function
    ''' <summary>
    ''' Scales x and y about Pt0 by ScaleK and scales each radius by the same factor. For example,
    ''' Pt0 (0, 0), a corner at (2, 3) and ScaleK 2 give (4, 6), and a radius of 1 becomes 2.
    ''' </summary>
    Public Function Scale(ByVal Pt0() As Double, ByVal ScaleK As Double) As Curve
        Dim NewCurve As New Curve
        Dim CornerPtX As CornerPt
        Dim i As Integer
        NewCurve.Corner = New List(Of CornerPt)

        For i = 0 To Corner.Count - 1
            CornerPtX = New CornerPt
            ReDim CornerPtX.Pt(2)
            CornerPtX.Pt(0) = Pt0(0) + (Corner(i).Pt(0) - Pt0(0)) * ScaleK
            CornerPtX.Pt(1) = Pt0(1) + (Corner(i).Pt(1) - Pt0(1)) * ScaleK
            CornerPtX.Radius = Corner(i).Radius * ScaleK
            NewCurve.Corner.Add(CornerPtX)
        Next i

        Return NewCurve
    End Function
    ''' <summary>
    ''' Drops each corner that lies within 0.0001 of the corner before it in the original list, not
    ''' the last one kept. The kept CornerPt objects are shared with this curve, and with fewer than
    ''' two corners this same instance is returned.
    ''' </summary>
    Public Overridable Function ClearPt() As Curve
        If Corner.Count < 2 Then Return Me

        Dim NewCurve As New Curve
        NewCurve.Corner = New List(Of CornerPt)

        Dim i As Integer
        NewCurve.Corner.Add(Corner(0))

        For i = 1 To Corner.Count - 1
            Dim D As Double
            D = Geometry.Distance(Corner(i - 1).Pt, Corner(i).Pt)

            If D > 0.0001 Then
                NewCurve.Corner.Add(Corner(i))
            End If
        Next i
        NewCurve.Closed = Closed
        NewCurve.Hollow = Hollow
        Return NewCurve
    End Function

    ''' <summary>
    ''' Builds the whole polyline on each call and returns Nothing when there are no corners. The
    ''' same holds for GetEndLine.
    ''' </summary>
    Public Function GetStartLine() As Entity.Line
        Dim PLine As Pline = GetPLine()
        Dim ALine As Entity.Line = Nothing
        If Not PLine Is Nothing Then ALine = PLine.GetStartLine
        Return ALine
    End Function
    Public Function GetEndLine() As Entity.Line
        Dim PLine As Pline = GetPLine()
        Dim ALine As Entity.Line = Nothing
        If Not PLine Is Nothing Then ALine = PLine.GetEndLine
        Return ALine
    End Function

    ''' <summary>
    ''' Needs at least one corner. Min and max are taken over the corner points only, so a bulge of
    ''' a rounded corner past its corner point is not included. CenterPt is always replaced and gets
    ''' only the x and y centre, with z left at 0.
    ''' </summary>
    Public Sub GetBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double, Optional ByRef CenterPt() As Double = Nothing)
        '2013,1,16 created
        ReDim MinPt(3)
        ReDim MaxPt(3)

        Dim i As Integer

        MinPt = Corner(0).Pt.Clone
        MaxPt = Corner(0).Pt.Clone

        For i = 1 To Corner.Count - 1
            If MinPt(0) > Corner(i).Pt(0) Then MinPt(0) = Corner(i).Pt(0)
            If MinPt(1) > Corner(i).Pt(1) Then MinPt(1) = Corner(i).Pt(1)
            If MinPt(2) > Corner(i).Pt(2) Then MinPt(2) = Corner(i).Pt(2)
            If MaxPt(0) < Corner(i).Pt(0) Then MaxPt(0) = Corner(i).Pt(0)
            If MaxPt(1) < Corner(i).Pt(1) Then MaxPt(1) = Corner(i).Pt(1)
            If MaxPt(2) < Corner(i).Pt(2) Then MaxPt(2) = Corner(i).Pt(2)
        Next i
        ReDim CenterPt(2)
        CenterPt(0) = (MinPt(0) + MaxPt(0)) / 2
        CenterPt(1) = (MinPt(1) + MaxPt(1)) / 2
    End Sub
    ''' <summary>
    ''' Turns a polyline back into an outline whose corners are all sharp, one corner per vertex.
    ''' </summary>
    Public Shared Function GetPLinePoint(ByVal PLine As Pline) As Curve
        If PLine Is Nothing Then Return Nothing
        Dim i As Integer

        Dim Curve0 As New Curve
        Dim CornerPtX As CornerPt
        For i = 0 To PLine.Pts.Count - 1
            CornerPtX = New CornerPt
            CornerPtX.Pt = PLine.Pts(i).Pt.Clone
            CornerPtX.Radius = 0
            Curve0.Corner.Add(CornerPtX)
        Next i

        Return Curve0
    End Function

    ''' <summary>
    ''' Gives 0 both when there are no corners and when the point is at y = 0.
    ''' </summary>
    Public Function GetMidY(ByVal Xn As Double) As Double
        Dim Pt() As Double = GetMidPt(Xn)
        If Pt IsNot Nothing Then
            Return Pt(1)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Finds y at Xn along the outline. It assumes corners run left to right in x and that
    ''' GetArcProrperty has already set the tangent points and centers. Left of the first corner or
    ''' right of the last, the end y is used. Between corners it uses linear interpolation, and over
    ''' a rounded corner it uses the circle. If no span matches, y stays 0.
    ''' </summary>
    Public Function GetMidPt(ByVal Xn As Double) As Double()
        'made 20180507
        'used to get the mid point from the x value
        'This function is used for the section Fill

        If Corner Is Nothing OrElse Corner.Count = 0 Then Return Nothing
        Dim a As Double()
        Dim Yn As Double

        Dim i As Int32

        Dim MidPt(2) As Double

        If Xn <= Corner(0).Pt(0) Then
            Yn = Corner(0).Pt(1)
        ElseIf Xn >= Corner(Corner.Count - 1).Pt(0) Then
            Yn = Corner(Corner.Count - 1).Pt(1)

        Else
            Dim MidPt0() As Double

            For i = 1 To Corner.Count - 1
                If Xn >= Corner(i - 1).RightTanPt(0) And Xn <= Corner(i).LeftTanPt(0) Then
                    MidPt0 = GetMidPt(Xn, Corner(i - 1).RightTanPt, Corner(i).LeftTanPt)
                    Yn = MidPt0(1)
                    Exit For
                Else
                    If Xn >= Corner(i).LeftTanPt(0) And Xn <= Corner(i).RightTanPt(0) Then
                        Dim dx, dy As Double


                        dx = Math.Abs(Xn - Corner(i).Center(0))
                        ' Uses the circle equation: with center (0, 0), radius 5 and Xn = 3, dx =
                        ' 3 and dy = 4. The sign puts y on the same side of the center as the
                        ' corner point, giving y = 4 when the corner is above.
                        dy = (Corner(i).Radius ^ 2 - dx ^ 2) ^ 0.5
                        Yn = Corner(i).Center(1) + dy * Math.Sign(Corner(i).Pt(1) - Corner(i).Center(1))

                        Exit For
                    End If
                End If
            Next i

        End If

        a = New Double(2) {}
        a(0) = Xn
        a(1) = Yn

        Return a
    End Function
    ''' <summary>
    ''' Linear interpolation through the two points. For example, (0, 0) and (10, 5) with Xn = 4
    ''' give y = 2. An Xn outside the pair extrapolates along the same line.
    ''' </summary>
    Public Shared Function GetMidPt(ByVal Xn As Double, ByVal LeftPt As Double(), ByVal RightPt As Double()) As Double()
        'made 20180507
        'made to get the y value from the x value ,and the value must between the leftpt and rightpt
        Dim MidPt(2) As Double

        Dim x1 As Double = LeftPt(0)
        Dim y1 As Double = LeftPt(1)
        Dim x2 As Double = RightPt(0)
        Dim y2 As Double = RightPt(1)


        MidPt(0) = Xn
        'notice to add 1e-20,or some time the value will do(value=x1/(x1-x2)=x1/0)
        '2015/1/24
        MidPt(1) = y1 + ((Xn - x1) / (x2 - x1 + 1.0E-20)) * (y2 - y1)

        Return MidPt
    End Function
    ''' <param name="OutPt">this Bound is larger than beam height</param>
    Public Shared Function GetBeamH(ByVal OutPt As Curve, ByRef TopY As Double, ByRef BottomY As Double) As Double
        '2013,4,14 use this function to  get the top y and bottom y of beam ,because in chasha the beam is rtangle ,arc point may be not at the end of rectangle
        '2012,12,27 TopY And Bottom Of Beam, (no matter straight Or curve)
        'This Topy And Bottom Y is form the midline of the beam ,when in rectangle and Y=0 get a horizon line X
        'then we get the trim from the pline and the horizon line

        Dim Line0 As New Entity.Line
        Dim Pline0 As Entity.Pline
        Dim MinPt(), Maxpt(), CenterPt() As Double
        OutPt.GetBoundingBox(MinPt, Maxpt, CenterPt)

        Line0.Pt1(0) = -1000
        Line0.Pt1(1) = (MinPt(1) + Maxpt(1)) / 2
        Line0.Pt2(0) = 1000
        Line0.Pt2(1) = (MinPt(1) + Maxpt(1)) / 2

        Pline0 = OutPt.GetPLine()
        Dim TopPline As Entity.Pline = Entity.GetTrim.TrimRight(Pline0, Line0, False)
        Dim BottomPline As Entity.Pline = Entity.GetTrim.TrimLeft(Pline0, Line0, False)

        ' Each piece is turned to run left to right before it is sampled at x = 0.
        If TopPline.Pt1(0) > TopPline.Pt2(0) Then TopPline = TopPline.Opposite
        If BottomPline.Pt1(0) > BottomPline.Pt2(0) Then BottomPline = BottomPline.Opposite

        TopY = TopPline.GetMidYFromX(0)
        BottomY = BottomPline.GetMidYFromX(0)

        Return (TopY - BottomY)
    End Function

End Class
