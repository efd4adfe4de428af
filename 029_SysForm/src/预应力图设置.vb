''' <summary>
''' Embeds this form inside a host panel and moves one user's prestress drawing settings between
''' SystemData.SetPrestress and the form's text boxes and combo boxes. The constructor stores the
''' user and shows the form inside the panel. The Load handler fills both combo lists before calling
''' LoadValues, so the stored indices have items to select. Save builds a fresh SetPrestress for the
''' same user, copies every control value into it and calls Write.
''' </summary>
Public Class 预应力图设置
    Dim User As String
    Dim IsRailway As Boolean
    Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As System.Windows.Forms.Panel)
        InitializeComponent()
        User = UserID
        IsRailway = RailWay

        ' TopLevel must be False before the form is added to the panel's Controls, because Windows
        ' Forms rejects a top-level form as a child control.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Anchor = (AnchorStyles.Top Or AnchorStyles.Left)
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub


    Private Sub compShuru_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBoxAnchor.Items.Clear()
        ComboBoxAnchor.Items.Add("锚圈")
        ComboBoxDim.Items.Clear()
        ComboBoxDim.Items.Add("详细") '有 详细  精确ID的概念
        ComboBoxDim.Items.Add("精确")



        ' These defaults are overridden by LoadValues. A stored index outside the list, such as
        ' AchorType 1 against the single anchor item, makes SelectedIndex throw.
        ComboBoxAnchor.SelectedIndex = 0
        ComboBoxDim.SelectedIndex = 0

        LoadValues()

    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub LoadValues()
        If (1 = 1) Then
            ' Properties are read only after Input has run on this new instance.
            Dim iPreStress As New SystemData.SetPrestress(User)
            iPreStress.Input()

            With iPreStress
                TextBoxT.Text = .CoverTop
                TextBoxD.Text = .CoverBottom
                TextBoxW.Text = .CoverWeb

                TextBoxTL.Text = .TenssionEndLength
                TextBoxAL.Text = .AnchorEndLength
                TextBoxJL.Text = .JointEndLength

                TextBoxSuffix.Text = .IndexSuffix

                TextBoxRectangle.Text = .RectangleSize
                ComboBoxAnchor.SelectedIndex = .AchorType
                ComboBoxDim.SelectedIndex = .DimDetail
            End With
        End If
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        WriteValues()
    End Sub


    Private Sub WriteValues()
        If (1 = 1) Then
            ' Input is not called here, so all ten values written come from the controls alone.
            Dim iPreStress As New SystemData.SetPrestress(User)
            With iPreStress
                .CoverTop = TextBoxT.Text
                .CoverBottom = TextBoxD.Text
                .CoverWeb = TextBoxW.Text

                .TenssionEndLength = TextBoxTL.Text
                .AnchorEndLength = TextBoxAL.Text
                .JointEndLength = TextBoxJL.Text

                .IndexSuffix = TextBoxSuffix.Text

                .RectangleSize = TextBoxRectangle.Text
                .AchorType = ComboBoxAnchor.SelectedIndex
                .DimDetail = ComboBoxDim.SelectedIndex
            End With
            iPreStress.Write()
        End If
    End Sub


End Class
