Imports System.Windows.Forms
Imports SystemData.Bar
Imports SystemData.Block
Imports Maths.Functions
Imports Maths.Geometry
Imports Entity


Public Class EditDataGridViewA
    Inherits SystemData.EditDataGridView
    ''' <summary>
    ''' Table given to the constructor; AddUnionCell appends each merged-cell record to its Union
    ''' list, so merges made in this grid are held on that object.
    ''' </summary>
    Private MyTable As Table


    Public Sub New(ByVal ContextMenu As ContextMenuStrip, ByVal RichTextBox1 As System.Windows.Forms.RichTextBox, ByRef MyTable As Table)
        MyBase.New(ContextMenu, RichTextBox1)
        Me.MyTable = MyTable
    End Sub

    Overrides Sub GetToolStripMenuItem_ClickEvent()
        Dim mySystem As System.OperatingSystem = System.Environment.OSVersion
        '   这个菜单显示不行，就强制不显示了，系统xp好象没有这个问题，系统7、8 select 不显示，全选有问题，显示不出
        '   可能的解决办法是：不采用menu，用BUTTON.
        '   最根本的办法是用父窗体的菜单或快捷栏，不过用 数据容器对象的事件消息好弄些，
        '   大概的思路是利用 数据容器的消息，再返回给调用的父窗体，让父窗体去触发实际的操作 
        '   这个有一定的累赘，感觉不大灵活。
        If mySystem.Version.Major >= 6 Then
            ' On Windows major version 6 and later the method returns here, so the menu is neither
            ' cleared nor rebuilt and no click handler is attached.
            Exit Sub
        End If
        ' Items are added in a fixed order and ContextMenu_Click picks its action by item index,
        ' so adding, removing or reordering an entry here changes which action each index runs.
        ContextMenu.Items.Clear()
        ContextMenu.Items.Add("插入行")
        ContextMenu.Items.Add("删除行")
        ContextMenu.Items.Add("清空表格")
        ContextMenu.Items.Add("-")
        ContextMenu.Items.Add("全选")
        ContextMenu.Items.Add("复制")
        ContextMenu.Items.Add("粘贴")
        ContextMenu.Items.Add("剪切")
        ContextMenu.Items.Add("-")
        ContextMenu.Items.Add("复制整列")
        ContextMenu.Items.Add("粘贴整列")
        ContextMenu.Items.Add("清空整列")
        ContextMenu.Items.Add("-")
        ContextMenu.Items.Add("合并单元格")
        ContextMenu.Items.Add("撤消当前合并单元格")
        AddHandler ContextMenu.ItemClicked, AddressOf ContextMenu_Click
    End Sub
    Overrides Sub ContextMenu_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        ' Each branch tests the Selected flag of one item index instead of reading e.ClickedItem;
        ' any index without a branch does nothing.
        If ContextMenu.Items(0).Selected Then
            InsertRow()
        ElseIf ContextMenu.Items(1).Selected Then
            DelSelectedRow()
        ElseIf ContextMenu.Items(2).Selected Then
            SystemData.EditDataGridView.Clear(DataGridViewA, Nothing)
        ElseIf ContextMenu.Items(4).Selected Then
            DataGridViewA.SelectAll()
        ElseIf ContextMenu.Items(5).Selected Then
            DataGridViewCopy(True)
        ElseIf ContextMenu.Items(6).Selected Then
            Paste()
        ElseIf ContextMenu.Items(7).Selected Then
            ' Cut runs as the copy branch's call followed by the same Clear call the clear-table
            ' branch uses.
            DataGridViewCopy(True)
            SystemData.EditDataGridView.Clear(DataGridViewA, Nothing)
        ElseIf ContextMenu.Items(11).Selected Then
            ClearThisColumn()
        ElseIf ContextMenu.Items(9).Selected Then
            CopyThisColumn()
        ElseIf ContextMenu.Items(10).Selected Then
            PasteThisColumn()
        ElseIf ContextMenu.Items(13).Selected Then
            AddUnionCell()
        End If

    End Sub

    ''' <summary>
    ''' Builds a merge record from the current state of DataGridViewA, marks it enabled and stores
    ''' it in the shared Table's Union list; earlier records are kept.
    ''' </summary>
    Private Sub AddUnionCell()
        Dim mtUnion As New UnionCell
        mtUnion.GetUnionCell(DataGridViewA)
        mtUnion.GetRichTextBox(DataGridViewA)
        mtUnion.Enable = True
        MyTable.Union.Add(mtUnion)
    End Sub
End Class
