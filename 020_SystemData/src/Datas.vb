''' <summary>
''' Holds one user's drawing settings. GetData fills the four setting objects and the title-block
''' font styles, and the scale, spacing and dimension-text members below derive their values from
''' those settings and from Unit.
''' </summary>
Public Class Datas

    Private mTextScale#
    Private mUnit As DrawingUnit
    Private mDrawingType As DrawingTypeID
    Private mDrawingRange As DrawingRangeID
    Private mDimStyle$
    Private mDxfFile$

    Public SetDWG As SetDWG
    Public SetBar As SetBar
    Public SetTable As SetBarTable
    Public SetDivide As SetDivide
    ''' <summary>
    ''' ReDim BasePt(2) in the constructor gives this array three elements, indices 0 to 2.
    ''' </summary>
    Public BasePt() As Double
    Public BlockFileID As String
    Public BlockFontStyle() As TextFontStyle
    Private mPlaneScale#
    Private mLongScale#
    Private mSectionScale#
    Private mLateralScale#
    Private mScaleK#

    Public UserID As String

    Public Sub New(ByVal UserID As String)
        Me.UserID = UserID
        ReDim BasePt(2)
    End Sub


    Public Sub GetData()
        ' SetDWG must be read before SetBar, because SetBar.TextHeight copies SetDWG.DimTextH.
        ' DimSpace also reads SetDWG, so GetData has to run before it.
        SetDWG = New SetDWG(UserID)
        SetDWG.Input()
        SetBar = New SetBar(UserID)
        SetBar.Input()
        SetBar.TextHeight = SetDWG.DimTextH
        Call GetFontStyle()
        SetTable = New SetBarTable(UserID)
        SetTable.Input()
        SetDivide = New SetDivide(UserID)
        SetDivide.Input()
    End Sub

    Public Structure TextFontStyle
        Public Height As Double
        Public Width As Double
        Public TextStyle As String
        Public FontFile As String
        Public BigFontFile As String
    End Structure

    '缩放比例
    Public Property TextScale() As Double
        Get
            ' Any stored value below 1E-04 returns 1, including zero and negative values, so
            ' callers always get a positive multiplier.
            Dim Hi As Double = mTextScale
            If Hi < 1.0E-04 Then Hi = 1
            Return Hi
        End Get
        Set(ByVal VALUE As Double)
            mTextScale = VALUE
        End Set
    End Property

    '图纸单位
    Public Property Unit() As DrawingUnit
        Get
            Return mUnit
        End Get
        Set(ByVal VALUE As DrawingUnit)
            mUnit = VALUE
        End Set
    End Property
    '图纸类型
    Public Property DrawingType() As DrawingTypeID
        Get
            Return mDrawingType
        End Get
        Set(ByVal VALUE As DrawingTypeID)
            mDrawingType = VALUE
        End Set
    End Property
    '图纸范围
    Public Property DrawingRange() As DrawingRangeID
        Get
            Return mDrawingRange
        End Get
        Set(ByVal VALUE As DrawingRangeID)
            mDrawingRange = VALUE
        End Set
    End Property
    '小数位数
    Public ReadOnly Property DecimalNum() As Short
        Get
            Dim DN As Short
            ' Only mm, cm and m are tested here, giving 0, 1 and 3 decimal places. Any other Unit
            ' value returns 0.
            If Unit = DrawingUnit.mm Then DN = 0
            If Unit = DrawingUnit.cm Then DN = 1
            If Unit = DrawingUnit.m Then DN = 3
            Return DN
        End Get
    End Property

    '标注样式
    Public Property DimStyle() As String
        Get
            Dim Hi$ = mDimStyle$
            ' An empty style name falls back to the first entry of Varibles_Ent.
            If Hi = "" Then Hi = Varibles_Ent(0)
            Return Hi
        End Get
        Set(ByVal VALUE$)
            mDimStyle$ = VALUE
        End Set
    End Property
    'Dxf文件
    Public Property DxfFile() As String
        Get
            Return mDxfFile
        End Get
        Set(ByVal VALUE As String)
            mDxfFile = VALUE
        End Set
    End Property

    '平面图比例
    Public Property PlaneScale() As Double
        Get
            Dim Hi As Double = mPlaneScale
            ' An unset scale of 0 reads back as 1:100, so GetScaleFactor never divides by zero
            ' through this property.
            If Hi = 0 Then Hi = 100
            Return Hi
        End Get
        Set(ByVal VALUE As Double)
            mPlaneScale = VALUE
        End Set
    End Property

    '纵断面图比例
    Public Property LongScale() As Double
        Get
            Dim Hi As Double = mLongScale
            If Hi = 0 Then Hi = 100
            Return Hi
        End Get
        Set(ByVal VALUE As Double)
            mLongScale = VALUE
        End Set
    End Property
    '结构横断面比例
    Public Property SectionScale() As Double
        Get
            Dim Hi As Double = mSectionScale
            If Hi = 0 Then Hi = 100
            Return Hi
        End Get
        Set(ByVal VALUE As Double)
            mSectionScale = VALUE
        End Set
    End Property
    '横断面比例
    Public Property LateralScale() As Double
        Get
            Dim Hi As Double = mLateralScale
            ' Unlike the other three scales, an unset lateral scale defaults to 1 rather than 100.
            If Hi = 0 Then Hi = 1
            Return Hi
        End Get
        Set(ByVal VALUE As Double)
            mLateralScale = VALUE
        End Set
    End Property

    '纵断面图比例
    Public ReadOnly Property LongScaleFactor() As Double
        Get
            Dim Hi As Double = GetScaleFactor(LongScale)
            Return Hi
        End Get
    End Property

    '平面图比例
    Public ReadOnly Property PlaneScaleFactor() As Double
        Get
            Dim Hi As Double = GetScaleFactor(PlaneScale)
            Return Hi
        End Get
    End Property

    '结构横断面比例
    Public ReadOnly Property SectionScaleFactor() As Double
        Get
            Dim Hi As Double = GetScaleFactor(SectionScale)
            Return Hi
        End Get
    End Property

    '横断面比例
    Public ReadOnly Property LateralScaleFactor() As Double
        Get
            Dim Hi As Double = GetScaleFactor(LateralScale)
            Return Hi
        End Get
    End Property

    '按给定的单位转化的比例系数
    Public Function GetScaleFactor(ByVal ScaleI As Double) As Double
        ' The factor converts metres to drawing units at scale 1:ScaleI. For example, with mm and
        ' 1:100 it gives 1000/100 = 10, with cm and 1:50 it gives 2, and with m and 1:100 it gives
        ' 0.01. A Unit other than these three returns 0.
        If ScaleI = 0 Then ScaleI = 100
        Dim ScaleKI As Double
        If Unit = DrawingUnit.mm Then ScaleKI = 1000 / ScaleI
        If Unit = DrawingUnit.cm Then ScaleKI = 100 / ScaleI
        If Unit = DrawingUnit.m Then ScaleKI = 1 / ScaleI
        Return ScaleKI
    End Function

    '比例系数
    Public Property ScaleK() As Double
        Get
            Dim Hi As Double = mScaleK
            ' An unset ScaleK of 0 returns 10.
            If Hi = 0 Then Hi = 10
            Return Hi
        End Get
        Set(ByVal VALUE As Double)
            mScaleK = VALUE
        End Set
    End Property

    '尺寸线距离mm
    Public ReadOnly Property DimSpace() As Double
        Get
            Dim Hi As Double
            ' The spacing is 2 plus the dimension text height from SetDWG, so SetDWG must already
            ' be loaded.
            Hi = 2 + SetDWG.DimTextH
            Return Hi
        End Get
    End Property

    ''' <summary>
    ''' Unit suffix of dimension text: the name of the drawing unit (mm, cm or m).
    ''' </summary>
    Public ReadOnly Property StrDimTextUnitS As String
        Get
            Return Unit.ToString()
        End Get
    End Property

    '尺寸转换
    Public Function DimTextReplace(ByVal d As Double) As String
        Dim Idx As String = "0"
        If Not Varibles_Pub(8) Then
            d = Math.Abs(d)
            ' The metre branch below sits outside the Varibles_Pub(8) test, so it applies whatever
            ' that flag holds. FormatNumber's text is returned as it is, without digit grouping.
            ' For example, cm and -0.4567 give 45.67, formatted to 45.7.
            If Unit = DrawingUnit.mm Then Idx = FormatNumber(d * 1000, 0, GroupDigits:=TriState.False)
            If Unit = DrawingUnit.cm Then Idx = FormatNumber(d * 100, 1, GroupDigits:=TriState.False)
        End If
        If Unit = DrawingUnit.m Then Idx = FormatNumber(d, 3, GroupDigits:=TriState.False)
        Return Idx
    End Function

    Public Shared Function DimTextReplace(ByVal d As Double, ByVal Unit As DrawingUnit) As String
        Dim Idx As String = "0"
        ' The sign is dropped before formatting. For example, 0.25 with mm becomes 250, and 0.25
        ' with cm becomes 25.0.
        d = Math.Abs(d)
        If Unit = DrawingUnit.mm Then Idx = FormatNumber(d * 1000, 0, GroupDigits:=TriState.False)
        If Unit = DrawingUnit.cm Then Idx = FormatNumber(d * 100, 1, GroupDigits:=TriState.False)
        If Unit = DrawingUnit.m Then Idx = FormatNumber(d, 3, GroupDigits:=TriState.False)
        Return Idx
    End Function

    '图框文字样式
    Public Sub GetFontStyle()
        Dim FileI$, FileII$
        Dim NumStyle%, I%

        ' When this flag is set, BlockFileID and BlockFontStyle keep whatever they held before.
        If Varibles_Pub(12) Then Exit Sub

        On Error Resume Next
        BlockFileID = ""
        ' The ID read from this first file becomes part of the second file's name, so this read
        ' must happen first. If the file is absent, BlockFileID stays at the value set just above.
        FileI = DataPath(UserID) & Varibles_Pub(17)
        If IO.File.Exists(FileI) Then
            FileOpen(1, FileI, OpenMode.Binary)
            ' Reading starts at byte 1, the start of the file.
            Seek(1, 1)
            FileGetObject(1, BlockFileID)
            FileClose(1)
        End If

        FileII$ = DataPath(UserID) & Varibles_Pub(37) & BlockFileID & Varibles_Pub(44)
        If IO.File.Exists(FileII) Then
            FileOpen(11, FileII, OpenMode.Binary)
            Seek(11, 1)
            FileGetObject(11, NumStyle)
            ' Each style is stored as Height, Width, TextStyle, FontFile and BigFontFile, in that
            ' order. A count of zero or less leaves BlockFontStyle unchanged.
            If NumStyle > 0 Then
                ReDim BlockFontStyle(NumStyle - 1)
                For I = 0 To NumStyle - 1
                    FileGetObject(11, BlockFontStyle(I).Height)
                    FileGetObject(11, BlockFontStyle(I).Width)
                    FileGetObject(11, BlockFontStyle(I).TextStyle)
                    FileGetObject(11, BlockFontStyle(I).FontFile)
                    FileGetObject(11, BlockFontStyle(I).BigFontFile)
                Next I
            End If
            FileClose(11)
        End If
    End Sub

End Class
