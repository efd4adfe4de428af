Imports SystemData

''' <summary>
''' Border holds the size of a drawing frame (outer sheet and margins) and a base point where it is
''' placed. It reads and writes that frame, and the title block geometry stored with it, in a
''' per-user binary file under Main.DataPath. GetEntity turns it all into polylines, texts and
''' circles in an Entity.List.
''' </summary>
Public Class Border
    Public OutLength As Double
    Public OutHeight As Double
    Public LeftSide As Double
    Public TopSide As Double
    ''' <summary>
    ''' Read and written right after TopSide in every frame file. Input sets it to 1 when the block
    ''' file does not exist.
    ''' </summary>
    Public Unit As DrawingUnit
    ''' <summary>
    ''' The user id selects the data folder through Main.DataPath. The block id names the frame file
    ''' and its text-style file, so both must be set in the constructor before any file path is
    ''' used.
    ''' </summary>
    Private sUserId As String
    Private sBlockId As String
    Private dMaxX As Double
    Private dMinX As Double
    Private dBaseX0 As Double
    Private dBaseY0 As Double

    Public Sub New(ByVal UserID As String, ByVal BlockID As String)
        sUserId = UserID
        sBlockId = BlockID
    End Sub
    ''' <summary>
    ''' Per-user index file. WriteBlockID writes the current block id into it.
    ''' </summary>
    Public ReadOnly Property BlockFileIndex() As String
        Get
            Dim s As String
            s = Main.DataPath(sUserId) & "\Blocks.frm"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Companion file that WriteTextFontStyle fills with the text style settings of a block.
    ''' </summary>
    Public ReadOnly Property BlockTextFontFile() As String
        Get
            Dim s As String
            s = Main.DataPath(sUserId) & "\TextStyle\" & sBlockId & ".frm"
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Main frame file. WriteEntity writes it and both Input overloads read it, so the order of
    ''' values written and read must stay the same.
    ''' </summary>
    Public ReadOnly Property BlockFile() As String
        Get
            Dim s As String
            s = Main.DataPath(sUserId) & "\BlocksLibrary\Border\" & sBlockId & ".frm"
            Return s
        End Get
    End Property
    Public Property MaxX() As Double
        Get
            Return dMaxX
        End Get
        Set(ByVal value As Double)
            dMaxX = value
        End Set
    End Property
    Public Property MinX() As Double
        Get
            Return dMinX
        End Get
        Set(ByVal value As Double)
            dMinX = value
        End Set
    End Property
    ''' <summary>
    ''' The right margin always equals TopSide, so the inner frame has the same margin at the top,
    ''' bottom and right; only the left margin is set on its own.
    ''' </summary>
    Public ReadOnly Property RightSide() As Double
        Get
            Return TopSide
        End Get
    End Property
    ''' <summary>
    ''' With the defaults 420 wide, left 25 and right 10, this gives 420 - 25 - 10 = 385.
    ''' </summary>
    Public ReadOnly Property InWidth() As Double
        Get
            Return OutLength - LeftSide - RightSide
        End Get
    End Property
    ''' <summary>
    ''' Top and bottom margins are both TopSide, so the default gives 297 - 2 * 10 = 277.
    ''' </summary>
    Public ReadOnly Property InHeight() As Double
        Get
            Return OutHeight - 2 * TopSide
        End Get
    End Property
    Public Property BaseX0() As Double
        Get
            Return dBaseX0
        End Get
        Set(ByVal value As Double)
            dBaseX0 = value
        End Set
    End Property
    Public Property BaseY0() As Double
        Get
            Return dBaseY0
        End Get
        Set(ByVal value As Double)
            dBaseY0 = value
        End Set
    End Property
    ''' <summary>
    ''' Builds the outer sheet rectangle on layer "Frame", with its lower-left corner at (BaseX0,
    ''' BaseY0) and its size scaled by ScaleK.
    ''' </summary>
    Private Function OutsideBox(ByVal ScaleK As Double) As Pline
        Dim Pt As Point
        Dim PL As Pline

        ' A scale below 0.001, including zero or a negative value, falls back to 1, so the outline
        ' never collapses to a point or flips.
        If ScaleK < 0.001 Then
            ScaleK = 1
        End If

        PL = New Pline
        PL.Layer = "Frame"
        Pt = New Point
        Pt.Pt(0) = BaseX0
        Pt.Pt(1) = BaseY0
        PL.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = BaseX0 + OutLength * ScaleK
        Pt.Pt(1) = BaseY0
        PL.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = BaseX0 + OutLength * ScaleK
        Pt.Pt(1) = BaseY0 + OutHeight * ScaleK
        PL.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = BaseX0
        Pt.Pt(1) = BaseY0 + OutHeight * ScaleK
        PL.Pts.Add(Pt)

        ' The first point is added again at the end, so the polyline ends where it started and the
        ' rectangle closes without setting Closed.
        PL.Pts.Add(PL.Pts(0))

        Return PL
    End Function
    ''' <summary>
    ''' Builds the inner border on layer "Border", inset by LeftSide on the left and TopSide or
    ''' RightSide on the other sides. With the defaults, ScaleK 1 and base (0,0), the corners are
    ''' (25,10) and (410,287).
    ''' </summary>
    Private Function InsideBox(ByVal ScaleK As Double) As Pline
        Dim Pt As Point
        Dim PL As Pline

        If ScaleK < 0.001 Then
            ScaleK = 1
        End If

        PL = New Pline
        PL.Layer = "Border"
        Pt = New Point
        Pt.Pt(0) = BaseX0 + LeftSide * ScaleK
        Pt.Pt(1) = BaseY0 + TopSide * ScaleK
        PL.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = BaseX0 + (OutLength - RightSide) * ScaleK
        Pt.Pt(1) = BaseY0 + TopSide * ScaleK
        PL.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = BaseX0 + (OutLength - RightSide) * ScaleK
        Pt.Pt(1) = BaseY0 + (OutHeight - TopSide) * ScaleK
        PL.Pts.Add(Pt)

        Pt = New Point
        Pt.Pt(0) = BaseX0 + LeftSide * ScaleK
        Pt.Pt(1) = BaseY0 + (OutHeight - TopSide) * ScaleK
        PL.Pts.Add(Pt)

        PL.Pts.Add(PL.Pts(0))

        ' The line width scales with the drawing, so a frame at ScaleK 2 gets a width of 1.2.
        PL.ConstantWidth = 0.6 * ScaleK
        Return PL
    End Function
    ''' <summary>
    ''' Loads the stored title block from BlockFile and moves it into the lower-right corner of the
    ''' inner border. It then scales the block about the base point and adds it to List, together
    ''' with the outer and inner rectangles and the stamp panel.
    ''' </summary>
    Public Sub GetEntity(ByVal List As Entity.List, Optional ByVal ScaleK As Double = 1)
        Dim PL As Pline
        Dim OutPL As Pline
        Dim Pt0() As Double
        Dim BasePt() As Double
        Dim Tmp() As Double
        Dim Tmp2() As Double
        Dim EList As Entity.List

        EList = New List
        ' Input replaces EList with a new list and fills it from the file. If the file is missing,
        ' it returns with an empty list and leaves the sizes unchanged.
        Input(EList)
        ' Any size that is still zero, after a missing file or a stored zero, gets the default
        ' sheet values 420 x 297 with margins 25 and 10.
        If (OutLength = 0) Then
            OutLength = 420
        End If
        If (OutHeight = 0) Then
            OutHeight = 297
        End If
        If (LeftSide = 0) Then
            LeftSide = 25
        End If
        If (TopSide = 0) Then
            TopSide = 10
        End If
        ReDim Pt0(2), Tmp(2)
        ' Pt0 and Tmp receive the two corners of the stored block's bounding box. The block is
        ' then moved so that the point made of Tmp's X and Pt0's Y lands on BasePt.
        EList.GetBoundingBox(Pt0, Tmp)
        ReDim BasePt(2)
        ' BasePt is the unscaled lower-right corner of the inner border. With the defaults and
        ' base (0,0) it is (420 - 10, 0 + 10) = (410, 10).
        BasePt(0) = BaseX0 + OutLength - RightSide
        BasePt(1) = BaseY0 + TopSide
        ReDim Tmp2(2)
        Tmp2(0) = Tmp(0)
        Tmp2(1) = Pt0(1)
        EList.Move(Tmp2, BasePt)
        ReDim Pt0(2)
        Pt0(0) = BaseX0
        Pt0(1) = BaseY0
        ' Pt0 is reused as the base point, so the moved block is scaled about (BaseX0, BaseY0),
        ' the same origin that the two rectangles scale from.
        EList.Scale(Pt0, ScaleK)

        OutPL = OutsideBox(ScaleK)
        PL = InsideBox(ScaleK)

        List.Add(EList)
        List.PLines.Add(OutPL)
        List.PLines.Add(PL)

        ' The stamp panel's origin is the unscaled inner lower-right corner relative to the base
        ' point: DX = OutLength - TopSide, DY = TopSide. BridgeMorseR keeps a reference to the Pt0
        ' array itself, not a copy.
        Dim Morse As New BridgeMorseR(OutLength - TopSide, TopSide, Pt0, ScaleK)
        List.Texts.Add(Morse.CreateMainText())
        List.Texts.Add(Morse.CreateSubText())
        List.Circles.Add(Morse.CreateCircle())
        List.PLines.Add(Morse.CreateOutline())
    End Sub
    ''' <summary>
    ''' Reads only the frame sizes and Unit from the head of BlockFile and skips the stored
    ''' geometry. When the file does not exist, it sets the default sheet instead.
    ''' </summary>
    Public Sub Input()
        If System.IO.File.Exists(BlockFile) Then
            FileOpen(21, BlockFile, OpenMode.Binary)
            ' Byte position 1 is the start of the file, where WriteEntity put OutLength.
            Seek(21, 1)
            FileGetObject(21, OutLength)
            FileGetObject(21, OutHeight)
            FileGetObject(21, LeftSide)
            FileGetObject(21, TopSide)
            FileGetObject(21, Unit)
            FileClose(21)
        Else
            OutLength = 420
            OutHeight = 297
            LeftSide = 25
            TopSide = 10
            Unit = 1
        End If
    End Sub
    ''' <summary>
    ''' Reads the whole frame file: the five header values, then counted sections of lines,
    ''' polylines, circles and texts, in the order WriteEntity writes them. The caller's list
    ''' variable is replaced with a new list.
    ''' </summary>
    Public Sub Input(ByRef List As Entity.List)
        Dim N1 As Integer
        Dim N2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim N3 As Integer
        Dim N4 As Integer
        Dim Pt1 As Point
        Dim Line1 As Line
        Dim PL1 As Pline
        Dim Cir1 As Circle
        Dim Text1 As Text

        List = New List
        ' From here on, any read error is skipped and the next statement runs, so a short or
        ' damaged file gives a partial list instead of an exception.
        On Error Resume Next
        If Not System.IO.File.Exists(BlockFile) Then Exit Sub
        FileOpen(21, BlockFile, OpenMode.Binary)
        Seek(21, 1)

        FileGetObject(21, OutLength)
        FileGetObject(21, OutHeight)
        FileGetObject(21, LeftSide)
        FileGetObject(21, TopSide)
        FileGetObject(21, Unit)

        'Lines
        FileGetObject(21, N1)
        If Not List Is Nothing Then
            If N1 > 0 Then
                For i = 0 To N1 - 1
                    Line1 = New Line
                    FileGetObject(21, Line1.Layer)
                    FileGetObject(21, Line1.Pt1(0))
                    FileGetObject(21, Line1.Pt1(1))
                    FileGetObject(21, Line1.Pt2(0))
                    FileGetObject(21, Line1.Pt2(1))
                    FileGetObject(21, Line1.LineType)
                    FileGetObject(21, Line1.LineTypeScale)
                    List.Lines.Add(Line1)
                Next
            End If

            'Polines
            FileGetObject(21, N4)
            If N4 > 0 Then
                For i = 0 To N4 - 1
                    PL1 = New Pline
                    ' Each polyline stores its own point count before its points. Its layer, line
                    ' type, line type scale, width and Closed flag follow after the points.
                    FileGetObject(21, N2)
                    For j = 0 To N2 - 1
                        Pt1 = New Point
                        FileGetObject(21, Pt1.Pt(0))
                        FileGetObject(21, Pt1.Pt(1))
                        PL1.Pts.Add(Pt1)
                    Next
                    FileGetObject(21, PL1.Layer)
                    FileGetObject(21, PL1.LineType)
                    FileGetObject(21, PL1.LineTypeScale)
                    FileGetObject(21, PL1.ConstantWidth)
                    FileGetObject(21, PL1.Closed)
                    List.PLines.Add(PL1)
                Next
            End If

            'Circles
            FileGetObject(21, N4)
            ' N4 is reused here to hold the circle count, which is read after all the polylines.
            If N4 > 0 Then
                For i = 0 To N4 - 1
                    Cir1 = New Circle
                    FileGetObject(21, Cir1.Layer)
                    FileGetObject(21, Cir1.Radius)
                    FileGetObject(21, Cir1.Center(0))
                    FileGetObject(21, Cir1.Center(1))
                    List.Circles.Add(Cir1)
                Next
            End If

            'Texts
            FileGetObject(21, N3)
            If N3 > 0 Then
                For i = 0 To N3 - 1
                    Text1 = New Text
                    ' CenterPt is sized here but never read from the file. Only the insertion
                    ' point and the second point come from the stored data.
                    ReDim Text1.CenterPt(2)
                    FileGetObject(21, Text1.InsertPt(0))
                    FileGetObject(21, Text1.InsertPt(1))
                    FileGetObject(21, Text1.Height)
                    FileGetObject(21, Text1.Width)
                    FileGetObject(21, Text1.Length)
                    FileGetObject(21, Text1.TextString)
                    FileGetObject(21, Text1.TextStyle)
                    FileGetObject(21, Text1.FontFile)
                    FileGetObject(21, Text1.BigFontFile)
                    FileGetObject(21, Text1.Alignment)
                    FileGetObject(21, Text1.Angle)
                    FileGetObject(21, Text1.SecondPt(0))
                    FileGetObject(21, Text1.SecondPt(1))
                    List.Texts.Add(Text1)
                Next
            End If
        End If
        FileClose(21)
    End Sub
    ''' <summary>
    ''' Writes the frame sizes and all entities of List to BlockFile as counted sections. The counts
    ''' are always written, even when they are zero, so Input can skip empty sections.
    ''' </summary>
    Public Sub WriteEntity(ByVal List As Entity.List)
        Dim i As Integer
        Dim k As Integer
        Dim Line1 As Line
        Dim PL1 As Pline
        Dim Cir1 As Circle
        Dim Text1 As Text

        ' A fixed file number is used, so this must not overlap with another open handle that uses
        ' number 11, such as WriteTextFontStyle.
        FileOpen(11, BlockFile, OpenMode.Binary)

        FilePutObject(11, OutLength)
        FilePutObject(11, OutHeight)
        FilePutObject(11, LeftSide)
        FilePutObject(11, TopSide)
        FilePutObject(11, Unit)

        'Lines
        FilePutObject(11, List.Lines.Count)
        If List.Lines.Count > 0 Then
            For Each Line1 In List.Lines
                ' Each line's layer is set to "Border" on the caller's object before it is
                ' written, so the list passed in is changed. Polylines and circles are changed the
                ' same way.
                Line1.Layer = "Border"
                FilePutObject(11, Line1.Layer)
                FilePutObject(11, Line1.Pt1(0))
                FilePutObject(11, Line1.Pt1(1))
                FilePutObject(11, Line1.Pt2(0))
                FilePutObject(11, Line1.Pt2(1))
                FilePutObject(11, Line1.LineType)
                FilePutObject(11, Line1.LineTypeScale)
            Next
        End If

        'Polines
        FilePutObject(11, List.PLines.Count)
        If List.PLines.Count > 0 Then
            For Each PL1 In List.PLines
                ' The point count is written first, so Input knows how many coordinate pairs to
                ' read.
                FilePutObject(11, PL1.PtNum)
                For i = 0 To PL1.PtNum - 1
                    FilePutObject(11, PL1.Pts(i).Pt(0))
                    FilePutObject(11, PL1.Pts(i).Pt(1))
                Next
                PL1.Layer = "Border"
                FilePutObject(11, PL1.Layer)
                FilePutObject(11, PL1.LineType)
                FilePutObject(11, PL1.LineTypeScale)
                FilePutObject(11, PL1.ConstantWidth)
                FilePutObject(11, PL1.Closed)
            Next
        End If

        'Circles
        FilePutObject(11, List.Circles.Count)
        If List.Circles.Count > 0 Then
            For Each Cir1 In List.Circles
                Cir1.Layer = "Border"
                FilePutObject(11, Cir1.Layer)
                FilePutObject(11, Cir1.Radius)
                FilePutObject(11, Cir1.Center(0))
                FilePutObject(11, Cir1.Center(1))
            Next
        End If

        'Texts
        FilePutObject(11, List.Texts.Count)
        k = 0
        If List.Texts.Count > 0 Then
            For Each Text1 In List.Texts
                ' Each text is renamed by its position: the first becomes "Text Style 0", the next
                ' "Text Style 1", and so on. WriteTextFontStyle uses the same numbering, so the
                ' names in both files match.
                Text1.TextStyle = "Text Style " & CStr(k)
                FilePutObject(11, Text1.InsertPt(0))
                FilePutObject(11, Text1.InsertPt(1))
                FilePutObject(11, Text1.Height)
                FilePutObject(11, Text1.Width)
                FilePutObject(11, Text1.Length)
                FilePutObject(11, Text1.TextString)
                FilePutObject(11, Text1.TextStyle)
                FilePutObject(11, Text1.FontFile)
                FilePutObject(11, Text1.BigFontFile)
                FilePutObject(11, Text1.Alignment)
                FilePutObject(11, Text1.Angle)
                FilePutObject(11, Text1.SecondPt(0))
                FilePutObject(11, Text1.SecondPt(1))
                k += 1
            Next
        End If
        FileClose(11)
    End Sub
    ''' <summary>
    ''' Records the current block id as the user's selected frame in the index file.
    ''' </summary>
    Public Sub WriteBlockID()
        FileOpen(10, BlockFileIndex, OpenMode.Binary)
        FilePutObject(10, sBlockId)
        FileClose(10)
    End Sub
    ''' <summary>
    ''' Writes the text count and then, for each text, its height, width, style name, font file and
    ''' big font file to BlockTextFontFile. Errors are ignored, as in Input.
    ''' </summary>
    Public Sub WriteTextFontStyle(ByVal List As Entity.List)
        Dim k As Integer
        Dim Text1 As Text

        On Error Resume Next
        FileOpen(11, BlockTextFontFile, OpenMode.Binary)

        FilePutObject(11, List.Texts.Count)
        k = 0
        If List.Texts.Count > 0 Then
            For Each Text1 In List.Texts
                Text1.TextStyle = "Text Style " & CStr(k)
                FilePutObject(11, Text1.Height)
                FilePutObject(11, Text1.Width)
                FilePutObject(11, Text1.TextStyle)
                FilePutObject(11, Text1.FontFile)
                FilePutObject(11, Text1.BigFontFile)
                k += 1
            Next

        End If
        FileClose(11)
    End Sub
    ''' <summary>
    ''' Builds the small stamp panel at a point offset (DX, DY) from a base point. Every offset and
    ''' size is multiplied by ScaleK.
    ''' </summary>
    Public Class BridgeMorseR
        Private dDX As Double
        Private dDY As Double
        Private BasePt() As Double
        Private ScaleK As Double

        ''' <summary>
        ''' DX and DY are unscaled distances from BasePt. GetEntity passes the inner lower-right
        ''' corner, so the panel sits in the right margin.
        ''' </summary>
        Public Sub New(ByVal DX As Double, ByVal DY As Double, ByVal BasePt() As Double, ByVal ScaleK As Double)
            dDX = DX
            dDY = DY
            Me.BasePt = BasePt
            Me.ScaleK = ScaleK
        End Sub
        Friend Function CreateMainText() As Text
            Dim TmpText1 As Text

            TmpText1 = New Text
            TmpText1.TextStyle = "FangSonTi"
            TmpText1.TextString = "桥  申  图 （ 正  式 ）"

            TmpText1.Height = 3 * ScaleK
            TmpText1.Width = 0.7

            ' 2 * Atan(1) is pi/2 radians, so both texts are rotated 90 degrees and read upward
            ' along the margin.
            TmpText1.Angle = 2 * Math.Atan(1)
            ' With DX 410, DY 10, base (0,0) and ScaleK 1, the main text starts at (414.5, 11).
            TmpText1.InsertPt(0) = BasePt(0) + (dDX + 4.5) * ScaleK
            TmpText1.InsertPt(1) = BasePt(1) + (dDY + 1) * ScaleK
            Return TmpText1
        End Function
        Friend Function CreateSubText() As Text
            Dim TmpText1 As Text

            TmpText1 = New Text
            TmpText1.TextStyle = "FangSonTi"
            TmpText1.TextString = "可编号的图"

            TmpText1.Height = 2 * ScaleK
            TmpText1.Width = 1
            TmpText1.Angle = 2 * Math.Atan(1)
            TmpText1.InsertPt(0) = BasePt(0) + (dDX + 3) * ScaleK
            TmpText1.InsertPt(1) = BasePt(1) + (dDY + 20.5) * ScaleK
            Return TmpText1
        End Function
        Friend Function CreateCircle() As Circle
            Dim TmpCircle As Circle

            TmpCircle = New Circle
            ' With the same inputs, the circle is centered at (412, 31.5) with radius 1.5, just
            ' above the sub text inserted at (413, 30.5).
            TmpCircle.Center(0) = BasePt(0) + (dDX + 2) * ScaleK
            TmpCircle.Center(1) = BasePt(1) + (dDY + 21.5) * ScaleK
            TmpCircle.Radius = 1.5 * ScaleK
            Return TmpCircle
        End Function
        ''' <summary>
        ''' Four corners of a panel 6 wide and 24 high whose lower-left corner is the offset point.
        ''' With the default inputs it spans (410,10) to (416,34), inside the 10-unit right margin.
        ''' </summary>
        Friend Function CreateOutline() As Pline
            Dim TmpPl As Pline
            Dim TmpPt As Point

            TmpPl = New Pline
            TmpPt = New Point
            TmpPt.Pt(0) = BasePt(0) + dDX * ScaleK
            TmpPt.Pt(1) = BasePt(1) + dDY * ScaleK
            TmpPl.Pts.Add(TmpPt)

            TmpPt = New Point
            TmpPt.Pt(0) = BasePt(0) + (dDX + 6) * ScaleK
            TmpPt.Pt(1) = BasePt(1) + dDY * ScaleK
            TmpPl.Pts.Add(TmpPt)

            TmpPt = New Point
            TmpPt.Pt(0) = BasePt(0) + (dDX + 6) * ScaleK
            TmpPt.Pt(1) = BasePt(1) + (dDY + 24) * ScaleK
            TmpPl.Pts.Add(TmpPt)

            TmpPt = New Point
            TmpPt.Pt(0) = BasePt(0) + dDX * ScaleK
            TmpPt.Pt(1) = BasePt(1) + (dDY + 24) * ScaleK
            TmpPl.Pts.Add(TmpPt)

            TmpPl.Layer = "Bridge Morse"
            Return TmpPl
        End Function
    End Class
End Class
