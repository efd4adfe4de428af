''' <summary>
''' Keeps the bounds of one merged block of grid cells and a rich text box that is laid over the
''' visible part of that block.
''' </summary>
Public Class UnionCell
    Public RichTextBoxA As RichTextBox
    Private ContextMenu As ContextMenuStrip
    ''' <summary>
    ''' Builds the overlay with a single-item context menu, so the item at index 0 is the only
    ''' one the click handler checks.
    ''' </summary>
    Sub New()
        RichTextBoxA = New RichTextBox()
        RichTextBoxA.BackColor = Color.AliceBlue
        ContextMenu = New ContextMenuStrip()
        ContextMenu.Items.Clear()
        ContextMenu.Items.Add("拜耀滚易痔")
        RichTextBoxA.ContextMenuStrip = ContextMenu
        AddHandler ContextMenu.ItemClicked, AddressOf ContextMenu_Click
    End Sub
    ''' <summary>
    ''' Hides the overlay and clears Enable when the first menu item is the one under the
    ''' pointer at the time of the click.
    ''' </summary>
    Public Overridable Sub ContextMenu_Click(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)
        If ContextMenu.Items.Item(0).Selected Then
            RichTextBoxA.Visible = False
            Enable = False
        End If
    End Sub
    ''' <summary>
    ''' The context menu sets this to False; nothing in this class sets it to True.
    ''' </summary>
    Public Property Enable As Boolean
    ''' <summary>
    ''' TopRowID to LowRowID and LeftColumnID to RightColumnID are inclusive grid indices, and
    ''' GetRichTextBox loops over both ranges.
    ''' </summary>
    Public Property TopRowID As Integer
    Public Property LowRowID As Integer
    Public Property LeftColumnID As Integer
    Public Property RightColumnID As Integer
    Public Property TextString As String
    Public Property Alignment As Entity.Text.acAlignment

    ''' <summary>
    ''' Takes the bounding box of the selected cells; for example, cells at (row 2, column 1)
    ''' and (row 4, column 3) give rows 2 to 4 and columns 1 to 3. With no selection it returns
    ''' and leaves every bound unchanged.
    ''' </summary>
    Public Sub GetUnionCell(ByVal DataGridViewA As DataGridView)
        Dim SortRowIndexR() As Integer
        Dim SortColumnIndexR() As Integer
        Dim Count As Integer = DataGridViewA.GetCellCount(DataGridViewElementStates.Selected)
        Dim Index As Integer
        If Count = 0 Then Exit Sub
        ReDim SortRowIndexR(Count - 1)
        ReDim SortColumnIndexR(Count - 1)
        For Index = 0 To Count - 1
            SortRowIndexR(Index) = DataGridViewA.SelectedCells.Item(Index).RowIndex
            SortColumnIndexR(Index) = DataGridViewA.SelectedCells.Item(Index).ColumnIndex
            ' The first selected cell seeds every bound so that Math.Min and Math.Max do not
            ' compare against earlier values.
            If Index = 0 Then
                TopRowID = SortRowIndexR(Index)
                LeftColumnID = SortColumnIndexR(Index)
                LowRowID = SortRowIndexR(Index)
                RightColumnID = SortColumnIndexR(Index)
            End If
            TopRowID = Math.Min(TopRowID, SortRowIndexR(Index))
            LowRowID = Math.Max(LowRowID, SortRowIndexR(Index))
            LeftColumnID = Math.Min(LeftColumnID, SortColumnIndexR(Index))
            RightColumnID = Math.Max(RightColumnID, SortColumnIndexR(Index))
        Next
    End Sub
    ''' <summary>
    ''' Sizes the overlay to the merged range, finds which rows are on screen, and then clips
    ''' the box vertically using whichever of four cases fits.
    ''' </summary>
    Public Sub GetRichTextBox(ByVal DataGridViewA As DataGridView)
        Dim Index As Integer
        Dim Height As Double
        Dim Width As Double
        Dim MinRowID As Integer
        Dim MaxRowID As Integer
        Dim Top As Double
        Dim Bottom As Double
        RichTextBoxA.Show()
        RichTextBoxA.Text = TextString
        RichTextBoxA.SelectionAlignment = HorizontalAlignment.Center
        RichTextBoxA.Parent = DataGridViewA
        RichTextBoxA.ScrollBars = RichTextBoxScrollBars.None
        ' This summed height is the full range, used only when the whole range is visible; the
        ' other cases measure from display rectangles instead.
        For Index = TopRowID To LowRowID
            Height = Height + DataGridViewA.Rows.Item(Index).Height
        Next
        For Index = LeftColumnID To RightColumnID
            Width = Width + DataGridViewA.Columns.Item(Index).Width
        Next
        ' Rows that are not displayed return an empty rectangle whose Top is 0, so only rows
        ' with Top greater than 0 count as visible, and MinRowID and MaxRowID end up as the
        ' first and last of them.
        MinRowID = 99999
        MaxRowID = 0
        For Index = 0 To DataGridViewA.RowCount - 1
            Top = DataGridViewA.GetRowDisplayRectangle(Index, True).Top
            If Top > 0 Then
                MinRowID = Math.Min(MinRowID, Index)
                MaxRowID = Math.Max(MaxRowID, Index)
            End If
        Next
        ' Hidden first, so if no case matches, for example when the range lies wholly above or
        ' below the view, the overlay stays hidden.
        RichTextBoxA.Visible = False
        If MinRowID > MaxRowID Then Exit Sub
        ' The range starts above the view and ends inside it. For rows 2 to 6 with rows 4 to
        ' 10 visible, the box runs from row 4's top to row 6's bottom.
        If LowRowID <= MaxRowID And LowRowID >= MinRowID And TopRowID < MinRowID Then
            RichTextBoxA.Top = DataGridViewA.GetRowDisplayRectangle(MinRowID, True).Top
            Bottom = DataGridViewA.GetRowDisplayRectangle(LowRowID, True).Top + DataGridViewA.Rows.Item(LowRowID).Height
            RichTextBoxA.Height = CInt(Bottom - RichTextBoxA.Top)
            RichTextBoxA.Width = CInt(Width)
            ' Width is the full sum of the column widths, so the box is not clipped
            ' horizontally.
            RichTextBoxA.Left = GetLeft(DataGridViewA)
            RichTextBoxA.Visible = True
        ElseIf TopRowID <= MaxRowID And TopRowID >= MinRowID And LowRowID > MaxRowID Then
            RichTextBoxA.Top = DataGridViewA.GetRowDisplayRectangle(TopRowID, True).Top
            Bottom = DataGridViewA.GetRowDisplayRectangle(MaxRowID, True).Top + DataGridViewA.Rows.Item(MaxRowID).Height
            RichTextBoxA.Height = CInt(Bottom - RichTextBoxA.Top)
            RichTextBoxA.Width = CInt(Width)
            RichTextBoxA.Left = GetLeft(DataGridViewA)
            RichTextBoxA.Visible = True
        ElseIf LowRowID <= MaxRowID And LowRowID >= MinRowID And TopRowID <= MaxRowID And TopRowID >= MinRowID Then
            RichTextBoxA.Top = DataGridViewA.GetCellDisplayRectangle(LeftColumnID, TopRowID, True).Top
            RichTextBoxA.Left = GetLeft(DataGridViewA)
            RichTextBoxA.Height = CInt(Height)
            RichTextBoxA.Width = CInt(Width)
            RichTextBoxA.Visible = True
        ElseIf TopRowID <= MinRowID And LowRowID >= MaxRowID Then
            RichTextBoxA.Top = DataGridViewA.GetRowDisplayRectangle(MinRowID, True).Top
            Bottom = DataGridViewA.GetRowDisplayRectangle(MaxRowID, True).Top + DataGridViewA.Rows.Item(MaxRowID).Height
            RichTextBoxA.Height = CInt(Bottom - RichTextBoxA.Top)
            RichTextBoxA.Width = CInt(Width)
            RichTextBoxA.Left = GetLeft(DataGridViewA)
            RichTextBoxA.Visible = True
        End If
    End Sub
    Private Function GetLeft(ByVal DataGridViewA As DataGridView) As Integer
        Dim Index As Integer
        Dim FirstID As Integer = DataGridViewA.FirstDisplayedScrollingColumnIndex
        If DataGridViewA.Columns.Item(LeftColumnID).Displayed Or FirstID < LeftColumnID Then
            Return DataGridViewA.GetColumnDisplayRectangle(LeftColumnID, True).Left
        End If
        Dim Left As Integer = DataGridViewA.GetColumnDisplayRectangle(FirstID, False).Left
        For Index = LeftColumnID To FirstID - 1
            If DataGridViewA.Columns.Item(Index).Visible Then Left = Left - DataGridViewA.Columns.Item(Index).Width
        Next
        Return Left
    End Function
    ''' <summary>
    ''' Places TextString, TextH high, at the centre of the overlay in the grid's client
    ''' coordinates. The third coordinate stays at its default of 0.
    ''' </summary>
    Public Function GetText(ByVal TextH As Double) As Entity.Text
        Dim InsertPt(2) As Double
        InsertPt(0) = RichTextBoxA.Left + RichTextBoxA.Width / 2
        InsertPt(1) = RichTextBoxA.Top + RichTextBoxA.Height / 2
        Dim ATextPoint As New Entity.Text()
        ATextPoint.InsertPt = InsertPt
        ATextPoint.TextString = TextString
        ATextPoint.Height = TextH
        ATextPoint.Alignment = Entity.Text.acAlignment.BottomCenter
        Return ATextPoint
    End Function

End Class
