Imports System.IO

''' <summary>
''' Holds one pier column's dimensions and stores them in a binary file. The geometry methods read
''' these fields directly, so they stay at zero unless Input or the caller fills them.
''' </summary>
Public Class ModelColumn
    ''' <summary>
    ''' Guard of the column file and geometry: on while data IO is on (DataIOModeIO).
    ''' </summary>
    Private Shared ReadOnly Property SystemData As Boolean
        Get
            Return DataIOModeIO
        End Get
    End Property
    Public UserID As String
    Public FileID As String
    Public Type As PierType  '墩类型
    ''' <summary>
    ''' B1 is the width used by the front outline. For PierType.圆柱墩 it is also used by the section.
    ''' </summary>
    Public B1 As Double
    Public B2 As Double
    Public B3 As Double
    ''' <summary>
    ''' Height of the column. Every outline and section runs from Y = 0 at the top down to Y = -H.
    ''' </summary>
    Public H As Double
    Public H1 As Double
    Public H2 As Double
    Public R1 As Double
    Public R2 As Double
    ''' <summary>
    ''' Width used by the side outline. GetLaterialOutLine overwrites it with B1 for PierType.圆柱墩.
    ''' </summary>
    Public B1A As Double
    Public B2A As Double
    Public B3A As Double
    Public H1A As Double
    Public H2A As Double
    Public R1A As Double
    Public R2A As Double
    Public CharmferID As Short
    ''' <summary>
    ''' Count of columns placed across the pier. GetPierSec raises values below 1 to 1 and writes
    ''' that back here.
    ''' </summary>
    Public ColumnNum As Integer
    Public SpaceZ As Double      '列间距
    Public DX1 As Double '圆柱DX1＝0
    Public DY1 As Double
    Public DX2 As Double
    Public DY2 As Double
    ''' <summary>
    ''' Passed to BeamMain.GetModelPath to choose the model folder that FileName points into. It is
    ''' set only by the constructor.
    ''' </summary>
    Private _IsRailway As Boolean

    Public Sub New(ByVal UserID As String, ByVal FileID As String, ByVal RailWay As Boolean)
        Me.UserID = UserID
        _IsRailway = RailWay
        Me.FileID = FileID
    End Sub

    ''' <summary>
    ''' Builds the full path from the folder given by BeamMain.GetModelPath, then FileID, then a
    ''' .BLM extension; for example, FileID "P3" gives ...\P3.BLM. Input and Write both follow this
    ''' property, including any override of it.
    ''' </summary>
    Public Overridable ReadOnly Property FileName() As String
        Get
            FileName = BeamMain.GetModelPath(UserID, _IsRailway) & "\" & FileID & ".BLM"
        End Get
    End Property

    ''' <summary>
    ''' Reads every field back in exactly the order Write stores them. Each FileGetObject reads the
    ''' next value by the field's own type, so the two lists must change together or every later
    ''' value shifts.
    ''' </summary>
    Public Sub Input()
        If Not SystemData Then Exit Sub
        ' From here on, any runtime error skips to the next statement. A short or damaged file
        ' therefore leaves the remaining fields at their earlier values instead of raising.
        On Error Resume Next
        ' An empty FileID or a missing file leaves every field untouched.
        If FileID = "" Or File.Exists(FileName) = False Then Exit Sub

        ' Uses fixed file number 17, and Seek to position 1 starts reading at the first byte of
        ' the file.
        FileOpen(17, FileName, OpenMode.Binary)
        Seek(17, 1)
        FileGetObject(17, Me.Type)
        FileGetObject(17, Me.B1)
        FileGetObject(17, Me.B2)
        FileGetObject(17, Me.B3)
        FileGetObject(17, Me.H)
        FileGetObject(17, Me.H1)
        FileGetObject(17, Me.H2)
        FileGetObject(17, Me.R1)
        FileGetObject(17, Me.R2)
        FileGetObject(17, Me.B1A)
        FileGetObject(17, Me.B2A)
        FileGetObject(17, Me.B3A)
        FileGetObject(17, Me.H1A)
        FileGetObject(17, Me.H2A)
        FileGetObject(17, Me.R1A)
        FileGetObject(17, Me.R2A)
        FileGetObject(17, Me.CharmferID)
        FileGetObject(17, Me.DX1)
        FileGetObject(17, Me.DY1)
        FileGetObject(17, Me.DX2)
        FileGetObject(17, Me.DY2)
        ' ColumnNum and SpaceZ come last in the record, after the chamfer offsets DX1 to DY2.
        FileGetObject(17, Me.ColumnNum)
        FileGetObject(17, Me.SpaceZ)
        FileClose(17)
    End Sub

    ''' <summary>
    ''' Stores the fields under fixed file number 6, in the same order Input reads them. Unlike
    ''' Input, errors here are not suppressed.
    ''' </summary>
    Public Sub Write()
        If Not SystemData Then Exit Sub
        FileOpen(6, FileName, OpenMode.Binary)
        FilePutObject(6, Me.Type)
        FilePutObject(6, Me.B1)
        FilePutObject(6, Me.B2)
        FilePutObject(6, Me.B3)
        FilePutObject(6, Me.H)
        FilePutObject(6, Me.H1)
        FilePutObject(6, Me.H2)
        FilePutObject(6, Me.R1)
        FilePutObject(6, Me.R2)
        FilePutObject(6, Me.B1A)
        FilePutObject(6, Me.B2A)
        FilePutObject(6, Me.B3A)
        FilePutObject(6, Me.H1A)
        FilePutObject(6, Me.H2A)
        FilePutObject(6, Me.R1A)
        FilePutObject(6, Me.R2A)
        FilePutObject(6, Me.CharmferID)
        FilePutObject(6, Me.DX1)
        FilePutObject(6, Me.DY1)
        FilePutObject(6, Me.DX2)
        FilePutObject(6, Me.DY2)
        FilePutObject(6, Me.ColumnNum)
        FilePutObject(6, Me.SpaceZ)
        FileClose(6)
    End Sub

    ''' <summary>
    ''' Front outline covers only the left edge of the column, from (-B1/2, 0) down to (-B1/2, -H),
    ''' with zero-radius corners. For example, B1 = 1.2 and H = 8 give the points (-0.6, 0) and
    ''' (-0.6, -8).
    ''' </summary>
    Public Function GetFrontOutLine() As Shape.Curve
        GetFrontOutLine = GetFrontOutLine1()
    End Function
    Private Function GetFrontOutLine1() As Shape.Curve
        ' Returns Nothing when SystemData is off.
        If Not SystemData Then Exit Function
        GetFrontOutLine1 = New Shape.Curve
        Dim CornerPt1 As New Shape.CornerPt
        CornerPt1.Pt(0) = -B1 / 2
        CornerPt1.Pt(1) = 0
        CornerPt1.Radius = 0
        GetFrontOutLine1.Corner.Add(CornerPt1)

        Dim CornerPt2 As New Shape.CornerPt
        CornerPt2.Pt(0) = -B1 / 2
        CornerPt2.Pt(1) = -H
        CornerPt2.Radius = 0
        GetFrontOutLine1.Corner.Add(CornerPt2)


        GetFrontOutLine1 = GetFrontOutLine1.ClearPt
    End Function

    ''' <summary>
    ''' Built like the front outline but from width B1A. For PierType.圆柱墩, B1A is first set to B1 so
    ''' both views share one width. This change stays in the field and is saved by a later Write.
    ''' </summary>
    Public Function GetLaterialOutLine() As Shape.Curve
        If Type = PierType.圆柱墩 Then
            B1A = B1
        End If
        GetLaterialOutLine = GetLaterialOutLine1()
    End Function
    Private Function GetLaterialOutLine1() As Shape.Curve
        If Not SystemData Then Exit Function
        GetLaterialOutLine1 = New Shape.Curve
        Dim CornerPt1 As New Shape.CornerPt
        CornerPt1.Pt(0) = -B1A / 2
        CornerPt1.Pt(1) = 0
        CornerPt1.Radius = 0
        GetLaterialOutLine1.Corner.Add(CornerPt1)

        Dim CornerPt2 As New Shape.CornerPt
        CornerPt2.Pt(0) = -B1A / 2
        CornerPt2.Pt(1) = -H
        CornerPt2.Radius = 0
        GetLaterialOutLine1.Corner.Add(CornerPt2)


        GetLaterialOutLine1 = GetLaterialOutLine1.ClearPt
    End Function
    ''' <summary>
    ''' Builds the section as a top and bottom corner row in SecY plus the lateral position Zi of
    ''' every column. It returns Nothing when SystemData is off.
    ''' </summary>
    Public Function GetPierSec() As PierPlane
        If Not SystemData Then Exit Function
        GetPierSec = New PierPlane(Nothing)
        ' PierType.圆柱墩 uses DZn = B1/2 and DXn = 0 at both Yn = 0 and Yn = -H, so the section does
        ' not change over the height.
        If Type = PierType.圆柱墩 Then
            GetPierSec.SecY = New List(Of SecCorner)
            GetPierSec.AlignAxis = 1
            Dim SecCorner1 As New SecCorner
            SecCorner1.Yn = 0
            SecCorner1.DXn = 0
            SecCorner1.DZn = B1 / 2
            SecCorner1.SlopeN = 0
            GetPierSec.SecY.Add(SecCorner1)

            Dim SecCorner2 As New SecCorner
            SecCorner2.Yn = -H
            SecCorner2.DXn = 0
            SecCorner2.DZn = B1 / 2
            SecCorner2.SlopeN = 0
            GetPierSec.SecY.Add(SecCorner2)

        ElseIf CharmferID > 0 Then
            GetPierSec.SecY = New List(Of SecCorner)
            GetPierSec.AlignAxis = 1

            Dim SecCorner1 As New SecCorner
            SecCorner1.Yn = 0
            SecCorner1.DXn = DX1
            SecCorner1.DZn = DY1
            SecCorner1.SlopeN = 0
            GetPierSec.SecY.Add(SecCorner1)

            Dim SecCorner2 As New SecCorner
            SecCorner2.Yn = -H
            SecCorner2.DXn = DX2
            SecCorner2.DZn = DY2
            SecCorner2.SlopeN = 0
            GetPierSec.SecY.Add(SecCorner2)
        End If


        ' Zero or negative counts become one column, and the clamped value is also written back to
        ' ColumnNum.
        ColumnNum = Math.Max(1, ColumnNum)
        GetPierSec.CountZ = ColumnNum
        ' Zi has one slot per column. ReDim fills it with zeros, so any count not matched by a
        ' case below leaves every column at Z = 0.
        ReDim GetPierSec.Zi(GetPierSec.CountZ - 1)

        ' Columns sit symmetrically about Z = 0. Odd counts put one column on the centre line and
        ' step SpaceZ outwards; for example, 3 columns with SpaceZ = 2.5 give -2.5, 0 and 2.5. Two
        ' columns sit half the spacing either side; for example, SpaceZ = 3 gives -1.5 and 1.5.
        Select Case ColumnNum
            Case 1   '单排
                GetPierSec.Zi(0) = 0   '墩身第一排桩柱
            Case 2
                GetPierSec.Zi(0) = -SpaceZ / 2
                GetPierSec.Zi(1) = +SpaceZ / 2
            Case 3
                GetPierSec.Zi(0) = -SpaceZ
                GetPierSec.Zi(1) = 0
                GetPierSec.Zi(2) = +SpaceZ
            Case 4
                GetPierSec.Zi(0) = -1.5 * SpaceZ
                GetPierSec.Zi(1) = -SpaceZ / 2
                GetPierSec.Zi(2) = +SpaceZ / 2
                GetPierSec.Zi(3) = 1.5 * SpaceZ
            Case 5
                GetPierSec.Zi(0) = -2 * SpaceZ
                GetPierSec.Zi(1) = -SpaceZ
                GetPierSec.Zi(2) = 0
                GetPierSec.Zi(3) = SpaceZ
                GetPierSec.Zi(4) = 2 * SpaceZ
            Case 6
                GetPierSec.Zi(0) = -2.5 * SpaceZ
                GetPierSec.Zi(1) = -1.5 * SpaceZ
                GetPierSec.Zi(2) = -SpaceZ / 2
                GetPierSec.Zi(3) = SpaceZ / 2
                GetPierSec.Zi(4) = 1.5 * SpaceZ
                GetPierSec.Zi(5) = 2.5 * SpaceZ
            Case 7
                GetPierSec.Zi(0) = -3 * SpaceZ
                GetPierSec.Zi(1) = -2 * SpaceZ
                GetPierSec.Zi(2) = -SpaceZ
                GetPierSec.Zi(3) = 0
                GetPierSec.Zi(4) = SpaceZ
                GetPierSec.Zi(5) = 2 * SpaceZ
                GetPierSec.Zi(6) = 3 * SpaceZ
            Case 8
                GetPierSec.Zi(0) = -3.5 * SpaceZ
                GetPierSec.Zi(1) = -2.5 * SpaceZ
                GetPierSec.Zi(2) = -1.5 * SpaceZ
                GetPierSec.Zi(3) = -SpaceZ / 2
                GetPierSec.Zi(4) = SpaceZ / 2
                GetPierSec.Zi(5) = 1.5 * SpaceZ
                GetPierSec.Zi(6) = 2.5 * SpaceZ
                GetPierSec.Zi(7) = 3.5 * SpaceZ
            Case 9
                GetPierSec.Zi(0) = -4 * SpaceZ
                GetPierSec.Zi(1) = -3 * SpaceZ
                GetPierSec.Zi(2) = -2 * SpaceZ
                GetPierSec.Zi(3) = -SpaceZ
                GetPierSec.Zi(4) = 0
                GetPierSec.Zi(5) = SpaceZ
                GetPierSec.Zi(6) = 2 * SpaceZ
                GetPierSec.Zi(7) = 3 * SpaceZ
                GetPierSec.Zi(8) = 4 * SpaceZ
            Case 10
                GetPierSec.Zi(0) = -4.5 * SpaceZ
                GetPierSec.Zi(1) = -3.5 * SpaceZ
                GetPierSec.Zi(2) = -2.5 * SpaceZ
                GetPierSec.Zi(3) = -1.5 * SpaceZ
                GetPierSec.Zi(4) = -SpaceZ / 2
                GetPierSec.Zi(5) = SpaceZ / 2
                GetPierSec.Zi(6) = 1.5 * SpaceZ
                GetPierSec.Zi(7) = 2.5 * SpaceZ
                GetPierSec.Zi(8) = 3.5 * SpaceZ
                GetPierSec.Zi(9) = 4.5 * SpaceZ
        End Select

    End Function

End Class
