Partial Class 等高度梁模板
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBoxMain = New System.Windows.Forms.GroupBox()
        Me.TableLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabPageMain = New System.Windows.Forms.TabPage()
        Me.TableLayoutUpper = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutLower = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelFirst = New System.Windows.Forms.Label()
        Me.TextBoxFirst = New System.Windows.Forms.TextBox()
        Me.LabelSecond = New System.Windows.Forms.Label()
        Me.LabelThird = New System.Windows.Forms.Label()
        Me.TextBoxSecond = New System.Windows.Forms.TextBox()
        Me.TextBoxThird = New System.Windows.Forms.TextBox()
        Me.LabelFourth = New System.Windows.Forms.Label()
        Me.LabelFifth = New System.Windows.Forms.Label()
        Me.LabelSixth = New System.Windows.Forms.Label()
        Me.TextBoxFourth = New System.Windows.Forms.TextBox()
        Me.LabelSeventh = New System.Windows.Forms.Label()
        Me.TextBoxFifth = New System.Windows.Forms.TextBox()
        Me.TextBoxSixth = New System.Windows.Forms.TextBox()
        Me.LabelEighth = New System.Windows.Forms.Label()
        Me.LabelNinth = New System.Windows.Forms.Label()
        Me.LabelTenth = New System.Windows.Forms.Label()
        Me.LabelEleventh = New System.Windows.Forms.Label()
        Me.LabelTwelfth = New System.Windows.Forms.Label()
        Me.ComboBoxMain = New System.Windows.Forms.ComboBox()
        Me.ComboBoxSecond = New System.Windows.Forms.ComboBox()
        Me.TextBoxSeventh = New System.Windows.Forms.TextBox()
        Me.LabelThirteenth = New System.Windows.Forms.Label()
        Me.TextBoxEighth = New System.Windows.Forms.TextBox()
        Me.TextBoxNinth = New System.Windows.Forms.TextBox()
        Me.TextBoxTenth = New System.Windows.Forms.TextBox()
        Me.TextBoxEleventh = New System.Windows.Forms.TextBox()
        Me.LabelFourteenth = New System.Windows.Forms.Label()
        Me.LabelFifteenth = New System.Windows.Forms.Label()
        Me.ComboBoxThird = New System.Windows.Forms.ComboBox()
        Me.TextBoxTwelfth = New System.Windows.Forms.TextBox()
        Me.LabelSixteenth = New System.Windows.Forms.Label()
        Me.TextBoxThirteenth = New System.Windows.Forms.TextBox()
        Me.LabelSeventeenth = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.MainTabPage = New System.Windows.Forms.TabPage()
        Me.LayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.BeamWidthBox = New System.Windows.Forms.TextBox()
        Me.BeamHeightBox = New System.Windows.Forms.TextBox()
        Me.SpanLengthBox = New System.Windows.Forms.TextBox()
        Me.LoadValueBox = New System.Windows.Forms.TextBox()
        Me.DeflectionBox = New System.Windows.Forms.TextBox()
        Me.StressBox = New System.Windows.Forms.TextBox()
        Me.SectionNameBox = New System.Windows.Forms.TextBox()
        Me.MaterialBox = New System.Windows.Forms.TextBox()
        Me.NoteBox = New System.Windows.Forms.TextBox()
        Me.MaterialCombo = New System.Windows.Forms.ComboBox()
        Me.Ft0 = New System.Windows.Forms.TextBox()
        Me.UnitCombo = New System.Windows.Forms.ComboBox()
        Me.ResultBox = New System.Windows.Forms.TextBox()
        Me.SupportTypeCombo = New System.Windows.Forms.ComboBox()
        Me.CodeBox = New System.Windows.Forms.TextBox()
        Me.DiagramPicture = New System.Windows.Forms.PictureBox()
        Me.MainTab = New System.Windows.Forms.TabPage()
        Me.InputLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.FooterLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.RatioBox = New System.Windows.Forms.TextBox()
        Me.MomentBox = New System.Windows.Forms.TextBox()
        Me.ShearBox = New System.Windows.Forms.TextBox()
        Me.FactorBox = New System.Windows.Forms.TextBox()
        Me.LimitBox = New System.Windows.Forms.TextBox()
        Me.ProfileCombo = New System.Windows.Forms.ComboBox()
        Me.ProfileLabel = New System.Windows.Forms.Label()
        Me.OffsetBox = New System.Windows.Forms.TextBox()
        Me.OffsetLabel = New System.Windows.Forms.Label()
        Me.ModulusBox = New System.Windows.Forms.TextBox()
        Me.ModulusLabel = New System.Windows.Forms.Label()
        Me.InertiaLabel = New System.Windows.Forms.Label()
        Me.InertiaNoteLabel = New System.Windows.Forms.Label()
        Me.CapacityBox = New System.Windows.Forms.TextBox()
        Me.CapacityLabel = New System.Windows.Forms.Label()
        Me.UnitLabel2 = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.SectionCombo = New System.Windows.Forms.ComboBox()
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.WidthLabel = New System.Windows.Forms.Label()
        Me.HeightLabel = New System.Windows.Forms.Label()
        Me.TypeCombo = New System.Windows.Forms.ComboBox()
        Me.SpanTextBox = New System.Windows.Forms.TextBox()
        Me.SpanLabel = New System.Windows.Forms.Label()
        Me.LoadTextBox = New System.Windows.Forms.TextBox()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.DepthTextBox = New System.Windows.Forms.TextBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.RemarkLabel = New System.Windows.Forms.Label()
        Me.R01 = New System.Windows.Forms.TextBox()
        Me.PreviewPicture = New System.Windows.Forms.PictureBox()
        Me.ButtonLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.FileCombo = New System.Windows.Forms.ComboBox()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.WriteButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.GroupBoxMain.SuspendLayout()
        Me.TableLayoutMain.SuspendLayout()
        Me.TabControlMain.SuspendLayout()
        Me.TabPageMain.SuspendLayout()
        Me.TableLayoutUpper.SuspendLayout()
        Me.TableLayoutLower.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabPage.SuspendLayout()
        Me.LayoutPanel1.SuspendLayout()
        Me.LayoutPanel2.SuspendLayout()
        CType(Me.DiagramPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTab.SuspendLayout()
        Me.InputLayout.SuspendLayout()
        Me.ButtonLayout.SuspendLayout()
        Me.FooterLayout.SuspendLayout()
        Me.MainLayoutPanel.SuspendLayout()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxMain
        '
        Me.GroupBoxMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBoxMain.Controls.Add(Me.TableLayoutMain)
        Me.GroupBoxMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxMain.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxMain.Name = "GroupBox1"
        Me.GroupBoxMain.Size = New System.Drawing.Size(764, 473)
        Me.GroupBoxMain.TabIndex = 297
        Me.GroupBoxMain.TabStop = False
        Me.GroupBoxMain.Text = "모든 출력데이터 정보"
        '
        'TableLayoutMain
        '
        Me.TableLayoutMain.ColumnCount = 1
        Me.TableLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Controls.Add(Me.TabControlMain, 0, 1)
        Me.TableLayoutMain.Controls.Add(Me.ButtonLayoutPanel, 0, 0)
        Me.TableLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutMain.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutMain.Name = "TableLayoutPanel1"
        Me.TableLayoutMain.RowCount = 2
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Size = New System.Drawing.Size(758, 453)
        Me.TableLayoutMain.TabIndex = 296
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.TabPageMain)
        Me.TabControlMain.Controls.Add(Me.MainTabPage)
        Me.TabControlMain.Controls.Add(Me.MainTab)
        Me.TabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlMain.Location = New System.Drawing.Point(3, 49)
        Me.TabControlMain.Name = "TabControl1"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(752, 401)
        Me.TabControlMain.TabIndex = 294
        '
        'TabPageMain
        '
        Me.TabPageMain.Controls.Add(Me.TableLayoutUpper)
        Me.TabPageMain.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMain.Name = "TabPage1"
        Me.TabPageMain.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMain.Size = New System.Drawing.Size(744, 375)
        Me.TabPageMain.TabIndex = 0
        Me.TabPageMain.Text = "模板设计输入界面"
        Me.TabPageMain.UseVisualStyleBackColor = True
        '
        'TableLayoutUpper
        '
        Me.TableLayoutUpper.ColumnCount = 1
        Me.TableLayoutUpper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutUpper.Controls.Add(Me.TableLayoutLower, 0, 0)
        Me.TableLayoutUpper.Controls.Add(Me.PictureBox1, 0, 1)
        Me.TableLayoutUpper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutUpper.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutUpper.Name = "TableLayoutPanel2"
        Me.TableLayoutUpper.RowCount = 2
        Me.TableLayoutUpper.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutUpper.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutUpper.Size = New System.Drawing.Size(738, 369)
        Me.TableLayoutUpper.TabIndex = 299
        '
        'TableLayoutLower
        '
        Me.TableLayoutLower.ColumnCount = 12
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutLower.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLower.Controls.Add(Me.LabelFirst, 10, 3)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxFirst, 11, 3)
        Me.TableLayoutLower.Controls.Add(Me.LabelSecond, 4, 2)
        Me.TableLayoutLower.Controls.Add(Me.LabelThird, 6, 3)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxSecond, 11, 2)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxThird, 7, 3)
        Me.TableLayoutLower.Controls.Add(Me.LabelFourth, 10, 2)
        Me.TableLayoutLower.Controls.Add(Me.LabelFifth, 10, 1)
        Me.TableLayoutLower.Controls.Add(Me.LabelSixth, 6, 2)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxFourth, 11, 1)
        Me.TableLayoutLower.Controls.Add(Me.LabelSeventh, 0, 2)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxFifth, 11, 0)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxSixth, 7, 2)
        Me.TableLayoutLower.Controls.Add(Me.LabelEighth, 10, 0)
        Me.TableLayoutLower.Controls.Add(Me.LabelNinth, 2, 1)
        Me.TableLayoutLower.Controls.Add(Me.LabelTenth, 6, 1)
        Me.TableLayoutLower.Controls.Add(Me.LabelEleventh, 0, 1)
        Me.TableLayoutLower.Controls.Add(Me.LabelTwelfth, 0, 0)
        Me.TableLayoutLower.Controls.Add(Me.ComboBoxMain, 1, 0)
        Me.TableLayoutLower.Controls.Add(Me.ComboBoxSecond, 1, 1)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxSeventh, 7, 1)
        Me.TableLayoutLower.Controls.Add(Me.LabelThirteenth, 4, 3)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxEighth, 5, 2)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxNinth, 5, 3)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxTenth, 7, 0)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxEleventh, 3, 3)
        Me.TableLayoutLower.Controls.Add(Me.LabelFourteenth, 4, 1)
        Me.TableLayoutLower.Controls.Add(Me.LabelFifteenth, 2, 3)
        Me.TableLayoutLower.Controls.Add(Me.ComboBoxThird, 1, 2)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxTwelfth, 5, 0)
        Me.TableLayoutLower.Controls.Add(Me.LabelSixteenth, 4, 0)
        Me.TableLayoutLower.Controls.Add(Me.TextBoxThirteenth, 3, 1)
        Me.TableLayoutLower.Controls.Add(Me.LabelSeventeenth, 0, 3)
        Me.TableLayoutLower.Controls.Add(Me.TextBox1, 1, 3)
        Me.TableLayoutLower.Controls.Add(Me.Label1, 2, 0)
        Me.TableLayoutLower.Controls.Add(Me.TextBox2, 3, 0)
        Me.TableLayoutLower.Controls.Add(Me.Label2, 2, 2)
        Me.TableLayoutLower.Controls.Add(Me.TextBox3, 3, 2)
        Me.TableLayoutLower.Controls.Add(Me.TextBox4, 5, 1)
        Me.TableLayoutLower.Controls.Add(Me.Label3, 6, 0)
        Me.TableLayoutLower.Controls.Add(Me.Label4, 8, 0)
        Me.TableLayoutLower.Controls.Add(Me.TextBox5, 9, 0)
        Me.TableLayoutLower.Controls.Add(Me.Label5, 8, 1)
        Me.TableLayoutLower.Controls.Add(Me.TextBox6, 9, 1)
        Me.TableLayoutLower.Controls.Add(Me.Label6, 8, 2)
        Me.TableLayoutLower.Controls.Add(Me.TextBox7, 9, 2)
        Me.TableLayoutLower.Controls.Add(Me.Label7, 8, 3)
        Me.TableLayoutLower.Controls.Add(Me.TextBox8, 9, 3)
        Me.TableLayoutLower.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutLower.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutLower.Name = "TableLayoutPanel3"
        Me.TableLayoutLower.RowCount = 4
        Me.TableLayoutLower.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLower.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLower.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLower.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutLower.Size = New System.Drawing.Size(732, 94)
        Me.TableLayoutLower.TabIndex = 0
        '
        'LabelFirst
        '
        Me.LabelFirst.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelFirst.AutoSize = True
        Me.LabelFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelFirst.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFirst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelFirst.Location = New System.Drawing.Point(580, 72)
        Me.LabelFirst.Name = "Label10"
        Me.LabelFirst.Size = New System.Drawing.Size(69, 19)
        Me.LabelFirst.TabIndex = 324
        Me.LabelFirst.Text = "主筋符号："
        '
        'TextBoxFirst
        '
        Me.TextBoxFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFirst.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxFirst.Location = New System.Drawing.Point(652, 71)
        Me.TextBoxFirst.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxFirst.Name = "Xbh"
        Me.TextBoxFirst.Size = New System.Drawing.Size(80, 21)
        Me.TextBoxFirst.TabIndex = 289
        Me.TextBoxFirst.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelSecond
        '
        Me.LabelSecond.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelSecond.AutoSize = True
        Me.LabelSecond.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelSecond.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelSecond.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSecond.Location = New System.Drawing.Point(234, 48)
        Me.LabelSecond.Name = "Label58"
        Me.LabelSecond.Size = New System.Drawing.Size(55, 19)
        Me.LabelSecond.TabIndex = 321
        Me.LabelSecond.Text = "M3-M4："
        '
        'LabelThird
        '
        Me.LabelThird.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelThird.AutoSize = True
        Me.LabelThird.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelThird.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelThird.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelThird.Location = New System.Drawing.Point(387, 72)
        Me.LabelThird.Name = "Label42"
        Me.LabelThird.Size = New System.Drawing.Size(60, 19)
        Me.LabelThird.TabIndex = 315
        Me.LabelThird.Text = "dq (mm)："
        '
        'TextBoxSecond
        '
        Me.TextBoxSecond.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSecond.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxSecond.Location = New System.Drawing.Point(652, 47)
        Me.TextBoxSecond.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSecond.Name = "FLX_q"
        Me.TextBoxSecond.Size = New System.Drawing.Size(80, 21)
        Me.TextBoxSecond.TabIndex = 294
        Me.TextBoxSecond.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxThird
        '
        Me.TextBoxThird.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxThird.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxThird.Location = New System.Drawing.Point(450, 71)
        Me.TextBoxThird.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxThird.Name = "Fq"
        Me.TextBoxThird.Size = New System.Drawing.Size(30, 21)
        Me.TextBoxThird.TabIndex = 253
        Me.TextBoxThird.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelFourth
        '
        Me.LabelFourth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelFourth.AutoSize = True
        Me.LabelFourth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelFourth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFourth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelFourth.Location = New System.Drawing.Point(581, 48)
        Me.LabelFourth.Name = "Label35"
        Me.LabelFourth.Size = New System.Drawing.Size(68, 19)
        Me.LabelFourth.TabIndex = 320
        Me.LabelFourth.Text = "弯矩(kN.m)："
        '
        'LabelFifth
        '
        Me.LabelFifth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelFifth.AutoSize = True
        Me.LabelFifth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelFifth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFifth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelFifth.Location = New System.Drawing.Point(580, 25)
        Me.LabelFifth.Name = "Label36"
        Me.LabelFifth.Size = New System.Drawing.Size(69, 19)
        Me.LabelFifth.TabIndex = 316
        Me.LabelFifth.Text = "M(kN.cm)："
        '
        'LabelSixth
        '
        Me.LabelSixth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelSixth.AutoSize = True
        Me.LabelSixth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelSixth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelSixth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSixth.Location = New System.Drawing.Point(387, 48)
        Me.LabelSixth.Name = "Label39"
        Me.LabelSixth.Size = New System.Drawing.Size(60, 19)
        Me.LabelSixth.TabIndex = 314
        Me.LabelSixth.Text = "q(kN/m)："
        '
        'TextBoxFourth
        '
        Me.TextBoxFourth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFourth.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxFourth.Location = New System.Drawing.Point(652, 24)
        Me.TextBoxFourth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxFourth.Name = "FLX_M"
        Me.TextBoxFourth.Size = New System.Drawing.Size(80, 21)
        Me.TextBoxFourth.TabIndex = 289
        Me.TextBoxFourth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelSeventh
        '
        Me.LabelSeventh.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelSeventh.AutoSize = True
        Me.LabelSeventh.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelSeventh.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelSeventh.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSeventh.Location = New System.Drawing.Point(8, 48)
        Me.LabelSeventh.Name = "Label34"
        Me.LabelSeventh.Size = New System.Drawing.Size(65, 19)
        Me.LabelSeventh.TabIndex = 309
        Me.LabelSeventh.Text = "q3 (kN/m)："
        '
        'TextBoxFifth
        '
        Me.TextBoxFifth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFifth.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxFifth.Location = New System.Drawing.Point(652, 1)
        Me.TextBoxFifth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxFifth.Name = "FLX_q2"
        Me.TextBoxFifth.Size = New System.Drawing.Size(80, 21)
        Me.TextBoxFifth.TabIndex = 294
        Me.TextBoxFifth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxSixth
        '
        Me.TextBoxSixth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSixth.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxSixth.Location = New System.Drawing.Point(450, 47)
        Me.TextBoxSixth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSixth.Name = "FLX_k"
        Me.TextBoxSixth.Size = New System.Drawing.Size(30, 21)
        Me.TextBoxSixth.TabIndex = 251
        Me.TextBoxSixth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelEighth
        '
        Me.LabelEighth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelEighth.AutoSize = True
        Me.LabelEighth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelEighth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelEighth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelEighth.Location = New System.Drawing.Point(581, 2)
        Me.LabelEighth.Name = "Label37"
        Me.LabelEighth.Size = New System.Drawing.Size(68, 19)
        Me.LabelEighth.TabIndex = 312
        Me.LabelEighth.Text = "剪力(kN)："
        '
        'LabelNinth
        '
        Me.LabelNinth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelNinth.AutoSize = True
        Me.LabelNinth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelNinth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelNinth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelNinth.Location = New System.Drawing.Point(132, 25)
        Me.LabelNinth.Name = "Label38"
        Me.LabelNinth.Size = New System.Drawing.Size(57, 19)
        Me.LabelNinth.TabIndex = 306
        Me.LabelNinth.Text = "板型式："
        '
        'LabelTenth
        '
        Me.LabelTenth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelTenth.AutoSize = True
        Me.LabelTenth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelTenth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelTenth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelTenth.Location = New System.Drawing.Point(391, 25)
        Me.LabelTenth.Name = "Label41"
        Me.LabelTenth.Size = New System.Drawing.Size(56, 19)
        Me.LabelTenth.TabIndex = 311
        Me.LabelTenth.Text = "左-跨中："
        '
        'LabelEleventh
        '
        Me.LabelEleventh.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelEleventh.AutoSize = True
        Me.LabelEleventh.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelEleventh.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelEleventh.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelEleventh.Location = New System.Drawing.Point(8, 25)
        Me.LabelEleventh.Name = "Label7"
        Me.LabelEleventh.Size = New System.Drawing.Size(65, 19)
        Me.LabelEleventh.TabIndex = 305
        Me.LabelEleventh.Text = "q2 (kN/m)："
        '
        'LabelTwelfth
        '
        Me.LabelTwelfth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelTwelfth.AutoSize = True
        Me.LabelTwelfth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelTwelfth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelTwelfth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelTwelfth.Location = New System.Drawing.Point(8, 2)
        Me.LabelTwelfth.Name = "Label43"
        Me.LabelTwelfth.Size = New System.Drawing.Size(65, 19)
        Me.LabelTwelfth.TabIndex = 301
        Me.LabelTwelfth.Text = "q1 (kN/m)："
        '
        'ComboBoxMain
        '
        Me.ComboBoxMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxMain.BackColor = System.Drawing.Color.Honeydew
        Me.ComboBoxMain.FormattingEnabled = True
        Me.ComboBoxMain.Location = New System.Drawing.Point(76, 1)
        Me.ComboBoxMain.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxMain.Name = "cbxAs"
        Me.ComboBoxMain.Size = New System.Drawing.Size(46, 20)
        Me.ComboBoxMain.TabIndex = 277
        '
        'ComboBoxSecond
        '
        Me.ComboBoxSecond.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxSecond.BackColor = System.Drawing.Color.Honeydew
        Me.ComboBoxSecond.FormattingEnabled = True
        Me.ComboBoxSecond.Location = New System.Drawing.Point(76, 24)
        Me.ComboBoxSecond.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxSecond.Name = "TextBox1"
        Me.ComboBoxSecond.Size = New System.Drawing.Size(46, 20)
        Me.ComboBoxSecond.TabIndex = 280
        '
        'TextBoxSeventh
        '
        Me.TextBoxSeventh.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSeventh.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxSeventh.Location = New System.Drawing.Point(450, 24)
        Me.TextBoxSeventh.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSeventh.Name = "YQ_A_B1"
        Me.TextBoxSeventh.Size = New System.Drawing.Size(30, 21)
        Me.TextBoxSeventh.TabIndex = 235
        Me.TextBoxSeventh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelThirteenth
        '
        Me.LabelThirteenth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelThirteenth.AutoSize = True
        Me.LabelThirteenth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelThirteenth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelThirteenth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelThirteenth.Location = New System.Drawing.Point(234, 72)
        Me.LabelThirteenth.Name = "YQ_LB1"
        Me.LabelThirteenth.Size = New System.Drawing.Size(55, 19)
        Me.LabelThirteenth.TabIndex = 308
        Me.LabelThirteenth.Text = "L(mm)："
        '
        'TextBoxEighth
        '
        Me.TextBoxEighth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxEighth.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxEighth.Location = New System.Drawing.Point(292, 47)
        Me.TextBoxEighth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxEighth.Name = "TextBox2"
        Me.TextBoxEighth.Size = New System.Drawing.Size(92, 21)
        Me.TextBoxEighth.TabIndex = 265
        Me.TextBoxEighth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxNinth
        '
        Me.TextBoxNinth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxNinth.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxNinth.Location = New System.Drawing.Point(292, 71)
        Me.TextBoxNinth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxNinth.Name = "TextBox49"
        Me.TextBoxNinth.Size = New System.Drawing.Size(92, 21)
        Me.TextBoxNinth.TabIndex = 296
        Me.TextBoxNinth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxTenth
        '
        Me.TextBoxTenth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxTenth.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxTenth.Location = New System.Drawing.Point(450, 1)
        Me.TextBoxTenth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxTenth.Name = "TextBox33"
        Me.TextBoxTenth.Size = New System.Drawing.Size(30, 21)
        Me.TextBoxTenth.TabIndex = 233
        Me.TextBoxTenth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxEleventh
        '
        Me.TextBoxEleventh.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxEleventh.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxEleventh.Location = New System.Drawing.Point(192, 71)
        Me.TextBoxEleventh.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxEleventh.Name = "TextBox4"
        Me.TextBoxEleventh.Size = New System.Drawing.Size(30, 21)
        Me.TextBoxEleventh.TabIndex = 292
        Me.TextBoxEleventh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelFourteenth
        '
        Me.LabelFourteenth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelFourteenth.AutoSize = True
        Me.LabelFourteenth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelFourteenth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFourteenth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelFourteenth.Location = New System.Drawing.Point(230, 25)
        Me.LabelFourteenth.Name = "Label57"
        Me.LabelFourteenth.Size = New System.Drawing.Size(59, 19)
        Me.LabelFourteenth.TabIndex = 317
        Me.LabelFourteenth.Text = "M0(kN.m)："
        '
        'LabelFifteenth
        '
        Me.LabelFifteenth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelFifteenth.AutoSize = True
        Me.LabelFifteenth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelFifteenth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFifteenth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelFifteenth.Location = New System.Drawing.Point(134, 72)
        Me.LabelFifteenth.Name = "Label45"
        Me.LabelFifteenth.Size = New System.Drawing.Size(55, 19)
        Me.LabelFifteenth.TabIndex = 304
        Me.LabelFifteenth.Text = "M2(kN.m)："
        '
        'ComboBoxThird
        '
        Me.ComboBoxThird.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxThird.BackColor = System.Drawing.Color.Honeydew
        Me.ComboBoxThird.FormattingEnabled = True
        Me.ComboBoxThird.Location = New System.Drawing.Point(76, 47)
        Me.ComboBoxThird.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxThird.Name = "TextBox20"
        Me.ComboBoxThird.Size = New System.Drawing.Size(46, 20)
        Me.ComboBoxThird.TabIndex = 282
        '
        'TextBoxTwelfth
        '
        Me.TextBoxTwelfth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxTwelfth.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxTwelfth.Location = New System.Drawing.Point(292, 1)
        Me.TextBoxTwelfth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxTwelfth.Name = "TextBox29"
        Me.TextBoxTwelfth.Size = New System.Drawing.Size(92, 21)
        Me.TextBoxTwelfth.TabIndex = 257
        Me.TextBoxTwelfth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelSixteenth
        '
        Me.LabelSixteenth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelSixteenth.AutoSize = True
        Me.LabelSixteenth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelSixteenth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelSixteenth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSixteenth.Location = New System.Drawing.Point(232, 2)
        Me.LabelSixteenth.Name = "Label23"
        Me.LabelSixteenth.Size = New System.Drawing.Size(57, 19)
        Me.LabelSixteenth.TabIndex = 313
        Me.LabelSixteenth.Text = "M2(kN.m)："
        '
        'TextBoxThirteenth
        '
        Me.TextBoxThirteenth.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxThirteenth.BackColor = System.Drawing.Color.Honeydew
        Me.TextBoxThirteenth.Location = New System.Drawing.Point(192, 24)
        Me.TextBoxThirteenth.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxThirteenth.Name = "TextBox30"
        Me.TextBoxThirteenth.Size = New System.Drawing.Size(30, 21)
        Me.TextBoxThirteenth.TabIndex = 231
        Me.TextBoxThirteenth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelSeventeenth
        '
        Me.LabelSeventeenth.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelSeventeenth.AutoSize = True
        Me.LabelSeventeenth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LabelSeventeenth.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelSeventeenth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelSeventeenth.Location = New System.Drawing.Point(8, 72)
        Me.LabelSeventeenth.Name = "Label62"
        Me.LabelSeventeenth.Size = New System.Drawing.Size(65, 19)
        Me.LabelSeventeenth.TabIndex = 302
        Me.LabelSeventeenth.Text = "Q0(cm2)："
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox1.Location = New System.Drawing.Point(76, 71)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox1.Name = "TextBox31"
        Me.TextBox1.Size = New System.Drawing.Size(46, 21)
        Me.TextBox1.TabIndex = 300
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(132, 2)
        Me.Label1.Name = "Label60"
        Me.Label1.Size = New System.Drawing.Size(57, 19)
        Me.Label1.TabIndex = 303
        Me.Label1.Text = "h0(mm)："
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox2.Location = New System.Drawing.Point(192, 1)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox2.Name = "TextBox48"
        Me.TextBox2.Size = New System.Drawing.Size(30, 21)
        Me.TextBox2.TabIndex = 229
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(128, 48)
        Me.Label2.Name = "Label12"
        Me.Label2.Size = New System.Drawing.Size(61, 19)
        Me.Label2.TabIndex = 307
        Me.Label2.Text = "A1=a1*t1："
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox3.Location = New System.Drawing.Point(192, 47)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(30, 21)
        Me.TextBox3.TabIndex = 237
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox4.Location = New System.Drawing.Point(292, 24)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(92, 21)
        Me.TextBox4.TabIndex = 261
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(391, 2)
        Me.Label3.Name = "Label61"
        Me.Label3.Size = New System.Drawing.Size(56, 19)
        Me.Label3.TabIndex = 310
        Me.Label3.Text = "tw(mm)："
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(483, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 19)
        Me.Label4.TabIndex = 318
        Me.Label4.Text = ""
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox5.Location = New System.Drawing.Point(542, 1)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox5.Name = "TextBox40"
        Me.TextBox5.Size = New System.Drawing.Size(30, 21)
        Me.TextBox5.TabIndex = 241
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(483, 25)
        Me.Label5.Name = "Label93"
        Me.Label5.Size = New System.Drawing.Size(56, 19)
        Me.Label5.TabIndex = 319
        Me.Label5.Text = "b2 (cm)："
        '
        'TextBox6
        '
        Me.TextBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox6.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox6.Location = New System.Drawing.Point(542, 24)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox6.Name = "TextBox52"
        Me.TextBox6.Size = New System.Drawing.Size(30, 21)
        Me.TextBox6.TabIndex = 243
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(483, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 19)
        Me.Label6.TabIndex = 322
        Me.Label6.Text = ""
        '
        'TextBox7
        '
        Me.TextBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox7.Location = New System.Drawing.Point(542, 47)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(30, 21)
        Me.TextBox7.TabIndex = 247
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(483, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 19)
        Me.Label7.TabIndex = 323
        Me.Label7.Text = ""
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox8.Location = New System.Drawing.Point(542, 71)
        Me.TextBox8.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(30, 21)
        Me.TextBox8.TabIndex = 249
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(3, 103)
        Me.PictureBox1.Name = "PictureBox8"
        Me.PictureBox1.Size = New System.Drawing.Size(732, 263)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'MainTabPage
        '
        Me.MainTabPage.Controls.Add(Me.LayoutPanel1)
        Me.MainTabPage.Location = New System.Drawing.Point(4, 22)
        Me.MainTabPage.Name = "TabPage3"
        Me.MainTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.MainTabPage.Size = New System.Drawing.Size(744, 375)
        Me.MainTabPage.TabIndex = 1
        Me.MainTabPage.Text = "验算输入界面"
        Me.MainTabPage.UseVisualStyleBackColor = True
        '
        'LayoutPanel1
        '
        Me.LayoutPanel1.ColumnCount = 1
        Me.LayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanel1.Controls.Add(Me.LayoutPanel2, 0, 0)
        Me.LayoutPanel1.Controls.Add(Me.DiagramPicture, 0, 1)
        Me.LayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.LayoutPanel1.Name = "LayoutPanel1"
        Me.LayoutPanel1.RowCount = 2
        Me.LayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.LayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanel1.Size = New System.Drawing.Size(738, 369)
        Me.LayoutPanel1.TabIndex = 305
        '
        'LayoutPanel2
        '
        Me.LayoutPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LayoutPanel2.ColumnCount = 12
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.LayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.LayoutPanel2.Controls.Add(Me.Label8, 10, 2)
        Me.LayoutPanel2.Controls.Add(Me.Label9, 8, 2)
        Me.LayoutPanel2.Controls.Add(Me.Label10, 6, 2)
        Me.LayoutPanel2.Controls.Add(Me.Label11, 4, 2)
        Me.LayoutPanel2.Controls.Add(Me.Label12, 2, 2)
        Me.LayoutPanel2.Controls.Add(Me.Label13, 0, 2)
        Me.LayoutPanel2.Controls.Add(Me.Label14, 10, 1)
        Me.LayoutPanel2.Controls.Add(Me.Label15, 8, 1)
        Me.LayoutPanel2.Controls.Add(Me.Label16, 6, 1)
        Me.LayoutPanel2.Controls.Add(Me.Label17, 4, 1)
        Me.LayoutPanel2.Controls.Add(Me.Label18, 2, 1)
        Me.LayoutPanel2.Controls.Add(Me.Label19, 0, 1)
        Me.LayoutPanel2.Controls.Add(Me.Label20, 10, 0)
        Me.LayoutPanel2.Controls.Add(Me.Label21, 8, 0)
        Me.LayoutPanel2.Controls.Add(Me.Label22, 6, 0)
        Me.LayoutPanel2.Controls.Add(Me.Label23, 4, 0)
        Me.LayoutPanel2.Controls.Add(Me.Label24, 2, 0)
        Me.LayoutPanel2.Controls.Add(Me.Label25, 0, 0)
        Me.LayoutPanel2.Controls.Add(Me.TextBox9, 11, 0)
        Me.LayoutPanel2.Controls.Add(Me.TextBox10, 11, 1)
        Me.LayoutPanel2.Controls.Add(Me.TextBox11, 11, 2)
        Me.LayoutPanel2.Controls.Add(Me.BeamWidthBox, 9, 0)
        Me.LayoutPanel2.Controls.Add(Me.BeamHeightBox, 9, 1)
        Me.LayoutPanel2.Controls.Add(Me.SpanLengthBox, 9, 2)
        Me.LayoutPanel2.Controls.Add(Me.LoadValueBox, 7, 0)
        Me.LayoutPanel2.Controls.Add(Me.DeflectionBox, 7, 1)
        Me.LayoutPanel2.Controls.Add(Me.StressBox, 7, 2)
        Me.LayoutPanel2.Controls.Add(Me.SectionNameBox, 5, 0)
        Me.LayoutPanel2.Controls.Add(Me.MaterialBox, 5, 1)
        Me.LayoutPanel2.Controls.Add(Me.NoteBox, 5, 2)
        Me.LayoutPanel2.Controls.Add(Me.MaterialCombo, 1, 0)
        Me.LayoutPanel2.Controls.Add(Me.Ft0, 3, 0)
        Me.LayoutPanel2.Controls.Add(Me.UnitCombo, 1, 2)
        Me.LayoutPanel2.Controls.Add(Me.ResultBox, 3, 1)
        Me.LayoutPanel2.Controls.Add(Me.SupportTypeCombo, 1, 1)
        Me.LayoutPanel2.Controls.Add(Me.CodeBox, 3, 2)
        Me.LayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.LayoutPanel2.Name = "TableLayoutPanel7"
        Me.LayoutPanel2.RowCount = 3
        Me.LayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.LayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.LayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.LayoutPanel2.Size = New System.Drawing.Size(732, 74)
        Me.LayoutPanel2.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(595, 51)
        Me.Label8.Name = "YQ_A_B2"
        Me.Label8.Size = New System.Drawing.Size(69, 19)
        Me.Label8.TabIndex = 318
        Me.Label8.Text = "A/b2(mm)："
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(445, 51)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 19)
        Me.Label9.TabIndex = 317
        Me.Label9.Text = ""
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(342, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 19)
        Me.Label10.TabIndex = 316
        Me.Label10.Text = ""
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(239, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 19)
        Me.Label11.TabIndex = 315
        Me.Label11.Text = ""
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(147, 51)
        Me.Label12.Name = "Label47"
        Me.Label12.Size = New System.Drawing.Size(56, 19)
        Me.Label12.TabIndex = 310
        Me.Label12.Text = "b/h(mm)："
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(8, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 19)
        Me.Label13.TabIndex = 314
        Me.Label13.Text = ""
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(581, 26)
        Me.Label14.Name = "Label55"
        Me.Label14.Size = New System.Drawing.Size(83, 19)
        Me.Label14.TabIndex = 313
        Me.Label14.Text = "L>=a1+a2(mm)："
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(431, 26)
        Me.Label15.Name = "Label56"
        Me.Label15.Size = New System.Drawing.Size(82, 19)
        Me.Label15.TabIndex = 312
        Me.Label15.Text = "L>=a1+a2(mm)："
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(342, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 19)
        Me.Label16.TabIndex = 311
        Me.Label16.Text = ""
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(240, 26)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 19)
        Me.Label17.TabIndex = 310
        Me.Label17.Text = ""
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(149, 26)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 19)
        Me.Label18.TabIndex = 309
        Me.Label18.Text = ""
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(8, 26)
        Me.Label19.Name = "Label73"
        Me.Label19.Size = New System.Drawing.Size(65, 19)
        Me.Label19.TabIndex = 308
        Me.Label19.Text = "b1/h1(mm)："
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(581, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 19)
        Me.Label20.TabIndex = 307
        Me.Label20.Text = ""
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(431, 2)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(82, 19)
        Me.Label21.TabIndex = 306
        Me.Label21.Text = ""
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(332, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 19)
        Me.Label22.TabIndex = 305
        Me.Label22.Text = ""
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(238, 2)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(57, 19)
        Me.Label23.TabIndex = 304
        Me.Label23.Text = ""
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(146, 2)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 19)
        Me.Label24.TabIndex = 303
        Me.Label24.Text = ""
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(8, 2)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 19)
        Me.Label25.TabIndex = 302
        Me.Label25.Text = ""
        '
        'TextBox9
        '
        Me.TextBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox9.Location = New System.Drawing.Point(667, 1)
        Me.TextBox9.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox9.Name = "TextBox41"
        Me.TextBox9.Size = New System.Drawing.Size(65, 21)
        Me.TextBox9.TabIndex = 289
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox10
        '
        Me.TextBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox10.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox10.Location = New System.Drawing.Point(667, 25)
        Me.TextBox10.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox10.Name = "TextBox42"
        Me.TextBox10.Size = New System.Drawing.Size(65, 21)
        Me.TextBox10.TabIndex = 289
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox11
        '
        Me.TextBox11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox11.BackColor = System.Drawing.Color.Honeydew
        Me.TextBox11.Location = New System.Drawing.Point(667, 50)
        Me.TextBox11.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox11.Name = "TextBox43"
        Me.TextBox11.Size = New System.Drawing.Size(65, 21)
        Me.TextBox11.TabIndex = 289
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BeamWidthBox
        '
        Me.BeamWidthBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BeamWidthBox.BackColor = System.Drawing.Color.Honeydew
        Me.BeamWidthBox.Location = New System.Drawing.Point(516, 1)
        Me.BeamWidthBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BeamWidthBox.Name = "TextBox44"
        Me.BeamWidthBox.Size = New System.Drawing.Size(61, 21)
        Me.BeamWidthBox.TabIndex = 294
        Me.BeamWidthBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BeamHeightBox
        '
        Me.BeamHeightBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BeamHeightBox.BackColor = System.Drawing.Color.Honeydew
        Me.BeamHeightBox.Location = New System.Drawing.Point(516, 25)
        Me.BeamHeightBox.Margin = New System.Windows.Forms.Padding(0)
        Me.BeamHeightBox.Name = "TextBox45"
        Me.BeamHeightBox.Size = New System.Drawing.Size(61, 21)
        Me.BeamHeightBox.TabIndex = 294
        Me.BeamHeightBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SpanLengthBox
        '
        Me.SpanLengthBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpanLengthBox.BackColor = System.Drawing.Color.Honeydew
        Me.SpanLengthBox.Location = New System.Drawing.Point(516, 50)
        Me.SpanLengthBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SpanLengthBox.Name = "ComboBox4"
        Me.SpanLengthBox.Size = New System.Drawing.Size(61, 21)
        Me.SpanLengthBox.TabIndex = 294
        Me.SpanLengthBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LoadValueBox
        '
        Me.LoadValueBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LoadValueBox.BackColor = System.Drawing.Color.Honeydew
        Me.LoadValueBox.Location = New System.Drawing.Point(400, 1)
        Me.LoadValueBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LoadValueBox.Name = "LoadValueBox"
        Me.LoadValueBox.Size = New System.Drawing.Size(26, 21)
        Me.LoadValueBox.TabIndex = 299
        Me.LoadValueBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DeflectionBox
        '
        Me.DeflectionBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeflectionBox.BackColor = System.Drawing.Color.Honeydew
        Me.DeflectionBox.Location = New System.Drawing.Point(400, 25)
        Me.DeflectionBox.Margin = New System.Windows.Forms.Padding(0)
        Me.DeflectionBox.Name = "DeflectionBox"
        Me.DeflectionBox.Size = New System.Drawing.Size(26, 21)
        Me.DeflectionBox.TabIndex = 292
        Me.DeflectionBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StressBox
        '
        Me.StressBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StressBox.BackColor = System.Drawing.Color.Honeydew
        Me.StressBox.Location = New System.Drawing.Point(400, 50)
        Me.StressBox.Margin = New System.Windows.Forms.Padding(0)
        Me.StressBox.Name = "StressBox"
        Me.StressBox.Size = New System.Drawing.Size(26, 21)
        Me.StressBox.TabIndex = 296
        Me.StressBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SectionNameBox
        '
        Me.SectionNameBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SectionNameBox.BackColor = System.Drawing.Color.Honeydew
        Me.SectionNameBox.Location = New System.Drawing.Point(298, 1)
        Me.SectionNameBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SectionNameBox.Name = "SectionNameBox"
        Me.SectionNameBox.Size = New System.Drawing.Size(26, 21)
        Me.SectionNameBox.TabIndex = 251
        Me.SectionNameBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MaterialBox
        '
        Me.MaterialBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MaterialBox.BackColor = System.Drawing.Color.Honeydew
        Me.MaterialBox.Location = New System.Drawing.Point(298, 25)
        Me.MaterialBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MaterialBox.Name = "MaterialBox"
        Me.MaterialBox.Size = New System.Drawing.Size(26, 21)
        Me.MaterialBox.TabIndex = 255
        Me.MaterialBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NoteBox
        '
        Me.NoteBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoteBox.BackColor = System.Drawing.Color.Honeydew
        Me.NoteBox.Location = New System.Drawing.Point(298, 50)
        Me.NoteBox.Margin = New System.Windows.Forms.Padding(0)
        Me.NoteBox.Name = "NoteBox"
        Me.NoteBox.Size = New System.Drawing.Size(26, 21)
        Me.NoteBox.TabIndex = 247
        Me.NoteBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MaterialCombo
        '
        Me.MaterialCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MaterialCombo.BackColor = System.Drawing.Color.Honeydew
        Me.MaterialCombo.FormattingEnabled = True
        Me.MaterialCombo.Location = New System.Drawing.Point(76, 2)
        Me.MaterialCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.MaterialCombo.Name = "MaterialCombo"
        Me.MaterialCombo.Size = New System.Drawing.Size(64, 20)
        Me.MaterialCombo.TabIndex = 293
        '
        'Ft0
        '
        Me.Ft0.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ft0.BackColor = System.Drawing.Color.Honeydew
        Me.Ft0.Location = New System.Drawing.Point(206, 1)
        Me.Ft0.Margin = New System.Windows.Forms.Padding(0)
        Me.Ft0.Name = "TextBox24"
        Me.Ft0.Size = New System.Drawing.Size(26, 21)
        Me.Ft0.TabIndex = 249
        Me.Ft0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UnitCombo
        '
        Me.UnitCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitCombo.BackColor = System.Drawing.Color.Honeydew
        Me.UnitCombo.FormattingEnabled = True
        Me.UnitCombo.Location = New System.Drawing.Point(76, 51)
        Me.UnitCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.UnitCombo.Name = "UnitCombo"
        Me.UnitCombo.Size = New System.Drawing.Size(64, 20)
        Me.UnitCombo.TabIndex = 298
        '
        'ResultBox
        '
        Me.ResultBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultBox.BackColor = System.Drawing.Color.Honeydew
        Me.ResultBox.Location = New System.Drawing.Point(206, 25)
        Me.ResultBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ResultBox.Name = "ResultBox"
        Me.ResultBox.Size = New System.Drawing.Size(26, 21)
        Me.ResultBox.TabIndex = 253
        Me.ResultBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SupportTypeCombo
        '
        Me.SupportTypeCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SupportTypeCombo.BackColor = System.Drawing.Color.Honeydew
        Me.SupportTypeCombo.FormattingEnabled = True
        Me.SupportTypeCombo.Location = New System.Drawing.Point(76, 26)
        Me.SupportTypeCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.SupportTypeCombo.Name = "SupportTypeCombo"
        Me.SupportTypeCombo.Size = New System.Drawing.Size(64, 20)
        Me.SupportTypeCombo.TabIndex = 296
        '
        'CodeBox
        '
        Me.CodeBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CodeBox.BackColor = System.Drawing.Color.Honeydew
        Me.CodeBox.Location = New System.Drawing.Point(206, 50)
        Me.CodeBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CodeBox.Name = "CodeBox"
        Me.CodeBox.Size = New System.Drawing.Size(26, 21)
        Me.CodeBox.TabIndex = 243
        Me.CodeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DiagramPicture
        '
        Me.DiagramPicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DiagramPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiagramPicture.Location = New System.Drawing.Point(3, 83)
        Me.DiagramPicture.Name = "PictureBox3"
        Me.DiagramPicture.Size = New System.Drawing.Size(732, 283)
        Me.DiagramPicture.TabIndex = 1
        Me.DiagramPicture.TabStop = False
        '
        'MainTab
        '
        Me.MainTab.Controls.Add(Me.InputLayout)
        Me.MainTab.Location = New System.Drawing.Point(4, 22)
        Me.MainTab.Name = "TabPage2"
        Me.MainTab.Padding = New System.Windows.Forms.Padding(3)
        Me.MainTab.Size = New System.Drawing.Size(744, 375)
        Me.MainTab.TabIndex = 2
        Me.MainTab.Text = "梁和翼缘厚度设计输入界面"
        Me.MainTab.UseVisualStyleBackColor = True
        '
        'InputLayout
        '
        Me.InputLayout.ColumnCount = 1
        Me.InputLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InputLayout.Controls.Add(Me.ButtonLayout, 0, 0)
        Me.InputLayout.Controls.Add(Me.PreviewPicture, 0, 1)
        Me.InputLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InputLayout.Location = New System.Drawing.Point(3, 3)
        Me.InputLayout.Name = "TableLayoutPanel4"
        Me.InputLayout.RowCount = 2
        Me.InputLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.78947!))
        Me.InputLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 84.21053!))
        Me.InputLayout.Size = New System.Drawing.Size(738, 369)
        Me.InputLayout.TabIndex = 317
        '
        'ButtonLayout
        '
        Me.ButtonLayout.ColumnCount = 1
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayout.Controls.Add(Me.FooterLayout, 0, 1)
        Me.ButtonLayout.Controls.Add(Me.MainLayoutPanel, 0, 0)
        Me.ButtonLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonLayout.Location = New System.Drawing.Point(3, 3)
        Me.ButtonLayout.Name = "TableLayoutPanel15"
        Me.ButtonLayout.RowCount = 2
        Me.ButtonLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.ButtonLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.ButtonLayout.Size = New System.Drawing.Size(732, 52)
        Me.ButtonLayout.TabIndex = 320
        '
        'FooterLayout
        '
        Me.FooterLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FooterLayout.ColumnCount = 10
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.72727!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.90909!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.90909!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.72727!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.FooterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.72727!))
        Me.FooterLayout.Controls.Add(Me.RatioBox, 7, 1)
        Me.FooterLayout.Controls.Add(Me.MomentBox, 9, 1)
        Me.FooterLayout.Controls.Add(Me.ShearBox, 5, 1)
        Me.FooterLayout.Controls.Add(Me.FactorBox, 7, 0)
        Me.FooterLayout.Controls.Add(Me.LimitBox, 9, 0)
        Me.FooterLayout.Controls.Add(Me.ProfileCombo, 1, 1)
        Me.FooterLayout.Controls.Add(Me.ProfileLabel, 0, 1)
        Me.FooterLayout.Controls.Add(Me.OffsetBox, 3, 1)
        Me.FooterLayout.Controls.Add(Me.OffsetLabel, 8, 1)
        Me.FooterLayout.Controls.Add(Me.ModulusBox, 5, 0)
        Me.FooterLayout.Controls.Add(Me.ModulusLabel, 6, 1)
        Me.FooterLayout.Controls.Add(Me.InertiaLabel, 4, 1)
        Me.FooterLayout.Controls.Add(Me.InertiaNoteLabel, 2, 1)
        Me.FooterLayout.Controls.Add(Me.CapacityBox, 3, 0)
        Me.FooterLayout.Controls.Add(Me.CapacityLabel, 8, 0)
        Me.FooterLayout.Controls.Add(Me.UnitLabel2, 6, 0)
        Me.FooterLayout.Controls.Add(Me.TitleLabel, 4, 0)
        Me.FooterLayout.Controls.Add(Me.HintLabel, 2, 0)
        Me.FooterLayout.Controls.Add(Me.StatusLabel, 0, 0)
        Me.FooterLayout.Controls.Add(Me.SectionCombo, 1, 0)
        Me.FooterLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterLayout.Location = New System.Drawing.Point(3, 18)
        Me.FooterLayout.Name = "TableLayoutPanel14"
        Me.FooterLayout.RowCount = 2
        Me.FooterLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FooterLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.FooterLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.FooterLayout.Size = New System.Drawing.Size(726, 31)
        Me.FooterLayout.TabIndex = 0
        '
        'RatioBox
        '
        Me.RatioBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RatioBox.BackColor = System.Drawing.Color.Honeydew
        Me.RatioBox.Location = New System.Drawing.Point(480, 15)
        Me.RatioBox.Margin = New System.Windows.Forms.Padding(0)
        Me.RatioBox.Name = "Label127"
        Me.RatioBox.Size = New System.Drawing.Size(84, 21)
        Me.RatioBox.TabIndex = 294
        Me.RatioBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MomentBox
        '
        Me.MomentBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MomentBox.BackColor = System.Drawing.Color.Honeydew
        Me.MomentBox.Location = New System.Drawing.Point(640, 15)
        Me.MomentBox.Margin = New System.Windows.Forms.Padding(0)
        Me.MomentBox.Name = "Label132"
        Me.MomentBox.Size = New System.Drawing.Size(86, 21)
        Me.MomentBox.TabIndex = 289
        Me.MomentBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ShearBox
        '
        Me.ShearBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShearBox.BackColor = System.Drawing.Color.Honeydew
        Me.ShearBox.Location = New System.Drawing.Point(346, 15)
        Me.ShearBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ShearBox.Name = "Label135"
        Me.ShearBox.Size = New System.Drawing.Size(58, 21)
        Me.ShearBox.TabIndex = 255
        Me.ShearBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FactorBox
        '
        Me.FactorBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FactorBox.BackColor = System.Drawing.Color.Honeydew
        Me.FactorBox.Location = New System.Drawing.Point(480, 0)
        Me.FactorBox.Margin = New System.Windows.Forms.Padding(0)
        Me.FactorBox.Name = "Label119"
        Me.FactorBox.Size = New System.Drawing.Size(84, 21)
        Me.FactorBox.TabIndex = 294
        Me.FactorBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LimitBox
        '
        Me.LimitBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LimitBox.BackColor = System.Drawing.Color.Honeydew
        Me.LimitBox.Location = New System.Drawing.Point(640, 0)
        Me.LimitBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LimitBox.Name = "Label128"
        Me.LimitBox.Size = New System.Drawing.Size(86, 21)
        Me.LimitBox.TabIndex = 289
        Me.LimitBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ProfileCombo
        '
        Me.ProfileCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProfileCombo.BackColor = System.Drawing.Color.Honeydew
        Me.ProfileCombo.FormattingEnabled = True
        Me.ProfileCombo.Location = New System.Drawing.Point(76, 15)
        Me.ProfileCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.ProfileCombo.Name = "Label126"
        Me.ProfileCombo.Size = New System.Drawing.Size(84, 20)
        Me.ProfileCombo.TabIndex = 311
        '
        'ProfileLabel
        '
        Me.ProfileLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ProfileLabel.AutoSize = True
        Me.ProfileLabel.BackColor = System.Drawing.Color.White
        Me.ProfileLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ProfileLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ProfileLabel.Location = New System.Drawing.Point(8, 15)
        Me.ProfileLabel.Name = "Label125"
        Me.ProfileLabel.Size = New System.Drawing.Size(65, 16)
        Me.ProfileLabel.TabIndex = 314
        Me.ProfileLabel.Text = "q3 (kN/m)："
        '
        'OffsetBox
        '
        Me.OffsetBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OffsetBox.BackColor = System.Drawing.Color.Honeydew
        Me.OffsetBox.Location = New System.Drawing.Point(224, 15)
        Me.OffsetBox.Margin = New System.Windows.Forms.Padding(0)
        Me.OffsetBox.Name = "Label131"
        Me.OffsetBox.Size = New System.Drawing.Size(58, 21)
        Me.OffsetBox.TabIndex = 253
        Me.OffsetBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OffsetLabel
        '
        Me.OffsetLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.OffsetLabel.AutoSize = True
        Me.OffsetLabel.BackColor = System.Drawing.Color.White
        Me.OffsetLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.OffsetLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.OffsetLabel.Location = New System.Drawing.Point(568, 15)
        Me.OffsetLabel.Name = "Label123"
        Me.OffsetLabel.Size = New System.Drawing.Size(69, 16)
        Me.OffsetLabel.TabIndex = 312
        Me.OffsetLabel.Text = "弯矩(kN.m)："
        '
        'ModulusBox
        '
        Me.ModulusBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ModulusBox.BackColor = System.Drawing.Color.Honeydew
        Me.ModulusBox.Location = New System.Drawing.Point(346, 0)
        Me.ModulusBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ModulusBox.Name = "Label130"
        Me.ModulusBox.Size = New System.Drawing.Size(58, 21)
        Me.ModulusBox.TabIndex = 251
        Me.ModulusBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ModulusLabel
        '
        Me.ModulusLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ModulusLabel.AutoSize = True
        Me.ModulusLabel.BackColor = System.Drawing.Color.White
        Me.ModulusLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ModulusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ModulusLabel.Location = New System.Drawing.Point(409, 15)
        Me.ModulusLabel.Name = "Label116"
        Me.ModulusLabel.Size = New System.Drawing.Size(68, 16)
        Me.ModulusLabel.TabIndex = 311
        Me.ModulusLabel.Text = "剪力(kN)："
        '
        'InertiaLabel
        '
        Me.InertiaLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.InertiaLabel.AutoSize = True
        Me.InertiaLabel.BackColor = System.Drawing.Color.White
        Me.InertiaLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.InertiaLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.InertiaLabel.Location = New System.Drawing.Point(288, 15)
        Me.InertiaLabel.Name = "Label124"
        Me.InertiaLabel.Size = New System.Drawing.Size(55, 16)
        Me.InertiaLabel.TabIndex = 310
        Me.InertiaLabel.Text = "q(kN/m)："
        '
        'InertiaNoteLabel
        '
        Me.InertiaNoteLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.InertiaNoteLabel.AutoSize = True
        Me.InertiaNoteLabel.BackColor = System.Drawing.Color.White
        Me.InertiaNoteLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.InertiaNoteLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.InertiaNoteLabel.Location = New System.Drawing.Point(167, 15)
        Me.InertiaNoteLabel.Name = "Label122"
        Me.InertiaNoteLabel.Size = New System.Drawing.Size(54, 16)
        Me.InertiaNoteLabel.TabIndex = 309
        Me.InertiaNoteLabel.Text = "q2 (kN/m)："
        '
        'CapacityBox
        '
        Me.CapacityBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CapacityBox.BackColor = System.Drawing.Color.Honeydew
        Me.CapacityBox.Location = New System.Drawing.Point(224, 0)
        Me.CapacityBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CapacityBox.Name = "Label115"
        Me.CapacityBox.Size = New System.Drawing.Size(58, 21)
        Me.CapacityBox.TabIndex = 249
        Me.CapacityBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CapacityLabel
        '
        Me.CapacityLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CapacityLabel.AutoSize = True
        Me.CapacityLabel.BackColor = System.Drawing.Color.White
        Me.CapacityLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CapacityLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CapacityLabel.Location = New System.Drawing.Point(568, 0)
        Me.CapacityLabel.Name = "Label118"
        Me.CapacityLabel.Size = New System.Drawing.Size(69, 15)
        Me.CapacityLabel.TabIndex = 306
        Me.CapacityLabel.Text = "弯矩(kN.m)："
        '
        'UnitLabel2
        '
        Me.UnitLabel2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.UnitLabel2.AutoSize = True
        Me.UnitLabel2.BackColor = System.Drawing.Color.White
        Me.UnitLabel2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UnitLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UnitLabel2.Location = New System.Drawing.Point(409, 0)
        Me.UnitLabel2.Name = "Label121"
        Me.UnitLabel2.Size = New System.Drawing.Size(68, 15)
        Me.UnitLabel2.TabIndex = 305
        Me.UnitLabel2.Text = "剪力(kN)："
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.White
        Me.TitleLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TitleLabel.Location = New System.Drawing.Point(286, 0)
        Me.TitleLabel.Name = "Label129"
        Me.TitleLabel.Size = New System.Drawing.Size(57, 15)
        Me.TitleLabel.TabIndex = 304
        Me.TitleLabel.Text = "q1(kN/m)："
        '
        'HintLabel
        '
        Me.HintLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.White
        Me.HintLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.HintLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HintLabel.Location = New System.Drawing.Point(164, 0)
        Me.HintLabel.Name = "Label120"
        Me.HintLabel.Size = New System.Drawing.Size(57, 15)
        Me.HintLabel.TabIndex = 303
        Me.HintLabel.Text = "tf(mm)："
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.White
        Me.StatusLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StatusLabel.Location = New System.Drawing.Point(8, 0)
        Me.StatusLabel.Name = "Label117"
        Me.StatusLabel.Size = New System.Drawing.Size(65, 15)
        Me.StatusLabel.TabIndex = 308
        Me.StatusLabel.Text = "b2 (mm)："
        '
        'SectionCombo
        '
        Me.SectionCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SectionCombo.BackColor = System.Drawing.Color.Honeydew
        Me.SectionCombo.FormattingEnabled = True
        Me.SectionCombo.Location = New System.Drawing.Point(76, 0)
        Me.SectionCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.SectionCombo.Name = "TextBox10"
        Me.SectionCombo.Size = New System.Drawing.Size(84, 20)
        Me.SectionCombo.TabIndex = 309
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.ColumnCount = 12
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.MainLayoutPanel.Controls.Add(Me.NameTextBox, 11, 0)
        Me.MainLayoutPanel.Controls.Add(Me.WidthLabel, 0, 0)
        Me.MainLayoutPanel.Controls.Add(Me.HeightLabel, 10, 0)
        Me.MainLayoutPanel.Controls.Add(Me.TypeCombo, 1, 0)
        Me.MainLayoutPanel.Controls.Add(Me.SpanTextBox, 9, 0)
        Me.MainLayoutPanel.Controls.Add(Me.SpanLabel, 2, 0)
        Me.MainLayoutPanel.Controls.Add(Me.LoadTextBox, 3, 0)
        Me.MainLayoutPanel.Controls.Add(Me.UnitLabel, 8, 0)
        Me.MainLayoutPanel.Controls.Add(Me.DepthTextBox, 7, 0)
        Me.MainLayoutPanel.Controls.Add(Me.NoteLabel, 6, 0)
        Me.MainLayoutPanel.Controls.Add(Me.RemarkLabel, 4, 0)
        Me.MainLayoutPanel.Controls.Add(Me.R01, 5, 0)
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.MainLayoutPanel.Name = "TableLayoutPanel8"
        Me.MainLayoutPanel.RowCount = 1
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(726, 9)
        Me.MainLayoutPanel.TabIndex = 320
        '
        'NameTextBox
        '
        Me.NameTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.NameTextBox.Location = New System.Drawing.Point(675, 0)
        Me.NameTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.NameTextBox.Name = "TextBox16"
        Me.NameTextBox.Size = New System.Drawing.Size(51, 21)
        Me.NameTextBox.TabIndex = 296
        Me.NameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'WidthLabel
        '
        Me.WidthLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.WidthLabel.AutoSize = True
        Me.WidthLabel.BackColor = System.Drawing.Color.White
        Me.WidthLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.WidthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.WidthLabel.Location = New System.Drawing.Point(8, 0)
        Me.WidthLabel.Name = "TextBox9"
        Me.WidthLabel.Size = New System.Drawing.Size(65, 9)
        Me.WidthLabel.TabIndex = 302
        Me.WidthLabel.Text = "跨中"
        '
        'HeightLabel
        '
        Me.HeightLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeightLabel.AutoSize = True
        Me.HeightLabel.BackColor = System.Drawing.Color.White
        Me.HeightLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.HeightLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HeightLabel.Location = New System.Drawing.Point(614, 0)
        Me.HeightLabel.Name = "TextBox12"
        Me.HeightLabel.Size = New System.Drawing.Size(58, 9)
        Me.HeightLabel.TabIndex = 317
        Me.HeightLabel.Text = "b2(mm)"
        '
        'TypeCombo
        '
        Me.TypeCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TypeCombo.BackColor = System.Drawing.Color.Honeydew
        Me.TypeCombo.FormattingEnabled = True
        Me.TypeCombo.Location = New System.Drawing.Point(76, 0)
        Me.TypeCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.TypeCombo.Name = "TextBox13"
        Me.TypeCombo.Size = New System.Drawing.Size(79, 20)
        Me.TypeCombo.TabIndex = 306
        '
        'SpanTextBox
        '
        Me.SpanTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpanTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.SpanTextBox.Location = New System.Drawing.Point(564, 0)
        Me.SpanTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.SpanTextBox.Name = "TextBox21"
        Me.SpanTextBox.Size = New System.Drawing.Size(47, 21)
        Me.SpanTextBox.TabIndex = 292
        Me.SpanTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SpanLabel
        '
        Me.SpanLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpanLabel.AutoSize = True
        Me.SpanLabel.BackColor = System.Drawing.Color.White
        Me.SpanLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SpanLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SpanLabel.Location = New System.Drawing.Point(158, 0)
        Me.SpanLabel.Name = "TextBox5"
        Me.SpanLabel.Size = New System.Drawing.Size(70, 9)
        Me.SpanLabel.TabIndex = 318
        Me.SpanLabel.Text = "腹板稿型式"
        '
        'LoadTextBox
        '
        Me.LoadTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LoadTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.LoadTextBox.Location = New System.Drawing.Point(231, 0)
        Me.LoadTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.LoadTextBox.Name = "Mu"
        Me.LoadTextBox.Size = New System.Drawing.Size(47, 21)
        Me.LoadTextBox.TabIndex = 319
        Me.LoadTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UnitLabel
        '
        Me.UnitLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.BackColor = System.Drawing.Color.White
        Me.UnitLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UnitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UnitLabel.Location = New System.Drawing.Point(503, 0)
        Me.UnitLabel.Name = "TextBox7"
        Me.UnitLabel.Size = New System.Drawing.Size(58, 9)
        Me.UnitLabel.TabIndex = 316
        Me.UnitLabel.Text = "剪力kN"
        '
        'DepthTextBox
        '
        Me.DepthTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DepthTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.DepthTextBox.Location = New System.Drawing.Point(453, 0)
        Me.DepthTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.DepthTextBox.Name = "TextBox6"
        Me.DepthTextBox.Size = New System.Drawing.Size(47, 21)
        Me.DepthTextBox.TabIndex = 247
        Me.DepthTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NoteLabel
        '
        Me.NoteLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.White
        Me.NoteLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NoteLabel.Location = New System.Drawing.Point(392, 0)
        Me.NoteLabel.Name = "TextBox8"
        Me.NoteLabel.Size = New System.Drawing.Size(58, 9)
        Me.NoteLabel.TabIndex = 315
        Me.NoteLabel.Text = "支点"
        '
        'RemarkLabel
        '
        Me.RemarkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemarkLabel.AutoSize = True
        Me.RemarkLabel.BackColor = System.Drawing.Color.White
        Me.RemarkLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RemarkLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RemarkLabel.Location = New System.Drawing.Point(281, 0)
        Me.RemarkLabel.Name = "TextBox22"
        Me.RemarkLabel.Size = New System.Drawing.Size(58, 9)
        Me.RemarkLabel.TabIndex = 310
        Me.RemarkLabel.Text = "q(kN/m)"
        '
        'R01
        '
        Me.R01.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.R01.BackColor = System.Drawing.Color.Honeydew
        Me.R01.Location = New System.Drawing.Point(342, 0)
        Me.R01.Margin = New System.Windows.Forms.Padding(0)
        Me.R01.Name = "TextBox18"
        Me.R01.Size = New System.Drawing.Size(47, 21)
        Me.R01.TabIndex = 243
        Me.R01.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PreviewPicture
        '
        Me.PreviewPicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PreviewPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewPicture.Location = New System.Drawing.Point(3, 61)
        Me.PreviewPicture.Name = "PictureBox5"
        Me.PreviewPicture.Size = New System.Drawing.Size(732, 305)
        Me.PreviewPicture.TabIndex = 1
        Me.PreviewPicture.TabStop = False
        '
        'ButtonLayoutPanel
        '
        Me.ButtonLayoutPanel.ColumnCount = 7
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.ButtonLayoutPanel.Controls.Add(Me.CountLabel, 0, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.FileCombo, 1, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.PreviewButton, 6, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.WriteButton, 2, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.AddButton, 5, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.DeleteButton, 3, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.CloseButton, 4, 0)
        Me.ButtonLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.ButtonLayoutPanel.Name = "TableLayoutPanel5"
        Me.ButtonLayoutPanel.RowCount = 1
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayoutPanel.Size = New System.Drawing.Size(752, 40)
        Me.ButtonLayoutPanel.TabIndex = 295
        '
        'CountLabel
        '
        Me.CountLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CountLabel.AutoSize = True
        Me.CountLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CountLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CountLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CountLabel.Location = New System.Drawing.Point(12, 10)
        Me.CountLabel.Name = "Label8"
        Me.CountLabel.Size = New System.Drawing.Size(65, 19)
        Me.CountLabel.TabIndex = 302
        Me.CountLabel.Text = "钢号选择："
        '
        'FileCombo
        '
        Me.FileCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileCombo.FormattingEnabled = True
        Me.FileCombo.Location = New System.Drawing.Point(80, 10)
        Me.FileCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.FileCombo.Name = "CheckBox1"
        Me.FileCombo.Size = New System.Drawing.Size(168, 20)
        Me.FileCombo.TabIndex = 282
        '
        'PreviewButton
        '
        Me.PreviewButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PreviewButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.PreviewButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewButton.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PreviewButton.Location = New System.Drawing.Point(651, 3)
        Me.PreviewButton.Name = "Button2"
        Me.PreviewButton.Size = New System.Drawing.Size(98, 34)
        Me.PreviewButton.TabIndex = 290
        Me.PreviewButton.Text = "工具APP"
        Me.PreviewButton.UseVisualStyleBackColor = False
        '
        'WriteButton
        '
        Me.WriteButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.WriteButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WriteButton.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.WriteButton.Location = New System.Drawing.Point(251, 3)
        Me.WriteButton.Name = "Button1"
        Me.WriteButton.Size = New System.Drawing.Size(94, 34)
        Me.WriteButton.TabIndex = 295
        Me.WriteButton.Text = "保存计算书"
        Me.WriteButton.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AddButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AddButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddButton.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddButton.Location = New System.Drawing.Point(551, 3)
        Me.AddButton.Name = "Button8"
        Me.AddButton.Size = New System.Drawing.Size(94, 34)
        Me.AddButton.TabIndex = 289
        Me.AddButton.Text = "确定"
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'DeleteButton
        '
        Me.DeleteButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DeleteButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeleteButton.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DeleteButton.Location = New System.Drawing.Point(351, 3)
        Me.DeleteButton.Name = "Button7"
        Me.DeleteButton.Size = New System.Drawing.Size(94, 34)
        Me.DeleteButton.TabIndex = 291
        Me.DeleteButton.Text = "布置构件及录入图片"
        Me.DeleteButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CloseButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CloseButton.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CloseButton.Location = New System.Drawing.Point(451, 3)
        Me.CloseButton.Name = "Button6"
        Me.CloseButton.Size = New System.Drawing.Size(94, 34)
        Me.CloseButton.TabIndex = 292
        Me.CloseButton.Text = "布置构件及录入图片"
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        '等高度梁模板
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 473)
        Me.Controls.Add(Me.GroupBoxMain)
        Me.Name = "等高度梁模板"
        Me.Text = "等高度梁模板"
        Me.GroupBoxMain.ResumeLayout(False)
        Me.TableLayoutMain.ResumeLayout(False)
        Me.TabControlMain.ResumeLayout(False)
        Me.TabPageMain.ResumeLayout(False)
        Me.TableLayoutUpper.ResumeLayout(False)
        Me.TableLayoutLower.ResumeLayout(False)
        Me.TableLayoutLower.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabPage.ResumeLayout(False)
        Me.LayoutPanel1.ResumeLayout(False)
        Me.LayoutPanel2.ResumeLayout(False)
        Me.LayoutPanel2.PerformLayout()
        CType(Me.DiagramPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTab.ResumeLayout(False)
        Me.InputLayout.ResumeLayout(False)
        Me.ButtonLayout.ResumeLayout(False)
        Me.FooterLayout.ResumeLayout(False)
        Me.FooterLayout.PerformLayout()
        Me.MainLayoutPanel.ResumeLayout(False)
        Me.MainLayoutPanel.PerformLayout()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonLayoutPanel.ResumeLayout(False)
        Me.ButtonLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxMain As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPageMain As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutUpper As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutLower As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelFirst As System.Windows.Forms.Label
    Friend WithEvents TextBoxFirst As System.Windows.Forms.TextBox
    Friend WithEvents LabelSecond As System.Windows.Forms.Label
    Friend WithEvents LabelThird As System.Windows.Forms.Label
    Friend WithEvents TextBoxSecond As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxThird As System.Windows.Forms.TextBox
    Friend WithEvents LabelFourth As System.Windows.Forms.Label
    Friend WithEvents LabelFifth As System.Windows.Forms.Label
    Friend WithEvents LabelSixth As System.Windows.Forms.Label
    Friend WithEvents TextBoxFourth As System.Windows.Forms.TextBox
    Friend WithEvents LabelSeventh As System.Windows.Forms.Label
    Friend WithEvents TextBoxFifth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSixth As System.Windows.Forms.TextBox
    Friend WithEvents LabelEighth As System.Windows.Forms.Label
    Friend WithEvents LabelNinth As System.Windows.Forms.Label
    Friend WithEvents LabelTenth As System.Windows.Forms.Label
    Friend WithEvents LabelEleventh As System.Windows.Forms.Label
    Friend WithEvents LabelTwelfth As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMain As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSecond As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxSeventh As System.Windows.Forms.TextBox
    Friend WithEvents LabelThirteenth As System.Windows.Forms.Label
    Friend WithEvents TextBoxEighth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNinth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTenth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEleventh As System.Windows.Forms.TextBox
    Friend WithEvents LabelFourteenth As System.Windows.Forms.Label
    Friend WithEvents LabelFifteenth As System.Windows.Forms.Label
    Friend WithEvents ComboBoxThird As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxTwelfth As System.Windows.Forms.TextBox
    Friend WithEvents LabelSixteenth As System.Windows.Forms.Label
    Friend WithEvents TextBoxThirteenth As System.Windows.Forms.TextBox
    Friend WithEvents LabelSeventeenth As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MainTabPage As System.Windows.Forms.TabPage
    Friend WithEvents LayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents BeamWidthBox As System.Windows.Forms.TextBox
    Friend WithEvents BeamHeightBox As System.Windows.Forms.TextBox
    Friend WithEvents SpanLengthBox As System.Windows.Forms.TextBox
    Friend WithEvents LoadValueBox As System.Windows.Forms.TextBox
    Friend WithEvents DeflectionBox As System.Windows.Forms.TextBox
    Friend WithEvents StressBox As System.Windows.Forms.TextBox
    Friend WithEvents SectionNameBox As System.Windows.Forms.TextBox
    Friend WithEvents MaterialBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteBox As System.Windows.Forms.TextBox
    Friend WithEvents MaterialCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Ft0 As System.Windows.Forms.TextBox
    Friend WithEvents UnitCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ResultBox As System.Windows.Forms.TextBox
    Friend WithEvents SupportTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents DiagramPicture As System.Windows.Forms.PictureBox
    Friend WithEvents MainTab As System.Windows.Forms.TabPage
    Friend WithEvents InputLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FooterLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RatioBox As System.Windows.Forms.TextBox
    Friend WithEvents MomentBox As System.Windows.Forms.TextBox
    Friend WithEvents ShearBox As System.Windows.Forms.TextBox
    Friend WithEvents FactorBox As System.Windows.Forms.TextBox
    Friend WithEvents LimitBox As System.Windows.Forms.TextBox
    Friend WithEvents ProfileCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ProfileLabel As System.Windows.Forms.Label
    Friend WithEvents OffsetBox As System.Windows.Forms.TextBox
    Friend WithEvents OffsetLabel As System.Windows.Forms.Label
    Friend WithEvents ModulusBox As System.Windows.Forms.TextBox
    Friend WithEvents ModulusLabel As System.Windows.Forms.Label
    Friend WithEvents InertiaLabel As System.Windows.Forms.Label
    Friend WithEvents InertiaNoteLabel As System.Windows.Forms.Label
    Friend WithEvents CapacityBox As System.Windows.Forms.TextBox
    Friend WithEvents CapacityLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel2 As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents SectionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents HeightLabel As System.Windows.Forms.Label
    Friend WithEvents TypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SpanTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SpanLabel As System.Windows.Forms.Label
    Friend WithEvents LoadTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents DepthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents RemarkLabel As System.Windows.Forms.Label
    Friend WithEvents R01 As System.Windows.Forms.TextBox
    Friend WithEvents PreviewPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents FileCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents WriteButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
