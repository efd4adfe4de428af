Imports Maths.Geometry
Public Class GetTrim


    ''' <summary>
    ''' Keeps the part of Line1 whose endpoints PointDir.AtLeft reports true against TrimLine, and
    ''' cuts at the crossing point when the endpoints fall on different sides. It returns Nothing
    ''' when neither endpoint qualifies or when any step throws. When TrimLine is Nothing it returns
    ''' Line1 itself rather than a copy. Trimed is left untouched.
    ''' </summary>
    Public Shared Function TrimRight(ByVal Line1 As Entity.Line, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Line
        If Line1 Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return Line1
        Dim tLine As New Entity.Line
        Try
            ' The endpoints are cloned, so the side tests and the new line work on their own
            ' arrays rather than Line1's.
            Dim ptOldLeft As Double() = Line1.Pt1.Clone
            Dim ptOldRight As Double() = Line1.Pt2.Clone
            Dim tPt As Double() = New Double(2) {}
            Dim bAtLeftL As Boolean = PointDir.AtLeft(ptOldLeft, TrimLine)
            Dim bAtLeftR As Boolean = PointDir.AtLeft(ptOldRight, TrimLine)
            ' There are four cases by endpoint side. Both kept gives a full copy, neither gives
            ' Nothing, and a split keeps the qualifying endpoint plus the crossing point, so the
            ' Pt1-to-Pt2 order is kept. Example: Line1 runs from (0,0) to (10,0), Pt1 is on the
            ' kept side and TrimLine crosses at x = 4, so the result is (0,0) to (4,0).
            If bAtLeftL = True And bAtLeftR = True Then
                tLine = Line1.Copy
            ElseIf bAtLeftL = False And bAtLeftR = False Then
                tLine = Nothing
            ElseIf bAtLeftL = True And bAtLeftR = False Then
                ' Reached only when the endpoints straddle TrimLine, so the two lines cross
                ' between them. The returned array replaces the preallocated tPt.
                tPt = Cross.GetIntersection(Line1, TrimLine)
                tLine.Pt1 = Line1.Pt1.Clone
                tLine.Pt2 = tPt.Clone
            ElseIf bAtLeftL = False And bAtLeftR = True Then
                tPt = Cross.GetIntersection(Line1, TrimLine)
                tLine.Pt1 = tPt.Clone
                tLine.Pt2 = Line1.Pt2.Clone
            End If
            ' Only the split cases build a fresh Line, but layer and enabled state are copied onto
            ' every non-Nothing result, including the copy case.
            If tLine IsNot Nothing Then
                tLine.Layer = Line1.Layer
                tLine.Enabled = Line1.Enabled
            End If
            Return tLine
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Wraps the two cutter points in a temporary Line and delegates to the Line-cutter overload.
    ''' The arrays are assigned without cloning, and Trimed is not forwarded.
    ''' </summary>
    Public Shared Function TrimRight(ByVal Line1 As Entity.Line, ByVal TrimPtI As Double(), ByVal TrimPtJ As Double(), Optional ByRef Trimed As Boolean = False) As Entity.Line
        If Line1 Is Nothing Then Return Nothing
        Dim tLine As New Entity.Line
        Dim tLine2 As New Entity.Line
        tLine2.Pt1 = TrimPtI
        tLine2.Pt2 = TrimPtJ
        tLine = TrimRight(Line1, tLine2)
        Return tLine
    End Function
    ''' <summary>
    ''' Dispatches on TrimLine.TrimDirection: "Left" or its alternate spelling goes to TrimLeft,
    ''' "Right" or its alternate goes to TrimRight, and any other value, including empty, returns
    ''' Line1 unchanged. Under On Error Resume Next, an exception from the called trim skips the
    ''' assignment, so the freshly created empty Line is returned.
    ''' </summary>
    Public Shared Function Trim(ByVal Line1 As Entity.Line, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Line
        If Line1 Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return Line1
        On Error Resume Next
        Dim tLine As New Entity.Line
        If TrimLine.TrimDirection = "Left" Or TrimLine.TrimDirection = "假左" Then
            tLine = TrimLeft(Line1, TrimLine)
        ElseIf TrimLine.TrimDirection = "Right" Or TrimLine.TrimDirection = "假右" Then
            tLine = TrimRight(Line1, TrimLine)
        Else
            tLine = Line1
        End If
        Return tLine
    End Function
   
    ''' <summary>
    ''' Parses a dimension replacement text of the form Num/Space or Num/Space+Sum into its three
    ''' numbers. When no '/' appears, or a '+' comes before it, Num is set to 0 to signal that
    ''' form, and Space and Sum are left as passed. Example: "5/200+30" has '/' at 2 and '+' at
    ''' 6, giving Num = 5, Space = 200 and Sum = 30; "5/200" gives Sum = 0.
    ''' </summary>
    Shared Sub SeparateString(ByVal Text As String, ByRef Num As Integer, ByRef Space As Double, ByRef Sum As Double)
        Dim i As Integer
        Dim SpaceP, SumP As Integer
        ' Mid is 1-based. Each match overwrites the earlier position, so the last '/' and the last
        ' '+' are the ones used.
        For i = 1 To Len(Text)
            If (Mid(Text, i, 1) = "/") Then SpaceP = i
            If (Mid(Text, i, 1) = "+") Then SumP = i
        Next
        If (SpaceP = 0 Or (SumP > 0 And SumP < SpaceP)) Then Num = 0 : Exit Sub
        ' Without '+', everything after '/' becomes Space. The remaining lines expect '/' before
        ' '+'. CInt and CDbl raise an exception when a piece is not numeric.
        If SumP = 0 Then Num = CInt(Mid(Text, 1, SpaceP - 1)) : Space = CDbl(Mid(Text, SpaceP + 1, Len(Text) - SpaceP)) : Sum = 0 : Exit Sub
        Num = CInt(Mid(Text, 1, SpaceP - 1))
        Space = CDbl(Mid(Text, SpaceP + 1, SumP - SpaceP - 1))
        Sum = CDbl(Mid(Text, SumP + 1, Len(Text) - SumP))
    End Sub
    ''' <summary>
    ''' Circles are kept or dropped whole, never cut, and only the side of TrimLine on which the
    ''' center lies decides. The flag named bAtLeft holds PointDir.AtRight. So a "Left" direction
    ''' keeps the circle when the center tests AtRight, and a "Right" direction keeps it when it
    ''' does not.
    ''' </summary>
    Public Shared Function Trim(ByVal Circle As Entity.Circle, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Circle
        If Circle Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return Circle
        Dim bAtLeft As Boolean
        Dim strTrimDirection As String = ""
        ' Exceptions from reading the direction or testing the side are swallowed. A direction
        ' that was never read stays empty, which leads to Return Nothing below.
        Try
            strTrimDirection = TrimLine.TrimDirection
            bAtLeft = PointDir.AtRight(Circle.Center, TrimLine)
        Catch ex As Exception
        End Try
        ' The alternate spellings are folded onto Left and Right, so the two checks below cover
        ' all four accepted values.
        If strTrimDirection = "假左" Then strTrimDirection = "Left"
        If strTrimDirection = "假右" Then strTrimDirection = "Right"
        ' Any other direction, including empty, falls through to Return Nothing. The Line overload
        ' of Trim instead keeps its input in that case.
        If strTrimDirection <> "" Then
            If strTrimDirection = "Left" And bAtLeft = True Then
                GoTo KeepLine
            ElseIf strTrimDirection = "Right" And bAtLeft = False Then
                GoTo KeepLine
            End If

        End If
        ' Reached when the circle is on the discarded side. The label below returns the same
        ' Circle instance, not a copy.
        Return Nothing
KeepLine:
        Return Circle
    End Function

    ''' <summary>
    ''' Same whole-or-nothing rule as the circle overloads, with the point's Pt as the tested
    ''' location.
    ''' </summary>
    Public Shared Function Trim(ByVal point As Entity.Point, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Point
        If point Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return point
        Dim bAtLeft As Boolean
        Dim strTrimDirection As String = ""
        Try
            strTrimDirection = TrimLine.TrimDirection
            bAtLeft = PointDir.AtRight(point.Pt, TrimLine)
        Catch ex As Exception
        End Try
        If strTrimDirection = "假左" Then strTrimDirection = "Left"
        If strTrimDirection = "假右" Then strTrimDirection = "Right"
        If strTrimDirection <> "" Then
            If strTrimDirection = "Left" And bAtLeft = True Then
                GoTo KeepLine
            ElseIf strTrimDirection = "Right" And bAtLeft = False Then
                GoTo KeepLine
            End If

        End If
        Return Nothing
KeepLine:
        Return point
    End Function


    ''' <summary>
    ''' Polyline-cutter version: TrimDirection is read from the polyline, and the PointDir.AtRight
    ''' overload that takes a Pline decides the side.
    ''' </summary>
    Public Shared Function Trim(ByVal point As Entity.Point, ByVal TrimLine As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Point
        If point Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return point
        Dim bAtLeft As Boolean
        Dim strTrimDirection As String = ""
        Try
            strTrimDirection = TrimLine.TrimDirection
            bAtLeft = PointDir.AtRight(point.Pt, TrimLine)
        Catch ex As Exception
        End Try
        If strTrimDirection = "假左" Then strTrimDirection = "Left"
        If strTrimDirection = "假右" Then strTrimDirection = "Right"
        If strTrimDirection <> "" Then
            If strTrimDirection = "Left" And bAtLeft = True Then
                GoTo KeepLine
            ElseIf strTrimDirection = "Right" And bAtLeft = False Then
                GoTo KeepLine
            End If

        End If
        Return Nothing
KeepLine:
        Return point
    End Function


    ''' <summary>
    ''' Polyline-cutter version of the circle rule; the center alone decides whether the circle
    ''' survives.
    ''' </summary>
    Public Shared Function Trim(ByVal Circle As Entity.Circle, ByVal TrimLine As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Circle
        If Circle Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return Circle
        Dim bAtLeft As Boolean
        Dim strTrimDirection As String = ""
        Try
            strTrimDirection = TrimLine.TrimDirection
            bAtLeft = PointDir.AtRight(Circle.Center, TrimLine)
        Catch ex As Exception
        End Try
        If strTrimDirection = "假左" Then strTrimDirection = "Left"
        If strTrimDirection = "假右" Then strTrimDirection = "Right"
        If strTrimDirection <> "" Then
            If strTrimDirection = "Left" And bAtLeft = True Then
                GoTo KeepLine
            ElseIf strTrimDirection = "Right" And bAtLeft = False Then
                GoTo KeepLine
            End If

        End If
        Return Nothing
KeepLine:
        Return Circle
    End Function
    ''' <summary>
    ''' Arcs are tested by their center only. An arc whose center is on the kept side survives
    ''' whole, even where part of its curve lies across TrimLine.
    ''' </summary>
    Public Shared Function Trim(ByVal ARC As Entity.ARC, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.ARC
        If ARC Is Nothing Then Return Nothing
        Dim Center As Double() = New Double(2) {}
        If TrimLine Is Nothing Then Return ARC
        Dim bAtLeft As Boolean
        Dim strTrimDirection As String = ""
        Try
            strTrimDirection = TrimLine.TrimDirection
            bAtLeft = PointDir.AtRight(ARC.Center, TrimLine)
        Catch ex As Exception
        End Try
        If strTrimDirection = "假左" Then strTrimDirection = "Left"
        If strTrimDirection = "假右" Then strTrimDirection = "Right"
        If strTrimDirection <> "" Then
            If strTrimDirection = "Left" And bAtLeft = True Then
                GoTo KeepLine
            ElseIf strTrimDirection = "Right" And bAtLeft = False Then
                GoTo KeepLine
            End If

        End If
        Return Nothing
KeepLine:
        Return ARC
    End Function


    ''' <summary>
    ''' Polyline-cutter version of the arc rule; the center alone decides and the same ARC instance
    ''' is returned.
    ''' </summary>
    Public Shared Function Trim(ByVal ARC As Entity.ARC, ByVal TrimLine As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.ARC
        If ARC Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return ARC
        Dim bAtLeft As Boolean
        Dim strTrimDirection As String = ""
        Try
            strTrimDirection = TrimLine.TrimDirection
            bAtLeft = PointDir.AtRight(ARC.Center, TrimLine)
        Catch ex As Exception
        End Try
        If strTrimDirection = "假左" Then strTrimDirection = "Left"
        If strTrimDirection = "假右" Then strTrimDirection = "Right"
        If strTrimDirection <> "" Then
            If strTrimDirection = "Left" And bAtLeft = True Then
                GoTo KeepLine
            ElseIf strTrimDirection = "Right" And bAtLeft = False Then
                GoTo KeepLine
            End If

        End If
        Return Nothing
KeepLine:
        Return ARC
    End Function

    ''' <summary>
    ''' Text is kept or dropped by its insertion point alone; the extent of the text plays no part.
    ''' </summary>
    Public Shared Function Trim(ByVal Text As Entity.Text, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Text
        If Text Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return Text
        Dim bAtLeft As Boolean
        Dim strTrimDirection As String = ""
        Try
            strTrimDirection = TrimLine.TrimDirection
            bAtLeft = PointDir.AtRight(Text.InsertPt, TrimLine)
        Catch ex As Exception
        End Try
        If strTrimDirection = "假左" Then strTrimDirection = "Left"
        If strTrimDirection = "假右" Then strTrimDirection = "Right"
        If strTrimDirection <> "" Then
            If strTrimDirection = "Left" And bAtLeft = True Then
                GoTo KeepLine
            ElseIf strTrimDirection = "Right" And bAtLeft = False Then
                GoTo KeepLine
            End If

        End If
        Return Nothing
KeepLine:
        Return Text
    End Function
    ''' <summary>
    ''' Polyline-cutter version of the text rule, decided by InsertPt against the polyline.
    ''' </summary>
    Public Shared Function Trim(ByVal Text As Entity.Text, ByVal TrimLine As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Text
        If Text Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return Text
        Dim bAtLeft As Boolean
        Dim strTrimDirection As String = ""
        Try
            strTrimDirection = TrimLine.TrimDirection
            bAtLeft = PointDir.AtRight(Text.InsertPt, TrimLine)
        Catch ex As Exception
        End Try
        If strTrimDirection = "假左" Then strTrimDirection = "Left"
        If strTrimDirection = "假右" Then strTrimDirection = "Right"
        If strTrimDirection <> "" Then
            If strTrimDirection = "Left" And bAtLeft = True Then
                GoTo KeepLine
            ElseIf strTrimDirection = "Right" And bAtLeft = False Then
                GoTo KeepLine
            End If

        End If
        Return Nothing
KeepLine:
        Return Text
    End Function
    ''' <summary>
    ''' Mirror of the Line-cutter TrimRight, with endpoints tested by PointDir.AtRight and the same
    ''' four cases. There is no exception handler, so an error from GetIntersection reaches the
    ''' caller. Trimed is not assigned.
    ''' </summary>
    Public Shared Function TrimLeft(ByVal Line1 As Entity.Line, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Line
        If Line1 Is Nothing Then Return Nothing
        If TrimLine Is Nothing Then Return Line1
        Dim tLine As New Entity.Line
        Dim tPt As Double() = New Double(2) {}
        Dim ptOldLeft As Double() = New Double(2) {}
        Dim ptOldRight As Double() = New Double(2) {}
        ptOldLeft = Line1.Pt1.Clone
        ptOldRight = Line1.Pt2.Clone
        ' Despite their names, both flags mean "AtRight is true", so true marks an endpoint that
        ' is kept.
        Dim bAtLeftL As Boolean = PointDir.AtRight(ptOldLeft, TrimLine)
        Dim bAtLeftR As Boolean = PointDir.AtRight(ptOldRight, TrimLine)
        If bAtLeftL = True And bAtLeftR = True Then
            tLine = Line1.Copy
        ElseIf bAtLeftL = False And bAtLeftR = False Then
            tLine = Nothing
        ElseIf bAtLeftL = True And bAtLeftR = False Then
            tPt = Cross.GetIntersection(Line1, TrimLine)
            tLine.Pt1 = Line1.Pt1.Clone
            tLine.Pt2 = tPt.Clone
        ElseIf bAtLeftL = False And bAtLeftR = True Then
            tPt = Cross.GetIntersection(Line1, TrimLine)
            tLine.Pt1 = tPt.Clone
            tLine.Pt2 = Line1.Pt2.Clone
        End If
        If tLine IsNot Nothing Then
            tLine.Layer = Line1.Layer
            tLine.Enabled = Line1.Enabled
        End If
        Return tLine
    End Function
    ''' <summary>
    ''' Point-pair wrapper around the Line-cutter TrimLeft. The cutter arrays are assigned, not
    ''' cloned, and Trimed is not forwarded.
    ''' </summary>
    Public Shared Function TrimLeft(ByVal Line1 As Entity.Line, ByVal TrimPtI As Double(), ByVal TrimPtJ As Double(), Optional ByRef Trimed As Boolean = False) As Entity.Line
        If Line1 Is Nothing Then Return Nothing
        Dim tLine As New Entity.Line
        Dim tLine2 As New Entity.Line
        tLine2.Pt1 = TrimPtI
        tLine2.Pt2 = TrimPtJ
        tLine = TrimLeft(Line1, tLine2)
        Return tLine
    End Function
    ''' <summary>
    ''' Dispatches like the Line overload, with three differences. It returns Nothing for a missing
    ''' polyline, one with no points, or one shorter than 0.0001. It forwards Trimed. It passes the
    ''' result through OrderPlineDirection so the result runs the same way as Pline1. An
    ''' unrecognised direction returns Pline1 itself.
    ''' </summary>
    Public Shared Function Trim(ByVal Pline1 As Entity.Pline, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 OrElse Pline1.Length < 0.0001 Then Return Nothing
        If TrimLine Is Nothing Then Return Pline1
        If Pline1 Is Nothing Then Return Nothing
        On Error Resume Next
        Dim TrimedPline As New Pline
        If TrimLine.TrimDirection = "Left" Or TrimLine.TrimDirection = "假左" Then
            TrimedPline = TrimLeft(Pline1, TrimLine, Trimed)
        ElseIf TrimLine.TrimDirection = "Right" Or TrimLine.TrimDirection = "假右" Then
            TrimedPline = TrimRight(Pline1, TrimLine, Trimed)
        Else
            TrimedPline = Pline1
        End If
        If TrimedPline IsNot Nothing Then
            TrimedPline = OrderPlineDirection(Pline1, TrimedPline)
        End If
        Return TrimedPline
    End Function
    ''' <summary>
    ''' Point-pair wrapper for the right-hand polyline trim; Trimed is not forwarded.
    ''' </summary>
    Public Shared Function TrimRight(ByVal Pline1 As Entity.Pline, ByVal TrimPtI As Double(), ByVal TrimPtJ As Double(), Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 OrElse Pline1.Length < 0.0001 Then Return Nothing
        Dim tPline As New Entity.Pline
        Dim tLine As New Entity.Line
        tLine.Pt1 = TrimPtI
        tLine.Pt2 = TrimPtJ
        tPline = TrimRight(Pline1, tLine)
        Return tPline
    End Function
    ''' <summary>
    ''' Keeps the vertices that PointDir.AtRight reports on the kept side of TrimLine, plus the
    ''' points where the polyline enters and leaves that side. Only the first entry and the first
    ''' exit are recorded, so the result is a single run of vertices even when the polyline crosses
    ''' more often. Trimed is set whenever something is cut or dropped.
    ''' </summary>
    Public Shared Function TrimLeft(ByVal Pline1 As Entity.Pline, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 OrElse Pline1.Length < 0.0001 Then Return Nothing
        If TrimLine Is Nothing Then Return Pline1
        Dim i As Integer
        Dim PlineNum As Integer = Pline1.PtNum
        Dim LeftPtNumI As Integer
        Dim LeftPtNumJ As Integer
        Dim PtI As Double() = Nothing
        Dim PtJ As Double() = Nothing
        Dim bAtRtight As Boolean
        Dim bAtLeft As Boolean
        Dim bItersectLeft As Boolean = False
        Dim bItersectRight As Boolean = False
        ' The cutter's endpoints are cloned once, so every segment test uses the same fixed pair.
        Dim ptOldL1 As Double() = TrimLine.Pt1.Clone
        Dim ptOldL2 As Double() = TrimLine.Pt2.Clone

        ' Segment i runs from vertex i-1 to vertex i. An entry crossing (p1 not kept, p2 kept)
        ' records PtI and LeftPtNumI = i, the first kept vertex. An exit crossing (p1 kept, p2
        ' not) records PtJ and LeftPtNumJ = i - 1, the last kept vertex.
        For i = 1 To PlineNum - 1
            Dim p1 As Double() = Pline1.Pts(i - 1).Pt
            Dim p2 As Double() = Pline1.Pts(i).Pt
            bAtLeft = PointDir.AtRight(p1, ptOldL1, ptOldL2)
            bAtRtight = PointDir.AtRight(p2, ptOldL1, ptOldL2)
            Dim Leng As Double = Maths.Geometry.Distance(ptOldL1, ptOldL2)
            If bItersectLeft = False Then
                If Not bAtLeft And bAtRtight Then
                    PtI = Cross.GetIntersection(p1, p2, ptOldL1, ptOldL2)
                    bItersectLeft = True
                    LeftPtNumI = i
                End If
            End If
            If bItersectRight = False Then
                If bAtLeft And Not bAtRtight Then
                    PtJ = Cross.GetIntersection(p1, p2, ptOldL1, ptOldL2)
                    bItersectRight = True
                    LeftPtNumJ = i - 1
                End If
            End If

        Next
        Dim TrimedPline As New Entity.Pline
        Dim NearestLenght As Double = 1.0E+20
        Dim NearestPt As Double() = New Double(2) {}
        ' With no recorded crossing, no segment changes side, so the vertex nearest the cutter by
        ' AbsolutDistanece decides keep-all or drop-all. NearestLenght starts at 1e20, so the
        ' first vertex always replaces it.
        If bItersectLeft = False And bItersectRight = False Then
            For i = 0 To PlineNum - 1
                Dim p As Double() = Pline1.Pts(i).Pt
                Dim Leng As Double = Maths.Geometry.AbsolutDistanece(p, TrimLine.Pt1, TrimLine.Pt2)
                If NearestLenght > Leng Then
                    NearestLenght = Leng
                    NearestPt = p.Clone
                End If
            Next
            bAtLeft = PointDir.AtRight(NearestPt, TrimLine)
            If bAtLeft = True Then
                ' The keep case returns the same Pline1 instance, and Trimed stays as it was.
                TrimedPline = Pline1
            Else
                TrimedPline = Nothing
                Trimed = True
            End If

        ElseIf bItersectLeft = True And bItersectRight = True Then
            TrimedPline = New Pline
            ' An exit recorded before the entry means the polyline starts on the kept side,
            ' leaves, and comes back later. A closed polyline (Closed, or its last vertex on its
            ' first) runs on from its tail to its head, so the result is stitched as entry point,
            ' tail vertices, head vertices, exit point. Example: vertices 0 and 1 kept, 2 and 3
            ' not, 4 and 5 kept give LeftPtNumJ = 1 and LeftPtNumI = 4, so the result is PtI, 4,
            ' 5, 0, 1, PtJ. An open one has no such segment and keeps its first run, 0, 1, PtJ.
            If LeftPtNumI > LeftPtNumJ Then
                If Pline1.Closed OrElse Maths.Geometry.Distance(Pline1.Pt1, Pline1.Pt2) < 0.0001 Then
                    Dim TempP As New Point
                    TempP.Pt = PtI.Clone
                    TrimedPline.Pts.Add(TempP)
                    For i = LeftPtNumI To Pline1.PtNum - 1
                        TrimedPline.Pts.Add(Pline1.Pts(i))
                    Next
                End If
                For i = 0 To LeftPtNumJ
                    TrimedPline.Pts.Add(Pline1.Pts(i))
                Next
                Dim TempP2 As New Point
                TempP2.Pt = PtJ.Clone
                TrimedPline.Pts.Add(TempP2)
            Else
                Dim TempP1 As New Point
                TempP1.Pt = PtI.Clone
                TrimedPline.Pts.Add(TempP1)
                For i = LeftPtNumI To LeftPtNumJ
                    TrimedPline.Pts.Add(Pline1.Pts(i))
                Next
                Dim TempP2 As New Point
                TempP2.Pt = PtJ.Clone
                TrimedPline.Pts.Add(TempP2)
            End If
            Trimed = True
        ElseIf bItersectLeft = True And bItersectRight = False Then
            TrimedPline = New Pline
            Dim TempP1 As New Point
            TempP1.Pt = PtI.Clone
            TrimedPline.Pts.Add(TempP1)
            For i = LeftPtNumI To Pline1.PtNum - 1
                Dim TempP As New Point
                TempP.Pt = Pline1.Pts(i).Pt.Clone
                TrimedPline.Pts.Insert(i - LeftPtNumI + 1, TempP)
            Next
            Trimed = True
        ElseIf bItersectLeft = False And bItersectRight = True Then
            TrimedPline = New Pline
            For i = 0 To LeftPtNumJ
                TrimedPline.Pts.Add(Pline1.Pts(i))
            Next
            Dim TempP1 As New Point
            TempP1.Pt = PtJ.Clone
            TrimedPline.Pts.Insert(LeftPtNumJ + 1, TempP1)
            Trimed = True
        End If

        ' Layer, enabled state and line type are copied after OrderPlineDirection. A reversed
        ' result is a new Pline that carries only vertex positions and Mile values.
        If TrimedPline IsNot Nothing Then
            TrimedPline = OrderPlineDirection(Pline1, TrimedPline)
            TrimedPline.Layer = Pline1.Layer
            TrimedPline.Enabled = Pline1.Enabled
            TrimedPline.LineType = Pline1.LineType
            TrimedPline.LineTypeScale = Pline1.LineTypeScale
        End If
        Return TrimedPline
    End Function

    ''' <summary>
    ''' Swapping the cutter's endpoints reverses its direction and so swaps its two sides. The
    ''' right-hand trim is therefore the left-hand trim against the swapped line. Pline1 is
    ''' validated inside TrimLeft.
    ''' </summary>
    Public Shared Function TrimRight(ByVal Pline1 As Entity.Pline, ByVal TrimLine As Entity.Line, Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If TrimLine Is Nothing Then Return Pline1
        Dim TempLine As New Entity.Line
        TempLine.Pt1 = TrimLine.Pt2
        TempLine.Pt2 = TrimLine.Pt1
        Dim TrimedPline As Pline = TrimLeft(Pline1, TempLine, Trimed)
        Return TrimedPline
    End Function
    ''' <summary>
    ''' Point-pair wrapper around the Line-cutter TrimLeft. It applies OrderPlineDirection once more
    ''' to whatever that returns. Trimed is not forwarded.
    ''' </summary>
    Public Shared Function TrimLeft(ByVal Pline1 As Entity.Pline, ByVal TrimPtI As Double(), ByVal TrimPtJ As Double(), Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 OrElse Pline1.Length < 0.0001 Then Return Nothing
        Dim tPline As New Entity.Pline
        Dim tLine As New Entity.Line
        tLine.Pt1 = TrimPtI
        tLine.Pt2 = TrimPtJ
        tPline = TrimLeft(Pline1, tLine)
        If Pline1 IsNot Nothing And tPline IsNot Nothing Then
            tPline = OrderPlineDirection(Pline1, tPline)
        End If
        Return tPline
    End Function
    ''' <summary>
    ''' Right-hand trim of a line by a polyline. It finds the first polyline segment that properly
    ''' crosses Line1 and trims against that segment alone, so later crossings are ignored. When the
    ''' line is dropped or cut, Trimed is not set.
    ''' </summary>
    Public Shared Function TrimRight(ByVal Line1 As Entity.Line, ByVal TrimPline As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Line
        If Line1 Is Nothing Then Return Nothing
        If TrimPline Is Nothing Then Return Line1
        Dim bTrim As Boolean = False
        Dim tpl1 As New Entity.Line
        Dim tLine As New Entity.Line
        Dim tPt As Double() = Nothing
        Dim tPt1 As Double() = New Double(2) {}
        Dim tPt2 As Double() = New Double(2) {}
        Dim ptOldLeft As Double() = New Double(2) {}
        Dim ptOldRight As Double() = New Double(2) {}
        ptOldLeft = Line1.Pt1
        ptOldRight = Line1.Pt2
        ' The scan goes over consecutive cutter vertex pairs. A cutter with fewer than two points
        ' skips the loop and goes straight to the whole-line side test.
        For i As Integer = 1 To TrimPline.PtNum - 1
            tPt1 = TrimPline.Pts(i - 1).Pt.Clone
            tPt2 = TrimPline.Pts(i).Pt.Clone
            Dim bAtLeftL As Boolean = PointDir.AtLeft(tPt1, ptOldLeft, ptOldRight)
            Dim bAtLeftR As Boolean = PointDir.AtLeft(tPt2, ptOldLeft, ptOldRight)
            Dim bAtL1 As Boolean = PointDir.AtLeft(ptOldLeft, tPt1, tPt2)
            Dim bAtL2 As Boolean = PointDir.AtLeft(ptOldRight, tPt1, tPt2)
            ' VB binds And tighter than Or, so each expression is (a And Not b) Or (Not a And b),
            ' an exclusive or. A proper crossing needs the segment's endpoints on opposite sides
            ' of Line1 and Line1's endpoints on opposite sides of the segment.
            Dim bTrimLeft As Boolean = bAtLeftL And Not bAtLeftR Or Not bAtLeftL And bAtLeftR
            Dim bTrimRight As Boolean = bAtL1 And Not bAtL2 Or Not bAtL1 And bAtL2
            If bTrimLeft And bTrimRight Then
                tpl1.Pt1 = tPt1.Clone
                tpl1.Pt2 = tPt2.Clone
                bTrim = True
                Exit For
            End If

        Next
        ' With no crossing, PointDir.AtRight on the whole line and polyline decides drop or keep.
        ' The keep case returns Line1 itself, and its layer is then assigned back onto it.
        If Not bTrim Then
            If PointDir.AtRight(Line1, TrimPline) Then
                tLine = Nothing
            Else
                tLine = Line1
            End If

        Else
            ' The crossing segment is a plain Line with no TrimDirection set. The Line-cutter
            ' TrimRight uses only its points.
            tLine = TrimRight(Line1, tpl1)
        End If

        If tLine IsNot Nothing Then
            tLine.Layer = Line1.Layer
            tLine.Enabled = Line1.Enabled
        End If
        Return tLine
    End Function
    ''' <summary>
    ''' Left-hand counterpart of the line-by-polyline trim. Trimed is set when the line is dropped
    ''' or a crossing segment is used, even if that segment's trim leaves the line whole.
    ''' </summary>
    Public Shared Function TrimLeft(ByVal Line1 As Entity.Line, ByVal TrimPline As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Line
        If Line1 Is Nothing Then Return Nothing
        If TrimPline Is Nothing Then Return Line1
        Dim bTrim As Boolean = False
        Dim tpl1 As New Entity.Line
        Dim tLine As New Entity.Line
        Dim tPt As Double() = Nothing
        Dim tPt1 As Double() = New Double(2) {}
        Dim tPt2 As Double() = New Double(2) {}
        Dim ptOldLeft As Double() = New Double(2) {}
        Dim ptOldRight As Double() = New Double(2) {}
        ptOldLeft = Line1.Pt1
        ptOldRight = Line1.Pt2
        For i As Integer = 1 To TrimPline.PtNum - 1
            tPt1 = TrimPline.Pts(i - 1).Pt.Clone
            tPt2 = TrimPline.Pts(i).Pt.Clone
            Dim bAtLeftL As Boolean = PointDir.AtLeft(tPt1, ptOldLeft, ptOldRight)
            Dim bAtLeftR As Boolean = PointDir.AtLeft(tPt2, ptOldLeft, ptOldRight)
            Dim bAtL1 As Boolean = PointDir.AtLeft(ptOldLeft, tPt1, tPt2)
            Dim bAtL2 As Boolean = PointDir.AtLeft(ptOldRight, tPt1, tPt2)
            Dim bTrimLeft As Boolean = bAtLeftL And Not bAtLeftR Or Not bAtLeftL And bAtLeftR
            Dim bTrimRight As Boolean = bAtL1 And Not bAtL2 Or Not bAtL1 And bAtL2
            If bTrimLeft And bTrimRight Then
                tpl1.Pt1 = tPt1.Clone
                tpl1.Pt2 = tPt2.Clone
                bTrim = True
                Exit For
            End If

        Next
        If Not bTrim Then
            If PointDir.AtLeft(Line1, TrimPline) Then
                tLine = Nothing
                Trimed = True
            Else
                tLine = Line1
            End If

        Else
            tLine = TrimLeft(Line1, tpl1)
            Trimed = True
        End If

        If tLine IsNot Nothing Then
            tLine.Layer = Line1.Layer
            tLine.Enabled = Line1.Enabled
        End If
        Return tLine
    End Function
    ''' <summary>
    ''' Only "Left" or its alternate spelling selects TrimLeft. Every other TrimDirection, including
    ''' empty, goes to TrimRight, whereas the Line-cutter overload returns its input unchanged.
    ''' Trimed is not forwarded.
    ''' </summary>
    Public Shared Function Trim(ByVal line1 As Entity.Line, ByVal TrimPline As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Line
        If line1 Is Nothing Then Return Nothing
        If TrimPline Is Nothing Then Return line1
        Dim tLine As Entity.Line = Nothing
        If TrimPline.TrimDirection = "Left" Or TrimPline.TrimDirection = "假左" Then
            tLine = TrimLeft(line1, TrimPline)
        Else
            tLine = TrimRight(line1, TrimPline)
        End If
        Return tLine
    End Function

    ''' <summary>
    ''' Trims a polyline by a polyline using at most two cutter segments. IndexI and indexJ from
    ''' Cross.GetIntersection are used as start vertex indices of cutter segments. -1, their
    ''' starting value, is treated as no crossing.
    ''' </summary>
    Public Shared Function TrimLeft(ByVal Pline1 As Entity.Pline, ByVal TrimPline As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 OrElse Pline1.Length < 0.0001 Then Return Nothing
        If TrimPline Is Nothing Then Return Pline1
        Dim pt1 As Double() = New Double(2) {}
        Dim pt2 As Double() = New Double(2) {}
        Dim IndexI As Integer = -1
        Dim indexJ As Integer = -1
        Dim tLine1 As New Entity.Line
        Dim tPline1 As Entity.Pline = Nothing
        Cross.GetIntersection(Pline1, TrimPline, pt1, pt2, IndexI, indexJ)
        If IndexI >= 0 Then
            tLine1.Pt1 = TrimPline.Pts(IndexI).Pt.Clone
            tLine1.Pt2 = TrimPline.Pts(IndexI + 1).Pt.Clone
            ' Each cutter segment is lengthened by 0.001 at both ends before it is used as a line
            ' cutter.
            tLine1 = tLine1.Extend(0.001, 0.001)
            tPline1 = TrimLeft(Pline1, tLine1, Trimed)
            ' A crossing on a later cutter segment cuts the first result again. When indexJ is the
            ' cutter's last vertex there is no following segment, so the segment ending there is
            ' used. If the first cut dropped everything, tPline1 is Nothing and the second
            ' TrimLeft returns Nothing from its guard.
            If indexJ > IndexI Then
                If indexJ < TrimPline.PtNum - 1 Then
                    tLine1.Pt1 = TrimPline.Pts(indexJ).Pt.Clone
                    tLine1.Pt2 = TrimPline.Pts(indexJ + 1).Pt.Clone
                Else
                    tLine1.Pt1 = TrimPline.Pts(indexJ - 1).Pt.Clone
                    tLine1.Pt2 = TrimPline.Pts(indexJ).Pt.Clone
                End If
                tLine1 = tLine1.Extend(0.001, 0.001)
                tPline1 = TrimLeft(tPline1, tLine1)
            End If
        Else
            ' With no crossing, Pline1 is first shortened by 0.0001 at each end. This shortened
            ' polyline is the one side-tested, copied and used for orientation below.
            Pline1 = Pline1.Extend(-0.0001, -0.0001)
            If PointDir.AtLeft(Pline1, TrimPline, False) Then
                tPline1 = Nothing
            Else
                tPline1 = Pline1.Copy(False)
            End If
        End If
        If Pline1 IsNot Nothing And tPline1 IsNot Nothing Then
            tPline1 = OrderPlineDirection(Pline1, tPline1)
        End If

        Return tPline1
    End Function
    ''' <summary>
    ''' Right-hand counterpart that uses TrimRight for each cutter segment. In the no-crossing case
    ''' the polyline is side-tested as given, without shortening.
    ''' </summary>
    Public Shared Function TrimRight(ByVal Pline1 As Entity.Pline, ByVal TrimPline As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 OrElse Pline1.Length < 0.0001 Then Return Nothing
        If TrimPline Is Nothing Then Return Pline1
        Dim pt1 As Double() = New Double(2) {}
        Dim pt2 As Double() = New Double(2) {}
        Dim IndexI As Integer = -1
        Dim indexJ As Integer = -1
        Dim tLine1 As New Entity.Line
        Dim tPline1 As Entity.Pline = Nothing
        Cross.GetIntersection(Pline1, TrimPline, pt1, pt2, IndexI, indexJ)
        If IndexI >= 0 Then
            tLine1.Pt1 = TrimPline.Pts(IndexI).Pt.Clone
            tLine1.Pt2 = TrimPline.Pts(IndexI + 1).Pt.Clone
            tLine1 = tLine1.Extend(0.001, 0.001)
            tPline1 = TrimRight(Pline1, tLine1, Trimed)
            If indexJ > IndexI Then
                If indexJ < TrimPline.PtNum - 1 Then
                    tLine1.Pt1 = TrimPline.Pts(indexJ).Pt.Clone
                    tLine1.Pt2 = TrimPline.Pts(indexJ + 1).Pt.Clone
                Else
                    tLine1.Pt1 = TrimPline.Pts(indexJ - 1).Pt.Clone
                    tLine1.Pt2 = TrimPline.Pts(indexJ).Pt.Clone
                End If
                tLine1 = tLine1.Extend(0.001, 0.001)
                tPline1 = TrimRight(tPline1, tLine1)
            End If
        Else
            If PointDir.AtRight(Pline1, TrimPline) Then
                tPline1 = Nothing
            Else
                tPline1 = Pline1.Copy(False)
            End If
        End If
        If tPline1 IsNot Nothing Then
            tPline1 = OrderPlineDirection(Pline1, tPline1)
        End If
        Return tPline1
    End Function
    ''' <summary>
    ''' Same dispatch as the line-by-polyline Trim: anything other than Left or its alternate trims
    ''' right. The result is reoriented to run like Pline1. Trimed is not forwarded.
    ''' </summary>
    Public Shared Function Trim(ByVal Pline1 As Entity.Pline, ByVal TrimPline As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 OrElse Pline1.Length < 0.0001 Then Return Nothing
        If TrimPline Is Nothing Then Return Pline1
        Dim TrimedPline As Entity.Pline = Nothing
        If TrimPline.TrimDirection = "Left" Or TrimPline.TrimDirection = "假左" Then
            TrimedPline = TrimLeft(Pline1, TrimPline)
        Else
            TrimedPline = TrimRight(Pline1, TrimPline)
        End If
        If Pline1 IsNot Nothing And TrimedPline IsNot Nothing Then
            TrimedPline = OrderPlineDirection(Pline1, TrimedPline)
        End If
        Return TrimedPline
    End Function
    ''' <summary>
    ''' Makes TrimedPline run the same way as OriginalPline. If its start matches the original
    ''' start, or its end the original end, within 0.0001, it is returned as is. It is also kept
    ''' when its ends lie nearer the matching original ends than the opposite ones; otherwise a
    ''' reversed copy is built. TrimedPline must have at least one vertex. Example: original (0,0)
    ''' to (10,0) and trimmed (8,0) to (0,0) match at neither end, so the result is (0,0) to (8,0).
    ''' </summary>
    Public Shared Function OrderPlineDirection(ByVal OriginalPline As Entity.Pline, ByVal TrimedPline As Entity.Pline, Optional ByRef Trimed As Boolean = False) As Entity.Pline
        If OriginalPline Is Nothing OrElse OriginalPline.Pts Is Nothing OrElse OriginalPline.Pts.Count = 0 Then Return Nothing
        If TrimedPline Is Nothing Then Return Nothing
        Dim OriginalStart As Double() = New Double(2) {}
        Dim OriginalEnd As Double() = New Double(2) {}
        Dim TrimedStart As Double() = New Double(2) {}
        Dim TrimedEnd As Double() = New Double(2) {}
        Dim TrimedPline2 As New Entity.Pline
        OriginalStart = OriginalPline.Pts(0).Pt.Clone
        OriginalEnd = OriginalPline.Pts(OriginalPline.PtNum - 1).Pt.Clone
        TrimedStart = TrimedPline.Pts(0).Pt.Clone
        TrimedEnd = TrimedPline.Pts(TrimedPline.PtNum - 1).Pt.Clone
        If Maths.Geometry.Distance(OriginalStart, TrimedStart) < 0.0001 Or Maths.Geometry.Distance(OriginalEnd, TrimedEnd) < 0.0001 Or
            Maths.Geometry.Distance(OriginalStart, TrimedStart) + Maths.Geometry.Distance(OriginalEnd, TrimedEnd) <= Maths.Geometry.Distance(OriginalStart, TrimedEnd) + Maths.Geometry.Distance(OriginalEnd, TrimedStart) Then
            TrimedPline2 = TrimedPline
        Else
            Dim PtNum As Integer = 0
            ' The reversed copy holds new Points with cloned Pt and with Mile only. Other vertex
            ' and polyline properties are not carried over, so callers set layer and line type
            ' afterwards.
            For i As Integer = TrimedPline.PtNum - 1 To 0 Step -1
                Dim tPt5 As New Entity.Point
                tPt5.Pt = TrimedPline.Pts(i).Pt.Clone
                tPt5.Mile = TrimedPline.Pts(i).Mile
                TrimedPline2.Pts.Add(tPt5)
            Next
        End If
        Return TrimedPline2
    End Function
    ''' <summary>
    ''' Applies a left cut, then a right cut, to Pline.Copy(False). Either cutter may be Nothing to
    ''' skip that side, and a Nothing after the left cut ends processing. TrimLeft and TrimRight are
    ''' called directly, so the cutters' TrimDirection is ignored.
    ''' </summary>
    Public Shared Function Trim(ByVal Pline As Entity.Pline, ByVal LeftTrim As Entity.Line, ByVal RightTrim As Entity.Line) As Entity.Pline
        If Pline Is Nothing OrElse Pline.PtNum = 0 OrElse Pline.Length < 0.0001 Then Return Nothing
        Dim tPline As Entity.Pline = Pline.Copy(False)
        If LeftTrim IsNot Nothing Then
            tPline = TrimLeft(tPline, LeftTrim)
        End If
        If tPline IsNot Nothing And RightTrim IsNot Nothing Then
            tPline = TrimRight(tPline, RightTrim)
        End If
        Return tPline
    End Function
    ''' <summary>
    ''' Trims every polyline in the array between two polyline cutters and returns the survivors.
    ''' Copies of the left cutter (first) and right cutter (last) can bracket the list. The array
    ''' starts with Length + 2 slots, room for every input plus both cutters, and j counts filled
    ''' slots. Example: 3 inputs, one dropped, both cutters included fill 4 of 5 slots, so the array
    ''' shrinks to 4. Including a cutter that is Nothing throws at Copy.
    ''' </summary>
    Public Shared Function Trim(ByVal Pline() As Entity.Pline, ByVal LeftTrim As Entity.Pline, ByVal RightTrim As Entity.Pline, ByVal IncludeLeft As Boolean, ByVal IncludeRight As Boolean) As Entity.Pline()
        If Pline Is Nothing OrElse Pline.Length = 0 Then Return Nothing
        Dim j As Integer
        Dim strTrimedLine(UBound(Pline) + 2) As Entity.Pline
        If IncludeLeft Then
            strTrimedLine(j) = LeftTrim.Copy(False)
            j = j + 1
        End If

        Dim i As Integer
        For i = 0 To UBound(Pline)
            Dim tPline As Entity.Pline = Trim(Pline(i), LeftTrim, RightTrim)
            If tPline Is Nothing Then
                Continue For
            End If
            strTrimedLine(j) = tPline.Copy(False)
            j = j + 1
        Next
        If IncludeRight Then
            strTrimedLine(j) = RightTrim.Copy(False)
            j = j + 1
        End If
        ' With no survivors and no included cutters, the method returns Nothing rather than an
        ' empty array.
        If j > 0 Then
            ReDim Preserve strTrimedLine(j - 1)
        Else
            strTrimedLine = Nothing
        End If
        Return strTrimedLine
    End Function
    ''' <summary>
    ''' Line counterpart of the two-cutter trim: copy, left cut, then right cut, with a Nothing
    ''' cutter skipping its side.
    ''' </summary>
    Public Shared Function Trim(ByVal line As Entity.Line, ByVal LeftTrim As Entity.Line, ByVal RightTrim As Entity.Line) As Entity.Line
        If line Is Nothing Then Return Nothing
        Dim tPline As Entity.Line = line.Copy
        If LeftTrim IsNot Nothing Then
            tPline = TrimLeft(tPline, LeftTrim)
        End If
        If tPline IsNot Nothing And RightTrim IsNot Nothing Then
            tPline = TrimRight(tPline, RightTrim)
        End If
        Return tPline
    End Function


    ''' <summary>
    ''' Polyline trim between two polyline cutters, each applied through the polyline-by-polyline
    ''' TrimLeft or TrimRight.
    ''' </summary>
    Public Shared Function Trim(ByVal Pline As Entity.Pline, ByVal LeftTrim As Entity.Pline, ByVal RightTrim As Entity.Pline) As Entity.Pline
        If Pline Is Nothing OrElse Pline.PtNum = 0 OrElse Pline.Length < 0.0001 Then Return Nothing
        Dim tPline As Entity.Pline = Pline.Copy(False)
        If LeftTrim IsNot Nothing Then
            tPline = TrimLeft(tPline, LeftTrim)
        End If
        If tPline IsNot Nothing And RightTrim IsNot Nothing Then
            tPline = TrimRight(tPline, RightTrim)
        End If
        Return tPline
    End Function
    ''' <summary>
    ''' Line trim between two polyline cutters; each side uses the first crossing segment of its
    ''' cutter.
    ''' </summary>
    Public Shared Function Trim(ByVal line As Entity.Line, ByVal LeftTrim As Entity.Pline, ByVal RightTrim As Entity.Pline) As Entity.Line
        If line Is Nothing Then Return Nothing
        Dim tPline As Entity.Line = line.Copy
        If LeftTrim IsNot Nothing Then
            tPline = TrimLeft(tPline, LeftTrim)
        End If
        If tPline IsNot Nothing And RightTrim IsNot Nothing Then
            tPline = TrimRight(tPline, RightTrim)
        End If
        Return tPline
    End Function
    ''' <summary>
    ''' Trims an aligned dimension by cutting its base line. The dimension is dropped when the cut
    ''' removes the base line, or when the base line or dimension line comes out shorter than 0.001.
    ''' TextReplace on the copy is then recomputed against the original. DimObj must not be Nothing.
    ''' </summary>
    Public Shared Function TrimLeft(ByVal DimObj As Entity.DimAligned, ByVal TrimLine As Entity.Line, ByVal DrawingUnit As SystemData.DrawingUnit) As Entity.DimAligned
        Dim bLine As Line = TrimLeft(DimObj.BaseLine, TrimLine)
        If bLine Is Nothing Then Return Nothing
        Dim TrimedDim As DimAligned = DimObj.Copy
        TrimedDim.BaseLine = bLine.Copy
        If TrimedDim.BaseLine.Length < 0.001 Or TrimedDim.DimLine.Length < 0.001 Then TrimedDim = Nothing : Return Nothing
        TrimedDim.TextReplace = GetDimReplace(DimObj, TrimedDim, DrawingUnit)
        Return TrimedDim
    End Function
    ''' <summary>
    ''' Right-hand counterpart of the dimension trim, with the same drop rules and text
    ''' recomputation.
    ''' </summary>
    Public Shared Function TrimRight(ByVal DimObj As Entity.DimAligned, ByVal TrimLine As Entity.Line, ByVal DrawingUnit As SystemData.DrawingUnit) As Entity.DimAligned
        Dim bLine As Line = TrimRight(DimObj.BaseLine, TrimLine)
        If bLine Is Nothing Then Return Nothing
        Dim TrimedDim As DimAligned = DimObj.Copy
        TrimedDim.BaseLine = bLine.Copy
        If TrimedDim.BaseLine.Length < 0.001 Or TrimedDim.DimLine.Length < 0.001 Then TrimedDim = Nothing : Return Nothing
        TrimedDim.TextReplace = GetDimReplace(DimObj, TrimedDim, DrawingUnit)
        Return TrimedDim
    End Function
    ''' <summary>
    ''' Returns replacement text only when the trim exactly halved the base line, meaning the
    ''' original length is twice the trimmed one within 0.0001. Otherwise it returns an empty
    ''' string, which overwrites any earlier TextReplace. Example: a base line of 10 trimmed to 5
    ''' passes, while one trimmed to 6 gives "".
    ''' </summary>
    Private Shared Function GetDimReplace(ByVal OldDim As Entity.DimAligned, ByVal TrimedDim As Entity.DimAligned, ByVal DrawingUnit As SystemData.DrawingUnit) As String
        Dim ptTemp As Double() = New Double(2) {}
        Dim Dist As Double = OldDim.BaseLine.Length
        Dim Dist2 As Double = TrimedDim.BaseLine.Length
        Dim Num As Integer
        Dim Space, Sum As Double
        Dim DimReplace As String

        If Math.Abs(Dist - 2 * Dist2) < 0.0001 Then
            If OldDim.TextReplace = "" Or OldDim.TextReplace = Nothing Then
                ' With no earlier replacement, the original length is converted by
                ' SystemData.Datas.DimTextReplace for the drawing unit, and the halving label is
                ' appended.
                DimReplace = SystemData.Datas.DimTextReplace(Dist, DrawingUnit) & " 平分"
            Else

                ' An earlier replacement in Num/Space or Num/Space+Sum form is rewritten: Num and
                ' Space keep their labels and a trailing Sum is halved. Example: "5/200+30"
                ' becomes 5, the halving label, then 200+15. Text with no '/' before any '+' just
                ' gets the halving label appended.
                SeparateString(OldDim.TextReplace, Num, Space, Sum)
                If Num = 0 Then
                    DimReplace = OldDim.TextReplace & " 平分"
                ElseIf Sum = 0 Then
                    DimReplace = Num & " 平分 " & Space & " 均分"
                Else
                    DimReplace = Num & " 平分 " & Space & "+" & Sum / 2
                End If

            End If
        Else
            DimReplace = ""
        End If
        Return DimReplace
    End Function
End Class
