Imports System.IO
Imports Shape
Imports SystemData
Imports Maths
Imports Entity
''' <summary>
''' Field values persist in binary files and are read back in a fixed order. InputSize and WriteSize
''' must list the same fields in the same sequence, and so must InputBar and WriteBar. The derived
''' properties read the fields as they stand, so they reflect a file only after InputSize has run.
''' </summary>
Public Class DataBase
    Public BaseConcrete As ConcreteID
    Public LayerConcrete As LayerConcreteID
    Public Ex As Double
    Public Ez As Double
    ''' <summary>
    ''' A grid of strings. InputBar and WriteBar move rows 0 to 10 and columns 0 to 5, row by row.
    ''' </summary>
    Public Bar(,) As String
    Public LayerToSide As String
    Public LayerHeight As Double
    Public ShapeID As BaseShapeID
    '    1=矩形
    '    2=一字型
    '    3=L型
    '    4=目形
    '    5=工形
    '    6=工字型
    '    7=T型
    '    8=圆
    Public BaseType As Int16 '0 为一字, 1为工字, 2为目形
    Public I_ShapeY As Boolean
    Public LengthX1 As Double
    Public WidthY1 As Double
    Public HeightZ1 As Double
    Public LengthX2 As Double
    Public WidthY2 As Double
    Public HeightZ2 As Double
    Public LengthX3 As Double
    Public WidthY3 As Double
    Public HeightZ3 As Double
    Public LengthX4 As Double
    Public WidthY4 As Double
    Public HeightZ4 As Double
    Public I_Width As Double
    Public I_Height As Double
    Public I_inWidth As Double
    Public I_inHeight As Double
    Public I_DX As Double
    Public I_DY As Double
    Public I_Thickness As Double
#Region "pile"
    Public PileDiameter As Double
    Public PileIn As Double
    Public RoteteAngle As Double
    Public PileNum As Integer
    Public PileRowNum As Integer
    Public PileColumnNum As Integer
    Public PileRowX() As Double
    Public PileColumnY() As Double
    Public PileRowXNum() As Double
    Public PileColumnYNum() As Double
    ''' <summary>
    ''' Four values per pile, indexed (value, pile). Values 0 and 1 are copied into PileRowX and
    ''' PileColumnY by InputSize, and MaxPileX and MinPileX scan value 0.
    ''' </summary>
    Public PileCenter(,) As Double
    Public AutoSiteNum As Integer
    Public MinPierH() As Double
    Public MaxPierH() As Double
    Public SharePierDir() As String
    Public SharePierIndex() As String
#End Region
#Region "out lines"
    Public BaseFrontOutLine() As Pline
    Public PileFrontOutLine() As Pline
    Public BasePlaneOutLine() As Pline
    Public PilePlaneOutLine() As Pline
    Public BaseLateralOutLine() As Pline
    Public PileLateralOutLine() As Pline
    Public RightHalfBasePlaneOutLine() As Pline
    Public RightHalfPilePlaneOutLine() As Pline
#End Region
    Public PileData As DataPile
    Public PierMain As PierMain
    Public Sub New(ByVal PierMain As PierMain)
        Me.PierMain = PierMain
        ' Gives Bar 11 rows and 7 columns; InputBar later re-dimensions it to 6 columns.
        ReDim Bar(10, 6)
    End Sub
    Public Overridable ReadOnly Property SizeFileID() As String
        Get
            ' The file name is appended straight to GetDataPath with no separator inserted, so
            ' that path must already end with one.
            Return PierMain.GetDataPath + "Size.bin"
        End Get
    End Property
    Public Overridable ReadOnly Property BarFileID() As String
        Get
            Return PierMain.GetDataPath + "Bar.bin"
        End Get
    End Property
#Region "layer"
    Public Enum UnderLayerID
        C10素混凝土
        C15素混凝土
        C20素混凝土
    End Enum
    Public ReadOnly Property LayerNum() As Integer
        Get
            ' Checks from layer 4 downward and returns the first valid layer, so a valid layer 4
            ' counts as 4 even if layers 2 and 3 are empty. Example: X3 = 2, Y3 = 2, Z3 = 0.4
            ' fails the 0.5 height test, so a valid layer 2 gives 2. Layer 1 is always counted.
            If LengthX4 > 0.1 And WidthY4 > 0.1 And HeightZ4 > 0.5 Then
                Return 4
            End If
            If LengthX3 > 0.1 And WidthY3 > 0.1 And HeightZ3 > 0.5 Then
                Return 3
            End If
            If LengthX2 > 0.1 And WidthY2 > 0.1 And HeightZ2 > 0.5 Then
                Return 2
            End If
            Return 1
        End Get
    End Property
    Public ReadOnly Property LayerYi() As Double()
        Get
            ' Each entry is the bottom level of a layer, measured downward from the top at 0.
            ' Example: Z1 = 1.5 and Z2 = 1.0 give {-1.5, -2.5}.
            Dim Value(LayerNum - 1) As Double
            Value(0) = -HeightZ1
            If LayerNum > 1 Then
                Value(1) = -HeightZ1 - HeightZ2
            End If
            If LayerNum > 2 Then
                Value(2) = -HeightZ1 - HeightZ2 - HeightZ3
            End If
            If LayerNum > 3 Then
                Value(3) = -HeightZ1 - HeightZ2 - HeightZ3 - HeightZ4
            End If
            Return Value
        End Get
    End Property
#End Region
    Public Sub InputSize()
        If Not File.Exists(SizeFileID) Then Exit Sub
        Dim xfile As String
        Dim i As Integer
        xfile = SizeFileID
        ' Errors are skipped rather than raised, so a short file leaves every field after the
        ' break at its previous value.
        On Error Resume Next
        FileOpen(1, xfile, OpenMode.Binary)
        ' Reads start at byte 1 in the same order WriteSize uses.
        Seek(1, 1)
        FileGetObject(1, LayerConcrete)
        FileGetObject(1, LayerToSide)
        FileGetObject(1, LayerHeight)
        FileGetObject(1, LengthX1)
        FileGetObject(1, WidthY1)
        FileGetObject(1, HeightZ1)
        FileGetObject(1, LengthX2)
        FileGetObject(1, WidthY2)
        FileGetObject(1, HeightZ2)
        FileGetObject(1, LengthX3)
        FileGetObject(1, WidthY3)
        FileGetObject(1, HeightZ3)
        FileGetObject(1, LengthX4)
        FileGetObject(1, WidthY4)
        FileGetObject(1, HeightZ4)

        FileGetObject(1, PileDiameter)
        FileGetObject(1, PileIn)
        FileGetObject(1, PileNum)
        ' The pile arrays are resized to PileNum when it is positive. With zero piles they are
        ' emptied and the row and column counts are 0.
        If PileNum > 0 Then
            ReDim PileCenter(3, PileNum - 1)
            ReDim PileRowX(PileNum - 1)
            ReDim PileColumnY(PileNum - 1)
            ReDim PileRowXNum(PileNum - 1)
            ReDim PileColumnYNum(PileNum - 1)
            ' Each pile contributes four values in sequence, matching the four writes in
            ' WriteSize.
            For i = 0 To PileNum - 1
                FileGetObject(1, PileCenter(0, i))
                FileGetObject(1, PileCenter(1, i))
                FileGetObject(1, PileCenter(2, i))
                FileGetObject(1, PileCenter(3, i))
                PileRowX(i) = PileCenter(0, i)
                PileColumnY(i) = PileCenter(1, i)
            Next
        Else
            ReDim PileCenter(3, -1)
            ReDim PileRowX(-1)
            ReDim PileColumnY(-1)
            ReDim PileRowXNum(-1)
            ReDim PileColumnYNum(-1)
            PileRowNum = 0 : PileColumnNum = 0
        End If
        FileGetObject(1, ShapeID)
        FileGetObject(1, BaseType)
        FileGetObject(1, I_ShapeY)
        FileGetObject(1, I_Width)
        FileGetObject(1, I_Height)
        FileGetObject(1, I_inWidth)
        FileGetObject(1, I_inHeight)
        FileGetObject(1, I_DX)
        FileGetObject(1, I_DY)
        FileGetObject(1, I_Thickness)
        FileGetObject(1, BaseConcrete)
        FileGetObject(1, Ex)
        FileGetObject(1, Ez)
        FileGetObject(1, RoteteAngle)
        FileClose(1)
        ' A layer with no length or width gets zero height, so BaseHeight, which sums heights
        ' directly, ignores it.
        If LengthX2 = 0 Or WidthY2 = 0 Then
            HeightZ2 = 0
        End If
        If LengthX3 = 0 Or WidthY3 = 0 Then
            HeightZ3 = 0
        End If
        If LengthX4 = 0 Or WidthY4 = 0 Then
            HeightZ4 = 0
        End If
        ' A positive I_Thickness makes the cap a single layer of that thickness, whatever the
        ' other heights were.
        If I_Thickness > 0.001 Then
            HeightZ1 = I_Thickness
            HeightZ2 = 0
            HeightZ3 = 0
            HeightZ4 = 0
        End If
        ' Runs the X and Y positions through RejectSame with tolerance 0.01 and then MintoMax. The
        ' resulting array lengths become PileRowNum and PileColumnNum.
        PileRowX = Maths.Array.RejectSame(PileRowX, 0.01)
        PileColumnY = Maths.Array.RejectSame(PileColumnY, 0.01)
        Maths.Array.MintoMax(PileRowX)
        Maths.Array.MintoMax(PileColumnY)
        PileRowNum = UBound(PileRowX) + 1
        PileColumnNum = UBound(PileColumnY) + 1
        ' Diameter and HeadIn from the DataPile input replace the values just read from the size
        ' file.
        PileData = New DataPile(PierMain)
        PileData.Input()
        PileDiameter = PileData.Diameter
        PileIn = PileData.HeadIn
        Return
    End Sub
    Public Sub InputBar()
        If Not File.Exists(BarFileID) Then Exit Sub
        Dim xfile As String
        Dim i As Integer, j As Integer
        xfile = BarFileID
        On Error Resume Next
        FileOpen(2, xfile, OpenMode.Binary)
        Seek(2, 1)
        ' Drops the seventh column that the constructor gave Bar, so its shape matches the 11 by 6
        ' block stored in the file.
        ReDim Bar(10, 5)
        For i = 0 To 10
            For j = 0 To 5
                FileGetObject(2, Bar(i, j))
            Next
        Next
        FileClose(2)
        Return
    End Sub
    Public Sub WriteSize()
        Dim xfile As String
        Dim i As Integer
        xfile = SizeFileID
        On Error GoTo WriteFailed
        ' Writes begin at the start of the file in exactly the order InputSize reads. A field
        ' added here must be added to InputSize at the same position.
        FileOpen(11, xfile, OpenMode.Binary)
        FilePutObject(11, LayerConcrete)
        FilePutObject(11, LayerToSide)
        FilePutObject(11, LayerHeight)
        FilePutObject(11, LengthX1)
        FilePutObject(11, WidthY1)
        FilePutObject(11, HeightZ1)
        FilePutObject(11, LengthX2)
        FilePutObject(11, WidthY2)
        FilePutObject(11, HeightZ2)
        FilePutObject(11, LengthX3)
        FilePutObject(11, WidthY3)
        FilePutObject(11, HeightZ3)
        FilePutObject(11, LengthX4)
        FilePutObject(11, WidthY4)
        FilePutObject(11, HeightZ4)

        FilePutObject(11, PileDiameter)
        FilePutObject(11, PileIn)
        ' The count is written ahead of the pile block so the reader knows how many four-value
        ' groups follow.
        FilePutObject(11, PileNum)
        If PileNum > 0 Then
            For i = 0 To PileNum - 1
                FilePutObject(11, PileCenter(0, i))
                FilePutObject(11, PileCenter(1, i))
                FilePutObject(11, PileCenter(2, i))
                FilePutObject(11, PileCenter(3, i))
            Next
        End If
        FilePutObject(11, ShapeID)
        FilePutObject(11, BaseType)
        FilePutObject(11, I_ShapeY)
        FilePutObject(11, I_Width)
        FilePutObject(11, I_Height)
        FilePutObject(11, I_inWidth)
        FilePutObject(11, I_inHeight)
        FilePutObject(11, I_DX)
        FilePutObject(11, I_DY)
        FilePutObject(11, I_Thickness)
        FilePutObject(11, BaseConcrete)
        FilePutObject(11, Ex)
        FilePutObject(11, Ez)
        FilePutObject(11, RoteteAngle)
        FileClose(11)
        Exit Sub
WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        FileClose(11)
        Throw WriteError
    End Sub
    Public Sub WriteBar()
        Dim xfile As String
        Dim i As Integer, j As Integer
        xfile = BarFileID
        On Error GoTo WriteFailed
        FileOpen(12, xfile, OpenMode.Binary)
        ' Writes 66 strings row by row, the order InputBar expects.
        For i = 0 To 10
            For j = 0 To 5
                FilePutObject(12, Bar(i, j))
            Next
        Next
        FileClose(12)
        Exit Sub
WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        FileClose(12)
        Throw WriteError
    End Sub
    Public Sub GetPlaneRightHalfOutLine()
        ' BasePlaneOutLine must already be filled; UBound of an unset array throws.
        ReDim RightHalfBasePlaneOutLine(UBound(BasePlaneOutLine))
        Dim i As Integer, j As Integer
        If Not PilePlaneOutLine Is Nothing Then
            ReDim RightHalfPilePlaneOutLine(UBound(PilePlaneOutLine))
        Else
            RightHalfPilePlaneOutLine = Nothing
        End If
        Dim c As Pline, Cutline As New Line
        ' The cut line lies on the X axis from -1000 to 1000, so outlines are trimmed against y =
        ' 0.
        Cutline.Pt1(0) = -1000 : Cutline.Pt1(1) = 0
        Cutline.Pt2(0) = 1000 : Cutline.Pt2(1) = 0
        j = 0
        ' Outlines for which TrimLeft returns Nothing are skipped. Kept ones are packed from index
        ' 0, and the array is shrunk to the count kept.
        For i = 0 To UBound(BasePlaneOutLine)
            c = GetTrim.TrimLeft(BasePlaneOutLine(i), Cutline, False)
            If c Is Nothing Then Continue For
            RightHalfBasePlaneOutLine(j) = c.Copy(False)
            j = j + 1
        Next
        ' If nothing survives, j - 1 is -1, which yields an empty array rather than Nothing.
        ReDim Preserve RightHalfBasePlaneOutLine(j - 1)
        If Not PilePlaneOutLine Is Nothing Then
            j = 0
            For i = 0 To UBound(PilePlaneOutLine)
                c = GetTrim.TrimLeft(PilePlaneOutLine(i), Cutline, False)
                If c Is Nothing Then Continue For
                RightHalfPilePlaneOutLine(j) = c.Copy(False)
                j = j + 1
            Next
            ReDim Preserve RightHalfPilePlaneOutLine(j - 1)
        End If
    End Sub
    ''' <summary>
    ''' 底面X向长度
    ''' </summary>
    Public ReadOnly Property BottomLengthX As Double
        Get
            Dim Value As Double
            Value = LengthX1
            ' 工形 and 王形 take I_Width, and I_ShapeY takes I_Height. Otherwise the highest layer
            ' with a positive length wins, falling back to layer 1. Example: X1 = 8, X2 = 10, X3 =
            ' 0, X4 = 0 gives 10. This test uses > 0, not the LayerNum thresholds, so a layer with
            ' length but zero height still counts.
            If ShapeID = BaseShapeID.工形 Or ShapeID = BaseShapeID.王形 Then
                Value = I_Width
            ElseIf I_ShapeY Then
                Value = I_Height
            Else
                If LengthX2 > 0 Then
                    Value = LengthX2
                End If
                If LengthX3 > 0 Then
                    Value = LengthX3
                End If
                If LengthX4 > 0 Then
                    Value = LengthX4
                End If
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' 承台高度
    ''' </summary>
    Public ReadOnly Property BaseHeight As Double
        Get
            ' Relies on InputSize having zeroed the heights of empty layers, or of every layer but
            ' the first for an I_Thickness section.
            Return HeightZ1 + HeightZ2 + HeightZ3 + HeightZ4
        End Get
    End Property

    Public ReadOnly Property BottomWidthY As Double
        Get
            Dim Value As Double
            Value = WidthY1
            If ShapeID = BaseShapeID.工形 Or ShapeID = BaseShapeID.王形 Then
                Value = I_Height
            ElseIf I_ShapeY Then
                Value = I_Width
            Else
                If WidthY2 > 0 Then
                    Value = WidthY2
                End If
                If WidthY3 > 0 Then
                    Value = WidthY3
                End If
                If WidthY4 > 0 Then
                    Value = WidthY4
                End If
            End If
            Return Value
        End Get
    End Property
    Public Overridable ReadOnly Property MaxPileX() As Double
        Get
            ' Starting at 0 means the result is never negative. With zero piles, or all piles at
            ' negative X, it returns 0. PileCenter must hold at least PileNum columns.
            Dim Value As Double = 0
            Dim i As Integer
            For i = 0 To PileNum - 1
                If Value < PileCenter(0, i) Then Value = PileCenter(0, i)
            Next
            Return Value
        End Get
    End Property
    Public Overridable ReadOnly Property MinPileX() As Double
        Get
            ' Starting at 0 means the result is never positive, and zero piles give 0.
            Dim Value As Double = 0
            Dim i As Integer
            For i = 0 To PileNum - 1
                If Value > PileCenter(0, i) Then Value = PileCenter(0, i)
            Next
            Return Value
        End Get
    End Property
    Public Function GetValume() As Double
        ' The function name serves as the accumulator, starting at 0, so the result is the sum of
        ' the four layer boxes. Example: 8 × 6 × 1.5 + 6 × 4 × 1.0 = 72 + 24 = 96. Empty layers
        ' add 0.
        GetValume += LengthX1 * WidthY1 * HeightZ1
        GetValume += LengthX2 * WidthY2 * HeightZ2
        GetValume += LengthX3 * WidthY3 * HeightZ3
        GetValume += LengthX4 * WidthY4 * HeightZ4
    End Function
    Public Shared Function GetRetanglePLine(ByVal X() As Double, ByVal Y() As Double) As Pline
        Dim c As New Pline, P0 As Entity.Point
        P0 = New Entity.Point
        ' Uses indexes 1 to 4 of X and Y and ignores index 0, so both arrays need at least five
        ' elements.
        P0.Pt(0) = X(1) : P0.Pt(1) = Y(1)
        c.Pts.Add(P0)
        P0 = New Entity.Point
        P0.Pt(0) = X(2) : P0.Pt(1) = Y(2)
        c.Pts.Add(P0)
        P0 = New Entity.Point
        P0.Pt(0) = X(3) : P0.Pt(1) = Y(3)
        c.Pts.Add(P0)
        P0 = New Entity.Point
        P0.Pt(0) = X(4) : P0.Pt(1) = Y(4)
        c.Pts.Add(P0)
        ' Appending the first point again closes the rectangle as a five-point outline.
        c.Pts.Add(c.Pts(0))
        Return c
    End Function
End Class
