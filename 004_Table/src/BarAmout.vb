Imports SystemData.CadToolsObj
Imports SystemData.CadSystem
Imports SystemData.Geometry
Imports SystemData
Imports Bar
Imports Maths.Geometry
Imports Maths
Imports Entity.Text
Imports Block
Imports Entity
Imports Entity.Point
''' <summary>
''' Turns a list of bar samples into a reinforcing-bar schedule. GetTable fills parallel per-bar
''' arrays with index, diameter, single length, count, total length, unit weight and weight, and
''' also totals the weights below and above the diameter-10 split and per diameter. AddList then
''' drives the rest in a fixed order: CreateTableHeader picks the columns from the width settings in
''' _Sys.SetTable, GetCell writes the header and bar rows into a scratch DataGridView, and Mergecell
''' appends the summary rows and merged cells. The grid is copied into Table, which then gets row
''' heights and writes its content into the caller's List. GetInTableSampleInsertPt works on the
''' finished Table, scaling and centering each bar sketch inside its row.
''' </summary>
Public Class BarAmout
    ''' <summary>
    ''' Parallel arrays with one slot per bar, in the order of the sample list; GetTable
    ''' redimensions them all to BarCount, so a given index means the same bar in each of them.
    ''' </summary>
    Public Index() As String, Diameter() As Integer
    Public FDiameter() As String
    Public Length() As Double, Count() As Integer
    Public UnitWeight(), SumLength() As Double
    Public Weight() As Double
    Public TableText(,) As String
    ''' <summary>
    ''' Number of bars from the last GetTable call; grid rows 1 to BarCount hold them, and summary
    ''' rows start at BarCount + 1.
    ''' </summary>
    Public BarCount As Integer
    ''' <summary>
    ''' Diameters returned by Maths.Array.RejectSame on Diameter and then passed through MintoMax;
    ''' SameDiameterWeight holds, at the same index, the summed Weight of every bar of that
    ''' diameter, without any waste allowance.
    ''' </summary>
    Public SameDiameter() As Integer
    Public SameDiameterWeight() As Double
    ''' <summary>
    ''' Weight totals split at diameter 10: bars up to 10 go into WeightI and larger ones into
    ''' WeightII; all three are reset on every GetTable call.
    ''' </summary>
    Public WeightI, WeightII, WeightSum As Double
    Private _Sys As DATAS
    ''' <summary>
    ''' AddList replaces this with a fresh Table on every call.
    ''' </summary>
    Public Table As Table
    Public Sub New(ByVal MySys As DATAS)
        _Sys = MySys
        Table = New Table(MySys)
    End Sub
    Private TotleAmountTitleHeight As Double
    Private _StructureID, _ConcreteID As String
    ''' <summary>
    ''' Concrete volumes used only in the summary text from Mergecell; the text lists both volumes
    ''' only in the 表示计算体积 mode with GridValume above 0.1, and otherwise prints just their sum.
    ''' </summary>
    Private _MainValume, _GridValume As Double
    Public Property StructureID As String
        Get
            Return _StructureID
        End Get
        Set(ByVal value As String)
            _StructureID = value
        End Set
    End Property
    Public Property ConcreteID As String
        Get
            Return _ConcreteID
        End Get
        Set(ByVal value As String)
            _ConcreteID = value
        End Set
    End Property
    Public Property MainValume As Double
        Get
            Return _MainValume
        End Get
        Set(ByVal value As Double)
            _MainValume = value
        End Set
    End Property
    Public Property GridValume As Double
        Get
            Return _GridValume
        End Get
        Set(ByVal value As Double)
            _GridValume = value
        End Set
    End Property
    ''' <summary>
    ''' Tableview is a scratch grid that only carries cell values from GetCell and Mergecell to
    ''' Table.GetCell.
    ''' </summary>
    Public Sub AddList(ByVal List As List, ByVal BasePt() As Double, ByVal Sample As List(Of BarSample))
        Dim Tableview As New DataGridView
        Tableview.AllowUserToAddRows = False

        ' GetTable must run first, because GetCell reads the per-bar arrays and Mergecell reads
        ' SameDiameter and BarCount.
        GetTable(Sample)
        Table = New Table(_Sys)
        Table.Title = SysCAD.IniText(0)
        Table.BasePt = BasePt

        ' Fills TableTitleData, which GetCell and Mergecell match against to locate each column,
        ' so it must come before both.
        CreateTableHeader()

        GetCell(Tableview)

        ' Appends the summary rows after the bar rows and cuts the grid's RowCount down to the
        ' rows in use.
        Mergecell(Tableview)
        Dim J As Integer
        For J = 0 To Table.ColumnCount - 1
            ' Grid column widths are set to four times the table column width before Table.GetCell
            ' reads the grid.
            Tableview.Columns(J).Width = Table.ColumnWidth(J) * 4
        Next
        Table.GetCell(Tableview)

        ' Sized from Table.RowCount only after Table.GetCell has read the grid; every row gets the
        ' configured height, the header twice that and the last row 3 more, so a height of 8 gives
        ' 16 and 11.
        ReDim Table.RowHeight(Table.RowCount - 1)
        For J = 0 To Table.RowCount - 1
            Table.RowHeight(J) = _Sys.SetTable.RowHeight
        Next
        Table.RowHeight(0) = _Sys.SetTable.RowHeight * 2
        Table.RowHeight(Table.RowCount - 1) = _Sys.SetTable.RowHeight + 3
        Table.GetList(List)
    End Sub
   
    ''' <summary>
    ''' Single lengths are rounded to 3 decimals, then scaled by 100 (Metric) or 1000 (英制), and the
    ''' total length divides by the same factor. Metric example: 2.3456 rounds to 2.346, so Length
    ''' is 234.6; Count 10 gives SumLength 23.46; diameter 12 weighs 0.888 per unit, so Weight
    ''' 20.83248 rounds to 20.8. For any other unit neither branch runs, so SumLength and Weight
    ''' stay 0.
    ''' </summary>
    Public Sub GetTable(ByVal Sample As List(Of Bar.BarSample))
        Dim I, K As Integer
        BarCount = Sample.Count
        ReDim Index(BarCount - 1), Diameter(BarCount - 1), FDiameter(BarCount - 1), Length(BarCount - 1), Count(BarCount - 1), UnitWeight(BarCount - 1), SumLength(BarCount - 1), Weight(BarCount - 1)
        WeightI = 0 : WeightII = 0 : WeightSum = 0
        For i = 0 To Sample.Count - 1
            Index(i) = Sample(i).Data.Index
            Diameter(i) = Sample(i).Data.Diameter
            Length(i) = FormatNumber(Sample(i).SumLength, 3)
            If _Sys.Unit = DrawingUnit.cm Then
                Length(i) = Length(i) * 100

            ElseIf _Sys.Unit = DrawingUnit.mm Then
                Length(i) = Length(i) * 1000

            End If
            Count(i) = Sample(i).Count
            If _Sys.Unit = DrawingUnit.cm Then
                SumLength(i) = Count(i) * Length(i) / 100

            ElseIf _Sys.Unit = DrawingUnit.mm Then
                SumLength(i) = Count(i) * Length(i) / 1000

            End If
            ' Rounding comes before the weight product, so Weight is computed from the 2-decimal
            ' total length.
            SumLength(i) = FormatNumber(SumLength(i), 2)
            UnitWeight(i) = GetPerWeight(Diameter(i))
            Weight(i) = UnitWeight(i) * SumLength(i)
            Weight(i) = FormatNumber(Weight(i), 1)
            ' The prefix changes at 12, but the weight split below is at 10, so a diameter of 11
            ' takes the IniText(20) prefix and counts toward WeightII.
            If Diameter(i) >= 12 Then
                FDiameter(i) = SysCAD.IniText(14) & Diameter(i)
            Else
                FDiameter(i) = SysCAD.IniText(20) & Diameter(i)
            End If
            If Diameter(i) <= 10 Then
                WeightI = WeightI + Weight(i)
            Else
                WeightII = WeightII + Weight(i)
            End If
        Next
        WeightSum = WeightI + WeightII

        '统计直径相同钢筋的重量
        SameDiameter = Maths.Array.RejectSame(Diameter)
        Maths.Array.MintoMax(SameDiameter)
        ReDim SameDiameterWeight(UBound(SameDiameter))
        Dim TempSum As Double
        ' For each entry of SameDiameter, the Weight of every bar whose Diameter equals it is
        ' added in.
        For I = 0 To UBound(SameDiameter)
            TempSum = 0
            For K = 0 To UBound(Diameter)
                If Diameter(K) = SameDiameter(I) Then
                    TempSum = TempSum + Weight(K)
                End If
            Next
            SameDiameterWeight(I) = TempSum
        Next
    End Sub

#Region "创建表头"
    Private TableTitleData As New List(Of String)
    Private TableColumnData As New List(Of Double)
    Private TableColumnAlignment As New List(Of acAlignment)
    Private TableColumnReadOnly As New List(Of Boolean)
    ''' <summary>
    ''' Rebuilds the column lists on every call. The sample, unit-weight and grand-total columns are
    ''' added only when their configured width exceeds 0.1, so column positions shift with the
    ''' settings.
    ''' </summary>
    Private Sub CreateTableHeader()
        TableTitleData = New List(Of String)
        TableColumnData = New List(Of Double)
        TableColumnAlignment = New List(Of acAlignment)
        TableColumnReadOnly = New List(Of Boolean)
        TableTitleData.Add(SysCAD.IniText(26))
        TableColumnData.Add(_Sys.SetTable.IndexWidth)
        TableColumnAlignment.Add(acAlignment.MiddleCenter)
        TableColumnReadOnly.Add(False)
        TableTitleData.Add(SysCAD.IniText(34)) '直径
        TableColumnData.Add(_Sys.SetTable.DiamWidth)
        TableColumnAlignment.Add(acAlignment.MiddleCenter)
        TableColumnReadOnly.Add(False)
        If _Sys.SetTable.SampleWidth > 0.1 Then
            TableTitleData.Add(SysCAD.IniText(42)) '详图
            TableColumnData.Add(_Sys.SetTable.SampleWidth)
            TableColumnAlignment.Add(acAlignment.MiddleCenter)
            TableColumnReadOnly.Add(False)
        End If
        TableTitleData.Add(SysCAD.IniText(50)) '单根长度
        TableColumnData.Add(_Sys.SetTable.OneLengthWidth)
        TableColumnAlignment.Add(acAlignment.MiddleCenter)
        TableColumnReadOnly.Add(False)
        TableTitleData.Add(SysCAD.IniText(60)) '根数
        TableColumnData.Add(_Sys.SetTable.CountWidth)
        TableColumnAlignment.Add(acAlignment.MiddleCenter)
        TableColumnReadOnly.Add(False)
        TableTitleData.Add(SysCAD.IniText(68)) '总长度
        TableColumnData.Add(_Sys.SetTable.SumLengthWidth)
        TableColumnAlignment.Add(acAlignment.MiddleCenter)
        ' From the total-length column onward, every column is marked read-only.
        TableColumnReadOnly.Add(True)
        If _Sys.SetTable.PerWeightWidth > 0.1 Then
            TableTitleData.Add(SysCAD.IniText(76)) '单位重量
            TableColumnData.Add(_Sys.SetTable.PerWeightWidth)
            TableColumnAlignment.Add(acAlignment.MiddleCenter)
            TableColumnReadOnly.Add(True)

        End If
        TableTitleData.Add(SysCAD.IniText(84)) '总重
        TableColumnData.Add(_Sys.SetTable.SumWeightWidth)
        TableColumnAlignment.Add(acAlignment.MiddleCenter)
        TableColumnReadOnly.Add(True)
        If _Sys.SetTable.TotleAmountWidth > 0.1 Then
            TableTitleData.Add(SysCAD.IniText(92)) '总计
            TableColumnData.Add(_Sys.SetTable.TotleAmountWidth)
            TableColumnAlignment.Add(acAlignment.MiddleCenter)
            TableColumnReadOnly.Add(True)
        End If
        Table.ColumnCount = TableTitleData.Count
        ReDim Table.ColumnWidth(TableTitleData.Count - 1), Table.ColumnReadOnly(TableTitleData.Count - 1), Table.ColumnAlignment(TableTitleData.Count - 1)
        Dim I As Integer
        For I = 0 To TableTitleData.Count - 1
            Table.ColumnWidth(I) = TableColumnData(I)
            Table.ColumnReadOnly(I) = TableColumnReadOnly(I)
            Table.ColumnAlignment(I) = TableColumnAlignment(I)
        Next
    End Sub
#End Region
    ''' <summary>
    ''' 获取表头单元格
    ''' </summary>
    ''' <param name="DataT"></param>
    ''' <remarks></remarks>
    Public Sub GetCell(ByVal DataT As DataGridView)
        Dim I, J As Integer
        Dim SumLengthTemp As String = SysCAD.IniText(100)
        If _Sys.Unit = DrawingUnit.mm Then
            SumLengthTemp = SysCAD.IniText(112)
        End If
        ' The scratch grid gets room for the header, the bars, the per-diameter rows and the
        ' summary row here, and Mergecell later trims it. Row 0 is the header, and bar J goes to
        ' row J + 1.
        DataT.RowCount = Math.Max(100, BarCount + UBound(SameDiameter) + 3)
        DataT.ColumnCount = TableTitleData.Count
        ' A column is filled only when its title equals the IniText entry of a Case, so columns
        ' that match no Case, such as the sketch column, stay empty. Both length headers get the
        ' unit suffix chosen above: IniText(112) for 英制 and IniText(100) otherwise.
        For I = 0 To TableTitleData.Count - 1
            Select Case TableTitleData(I)
                Case SysCAD.IniText(124) '编号
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(132)
                Case SysCAD.IniText(146) '直径
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(154)
                Case SysCAD.IniText(172) '单根长度
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(180) & SumLengthTemp
                Case SysCAD.IniText(190) '总长度
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(200) & SumLengthTemp
                Case SysCAD.IniText(212) '根数
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(220)
                Case SysCAD.IniText(228) '重量
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(236)

                Case SysCAD.IniText(252) '单位重量
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(260)

                Case SysCAD.IniText(282) '总重
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(290)

                Case SysCAD.IniText(308) '总计
                    DataT.Rows(0).Cells(I).Value = SysCAD.IniText(316)

            End Select
        Next
        ' Values come from the arrays GetTable filled; the grand-total column has no Case here and
        ' is left to the merged cell from Mergecell.
        For J = 0 To BarCount - 1
            For I = 0 To TableTitleData.Count - 1
                Select Case TableTitleData(I)
                    Case SysCAD.IniText(324) '编号
                        DataT.Rows(J + 1).Cells(I).Value = Index(J)
                    Case SysCAD.IniText(332) '直径
                        DataT.Rows(J + 1).Cells(I).Value = FDiameter(J)
                    Case SysCAD.IniText(340) '单根长度
                        DataT.Rows(J + 1).Cells(I).Value = Length(J)
                    Case SysCAD.IniText(350) '根数
                        DataT.Rows(J + 1).Cells(I).Value = Count(J)
                    Case SysCAD.IniText(358) '总长度
                        DataT.Rows(J + 1).Cells(I).Value = SumLength(J)
                    Case SysCAD.IniText(366) '单位重量
                        DataT.Rows(J + 1).Cells(I).Value = UnitWeight(J)
                    Case SysCAD.IniText(374) '总重
                        DataT.Rows(J + 1).Cells(I).Value = Weight(J)

                End Select
            Next
        Next

    End Sub 
    ''' <summary>
    ''' J tracks the next free grid row and ends as the grid's row count. With WeightForDiameter on,
    ''' one row per SameDiameter entry follows the bar rows, merged across the middle columns. The
    ''' merge starts at column 3 with a sketch column or 2 without, and ends at ColumnCount - 3 with
    ''' a grand-total column or ColumnCount - 2 without.
    ''' </summary>
    Private Sub Mergecell(ByVal e As DataGridView)
        Dim I, J As Integer
        J = BarCount + 1 '添加起始行
        Dim UnionCell As UnionCell
        Dim SumWeight, WeightD10, WeightB10 As Double
        If _Sys.SetTable.WeightForDiameter = True Then
            For I = 0 To UBound(SameDiameter)
                UnionCell = New UnionCell
                UnionCell.Enable = True
                UnionCell.TopRowID = J
                UnionCell.LowRowID = J
                If _Sys.SetTable.SampleWidth > 0.001 Then
                    UnionCell.LeftColumnID = 3
                Else
                    UnionCell.LeftColumnID = 2
                End If
                If _Sys.SetTable.TotleAmountWidth > 0.1 Then
                    UnionCell.RightColumnID = Table.ColumnCount - 3
                Else
                    UnionCell.RightColumnID = Table.ColumnCount - 2
                End If
                For K = 0 To TableTitleData.Count - 1
                    If TableTitleData(K) = SysCAD.IniText(382) Then
                        e.Rows(J).Cells(K).Value = SysCAD.IniText(390) & SameDiameter(I)
                    End If
                    If TableTitleData(K) = SysCAD.IniText(396) Then
                        e.Rows(J).Cells(K).Value = SysCAD.IniText(406)
                    End If
                    If TableTitleData(K) = SysCAD.IniText(418) Then
                        ' Adds the waste allowance to each diameter's weight: a weight of 100 with
                        ' AddPercent 5 shows as 105.0.
                        SumWeight = SameDiameterWeight(I) * (1 + _Sys.SetTable.AddPercent / 100)
                        e.Rows(J).Cells(K).Value = FormatNumber(SumWeight, 1)
                    End If
                Next
                Table.Union.Add(UnionCell)
                J = J + 1
            Next
        End If
        Dim SPt As String
        SPt = ""
        ' Both values come back with the waste allowance included and rounded to one decimal.
        GetDiameterWeight(WeightD10, WeightB10)
        Dim SCon As String = ""
        TotleAmountTitleHeight = _Sys.SetTable.RowHeight
        ' With a grand-total column, the summary goes into one merged cell covering that column
        ' from row 1 to the last used row, so no row is added; without it, a full-width row J is
        ' appended and J grows by one.
        If _Sys.SetTable.TotleAmountWidth > 0.1 Then
            ' Lists main volume, grid volume and their sum only in the 表示计算体积 mode with GridValume
            ' above 0.1; otherwise only the sum appears.
            If _Sys.SetTable.ConcreteAmount = ConcreteAmountID.分离隔板数量 And GridValume > 0.1 Then
                SCon = StructureID & ConcreteID & SysCAD.IniText(426) & MainValume & SysCAD.IniText(436) & ConcreteID & SysCAD.IniText(450) & GridValume & SysCAD.IniText(460) & StructureID & ConcreteID & SysCAD.IniText(470) & MainValume + GridValume & SysCAD.IniText(484)
            Else
                SCon = StructureID & ConcreteID & SysCAD.IniText(492) & MainValume + GridValume & SysCAD.IniText(506)
            End If
            UnionCell = New UnionCell
            UnionCell.Enable = True
            UnionCell.TopRowID = 1
            UnionCell.LowRowID = J - 1
            UnionCell.LeftColumnID = Table.ColumnCount - 1
            UnionCell.RightColumnID = Table.ColumnCount - 1
            ' The weight text depends on which totals exceed 0.01: only the larger-diameter total,
            ' only the up-to-10 total, or both plus their sum. When both are below 0.01, SPt stays
            ' empty and only the concrete text follows the separator.
            If WeightD10 < 0.01 And WeightB10 > 0.01 Then SPt = SysCAD.IniText(514) & WeightB10 & SysCAD.IniText(538)
            If WeightB10 < 0.01 And WeightD10 > 0.01 Then SPt = SysCAD.IniText(546) & WeightD10 & SysCAD.IniText(570)
            If WeightB10 > 0.01 And WeightD10 > 0.01 Then SPt = SysCAD.IniText(578) & WeightD10 & SysCAD.IniText(602) & WeightB10 & SysCAD.IniText(632) & WeightD10 + WeightB10 & SysCAD.IniText(654)
            If SCon <> "" Then SPt = SPt & SysCAD.IniText(662) & SCon
            UnionCell.TextString = SPt
            UnionCell.Alignment = acAlignment.MiddleLeft
            Table.Union.Add(UnionCell)

        Else
            If _Sys.SetTable.ConcreteAmount = ConcreteAmountID.分离隔板数量 And GridValume > 0.1 Then
                SCon = StructureID & ConcreteID & SysCAD.IniText(668) & MainValume & SysCAD.IniText(676) & ConcreteID & SysCAD.IniText(692) & GridValume & SysCAD.IniText(700) & ConcreteID & SysCAD.IniText(712) & MainValume + GridValume & SysCAD.IniText(724)

            Else
                SCon = StructureID & _ConcreteID & SysCAD.IniText(732) & MainValume + GridValume & SysCAD.IniText(744)
            End If

            UnionCell = New UnionCell
            UnionCell.Enable = True
            UnionCell.TopRowID = J
            UnionCell.LowRowID = J
            UnionCell.LeftColumnID = 0
            UnionCell.RightColumnID = Table.ColumnCount - 1
            If WeightD10 < 0.01 And WeightB10 > 0.01 Then
                SPt = SysCAD.IniText(752) & WeightB10 & SysCAD.IniText(778)
            ElseIf WeightB10 < 0.01 And WeightD10 > 0.01 Then
                SPt = SysCAD.IniText(786) & WeightD10 & SysCAD.IniText(812)
            ElseIf WeightB10 > 0.01 And WeightD10 > 0.01 Then
                SPt = SysCAD.IniText(820) & WeightD10 & SysCAD.IniText(842) & WeightB10 & SysCAD.IniText(872) & WeightD10 + WeightB10 & SysCAD.IniText(894)
            End If
            If SCon <> "" Then SPt = SPt & SysCAD.IniText(902) & SCon
            UnionCell.TextString = SPt
            Table.Union.Add(UnionCell)
            '具体值
            TotleAmountTitleHeight = 2 * _Sys.SetTable.RowHeight
            J = J + 1
        End If

        ' Trims the grid from 100 rows to the J rows written: header, bars, per-diameter rows and,
        ' without a grand-total column, the summary row.
        e.RowCount = J

    End Sub
    ''' <summary>
    ''' Finds each sample's row by comparing its Index with the first cell of rows 1 onward; RowID
    ''' stays -1 when nothing matches. The sketch's bounding box is scaled to fit the sample cell
    ''' less 6 in width and 2 in height, then centered. Example: SampleWidth 36, SampleHeight 8 and
    ''' a 300 by 20 sketch give scale min(30/300, 6/20) = 0.1, so CX = 18 - 15 = 3 and CY = 4 - 1 =
    ''' 3.
    ''' </summary>
    Public Sub GetInTableSampleInsertPt(ByVal Sample() As Bar.BarSample, ByVal BasePt() As Double)
        Dim I, IR As Integer
        Dim CX, CY As Double
        Dim Temp As Double
        Dim Max, Min As Entity.Point
        Dim W, H As Double
        Dim RowID As Integer

        For I = 0 To UBound(Sample)
            RowID = -1
            For IR = 1 To Table.RowCount - 1
                If Sample(I).Index = Table.Rows(IR)(0) Then
                    RowID = IR
                    Exit For
                End If
            Next
            If RowID = -1 Then Continue For
            Temp = 1
            Max = Sample(I).DetailLine.GetMaxPt
            Min = Sample(I).DetailLine.GetMinPt
            W = Max.Pt(0) - Min.Pt(0)
            H = Max.Pt(1) - Min.Pt(1)

            Temp = Math.Min(((_Sys.SetTable.SampleWidth - 6) / W), ((_Sys.SetTable.SampleHeight - 2) / H))
            ' _Sys.ScaleK is shared state that is overwritten for every sample, so after the loop
            ' it holds the last sample's scale.
            _Sys.ScaleK = Temp
            CY = _Sys.SetTable.SampleHeight / 2 - H * _Sys.ScaleK / 2
            CX = _Sys.SetTable.SampleWidth / 2 - W * _Sys.ScaleK / 2

            ' Subtracting Min times the scale brings the sketch's lower-left corner to the cell
            ' origin before the centering offset is added.
            Sample(I).InsertPt(0) = BasePt(0) + Table.ColumnX(2) - Min.Pt(0) * _Sys.ScaleK + CX
            Sample(I).InsertPt(1) = BasePt(1) + Table.RowY(RowID + 1) - Min.Pt(1) * _Sys.ScaleK + CY

        Next
    End Sub

    ''' <summary>
    ''' Sums the weights of bars up to diameter 10 and above 10 through 0/1 flags, applies the
    ''' AddPercent allowance to both and rounds to one decimal. Example: a 5.0 bar of diameter 8 and
    ''' a 20.8 bar of diameter 12 with AddPercent 10 give 5.5 and 22.9.
    ''' </summary>
    Private Sub GetDiameterWeight(ByRef WeightD10 As Double, ByRef WeightB10 As Double)
        WeightD10 = 0 : WeightB10 = 0
        Dim D10, B10 As Short
        For i = 0 To BarCount - 1
            If Diameter(i) <= 10 Then
                D10 = 1 : B10 = 0
            Else
                D10 = 0 : B10 = 1
            End If
            WeightD10 = WeightD10 + D10 * Weight(i)
            WeightB10 = WeightB10 + B10 * Weight(i)
        Next
        WeightD10 = (1 + _Sys.SetTable.AddPercent / 100) * WeightD10
        WeightB10 = (1 + _Sys.SetTable.AddPercent / 100) * WeightB10
        WeightD10 = FormatNumber(WeightD10, 1)
        WeightB10 = FormatNumber(WeightB10, 1)

    End Sub
#Region "单位重量"
    ''' <summary>
    ''' 根据直径获取单位重量
    ''' </summary>
    ''' <param name="Diameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPerWeight(ByVal Diameter As Integer) As Double
        ' Diameters listed here get a fixed unit weight, and any other diameter leaves the result
        ' at 0.
        Select Case Diameter
            Case 25 : GetPerWeight = 3.85
            Case 28 : GetPerWeight = 4.83
            Case 32 : GetPerWeight = 6.31
            Case 36 : GetPerWeight = 7.99
            Case 40 : GetPerWeight = 9.87
            Case 50 : GetPerWeight = 15.42
            Case 6 : GetPerWeight = 0.222
            Case 8 : GetPerWeight = 0.395
            Case 10 : GetPerWeight = 0.617
            Case 12 : GetPerWeight = 0.888
            Case 14 : GetPerWeight = 1.21
            Case 16 : GetPerWeight = 1.58
            Case 18 : GetPerWeight = 2
            Case 20 : GetPerWeight = 2.47
            Case 22 : GetPerWeight = 2.98
        End Select
        ' Comparing a Double with Nothing tests for 0, so the formula runs only for unlisted
        ' diameters. For diameter 30: Atan(1) is about 0.7854, times 3 squared is 7.0686, and
        ' times 0.785 is 5.549 after rounding to three decimals.
        If GetPerWeight = Nothing Then GetPerWeight = FormatNumber(Math.Atan(1) * ((Diameter / 10) ^ 2) * 0.785, 3)

    End Function

#End Region
End Class
