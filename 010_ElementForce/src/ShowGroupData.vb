Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Imports FormSet
Imports SystemData

''' <summary>
''' Builds read-only DataGridViews for a section's data and places each one in the GroupBox passed
''' in, usually after setting the box's caption. Every Show method follows the same path: it checks
''' the global giEdition to decide whether to draw at all, creates a grid with fixed columns and
''' widths, attaches a new ContextMenuStrip that is handed to CopyDataGridView, turns off column
''' sorting, and then fills rows from the data objects. The section-property tables compute each
''' part's first moment and parallel-axis term about the section's Y0 and end with a summary row.
''' The stress tables walk SecH's web levels and ask StressUsage for the stress at each level. The
''' methods share no state and can be called in any order, but every call adds a new grid to the box
''' and never removes grids added earlier.
''' </summary>
Public Class ShowGroupData
    ''' <summary>
    ''' Lists one row per longitudinal bar group: diameter, count, distance to side and level Yi,
    ''' taken straight from the SecXBar items without formatting.
    ''' </summary>
    Public Shared Sub ShowXbar(ByVal BarData As List(Of SecXBar), ByVal GroupBoxA As GroupBox)
        ' When giEdition is 1, nothing is drawn and the group box caption is left unchanged.
        If giEdition = 1 Then Exit Sub
        GroupBoxA.Text = "General bars:"
        Dim c As ContextMenuStrip

        Dim BarGrid As New DataGridView()
        BarGrid.ReadOnly = True
        BarGrid.RowHeadersVisible = False
        ' These five rows are only placeholders. If BarData is Nothing or empty, the grid keeps
        ' five blank rows. Otherwise the count is replaced by the number of items.
        BarGrid.RowCount = 5
        BarGrid.ColumnCount = 4
        BarGrid.ColumnHeadersHeight = 22
        BarGrid.Columns(0).Width = 60
        BarGrid.Columns(1).Width = 70
        BarGrid.Columns(2).Width = 70
        BarGrid.Columns(3).Width = 70

        BarGrid.Columns(0).HeaderText = "Φ(cm)" 'ø　φ
        BarGrid.Columns(1).HeaderText = "N"
        BarGrid.Columns(2).HeaderText = "ytoSide(cm)"
        BarGrid.Columns(3).HeaderText = "Yi(cm)"

        BarGrid.Width = 290 : BarGrid.Parent = GroupBoxA : BarGrid.Left = 50 : BarGrid.Top = 20
        c = New ContextMenuStrip
        BarGrid.ContextMenuStrip = c

        ' The new object is only given the menu and is not kept after this method returns; the
        ' menu stays attached to the grid through its ContextMenuStrip property.
        Dim NewColum As New CopyDataGridView(c)
        ' Sorting is turned off so that row order always matches the order of the list.
        For i As Integer = 0 To 3
            BarGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        If BarData IsNot Nothing AndAlso BarData.Count > 0 Then
            BarGrid.RowCount = BarData.Count
            For i As Integer = 0 To BarData.Count - 1
                BarGrid.Rows(i).Cells(0).Value = BarData(i).Diameter
                BarGrid.Rows(i).Cells(1).Value = BarData(i).Num
                BarGrid.Rows(i).Cells(2).Value = BarData(i).YiToSide
                BarGrid.Rows(i).Cells(3).Value = BarData(i).Yi
            Next
        End If
    End Sub
    ''' <summary>
    ''' Shows tendon data, and only when giEdition is exactly 2. For any other edition the method
    ''' returns without drawing anything or changing the caption.
    ''' </summary>
    Public Shared Sub ShowBinds(ByVal SecBinds As List(Of SecBind), ByVal RailWay As Boolean, ByVal GroupBoxA As GroupBox)
        If giEdition = 2 Then
            GroupBoxA.Text = "Trusses:"
            Dim c As ContextMenuStrip

            Dim SecBindGrid As New DataGridView()
            SecBindGrid.ReadOnly = True
            SecBindGrid.RowHeadersVisible = False
            SecBindGrid.RowCount = 5
            SecBindGrid.ColumnCount = 8
            SecBindGrid.Columns(0).Width = 40
            SecBindGrid.Columns(1).Width = 60
            SecBindGrid.Columns(2).Width = 60
            SecBindGrid.Columns(3).Width = 60
            SecBindGrid.Columns(4).Width = 60
            SecBindGrid.Columns(5).Width = 60
            SecBindGrid.Columns(6).Width = 60
            SecBindGrid.Columns(7).Width = 60

            SecBindGrid.Columns(0).HeaderText = "Type"
            SecBindGrid.Columns(1).HeaderText = "Ares(cm2)"
            SecBindGrid.Columns(2).HeaderText = "Num"
            SecBindGrid.Columns(3).HeaderText = "σ(MPa)"
            ' RailWay only changes the unit label on the two Fp headers. The fp_ and fp values
            ' written below are the same in both cases.
            If RailWay = False Then
                SecBindGrid.Columns(4).HeaderText = "Fp'(kN)"
                SecBindGrid.Columns(5).HeaderText = "Fp(kN)"
            Else
                SecBindGrid.Columns(4).HeaderText = "Fp'(Mpa)"
                SecBindGrid.Columns(5).HeaderText = "Fp(Mpa)"
            End If
            SecBindGrid.Columns(6).HeaderText = "Yi(cm)"
            SecBindGrid.Columns(7).HeaderText = "α°"
            SecBindGrid.ColumnHeadersHeight = 32

            SecBindGrid.Width = 480 : SecBindGrid.Height = 500 : SecBindGrid.Parent = GroupBoxA : SecBindGrid.Left = 20 : SecBindGrid.Top = 20
            c = New ContextMenuStrip
            SecBindGrid.ContextMenuStrip = c

            Dim NewColum As New CopyDataGridView(c)
            For i As Integer = 0 To 7
                SecBindGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            If SecBinds IsNot Nothing AndAlso SecBinds.Count > 0 Then
                SecBindGrid.RowCount = SecBinds.Count
                For i As Integer = 0 To SecBinds.Count - 1
                    SecBindGrid.Rows(i).Cells(0).Value = SecBinds(i).ShapeID
                    SecBindGrid.Rows(i).Cells(1).Value = SecBinds(i).Mat.Area
                    SecBindGrid.Rows(i).Cells(2).Value = SecBinds(i).Count
                    ' Stress is rounded to two decimals for display only, while fp_ and fp are
                    ' shown as they are stored.
                    SecBindGrid.Rows(i).Cells(3).Value = FormatNumber(SecBinds(i).Stress, 2)
                    SecBindGrid.Rows(i).Cells(4).Value = SecBinds(i).fp_
                    SecBindGrid.Rows(i).Cells(5).Value = SecBinds(i).fp
                    SecBindGrid.Rows(i).Cells(6).Value = FormatNumber(SecBinds(i).SecYi, 3)
                    ' SecAngle is converted from radians to degrees with the factor 180/3.14159.
                    ' For example, 0.0872665 rad gives about 5.00000°.
                    SecBindGrid.Rows(i).Cells(7).Value = FormatNumber(SecBinds(i).SecAngle * 180 / 3.14159, 5)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows one row per stirrup set: diameter, count in Z and spacing in X. The edition check and
    ''' empty-list handling are the same as in ShowXbar.
    ''' </summary>
    Public Shared Sub ShowHoopbar(ByVal BarData As List(Of SecHoop), ByVal GroupBoxA As GroupBox)
        If giEdition = 1 Then Exit Sub
        GroupBoxA.Text = "Stirrup:"
        Dim c As ContextMenuStrip

        Dim BarGrid As New DataGridView()
        BarGrid.ReadOnly = True
        BarGrid.RowHeadersVisible = False
        BarGrid.RowCount = 5
        BarGrid.ColumnCount = 3
        BarGrid.ColumnHeadersHeight = 22
        BarGrid.Columns(0).Width = 60
        BarGrid.Columns(1).Width = 80
        BarGrid.Columns(2).Width = 80

        BarGrid.Columns(0).HeaderText = "Φ(cm)" 'ø　φ
        BarGrid.Columns(1).HeaderText = "Z-N"
        BarGrid.Columns(2).HeaderText = "X-Space(cm)"

        BarGrid.Width = 290 : BarGrid.Parent = GroupBoxA : BarGrid.Left = 50 : BarGrid.Top = 20
        c = New ContextMenuStrip
        BarGrid.ContextMenuStrip = c

        Dim NewColum As New CopyDataGridView(c)
        For i As Integer = 0 To 2
            BarGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        If BarData IsNot Nothing AndAlso BarData.Count > 0 Then
            BarGrid.RowCount = BarData.Count
            For i As Integer = 0 To BarData.Count - 1
                BarGrid.Rows(i).Cells(0).Value = BarData(i).Diameter
                BarGrid.Rows(i).Cells(1).Value = BarData(i).Z_Count
                BarGrid.Rows(i).Cells(2).Value = BarData(i).X_Space
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows a single vertical prestress entry and not a list, so only the first row is ever
    ''' filled.
    ''' </summary>
    Public Shared Sub ShowPreV(ByVal BarData As SecPreV, ByVal GroupBoxA As GroupBox)
        If giEdition = 1 Then Exit Sub
        GroupBoxA.Text = "Preload vertical:"
        Dim c As ContextMenuStrip

        Dim BarGrid As New DataGridView()
        BarGrid.ReadOnly = True
        BarGrid.RowHeadersVisible = False
        BarGrid.RowCount = 5
        BarGrid.ColumnCount = 3
        BarGrid.ColumnHeadersHeight = 22
        BarGrid.Columns(0).Width = 60
        BarGrid.Columns(1).Width = 100
        BarGrid.Columns(2).Width = 100

        BarGrid.Columns(0).HeaderText = "Φ(cm)" 'ø　φ
        BarGrid.Columns(1).HeaderText = "Z-Count"
        BarGrid.Columns(2).HeaderText = "X-Space(cm)"

        BarGrid.Width = 290 : BarGrid.Parent = GroupBoxA : BarGrid.Left = 50 : BarGrid.Top = 20
        c = New ContextMenuStrip
        BarGrid.ContextMenuStrip = c

        Dim NewColum As New CopyDataGridView(c)
        For i As Integer = 0 To 2
            BarGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' The grid always has two rows. The first row holds the data and the second row stays
        ' blank.
        BarGrid.RowCount = 2
        ' A Z_Count of zero or less leaves both rows empty, so the table reads as having no
        ' vertical prestress.
        If BarData.Z_Count > 0 Then
            BarGrid.Rows(0).Cells(0).Value = BarData.Diameter
            BarGrid.Rows(0).Cells(1).Value = BarData.Z_Count
            BarGrid.Rows(0).Cells(2).Value = BarData.X_Space
        End If
    End Sub

    ''' <summary>
    ''' Builds the box-section property table, and only when giEdition is 1. Each trapezoid becomes
    ''' one row, followed by a summary row.
    ''' </summary>
    Public Shared Sub ShowSecM(ByVal Sec As SecProperty, ByVal GroupBoxA As GroupBox)
        If giEdition = 1 Then
            GroupBoxA.Text = "Box:"
            Dim BoxGrid As New DataGridView()
            BoxGrid.ReadOnly = True
            BoxGrid.RowHeadersVisible = False
            BoxGrid.RowCount = 5
            BoxGrid.ColumnCount = 11
            BoxGrid.ColumnHeadersHeight = 48
            BoxGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            BoxGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            BoxGrid.Columns(0).HeaderText = "Object"
            BoxGrid.Columns(1).HeaderText = "w1(m)"
            BoxGrid.Columns(2).HeaderText = "w2(m)"
            BoxGrid.Columns(3).HeaderText = "Height(m)"
            BoxGrid.Columns(4).HeaderText = "Y0(m)"
            BoxGrid.Columns(5).HeaderText = "Area(m2)"
            BoxGrid.Columns(6).HeaderText = "S(m3)"
            BoxGrid.Columns(7).HeaderText = "Yi"
            BoxGrid.Columns(8).HeaderText = "I0(m4)"
            BoxGrid.Columns(9).HeaderText = "Ia(m4)"
            BoxGrid.Columns(10).HeaderText = "Iz(m4)"

            For i As Integer = 0 To 10
                BoxGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                BoxGrid.Columns(i).Width = 66
            Next
            BoxGrid.Columns(0).Width = 40
            BoxGrid.Width = 720 : BoxGrid.Height = 180 : BoxGrid.Parent = GroupBoxA : BoxGrid.Left = 10 : BoxGrid.Top = 20

            Dim MeColumn As ContextMenuStrip
            MeColumn = New ContextMenuStrip
            BoxGrid.ContextMenuStrip = MeColumn
            Dim NewColum As New CopyDataGridView(MeColumn)

            ' ixc0 collects the sum of the parts' own inertias (I0) and ASum collects the sum of
            ' their parallel-axis terms (Ia). Both start at zero for every call.
            Dim ixc0 As Double, ASum As Double
            Dim AS1 As Double, AI0 As Double, AIZ As Double
            ' If there are no trapezoids, the grid keeps its five blank rows and no summary row is
            ' written.
            If Sec.Trapezoids IsNot Nothing AndAlso Sec.Trapezoids.Count > 0 Then
                Dim iRows As Integer = Sec.Trapezoids.Count
                ' One extra row is added for the summary, which goes at index iRows, directly
                ' after the last trapezoid.
                BoxGrid.RowCount = iRows + 1
                ' Every part is measured against the single reference level Sec.Y0. That is why
                ' the Yi column repeats the same value on every row.
                Dim ixc As Double = Sec.Y0
                For i As Integer = 0 To Sec.Trapezoids.Count - 1
                    ' AS1 is the part's first moment, area times centroid height. For example, an
                    ' area of 2.0 with centroid 1.5 gives S = 3.0.
                    AS1 = Sec.Trapezoids(i).Area * Sec.Trapezoids(i).CentroidY0
                    AI0 = Sec.Trapezoids(i).Iz
                    ' This is the parallel-axis term, area times the squared offset of the
                    ' centroid from Y0. With area 2.0, centroid 1.5 and Y0 1.0, it gives 2.0 ×
                    ' 0.5² = 0.5.
                    AIZ = Sec.Trapezoids(i).Area * (Sec.Trapezoids(i).CentroidY0 - ixc) ^ 2
                    BoxGrid.Rows(i).Cells(0).Value = i + 1
                    BoxGrid.Rows(i).Cells(1).Value = FormatNumber(Sec.Trapezoids(i).WidthLow, 3)
                    BoxGrid.Rows(i).Cells(2).Value = FormatNumber(Sec.Trapezoids(i).WidthTop, 3)
                    BoxGrid.Rows(i).Cells(3).Value = FormatNumber(Sec.Trapezoids(i).Height, 3)
                    BoxGrid.Rows(i).Cells(4).Value = FormatNumber(Sec.Trapezoids(i).CentroidY0, 3)
                    BoxGrid.Rows(i).Cells(5).Value = FormatNumber(Sec.Trapezoids(i).Area, 5)
                    BoxGrid.Rows(i).Cells(6).Value = FormatNumber(AS1, 5)
                    BoxGrid.Rows(i).Cells(7).Value = FormatNumber(ixc, 3)
                    BoxGrid.Rows(i).Cells(8).Value = FormatNumber(AI0, 5)
                    BoxGrid.Rows(i).Cells(9).Value = FormatNumber(AIZ, 5)
                    ' The Iz column is the part's inertia about Y0, own inertia plus transfer
                    ' term. Continuing the example with I0 = 0.1 gives 0.1 + 0.5 = 0.6.
                    BoxGrid.Rows(i).Cells(10).Value = FormatNumber(AI0 + AIZ, 5)
                    ixc0 += AI0
                    ASum += AIZ
                Next
                ' In the summary row, the area, S and Iz values come from the SecProperty totals.
                ' The I0 and Ia values are the sums built in this loop, so the two sources are not
                ' reconciled here.
                BoxGrid.Rows(iRows).Cells(0).Value = "∑"
                BoxGrid.Rows(iRows).Cells(5).Value = FormatNumber(Sec.A, 5)
                BoxGrid.Rows(iRows).Cells(6).Value = FormatNumber(Sec.SumS, 5)
                BoxGrid.Rows(iRows).Cells(7).Value = FormatNumber(ixc, 3)
                BoxGrid.Rows(iRows).Cells(8).Value = FormatNumber(ixc0, 5)
                BoxGrid.Rows(iRows).Cells(9).Value = FormatNumber(ASum, 5)
                BoxGrid.Rows(iRows).Cells(10).Value = FormatNumber(Sec.IZ, 5)
                BoxGrid.Rows(iRows).DefaultCellStyle.BackColor = Color.PeachPuff
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a transformed-section table, and only when giEdition is 2. Concrete trapezoids, bar
    ''' groups and tendons are each reduced to an equivalent area and first moment, and all are
    ''' referred to SecH.Y0.
    ''' </summary>
    Public Shared Sub ShowSecH(ByVal EleSec As EleSec, ByVal GroupBoxA As GroupBox)
        If giEdition <> 2 Then Exit Sub
        Dim SecH As SecProperty = EleSec.SecH
        GroupBoxA.Text = "Steel section:"
        Dim BoxGrid As New DataGridView()
        BoxGrid.ReadOnly = True
        BoxGrid.RowHeadersVisible = False
        BoxGrid.RowCount = 5
        BoxGrid.ColumnCount = 10
        BoxGrid.ColumnHeadersHeight = 48
        BoxGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        BoxGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        BoxGrid.Columns(0).HeaderText = "Object"
        BoxGrid.Columns(1).HeaderText = "Area"
        BoxGrid.Columns(2).HeaderText = "Yi(cm)"
        BoxGrid.Columns(3).HeaderText = "Area(m2)"
        BoxGrid.Columns(4).HeaderText = "S(m3)"
        BoxGrid.Columns(5).HeaderText = "y0(m)"
        BoxGrid.Columns(6).HeaderText = "I0(m4)"
        BoxGrid.Columns(7).HeaderText = "Ia(m4)"
        BoxGrid.Columns(8).HeaderText = "Iz(m4)"
        BoxGrid.Columns(9).HeaderText = "net concrete"

        For i As Integer = 0 To 9
            BoxGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            BoxGrid.Columns(i).Width = 70
        Next
        BoxGrid.Columns(0).Width = 40
        BoxGrid.Width = 720 : BoxGrid.Height = 180 : BoxGrid.Parent = GroupBoxA : BoxGrid.Left = 10 : BoxGrid.Top = 20

        Dim MeColumn As ContextMenuStrip
        MeColumn = New ContextMenuStrip
        BoxGrid.ContextMenuStrip = MeColumn
        Dim NewColum As New CopyDataGridView(MeColumn)

        Dim ixc0 As Double, ASum As Double
        Dim AS1 As Double, AI0 As Double, AIZ As Double, AN As Double
        Dim Index As Integer
        If SecH.Trapezoids IsNot Nothing AndAlso SecH.Trapezoids.Count > 0 Then
            ' The row count is the trapezoids, plus any bar groups, plus any tendons, plus one
            ' summary row. For example, 4 trapezoids, 2 bar groups and 3 tendons give 10 rows.
            Dim iRows As Integer = SecH.Trapezoids.Count
            If EleSec.SecBar IsNot Nothing AndAlso EleSec.SecBar.Count > 0 Then
                iRows += EleSec.SecBar.Count
            End If
            ' A non-null empty tendon list adds zero rows, so this check stays consistent with the
            ' later loop that needs Count > 0.
            If EleSec.SecBind IsNot Nothing Then
                iRows += EleSec.SecBind.Count
            End If
            ' The summary row ends up at Index after all three loops, which is exactly iRows. This
            ' holds only because each loop advances Index once per row.
            BoxGrid.RowCount = iRows + 1

            ' Index starts at zero and is shared by all three loops, so bars follow concrete and
            ' tendons follow bars in one continuous table.
            Dim ixc As Double = SecH.Y0
            For i As Integer = 0 To SecH.Trapezoids.Count - 1
                AS1 = SecH.Trapezoids(i).Area * SecH.Trapezoids(i).CentroidY0
                AI0 = SecH.Trapezoids(i).Iz
                AIZ = SecH.Trapezoids(i).Area * (SecH.Trapezoids(i).CentroidY0 - ixc) ^ 2

                ' The numbering in column 0 restarts at 1 in each group. Column 9 names the group,
                ' so the rows can still be told apart.
                BoxGrid.Rows(Index).Cells(0).Value = i + 1
                BoxGrid.Rows(Index).Cells(1).Value = "Concrete"
                BoxGrid.Rows(Index).Cells(2).Value = FormatNumber(SecH.Trapezoids(i).CentroidY0, 3)
                BoxGrid.Rows(Index).Cells(3).Value = FormatNumber(SecH.Trapezoids(i).Area, 5)
                BoxGrid.Rows(Index).Cells(4).Value = FormatNumber(AS1, 5)
                BoxGrid.Rows(Index).Cells(5).Value = FormatNumber(ixc, 3)
                BoxGrid.Rows(Index).Cells(6).Value = FormatNumber(AI0, 5)
                BoxGrid.Rows(Index).Cells(7).Value = FormatNumber(AIZ, 5)
                BoxGrid.Rows(Index).Cells(8).Value = FormatNumber(AI0 + AIZ, 5)
                BoxGrid.Rows(Index).Cells(9).Value = "Concrete"
                Index += 1
                ASum += AIZ
                ixc0 += AI0
            Next
            ' Bars are added only when a concrete trapezoid exists, because the whole table
            ' depends on the trapezoid check above.
            If EleSec.SecBar IsNot Nothing AndAlso EleSec.SecBar.Count > 0 Then
                For i As Integer = 0 To EleSec.SecBar.Count - 1
                    ' The equivalent area is na times the total bar area Num·π·d²/4, scaled down
                    ' by 1,000,000. For example, na 6, 10 bars and d 20 give 6 × 10 × 314.16 /
                    ' 1,000,000 ≈ 0.01885.
                    AN = EleSec.MainMat.na * EleSec.SecBar(i).Num * EleSec.SecBar(i).Diameter ^ 2 * 3.1416 / 4 / 1000000
                    AS1 = AN * EleSec.SecBar(i).Yi
                    ' A bar's own inertia is taken as zero. Its I0 cell is left blank, and its Iz
                    ' equals its transfer term alone.
                    AI0 = 0
                    AIZ = AN * (EleSec.SecBar(i).Yi - ixc) ^ 2
                    BoxGrid.Rows(Index).Cells(0).Value = i + 1
                    BoxGrid.Rows(Index).Cells(1).Value = EleSec.MainMat.na
                    BoxGrid.Rows(Index).Cells(2).Value = FormatNumber(EleSec.SecBar(i).Yi, 3)
                    BoxGrid.Rows(Index).Cells(3).Value = FormatNumber(AN, 5)
                    BoxGrid.Rows(Index).Cells(4).Value = FormatNumber(AS1, 5)
                    BoxGrid.Rows(Index).Cells(5).Value = FormatNumber(ixc, 3)
                    BoxGrid.Rows(Index).Cells(6).Value = ""
                    BoxGrid.Rows(Index).Cells(7).Value = FormatNumber(AIZ, 5)
                    BoxGrid.Rows(Index).Cells(8).Value = FormatNumber(AI0 + AIZ, 5)
                    BoxGrid.Rows(Index).Cells(9).Value = "Bars"
                    Index += 1
                    ASum += AIZ
                    ixc0 += AI0
                Next
            End If
            If EleSec.SecBind IsNot Nothing AndAlso EleSec.SecBind.Count > 0 Then
                For i As Integer = 0 To EleSec.SecBind.Count - 1
                    ' at0 is the modulus ratio of the tendon material to the main material. It
                    ' plays the same role for tendons as na does for bars.
                    Dim at0 As Double = EleSec.SecBind(i).Mat.Ep / EleSec.MainMat.E
                    ' The tendon's equivalent area is at0 × Count × Area, scaled down by
                    ' 1,000,000. For example, at0 0.95, 4 strands and area 140 give about
                    ' 0.000532.
                    AN = at0 * EleSec.SecBind(i).Count * EleSec.SecBind(i).Area / 1000000
                    AS1 = AN * EleSec.SecBind(i).SecYi
                    AI0 = 0
                    AIZ = AN * (EleSec.SecBind(i).SecYi - ixc) ^ 2
                    BoxGrid.Rows(Index).Cells(0).Value = i + 1
                    BoxGrid.Rows(Index).Cells(1).Value = FormatNumber(at0, 4)
                    BoxGrid.Rows(Index).Cells(2).Value = FormatNumber(EleSec.SecBind(i).SecYi, 3)
                    BoxGrid.Rows(Index).Cells(3).Value = FormatNumber(AN, 5)
                    BoxGrid.Rows(Index).Cells(4).Value = FormatNumber(AS1, 5)
                    BoxGrid.Rows(Index).Cells(5).Value = FormatNumber(ixc, 3)
                    BoxGrid.Rows(Index).Cells(6).Value = ""
                    BoxGrid.Rows(Index).Cells(7).Value = FormatNumber(AIZ, 5)
                    BoxGrid.Rows(Index).Cells(8).Value = FormatNumber(AI0 + AIZ, 5)
                    BoxGrid.Rows(Index).Cells(9).Value = "Trusses"
                    Index += 1
                    ASum += AIZ
                    ixc0 += AI0
                Next
            End If
            ' As in ShowSecM, the area, S and Iz values come from SecH's totals, while I0 and Ia
            ' are the sums from all three loops.
            BoxGrid.Rows(Index).Cells(0).Value = "∑"
            BoxGrid.Rows(Index).Cells(3).Value = FormatNumber(SecH.A, 5)
            BoxGrid.Rows(Index).Cells(4).Value = FormatNumber(SecH.SumS, 5)
            BoxGrid.Rows(Index).Cells(5).Value = FormatNumber(ixc, 3)
            BoxGrid.Rows(Index).Cells(6).Value = FormatNumber(ixc0, 5)
            BoxGrid.Rows(Index).Cells(7).Value = FormatNumber(ASum, 5)
            BoxGrid.Rows(Index).Cells(8).Value = FormatNumber(SecH.IZ, 5)
            BoxGrid.Rows(Index).DefaultCellStyle.BackColor = Color.PeachPuff
        End If

    End Sub
    ''' <summary>
    ''' Lists a stress at each web level of SecH, computed by StressUsage.GetS0 from the whole
    ''' EleSec. This method does not set the caption of GroupBoxB.
    ''' </summary>
    Public Shared Sub ShowSecHS(ByVal EleSec As EleSec, ByVal GroupBoxB As GroupBox)
        If giEdition = 1 Then Exit Sub

        Dim SecH As SecProperty = EleSec.SecH

        Dim SecH_Grid As New DataGridView()
        SecH_Grid.ReadOnly = True
        SecH_Grid.RowHeadersVisible = False

        SecH_Grid.RowCount = 5
        SecH_Grid.ColumnCount = 7
        SecH_Grid.ColumnHeadersHeight = 48
        SecH_Grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        SecH_Grid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        SecH_Grid.Columns(0).HeaderText = "Objects"
        SecH_Grid.Columns(1).HeaderText = "y(from Top)(cm)"
        SecH_Grid.Columns(2).HeaderText = "y(from Bottom)(cm)"
        SecH_Grid.Columns(3).HeaderText = "Width(cm)"
        SecH_Grid.Columns(4).HeaderText = "h1(cm)"
        SecH_Grid.Columns(5).HeaderText = "h2(cm)"
        SecH_Grid.Columns(6).HeaderText = "Stress(MPa)"
        For j As Integer = 0 To 6
            SecH_Grid.Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        SecH_Grid.Columns(0).Width = 70
        SecH_Grid.Columns(1).Width = 100
        SecH_Grid.Columns(2).Width = 100
        SecH_Grid.Columns(3).Width = 100
        SecH_Grid.Columns(4).Width = 100
        SecH_Grid.Columns(5).Width = 100
        SecH_Grid.Columns(6).Width = 120
        SecH_Grid.Width = 720 : SecH_Grid.Height = 180 : SecH_Grid.Parent = GroupBoxB : SecH_Grid.Left = 10 : SecH_Grid.Top = 20


        Dim MeColumn As ContextMenuStrip
        MeColumn = New ContextMenuStrip
        SecH_Grid.ContextMenuStrip = MeColumn
        Dim NewColum As New CopyDataGridView(MeColumn)

        ' With no web levels, the grid keeps its five blank rows.
        If SecH.WebYi IsNot Nothing AndAlso SecH.WebYi.Length > 0 Then
            ' UBound + 2 equals the number of levels plus one, so one blank row always remains
            ' after the last level.
            SecH_Grid.RowCount = UBound(SecH.WebYi) + 2
            Dim S0 As Double
            Dim W1 As Double
            Dim Y1 As Double
            Dim Y0 As Double = SecH.Y0
            Dim Y As Double, W As Double
            For i As Integer = 0 To UBound(SecH.WebYi)
                Y = SecH.WebYi(i)
                ' WebWidth is read with the same index as WebYi, so it must have at least as many
                ' entries.
                W = SecH.WebWidth(i)
                ' W1 is the distance down from SecTopY to this level, and Y1 is the height of this
                ' level above SecH.Y0. For example, with a top of 200, a level at 150 and Y0 at
                ' 90, W1 is 50 and Y1 is 60.
                W1 = EleSec.SecTopY - Y
                Y1 = Y - Y0
                ' The returned value is converted with CDbl before formatting to five decimals.
                S0 = CDbl(StressUsage.GetS0(EleSec, Y))
                SecH_Grid.Rows(i).Cells(0).Value = i + 1
                SecH_Grid.Rows(i).Cells(1).Value = FormatNumber(Y0, 3)
                SecH_Grid.Rows(i).Cells(2).Value = FormatNumber(Y, 3)
                SecH_Grid.Rows(i).Cells(3).Value = FormatNumber(W, 3)
                SecH_Grid.Rows(i).Cells(4).Value = FormatNumber(W1, 3)
                SecH_Grid.Rows(i).Cells(5).Value = FormatNumber(Y1, 3)
                SecH_Grid.Rows(i).Cells(6).Value = FormatNumber(S0, 5)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Has the same layout as ShowSecHS: levels, widths and Y0 still come from SecH, but the stress
    ''' at each level is taken from EleSec.SecV through StressUsage.GetSn.
    ''' </summary>
    Public Shared Sub ShowSecVS(ByVal EleSec As EleSec, ByVal GroupBoxB As GroupBox)
        If giEdition = 1 Then Exit Sub

        Dim SecH As SecProperty = EleSec.SecH

        Dim SecV_Grid As New DataGridView()
        SecV_Grid.ReadOnly = True
        SecV_Grid.RowHeadersVisible = False
        SecV_Grid.RowCount = 5
        SecV_Grid.ColumnCount = 7
        SecV_Grid.ColumnHeadersHeight = 48
        SecV_Grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        SecV_Grid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        SecV_Grid.Columns(0).HeaderText = "Objects"
        SecV_Grid.Columns(1).HeaderText = "y(from Top)(cm)"
        SecV_Grid.Columns(2).HeaderText = "y(from Bottom)(cm)"
        SecV_Grid.Columns(3).HeaderText = "Web width(cm)"
        SecV_Grid.Columns(4).HeaderText = "h1(cm)"
        SecV_Grid.Columns(5).HeaderText = "h2(cm)"
        SecV_Grid.Columns(6).HeaderText = "Stress(MPa)"
        For j As Integer = 0 To 6
            SecV_Grid.Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        SecV_Grid.Columns(0).Width = 70
        SecV_Grid.Columns(1).Width = 100
        SecV_Grid.Columns(2).Width = 100
        SecV_Grid.Columns(3).Width = 100
        SecV_Grid.Columns(4).Width = 100
        SecV_Grid.Columns(5).Width = 100
        SecV_Grid.Columns(6).Width = 120
        SecV_Grid.Width = 720 : SecV_Grid.Height = 180 : SecV_Grid.Parent = GroupBoxB : SecV_Grid.Left = 10 : SecV_Grid.Top = 20


        Dim MeColumn As ContextMenuStrip
        MeColumn = New ContextMenuStrip
        SecV_Grid.ContextMenuStrip = MeColumn
        Dim NewColum As New CopyDataGridView(MeColumn)

        ' Same row rule as ShowSecHS: one row per web level plus a trailing blank row, or five
        ' blank rows when there are no levels.
        If SecH.WebYi IsNot Nothing AndAlso SecH.WebYi.Length > 0 Then
            SecV_Grid.RowCount = UBound(SecH.WebYi) + 2
            Dim Sn As Double
            Dim W1 As Double
            Dim Y1 As Double
            Dim Y0 As Double = SecH.Y0
            Dim Y As Double, W As Double
            For i As Integer = 0 To UBound(SecH.WebYi)
                Y = SecH.WebYi(i)
                W = SecH.WebWidth(i)
                W1 = EleSec.SecTopY - Y
                Y1 = Y - Y0
                ' The third argument is passed as Nothing, so every level is evaluated with the
                ' same call shape and only Y changes.
                Sn = CDbl(StressUsage.GetSn(EleSec.SecV, Y, Nothing))
                SecV_Grid.Rows(i).Cells(0).Value = i + 1
                SecV_Grid.Rows(i).Cells(1).Value = FormatNumber(Y0, 3)
                SecV_Grid.Rows(i).Cells(2).Value = FormatNumber(Y, 3)
                SecV_Grid.Rows(i).Cells(3).Value = FormatNumber(W, 3)
                SecV_Grid.Rows(i).Cells(4).Value = FormatNumber(W1, 3)
                SecV_Grid.Rows(i).Cells(5).Value = FormatNumber(Y1, 3)
                SecV_Grid.Rows(i).Cells(6).Value = FormatNumber(Sn, 5)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Every member is Shared and the constructor does nothing, so an instance carries no state.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
