Option Explicit On
Imports Entity.Text.acAlignment

''' <summary>
''' Takes a DataIO.DataPile and SystemData.Datas at construction and turns them into a seven-column
''' Table.Table. DrawingTable is the only public entry; each Get*Bar helper returns a Bar.BarSample,
''' which SetTable formats through GetBarCellList and adds into per-grade weights.
''' </summary>
Public Class BarTable
    Private MyPile As DataIO.DataPile
    Private MySys As SystemData.Datas
    ''' <summary>
    ''' MyWidth1L1 to MyWidth1L4 and MyTextHeight are written by GetScrewBar every time it runs, as
    ''' turn counts and a leftover length of the spiral; they hold nothing meaningful before that
    ''' call.
    ''' </summary>
    Private MyWidth1L1 As Double
    Private MyWidth1L2 As Double
    Private MyWidth1L3 As Double
    Private MyWidth1L4 As Double
    Private MyBar As String
    Private MyCon As String
    Private MyHoop As String
    Private MyTextHeight As Single

    Sub New(ByVal pData As DataIO.DataPile, ByVal MySys As SystemData.Datas)
        '装入变量                                                  
        MyPile = pData
        Me.MySys = MySys
    End Sub


    ''' <summary>
    ''' Title and base point are set, and SetTable fills rows, widths and heights, before GetList
    ''' hands the finished table to the entity list. The table sits at the X of
    ''' LayoutW.TextRectangle and 10 below its Y.
    ''' </summary>
    Public Sub DrawingTable(ByVal LayoutW As LayoutWidth,
                           ByVal List As Entity.List)
        '格式化并画表格
        Dim MyTable As New Table.Table(MySys)
        MyTable.Title = LayoutStr(0)
        MyTable.BasePt = New Double() {LayoutW.TextRectangle.X, LayoutW.TextRectangle.Y - 10, 0}
        Call SetTable(MyTable)
        MyTable.GetList(List)

    End Sub

    Private Sub SetTable(ByRef MyTable As Table.Table)
        '设置表头
        Dim i As Integer = 0
        Dim MyBarSample As Bar.BarSample
        Dim BarWeight As Double
        Dim MyFirstGradeWeight As Double
        Dim MySecondGradeWeight As Double

        ' Columns follow the order in which GetBarCellList adds cells: mark, size, single length,
        ' count, total length, unit weight and total weight. All are centred, and only the count
        ' column is narrower (10 against 15).
        MyTable.ColumnCount = 7
        ReDim MyTable.ColumnWidth(MyTable.ColumnCount - 1)
        ReDim MyTable.ColumnAlignment(MyTable.ColumnCount - 1)
        For i = 0 To MyTable.ColumnCount - 1
            MyTable.ColumnAlignment(i) = acAlignmentCenter
        Next
        MyTable.ColumnWidth(0) = 15
        MyTable.ColumnWidth(1) = 15
        MyTable.ColumnWidth(2) = 15
        MyTable.ColumnWidth(3) = 10
        MyTable.ColumnWidth(4) = 15
        MyTable.ColumnWidth(5) = 15
        MyTable.ColumnWidth(6) = 15

        ' Eleven slots (0 to 10) cover the most rows this method can use: header, main, second,
        ' hoop, spiral, cover and pipe rows, plus the summary index after them.
        ReDim MyTable.Rows(10)
        i = 0
        MyTable.Rows(i) = New List(Of String)
        MyTable.Rows(i).Add(LayoutStr(14))
        MyTable.Rows(i).Add(LayoutStr(22))
        MyTable.Rows(i).Add(LayoutStr(30))
        MyTable.Rows(i).Add(LayoutStr(40))
        MyTable.Rows(i).Add(LayoutStr(48))
        MyTable.Rows(i).Add(LayoutStr(62))
        MyTable.Rows(i).Add(LayoutStr(82))

        ' i always points at the next free row. Each optional block increments it only when it
        ' writes a row, so the rows stay contiguous whatever bars are absent.
        i += 1
        ' Main and second rows appear only when their count exceeds 0.01. Hoop and spiral rows are
        ' always written; the cover row is written only when GetCoverBar returns a sample.
        If MyPile.MainBarCount > 0.01# Then
            MyBarSample = GetMainBar()
            MyTable.Rows(i) = GetBarCellList(MyBarSample)
            ' Weight is unit weight times single length times count, e.g. 4.83 × 17.2 × 24 ≈
            ' 1993.8. Grade 1 goes to the first total and any other grade to the second.
            BarWeight = MyBarSample.Data.PerWeight * MyBarSample.SumLength * MyBarSample.Count
            If MyBarSample.Grade = 1 Then
                MyFirstGradeWeight += BarWeight
            Else
                MySecondGradeWeight += BarWeight
            End If
            i += 1
        End If

        If MyPile.SecondBarCount > 0.01# Then
            MyBarSample = GetSecondBar()
            MyTable.Rows(i) = GetBarCellList(MyBarSample)
            BarWeight = MyBarSample.Data.PerWeight * MyBarSample.SumLength * MyBarSample.Count
            If MyBarSample.Grade = 1 Then
                MyFirstGradeWeight += BarWeight
            Else
                MySecondGradeWeight += BarWeight
            End If
            i += 1
        End If

        MyBarSample = GetHoopBar()
        MyTable.Rows(i) = GetBarCellList(MyBarSample)
        BarWeight = MyBarSample.Data.PerWeight * MyBarSample.SumLength * MyBarSample.Count
        If MyBarSample.Grade = 1 Then
            MyFirstGradeWeight += BarWeight
        Else
            MySecondGradeWeight += BarWeight
        End If
        i += 1

        MyBarSample = GetScrewBar()
        MyTable.Rows(i) = GetBarCellList(MyBarSample)
        BarWeight = MyBarSample.Data.PerWeight * MyBarSample.SumLength * MyBarSample.Count
        If MyBarSample.Grade = 1 Then
            MyFirstGradeWeight += BarWeight
        Else
            MySecondGradeWeight += BarWeight
        End If
        i += 1

        MyBarSample = GetCoverBar()
        If MyBarSample IsNot Nothing Then
            MyTable.Rows(i) = GetBarCellList(MyBarSample)
            BarWeight = MyBarSample.Data.PerWeight * MyBarSample.SumLength * MyBarSample.Count
            If MyBarSample.Grade = 1 Then
                MyFirstGradeWeight += BarWeight
            Else
                MySecondGradeWeight += BarWeight
            End If

            i += 1
        End If

        ' Only bar rows feed the grade totals; the pipe row's weight is shown in its own cell and
        ' is not added to them.
        If MyPile.UltrasonicPipeType <> DataIO.PipeTypeID.无 Then
            MyTable.Rows(i) = GetUltrasonicPipeBarCellList()
            i += 1
        End If

        Dim PerVolume As Double
        Dim MyTableTextString As String
        MyTableTextString = ""
        ' Totals are rounded to one decimal before the tests, so 0.04 becomes 0 and is left out.
        ' The combined figure is written only when both grades exceed 0.1.
        MyFirstGradeWeight = FormatNumber(MyFirstGradeWeight, 1)
        MySecondGradeWeight = FormatNumber(MySecondGradeWeight, 1)
        If MyFirstGradeWeight > 0.1 Then MyTableTextString += LayoutStr(98) & MyFirstGradeWeight & LayoutStr(124)
        If MySecondGradeWeight > 0.1 Then MyTableTextString += LayoutStr(134) & MySecondGradeWeight & LayoutStr(162)
        If MyFirstGradeWeight > 0.1 And MySecondGradeWeight > 0.1 Then MyTableTextString += LayoutStr(172) & MyFirstGradeWeight + MySecondGradeWeight & LayoutStr(186)
        ' Concrete volume is the circle area times (MaxPileL + HeadIn), with 3.1416 for pi.
        ' Diameter 1.2, MaxPileL 20 and HeadIn 0.1 give 1.131 × 20.1 ≈ 22.73.
        PerVolume = MyPile.Diameter ^ 2 * 3.1416 / 4 * (MyPile.MaxPileL + MyPile.HeadIn)
        PerVolume = FormatNumber(PerVolume, 2)
        MyTableTextString += LayoutStr(196) & MyPile.Concrete.ToString & LayoutStr(204) & PerVolume & LayoutStr(212)

        '将文本增加至表格最后另起一行
        Dim MyUnionCell As New Table.UnionCell
        ' The summary is a union cell spanning columns 0 to 6 on row i. Rows(i) itself is left
        ' unset, and the text runs left-aligned across the full width.
        MyUnionCell.LeftColumnID = 0
        MyUnionCell.RightColumnID = 6
        MyUnionCell.TopRowID = i
        MyUnionCell.LowRowID = i
        MyUnionCell.TextString = MyTableTextString
        MyUnionCell.Alignment = acAlignmentLeft
        MyUnionCell.Enable = True
        MyTable.Union = New List(Of Table.UnionCell)
        MyTable.Union.Add(MyUnionCell)
        ' RowCount includes the summary row. RowHeight is sized to that count, and both base
        ' heights are set, before GetRowHeight fills the array.
        MyTable.RowCount = i + 1
        ReDim MyTable.RowHeight(MyTable.RowCount - 1)
        MyTable.RowHeight0 = 7
        MyTable.RowHeight1 = 6
        MyTable.GetRowHeight()


    End Sub

    ''' <summary>
    ''' Builds the seven cells in column order. It first rounds the sample's SumLength to three
    ''' decimals, and every length and weight cell is derived from that rounded value.
    ''' </summary>
    Private Function GetBarCellList(ByVal MyBarSample As Bar.BarSample) As List(Of String)
        '根据sample获得里的文本值
        Dim TextString As String
        GetBarCellList = New List(Of String)
        GetBarCellList.Add(MyBarSample.Index)
        ' The size text is a grade-chosen prefix followed by the bar diameter: Grade 2 uses
        ' LayoutStr(220), and every other grade uses LayoutStr(226).
        If MyBarSample.Grade = 2 Then
            TextString = LayoutStr(220) & MyBarSample.Data.Diameter
        Else
            TextString = LayoutStr(226) & MyBarSample.Data.Diameter
        End If
        GetBarCellList.Add(TextString)
        MyBarSample.SumLength = FormatNumber(MyBarSample.SumLength, 3)
        TextString = MyBarSample.SumLength
        ' Only the single-length cell follows the drawing unit. For example, 12.3456 rounds to
        ' 12.346 and is shown as 12346 for Meter, 1234.6 for Centimeter, and 12.346 otherwise.
        If MySys.Unit = SystemData.DrawingUnit.mm Then
            TextString = FormatNumber(MyBarSample.SumLength * 1000, 0)
        ElseIf MySys.Unit = SystemData.DrawingUnit.cm Then
            TextString = FormatNumber(MyBarSample.SumLength * 100, 1)
        End If
        GetBarCellList.Add(TextString)
        TextString = MyBarSample.Count
        GetBarCellList.Add(TextString)

        ' The total-length cell stays in unconverted units at two decimals, e.g. 12.346 × 24 =
        ' 296.30. Total weight multiplies that length by PerWeight and keeps one decimal.
        TextString = FormatNumber(MyBarSample.SumLength * MyBarSample.Count, 2)
        GetBarCellList.Add(TextString)

        TextString = MyBarSample.Data.PerWeight
        GetBarCellList.Add(TextString)
        TextString = FormatNumber(MyBarSample.SumLength * MyBarSample.Count * MyBarSample.Data.PerWeight, 1)
        GetBarCellList.Add(TextString)

    End Function

    ''' <summary>
    ''' Returns Nothing for PipeTypeID.无超声测管; otherwise it builds a row whose count is always 3. The
    ''' two weight cells are added only for PipeTypeID.黑铁管, so other pipe types give a five-cell
    ''' row.
    ''' </summary>
    Private Function GetUltrasonicPipeBarCellList() As List(Of String)
        Dim SingleBarLength As Double
        Dim TextString As String

        If MyPile.UltrasonicPipeType = DataIO.PipeTypeID.无 Then Return Nothing
        GetUltrasonicPipeBarCellList = New List(Of String)

        If MyPile.UltrasonicPipeType = DataIO.PipeTypeID.钢管 Then
            TextString = LayoutStr(232)
        Else
            TextString = LayoutStr(246)
        End If

        GetUltrasonicPipeBarCellList.Add(TextString)

        TextString = LayoutStr(262) & MyPile.UltrasonicPipeDiameter & LayoutStr(270) & MyPile.UltrasonicPipeThickness & LayoutStr(280)
        GetUltrasonicPipeBarCellList.Add(TextString)

        ' Single pipe length is MaxPileL + MainBarToPileTop + 0.5, rounded to one decimal. For
        ' example, 20 + 0.8 + 0.5 = 21.3, and three pipes give 63.9.
        SingleBarLength = FormatNumber(MyPile.MaxPileL + MyPile.MainBarToPileTop + 0.5, 1)

        TextString = SingleBarLength
        If MySys.Unit = SystemData.DrawingUnit.mm Then
            TextString = FormatNumber(SingleBarLength * 1000, 0)
        ElseIf MySys.Unit = SystemData.DrawingUnit.cm Then
            TextString = FormatNumber(SingleBarLength * 100, 1)
        End If
        GetUltrasonicPipeBarCellList.Add(TextString)

        GetUltrasonicPipeBarCellList.Add(3)

        GetUltrasonicPipeBarCellList.Add(SingleBarLength * 3)

        Dim PerWeight As Double
        If MyPile.UltrasonicPipeType = DataIO.PipeTypeID.钢管 Then
            ' Unit weight is π × (diameter − thickness) × thickness, each divided by 1000, times
            ' 7.85 × 1000. For example, 57 and 3.5 give 3.1416 × 0.0535 × 0.0035 × 7850 ≈ 4.618,
            ' and 4.618 × 63.9 ≈ 295.1.
            PerWeight = 3.1416 * (MyPile.UltrasonicPipeDiameter - MyPile.UltrasonicPipeThickness) / 1000 * MyPile.UltrasonicPipeThickness / 1000 * 7.85 * 1000
            PerWeight = FormatNumber(PerWeight, 3)
            GetUltrasonicPipeBarCellList.Add(PerWeight)
            PerWeight = FormatNumber(PerWeight * SingleBarLength * 3, 1)
            GetUltrasonicPipeBarCellList.Add(PerWeight)
        End If
    End Function

    ''' <summary>
    ''' A MainBarLength above 0.01 is taken as the bar length; anything else is cut from the
    ''' shortest pile, so MinPileL 20 with −3 gives 17. SumLength is then the length of the polyline
    ''' that MainBar.GetMainBarDetail builds from this length and the low offsets.
    ''' </summary>
    Private Function GetMainBar() As Bar.BarSample
        '获得主筋信息  
        Dim SingleLength As Double
        Dim MyBarData As Bar.Data
        Dim BarX, BarY As Double

        If MyPile.MainBarLength > 0.01# Then
            '主筋长度
            SingleLength = MyPile.MainBarLength
        Else
            SingleLength = MyPile.MinPileL - Math.Abs(MyPile.MainBarLength)
        End If
        MyBarData = New Bar.Data(MySys.SetBar)
        MyBarData.Diameter = MyPile.MainBarDiameter
        MyBarData.Index = MyPile.MainBarIndex
        BarX = MyPile.MainBarLowDX
        BarY = MyPile.MainBarLowDY
        Dim MyMainBar As Entity.Pline = MainBar.GetMainBarDetail(MyPile, MyBarData, SingleLength, BarX, BarY, Nothing)

        GetMainBar = New Bar.BarSample
        GetMainBar.Data = MyBarData
        GetMainBar.SumLength = MyMainBar.Length
        ' Doubled main bars count twice, with CInt rounding the product.
        If MyPile.MainBarDouble = True Then
            GetMainBar.Count = CInt(MyPile.MainBarCount * 2)
        Else
            GetMainBar.Count = MyPile.MainBarCount
        End If

    End Function

    ''' <summary>
    ''' Uses the same length rule as the main bar, but the detail is built with zero offsets and
    ''' kept in DetailPline, and the count is never doubled.
    ''' </summary>
    Private Function GetSecondBar() As Bar.BarSample
        '获得副筋信息
        Dim SingleLength As Double
        Dim MyBarData As Bar.Data

        If MyPile.SecondBarLength > 0.01# Then
            SingleLength = MyPile.SecondBarLength
        Else
            SingleLength = MyPile.MinPileL - Math.Abs(MyPile.SecondBarLength)
        End If

        MyBarData = New Bar.Data(MySys.SetBar)
        MyBarData.Diameter = MyPile.SecondBarDiameter
        MyBarData.Index = MyPile.SecondBarIndex

        MyBarData.DetailPline = MainBar.GetMainBarDetail(MyPile, MyBarData, SingleLength, 0, 0, Nothing)
        GetSecondBar = New Bar.BarSample
        GetSecondBar.Data = MyBarData
        GetSecondBar.SumLength = MyBarData.DetailPline.Length
        GetSecondBar.Count = MyPile.SecondBarCount

    End Function

    ''' <summary>
    ''' The hoop is one circle on the hoop's centreline plus HoopHeadLength. For example, Diameter
    ''' 1.2, cover 0.07 and outer diameters 28 and 22 give a radius of 0.6 − 0.07 − 0.028 − 0.011 =
    ''' 0.491; with 8·atan(1) = 2π, that is ≈ 3.085 before the head length.
    ''' </summary>
    Private Function GetHoopBar() As Bar.BarSample
        '获得箍筋信息
        Dim MyBarData As Bar.Data

        MyBarData = New Bar.Data(MySys.SetBar)
        MyBarData.Diameter = MyPile.HoopDiameter
        MyBarData.Index = MyPile.HoopBarIndex
        GetHoopBar = New Bar.BarSample
        GetHoopBar.Data = MyBarData
        ' These Bar.Data objects are built without SetBar and are used only to read OutDiameter,
        ' which is stored as Integer.
        Dim MainBarData As New Bar.Data
        Dim HoopBarData As New Bar.Data
        MainBarData.Diameter = MyPile.MainBarDiameter
        HoopBarData.Diameter = MyPile.HoopDiameter

        Dim MainBarOutDiameter As Integer = MainBarData.OutDiameter
        Dim HoopOutDiameter As Integer = HoopBarData.OutDiameter

        Dim SingleLength, CircleCenterLength, HeadLength As Double
        CircleCenterLength = MyPile.Diameter / 2 - MySys.SetBar.PileNetCover -
            MainBarOutDiameter / 1000 - HoopOutDiameter / 2000
        SingleLength = CircleCenterLength * 8 * Math.Atan(1)
        HeadLength = MyPile.HoopHeadLength
        SingleLength = SingleLength + HeadLength

        GetHoopBar.SumLength = FormatNumber(SingleLength, 3)
        GetHoopBar.Count = MyPile.HoopBarCount

    End Function

    ''' <summary>
    ''' The spiral is a single bar (count 1) made of a top zone, an optional dense zone and a normal
    ''' zone, each turn being √((π·d)² + pitch²) long. Grade is 1 below diameter 12 and 2 from 12
    ''' up.
    ''' </summary>
    Private Function GetScrewBar() As Bar.BarSample
        '获得螺旋筋信息
        Dim MyBarData As New Bar.Data(MySys.SetBar)
        MyBarData.Diameter = MyPile.ScrewBarDiameter
        MyBarData.Index = MyPile.ScrewBarIndex
        GetScrewBar = New Bar.BarSample
        GetScrewBar.Data = MyBarData
        GetScrewBar.Grade = 1
        If MyBarData.Diameter >= 12 Then
            GetScrewBar.Grade = 2
        End If

        ' The top zone turn count is (MainBarToPileTop − 0.1) over the dense pitch when a dense
        ' range exists, and over the normal pitch otherwise. The dense zone count is the range
        ' over the dense pitch, and neither count is floored.
        If MyPile.ScrewBarDenseRange > 0.01 Then
            MyWidth1L1 = (MyPile.MainBarToPileTop - 0.1) / MyPile.ScrewBarDenseSpace
            MyWidth1L2 = MyPile.ScrewBarDenseRange / MyPile.ScrewBarDenseSpace
        Else
            MyWidth1L1 = (MyPile.MainBarToPileTop - 0.1) / MyPile.ScrewBarSpace
            MyWidth1L2 = 0
        End If
        Dim MyLength As Double
        ' The normal zone uses the same positive-or-cut rule as GetMainBar, less 0.2 and the dense
        ' range; in the cut case HeadIn is also added.
        If MyPile.MainBarLength > 0 Then
            MyLength = MyPile.MainBarLength - 0.2 - MyPile.ScrewBarDenseRange
        Else
            MyLength = MyPile.MinPileL - Math.Abs(MyPile.MainBarLength) - 0.2 + MyPile.HeadIn - MyPile.ScrewBarDenseRange
        End If
        Dim LowLength As Double = MyLength
        ' Only this zone is floored to whole turns, with MyTextHeight keeping the leftover; 12.9
        ' at pitch 0.2 gives 64 turns and 0.1 left. A leftover under 0.05 absorbs the dense range
        ' and one turn is dropped. It is then zeroed if under 0.01, or zeroed with the turn
        ' restored if it equals the dense range within 0.01.
        MyWidth1L3 = MyLength / MyPile.ScrewBarSpace
        MyWidth1L3 = Int(MyWidth1L3)
        MyTextHeight = LowLength - MyWidth1L3 * MyPile.ScrewBarSpace
        If MyTextHeight < 0.05 Then
            MyTextHeight = MyTextHeight + MyPile.ScrewBarDenseRange
            MyWidth1L3 = MyWidth1L3 - 1
            If MyTextHeight < 0.01 Then
                MyTextHeight = 0
            End If
            If Math.Abs(MyTextHeight - MyPile.ScrewBarDenseRange) < 0.01 Then
                MyTextHeight = 0
                MyWidth1L3 = MyWidth1L3 + 1
            End If
        End If

        ' MyWidth1L4 is 1/ScrewBarSpace only when MinPileL and MaxPileL agree within 0.01 and
        ' MainBarLength is negative.
        If Math.Abs(MyPile.MinPileL - MyPile.MaxPileL) < 0.01 And MyPile.MainBarLength < 0 Then
            '尾桩（变截面桩）的处理方法 0:剪切长度为负值   其它为正值
            MyWidth1L4 = 1 / MyPile.ScrewBarSpace
        Else
            MyWidth1L4 = 0
        End If

        Dim Diatemp1, DiaTemp2, SingleLength1, SingleLength2, SingleLength3 As Double
        ' Diatemp1 widens the diameter at the top by the head angle over MainBarToPileTop − 0.1 on
        ' each side. Both diameters subtract the net cover twice and add ScrewBarDiameter/100, and
        ' top zone turns use their mean.
        Diatemp1 = MyPile.Diameter + 2 * (MyPile.MainBarToPileTop - 0.1) * Math.Tan(MyPile.MainBarHeadAngleR) -
            2 * MySys.SetBar.PileNetCover + MyPile.ScrewBarDiameter / 100
        DiaTemp2 = MyPile.Diameter - 2 * MySys.SetBar.PileNetCover + MyPile.ScrewBarDiameter / 100
        If MyPile.ScrewBarDenseRange > 0.01 Then
            Dim Length1, Length2 As Double
            Length1 = ((4 * Math.Atan(1) * (Diatemp1 + DiaTemp2) / 2) ^ 2 + MyPile.ScrewBarDenseSpace ^ 2) ^ 0.5
            Length2 = ((4 * Math.Atan(1) * DiaTemp2) ^ 2 + MyPile.ScrewBarDenseSpace ^ 2) ^ 0.5
            Dim Length3 As Double
            Length3 = ((4 * Math.Atan(1) * DiaTemp2) ^ 2 + MyPile.ScrewBarSpace ^ 2) ^ 0.5
            ' The top zone gets one turn more than its count. For example, DiaTemp2 1.0 and pitch
            ' 0.2 give a normal turn of √(9.8697 + 0.04) ≈ 3.148, so 64 normal turns come to ≈
            ' 201.5.
            SingleLength1 = (MyWidth1L1 + 1) * Length1
            SingleLength2 = MyWidth1L2 * Length2
            SingleLength3 = MyWidth1L3 * Length3
        Else
            Dim Length1, Length2, Length3 As Double
            Length1 = ((4 * Math.Atan(1) * (Diatemp1 + DiaTemp2) / 2) ^ 2 + MyPile.ScrewBarSpace ^ 2) ^ 0.5
            Length2 = 0
            Length3 = ((4 * Math.Atan(1) * DiaTemp2) ^ 2 + MyPile.ScrewBarSpace ^ 2) ^ 0.5
            SingleLength1 = (MyWidth1L1 + 1) * Length1
            SingleLength2 = 0
            SingleLength3 = MyWidth1L3 * Length3
        End If

        GetScrewBar.SumLength = FormatNumber(SingleLength1 + SingleLength2 + SingleLength3, 3)

        GetScrewBar.Count = 1
    End Function

    ''' <summary>
    ''' Returns Nothing unless NetCoverSet starts with LayoutStr(286), in which case SetTable skips
    ''' the row. Otherwise it gives four grade-2 pieces per hoop, each 0.59 long from the default
    ''' arguments.
    ''' </summary>
    Private Function GetCoverBar() As Bar.BarSample
        '获得保护层钢筋信息

        GetCoverBar = Nothing

        If Strings.Left(MyPile.NetCoverSet, 1) = LayoutStr(286) Then
            Dim MyBarData As New Bar.Data(MySys.SetBar)
            MyBarData.Diameter = MyPile.NetCoverBarDiameter
            MyBarData.Index = MyPile.CoverBarIndex
            GetCoverBar = New Bar.BarSample
            GetCoverBar.Grade = 2
            GetCoverBar.Data = MyBarData
            GetCoverBar.SumLength = CoverBarLength(0.1, 0.15, 0.12, 0.06)
            GetCoverBar.Count = 4 * MyPile.HoopBarCount
        End If
    End Function


    ''' <summary>
    ''' When PileType is neither empty nor LayoutStr(292), it sets LimitLength to MinPileL +
    ''' MainBarToPileTop (the two 0.1 terms cancel) and PileCode to 3. Otherwise the values are left
    ''' as passed, and the two string arguments are never touched.
    ''' </summary>
    Private Sub CheckSpecPile(ByRef TablebarStr As String, ByRef BeamStr As String,
                              ByRef LimitLength As Double, ByRef PileCode As Integer)
        If MyPile.PileType <> LayoutStr(292) And MyPile.PileType <> "" Then
            LimitLength = MyPile.MinPileL - 0.1 + MyPile.MainBarToPileTop + 0.1
            PileCode = 3
        End If
    End Sub

    ''' <summary>
    ''' Length is twice the sum of the two widths plus MyL: 2 × (0.1 + 0.12) + 0.15 = 0.59. MyW3
    ''' does not enter the result.
    ''' </summary>
    Private Function CoverBarLength(Optional ByVal MyW1 As Double = 0.1,
                            Optional ByVal MyL As Double = 0.15, Optional ByVal MyW2 As Double = 0.12, Optional ByVal MyW3 As Double = 0.06) As Double
        CoverBarLength = 2 * (MyW1 + MyW2) + MyL
    End Function

End Class
