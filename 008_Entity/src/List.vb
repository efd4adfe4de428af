Imports Maths
Imports SystemData
Imports System.Enum
Imports System.Windows.Forms
Imports System.Math

''' <summary>
''' Collects a drawing block's entities in one typed list per kind, and lets callers merge in whole
''' lists, another List, or single lines and polylines converted through a Datas scale and base
''' point. Input and Write share one positional binary layout at the path in FileIndex: BlockIndex
''' first, then for each saved kind a count followed by that many records. The order is lines,
''' polylines, circles, texts, aligned dims, horizontal/vertical dims, hatches, donuts, then form
''' marks. Nothing in the file names its fields, so the two methods must read and write the same
''' fields in the same order. AddDimAlignGroup expands a spacing array into aligned dimensions,
''' while GetBoundingBox, Move and Scale act on only some of the collections.
''' </summary>
Public Class List
    ''' <summary>
    ''' Name of the block, stored as the first record of the file and restored by Input.
    ''' </summary>
    Public BlockIndex As String
    Public Lines As New List(Of Line)
    Public PLines As New List(Of Pline)
    Public Circles As New List(Of Circle)
    ''' <summary>
    ''' Arcs, Cdims and Arrows can be filled by Add but are not part of the layout that Write and
    ''' Input share, so their items do not come back after a save and reload.
    ''' </summary>
    Public Arcs As New List(Of ARC)
    Public Texts As New List(Of Text)
    Public Adims As New List(Of DimAligned)
    Public Cdims As New List(Of DimCurve)
    Public HVdims As New List(Of DimHV)
    Public Donuts As New List(Of Donut)
    Public Hatchs As New List(Of Hatch)
    Public FAIs As New List(Of GreekF)
    Public Arrows As New List(Of Arrow)
    ''' <summary>
    ''' Appends each item of Ents to Lines in order, and a Nothing or empty argument leaves Lines as
    ''' it was. The typed Add overloads below work the same way on their own collections.
    ''' </summary>
    Public Sub Add(ByVal Ents As List(Of Line))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Lines.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of Pline))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            PLines.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of Text))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Texts.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of Circle))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Circles.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of ARC))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Arcs.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of DimAligned))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Adims.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of DimHV))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            HVdims.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of DimCurve))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Cdims.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of Donut))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Donuts.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of Hatch))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Hatchs.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of GreekF))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            FAIs.Add(Ents(i))
        Next
    End Sub
    Public Sub Add(ByVal Ents As List(Of Arrow))
        If Ents Is Nothing Then Exit Sub
        If Ents.Count = 0 Then Exit Sub
        For i As Integer = 0 To Ents.Count - 1
            Arrows.Add(Ents(i))
        Next
    End Sub
    ''' <summary>
    ''' Merges every collection of Lst into this one by calling the typed overloads. Lst itself must
    ''' not be Nothing, since its fields are read directly. A For loop fixes its upper bound when it
    ''' starts, so passing this same List doubles each collection instead of looping forever.
    ''' </summary>
    Public Sub Add(ByVal Lst As List)
        Add(Lst.Lines)
        Add(Lst.PLines)
        Add(Lst.Texts)
        Add(Lst.Circles)
        Add(Lst.Arcs)
        Add(Lst.Adims)
        Add(Lst.Cdims)
        Add(Lst.HVdims)
        Add(Lst.Donuts)
        Add(Lst.Hatchs)
        Add(Lst.Arrows)
        Add(Lst.FAIs)
    End Sub
    Dim _FileIndex As String

    ''' <summary>
    ''' Path of the binary file that Input reads from and Write writes to; it has to be set before
    ''' either is called.
    ''' </summary>
    Public Property FileIndex() As String
        Get
            Return _FileIndex
        End Get
        Set(ByVal value As String)
            _FileIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Appends the contents of the file at FileIndex to the existing collections, reading each
    ''' section in the order and field layout that Write produces. UserID builds the Datas object
    ''' that GetData loads and that is handed to every aligned and horizontal/vertical dimension
    ''' read here.
    ''' </summary>
    Public Sub Input(ByVal UserID As String)
        Dim CTR As New Datas(UserID)
        CTR.GetData()
        Dim i, j, k As Integer
        Dim iLine, iPLine, iText, iADim, iHATCH, iDonut As Integer
        Dim tLine As Line, tPline As Pline, ts As Line, tCircle As Circle, tText As Text, tADim As DimAligned, tHVDim As DimHV, tHatch As Hatch, tOutPline As Pline
        Dim tDonut As Donut
        Dim FAI As GreekF
        Dim iFAI As Integer
        With CTR
            ' A failed open or read is skipped and the next statement runs, so a missing file adds
            ' nothing and a short file adds partly read entities instead of raising an error.
            On Error Resume Next
            ' Input uses file number 11 and Write uses 12, so the two numbers never clash.
            FileOpen(11, FileIndex, OpenMode.Binary)
            ' Reading starts at the first byte, where Write put BlockIndex.
            Seek(11, 1)

            FileGetObject(11, BlockIndex)

            ' Each section begins with its item count, and a count of zero or less skips the
            ' section.
            FileGetObject(11, iLine)
            If iLine > 0 Then
                For i = 0 To iLine - 1
                    tLine = New Line
                    ' Fields come in the order Write stored them: start x, start y, end x, end y,
                    ' then layer, line type and line type scale.
                    FileGetObject(11, tLine.Pt1(0))
                    FileGetObject(11, tLine.Pt1(1))
                    FileGetObject(11, tLine.Pt2(0))
                    FileGetObject(11, tLine.Pt2(1))
                    With tLine
                        FileGetObject(11, .Layer)
                        FileGetObject(11, .LineType)
                        FileGetObject(11, .LineTypeScale)
                    End With
                    Lines.Add(tLine)
                Next
            End If

            FileGetObject(11, iPLine)
            If iPLine > 0 Then
                For i = 0 To iPLine - 1
                    tPline = New Pline
                    ' PtNum is read first and sets how many coordinate pairs follow for this
                    ' polyline.
                    FileGetObject(11, tPline.PtNum)
                    For j = 0 To tPline.PtNum - 1
                        FileGetObject(11, tPline.Pts(j).Pt(0))
                        FileGetObject(11, tPline.Pts(j).Pt(1))
                    Next
                    With tPline
                        FileGetObject(11, .Layer)
                        FileGetObject(11, .LineType)
                        FileGetObject(11, .LineTypeScale)
                        FileGetObject(11, .ConstantWidth)
                        FileGetObject(11, .Closed)
                    End With
                    PLines.Add(tPline)
                Next
            End If

            ' The circle count reuses iPLine, which serves only as a holding variable once the
            ' polylines are done.
            FileGetObject(11, iPLine)
            If iPLine > 0 Then
                For i = 0 To iPLine - 1
                    tCircle = New Circle
                    With tCircle
                        FileGetObject(11, .Radius)
                        FileGetObject(11, .Center(0))
                        FileGetObject(11, .Center(1))
                    End With
                    Circles.Add(tCircle)
                Next
            End If

            FileGetObject(11, iText)
            If iText > 0 Then
                For i = 0 To iText - 1
                    tText = New Text
                    ' CenterPt gets three slots before its first two are read, so the third keeps
                    ' its default value.
                    ReDim tText.CenterPt(2)
                    FileGetObject(11, tText.InsertPt(0))
                    FileGetObject(11, tText.InsertPt(1))

                    FileGetObject(11, tText.Height)

                    FileGetObject(11, tText.Width)

                    FileGetObject(11, tText.Length)

                    FileGetObject(11, tText.TextString)
                    FileGetObject(11, tText.TextStyle)
                    FileGetObject(11, tText.FontFile)

                    FileGetObject(11, tText.BigFontFile)

                    FileGetObject(11, tText.Alignment)

                    FileGetObject(11, tText.Angle)

                    FileGetObject(11, tText.CenterPt(0))
                    FileGetObject(11, tText.CenterPt(1))

                    Texts.Add(tText)
                Next
            End If

            FileGetObject(11, iADim)
            If iADim > 0 Then
                ' One scratch line receives the base-line coordinates of every aligned dimension.
                ' Each dimension is given ts.Copy rather than ts itself, because ts is overwritten
                ' on the next pass.
                ts = New Line
                For i = 0 To iADim - 1
                    tADim = New DimAligned(CTR)
                    FileGetObject(11, ts.Pt1(0))
                    FileGetObject(11, ts.Pt1(1))
                    FileGetObject(11, ts.Pt2(0))
                    FileGetObject(11, ts.Pt2(1))

                    FileGetObject(11, tADim.DimDistance)
                    With tADim
                        FileGetObject(11, .DimLine1Suppress)
                        FileGetObject(11, .DimLine2Suppress)
                        FileGetObject(11, .TextReplace)
                    End With
                    tADim.BaseLine = ts.Copy
                    Adims.Add(tADim)
                Next
            End If

            ' The horizontal/vertical count reuses iADim.
            FileGetObject(11, iADim)
            If iADim > 0 Then
                ts = New Line
                For i = 0 To iADim - 1
                    ' Unlike the aligned dimensions, each horizontal/vertical dimension gets a
                    ' fresh Line, and its coordinates are read straight into it.
                    tHVDim = New DimHV(CTR)
                    tHVDim.BaseLine = New Line
                    FileGetObject(11, tHVDim.BaseLine.Pt1(0))
                    FileGetObject(11, tHVDim.BaseLine.Pt1(1))
                    FileGetObject(11, tHVDim.BaseLine.Pt2(0))
                    FileGetObject(11, tHVDim.BaseLine.Pt2(1))

                    FileGetObject(11, tHVDim.DimDistance)
                    With tHVDim
                        FileGetObject(11, .DimLine1Suppress)
                        FileGetObject(11, .DimLine2Suppress)
                        FileGetObject(11, .TextReplace)
                    End With

                    HVdims.Add(tHVDim)
                Next
            End If

            FileGetObject(11, iHATCH)
            If iHATCH > 0 Then
                For i = 0 To iHATCH - 1
                    tHatch = New Hatch
                    tOutPline = New Pline
                    With tHatch
                        ' A hatch holds OutPlineNum boundary polylines, each stored as its point
                        ' count followed by its x,y pairs.
                        FileGetObject(11, .OutPlineNum)
                        .OutPline = New List(Of Pline)
                        For k = 0 To .OutPlineNum - 1
                            .OutPline.Add(New Pline)
                            FileGetObject(11, .OutPline(k).PtNum)
                            For j = 0 To .OutPline(k).PtNum - 1
                                FileGetObject(11, .OutPline(k).Pts(j).Pt(0))
                                FileGetObject(11, .OutPline(k).Pts(j).Pt(1))
                            Next
                        Next

                        ' After all boundaries come the pattern angle, name, scale and type,
                        ' matching the order in Write.
                        FileGetObject(11, .PatternAngle)
                        FileGetObject(11, .PatternName)
                        FileGetObject(11, .PatternScale)
                        FileGetObject(11, .PatternType)

                    End With
                    Hatchs.Add(tHatch)
                Next
            End If


            FileGetObject(11, iDonut)
            If iDonut > 0 Then
                tDonut = New Donut
                For i = 0 To iDonut - 1
                    tDonut = New Donut
                    FileGetObject(11, tDonut.PointNum)

                    ' The points array is only allocated for a positive count, matching Write,
                    ' which writes no points for an empty donut. The radius follows in both cases.
                    If tDonut.PointNum > 0 Then
                        ReDim tDonut.Points(tDonut.PointNum - 1)
                        For j = 0 To tDonut.PointNum - 1
                            tDonut.Points(j) = New Point
                            FileGetObject(11, tDonut.Points(j).Pt(0))
                            FileGetObject(11, tDonut.Points(j).Pt(1))

                        Next
                    End If
                    FileGetObject(11, tDonut.Radius)
                    Donuts.Add(tDonut)
                Next
            End If

            ' The last section holds form-tolerance marks: diameter, height, insert point, angle,
            ' ScaleK and Grade.
            FileGetObject(11, iFAI)
            If iFAI > 0 Then
                For i = 0 To iFAI - 1
                    FAI = New GreekF
                    With FAI
                        FileGetObject(11, .Diameter)
                        FileGetObject(11, .Height)
                        FileGetObject(11, .InsertPt(0))
                        FileGetObject(11, .InsertPt(1))
                        FileGetObject(11, .Angle)
                        FileGetObject(11, .ScaleK)
                        FileGetObject(11, .Grade)
                    End With
                    FAIs.Add(FAI)
                Next
            End If
            ' Because of Resume Next, an earlier error does not skip this line, so file number 11
            ' is released either way.
            FileClose(11)
        End With
    End Sub

    ''' <summary>
    ''' Writes BlockIndex and every saved section to the file at FileIndex in the order Input reads
    ''' them. Binary mode writes over an existing file from its first byte without shortening it, so
    ''' bytes past the new end can remain. Input stops after the last section and never reaches
    ''' them.
    ''' </summary>
    Public Sub Write()
        Dim i, j As Integer
        ' Unlike Input, an error closes file number 12 and is passed on to the caller.
        On Error GoTo WriteFailed
        FileOpen(12, FileIndex, OpenMode.Binary)
        FilePutObject(12, BlockIndex)
        ' Section counts come from the list sizes. The inner counts PtNum, OutPlineNum and
        ' PointNum are written as stored, and Input uses them to decide how many point pairs to
        ' read back.
        FilePutObject(12, Lines.Count)
        If Lines.Count > 0 Then
            For Each tLine As Line In Lines
                FilePutObject(12, tLine.Pt1(0))
                FilePutObject(12, tLine.Pt1(1))
                FilePutObject(12, tLine.Pt2(0))
                FilePutObject(12, tLine.Pt2(1))
                FilePutObject(12, tLine.Layer)
                FilePutObject(12, tLine.LineType)
                FilePutObject(12, tLine.LineTypeScale)
            Next
        End If

        FilePutObject(12, PLines.Count)
        If PLines.Count > 0 Then
            For Each tPline As Pline In PLines
                FilePutObject(12, tPline.PtNum)
                For j = 0 To tPline.PtNum - 1
                    FilePutObject(12, tPline.Pts(j).Pt(0))
                    FilePutObject(12, tPline.Pts(j).Pt(1))
                Next
                FilePutObject(12, tPline.Layer)
                FilePutObject(12, tPline.LineType)
                FilePutObject(12, tPline.LineTypeScale)
                FilePutObject(12, tPline.ConstantWidth)
                FilePutObject(12, tPline.Closed)
            Next
        End If

        FilePutObject(12, Circles.Count)
        If Circles.Count > 0 Then
            For Each tCircle As Circle In Circles
                FilePutObject(12, tCircle.Radius)
                FilePutObject(12, tCircle.Center(0))
                FilePutObject(12, tCircle.Center(1))

            Next
        End If

        FilePutObject(12, Texts.Count)
        If Texts.Count > 0 Then
            For Each tText As Text In Texts
                FilePutObject(12, tText.InsertPt(0))
                FilePutObject(12, tText.InsertPt(1))

                FilePutObject(12, tText.Height)

                FilePutObject(12, tText.Width)

                FilePutObject(12, tText.Length)

                FilePutObject(12, tText.TextString)
                FilePutObject(12, tText.TextStyle)
                FilePutObject(12, tText.FontFile)

                FilePutObject(12, tText.BigFontFile)

                FilePutObject(12, tText.Alignment)

                FilePutObject(12, tText.Angle)

                FilePutObject(12, tText.CenterPt(0))
                FilePutObject(12, tText.CenterPt(1))
            Next
        End If

        ' The base line is copied to ts and its endpoints written, followed by the offset, the two
        ' suppress flags and the replacement text.
        FilePutObject(12, Adims.Count)
        If Adims.Count > 0 Then
            Dim ts As New Line
            For Each tADim As DimAligned In Adims
                ts = tADim.BaseLine.Copy
                FilePutObject(12, ts.Pt1(0))
                FilePutObject(12, ts.Pt1(1))
                FilePutObject(12, ts.Pt2(0))
                FilePutObject(12, ts.Pt2(1))
                FilePutObject(12, tADim.DimDistance)

                FilePutObject(12, tADim.DimLine1Suppress)

                FilePutObject(12, tADim.DimLine2Suppress)

                FilePutObject(12, tADim.TextReplace)
            Next
        End If

        FilePutObject(12, HVdims.Count)
        If HVdims.Count > 0 Then
            For Each tHVDim As DimHV In HVdims
                FilePutObject(12, tHVDim.BaseLine.Pt1(0))
                FilePutObject(12, tHVDim.BaseLine.Pt1(1))
                FilePutObject(12, tHVDim.BaseLine.Pt2(0))
                FilePutObject(12, tHVDim.BaseLine.Pt2(1))
                FilePutObject(12, tHVDim.DimDistance)
                FilePutObject(12, tHVDim.DimLine1Suppress)
                FilePutObject(12, tHVDim.DimLine2Suppress)
                FilePutObject(12, tHVDim.TextReplace)
            Next
        End If

        FilePutObject(12, Hatchs.Count)
        If Hatchs.Count > 0 Then
            For Each tHatch As Hatch In Hatchs
                FilePutObject(12, tHatch.OutPlineNum)
                For i = 0 To tHatch.OutPlineNum - 1
                    FilePutObject(12, tHatch.OutPline(i).PtNum)
                    For j = 0 To tHatch.OutPline(i).PtNum - 1
                        FilePutObject(12, tHatch.OutPline(i).Pts(j).Pt(0))
                        FilePutObject(12, tHatch.OutPline(i).Pts(j).Pt(1))
                    Next

                Next

                FilePutObject(12, tHatch.PatternAngle)
                FilePutObject(12, tHatch.PatternName)
                FilePutObject(12, tHatch.PatternScale)

                FilePutObject(12, tHatch.PatternType)

            Next
        End If

        ' Each donut writes its point count, then its points only when the count is positive, then
        ' its radius.
        FilePutObject(12, Donuts.Count)
        If Donuts.Count > 0 Then
            Dim tDonut As Donut
            For Each tDonut In Donuts
                FilePutObject(12, tDonut.PointNum)

                If tDonut.PointNum > 0 Then
                    For j = 0 To tDonut.PointNum - 1

                        FilePutObject(12, tDonut.Points(j).Pt(0))
                        FilePutObject(12, tDonut.Points(j).Pt(1))

                    Next
                End If
                FilePutObject(12, tDonut.Radius)
            Next
        End If

        FilePutObject(12, FAIs.Count)
        If FAIs.Count > 0 Then
            Dim tArc As GreekF
            For Each tArc In FAIs
                FilePutObject(12, tArc.Diameter)
                FilePutObject(12, tArc.Height)
                FilePutObject(12, tArc.InsertPt(0))
                FilePutObject(12, tArc.InsertPt(1))
                FilePutObject(12, tArc.Angle)
                FilePutObject(12, tArc.ScaleK)
                FilePutObject(12, tArc.Grade)
            Next
        End If

        ' Closing flushes the data and frees file number 12.
        FileClose(12)
        Exit Sub
WriteFailed:
        Dim writeError As Exception = Err.GetException()
        FileClose(12)
        Throw writeError
    End Sub

    ''' <summary>
    ''' Finds the extreme x and y over the endpoints of lines and polylines only; circles, texts,
    ''' dimensions and the rest are not considered. Both arrays are replaced by new three-slot
    ''' arrays, and the third slot stays zero. Example: lines (0,0)-(10,5) and (-3,2)-(4,8) give
    ''' MinPt (-3,0) and MaxPt (10,8).
    ''' </summary>
    Public Sub GetBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        ReDim MinPt(2)
        ReDim MaxPt(2)
        ' Starting at plus and minus 10^20 lets the first Min and Max calls take any real
        ' coordinate. With no lines or polylines these values are returned unchanged, so MinPt
        ' ends above MaxPt.
        MinPt(0) = 10 ^ 20
        MinPt(1) = 10 ^ 20
        MaxPt(0) = -10 ^ 20
        MaxPt(1) = -10 ^ 20
        If Lines.Count > 0 Then
            For Each tLine As Line In Lines
                MinPt(0) = Min(MinPt(0), tLine.Pt1(0))
                MinPt(0) = Min(MinPt(0), tLine.Pt2(0))
                MaxPt(0) = Max(MaxPt(0), tLine.Pt1(0))
                MaxPt(0) = Max(MaxPt(0), tLine.Pt2(0))

                MinPt(1) = Min(MinPt(1), tLine.Pt1(1))
                MinPt(1) = Min(MinPt(1), tLine.Pt2(1))
                MaxPt(1) = Max(MaxPt(1), tLine.Pt1(1))
                MaxPt(1) = Max(MaxPt(1), tLine.Pt2(1))
            Next
        End If
        If PLines.Count > 0 Then
            For Each tPLine As Pline In PLines
                ' Only the polyline's Pt1 and Pt2 members are used here, not the points held in
                ' Pts.
                MinPt(0) = Min(MinPt(0), tPLine.Pt1(0))
                MinPt(0) = Min(MinPt(0), tPLine.Pt2(0))
                MaxPt(0) = Max(MaxPt(0), tPLine.Pt1(0))
                MaxPt(0) = Max(MaxPt(0), tPLine.Pt2(0))

                MinPt(1) = Min(MinPt(1), tPLine.Pt1(1))
                MinPt(1) = Min(MinPt(1), tPLine.Pt2(1))
                MaxPt(1) = Max(MaxPt(1), tPLine.Pt1(1))
                MaxPt(1) = Max(MaxPt(1), tPLine.Pt2(1))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds a DimAlignedGroup from the spacing values in Space and their texts, lets it produce
    ''' its dimensions, and appends them to Adims. Nothing is added when BaseLine is Nothing or when
    ''' the group returns no dimensions.
    ''' </summary>
    Public Sub AddDimAlignGroup(ByVal CTR As Datas, ByVal BaseLine As Line, ByVal TextDistance As Double,
                                ByVal Space() As Double, ByVal Text() As String,
                                Optional ByVal Exchanged As Boolean = False, Optional ByVal SpaceScaled As Boolean = False)
        If BaseLine Is Nothing Then Exit Sub
        ' With no texts given, a blank array with one slot per spacing value is created, so the
        ' group receives as many texts as spaces. In that case Space must not be Nothing.
        If Text Is Nothing Then
            ReDim Text(UBound(Space))
        End If
        Dim tGroup As New DimAlignedGroup(CTR, Space, Text)
        Dim i As Integer

        ' When Exchanged is set, BaseLine is used as given. Otherwise it is passed through
        ' Line.ChangeCoordinates with the scale factor and base point of CTR.
        If Exchanged Then
            tGroup.SpaceScaled = True
            tGroup.BaseLine = BaseLine
        Else
            tGroup.SpaceScaled = True
            tGroup.BaseLine = Line.ChangeCoordinates(BaseLine, CTR.ScaleK, CTR.BasePt)
        End If
        ' Whichever branch ran, SpaceScaled ends up as the caller's argument, which defaults to
        ' False.
        tGroup.SpaceScaled = SpaceScaled

        ' The text distance is set before GetDim runs, and AllDim is read only after it.
        tGroup.TextDistance = TextDistance
        tGroup.GetDim()
        If Not tGroup.AllDim Is Nothing Then
            For i = 0 To UBound(tGroup.AllDim)
                Adims.Add(tGroup.AllDim(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds one polyline, converting it first with the scale factor and base point of MySys when
    ''' one is given. The layer is only overwritten for a non-empty name, so an empty Layer keeps
    ''' the polyline's own layer.
    ''' </summary>
    Public Sub Add(ByVal PL As Pline, ByVal MySys As Datas, Optional ByVal Layer As String = "")
        If PL Is Nothing Then Exit Sub
        If Not MySys Is Nothing Then
            PL = Pline.ChangeCoordinates(PL, MySys.ScaleK, MySys.BasePt)
        End If
        If Layer <> "" Then PL.Layer = Layer
        PLines.Add(PL)
    End Sub

    ''' <summary>
    ''' Adds one line the same way, except that Layer is always assigned, so calling it without a
    ''' layer sets the line's layer to an empty string.
    ''' </summary>
    Public Sub Add(ByVal Li As Line, ByVal MySys As Datas, Optional ByVal Layer As String = "")
        If Li Is Nothing Then Exit Sub
        If Not MySys Is Nothing Then
            Li = Line.ChangeCoordinates(Li, MySys.ScaleK, MySys.BasePt)
        End If
        Li.Layer = Layer
        Lines.Add(Li)
    End Sub

    ''' <summary>
    ''' Replaces each line, circle, polyline and text with the value its own Move returns for Pt1
    ''' and Pt2. Dimensions, hatches, donuts, arcs and the other collections are left unchanged.
    ''' </summary>
    Public Sub Move(ByVal Pt1 As Double(), ByVal Pt2 As Double())
        Dim i As Integer

        If Lines.Count > 0 Then
            For i = 0 To Lines.Count - 1
                Lines(i) = Lines(i).Move(Pt1, Pt2)
            Next
        End If
        If Circles.Count > 0 Then
            For i = 0 To Circles.Count - 1
                Circles(i) = Circles(i).Move(Pt1, Pt2)
            Next
        End If
        If PLines.Count > 0 Then
            For i = 0 To PLines.Count - 1
                PLines(i) = PLines(i).Move(Pt1, Pt2)
            Next
        End If
        If Texts.Count > 0 Then
            For i = 0 To Texts.Count - 1
                Texts(i) = Texts(i).Move(Pt1, Pt2)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Replaces each line, circle, polyline and text with the result of its own Scale about BasePt
    ''' by ScaleK. All other collections are left unchanged.
    ''' </summary>
    Public Sub Scale(ByVal BasePt As Double(), ByVal ScaleK As Double)
        Dim i As Integer

        If Lines.Count > 0 Then
            For i = 0 To Lines.Count - 1
                Lines(i) = Lines(i).Scale(BasePt, ScaleK)
            Next
        End If
        If Circles.Count > 0 Then
            For i = 0 To Circles.Count - 1
                Circles(i) = Circles(i).Scale(BasePt, ScaleK)
            Next
        End If
        If PLines.Count > 0 Then
            For i = 0 To PLines.Count - 1
                PLines(i) = PLines(i).Scale(BasePt, ScaleK)
            Next
        End If
        If Texts.Count > 0 Then
            For i = 0 To Texts.Count - 1
                Texts(i) = Texts(i).Scale(BasePt, ScaleK)
            Next
        End If
    End Sub
End Class
