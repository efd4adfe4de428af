Public Class GreekF
    Public Property InsertPt As Double() = New Double(2) {}      '插入点
    Public Property Height As Double                   '字高
    Public Property Diameter As Integer                           '直径
    Public Property Angle As Double

    ''' <summary>
    ''' An unset or zero scale reads back as 1, so callers always get a usable factor.
    ''' </summary>
    Private _ScaleK As Double
    Public Property ScaleK As Double
        Get
            ScaleK = _ScaleK
            If ScaleK = 0 Then ScaleK = 1
        End Get
        Set(value As Double)
            _ScaleK = value
        End Set
    End Property    '缩放比例


    Private _Grade As Short
    Public Property Grade As Short       '钢筋的等级，1是HPB235;　2为HRB335 
        Get
            Grade = _Grade
            If Grade = 0 Then Grade = GetGrade()
        End Get
        Set(value As Short)
            _Grade = value
        End Set
    End Property
    '--------------------------------------------------------------------------------------
    '得到钢筋的等级
    '--------------------------------------------------------------------------------------
    Private Function GetGrade() As Short
        ' A diameter of 10 or less gives grade 1. For example, 8 gives 1 and 12 gives 2.
        If Diameter <= 10 Then
            GetGrade = 1
        Else
            GetGrade = 2
        End If
    End Function

    '--------------------------------------------------------------------------------------
    '获取插入点
    '--------------------------------------------------------------------------------------
    Public Function GetInsertPtAtLine(ByVal line As Line) As Double()
        Dim Alfa As Double

        Dim MidPt As Double()
        MidPt = line.MidPoint()

        Dim Cha As Integer
        Dim TempStr As String

        ' The label width is taken as the digit count plus one symbol. For example, Diameter 12
        ' gives Cha 3, and with Height 1, Dist is 1.5 and Dist/2 is 0.75. That value is measured
        ' from the midpoint toward Pt1, and the result is then offset 0.2 to the side.
        TempStr = CStr(Diameter)
        Cha = Len(TempStr) + 1


        Dim Dist As Double
        Dist = Cha * Height * 0.5        '距离线一半单元

        Dim TempPt As Double()
        TempPt = Maths.Geometry.PointAtLine(Dist / 2, MidPt, line.Pt1)

        GetInsertPtAtLine = Maths.Geometry.RightPoint(MidPt, TempPt, 0.2)
    End Function

    '--------------------------------------------------------------------------------------
    '根据Line得到插入点,TextA是与钢筋并列的字符串（必须是横的文字)，得到的Text的插入点可能改变
    '--------------------------------------------------------------------------------------
    Public Sub GetFaiAndText(ByVal Line As Line, ByVal Ctr As SystemData.Datas, ByRef TextA As Text)
        ' TextA is passed ByRef. When it has no insertion point yet, this routine places it beside
        ' the symbol and sets its alignment to Right.
        Line = Text.AutoTextLine(Line)

        Dim TextDist0 As Double     '钢筋与TextA起点的距离
        Dim TextDist1 As Double     '钢筋与Text文字上方的距离
        Dim dim1 As Double()     '文字Line的第一个点
        Dim Dim2 As Double()     '文字Line的第二个点
        Dim TextStr1 As String   '文字内容
        Dim TextDimHeight As Double '文字字高

        Dim ReTexLen As Double
        Dim RePt1 As Double()

        dim1 = Line.Pt1
        Dim2 = Line.Pt2
        TextStr1 = ""
        If TextA IsNot Nothing Then
            TextStr1 = TextA.TextString
        End If

        RePt1 = New Double(2) {}
        TextDimHeight = Ctr.ScaleK
        TextDist0 = Ctr.SetDWG.DimTextH / 8
        TextDist1 = (Ctr.SetDWG.DimTextH / 8) + 0.3   '0.3为与单元的误差

        '------------------计算文字的离钢筋的距离-------------------------------
        Dim TempLen As Double       'ReLen标记的是文字的左下方插入点，这里标的是文字的长度
        TempLen = TextDist0 + Len(TextStr1) * 0.1
        Dim len2 As Double          'TextStr的长度
        len2 = Len(TextStr1) * Ctr.SetDWG.DimTextH * Ctr.SetDWG.TextWidth * 0.6
        Dim NeedLen As Double '定制的Len到直径
        NeedLen = (Ctr.SetDWG.DimTextH) * Ctr.SetDWG.TextWidth * 0.6

        ' ReTexLen is how far along the bar the symbol sits. For example, DimTextH 3, TextWidth
        ' 0.7 and text "2" give TempLen 0.375 + 0.1 = 0.475, len2 1.26 and NeedLen 1.26, so
        ' ReTexLen is 2.995. Empty text gives 1.
        If TextStr1 = "" Then
            ReTexLen = 1
        Else
            ReTexLen = TempLen + len2 + NeedLen   '得到Text的长度
        End If
        If Len(TextStr1) > 1 Then
            ' A trailing double-quote character takes one character width, 0.6 × DimTextH ×
            ' TextWidth, off the length.
            If Right(TextStr1, 1) = Chr(34) Then  '这里把34--'"'排除
                ReTexLen = ReTexLen - 0.6 * Ctr.SetDWG.DimTextH * Ctr.SetDWG.TextWidth
            End If
        End If
        '--------------------计算坐标----------------------------
        Dim TempTexPt1 As Double()
        Dim FaiHeight As Double
        FaiHeight = TextDist1

        ' Text that is already placed keeps its position. Instead, the reference point dim1 is
        ' moved according to the text's alignment: a centered text uses the bar midpoint and
        ' TempLen.
        If TextA IsNot Nothing AndAlso TextA.InsertPt IsNot Nothing Then

            If TextA.Alignment = Text.acAlignment.Left Then
                dim1 = Maths.Geometry.LeftPoint(Line.Pt1, Line.Pt2, ReTexLen)
            ElseIf TextA.Alignment = Text.acAlignment.Right Then
                dim1 = Maths.Geometry.LeftPoint(Line.Pt2, Line.Pt1, ReTexLen)
            Else
                dim1 = Maths.Geometry.LeftPoint(Line.MidPoint, Line.Pt2, TempLen)
            End If

        ElseIf TextA IsNot Nothing Then
            ' Unplaced text is set 0.3 short of ReTexLen along the bar and 0.05 closer to it than
            ' the symbol. It is right-aligned so that it ends just before the symbol.
            TempTexPt1 = Maths.Geometry.PointAtLine(ReTexLen - 0.3, dim1, Dim2)
            TextA.InsertPt = Maths.Geometry.LeftPoint(dim1, TempTexPt1, FaiHeight - 0.05)
            TextA.Alignment = Text.acAlignment.Right
        End If

        Dim TempPt As Double()
        ' The symbol itself goes ReTexLen along from dim1 toward Dim2, then FaiHeight to the side.
        TempPt = Maths.Geometry.PointAtLine(ReTexLen, dim1, Dim2)
        InsertPt = Maths.Geometry.RightPoint(dim1, TempPt, FaiHeight)
    End Sub

    '--------------------------------------------------------------------------------------
    '取得插入点
    '--------------------------------------------------------------------------------------
    Public Function GetFaiInsertPt(ByVal Line As Line, ByVal TextHeight As Double, Optional ByVal AtTop As Boolean = True) As Double()
        Dim H As Double         '文字高度到钢筋间距

        Dim Dist0 As Double       '钢筋到直径的距离
        Dim Dist1 As Double       '直径的字高
        Dim Height1 As Double     '文字的字高
        Dim TempPt As Double()
        Dim MidPt As Double()
        Dim PtOnGGL As Double()   '钢筋Line左端0.2的点
        Dim FaiPt1 As Double()    '钢筋的插入点


        H = 0.2
        Dist0 = 0.3
        Dist1 = 0.3
        Height1 = TextHeight + 0.3

        TempPt = Line.Pt1
        MidPt = Line.MidPoint
        ' The reference point lies 0.2 from the bar midpoint toward Pt2. Placing the symbol on top
        ' offsets it by a fixed 0.3. Placing it below offsets it by TextHeight + 0.3, so it clears
        ' text of that height.
        PtOnGGL = Maths.Geometry.PointAtLine(H, MidPt, Line.Pt2)
        If AtTop Then
            FaiPt1 = Maths.Geometry.LeftPoint(TempPt, PtOnGGL, Dist0)
        Else
            FaiPt1 = Maths.Geometry.RightPoint(TempPt, PtOnGGL, Height1)
        End If

        GetFaiInsertPt = FaiPt1
    End Function

    ''' <summary>
    ''' InsertPt is assigned by reference, so the copy and the original share one point array. Grade
    ''' and ScaleK are not carried over.
    ''' </summary>
    Public Function Copy() As GreekF
        Copy = New GreekF
        Copy.Angle = Angle
        Copy.Diameter = Diameter
        Copy.Height = Height
        Copy.InsertPt = InsertPt
    End Function

End Class
