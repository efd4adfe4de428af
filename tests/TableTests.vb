''' <summary>Table (004_Table): the rebar schedule that the footing drawing puts beside its views, and the grid editor's menu.</summary>
Public Class TableTests

    ''' <summary>A schedule of three bars gets its header, one row a bar and the summary row, whose text is drawn inside it.</summary>
    <Fact>
    Public Sub BarScheduleEndsWithItsSummaryRow()
        Dim Sys As New SystemData.Datas(SysFormTests.NewUserPath())
        Sys.GetData()
        Dim Samples As New List(Of Bar.BarSample)
        For I = 1 To 3
            Dim Sample As New Bar.BarSample(New Bar.Data With {.Index = CStr(I), .Diameter = 12})
            Sample.Count = 2 : Sample.SumLength = 3
            Samples.Add(Sample)
        Next
        Dim Schedule As New Table.BarAmout(Sys)
        Dim Ents As New Entity.List
        Schedule.AddList(Ents, {0.0, 0.0, 0.0}, Samples)

        Dim T As Table.Table = Schedule.Table
        Assert.Equal(5, T.RowCount)
        Assert.Contains(Ents.Texts, Function(X) X.InsertPt(1) < T.RowY(4) AndAlso X.InsertPt(1) > T.RowY(5))
    End Sub

    ''' <summary>Table.EditDataGridViewA: the grid menu's 全选, which sits after the separator, selects every cell.</summary>
    <Fact>
    Public Sub GridMenuSelectAllSelectsEveryCell()
        Dim Menu As New ContextMenuStrip
        For Each S In {"插入行", "删除行", "清空表格", "-", "全选", "复制", "粘贴", "剪切"}
            Menu.Items.Add(S)
        Next
        Using Host As New Form
            Dim Grid As New DataGridView With {.Parent = Host, .ColumnCount = 2, .RowCount = 3, .ContextMenuStrip = Menu}
            Host.Show()
            Dim T As Table.Table = Nothing
            Dim Edit As New Table.EditDataGridViewA(Menu, New RichTextBox, T)
            ' Opens the menu over the grid as the menu key does (WM_CONTEXTMENU).
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, {Message.Create(Grid.Handle, &H7B, Grid.Handle, New IntPtr(-1))})
            Menu.Items(4).Select()
            Edit.ContextMenu_Click(Menu, Nothing)
            Menu.Close()
            Assert.Equal(Grid.RowCount * Grid.ColumnCount, Grid.SelectedCells.Count)
        End Using
    End Sub

    ''' <summary>Table.UnionCell: the text it gives for a merged block carries the block's words at the height asked for.</summary>
    <Fact>
    Public Sub MergedCellTextKeepsWordsAndHeight()
        Dim Cell As New Table.UnionCell With {.TextString = "合计"}
        Dim T As Entity.Text = Cell.GetText(2.5)
        Assert.Equal("合计", T.TextString)
        Assert.Equal(2.5, T.Height)
    End Sub

End Class
