Imports Maths.Functions
Imports Maths.Geometry
Imports Entity
Imports System.Windows.Forms

Public Class ReadTable

    ''' <summary>
    ''' Reads the drawing's lines and texts, takes descending row boundaries from horizontal lines
    ''' or text positions, and ascending column boundaries from near-vertical lines. Each text goes
    ''' into the cell whose boundaries strictly enclose its centre point, and the joined cell texts
    ''' are written into DataA with one grid row per row band and one column per column band.
    ''' </summary>
    Public Shared Sub GetTable(ByVal MyForm As Form, ByVal DataA As DataGridView, ByVal GetLineRaw As Boolean, ByRef Title As String)
        Dim rdw As New ReadDrawing(MyForm)
        Dim Entities As List = rdw.ReadingEntities
        Dim Texts As List(Of Text) = Entities.Texts
        Dim Lines As List(Of Line) = Entities.Lines
        '-----------------------------------------------------1
        '   先把所有图上的文字进行处理
        '计算文字平均高度
        Dim TextH As Double = 0
        For i As Integer = 0 To Texts.Count - 1
            TextH += Texts(i).Height
        Next
        ' With no texts TextH stays 0; both row-boundary helpers take it ByRef and may overwrite
        ' it before it is used as the column tolerance below.
        If Texts.Count > 0 Then TextH /= Texts.Count

        Dim TextRowYi() As Double ' 存放行纵坐标的线
        If GetLineRaw Then
            TextRowYi = GetLineRowYi(Lines, TextH)    '   优先找表线，这样文字错位也不至于造成比较严重的后果
        Else
            TextRowYi = GetTextRowYi(Texts, TextH)    '   根据文字位置找表分线
        End If
        If Lines.Count = 0 OrElse TextRowYi Is Nothing Then
            MsgBox("没有形成表格的线条")
            Exit Sub
        End If

        '   再合并列的线
        Dim ColumnXi(Lines.Count - 1) As Double '存放可能的列纵坐标的线
        Dim LColumnXi As Integer = 0
        For i As Integer = 0 To Lines.Count - 1
            Dim lx As Double = Lines(i).Length
            Dim dy As Double = Math.Abs(Lines(i).Pt1(0) - Lines(i).Pt2(0))
            ' dy here holds the x difference, so this keeps near-vertical lines: a line of length
            ' 100 qualifies when its ends differ in x by less than 0.5.
            If dy < lx / 200 Then
                ColumnXi(LColumnXi) = Lines(i).Pt1(0)
                LColumnXi += 1
            End If
        Next i
        If LColumnXi = 0 Then
            MsgBox("没有形成表格的线条")
            Exit Sub
        End If
        ReDim Preserve ColumnXi(0 To LColumnXi - 1)
        '   合并相近的值
        ColumnXi = Maths.Array.RejectSame(ColumnXi, TextH / 2)
        '   排序
        Maths.Array.MintoMax(ColumnXi)

        Dim MinX As Double = 1.0E+20
        Dim MaxX As Double = -1.0E+20
        '   整理文字的坐标
        For i As Integer = 0 To Texts.Count - 1
            Dim pt() As Double = Texts(i).CenterPt
            Dim x As Double = pt(0)
            If MinX > x Then MinX = x
            If MaxX < x Then MaxX = x
            ' TextRowYi(0) is the top boundary, so Title ends up as the last text in list order
            ' whose insertion point lies above the table.
            If Texts(i).InsertPt(1) > TextRowYi(0) Then
                Title = Texts(i).TextString
            End If
        Next i
        '   增加两条列线
        If MaxX - TextH > ColumnXi(UBound(ColumnXi)) Then
            ReDim Preserve ColumnXi(0 To UBound(ColumnXi) + 1)
            ColumnXi(UBound(ColumnXi)) = MaxX + 100000
        End If
        If MinX + TextH < ColumnXi(0) Then
            ReDim Preserve ColumnXi(0 To UBound(ColumnXi) + 1)
            ' The left boundary is appended at the end and reaches index 0 only through the sort
            ' that follows.
            ColumnXi(UBound(ColumnXi)) = MinX - 100000
        End If
        '   排序----先由小到大
        Maths.Array.MintoMax(ColumnXi)
        '-----------------------------------------------------
        '   只保留有线的单元格，去除线外多余的单元格
        Dim Celltext(UBound(ColumnXi) - 1, UBound(TextRowYi) - 1) As String
        ' Both arrays are indexed (column, row), with one band fewer than the boundaries on each
        ' axis.
        Dim CelltextList(UBound(ColumnXi) - 1, UBound(TextRowYi) - 1) As List(Of Text)
        For J As Integer = 0 To UBound(ColumnXi) - 1
            For I As Integer = 0 To UBound(TextRowYi) - 1
                CelltextList(J, I) = New List(Of Text)
            Next
        Next
        Dim LRow, Lcolumn As Integer
        For i As Integer = 0 To Texts.Count - 1
            Dim pt() As Double = Texts(i).CenterPt
            Dim x As Double = pt(0)
            Dim y As Double = pt(1)
            ' -100 means not found; a centre outside all bands, or lying exactly on a boundary
            ' because of the strict comparisons, is left out of every cell.
            LRow = -100
            Lcolumn = -100

            For j As Integer = 1 To UBound(TextRowYi)
                ' Needs TextRowYi in descending order: with boundaries 100, 90 and 80, a centre at
                ' y 85 fails for j = 1 and matches for j = 2, giving row 1.
                If y > TextRowYi(j) And y < TextRowYi(j - 1) Then
                    LRow = j - 1
                    Exit For
                End If
            Next j
            For k As Integer = 1 To UBound(ColumnXi)
                If x > ColumnXi(k - 1) And x < ColumnXi(k) Then
                    Lcolumn = k - 1
                    Exit For
                End If
            Next
            If Lcolumn >= 0 And LRow >= 0 Then CelltextList(Lcolumn, LRow).Add(Texts(i))

        Next i
        '-----------------------------------------------------
        For J As Integer = 0 To UBound(ColumnXi) - 1
            For I As Integer = 0 To UBound(TextRowYi) - 1
                Celltext(J, I) = ""
                If CelltextList(J, I).Count > 0 Then
                    For K As Integer = 0 To CelltextList(J, I).Count - 1
                        ' Texts in one cell are joined in list order, each followed by vbCrLf, so
                        ' a filled cell always ends with a line break.
                        Celltext(J, I) = String.Concat(Celltext(J, I), CelltextList(J, I)(K).TextString, vbCrLf)
                    Next K
                End If
            Next
        Next J
        '   根据需要的单元格的多少设置行数----------------------
        Dim ColumnW(UBound(ColumnXi) - 1) As Double
        For J As Integer = 0 To UBound(ColumnXi) - 1
            Dim l As Integer = 0
            For I As Integer = 0 To UBound(TextRowYi) - 1
                If l < Len(Celltext(J, I)) Then l = Len(Celltext(J, I))
            Next I
            ' Width is ten units per character of the longest cell string, line breaks included:
            ' "ABC" plus vbCrLf has length 5, giving 50.
            ColumnW(J) = l * 5 * 2
        Next J
        If TextRowYi IsNot Nothing Then
            DataA.RowCount = UBound(TextRowYi)
            For i As Integer = 0 To DataA.RowCount - 1
                DataA.Rows(i).Height = 21
            Next i
        End If
        If ColumnXi IsNot Nothing Then
            DataA.ColumnCount = UBound(ColumnXi)
            For i As Integer = 0 To DataA.ColumnCount - 1
                DataA.Columns(i).Width = Math.Max(ColumnW(i), DataA.Columns(i).MinimumWidth)
                ' NotSortable stops header clicks from reordering rows away from the drawing's
                ' layout.
                DataA.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i
        End If
        If DataA.RowCount > 0 And DataA.ColumnCount > 0 Then
            For j As Integer = 0 To DataA.RowCount - 1
                For i As Integer = 0 To DataA.ColumnCount - 1
                    ' Celltext is (column, row), so its indexes are swapped relative to
                    ' Rows(j).Cells(i).
                    If Celltext(i, j) IsNot Nothing AndAlso Celltext(i, j) <> "" Then
                        DataA.Rows(j).Cells(i).Value = Celltext(i, j)
                    End If
                Next
            Next
        End If
       
    End Sub


    '   读表线，线用的是大部分的表格就有表线的，找图层比较准确。
    '   这个处理方法是不对的，如是表格只有单元格时怎么办？
    '   在表格扫描价格时，表格只有单元格时实际上是不可行的，但是有时在电力中却能
    '   用只有单元格没有表线的图上文字户名定表格。
    Public Shared Function GetLineRowYi(ByVal Lines As List(Of Line), Optional ByRef TextH As Double = 0) As Double()
        If Lines.Count = 0 Then Return Nothing
        Dim LineRowYi(Lines.Count - 1) As Double
        Dim lLine As Integer
        For i As Integer = 0 To Lines.Count - 1
            Dim dy As Double = Math.Abs(Lines(i).Pt1(1) - Lines(i).Pt2(1))
            Dim dx As Double = Lines(i).Length
            If dx > 0.001 AndAlso dy / dx < 0.0001 Then
                LineRowYi(lLine) = Lines(i).Pt1(1)
                lLine += 1
            Else
                Continue For
            End If
        Next
        ' TextH is ByRef, so a 0 passed in goes back to the caller as 1.
        If TextH = 0 Then TextH = 1
        If lLine > 0 Then
            ReDim Preserve LineRowYi(0 To lLine - 1)
            '   合并相近的值
            LineRowYi = Maths.Array.RejectSame(LineRowYi, TextH / 2)
            '   排序
            Maths.Array.MaxtoMin(LineRowYi)
        Else
            Return Nothing
        End If
        Return LineRowYi
    End Function
    '   这里的TextH用来判断文字是否在一行，
    Public Shared Function GetTextRowYi(ByVal Texts As List(Of Text), Optional ByRef TextH As Double = 0) As Double()
        If Texts.Count = 0 Then
            Return Nothing
        End If
        ' TextH is overwritten with the smallest text height and, being ByRef, replaces the
        ' caller's average.
        TextH = 1000000.0
        Dim RowYi(Texts.Count - 1) As Double
        For i As Integer = 0 To Texts.Count - 1
            ' A text with centre y 50 and height 5 gives 46.
            RowYi(i) = Texts(i).CenterPt(1) - Texts(i).Height * 0.8 ' 用文字的中心点偏下一些，还是有可能文字上缘在框线上
            If TextH > Texts(i).Height Then
                TextH = Texts(i).Height
            End If
        Next i
        '   合并相近的值
        RowYi = Maths.Array.RejectSame(RowYi, TextH / 2)
        '   排序
        Maths.Array.MaxtoMin(RowYi)
        '-----------------------------------------------------
        Dim Rowyi2(UBound(RowYi) + 1) As Double '超出最后一行的多加一行
        ' Each text centre lies 0.8 of its height above its own mark, and this extra boundary,
        ' twice TextH above the highest mark, closes the band for the top row.
        Rowyi2(0) = RowYi(0) + TextH * 2 '   增加一行
        For i As Integer = 0 To UBound(RowYi)
            Rowyi2(i + 1) = RowYi(i)
        Next
        Return Rowyi2
    End Function
    '   根据文字分表线，这个比较粗犷，只有单元格，没有线的
End Class
