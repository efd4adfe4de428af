Imports DataIO

''' <summary>
''' 墩身编辑 
''' </summary>
Public Class 墩身模板

    ''' <summary>
    ''' Set once in the constructor, m_Type decides the default values, which reference picture is
    ''' shown, which size boxes are enabled and, for 承台, whether the chamfer inputs are hidden; it
    ''' is also stamped onto every template this form saves.
    ''' </summary>
    Dim m_Type As PierType
    ''' <summary>
    ''' m_Main supplies the user ID and railway that key each template, the list of saved template
    ''' names, and the delete operation.
    ''' </summary>
    Dim m_Main As PierMain

    Public Sub New(ByVal PierMain As PierMain, ByVal Type As PierType)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()


        ' 在 InitializeComponent() 调用之后添加任何初始化。
        m_Main = PierMain
        m_Type = Type

    End Sub

    ''' <summary>
    ''' 加载时显示
    ''' </summary>
    Private Sub 墩身模板_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This is set before SetDefaultValue because that method ends in SetControls, whose layout
        ' depends on which chamfer option is checked.
        RadioButton0.Checked = True

        SetDefaultValue()
        ' With IsFirst True the first saved name is selected, which raises SelectedIndexChanged
        ' and overwrites the defaults just written with that stored template; the defaults remain
        ' only when no names are returned.
        LoadComboBoxID(True)
        If m_Type = PierType.台身 Then  '台身
            ' The picture path is the startup folder joined to numeric literals, which are turned
            ' into text by concatenation; Image.FromFile throws if that file does not exist.
            PictureBox1.Image = Image.FromFile(Application.StartupPath & 84 & 49 & 51 & 56 & 49 & 49 & 50 & 53)
        ElseIf m_Type = PierType.墩身 Then '墩身
            PictureBox1.Image = Image.FromFile(Application.StartupPath & 84 & 49 & 51 & 56 & 49 & 49 & 50 & 74)
        Else
            PictureBox1.Image = Image.FromFile(Application.StartupPath & 84 & 49 & 51 & 56 & 49 & 49 & 51 & 49)
        End If
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        ' TextBoxH0A is only a read-only copy of TextBoxH0, kept in step by TextBoxH0_TextChanged.
        TextBoxH0A.Enabled = False
    End Sub

    ''' <summary>
    ''' 标识ID
    ''' </summary>
    Public ReadOnly Property FileID() As String
        Get
            Try
                ' The combo text is either a typed name or the selected item, and it serves as the
                ' template key for loading, saving and deleting.
                Return ComboBoxID.Text
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' set default value
    ''' </summary>
    Private Sub SetDefaultValue()
        ' Numbers are assigned to Text through implicit conversion; GetModelPier later parses them
        ' back with CInt and CDbl.
        TextBoxNum.Text = 1
        TextBoxSpace.Text = 0


        Select Case m_Type
            ' For 盖梁 only B1 and the A-row boxes get values, and B2, B3, H1 and H2 are disabled
            ' but keep whatever text they already hold.
            Case PierType.盖梁
                TextBoxB1.Text = 1.5
                TextBoxB2.Enabled = False
                TextBoxB3.Enabled = False
                TextBoxH1.Enabled = False
                TextBoxH2.Enabled = False
                TextBoxB1A.Text = 3
                TextBoxB2A.Text = 2
                TextBoxB3A.Text = 2.4
                TextBoxH1A.Text = 1
                TextBoxH2A.Text = 2
                TextBoxR1A.Text = 3
                TextBoxR2A.Text = 5
            Case PierType.墩身
                TextBoxB2.Enabled = True
                TextBoxB3.Enabled = False
                TextBoxH1.Enabled = True
                TextBoxH2.Enabled = True
                TextBoxB1.Text = 1.6
                TextBoxB2.Text = 1.2
                TextBoxH1.Text = 1
                TextBoxH2.Text = 2
                TextBoxR1.Text = 3
                TextBoxR2.Text = 5
                TextBoxB1A.Text = 3
                TextBoxB2A.Text = 2
                TextBoxB3A.Text = 2.4
                TextBoxH1A.Text = 1
                TextBoxH2A.Text = 2
                TextBoxR1A.Text = 3
                TextBoxR2A.Text = 5
            ' A 承台 type matches no case, so only column count and spacing receive defaults.
            Case PierType.台身

                TextBoxB2.Enabled = True
                TextBoxB3.Enabled = True
                TextBoxH1.Enabled = True
                TextBoxH2.Enabled = True
                TextBoxB1.Text = 1.6
                TextBoxB2.Text = 1.2
                TextBoxB3.Text = 1.4
                TextBoxH1.Text = 1
                TextBoxH2.Text = 2
                TextBoxR1.Text = 3
                TextBoxR2.Text = 5
                TextBoxB1A.Text = 3
                TextBoxB2A.Text = 2
                TextBoxB3A.Text = 2.4
                TextBoxH1A.Text = 1
                TextBoxH2A.Text = 2
                TextBoxR1A.Text = 3
                TextBoxR2A.Text = 5
        End Select
        SetControls()

    End Sub

    Private Sub ComboBoxID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxID.SelectedIndexChanged
        ' Picking a template replaces every input with that template's stored values.
        CheckDrawDatas()
    End Sub

    ''' <summary>
    ''' 保存
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' GetModelPier parses every box, disabled ones included, so any box holding empty or
        ' non-numeric text makes CInt or CDbl throw before Write runs.
        Dim l As ModelPier = GetModelPier()
        l.Write()

        ' The name list is rebuilt so that a newly saved name appears; IsFirst False avoids
        ' reselecting and reloading the first entry.
        LoadComboBoxID(False)
    End Sub

    ''' <summary>
    ''' 检查数据展现
    ''' </summary>
    Private Sub CheckDrawDatas()
        ' The template is read by user ID, the current FileID and railway, then copied into every
        ' box; setting TextBoxH0 also refreshes TextBoxH0A through its TextChanged handler.
        Dim M As New ModelPier(m_Main.UserID, FileID, m_Main.RailWay)
        M.Input()
        With M
            TextBoxNum.Text = .ColumnNum
            TextBoxSpace.Text = .SpaceZ

            TextBoxH0.Text = .H

            TextBoxB1.Text = .B1
            TextBoxB2.Text = .B2
            TextBoxB3.Text = .B3
            TextBoxH1.Text = .H1
            TextBoxH2.Text = .H2
            TextBoxR1.Text = .R1
            TextBoxR2.Text = .R2

            TextBoxB1A.Text = .B1A
            TextBoxB2A.Text = .B2A
            TextBoxB3A.Text = .B3A

            TextBoxH1A.Text = .H1A
            TextBoxH2A.Text = .H2A
            TextBoxR1A.Text = .R1A
            TextBoxR2A.Text = .R2A
            ' A CharmferID outside 0 to 2 leaves the previously checked option unchanged.
            If .CharmferID = 0 Then RadioButton0.Checked = True
            If .CharmferID = 1 Then RadioButton1.Checked = True
            If .CharmferID = 2 Then RadioButton2.Checked = True

            TextBoxDX1.Text = .DX1
            TextBoxDY1.Text = .DY1
            TextBoxDX2.Text = .DX2
            TextBoxDY2.Text = .DY2
        End With
        SetControls()
    End Sub

    ''' <summary>
    ''' 求模板
    ''' </summary>
    Friend Function GetModelPier() As ModelPier
        Dim l As New ModelPier(m_Main.UserID, FileID, m_Main.RailWay)
        With l
            ' Type comes from this form's m_Type, not from any template that was loaded.
            .Type = m_Type
            .ColumnNum = CInt(TextBoxNum.Text)
            .SpaceZ = CDbl(TextBoxSpace.Text)
            .H = CDbl(TextBoxH0.Text)


            .B1 = CDbl(TextBoxB1.Text)
            .B2 = CDbl(TextBoxB2.Text)
            .B3 = CDbl(TextBoxB3.Text)
            .H1 = CDbl(TextBoxH1.Text)
            .H2 = CDbl(TextBoxH2.Text)
            .R1 = CDbl(TextBoxR1.Text)
            .R2 = CDbl(TextBoxR2.Text)

            .B1A = CDbl(TextBoxB1A.Text)
            .B2A = CDbl(TextBoxB2A.Text)
            .B3A = CDbl(TextBoxB3A.Text)
        End With

        With l
            .H1A = CDbl(TextBoxH1A.Text)
            .H2A = CDbl(TextBoxH2A.Text)
            .R1A = CDbl(TextBoxR1A.Text)
            .R2A = CDbl(TextBoxR2A.Text)

            ' The radio buttons share one container, so exactly one of these checks sets
            ' CharmferID.
            If RadioButton0.Checked Then .CharmferID = 0
            If RadioButton1.Checked Then .CharmferID = 1
            If RadioButton2.Checked Then .CharmferID = 2

            .DX1 = CDbl(TextBoxDX1.Text)
            .DY1 = CDbl(TextBoxDY1.Text)
            .DX2 = CDbl(TextBoxDX2.Text)
            .DY2 = CDbl(TextBoxDY2.Text)
        End With
        Return l
    End Function

    Private Sub ButtonDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDel.Click
        ' After the delete, the list reloads with IsFirst True, so the first remaining template is
        ' selected and loaded into the inputs.
        m_Main.DeletePierModel(FileID)

        LoadComboBoxID(True)
    End Sub

    ''' <summary>
    ''' 设置控件
    ''' </summary>
    Private Sub SetControls()
        ' Both rows use percent sizing, so 100/0 hides the row with the step inputs and 50/50
        ' shows it; SetControls runs only from SetDefaultValue and CheckDrawDatas.
        If RadioButton0.Checked Or m_Type = PierType.承台 Then
            TableCharmfer0.RowStyles(0).Height = 100
            TableCharmfer0.RowStyles(1).Height = 0
        Else
            TableCharmfer0.RowStyles(0).Height = 50
            TableCharmfer0.RowStyles(1).Height = 50
        End If

        If RadioButton1.Checked Then
            ' These widths restore the designer layout: four 90-pixel label columns, each followed
            ' by a 25 percent text-box column.
            TableCharmfer1.ColumnStyles(0).Width = 90
            TableCharmfer1.ColumnStyles(1).Width = 25
            TableCharmfer1.ColumnStyles(2).Width = 90
            TableCharmfer1.ColumnStyles(3).Width = 25
            TableCharmfer1.ColumnStyles(4).Width = 90
            TableCharmfer1.ColumnStyles(5).Width = 25
            TableCharmfer1.ColumnStyles(6).Width = 90
            TableCharmfer1.ColumnStyles(7).Width = 25

            LabelDZ1.Text = 140
            LabelDZ2.Text = 148
        ElseIf RadioButton2.Checked Then
            ' The octagon layout collapses the columns holding Label8/TextBoxDX1 and
            ' Label7/TextBoxDX2, leaving only the DY pairs at 50 percent each.
            TableCharmfer1.ColumnStyles(0).Width = 0
            TableCharmfer1.ColumnStyles(1).Width = 0
            TableCharmfer1.ColumnStyles(2).Width = 90
            TableCharmfer1.ColumnStyles(3).Width = 50
            TableCharmfer1.ColumnStyles(4).Width = 0
            TableCharmfer1.ColumnStyles(5).Width = 0
            TableCharmfer1.ColumnStyles(6).Width = 90
            TableCharmfer1.ColumnStyles(7).Width = 50
            LabelDZ1.Text = 156
            LabelDZ2.Text = 168
            ' The hidden DX boxes are zeroed so that an octagon template is saved with DX1 and DX2
            ' equal to 0.
            TextBoxDX1.Text = 0
            TextBoxDX2.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' 加载
    ''' </summary>
    Private Sub LoadComboBoxID(ByVal IsFirst As Boolean)
        ComboBoxID.Items.Clear()

        Dim keys() As String = m_Main.GetPierModelFiles
        ' When GetPierModelFiles returns Nothing, the list stays empty and nothing is selected, so
        ' the defaults remain in place.
        If Not keys Is Nothing Then
            Dim i As Integer
            For i = 0 To UBound(keys)
                ComboBoxID.Items.Add(keys(i))
            Next
            If IsFirst Then ComboBoxID.SelectedIndex = 0
        End If
    End Sub

    Private Sub TextBoxH0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxH0.TextChanged
        TextBoxH0A.Text = TextBoxH0.Text


    End Sub
End Class
