''' <summary>
''' Lets a user view and edit eight default divide values stored per user ID. On Load, LoadValues
''' reads them through SystemData.SetDivide.Input into the text boxes. Save builds a fresh SetDivide
''' for the same user, copies every box into it and calls Write. Cancel only closes the form. One
''' constructor embeds the form in a panel and shows it at once; the other keeps a RichTextBox
''' reference and leaves showing to the caller.
''' </summary>
Public Class 系统默认值
    Private mUserID As String
    Private mRailWay As Boolean
    Public RichTextBox As System.Windows.Forms.RichTextBox

    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        MyBase.New()
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        mUserID = UserID
        mRailWay = RailWay
        ' A form must stop being top-level before Windows Forms lets it be added to another
        ' control's Controls collection.
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        ' Showing here raises Load, so the stored values are in the boxes before the constructor
        ' returns.
        Me.Show()
    End Sub
    Public Sub New(ByVal UserID As String, ByVal RichTextBox As System.Windows.Forms.RichTextBox)
        MyBase.New()
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' mRailWay keeps its default False on this path, and the form is not shown.
        mUserID = UserID
        Me.RichTextBox = RichTextBox
    End Sub
    Private Sub 系统默认值_Load(ByVal sender As Object, _
                                     ByVal e As EventArgs) Handles MyBase.Load
        LoadValues()
    End Sub

    Private Sub LoadValues()
        Dim FormBox As SystemData.SetDivide

        FormBox = New SystemData.SetDivide(mUserID)
        ' Input fills the object for mUserID before its properties are copied into the boxes.
        FormBox.Input()
        TextBoxPier.Text = FormBox.PierHDivide
        TextBoxPile.Text = FormBox.PileLDivide
        TextBoxBase.Text = FormBox.BaseCoverH
        TextBoxAltitude.Text = FormBox.AltitudeDivide
        TextBoxBeambottom.Text = FormBox.BeamBottomDivide
        TextBoxSolid.Text = FormBox.SolidDivide
        TextBoxPlane.Text = FormBox.PlaneCurveDivide
        TextBoxPre.Text = FormBox.PrestressDivide
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles ButtonSave.Click

        SaveValues()
    End Sub

    Private Sub SaveValues()
        Dim FormTemps As SystemData.SetDivide

        FormTemps = New SystemData.SetDivide(mUserID)

        ' All eight properties are set from the boxes before Write, so one save sends every value
        ' at once.
        FormTemps.PierHDivide = TextBoxPier.Text
        FormTemps.PileLDivide = TextBoxPile.Text
        FormTemps.BaseCoverH = TextBoxBase.Text
        FormTemps.AltitudeDivide = TextBoxAltitude.Text
        FormTemps.BeamBottomDivide = TextBoxBeambottom.Text
        FormTemps.SolidDivide = TextBoxSolid.Text
        FormTemps.PlaneCurveDivide = TextBoxPlane.Text
        FormTemps.PrestressDivide = TextBoxPre.Text
        FormTemps.Write()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing discards any unsaved edits, because nothing is written here.
        Close()
    End Sub
    Private Sub Panel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

End Class
