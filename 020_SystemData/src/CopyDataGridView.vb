''' <summary>
''' Wraps a context menu whose items are replaced by a single COPY entry. The grid and its table are
''' read from whichever control opened the menu.
''' </summary>
Public Class CopyDataGridView

    ''' <summary>
    ''' 右键盘   
    ''' </summary>
    Friend ContextMenu As ContextMenuStrip

    ''' <summary>
    ''' Casts the menu's SourceControl, so this throws if the menu was opened over a control that is
    ''' not a DataGridView.
    ''' </summary>
    Public ReadOnly Property DataGridViewA As DataGridView
        Get
            Return DirectCast(ContextMenu.SourceControl, DataGridView)
        End Get
    End Property

    Public ReadOnly Property Table As DataTable
        Get
            ' DirectCast throws unless the grid's DataSource is a DataTable.
            Return DirectCast(DataGridViewA.DataSource, DataTable)
        End Get
    End Property

    Public Sub New(ByVal ContextMenu As ContextMenuStrip)
        Me.ContextMenu = ContextMenu
        Call GetToolStripMenuItem_ClickEvent()
    End Sub

    Overridable Sub GetToolStripMenuItem_ClickEvent()
        ' Clearing first makes COPY the item at index 0, which ContextMenu_Click relies on.
        Me.ContextMenu.Items.Clear()
        Me.ContextMenu.Items.Add("COPY")
        ' Each call adds another handler, so calling this a second time would copy twice per
        ' click.
        AddHandler Me.ContextMenu.ItemClicked, AddressOf ContextMenu_Click
    End Sub

    Overridable Sub ContextMenu_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        ' ItemClicked fires for every item, so the handler checks whether item 0 is the selected
        ' one.
        If Me.ContextMenu.Items.Item(0).Selected Then
            Dim str As String = CopyDataGridView.GetString(DataGridViewA, True)
            Try
                ' Clipboard failures, such as the clipboard being held by another process, copy
                ' nothing and show their message.
                Clipboard.SetDataObject(str)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds tab-separated text with a tab after every cell and a line feed after every row. For
    ''' example, headers A and B over one row of 1 and 2 give "A\tB\t\n1\t2\t\n".
    ''' </summary>
    Public Shared Function GetString(ByVal DataGridViewA As DataGridView, ByVal copyTitle As Boolean) As String
        Dim [each] As Char = ControlChars.Tab
        Dim newLine As Char = ControlChars.Lf
        Dim str As String = ""
        Dim i, j, rowCount As Integer

        If copyTitle Then
            For i = 0 To DataGridViewA.ColumnCount - 1
                str &= DataGridViewA.Columns(i).HeaderText & [each]
            Next
            str &= newLine
        End If
        ' Only rows 0 to rowCount-1 are copied, and a cell whose Value is Nothing adds an empty
        ' string.
        rowCount = EditDataGridView.GetDataRowCount(DataGridViewA, 0)
        For i = 0 To rowCount - 1
            For j = 0 To DataGridViewA.ColumnCount - 1
                str = str & DataGridViewA.Rows(i).Cells(j).Value & [each]
            Next
            str &= newLine
        Next
        Return str
    End Function


End Class
