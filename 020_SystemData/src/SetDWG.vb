Imports System.Data.OleDb

Imports System.IO
Imports System.IO.File
Imports System.Drawing
Imports System.Environment

''' <summary>
''' Drawing style settings: colour indices held as strings, text and dimension sizes, font files and
''' arrow type. Input loads them from a binary file of strings and then derives colours and arrow
''' data.
''' </summary>
Public Class SetDWG
    Public DimTextH As Double

    ''' <summary>
    ''' Declared as Object, so it takes the string read from the file as is and is multiplied
    ''' late-bound in ScaleDatas.
    ''' </summary>
    Public FaiHeight As Object
    Public WideLineColor, ThinLineColor, DashedLineColor, CenterLineColor As Color
    Public DimColor, TextColor, ThinestColor, HatchColor As Color

    ''' <summary>
    ''' RGB values looked up from the colour indices; only MakeSureDWGConfigValuesValid fills them.
    ''' </summary>
    Public WideLineRGB As RGBData
    Public ThinLineRGB As RGBData
    Public DashedLineRGB As RGBData
    Public CenterLineRGB As RGBData
    Public DimRGB As RGBData
    Public TextRGB As RGBData
    Public ThinestRGB As RGBData
    Public HatchRGB As RGBData

    ''' <summary>
    ''' Colour indices are strings because the file stores every setting as a string. Each one must
    ''' convert with CInt when colours are derived.
    ''' </summary>
    Public WideLineIndex As String
    Public ThinLineIndex As String
    Public DashedLineIndex As String
    Public CenterLineIndex As String
    Public DimIndex As String
    Public TextIndex As String
    Public ThinestLineIndex As String
    Public HatchIndex As String

    Public ArrowType As String
    Public ArrowSize As Double
    Public DimExtend As Double
    Public DimOffset As Double
    Public DimLineOutExtend As Double
    Public DimTextGap As Double
    Public HZHeight As Double
    Public TitleHeight As Double
    Public TextWidth As Double

    Public FontFile As String
    Public BigFontFile As String
    Public FontFileIndex As String
    Public BigFontIndex As String
    Public AngleUnit As AngleUnitEnum

    Public NumberKX As Double
    Public SymbleKX As Double
    Public HzKX As Double

    ''' <summary>
    ''' Derived from ArrowType in MakeSureDWGConfigValuesValid and not stored in the file.
    ''' </summary>
    Public ArrowBlock As String
    Public ArrowHeadType As ArrowHeadTypeID

    Public UserID As String

    Sub New(ByVal UserID As String)
        Me.UserID = UserID
    End Sub

    ''' <summary>
    ''' Per-user style file under Params, built from DataPath.
    ''' </summary>
    Public ReadOnly Property fName As String
        Get
            Return DataPath(UserID) & "Params\CADStyle.txt"
        End Get
    End Property

    ''' <summary>
    ''' Either the defaults or the file fill the fields. In both cases MakeSureDWGConfigValuesValid
    ''' then derives colours, font indices and arrow settings.
    ''' </summary>
    Public Sub Input()
        If Not System.IO.File.Exists(fName) Then

            InitialValues()
        Else
            ' Errors are skipped from here on. A stored string that fails to convert to a Double
            ' or enum leaves that field unchanged, and loading continues.
            On Error Resume Next
            Dim Vi As Integer
            ' Each setting is read as a String. The slot positions in tmp define the file layout,
            ' so callers of Write must supply an array in this same order.
            Dim tmp(25) As String

            FileOpen(13, fName, OpenMode.Binary)
            Seek(13, 1)
            For Vi = 0 To 22 '设置参数字段的Length长度
                FileGetObject(13, tmp(Vi))
            Next
            FileClose(13)

            WideLineIndex = tmp(0)
            ThinLineIndex = tmp(1)
            CenterLineIndex = tmp(2)
            DashedLineIndex = tmp(3)
            DimIndex = tmp(4)
            TextIndex = tmp(5)
            ThinestLineIndex = tmp(6)
            HatchIndex = tmp(7)
            ArrowType = tmp(8)
            ' Numeric fields convert their strings implicitly, e.g. "2" becomes 2.0 for ArrowSize.
            ArrowSize = tmp(9)
            DimExtend = tmp(10)
            DimOffset = tmp(11)
            AngleUnit = tmp(12)
            TextWidth = tmp(13)
            DimTextH = tmp(14)
            HZHeight = tmp(15)
            FontFile = tmp(16)
            BigFontFile = tmp(17)
            FaiHeight = tmp(18)
            TitleHeight = tmp(19)
            DimLineOutExtend = tmp(20)
            DimTextGap = tmp(21)
            NumberKX = 0.7
            SymbleKX = 0.7
            HzKX = 0.7

        End If

        MakeSureDWGConfigValuesValid()
    End Sub
    Public ReadOnly Property TextGap As Double
        Get
            Return DimTextGap
        End Get
    End Property

    ''' <summary>
    ''' Spacing between dimension lines is twice the text height, e.g. DimTextH 2 gives 4. After
    ''' ScaleDatas(10) the height is 20, so this gives 40.
    ''' </summary>
    Public ReadOnly Property DimSpace As Double
        Get
            Return 2 * DimTextH
        End Get
    End Property

    ''' <summary>
    ''' Defaults used only when no file exists. The colour indices are the strings "1" to "8", so
    ''' the CInt conversions that follow succeed.
    ''' </summary>
    Private Sub InitialValues()
        WideLineIndex = CStr(1)
        ThinLineIndex = CStr(2)
        CenterLineIndex = CStr(3)
        DashedLineIndex = CStr(4)
        DimIndex = CStr(5)
        TextIndex = CStr(6)
        ThinestLineIndex = CStr(7)
        HatchIndex = CStr(8)
        ArrowType = "箭头"
        ArrowSize = 2
        DimExtend = 1
        DimOffset = 1
        AngleUnit = AngleUnitEnum.十进制度
        TextWidth = 0.7       '宽/高
        DimTextH = 2         '一般字高
        FaiHeight = 2         '直径符号字高
        HZHeight = 3         '汉字倍高
        FontFile = "gbeitc.shx"
        BigFontFile = "gbhfcsd.shx"
        DimTextH = 2         '文字字高
        TitleHeight = 4
        NumberKX = 0.7       '数字长宽比 GBTEXT宽度因子
        SymbleKX = 0.7        '符号长宽比 GBFAI宽度因子
        DimTextGap = 0.2    '尺寸文字偏离标注线
        DimLineOutExtend = 0 '尺寸线伸长
        HzKX = 0.7            '汉字长宽比 GBHZ宽度因子
    End Sub
    ''' <summary>
    ''' Converts each colour index to RGB through ColorIndex, then to a fully opaque Color (alpha
    ''' 255). It also fills a blank font file with the default and maps the arrow type string to a
    ''' block name and arrowhead id.
    ''' </summary>
    Private Sub MakeSureDWGConfigValuesValid()
        On Error Resume Next
        Dim converter As New ColorIndex()
        WideLineRGB = converter.GetColorRGB(CInt(WideLineIndex))
        ThinLineRGB = converter.GetColorRGB(CInt(ThinLineIndex))
        CenterLineRGB = converter.GetColorRGB(CInt(CenterLineIndex))
        DashedLineRGB = converter.GetColorRGB(CInt(DashedLineIndex))
        DimRGB = converter.GetColorRGB(CInt(DimIndex))
        TextRGB = converter.GetColorRGB(CInt(TextIndex))
        ThinestRGB = converter.GetColorRGB(CInt(ThinestLineIndex))
        HatchRGB = converter.GetColorRGB(CInt(HatchIndex))

        WideLineColor = Color.FromArgb(255, CInt(WideLineRGB.R), CInt(WideLineRGB.G), CInt(WideLineRGB.B))
        ThinLineColor = Color.FromArgb(255, CInt(ThinLineRGB.R), CInt(ThinLineRGB.G), CInt(ThinLineRGB.B))
        CenterLineColor = Color.FromArgb(255, CInt(CenterLineRGB.R), CInt(CenterLineRGB.G), CInt(CenterLineRGB.B))
        DashedLineColor = Color.FromArgb(255, CInt(DashedLineRGB.R), CInt(DashedLineRGB.G), CInt(DashedLineRGB.B))
        DimColor = Color.FromArgb(255, CInt(DimRGB.R), CInt(DimRGB.G), CInt(DimRGB.B))
        TextColor = Color.FromArgb(255, CInt(TextRGB.R), CInt(TextRGB.G), CInt(TextRGB.B))
        ThinestColor = Color.FromArgb(255, CInt(ThinestRGB.R), CInt(ThinestRGB.G), CInt(ThinestRGB.B))
        HatchColor = Color.FromArgb(255, CInt(HatchRGB.R), CInt(HatchRGB.G), CInt(HatchRGB.B))

        ' Only FontFile gets a fallback; an empty BigFontFile is copied unchanged.
        If FontFile = "" Then FontFile = "gbeitc.shx"
        FontFileIndex = FontFile
        BigFontIndex = BigFontFile
        ' An ArrowType that matches no case leaves ArrowBlock and ArrowHeadType as they were. The
        ' first case pairs an empty block name with the default arrowhead.
        Select Case ArrowType
            Case "箭头"
                ArrowBlock = ""
                ArrowHeadType = ArrowHeadTypeID.acArrowDefault
            Case "封闭填充"
                ArrowBlock = "CLOSED"
                ArrowHeadType = ArrowHeadTypeID.acArrowClosed
            Case "弧形箭头"
                ArrowBlock = "ARCHTICK"
                ArrowHeadType = ArrowHeadTypeID.acArrowArchTick
            Case "倾斜箭头"
                ArrowBlock = "OBLIQUE"
                ArrowHeadType = ArrowHeadTypeID.acArrowOblique
            Case "实心点"
                ArrowBlock = "DOT"
                ArrowHeadType = ArrowHeadTypeID.acArrowDot
            Case "小实心点"
                ArrowBlock = "DOTSMALL"
                ArrowHeadType = ArrowHeadTypeID.acArrowDotSmall
            Case "空心点"
                ArrowBlock = "DOTBLANK"
                ArrowHeadType = ArrowHeadTypeID.acArrowDotBlank
            Case "原点标记"
                ArrowBlock = "ORIGIN"
                ArrowHeadType = ArrowHeadTypeID.acArrowOrigin
            Case "方形"
                ArrowBlock = "SMALLBOX"
                ArrowHeadType = ArrowHeadTypeID.acArrowUserDefined
        End Select

        ' Sizes below 1 are replaced, e.g. 0.5 becomes 2, while 1 stays.
        If ArrowSize < 1 Then ArrowSize = 2
    End Sub


    ''' <summary>
    ''' Multiplies lengths and text heights in place, so repeated calls compound: factor 2 twice
    ''' turns ArrowSize 2 into 8. TextWidth and the width factors are ratios and are left alone.
    ''' TextGap and DimSpace follow the scaled values.
    ''' </summary>
    Public Sub ScaleDatas(ByVal ScaleFactor As Double)

        ArrowSize = ArrowSize * ScaleFactor
        DimExtend = DimExtend * ScaleFactor
        DimOffset = DimOffset * ScaleFactor
        DimTextH = DimTextH * ScaleFactor

        FaiHeight = FaiHeight * ScaleFactor
        HZHeight = HZHeight * ScaleFactor
        TitleHeight = TitleHeight * ScaleFactor
        DimTextGap = DimTextGap * ScaleFactor
        DimLineOutExtend = DimLineOutExtend * ScaleFactor
    End Sub
    ''' <summary>
    ''' Writes A(0) through A(22) in order, so A needs at least 23 elements laid out as Input maps
    ''' them: index 0 is the wide line colour index and index 21 is DimTextGap.
    ''' </summary>
    Public Sub Write(ByVal A() As String)
        FileOpen(12, fName, OpenMode.Binary)

        For i = 0 To 22
            FilePutObject(12, A(i))
        Next
        FileClose(12)
    End Sub
End Class
