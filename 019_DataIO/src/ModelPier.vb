Imports System.IO
Imports System.Math
Imports EXP = Shape.Curve

''' <summary>
''' Pier dimensions live in public fields and move in one fixed order through Write and Input, so
''' the binary file has no field names or tags; adding, removing or reordering a field must be done
''' identically in both methods, or every value after it is read into the wrong field.
''' </summary>
Public Class ModelPier
    Public UserID As String
    Public FileID As String
    ''' <summary>
    ''' Selects which outline builder GetFrontOutLine and GetLaterialOutLine use; it is stored first
    ''' in the file.
    ''' </summary>
    Public Type As PierType

    ''' <summary>
    ''' Front-face widths and heights. B1 is the top width, B2 and B3 are lower widths, H is the
    ''' full pier height shared by both outlines, and H1 and H2 are the depths of the upper
    ''' segments; R1 and R2 are corner radii at the two intermediate corners.
    ''' </summary>
    Public B1 As Double
    Public B2 As Double
    Public B3 As Double
    Public H As Double
    Public H1 As Double
    Public H2 As Double
    Public R1 As Double
    Public R2 As Double

    Public B1A As Double    '斜侧面-墩帽
    Public B2A As Double
    Public B3A As Double
    Public H1A As Double
    Public H2A As Double
    Public R1A As Double
    Public R2A As Double

    ''' <summary>
    ''' Any value above zero makes GetPierSec add top and bottom chamfer entries built from DX1/DY1
    ''' and DX2/DY2.
    ''' </summary>
    Public CharmferID As Short
    ''' <summary>
    ''' Values below 1 are raised to 1 by GetPierSec.
    ''' </summary>
    Public ColumnNum As Integer
    Public SpaceZ As Double

    Public DX1 As Double
    Public DY1 As Double
    Public DX2 As Double
    Public DY2 As Double


    ''' <summary>
    ''' Passed to BeamMain.GetModelPath, so the same FileID maps to a different folder for railway
    ''' and non-railway models.
    ''' </summary>
    Private RailWay As Boolean
    Public Sub New(ByVal UserID As String, ByVal FileID As String, ByVal RailWay As Boolean)
        Me.UserID = UserID
        Me.RailWay = RailWay
        Me.FileID = FileID
    End Sub

    Public Overridable ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetModelPath(UserID, RailWay) & "模型数据-桥墩" & FileID & ".dat"
        End Get
    End Property

    ''' <summary>
    ''' Reads fields in exactly the order Write stores them. Because of On Error Resume Next, a
    ''' missing or short file does not raise: any failed read is skipped, and that field keeps the
    ''' value it already had.
    ''' </summary>
    Public Sub Input()
        On Error Resume Next

        ' With an empty FileID or no file on disk, every field keeps its current value.
        If FileID = "" Or File.Exists(FileName) = False Then Exit Sub

        FileOpen(17, FileName, OpenMode.Binary)
        ' Binary positions are 1-based, so this starts reading at the first byte.
        Seek(17, 1)

        'Enter the data from the file

        FileGetObject(17, Type)

        FileGetObject(17, B1)
        FileGetObject(17, B2)
        FileGetObject(17, B3)
        FileGetObject(17, H)
        FileGetObject(17, H1)
        FileGetObject(17, H2)
        FileGetObject(17, R1)
        FileGetObject(17, R2)

        FileGetObject(17, B1A)
        FileGetObject(17, B2A)
        FileGetObject(17, B3A)
        FileGetObject(17, H1A)
        FileGetObject(17, H2A)
        FileGetObject(17, R1A)
        FileGetObject(17, R2A)

        FileGetObject(17, CharmferID)

        FileGetObject(17, DX1)
        FileGetObject(17, DY1)
        FileGetObject(17, DX2)
        FileGetObject(17, DY2)

        ' ColumnNum and SpaceZ come last in the record, after the chamfer offsets.
        FileGetObject(17, ColumnNum)
        FileGetObject(17, SpaceZ)

        FileClose(17)
    End Sub

    ''' <summary>
    ''' Writes from the first byte of the file, in the field order Input expects.
    ''' </summary>
    Public Sub Write()
        FileOpen(6, FileName, OpenMode.Binary)

        'Write the tempory data to the file

        FilePutObject(6, Type)

        FilePutObject(6, B1)
        FilePutObject(6, B2)
        FilePutObject(6, B3)
        FilePutObject(6, H)
        FilePutObject(6, H1)
        FilePutObject(6, H2)
        FilePutObject(6, R1)
        FilePutObject(6, R2)

        FilePutObject(6, B1A)
        FilePutObject(6, B2A)
        FilePutObject(6, B3A)
        FilePutObject(6, H1A)
        FilePutObject(6, H2A)
        FilePutObject(6, R1A)
        FilePutObject(6, R2A)

        FilePutObject(6, CharmferID)
        FilePutObject(6, DX1)
        FilePutObject(6, DY1)
        FilePutObject(6, DX2)
        FilePutObject(6, DY2)

        FilePutObject(6, ColumnNum)
        FilePutObject(6, SpaceZ)
        FileClose(6)
    End Sub

    ''' <summary>
    ''' Each builder returns only the left half of the front face: x is minus half the width, y runs
    ''' from 0 at the top down to -H, and the radius on each point rounds that corner.
    ''' </summary>
    Public Function GetFrontOutLine() As EXP
        If Type = PierType.板式墩 Then
            Return GetSlabPierBlade1()
        ElseIf Type = PierType.大头板 Then
            Return GetBluntPierBlade1()
        Else '(RoundNose )
            Return GetRoundNosePierBlade1()
        End If
    End Function

    ''' <summary>
    ''' A single straight edge of width B1 over the full height, with no rounded corners.
    ''' </summary>
    Private Function GetSlabPierBlade1() As EXP
        Dim Outline As Shape.Curve
        Dim p As Shape.CornerPt
        Outline = New Shape.Curve
        p = New Shape.CornerPt

        p.Pt(0) = -B1 / 2
        p.Pt(1) = 0
        p.Radius = 0
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B1 / 2
        p.Pt(1) = -H
        p.Radius = 0
        Outline.Corner.Add(p)

        Outline = Outline.ClearPt()
        Return Outline

    End Function

    ''' <summary>
    ''' Width B1 down to -H1, then a taper to width B2 at -(H1+H2), then straight to the base. For
    ''' example, B1=4, B2=2, H1=1, H2=0.5 and H=6 give the points (-2,0), (-2,-1), (-1,-1.5) and
    ''' (-1,-6).
    ''' </summary>
    Private Function GetBluntPierBlade1() As EXP
        Dim Outline As Shape.Curve
        Dim p As Shape.CornerPt

        Outline = New Shape.Curve
        p = New Shape.CornerPt

        p.Pt(0) = -B1 / 2
        p.Pt(1) = 0
        p.Radius = 0
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B1 / 2
        p.Pt(1) = -H1
        p.Radius = R1
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B2 / 2
        p.Pt(1) = -H1 - H2
        p.Radius = R2
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B2 / 2
        p.Pt(1) = -H
        p.Radius = 0
        Outline.Corner.Add(p)

        Outline = Outline.ClearPt()
        Return Outline

    End Function

    ''' <summary>
    ''' Same path as the blunt outline, except the base point uses B3, so the lowest segment can
    ''' taper again from B2 to B3.
    ''' </summary>
    Private Function GetRoundNosePierBlade1() As EXP
        Dim Outline As Shape.Curve
        Dim p As Shape.CornerPt

        Outline = New Shape.Curve
        p = New Shape.CornerPt

        p.Pt(0) = -B1 / 2
        p.Pt(1) = 0
        p.Radius = 0
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B1 / 2
        p.Pt(1) = -H1
        p.Radius = R1
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B2 / 2
        p.Pt(1) = -H1 - H2
        p.Radius = R2
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B3 / 2
        p.Pt(1) = -H
        p.Radius = 0
        Outline.Corner.Add(p)

        Outline = Outline.ClearPt()
        Return Outline

    End Function

    ''' <summary>
    ''' The side face uses the A-suffixed dimensions but the same overall height H as the front
    ''' face.
    ''' </summary>
    Public Function GetLaterialOutLine() As EXP
        If Type = PierType.矩形墩 Then
            Return GetRectangularPierJacket1()
        Else '(板式墩, 大头板, RoundNosePier )
            Return GetZhuangPierJacket1()
        End If
    End Function

    ''' <summary>
    ''' A straight edge at half of B1A for the full height.
    ''' </summary>
    Private Function GetRectangularPierJacket1() As EXP
        Dim Outline As Shape.Curve
        Dim p As Shape.CornerPt

        Outline = New Shape.Curve
        p = New Shape.CornerPt

        p.Pt(0) = -B1A / 2
        p.Pt(1) = 0
        p.Radius = 0
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B1A / 2
        p.Pt(1) = -H
        p.Radius = 0
        Outline.Corner.Add(p)

        Outline = Outline.ClearPt()
        Return Outline

    End Function

    ''' <summary>
    ''' The same four-point pattern as the round-nose front outline, built from B1A, B2A, B3A, H1A,
    ''' H2A, R1A and R2A.
    ''' </summary>
    Private Function GetZhuangPierJacket1() As EXP
        Dim Outline As Shape.Curve
        Dim p As Shape.CornerPt

        Outline = New Shape.Curve
        p = New Shape.CornerPt

        p.Pt(0) = -B1A / 2
        p.Pt(1) = 0
        p.Radius = 0
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B1A / 2
        p.Pt(1) = -H1A
        p.Radius = R1A
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B2A / 2
        p.Pt(1) = -H1A - H2A
        p.Radius = R2A
        Outline.Corner.Add(p)

        p = New Shape.CornerPt
        p.Pt(0) = -B3A / 2
        p.Pt(1) = -H
        p.Radius = 0
        Outline.Corner.Add(p)

        Outline = Outline.ClearPt()
        Return Outline

    End Function

    Public Function GetPierSec() As PierPlane
        'Get the out-line of the pier section
        Dim Sec As New PierPlane(Nothing)
        ' The chamfer list has two entries: one at the top (Yn 0) with DX1/DY1, and one at the
        ' base (Yn -H) with DX2/DY2. DY values go into DZn, and the slope is always 0.
        If CharmferID > 0 Then
            Sec.SecY = New List(Of SecCorner)
            Sec.AlignAxis = 1
            Dim sy As SecCorner
            sy.Yn = 0
            sy.DXn = DX1
            sy.DZn = DY1
            sy.SlopeN = 0
            Sec.SecY.Add(sy)
            sy = New SecCorner
            sy.Yn = -H
            sy.DXn = DX2
            sy.DZn = DY2
            sy.SlopeN = 0
            Sec.SecY.Add(sy)
        End If

        ' Writes the clamped count back to the field, so a later Write stores the corrected value.
        ColumnNum = Max(1, ColumnNum)

        Sec.CountZ = ColumnNum
        ' Sizes Zi to one slot per column before any positions are assigned; for counts above 10,
        ' no case matches, and every slot keeps the default of 0.
        ReDim Sec.Zi(Sec.CountZ - 1)
        ' Column positions are lateral offsets centred on 0. Odd counts use whole multiples of
        ' SpaceZ, so 5 columns with SpaceZ=3 give -6, -3, 0, 3 and 6. Even counts use the listed
        ' multiples of SpaceZ/2, so 2 columns with SpaceZ=3 give -1.5 and 1.5.
        Select Case ColumnNum
            Case 7
                Sec.Zi(0) = -3 * SpaceZ
                Sec.Zi(1) = -2 * SpaceZ
                Sec.Zi(2) = 0 - SpaceZ
                Sec.Zi(3) = 0
                Sec.Zi(4) = SpaceZ
                Sec.Zi(5) = 2 * SpaceZ
                Sec.Zi(6) = 3 * SpaceZ

            Case 8
                Sec.Zi(0) = -7 * SpaceZ / 2
                Sec.Zi(1) = -5 * SpaceZ / 2
                Sec.Zi(2) = -3 * SpaceZ / 2
                Sec.Zi(3) = -SpaceZ / 2
                Sec.Zi(4) = SpaceZ / 2
                Sec.Zi(5) = 3 * SpaceZ / 2
                Sec.Zi(6) = 5 * SpaceZ / 2
                Sec.Zi(7) = 7 * SpaceZ / 2
            Case 9
                Sec.Zi(0) = -4 * SpaceZ
                Sec.Zi(1) = -3 * SpaceZ
                Sec.Zi(2) = -2 * SpaceZ
                Sec.Zi(3) = -1 * SpaceZ
                Sec.Zi(4) = 0
                Sec.Zi(5) = 1 * SpaceZ
                Sec.Zi(6) = 2 * SpaceZ
                Sec.Zi(7) = 3 * SpaceZ
                Sec.Zi(8) = 4 * SpaceZ
            Case 10
                Sec.Zi(0) = -9 * SpaceZ / 2
                Sec.Zi(1) = -7 * SpaceZ / 2
                Sec.Zi(2) = -5 * SpaceZ / 2
                Sec.Zi(3) = -3 * SpaceZ / 2
                Sec.Zi(4) = -1 * SpaceZ / 2
                Sec.Zi(5) = 1 * SpaceZ / 2
                Sec.Zi(6) = 3 * SpaceZ / 2
                Sec.Zi(7) = 5 * SpaceZ / 2
                Sec.Zi(8) = 7 * SpaceZ / 2
                Sec.Zi(9) = 9 * SpaceZ / 2
            Case 1
                Sec.Zi(0) = 0
            Case 2
                Sec.Zi(0) = -SpaceZ / 2
                Sec.Zi(1) = SpaceZ / 2
            Case 3
                Sec.Zi(0) = -SpaceZ
                Sec.Zi(1) = 0
                Sec.Zi(2) = SpaceZ
            Case 4
                Sec.Zi(0) = -3 * SpaceZ / 2
                Sec.Zi(1) = -SpaceZ / 2
                Sec.Zi(2) = SpaceZ / 2
                Sec.Zi(3) = 3 * SpaceZ / 2
            Case 5
                Sec.Zi(0) = -2 * SpaceZ
                Sec.Zi(1) = -SpaceZ
                Sec.Zi(2) = 0
                Sec.Zi(3) = SpaceZ
                Sec.Zi(4) = 2 * SpaceZ
            Case 6
                Sec.Zi(0) = -5 * SpaceZ / 2
                Sec.Zi(1) = -3 * SpaceZ / 2
                Sec.Zi(2) = -1 * SpaceZ / 2
                Sec.Zi(3) = 1 * SpaceZ / 2
                Sec.Zi(4) = 3 * SpaceZ / 2
                Sec.Zi(5) = 5 * SpaceZ / 2
        End Select

        ' The result holds the column count, the positions and, when chamfering is on, the two
        ' chamfer entries; AlignAxis is set to 1 only in that case.
        Return Sec
    End Function

End Class
