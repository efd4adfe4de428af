''' <summary>
''' Hooks one context menu to whichever DataGridView opened it; most actions read the grid into a
''' 2-D string array, reshape that array, and write it back through Showdata.
''' </summary>
Public Class EditDataGridView

    '复制、粘贴、删除、清除等右键菜单事件

    Public ContextMenu As ContextMenuStrip
    ''' <summary>
    ''' Serves as a clipboard buffer: Paste and PasteThisColumn clear it, paste into it and read
    ''' back its plain Text before parsing.
    ''' </summary>
    Public RichTextBox1 As RichTextBox
    ''' <summary>
    ''' The menu is built and its click handler attached here, so the instance is ready to use once
    ''' it is constructed.
    ''' </summary>
    Public Sub New(ContextMenu As ContextMenuStrip, RichTextBox1 As RichTextBox)
        Me.ContextMenu = ContextMenu

        Me.RichTextBox1 = RichTextBox1
        GetToolStripMenuItem_ClickEvent()
    End Sub

    ''' <summary>
    ''' Resolved on every access from SourceControl, so one instance can serve several grids that
    ''' share the menu; the cast fails if the menu was opened over a control that is not a
    ''' DataGridView.
    ''' </summary>
    ReadOnly Property DataGridViewA As DataGridView
        Get
            Dim DataGridView1 As DataGridView = CType(ContextMenu.SourceControl, DataGridView)
            Return DataGridView1
        End Get
    End Property

    ''' <summary>
    ''' Nothing when the grid's DataSource is not a DataTable, which makes Showdata and Clear write
    ''' the grid cells directly instead of refilling a table.
    ''' </summary>
    ReadOnly Property Table As DataTable
        Get
            Dim dataTable1 As DataTable = TryCast(DataGridViewA.DataSource, DataTable)
            Return dataTable1
        End Get
    End Property

    '获得一个右击除菜单，复制、删除、粘贴等
    Public Overridable Sub GetToolStripMenuItem_ClickEvent()
        ' ContextMenu_Click dispatches by position, so the order of the Add calls below fixes
        ' which action each index runs.
        ContextMenu.Items.Clear()


        ContextMenu.Items.Add("InsertRow")
        ContextMenu.Items.Add("DelSelectedRow")
        ContextMenu.Items.Add("Clear")
        ' This item and "---------1" sit at indices 3 and 7, which have no branch in
        ' ContextMenu_Click, so clicking them does nothing.
        ContextMenu.Items.Add("---------")
        ContextMenu.Items.Add("CopyClick")
        ContextMenu.Items.Add("PasteClick")
        ContextMenu.Items.Add("CutClick")
        ContextMenu.Items.Add("---------1")
        ContextMenu.Items.Add("ClearThisClick")
        ContextMenu.Items.Add("CopyThisClick")
        ContextMenu.Items.Add("PasteToColumnClick")

        AddHandler ContextMenu.ItemClicked, AddressOf ContextMenu_Click

    End Sub
    ''' <summary>
    ''' Finds the chosen action by testing which item is Selected (highlighted), not by reading
    ''' e.ClickedItem.
    ''' </summary>
    Public Overridable Sub ContextMenu_Click(sender As Object, e As ToolStripItemClickedEventArgs)
        If ContextMenu.Items(0).Selected Then
            InsertRow()
        ElseIf ContextMenu.Items(1).Selected Then
            DelSelectedRow()
        ElseIf ContextMenu.Items(2).Selected Then
            Clear(DataGridViewA, Table)
        ElseIf ContextMenu.Items(4).Selected Then
            DataGridViewCopy(False)
        ElseIf ContextMenu.Items(5).Selected Then
            Paste()
        ElseIf ContextMenu.Items(6).Selected Then
            ' Cut copies the data rows and then clears the whole grid or table, not just the
            ' selected cells.
            Try
                Clipboard.SetDataObject(EditDataGridView.GetString(DataGridViewA))
                Clear(DataGridViewA, Table)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf ContextMenu.Items(8).Selected Then
            ClearThisColumn()
        ElseIf ContextMenu.Items(9).Selected Then
            CopyThisColumn()
        ElseIf ContextMenu.Items(10).Selected Then
            PasteThisColumn()
        End If

    End Sub
    ''' <summary>
    ''' Takes every grid row, including empty ones, and rebuilds the grid with a blank row after the
    ''' first selected cell's row; with rows 0 to 4 and row 2 selected, the new row 3 is blank and
    ''' old rows 3 and 4 move to 4 and 5.
    ''' </summary>
    Public Sub InsertRow()
        Dim ar(,) As String
        ar = GetAllData(DataGridViewA)
        Dim rowIndex As Integer
        rowIndex = DataGridViewA.SelectedCells(0).RowIndex
        ar = InsertBlankRow(ar, rowIndex)

        Showdata(ar, DataGridViewA, Table)
    End Sub
    Public Sub DelSelectedRow()
        ' With On Error Resume Next, a failing step continues to the next line, so Showdata still
        ' runs with whatever ar holds at that point.
        On Error Resume Next

        '删除一行
        Dim r As Integer
        Dim i As Integer, ar(,) As String
        ' This counts selected cells, not rows: three cells selected in one row give r = 3 and
        ' three copies of the same row index.
        r = DataGridViewA.GetCellCount(DataGridViewElementStates.Selected) '总的选择格数，所以有不够行的情况
        ' GetARR stops at the last row whose first column holds data, so trailing blank rows are
        ' dropped by the rebuild.
        ar = GetARR(DataGridViewA)
        If r > 0 Then
            If DataGridViewA.AreAllCellsSelected(True) Then
                MessageBox.Show("不能删除全部行（如果需要，可以清空）")
                Exit Sub
            End If
            Dim intRowSelected(r - 1) As Integer '选择的行
            For i = 0 To r - 1
                intRowSelected(i) = DataGridViewA.SelectedCells(i).RowIndex
            Next
            ' DeleteRows sizes its result from the number of indices, so each row index must
            ' appear only once by the time it is called.
            intRowSelected = Maths.Array.RejectSame(intRowSelected)
            ar = DeleteRows(ar, intRowSelected)

        End If
        Showdata(ar, DataGridViewA, Table)

    End Sub
    ''' <summary>
    ''' Replaces the whole grid or table with the clipboard text, whatever cell is selected; the
    ''' text goes through the RichTextBox so that only its plain text is parsed.
    ''' </summary>
    Public Sub Paste()

        RichTextBox1.Text = ""
        RichTextBox1.Paste()
        Dim Str As String, ar(,) As String
        Str = RichTextBox1.Text
        ar = GetTextArray(Str)
        Showdata(ar, DataGridViewA, Table)

    End Sub
    ''' <summary>
    ''' Builds one string from the selected column in every grid row, with each value followed by a
    ''' line feed, and puts it on the clipboard.
    ''' </summary>
    Public Sub CopyThisColumn()
        '拷贝当前列
        Dim Row As Integer, Col As Integer, TabStr As Char, ENDStr As Char, Str As String

        Dim ithColum As Integer
        ithColum = DataGridViewA.SelectedCells(0).ColumnIndex
        Row = DataGridViewA.RowCount

        ENDStr = Chr(10) : TabStr = Chr(9) : Str = ""
        For Row = 0 To DataGridViewA.RowCount - 1
            Str = Str & DataGridViewA.Rows(Row).Cells(ithColum).Value & ENDStr
        Next

        Clipboard.SetDataObject(Str)
    End Sub
    ''' <summary>
    ''' Empties the selected column, then writes the first pasted field of each line into it,
    ''' starting at row 0.
    ''' </summary>
    Public Sub PasteThisColumn()
        '-----------粘贴到当前列--------------
        On Error Resume Next

        ClearThisColumn()
        Dim Row As Integer, Col As Integer, Rn As Integer, MaxRow As Integer, y As Integer, X As Integer, Str As String

        Dim ithColum As Integer
        ithColum = DataGridViewA.SelectedCells(0).ColumnIndex


        Dim Arr(,) As String
        ' Fixed buffer of 100001 rows by 101 columns; PasteData fills it in place and reports the
        ' row count through Row.
        ReDim Arr(100000, 100)
        RichTextBox1.Text = ""
        RichTextBox1.Paste()
        Dim PasteText As String
        PasteText = RichTextBox1.Text

        PasteData(PasteText, Row, Col, Arr)

        Rn = DataGridViewA.RowCount
        MaxRow = Row
        ' Writes min(pasted rows, grid rows): 50 pasted lines into a 20-row grid fill rows 0 to
        ' 19.
        If Rn < Row Then MaxRow = Rn

        For X = 0 To MaxRow - 1
            DataGridViewA.Rows(X).Cells(ithColum).Value = Arr(X, 0)

        Next
        Erase Arr

    End Sub
    ''' <summary>
    ''' Sets the selected column to DBNull in every grid row, including any blank rows at the
    ''' bottom.
    ''' </summary>
    Public Sub ClearThisColumn()
        Dim X As Integer, i As Integer
        Dim ithColum As Integer
        ithColum = DataGridViewA.SelectedCells(0).ColumnIndex

        Dim rn As Integer
        rn = DataGridViewA.RowCount
        For X = 0 To rn - 1
            DataGridViewA.Rows(X).Cells(ithColum).Value = System.DBNull.Value
        Next

    End Sub
    ''' <summary>
    ''' Puts GetString's text on the clipboard; any exception from the clipboard call is caught and
    ''' its message shown.
    ''' </summary>
    Public Sub DataGridViewCopy(copyTitle As Boolean)
        Dim s As String = EditDataGridView.GetString(DataGridViewA)
        Try
            Clipboard.SetDataObject(s)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Walks rows 0 to GetDataRowCount − 1 and every column, appending a tab after each cell and a
    ''' line feed after each row; a 2×2 grid a,b / c,d gives "a", tab, "b", tab, line feed, "c",
    ''' tab, "d", tab, line feed.
    ''' </summary>
    Public Shared Function GetString(DataGridViewA As DataGridView) As String
        On Error Resume Next

        Dim tab As Char = Chr(9)
        Dim ENDStr As Char = Chr(10)


        Dim Row As Integer, Col As Integer, rn As Integer, dtr As String()


        Dim s As String = ""
        rn = GetDataRowCount(DataGridViewA)
        For Row = 0 To rn - 1
            ReDim dtr(DataGridViewA.ColumnCount - 1)
            For Col = 0 To DataGridViewA.ColumnCount - 1
                dtr(Col) = DataGridViewA.Rows(Row).Cells(Col).Value
                s = s & DataGridViewA.Rows(Row).Cells(Col).Value & tab
            Next
            s = s & ENDStr
        Next

        Return s
    End Function

    ''' <summary>
    ''' Splits the text into lines on a line feed character, then splits each line into fields on tab,
    ''' CR or LF, storing them in arr and returning the line count in rowNum and a column count in
    ''' colNum.
    ''' </summary>
    Public Shared Sub PasteData(pasteText As String, ByRef rowNum As Integer, ByRef colNum As Integer, ByVal arr(,) As String)
        Dim tempStr As String
        Dim iCode As Integer

        Dim flag As Boolean
        Dim iRow As Integer, iCol As Integer, lngLen As Integer
        Dim iSpl(10000) As Integer
        Dim rtStr() As String
        ' Blanks the whole buffer first, so cells left over from an earlier paste never show
        ' through.
        For iRow = 0 To UBound(arr, 1)
            For iCol = 0 To UBound(arr, 2)
                arr(iRow, iCol) = ""
            Next
        Next
        rtStr = Split(pasteText, vbLf)   '找出每行

        rowNum = UBound(rtStr) + 1
        For iRow = 0 To rowNum - 1
            colNum = 0
            ' The appended CR ends the last field, so a line without a trailing delimiter still
            ' stores it.
            rtStr(iRow) = rtStr(iRow) & Chr(13)

            For iCol = 1 To Len(rtStr(iRow))
                tempStr = Mid(rtStr(iRow), iCol, 1)

                iCode = Asc(tempStr)
                flag = False
                If iCode = 9 Or iCode = 13 Or iCode = 10 Then
                    colNum = colNum + 1

                    ' iSpl keeps the 1-based position of each delimiter, and iSpl(0) stays 0, so
                    ' each field runs from just after the previous delimiter up to the current
                    ' one: in "a", tab, "b", CR, the tab at 2 gives Mid(s,1,1) = "a" and the CR at
                    ' 4 gives Mid(s,3,1) = "b".
                    iSpl(colNum) = iCol

                    lngLen = iSpl(colNum) - iSpl(colNum - 1) - 1

                    arr(iRow, colNum - 1) = Mid(rtStr(iRow), iSpl(colNum - 1) + 1, lngLen)
                    flag = True
                End If

            Next
        Next

        ' Resets colNum to the first column that is empty in every line, or to the column count of
        ' arr when there is none; if columns 0 and 1 hold text and column 2 does not, colNum = 2.
        colNum = UBound(arr, 2) + 1
        For iCol = 0 To UBound(arr, 2)
            tempStr = ""
            For iRow = 0 To rowNum - 1
                tempStr = tempStr & arr(iRow, iCol)
            Next
            If tempStr = "" Then
                colNum = iCol
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits on CR into rows; within a row, each tab, CR or LF ends a field, and the result is cut
    ''' down to the widest row's field count plus one column.
    ''' </summary>
    Public Shared Function GetTextArray(pasteText As String) As String(,)
        Dim i As Integer
        Dim sc As String
        Dim iCode As Integer


        Dim j As Integer, lr As Integer, lx As Integer, lm As Integer
        Dim iSpl(1000) As Integer
        Dim TempArray() As String
        Dim arr(,) As String

        TempArray = Split(Replace(pasteText, vbCrLf, vbCr), Chr(13))
        Dim iRow As Integer, iCol As Integer, Temp As String
        Temp = ""

        iRow = UBound(TempArray) + 1
        ReDim arr(iRow - 1, 1000)

        For i = 0 To iRow - 1
            iCol = 0
            Temp = ""
            ' The added tab closes the last field: "a", tab, "b" becomes "a", tab, "b", tab,
            ' giving "a", "b" and lm = 2, so the result has 3 columns and the last one is empty.
            TempArray(i) = TempArray(i) & Chr(9)
            lr = Len(TempArray(i))
            For lx = 1 To Len(TempArray(i))
                sc = Mid(TempArray(i), lx, 1)
                iCode = Asc(sc)
                If iCode = 9 Or iCode = 13 Or iCode = 10 Then
                    arr(i, iCol) = Temp
                    Temp = ""
                    iCol = iCol + 1
                Else

                    Temp = Temp & sc
                End If
                If lm < iCol Then
                    lm = iCol
                End If
            Next

        Next


        ' Only the last dimension can be changed by ReDim Preserve, which is why just the column
        ' bound is trimmed here, from 1000 down to lm.
        ReDim Preserve arr(iRow - 1, lm)
        Return arr
    End Function
    ''' <summary>
    ''' Reads only the data rows counted by GetDataRowCount, turning DBNull into "".
    ''' </summary>
    Public Shared Function GetARR(DataGridViewA As DataGridView) As String(,)

        Dim i As Integer, j As Short
        Dim rowNum As Integer, ar(,) As String

        rowNum = EditDataGridView.GetDataRowCount(DataGridViewA)
        ReDim ar(rowNum - 1, DataGridViewA.ColumnCount - 1)
        For i = 0 To rowNum - 1
            For j = 0 To DataGridViewA.ColumnCount - 1
                If DataGridViewA.Rows(i).Cells(j).Value Is System.DBNull.Value Then
                    ar(i, j) = ""
                Else
                    ar(i, j) = DataGridViewA.Rows(i).Cells(j).Value
                End If
            Next
        Next
        Return ar
    End Function

    ''' <summary>
    ''' Unlike GetARR, this reads every row the grid reports in RowCount, blank rows included.
    ''' </summary>
    Public Shared Function GetAllData(DataGridViewA As DataGridView) As String(,)

        Dim i As Integer, j As Short
        Dim rowNum As Integer, ar(,) As String

        rowNum = DataGridViewA.RowCount
        ReDim ar(rowNum - 1, DataGridViewA.ColumnCount - 1)
        For i = 0 To rowNum - 1
            For j = 0 To DataGridViewA.ColumnCount - 1
                ar(i, j) = ""

                If DataGridViewA.Rows(i).Cells(j).Value Is System.DBNull.Value Then
                    ar(i, j) = ""
                Else
                    ar(i, j) = DataGridViewA.Rows(i).Cells(j).Value
                End If
            Next
        Next
        Return ar
    End Function
    ''' <summary>
    ''' Returns an array one row longer: rows 0..k are copied, row k+1 is blank, and each later row
    ''' jj takes d(jj − 1).
    ''' </summary>
    Private Function InsertBlankRow(d(,) As String, ByVal k As Integer) As String(,)
        '插入一行
        Dim mm As Integer
        Dim jj As Integer
        Dim r As Integer, c As Integer
        Dim m(,) As String
        r = UBound(d)
        c = UBound(d, 2)
        ReDim m(r + 1, c)
        For jj = 0 To UBound(m, 1)
            For mm = 0 To UBound(d, 2)
                If jj <= k Then '0行到第K行为一个方向
                    m(jj, mm) = d(jj, mm)
                ElseIf jj <= k + 1 Then '第K行到+1行为一个方向
                    m(jj, mm) = ""
                Else
                    m(jj, mm) = d(jj - 1, mm)
                End If
            Next
        Next
        InsertBlankRow = m
        Exit Function
    End Function
    ''' <summary>
    ''' The result has rows(d) − count(k) rows, and the rows not listed in k are copied in their
    ''' original order; with 5 rows and k = {1, 3}, the result holds rows 0, 2 and 4.
    ''' </summary>
    Private Function DeleteRows(d(,) As String, ByVal k() As Integer) As String(,)
        '删除一组行，如果行是连续的，则速度较快
        Dim lngLargPha2 As Integer
        Dim i As Integer, jj As Integer, mm As Integer
        Dim m(,) As String
        Dim nDel As Integer
        For i = 0 To UBound(k)
            If k(i) >= 0 And k(i) <= UBound(d) Then nDel = nDel + 1
        Next
        ReDim m(UBound(d, 1) - nDel, UBound(d, 2))
        Dim Del(UBound(d)) As Boolean
        For lngLargPha2 = 0 To UBound(d)
            Del(lngLargPha2) = False
            For i = 0 To UBound(k)
                If lngLargPha2 = k(i) Then
                    Del(lngLargPha2) = True
                    Exit For
                End If
            Next
            If Not Del(lngLargPha2) Then
                For mm = 0 To UBound(d, 2)
                    m(jj, mm) = d(lngLargPha2, mm)
                Next
                jj = jj + 1
            End If
        Next
        DeleteRows = m
        Exit Function
    End Function
    ''' <summary>
    ''' Writes the array back: an unbound grid gets RowCount set to the array's row count and its
    ''' cells filled, while a bound table is emptied and refilled row by row. Array columns beyond
    ''' the grid's ColumnCount are dropped.
    ''' </summary>
    Public Shared Sub Showdata(AR(,) As String, DataGridA As DataGridView, Table As DataTable)
        On Error Resume Next

        Dim X As Integer, i As Integer, iU As Integer, iRow As Integer, iCol As Integer
        iRow = UBound(AR, 1) + 1
        iCol = Math.Min(UBound(AR, 2) + 1, DataGridA.ColumnCount)

        If Table Is Nothing Then
            DataGridA.RowCount = iRow

            For X = 0 To DataGridA.RowCount - 1
                For i = 0 To iCol - 1
                    DataGridA.Rows(X).Cells(i).Value = AR(X, i)
                Next
            Next

        Else
            Dim Tbs As DataTable = Table
            ' Clearing first makes the table a full replacement of its old rows, not a merge with
            ' them.
            Tbs.Clear()
            Dim Row As DataRow
            For X = 0 To iRow - 1
                Row = Tbs.NewRow()
                For i = 0 To iCol - 1
                    Row(i) = AR(X, i)
                Next
                Table.Rows.Add(Row)
            Next

        End If
    End Sub

    ''' <summary>
    ''' A bound table loses all its rows; an unbound grid keeps its rows and has every cell set to
    ''' DBNull.
    ''' </summary>
    Public Shared Sub Clear(DataGridViewOne As DataGridView, Optional Table As DataTable = Nothing)
        On Error Resume Next
        If Table Is Nothing Then

            Dim i As Integer, j As Integer
            For i = 0 To DataGridViewOne.RowCount - 1
                For j = 0 To DataGridViewOne.ColumnCount - 1
                    DataGridViewOne.Rows(i).Cells(j).Value = System.DBNull.Value
                Next j
            Next
        Else

            Table.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Returns one more than the index of the last row whose cell in ColumnIndex is not "", DBNull,
    ''' "假" or "False"; for the values "x", "", "y", "" the result is 3, because blank rows in the
    ''' middle still count.
    ''' </summary>
    Public Shared Function GetDataRowCount(DataGridView1 As DataGridView, Optional ColumnIndex As Integer = 0) As Integer
        Dim row As Integer
        GetDataRowCount = 0
        For row = 0 To DataGridView1.RowCount - 1
            Dim s As String
            If DataGridView1.Rows(row).Cells(ColumnIndex).Value Is System.DBNull.Value Then
                s = ""

            Else
                s = DataGridView1.Rows(row).Cells(ColumnIndex).Value
            End If


            If Not (s = "" Or s = "假" Or s = "False" Or s = Nothing) Then
                GetDataRowCount = row + 1

            End If
        Next
    End Function
End Class



''' <summary>
''' Keeps a timestamped list of messages and shows it, one message per line, in TextBox.
''' </summary>
Public Class Message

    ''' <summary>
    ''' Pumps pending window messages twice and sets no state; TextBox must be assigned before
    ''' AddMsg or ShowMsg is called.
    ''' </summary>
    Public Sub New()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Element 0 starts as an empty string, so the first message shows on the second line.
    ''' </summary>
    Dim MMessage() As String
    Public Property TextBox As RichTextBox

    ''' <summary>
    ''' Appends "time   text" as a new last line and shows the whole list; the message queue is
    ''' pumped first so the form stays responsive during long work.
    ''' </summary>
    Public Sub AddMsg(Text As String)
        '采集数据时用
        System.Windows.Forms.Application.DoEvents()

        If MMessage Is Nothing Then
            ReDim MMessage(0)
            MMessage(0) = ""
        End If

        Dim intV As Object
        ' intV is an Object holding the upper bound, so the additions below are done at run time.
        intV = UBound(MMessage)
        ReDim Preserve MMessage(intV + 1) '数组边界增加一个

        MMessage(intV + 1) = Now & "   " & Text
        TextBox.Lines = MMessage

        ' After 16 appends the bound reaches 16 and the array is reset to one empty element; the
        ' box keeps showing all 17 lines until the next call replaces them.
        If UBound(MMessage) >= 16 Then
            ReDim MMessage(0)
        End If
    End Sub
    ''' <summary>
    ''' Overwrites the last line in place instead of appending, so repeated calls update one status
    ''' line.
    ''' </summary>
    Public Sub ShowMsg(Text As String)
        If MMessage Is Nothing Then
            ReDim MMessage(0)
            MMessage(0) = ""

        End If

        Dim intV As Object
        intV = UBound(MMessage)

        MMessage(intV) = Now & "   " & Text
        TextBox.Lines = MMessage

        ' ShowMsg never grows the array, so this reset only happens when AddMsg has already grown
        ' it to 16.
        If UBound(MMessage) >= 16 Then
            ReDim MMessage(0)
        End If

    End Sub

End Class
