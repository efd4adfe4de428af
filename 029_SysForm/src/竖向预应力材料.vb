''' <summary>
''' An embedded panel that lists one user's saved vertical prestress material records and lets the
''' user show, save or delete one. Loading fills the type list, then RefreshData lists the record
''' names; selecting a name makes ShowSection read the record through vPreStress.Input and copy its
''' values into the fields. Save and delete act on the name in ComboBoxFile and then rebuild the
''' list.
''' </summary>
Public Class 竖向预应力材料


    Public UserID As String
    ''' <summary>
    ''' Saving proceeds only when this is True; otherwise the save button does nothing.
    ''' </summary>
    Dim RailWay As Boolean

    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.UserID = UserID
        Me.RailWay = RailWay
        ' TopLevel must be False before the form is added to the panel's Controls, since a
        ' top-level form cannot be a child control.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        Me.Show()

    End Sub

    Public ReadOnly Property FileID() As String
        Get
            Return Me.ComboBoxFile.Text
        End Get
    End Property

    Private Sub 预应力钢绞线_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The order here fixes the index stored as MatID: 0, 1 and 2 map to these three types.
        Me.ComBoBoxClassify.Items.Add("钢绞线")
        Me.ComBoBoxClassify.Items.Add("精轧螺纹钢")
        Me.ComBoBoxClassify.Items.Add("钢丝")
        Call RefreshData(True)
    End Sub

    Private Sub RefreshData(ByVal Reset As Boolean)
        '刷新材料数目
        Dim FileList() As String
        FileList = SystemData.Main.GetVpreFiles(UserID)
        Me.ComboBoxFile.Items.Clear()
        ' When no record list comes back, default records are created and the list is read again.
        If Not FileList Is Nothing Then
            Dim i As Integer
            For i = 0 To UBound(FileList)
                Me.ComboBoxFile.Items.Add(FileList(i))
            Next
            ' Selecting entry 0 raises SelectedIndexChanged, which shows that record.
            If Reset Then Me.ComboBoxFile.SelectedIndex = 0
        Else
            '应力筋
            Dim spre As New SystemData.vPreStress(UserID, "")
            Call spre.AutoData()
            Call RefreshData(True)
        End If
    End Sub
    Private Sub ComboBoxFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFile.SelectedIndexChanged
        If Me.ComboBoxFile.Text = "" Then Exit Sub
        Call ShowSection()
    End Sub
    Private Sub ClearTextBox()
        Me.TextBoxFpk.Text = ""
        Me.TextBoxFpd.Text = ""
        Me.TextBoxFpdx.Text = ""
        Me.TextBoxEp.Text = ""
    End Sub
    Private Sub ShowSection()
        '根据选择的材料类别,找到对应的各种名称
        Call ClearTextBox()
        '添加实例
        Dim spre As New SystemData.vPreStress(UserID, Me.FileID)
        Call spre.Input()
        With spre
            ' MatID must be 0 to 2 or -1, or setting SelectedIndex throws.
            Me.ComBoBoxClassify.SelectedIndex = .MatID
            Me.TextBoxFpk.Text = .fpk
            Me.TextBoxFpd.Text = .fpd_fp
            Me.TextBoxFpdx.Text = .fpd_fp_
            Me.TextBoxEp.Text = .Ep
            Me.TextBoxStress.Text = .Stress

        End With
    End Sub
    Private Sub DeleteSection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '暂时直接删除
        Call ClearTextBox()
        Call SystemData.Main.DeleteVpreFile(UserID, Me.FileID)
        Call RefreshData(True)
    End Sub

    Private Sub AddSection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        If Not RailWay Then Exit Sub
        Dim spre As New SystemData.vPreStress(UserID, Me.FileID)
        ' Any failing step below is skipped, and Write still runs with whatever was set.
        On Error Resume Next
        With spre
            .MatID = Me.ComBoBoxClassify.SelectedIndex
            .fpk = Me.TextBoxFpk.Text
            .fpd_fp = Me.TextBoxFpd.Text
            .fpd_fp_ = TextBoxFpdx.Text
            .Ep = TextBoxEp.Text
            .Stress = TextBoxStress.Text
        End With
        Call spre.Write()
        ' False keeps the list from jumping to the first record after saving.
        Call RefreshData(False)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub


End Class
