Imports Entity
Imports System.Windows.Forms

Public Class Table

    ''' <summary>
    ''' Merged-cell definitions; GetUnion reads only the entries whose Enable is True, and GetText
    ''' draws their TextString across the merged area.
    ''' </summary>
    Public Union As List(Of UnionCell)

    ''' <summary>
    ''' this array is width of each column
    ''' </summary>
    ''' <remarks></remarks>
    Public ColumnWidth() As Double
    ''' <summary>
    ''' One height per row, in drawing units; GetRowY stacks these downward from BasePt to get the
    ''' row boundaries.
    ''' </summary>
    Public RowHeight() As Double

    ''' <summary>
    ''' Per-column text alignment and rotation, indexed by column; GetText pads both arrays to the
    ''' column count, so missing entries read as the enum's zero value and 0.
    ''' </summary>
    Public ColumnAlignment() As Entity.Text.acAlignment
    Public ColumnRotation() As Double

    ''' <summary>
    ''' Per-column grid read-only flags; GetDataGridview pads this array to ColumnCount, so missing
    ''' entries are False.
    ''' </summary>
    Public ColumnReadOnly() As Boolean
    ''' <summary>
    ''' Cell text, indexed as Rows(row)(column); GetText and Write expect each list to hold
    ''' ColumnCount entries.
    ''' </summary>
    Public Rows() As List(Of String)

    ''' <summary>
    ''' Boundary coordinates set by GetList: RowCount+1 Y values and ColumnCount+1 X values, so cell
    ''' (r, c) spans RowY(r) to RowY(r+1) and ColumnX(c) to ColumnX(c+1).
    ''' </summary>
    Public RowY() As Double
    Public ColumnX() As Double

    ''' <summary>
    ''' Suppression flags sized (RowCount, ColumnCount) upper bounds, so there is one spare index in
    ''' each direction. LeftLine(r, c) set means the horizontal line at the top of row r over column
    ''' c is not drawn; UpLine(r, c) set means the vertical line at the left of column c within row
    ''' r is not drawn.
    ''' </summary>
    Private LeftLine(,) As Boolean
    Private UpLine(,) As Boolean

    ''' <summary>
    ''' Top-left corner of the table as X, Y, Z. Rows grow toward smaller Y, columns toward larger
    ''' X.
    ''' </summary>
    Public BasePt() As Double

    ''' <summary>
    ''' The system data is kept for GetFai, which reads its drawing settings. BasePt starts at the
    ''' origin.
    ''' </summary>
    Public Sub New(ByVal MySys As SystemData.Datas)
        USys = MySys
        Union = New List(Of UnionCell)
        BasePt = New Double(2) {}
    End Sub

    Private USys As SystemData.Datas

    Private o_FileName As String
    Public Property FileName() As String
        Get
            Return o_FileName
        End Get
        Set(ByVal value As String)
            o_FileName = value
        End Set
    End Property

    Private o_Title As String
    Public Property Title() As String
        Get
            Return o_Title
        End Get
        Set(ByVal value As String)
            o_Title = value
        End Set
    End Property

    ''' <summary>
    ''' This getter and the ones below replace a stored 0 with a default and keep it, so setting 0
    ''' reads back as the default (text 3 and 2, counts 1, row heights 5).
    ''' </summary>
    Private o_TitleTextHeight As Double
    Public Property TitleTextHeight() As Double
        Get
            If o_TitleTextHeight = 0 Then o_TitleTextHeight = 3.0#
            Return o_TitleTextHeight
        End Get
        Set(ByVal value As Double)
            o_TitleTextHeight = value
        End Set
    End Property

    Private o_TextHeight As Double
    Public Property TextHeight() As Double
        Get
            If o_TextHeight = 0 Then o_TextHeight = 2.0#
            Return o_TextHeight
        End Get
        Set(ByVal value As Double)
            o_TextHeight = value
        End Set
    End Property


    ''' <summary>
    ''' Because 0 reads back as 1, RowCount and ColumnCount are never 0 after a get; only negative
    ''' values make the count checks elsewhere fail.
    ''' </summary>
    Private o_RowCount As Integer
    Public Property RowCount() As Integer
        Get
            If o_RowCount = 0 Then o_RowCount = 1
            Return o_RowCount
        End Get
        Set(ByVal value As Integer)
            o_RowCount = value
        End Set
    End Property

    Private o_ColumnCount As Integer
    Public Property ColumnCount() As Integer
        Get
            If o_ColumnCount = 0 Then o_ColumnCount = 1
            Return o_ColumnCount
        End Get
        Set(ByVal value As Integer)
            o_ColumnCount = value
        End Set
    End Property

    ''' <summary>
    ''' Default height for the first row; GetRowHeight and GetDataGridview use it for row 0 only.
    ''' </summary>
    Private o_RowHeight0 As Double
    Public Property RowHeight0() As Double
        Get
            If o_RowHeight0 = 0 Then o_RowHeight0 = 5.0#
            Return o_RowHeight0
        End Get
        Set(ByVal value As Double)
            o_RowHeight0 = value
        End Set
    End Property

    ''' <summary>
    ''' Default height for every row after the first, applied by GetRowHeight.
    ''' </summary>
    Private o_RowHeight1 As Double
    Public Property RowHeight1() As Double
        Get
            If o_RowHeight1 = 0 Then o_RowHeight1 = 5.0#
            Return o_RowHeight1
        End Get
        Set(ByVal value As Double)
            o_RowHeight1 = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the string that GetColumnWidth parses, with a "~" before each width. Example: widths
    ''' 10 and 50 give "~10~50". Returns an empty string when no widths exist.
    ''' </summary>
    Function GetColumnWidthString() As String
        If ColumnWidth Is Nothing Then Return ""
        Dim STR As String = ""
        Dim I As Int32
        For I = 0 To UBound(ColumnWidth)
            STR &= "~" & ColumnWidth(I)
        Next
        Return STR
    End Function
    ''' <summary>
    ''' Fills ColumnWidth with exactly ColumnCount entries from a "~"-separated list. Short lists
    ''' are padded with zeros, and each zero width takes the width of the column on its left.
    ''' </summary>
    Sub GetColumnWidth(ByVal STR As String)

        If STR = "" Then STR = "~10~50~50~50~50~50~50~50" ''mac dinh cua bang ke

        Dim I As Int32
        ' ReDim Preserve cuts off extra parsed values or pads the list with zeros, so indexes up
        ' to ColumnCount-1 are always valid below.
        Dim Width() As Double = Maths.Array.ApartDouble(STR, True)
        ReDim Preserve Width(ColumnCount - 1)

        ReDim ColumnWidth(ColumnCount - 1)
        ColumnWidth(0) = Width(0)
        ' Example with ColumnCount 4: if the parser yields 12, 0, 30, the zero and the padded slot
        ' inherit from the left, giving 12, 12, 30, 30. A leading zero becomes 10 instead.
        If ColumnWidth(0) = 0 Then ColumnWidth(0) = 10
        For I = 1 To ColumnCount - 1
            ColumnWidth(I) = Width(I)
            If ColumnWidth(I) = 0 Then ColumnWidth(I) = ColumnWidth(I - 1)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds RowHeight for RowCount rows: the first row gets RowHeight0 and all others get
    ''' RowHeight1.
    ''' </summary>
    Sub GetRowHeight()
        ReDim RowHeight(RowCount - 1)
        RowHeight(0) = RowHeight0
        For I As Int32 = 1 To RowCount - 1
            RowHeight(I) = RowHeight1
        Next
    End Sub

    ''' <summary>
    ''' Writes the whole table into List. The boundaries are computed first because every drawing
    ''' step needs them, and GetUnion must run before the row and column lines because those steps
    ''' read its suppression flags.
    ''' </summary>
    Sub GetList(ByVal List As Entity.List)
        ''Tim cac toa do
        RowY = GetRowY()
        ColumnX = GetColumnX()

        ''ve cac o union, sau do chi ve cac duong ngang va doc treo tu cac o union do
        GetUnion()

        GetTitle(List, RowY, ColumnX)
        GetFrame(List, RowY, ColumnX)
        GetRowLine(List, RowY, ColumnX)
        GetColumnLine(List, RowY, ColumnX)
        GetText(List, RowY, ColumnX)
    End Sub

    ''' <summary>
    ''' Takes the size, cell text and sizes from the grid. Pixel sizes are divided by 4 to get
    ''' drawing units, for example a 200-pixel column becomes 50 wide, which mirrors the multiply by
    ''' 4 in GetDataGridview.
    ''' </summary>
    Sub GetCell(ByVal DataA As DataGridView)
        ' An empty grid leaves the table unchanged.
        If DataA.RowCount = 0 OrElse DataA.ColumnCount = 0 OrElse DataA.Rows(0).IsNewRow Then Exit Sub

        RowCount = DataA.RowCount
        If DataA.Rows(DataA.RowCount - 1).IsNewRow Then RowCount = DataA.RowCount - 1
        ColumnCount = DataA.ColumnCount

        Dim D(,) As String = SystemData.EditDataGridView.GetAllData(DataA)

        If D Is Nothing = False Then ReDim Rows(RowCount - 1)

        ReDim RowHeight(RowCount - 1)
        For I As Int32 = 0 To RowCount - 1
            RowHeight(I) = DataA.Rows(I).Height / 4
        Next

        ReDim ColumnWidth(ColumnCount - 1)
        For I As Int32 = 0 To ColumnCount - 1
            ColumnWidth(I) = DataA.Columns(I).Width / 4
        Next

        For I As Int32 = 0 To RowCount - 1
            Rows(I) = New List(Of String)

            For J As Int32 = 0 To ColumnCount - 1
                Rows(I).Add(D(I, J))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Pushes the table into a grid, creating the grid if none is passed. Sizes are multiplied by 4
    ''' to get pixels.
    ''' </summary>
    Sub GetDataGridview(ByRef DataA As DataGridView)
        If RowCount = 0 Or ColumnCount = 0 Then Exit Sub
        If DataA Is Nothing Then DataA = New DataGridView
        DataA.RowCount = RowCount
        DataA.ColumnCount = ColumnCount

        ' The first row's height comes from RowHeight0, while later rows come from the RowHeight
        ' array.
        DataA.Rows(0).Height = RowHeight0 * 4

        For I As Int32 = 1 To RowCount - 1
            DataA.Rows(I).Height = RowHeight(I) * 4
        Next

        Dim J As Int32
        ' Padding both arrays to ColumnCount keeps the loop from running past their ends. A width
        ' of 0 becomes 10, which is 40 pixels.
        ReDim Preserve ColumnReadOnly(ColumnCount - 1)
        ReDim Preserve ColumnWidth(ColumnCount - 1)
        For I As Int32 = 0 To ColumnCount - 1
            If ColumnWidth(I) = 0 Then ColumnWidth(I) = 10

            DataA.Columns(I).Width = ColumnWidth(I) * 4
            DataA.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            DataA.Columns(I).ReadOnly = ColumnReadOnly(I)
            DataA.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Each stored row is copied into the grid row with the same index, cell by cell, for as
        ' many values as that row holds.
        If Rows Is Nothing = False Then
            For I As Int32 = 0 To UBound(Rows)
                For J = 0 To Rows(I).Count - 1
                    DataA.Rows(I).Cells(J).Value = Rows(I)(J)
                Next
            Next
        End If

        ' The row count is then raised by one, which leaves an empty row at the bottom for
        ' entering new data.
        DataA.BringToFront()

        ''add them mot dong (for add row)
        DataA.RowCount = RowCount + 1
    End Sub

#Region " Ham to chuc ghi vao list  "
    ''' <summary>
    ''' sẽ dựa vào height của Row và Column để tính tọa độ cho table
    ''' mảng này chứa (n+1) phần tử để tính ra 2 điểm đầu cuối của tung column
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetRowY() As Double()
        ' Returns Nothing when no heights exist, and GetFrame then skips drawing. Example: base Y
        ' 100 and heights 5, 5 give boundaries 100, 95, 90.
        If RowHeight Is Nothing Then Return Nothing
        Dim I As Int32
        Dim ReturnValue(UBound(RowHeight) + 1) As Double
        ReturnValue(0) = BasePt(1)
        For I = 0 To UBound(RowHeight)
            ReturnValue(I + 1) = ReturnValue(I) - RowHeight(I)
        Next

        Return ReturnValue
    End Function
    ''' <summary>
    ''' sẽ dựa vào height của Row và Column để tính tọa độ cho table
    ''' mảng này chứa (n+1) phần tử để tính ra 2 điểm trái phải của tung row
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetColumnX() As Double()
        ' Works the same way along X: base X 0 and widths 10, 50 give boundaries 0, 10, 60.
        If ColumnWidth Is Nothing Then Return Nothing
        Dim I As Int32
        Dim ReturnValue(UBound(ColumnWidth) + 1) As Double
        ReturnValue(0) = BasePt(0)
        For I = 0 To UBound(ColumnWidth)
            ReturnValue(I + 1) = ReturnValue(I) + ColumnWidth(I)
        Next

        Return ReturnValue
    End Function
    ''' <summary>
    ''' Places the title block centred over the full table width, 3 units above the top boundary.
    ''' Nothing is drawn when the title is empty.
    ''' </summary>
    Private Sub GetTitle(ByVal List As Entity.List, ByVal RowY() As Double, ByVal ColumnX() As Double)
        If Title = "" Or ColumnX Is Nothing Then Exit Sub

        Dim SpaceX As Double = ColumnX(UBound(ColumnX)) - ColumnX(0)
        Dim Pt(2) As Double
        Pt(0) = ColumnX(0) + SpaceX / 2
        Pt(1) = RowY(0) + 3

        Dim SectionTitle As New Block.SectionTitle(Pt, Title, TextHeight + 1.5, 2, 0, 0.6)
        SectionTitle.TextType = Block.TitleTextType.混合
        List.PLines.Add(SectionTitle.Pline)
        List.Lines.Add(SectionTitle.Line)

        ' A copy of the block's text is added with its own style and a height one unit above
        ' TextHeight, so the block's text is not changed.
        Dim TextA As Entity.Text = SectionTitle.TextA.Copy
        TextA.TextStyle = "Standard1"
        TextA.Height = TextHeight + 1
        List.Texts.Add(TextA)
    End Sub
    ''' <summary>
    ''' Draws the outer border as a closed polyline of width 0.5 from BasePt, using the total height
    ''' and width taken from the boundary arrays.
    ''' </summary>
    Private Sub GetFrame(ByVal List As Entity.List, ByVal RowY() As Double, ByVal ColumnX() As Double)
        If RowY Is Nothing Or ColumnX Is Nothing Then Exit Sub

        Dim PL As New Entity.Pline
        Dim Pt As Entity.Point
        Dim H As Double = RowY(0) - RowY(UBound(RowY))  ''tim chieu cao
        Dim W As Double = ColumnX(UBound(ColumnX)) - ColumnX(0) ''tim chieu rong

        Pt = New Entity.Point
        Pt.Pt = BasePt.Clone
        PL.Pts.Add(Pt)

        Pt = New Entity.Point
        Pt.Pt(0) = BasePt(0)
        Pt.Pt(1) = BasePt(1) - H
        PL.Pts.Add(Pt)

        Pt = New Entity.Point
        Pt.Pt(0) = BasePt(0) + W
        Pt.Pt(1) = BasePt(1) - H
        PL.Pts.Add(Pt)

        Pt = New Entity.Point
        Pt.Pt(0) = BasePt(0) + W
        Pt.Pt(1) = BasePt(1)
        PL.Pts.Add(Pt)

        ' The first point is added again at the end so the outline closes back on its start.
        PL.Pts.Add(PL.Pts(0))
        PL.ConstantWidth = 0.5
        PL.Layer = "Khung"
        List.PLines.Add(PL)
    End Sub
    ''' <summary>
    ''' Turns each enabled merge into suppressed grid lines. Inside a merge spanning rows T..L and
    ''' columns A..B, the vertical lines at columns A+1..B are hidden for rows T..L, and the
    ''' horizontal lines at rows T+1..L are hidden for columns A..B. The merge's outer edges stay
    ''' visible.
    ''' </summary>
    Private Sub GetUnion()
        ' The arrays are rebuilt on every call, so flags from earlier calls are cleared before
        ' the merges set them again.
        ReDim LeftLine(RowCount, ColumnCount)
        ReDim UpLine(RowCount, ColumnCount)

        If Union.Count = 0 Then Exit Sub

        For I As Int32 = 0 To Union.Count - 1
            If Union(I).Enable = True Then
                For J As Int32 = Union(I).TopRowID To Union(I).LowRowID
                    For K As Int32 = Union(I).LeftColumnID + 1 To Union(I).RightColumnID
                        Dim NRow As Int32 = J
                        Dim NColumn As Int32 = K

                        UpLine(NRow, NColumn) = True
                    Next
                Next
            End If
        Next

        For I As Int32 = 0 To Union.Count - 1
            If Union(I).Enable = True Then
                For J As Int32 = Union(I).TopRowID + 1 To Union(I).LowRowID
                    For K As Int32 = Union(I).LeftColumnID To Union(I).RightColumnID
                        Dim NRow As Int32 = J
                        Dim NColumn As Int32 = K
                        LeftLine(NRow, NColumn) = True
                    Next
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws the inner horizontal boundaries, from 1 to RowCount-1, splitting each one into runs of
    ''' columns whose LeftLine flag is clear. Example with 3 columns and LeftLine(1,1) set: row 1
    ''' gets one line from X0 to X1 and another from X2 to X3.
    ''' </summary>
    Private Sub GetRowLine(ByVal List As Entity.List, ByVal RowY() As Double, ByVal ColumnX() As Double)
        ' Any runtime error, such as an index out of range, is skipped and the loop carries on, so
        ' a bad entry drops only that piece of line.
        On Error Resume Next

        Dim I, J As Int32
        Dim LineA As New Entity.Line
        Dim Start As Boolean = False

        For I = 1 To UBound(RowY) - 1
            For J = 0 To UBound(ColumnX)
                If Start = False Then
                    ' A run starts at the first column, or where a suppressed column is followed
                    ' by a clear one.
                    If (J = 0 And LeftLine(I, J) = False) _
                    Or (J > 0 AndAlso (LeftLine(I, J - 1) = True And LeftLine(I, J) = False)) Then
                        LineA = New Entity.Line
                        LineA.Pt1(0) = ColumnX(J)
                        LineA.Pt1(1) = RowY(I)
                        Start = True
                    End If
                End If

                If Start = True Then
                    ' A run ends at the last boundary, or just before a suppressed column. Its end
                    ' X is then the right edge of column J.
                    If (J = UBound(ColumnX) AndAlso LeftLine(I, J) = False) _
                    Or (J < UBound(ColumnX) AndAlso (LeftLine(I, J + 1) = True And LeftLine(I, J) = False)) Then

                        LineA.Pt2(1) = RowY(I)
                        If J = UBound(ColumnX) Then
                            LineA.Pt2(0) = ColumnX(J)
                        Else
                            LineA.Pt2(0) = ColumnX(J + 1)
                        End If

                        Start = False
                        LineA.Layer = "000031-Bảng vẽ"
                        List.Lines.Add(LineA)
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Works like GetRowLine but turned sideways: each inner column boundary is walked down the
    ''' rows, and one vertical line is drawn for each run of rows whose UpLine flag is clear.
    ''' </summary>
    Private Sub GetColumnLine(ByVal List As Entity.List, ByVal RowY() As Double, ByVal ColumnX() As Double)
        On Error Resume Next

        Dim I, J As Int32
        Dim LineA As New Entity.Line
        Dim Start As Boolean = False

        For I = 1 To UBound(ColumnX) - 1
            For J = 0 To UBound(RowY)
                If Start = False Then
                    If (J = 0 AndAlso UpLine(J, I) = False) _
                    Or (J > 0 AndAlso (UpLine(J - 1, I) = True And UpLine(J, I) = False)) Then

                        LineA = New Entity.Line
                        LineA.Pt1(0) = ColumnX(I)
                        LineA.Pt1(1) = RowY(J)
                        Start = True
                    End If
                End If

                If Start = True Then
                    If (J = UBound(RowY) AndAlso UpLine(J, I) = False) _
                    Or (J < UBound(RowY) AndAlso (UpLine(J + 1, I) = True And UpLine(J, I) = False)) Then

                        LineA.Pt2(0) = ColumnX(I)
                        ' When the run stops before a suppressed row, the line ends at the bottom
                        ' of row J, which is RowY(J+1).
                        If J = UBound(RowY) Then
                            LineA.Pt2(1) = RowY(J)
                        Else
                            LineA.Pt2(1) = RowY(J + 1)
                        End If
                        LineA.Layer = "000031-Bảng vẽ"
                        List.Lines.Add(LineA)
                        Start = False
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Places the text of each non-empty cell, then the text of each enabled merge across its whole
    ''' area. Errors are skipped one by one, so a short row or a bad index loses only the affected
    ''' text.
    ''' </summary>
    Private Sub GetText(ByVal List As Entity.List, ByVal RowY() As Double, ByVal ColumnX() As Double)
        On Error Resume Next

        ' Padding to the column count makes sure every column index has an alignment and a
        ' rotation.
        ReDim Preserve ColumnAlignment(UBound(ColumnX) - 1)
        ReDim Preserve ColumnRotation(UBound(ColumnX) - 1)

        Dim Pt1(2), Pt2(2) As Double
        Dim StText As String
        Dim I, J As Int32
        Dim YM, Len, Ofsset, TextW As Double
        Dim FirstCharacter As Char
        Dim FaiA As GreekF
        Dim TextHeight2 As Double

        For I = 0 To UBound(ColumnX) - 1
            For J = 0 To UBound(RowY) - 1
                StText = ""
                If Rows(J)(I) Is Nothing = False AndAlso Rows(J)(I) <> "" Then
                    StText = Rows(J)(I)

                    ' This is the row height, which is used to centre the text vertically.
                    ' Example: a height-5 first row with text height 2 gets 2.4 (times 1.2), so
                    ' the offset is (5 - 2.4) / 2 = 1.3.
                    TextW = RowY(J) - RowY(J + 1)

                    If J = 0 Then TextHeight2 = TextHeight * 1.2 Else TextHeight2 = TextHeight
                    Ofsset = (TextW - TextHeight2) / 2
                    FirstCharacter = CChar(Left(StText, 1))


                    Pt1(0) = ColumnX(I)
                    Pt1(1) = RowY(J + 1)

                    Pt2(0) = ColumnX(I + 1)
                    Pt2(1) = RowY(J)

                    YM = (RowY(J) + RowY(J + 1)) / 2


                    ' Text starting with one of these three characters becomes a GreekF entity.
                    ' Its length is estimated as characters × height × 0.38.
                    If FirstCharacter = ChrW(216) Or FirstCharacter = ChrW(934) _
                    Or FirstCharacter = ChrW(966) Then
                        Len = Strings.Len(StText) * TextHeight2 * 0.38
                        FaiA = GetFai(StText)

                        ' For the GreekF, both left and right alignment place it 2 units in from
                        ' the cell's left edge. Any other alignment centres it using the estimated
                        ' length.
                        If ColumnAlignment(I) = Entity.Text.acAlignment.acAlignmentLeft Then
                            FaiA.InsertPt(0) = Pt1(0) + 2
                            FaiA.InsertPt(1) = Pt1(1) + Ofsset
                        ElseIf ColumnAlignment(I) = Entity.Text.acAlignment.acAlignmentRight Then
                            FaiA.InsertPt(0) = Pt1(0) + 2
                            FaiA.InsertPt(1) = Pt1(1) + Ofsset
                        Else
                            FaiA.InsertPt(0) = (Pt1(0) + Pt2(0)) / 2 - Len / 2
                            FaiA.InsertPt(1) = Pt1(1) + Ofsset
                        End If
                        List.FAIs.Add(FaiA)
                    Else ''Truong hop viet binh thuong
                        Dim Texts() As Entity.Text = GetAllText(StText, ColumnAlignment(I), Pt1, Pt2, TextHeight2, ColumnRotation(I))
                        For K As Int32 = 0 To UBound(Texts)
                            List.Texts.Add(Texts(K))
                        Next
                    End If
                End If
            Next
        Next


        ' Merge text uses the table text height and the merge's own alignment.
        If Union Is Nothing = False Then
            For I = 0 To Union.Count - 1
                If Union(I).Enable = True Then
                    StText = Union(I).TextString
                    ' The lower bound is the bottom of row LowRowID, and the right bound is the
                    ' right edge of column RightColumnID. These are the same as RowY(LowRowID+1)
                    ' and ColumnX(RightColumnID+1).
                    Pt1(0) = ColumnX(Union(I).LeftColumnID)
                    Pt1(1) = RowY(Union(I).LowRowID) - RowHeight(Union(I).LowRowID)

                    Pt2(0) = ColumnX(Union(I).RightColumnID) + ColumnWidth(Union(I).RightColumnID)
                    Pt2(1) = RowY(Union(I).TopRowID)

                    TextHeight2 = TextHeight

                    Dim AngleA As Double = ColumnRotation(Union(I).LeftColumnID)

                    Dim Alignment As Entity.Text.acAlignment = Union(I).Alignment

                    Dim Texts() As Entity.Text = GetAllText(StText, Alignment, Pt1, Pt2, TextHeight2, AngleA)
                    For K As Int32 = 0 To UBound(Texts)
                        List.Texts.Add(Texts(K))
                    Next
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Splits the text into lines and returns one Text per line. The block is centred vertically in
    ''' the box Pt1 (bottom-left) to Pt2 (top-right), with a line pitch of TextHeight+1.
    ''' </summary>
    Private Function GetAllText(ByVal TextString As String, ByVal alignment As Entity.Text.acAlignment, ByVal Pt1() As Double, ByVal Pt2() As Double, ByVal TextHeight As Double, ByVal Angle As Double) As Entity.Text()
        Dim StArray() As String = Maths.Array.GetStringFromEnterKey(TextString)
        Dim Y As Double = (Pt1(1) + Pt2(1)) / 2
        Dim Line As Int32
        Dim LenghtMax, ReturnPt As Double
        Dim W, SpaceW, X As Double

        Line = UBound(StArray) + 1
        W = Pt2(1) - Pt1(1)
        SpaceW = 0.5  ''Thay doi de sát pline.
        LenghtMax = 0.5
        ' Example: a box from Y 90 to 95 with one line of height 2 has pitch 3, so ReturnPt = 95 -
        ' (5 - 3) / 2 - 3 = 91, and the insert Y = 91 + 1.2 = 92.2.
        ReturnPt = Pt2(1) - (W - Line * (TextHeight + 1)) / 2 - (TextHeight + 1)


        ' Left and right alignment keep a 2-unit margin from the box edge. Any other alignment
        ' uses the box's horizontal centre.
        If alignment = Entity.Text.acAlignment.acAlignmentLeft Then
            X = Pt1(0) + 2
        ElseIf alignment = Entity.Text.acAlignment.acAlignmentRight Then
            X = Pt2(0) - 2
        Else
            X = (Pt1(0) + Pt2(0)) / 2
        End If

        Dim ReturnValue(Line - 1) As Entity.Text
        For I As Int32 = 0 To Line - 1
            ReturnValue(I) = New Entity.Text
            ReturnValue(I).TextString = StArray(I)
            ReturnValue(I).InsertPt = New Double(2) {}
            ReturnValue(I).InsertPt(0) = X
            ReturnValue(I).InsertPt(1) = ReturnPt - I * (TextHeight + 1) + TextHeight * 0.6
            ReturnValue(I).Height = TextHeight
            ReturnValue(I).Alignment = alignment
            ReturnValue(I).Angle = Angle
        Next

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Builds a GreekF whose height is TextHeight scaled by the ratio of the drawing settings
    ''' FaiHeight to DimTextH. The diameter comes from the text after its first character.
    ''' </summary>
    Function GetFai(ByVal F As String) As GreekF
        Dim FaiA As New Entity.GreekF
        FaiA.Height = (TextHeight / USys.SetDWG.DimTextH) * USys.SetDWG.FaiHeight
        FaiA.Angle = 0
        Try
            ' CInt rounds the number, so "12.5" after the symbol gives 12. A single-character
            ' string or non-numeric text throws, and the diameter falls back to 10.
            FaiA.Diameter = CInt(Right(F, Len(F) - 1))
        Catch ex As Exception
            FaiA.Diameter = 10
        End Try
        Return FaiA
    End Function
#End Region

#Region " Ham File   "
    ''' <summary>
    ''' Reads the fields in exactly the order Write puts them: title, text height, row count and
    ''' heights, column count with a width and alignment for each, the cells row by row, and the
    ''' merges.
    ''' </summary>
    Sub Input()
        FileOpen(11, FileName, OpenMode.Binary)
        Try
        ' Reading starts from the first byte of the file.
        Seek(11, 1)

        Dim I, J, Count As Int32
        Dim St As String
        Dim UnionA As UnionCell

        FileGetObject(11, Title)
        FileGetObject(11, TextHeight)
        FileGetObject(11, RowCount)
        ' Since the getter turns 0 into 1, these blocks also run when the file stored zero.
        If RowCount > 0 Then
            ReDim RowHeight(RowCount - 1)
            For I = 0 To RowCount - 1
                FileGetObject(11, RowHeight(I))
            Next
        End If

        FileGetObject(11, ColumnCount)
        If ColumnCount > 0 Then
            ReDim ColumnWidth(ColumnCount - 1)
            ReDim ColumnAlignment(ColumnCount - 1)
            For I = 0 To ColumnCount - 1
                FileGetObject(11, ColumnWidth(I))
                FileGetObject(11, ColumnAlignment(I))
            Next
        End If

        ''List
        If RowCount > 0 And ColumnCount > 0 Then
            ReDim Rows(RowCount - 1)
            For I = 0 To RowCount - 1
                Rows(I) = New List(Of String)
                For J = 0 To ColumnCount - 1
                    St = ""
                    FileGetObject(11, St)
                    Rows(I).Add(St)
                Next
            Next
        End If

        ' The merge list is replaced only when the file holds merges; with a count of 0 the
        ' existing list is kept.
        FileGetObject(11, Count)
        If Count > 0 Then
            Union = New List(Of UnionCell)
            For I = 0 To Count - 1
                UnionA = New UnionCell
                FileGetObject(11, UnionA.LeftColumnID)
                FileGetObject(11, UnionA.RightColumnID)
                FileGetObject(11, UnionA.TopRowID)
                FileGetObject(11, UnionA.LowRowID)
                FileGetObject(11, UnionA.TextString)
                FileGetObject(11, UnionA.Alignment)
                ' Write does not store Enable, so every merge that is read back is enabled.
                UnionA.Enable = True
                Union.Add(UnionA)
            Next
        End If

        Finally
            FileClose(11)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the table in the order Input reads it. Each array is padded to the current counts
    ''' first so that every index can be written.
    ''' </summary>
    Sub Write()
        FileOpen(12, FileName, OpenMode.Binary)
        Try

        Dim I, J As Int32
        Dim St As String
        FilePutObject(12, Title)
        FilePutObject(12, TextHeight)
        FilePutObject(12, RowCount)
        If RowCount > 0 Then
            ReDim Preserve RowHeight(RowCount - 1)
            For I = 0 To RowCount - 1
                FilePutObject(12, RowHeight(I))

            Next
        End If

        FilePutObject(12, ColumnCount)
        If ColumnCount > 0 Then
            ReDim Preserve ColumnWidth(ColumnCount - 1)
            ReDim Preserve ColumnAlignment(ColumnCount - 1)
            For I = 0 To ColumnCount - 1
                FilePutObject(12, ColumnWidth(I))
                FilePutObject(12, ColumnAlignment(I))
            Next
        End If

        ''list
        If RowCount > 0 And ColumnCount > 0 Then
            ' A missing row list or cell makes the lookup throw; the Catch leaves St as Nothing,
            ' so a value is still written for each slot and the layout stays aligned for Input.
            ReDim Preserve Rows(RowCount - 1)
            For I = 0 To RowCount - 1
                For J = 0 To ColumnCount - 1
                    St = Nothing
                    Try
                        St = Rows(I)(J)
                    Catch ex As Exception

                    End Try

                    FilePutObject(12, St)
                Next
            Next
        End If

        ' The merge count is written even when it is 0, because Input always reads it.
        Dim C As Int32 = 0
        If Union Is Nothing = False Then C = Union.Count
        FilePutObject(12, C)
        If C > 0 Then
            For I = 0 To C - 1
                Dim UnionA As UnionCell = Union(I)
                FilePutObject(12, UnionA.LeftColumnID)
                FilePutObject(12, UnionA.RightColumnID)
                FilePutObject(12, UnionA.TopRowID)
                FilePutObject(12, UnionA.LowRowID)

                FilePutObject(12, UnionA.TextString)
                FilePutObject(12, UnionA.Alignment)

            Next
        End If

        Finally
            FileClose(12)
        End Try
    End Sub
#End Region


End Class
