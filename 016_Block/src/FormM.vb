Public Class 图框文字编辑
    Public UserID As String
    Public BlockID As String

    ''' <summary>
    ''' Filled from the template file by Border.Input, then shared by the grid display and the save
    ''' handler, so row N always stands for Texts(N).
    ''' </summary>
    Dim EntityList As Entity.List
    Dim Border As Entity.Border
    Public Sub New(ByVal UserID As String, BlockID As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.UserID = UserID
        Me.BlockID = BlockID
    End Sub
    Private Sub 图框文字编辑_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EntityList = New Entity.List
        Call GetBlockList(True)
        If BlockID <> "" Then
            ComboBoxBlock.Text = BlockID
        End If
    End Sub

    ''' <summary>
    ''' Read at call time, so display and save use whatever template name the combo box holds at
    ''' that moment, picked or typed.
    ''' </summary>
    Public ReadOnly Property BlockFileID() As String
        Get
            BlockFileID = ComboBoxBlock.Text
        End Get
    End Property

    Private Sub GetBlockList(ByVal All As Boolean)
        ComboBoxBlock.Items.Clear()
        ' Fills the combo box with the *.tfL files in the user's 图框库 folder.
        Maths.Files.GetFiles(UserID & "\图框库", "*.tfL", ComboBoxBlock, All)
        If ComboBoxBlock.Items.Count = 0 Then
            ComboBoxBlock.Text = ""
        End If
    End Sub

    Private Sub ComboBoxDrawingList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxBlock.SelectedIndexChanged

        If ComboBoxBlock.Text <> "" Then
            Call GetDrawingText()
        End If
    End Sub
    Private Sub GetDrawingText()
        Border = New Entity.Border(UserID, BlockFileID)
        Call Border.Input(EntityList)
        If EntityList.Texts.Count = 0 Then
            DataGridView1.Rows.Clear()
            Exit Sub
        End If
        Dim N As Integer
        Dim Number As Integer = EntityList.Texts.Count
        DataGridView1.RowCount = Number
        For N = 0 To Number - 1
            ' Column 0 shows the 1-based position and column 1 the text at the same index, e.g.
            ' row 0 shows 1 and Texts(0).
            DataGridView1.Rows(N).Cells(0).Value = N + 1
            DataGridView1.Rows(N).Cells(1).Value = EntityList.Texts(N).TextString
        Next
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' Any failing step stops the steps after it, writes included, and the error is shown.
        Try
        Dim i As Integer
        Dim TextCount As Integer = EntityList.Texts.Count
        Dim RowCount As Integer = SystemData.EditDataGridView.GetDataRowCount(DataGridView1, 0)
        ' Only pairs that exist on both sides are copied: with 5 texts and 7 filled rows, rows 6
        ' and 7 are ignored.
        Dim Number As Integer = Math.Min(TextCount, RowCount)
        Border = New Entity.Border(UserID, BlockFileID)
        ' The template is read again so the grid values are written onto entities of the template
        ' now named in the combo box.
        Call Border.Input(EntityList)
        For i = 0 To Number - 1
            EntityList.Texts(i).TextString = DataGridView1.Rows(i).Cells(1).Value
        Next
        Call Border.WriteEntity(EntityList)
        Call Border.WriteTextFontStyle(EntityList)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
