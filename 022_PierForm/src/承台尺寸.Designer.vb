<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 承台尺寸
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees that the base Form cleanup still runs even if disposing the
        ' component container throws, so the window handle and the child controls are always
        ' released.
        Try
            ' Managed components are released only when disposing is True, which is an explicit
            ' Dispose call; on the finalizer path other managed objects may already be finalized,
            ' so they are left alone. The Nothing check covers a form whose container was never
            ' created.
            If disposing AndAlso _components IsNot Nothing Then
                ' Disposing the container also disposes every component that was added to it.
                ' Controls placed on the form are released by the base class instead.
                _components.Dispose()
            End If
        Finally
            ' This runs after the container cleanup whatever its outcome; without it the form's
            ' handle and controls would stay undisposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This field is Private and not WithEvents, so no Handles clause can bind to it and only code
    ''' in this class, across all its partial parts, can see it. It holds Nothing until it is
    ''' assigned, so any code that reads it must run after it is set.
    ''' </summary>
    Private _pierMain As DataIO.PierMain


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.GetMainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.GetAutoCheck = New System.Windows.Forms.CheckBox()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.CommentLabel = New System.Windows.Forms.Label()
        Me.txtNumPierDist_Y = New System.Windows.Forms.TextBox()
        Me.GetHeightBox = New System.Windows.Forms.TextBox()
        Me.GetDepthBox = New System.Windows.Forms.TextBox()
        Me.GetNameBox = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UnitColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantityColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RemarkColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ContentLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.RemarkLabel = New System.Windows.Forms.Label()
        Me.BaseLabel = New System.Windows.Forms.Label()
        Me.BottomLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.LeftLabel = New System.Windows.Forms.Label()
        Me.TopLabel = New System.Windows.Forms.Label()
        Me.RightLabel = New System.Windows.Forms.Label()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.SpanLabel = New System.Windows.Forms.Label()
        Me.CountBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.GetOffsetBox = New System.Windows.Forms.TextBox()
        Me.LevelLabel = New System.Windows.Forms.Label()
        Me.GetGradeCombo = New System.Windows.Forms.ComboBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.HeightLabel = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.WidthLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.DepthLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TypeCombo = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GetMainLayout.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContentLayout.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox1.Location = New System.Drawing.Point(282, 1)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox1.Name = "txtCH"
        Me.TextBox1.Size = New System.Drawing.Size(102, 21)
        Me.TextBox1.TabIndex = 102
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox2.Location = New System.Drawing.Point(282, 25)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox2.Name = "txtCeng7"
        Me.TextBox2.Size = New System.Drawing.Size(102, 21)
        Me.TextBox2.TabIndex = 72
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox3.Location = New System.Drawing.Point(474, 25)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox3.Name = "txtCeng6"
        Me.TextBox3.Size = New System.Drawing.Size(103, 21)
        Me.TextBox3.TabIndex = 70
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox4.Location = New System.Drawing.Point(90, 50)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox4.Name = "txtCeng5"
        Me.TextBox4.Size = New System.Drawing.Size(102, 21)
        Me.TextBox4.TabIndex = 80
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox5.Location = New System.Drawing.Point(282, 50)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox5.Name = "txtCeng4"
        Me.TextBox5.Size = New System.Drawing.Size(102, 21)
        Me.TextBox5.TabIndex = 82
        '
        'TextBox6
        '
        Me.TextBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox6.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox6.Location = New System.Drawing.Point(90, 25)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox6.Name = "txtCeng3"
        Me.TextBox6.Size = New System.Drawing.Size(102, 21)
        Me.TextBox6.TabIndex = 68
        '
        'TextBox7
        '
        Me.TextBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox7.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox7.Location = New System.Drawing.Point(474, 1)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox7.Name = "txtCeng2"
        Me.TextBox7.Size = New System.Drawing.Size(103, 21)
        Me.TextBox7.TabIndex = 66
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox8.Location = New System.Drawing.Point(282, 50)
        Me.TextBox8.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox8.Name = "txtCeng1"
        Me.TextBox8.Size = New System.Drawing.Size(102, 21)
        Me.TextBox8.TabIndex = 278
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox1.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(474, 2)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBox1.Name = "cboCZSXKD"
        Me.ComboBox1.Size = New System.Drawing.Size(103, 20)
        Me.ComboBox1.TabIndex = 273
        '
        'ComboBox2
        '
        Me.ComboBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox2.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(90, 2)
        Me.ComboBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBox2.Name = "cbox2"
        Me.ComboBox2.Size = New System.Drawing.Size(102, 20)
        Me.ComboBox2.TabIndex = 191
        '
        'TextBox9
        '
        Me.TextBox9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox9.Location = New System.Drawing.Point(90, 50)
        Me.TextBox9.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox9.Name = "txtZJYJ"
        Me.TextBox9.Size = New System.Drawing.Size(102, 21)
        Me.TextBox9.TabIndex = 276
        '
        'ComboBox3
        '
        Me.ComboBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox3.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(90, 26)
        Me.ComboBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBox3.Name = "cboCZSXKD1"
        Me.ComboBox3.Size = New System.Drawing.Size(102, 20)
        Me.ComboBox3.TabIndex = 189
        '
        'TextBox10
        '
        Me.TextBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox10.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox10.Location = New System.Drawing.Point(474, 25)
        Me.TextBox10.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox10.Name = "txtZJYJKD"
        Me.TextBox10.Size = New System.Drawing.Size(103, 21)
        Me.TextBox10.TabIndex = 78
        '
        'TextBox11
        '
        Me.TextBox11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox11.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox11.ForeColor = System.Drawing.Color.Black
        Me.TextBox11.Location = New System.Drawing.Point(282, 25)
        Me.TextBox11.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox11.Name = "txtSSSD"
        Me.TextBox11.Size = New System.Drawing.Size(102, 21)
        Me.TextBox11.TabIndex = 186
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Location = New System.Drawing.Point(3, 283)
        Me.GroupBox1.Name = "GroupBox42"
        Me.GroupBox1.Size = New System.Drawing.Size(577, 258)
        Me.GroupBox1.TabIndex = 195
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "沿承台边平面布置图"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.GetMainLayout, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.DataGridView1, 0, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel4.Name = "tableLayoutPanel1"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(571, 238)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'GetMainLayout
        '
        Me.GetMainLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GetMainLayout.ColumnCount = 9
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 36.0!))
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.GetMainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.GetMainLayout.Controls.Add(Me.GetAutoCheck, 0, 0)
        Me.GetMainLayout.Controls.Add(Me.SummaryLabel, 7, 0)
        Me.GetMainLayout.Controls.Add(Me.TotalLabel, 5, 0)
        Me.GetMainLayout.Controls.Add(Me.FooterLabel, 3, 0)
        Me.GetMainLayout.Controls.Add(Me.CommentLabel, 1, 0)
        Me.GetMainLayout.Controls.Add(Me.txtNumPierDist_Y, 8, 0)
        Me.GetMainLayout.Controls.Add(Me.GetHeightBox, 6, 0)
        Me.GetMainLayout.Controls.Add(Me.GetDepthBox, 4, 0)
        Me.GetMainLayout.Controls.Add(Me.GetNameBox, 2, 0)
        Me.GetMainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetMainLayout.Location = New System.Drawing.Point(3, 3)
        Me.GetMainLayout.Name = "TableLayoutPanel4"
        Me.GetMainLayout.RowCount = 1
        Me.GetMainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.GetMainLayout.Size = New System.Drawing.Size(565, 28)
        Me.GetMainLayout.TabIndex = 1
        '
        'GetAutoCheck
        '
        Me.GetAutoCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.GetAutoCheck.AutoSize = True
        Me.GetAutoCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetAutoCheck.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GetAutoCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GetAutoCheck.Location = New System.Drawing.Point(4, 3)
        Me.GetAutoCheck.Name = "chkHys"
        Me.GetAutoCheck.Size = New System.Drawing.Size(84, 22)
        Me.GetAutoCheck.TabIndex = 306
        Me.GetAutoCheck.Text = "荷载方向"
        Me.GetAutoCheck.UseVisualStyleBackColor = False
        '
        'SummaryLabel
        '
        Me.SummaryLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SummaryLabel.AutoSize = True
        Me.SummaryLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SummaryLabel.ForeColor = System.Drawing.Color.Blue
        Me.SummaryLabel.Location = New System.Drawing.Point(448, 4)
        Me.SummaryLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SummaryLabel.Name = "Label19"
        Me.SummaryLabel.Size = New System.Drawing.Size(68, 19)
        Me.SummaryLabel.TabIndex = 307
        Me.SummaryLabel.Text = "X向有限"
        '
        'TotalLabel
        '
        Me.TotalLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotalLabel.AutoSize = True
        Me.TotalLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TotalLabel.ForeColor = System.Drawing.Color.Blue
        Me.TotalLabel.Location = New System.Drawing.Point(331, 4)
        Me.TotalLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TotalLabel.Name = "Label21"
        Me.TotalLabel.Size = New System.Drawing.Size(68, 19)
        Me.TotalLabel.TabIndex = 307
        Me.TotalLabel.Text = "Y向有限"
        '
        'FooterLabel
        '
        Me.FooterLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FooterLabel.ForeColor = System.Drawing.Color.Blue
        Me.FooterLabel.Location = New System.Drawing.Point(214, 4)
        Me.FooterLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FooterLabel.Name = "Label24"
        Me.FooterLabel.Size = New System.Drawing.Size(68, 19)
        Me.FooterLabel.TabIndex = 307
        Me.FooterLabel.Text = "中心力"
        '
        'CommentLabel
        '
        Me.CommentLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommentLabel.AutoSize = True
        Me.CommentLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CommentLabel.ForeColor = System.Drawing.Color.Blue
        Me.CommentLabel.Location = New System.Drawing.Point(97, 4)
        Me.CommentLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CommentLabel.Name = "txtZxl"
        Me.CommentLabel.Size = New System.Drawing.Size(68, 19)
        Me.CommentLabel.TabIndex = 306
        Me.CommentLabel.Text = "0"
        '
        'txtNumPierDist_Y
        '
        Me.txtNumPierDist_Y.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumPierDist_Y.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtNumPierDist_Y.Location = New System.Drawing.Point(520, 3)
        Me.txtNumPierDist_Y.Margin = New System.Windows.Forms.Padding(0)
        Me.txtNumPierDist_Y.Name = "txtWxl"
        Me.txtNumPierDist_Y.Size = New System.Drawing.Size(45, 21)
        Me.txtNumPierDist_Y.TabIndex = 302
        '
        'GetHeightBox
        '
        Me.GetHeightBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetHeightBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GetHeightBox.Location = New System.Drawing.Point(403, 3)
        Me.GetHeightBox.Margin = New System.Windows.Forms.Padding(0)
        Me.GetHeightBox.Name = "txtZyl"
        Me.GetHeightBox.Size = New System.Drawing.Size(41, 21)
        Me.GetHeightBox.TabIndex = 298
        '
        'GetDepthBox
        '
        Me.GetDepthBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetDepthBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GetDepthBox.Location = New System.Drawing.Point(286, 3)
        Me.GetDepthBox.Margin = New System.Windows.Forms.Padding(0)
        Me.GetDepthBox.Name = "txtWYl"
        Me.GetDepthBox.Size = New System.Drawing.Size(41, 21)
        Me.GetDepthBox.TabIndex = 300
        '
        'GetNameBox
        '
        Me.GetNameBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetNameBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GetNameBox.Location = New System.Drawing.Point(169, 3)
        Me.GetNameBox.Margin = New System.Windows.Forms.Padding(0)
        Me.GetNameBox.Name = "txtL2"
        Me.GetNameBox.Size = New System.Drawing.Size(41, 21)
        Me.GetNameBox.TabIndex = 296
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle35.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle35
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameColumn, Me.ValueColumn, Me.UnitColumn, Me.QuantityColumn, Me.RemarkColumn})
        Me.DataGridView1.Location = New System.Drawing.Point(84, 37)
        Me.DataGridView1.Name = "DataGridView2"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 30
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(403, 198)
        Me.DataGridView1.TabIndex = 0
        '
        'NameColumn
        '
        Me.NameColumn.HeaderText = "层号"
        Me.NameColumn.Name = "chl"
        Me.NameColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.NameColumn.Width = 60
        '
        'ValueColumn
        '
        Me.ValueColumn.HeaderText = "坐标X"
        Me.ValueColumn.Name = "Zuwx"
        Me.ValueColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ValueColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ValueColumn.Width = 80
        '
        'UnitColumn
        '
        Me.UnitColumn.HeaderText = "坐标Y"
        Me.UnitColumn.Name = "ZCHD"
        Me.UnitColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.UnitColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.UnitColumn.Width = 80
        '
        'QuantityColumn
        '
        Me.QuantityColumn.FillWeight = 50.0!
        Me.QuantityColumn.HeaderText = "承台厚度(mm)"
        Me.QuantityColumn.Name = "Column2"
        Me.QuantityColumn.Width = 80
        '
        'RemarkColumn
        '
        Me.RemarkColumn.FillWeight = 50.0!
        Me.RemarkColumn.HeaderText = "钢筋层净距"
        Me.RemarkColumn.Name = "Column3"
        Me.RemarkColumn.Width = 80
        '
        'TextBox12
        '
        Me.TextBox12.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox12.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox12.Location = New System.Drawing.Point(282, 1)
        Me.TextBox12.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox12.Name = "txtL1"
        Me.TextBox12.Size = New System.Drawing.Size(102, 21)
        Me.TextBox12.TabIndex = 76
        '
        'TextBox13
        '
        Me.TextBox13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox13.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox13.Location = New System.Drawing.Point(90, 1)
        Me.TextBox13.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox13.Name = "txtL3"
        Me.TextBox13.Size = New System.Drawing.Size(102, 21)
        Me.TextBox13.TabIndex = 74
        '
        'TextBox14
        '
        Me.TextBox14.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox14.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox14.Location = New System.Drawing.Point(282, 25)
        Me.TextBox14.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox14.Name = "txtL2"
        Me.TextBox14.Size = New System.Drawing.Size(102, 21)
        Me.TextBox14.TabIndex = 72
        '
        'TextBox15
        '
        Me.TextBox15.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox15.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox15.Location = New System.Drawing.Point(90, 25)
        Me.TextBox15.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox15.Name = "txtL4"
        Me.TextBox15.Size = New System.Drawing.Size(102, 21)
        Me.TextBox15.TabIndex = 70
        '
        'TextBox16
        '
        Me.TextBox16.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox16.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox16.Location = New System.Drawing.Point(474, 50)
        Me.TextBox16.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox16.Name = "txtL5"
        Me.TextBox16.Size = New System.Drawing.Size(103, 21)
        Me.TextBox16.TabIndex = 80
        '
        'TextBox17
        '
        Me.TextBox17.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox17.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox17.Location = New System.Drawing.Point(474, 25)
        Me.TextBox17.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox17.Name = "txtL6"
        Me.TextBox17.Size = New System.Drawing.Size(103, 21)
        Me.TextBox17.TabIndex = 82
        '
        'TextBox18
        '
        Me.TextBox18.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox18.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox18.Location = New System.Drawing.Point(282, 50)
        Me.TextBox18.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox18.Name = "txtL7"
        Me.TextBox18.Size = New System.Drawing.Size(102, 21)
        Me.TextBox18.TabIndex = 68
        '
        'TextBox19
        '
        Me.TextBox19.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox19.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox19.Location = New System.Drawing.Point(474, 1)
        Me.TextBox19.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(103, 21)
        Me.TextBox19.TabIndex = 84
        '
        'TextBox20
        '
        Me.TextBox20.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox20.BackColor = System.Drawing.Color.LightCyan
        Me.TextBox20.Location = New System.Drawing.Point(90, 50)
        Me.TextBox20.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(102, 21)
        Me.TextBox20.TabIndex = 66
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ContentLayout, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(583, 544)
        Me.TableLayoutPanel1.TabIndex = 198
        '
        'ContentLayout
        '
        Me.ContentLayout.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ContentLayout.ColumnCount = 6
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ContentLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ContentLayout.Controls.Add(Me.TextBox16, 5, 2)
        Me.ContentLayout.Controls.Add(Me.TextBox12, 3, 0)
        Me.ContentLayout.Controls.Add(Me.TextBox17, 5, 1)
        Me.ContentLayout.Controls.Add(Me.BottomLabel, 4, 2)
        Me.ContentLayout.Controls.Add(Me.TextBox19, 5, 0)
        Me.ContentLayout.Controls.Add(Me.NoteLabel, 0, 0)
        Me.ContentLayout.Controls.Add(Me.TopLabel, 4, 1)
        Me.ContentLayout.Controls.Add(Me.RemarkLabel, 0, 1)
        Me.ContentLayout.Controls.Add(Me.CaptionLabel, 0, 2)
        Me.ContentLayout.Controls.Add(Me.BaseLabel, 4, 0)
        Me.ContentLayout.Controls.Add(Me.TextBox18, 3, 2)
        Me.ContentLayout.Controls.Add(Me.TextBox14, 3, 1)
        Me.ContentLayout.Controls.Add(Me.LeftLabel, 2, 0)
        Me.ContentLayout.Controls.Add(Me.RightLabel, 2, 1)
        Me.ContentLayout.Controls.Add(Me.TextBox13, 1, 0)
        Me.ContentLayout.Controls.Add(Me.UnitLabel, 2, 2)
        Me.ContentLayout.Controls.Add(Me.TextBox20, 1, 2)
        Me.ContentLayout.Controls.Add(Me.TextBox15, 1, 1)
        Me.ContentLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentLayout.Location = New System.Drawing.Point(3, 203)
        Me.ContentLayout.Name = "tableLayoutPanel4"
        Me.ContentLayout.RowCount = 3
        Me.ContentLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.ContentLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.ContentLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.ContentLayout.Size = New System.Drawing.Size(577, 74)
        Me.ContentLayout.TabIndex = 199
        '
        'BottomLabel
        '
        Me.BottomLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomLabel.AutoSize = True
        Me.BottomLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.Blue
        Me.BottomLabel.Location = New System.Drawing.Point(388, 51)
        Me.BottomLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.BottomLabel.Name = "Label13"
        Me.BottomLabel.Size = New System.Drawing.Size(82, 19)
        Me.BottomLabel.TabIndex = 291
        Me.BottomLabel.Text = "厚度(mm)"
        '
        'NoteLabel
        '
        Me.NoteLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.Color.Blue
        Me.NoteLabel.Location = New System.Drawing.Point(4, 2)
        Me.NoteLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NoteLabel.Name = "Label11"
        Me.NoteLabel.Size = New System.Drawing.Size(82, 19)
        Me.NoteLabel.TabIndex = 291
        Me.NoteLabel.Text = "户内沉降板："
        '
        'TopLabel
        '
        Me.TopLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopLabel.AutoSize = True
        Me.TopLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TopLabel.ForeColor = System.Drawing.Color.Blue
        Me.TopLabel.Location = New System.Drawing.Point(388, 26)
        Me.TopLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TopLabel.Name = "Label22"
        Me.TopLabel.Size = New System.Drawing.Size(82, 19)
        Me.TopLabel.TabIndex = 291
        Me.TopLabel.Text = "户沉降板"
        '
        'RemarkLabel
        '
        Me.RemarkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemarkLabel.AutoSize = True
        Me.RemarkLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RemarkLabel.ForeColor = System.Drawing.Color.Blue
        Me.RemarkLabel.Location = New System.Drawing.Point(4, 26)
        Me.RemarkLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RemarkLabel.Name = "Label2"
        Me.RemarkLabel.Size = New System.Drawing.Size(82, 19)
        Me.RemarkLabel.TabIndex = 291
        Me.RemarkLabel.Text = "承台宽度："
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CaptionLabel.ForeColor = System.Drawing.Color.Blue
        Me.CaptionLabel.Location = New System.Drawing.Point(4, 51)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CaptionLabel.Name = "Label12"
        Me.CaptionLabel.Size = New System.Drawing.Size(82, 19)
        Me.CaptionLabel.TabIndex = 290
        Me.CaptionLabel.Text = "住宅地板"
        '
        'BaseLabel
        '
        Me.BaseLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BaseLabel.AutoSize = True
        Me.BaseLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BaseLabel.ForeColor = System.Drawing.Color.Blue
        Me.BaseLabel.Location = New System.Drawing.Point(388, 2)
        Me.BaseLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.BaseLabel.Name = "Label15"
        Me.BaseLabel.Size = New System.Drawing.Size(82, 19)
        Me.BaseLabel.TabIndex = 291
        Me.BaseLabel.Text = "工况号："
        '
        'LeftLabel
        '
        Me.LeftLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LeftLabel.AutoSize = True
        Me.LeftLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LeftLabel.ForeColor = System.Drawing.Color.Blue
        Me.LeftLabel.Location = New System.Drawing.Point(196, 2)
        Me.LeftLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LeftLabel.Name = "Label8"
        Me.LeftLabel.Size = New System.Drawing.Size(82, 19)
        Me.LeftLabel.TabIndex = 291
        Me.LeftLabel.Text = "外篱笆宽："
        '
        'RightLabel
        '
        Me.RightLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RightLabel.AutoSize = True
        Me.RightLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RightLabel.ForeColor = System.Drawing.Color.Blue
        Me.RightLabel.Location = New System.Drawing.Point(196, 26)
        Me.RightLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RightLabel.Name = "Label6"
        Me.RightLabel.Size = New System.Drawing.Size(82, 19)
        Me.RightLabel.TabIndex = 291
        Me.RightLabel.Text = "住宅基础边"
        '
        'UnitLabel
        '
        Me.UnitLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UnitLabel.ForeColor = System.Drawing.Color.Blue
        Me.UnitLabel.Location = New System.Drawing.Point(196, 51)
        Me.UnitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.UnitLabel.Name = "Label23"
        Me.UnitLabel.Size = New System.Drawing.Size(82, 19)
        Me.UnitLabel.TabIndex = 291
        Me.UnitLabel.Text = "承台段宽："
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel5.ColumnCount = 6
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.SpanLabel, 4, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.CountBox, 5, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox1, 3, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox2, 3, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label4, 4, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label5, 2, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label6, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox6, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.ComboBox4, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox7, 5, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox4, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Label2, 2, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Label1, 4, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox5, 3, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.TextBox3, 5, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 123)
        Me.TableLayoutPanel5.Name = "tableLayoutPanel3"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(577, 74)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'SpanLabel
        '
        Me.SpanLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SpanLabel.AutoSize = True
        Me.SpanLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SpanLabel.ForeColor = System.Drawing.Color.Blue
        Me.SpanLabel.Location = New System.Drawing.Point(388, 51)
        Me.SpanLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SpanLabel.Name = "TableLayoutPanel2"
        Me.SpanLabel.Size = New System.Drawing.Size(82, 19)
        Me.SpanLabel.TabIndex = 290
        Me.SpanLabel.Text = "厚度(mm)"
        '
        'CountBox
        '
        Me.CountBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CountBox.BackColor = System.Drawing.Color.LightCyan
        Me.CountBox.Location = New System.Drawing.Point(474, 50)
        Me.CountBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CountBox.Name = "CountBox"
        Me.CountBox.Size = New System.Drawing.Size(103, 21)
        Me.CountBox.TabIndex = 199
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(388, 2)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label9"
        Me.Label4.Size = New System.Drawing.Size(82, 19)
        Me.Label4.TabIndex = 289
        Me.Label4.Text = "户沉降板"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(196, 2)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label4"
        Me.Label5.Size = New System.Drawing.Size(82, 19)
        Me.Label5.TabIndex = 289
        Me.Label5.Text = "承台编号："
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(196, 26)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label3"
        Me.Label6.Size = New System.Drawing.Size(82, 19)
        Me.Label6.TabIndex = 289
        Me.Label6.Text = "户内沉降板"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(4, 26)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label5"
        Me.Label7.Size = New System.Drawing.Size(82, 19)
        Me.Label7.TabIndex = 289
        Me.Label7.Text = "户数："
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(4, 2)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label14"
        Me.Label8.Size = New System.Drawing.Size(82, 19)
        Me.Label8.TabIndex = 288
        Me.Label8.Text = "承台宽度："
        '
        'ComboBox4
        '
        Me.ComboBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox4.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(93, 3)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(96, 20)
        Me.ComboBox4.TabIndex = 290
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(4, 51)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label7"
        Me.Label3.Size = New System.Drawing.Size(82, 19)
        Me.Label3.TabIndex = 289
        Me.Label3.Text = "户间沉降板："
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(196, 51)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label10"
        Me.Label2.Size = New System.Drawing.Size(82, 19)
        Me.Label2.TabIndex = 289
        Me.Label2.Text = "跨度(mm)"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(388, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label17"
        Me.Label1.Size = New System.Drawing.Size(82, 19)
        Me.Label1.TabIndex = 289
        Me.Label1.Text = "厚度(mm)"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Button1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Button2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Button3, 2, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "tableLayoutPanel7"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(577, 34)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Orange
        Me.Button1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button1.Location = New System.Drawing.Point(234, 3)
        Me.Button1.Name = "Button4"
        Me.Button1.Size = New System.Drawing.Size(107, 28)
        Me.Button1.TabIndex = 265
        Me.Button1.Text = "布置平面图罗"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.Orange
        Me.Button2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button2.Location = New System.Drawing.Point(52, 3)
        Me.Button2.Name = "Button3"
        Me.Button2.Size = New System.Drawing.Size(88, 28)
        Me.Button2.TabIndex = 263
        Me.Button2.Text = "生成基本数据"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.Color.Orange
        Me.Button3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button3.Location = New System.Drawing.Point(436, 3)
        Me.Button3.Name = "Button1"
        Me.Button3.Size = New System.Drawing.Size(88, 28)
        Me.Button3.TabIndex = 264
        Me.Button3.Text = "生成布置图"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TableLayoutPanel3.ColumnCount = 6
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.GetOffsetBox, 5, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.LevelLabel, 4, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.GetGradeCombo, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBox2, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.StatusLabel, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.WidthLabel, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBox1, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.DepthLabel, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.SizeLabel, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox9, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TitleLabel, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox8, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.HeightLabel, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBox3, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label10, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox11, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label9, 4, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox10, 5, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutPanel3.Name = "tableLayoutPanel6"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(577, 74)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'GetOffsetBox
        '
        Me.GetOffsetBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetOffsetBox.BackColor = System.Drawing.Color.LightCyan
        Me.GetOffsetBox.Location = New System.Drawing.Point(474, 50)
        Me.GetOffsetBox.Margin = New System.Windows.Forms.Padding(0)
        Me.GetOffsetBox.Name = "txtSDLJZ"
        Me.GetOffsetBox.Size = New System.Drawing.Size(103, 21)
        Me.GetOffsetBox.TabIndex = 199
        '
        'LevelLabel
        '
        Me.LevelLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelLabel.AutoSize = True
        Me.LevelLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LevelLabel.ForeColor = System.Drawing.Color.Blue
        Me.LevelLabel.Location = New System.Drawing.Point(388, 51)
        Me.LevelLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LevelLabel.Name = "Label1"
        Me.LevelLabel.Size = New System.Drawing.Size(82, 19)
        Me.LevelLabel.TabIndex = 290
        Me.LevelLabel.Text = "锁定状态"
        '
        'GetGradeCombo
        '
        Me.GetGradeCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetGradeCombo.BackColor = System.Drawing.Color.LightCyan
        Me.GetGradeCombo.FormattingEnabled = True
        Me.GetGradeCombo.Location = New System.Drawing.Point(282, 2)
        Me.GetGradeCombo.Margin = New System.Windows.Forms.Padding(0)
        Me.GetGradeCombo.Name = "cboSDLJL"
        Me.GetGradeCombo.Size = New System.Drawing.Size(102, 20)
        Me.GetGradeCombo.TabIndex = 290
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Blue
        Me.StatusLabel.Location = New System.Drawing.Point(196, 2)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = "Label44"
        Me.StatusLabel.Size = New System.Drawing.Size(82, 19)
        Me.StatusLabel.TabIndex = 289
        Me.StatusLabel.Text = "时间基础"
        '
        'WidthLabel
        '
        Me.WidthLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WidthLabel.AutoSize = True
        Me.WidthLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.WidthLabel.ForeColor = System.Drawing.Color.Blue
        Me.WidthLabel.Location = New System.Drawing.Point(4, 2)
        Me.WidthLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.WidthLabel.Name = "Label33"
        Me.WidthLabel.Size = New System.Drawing.Size(82, 19)
        Me.WidthLabel.TabIndex = 288
        Me.WidthLabel.Text = "时间基础："
        '
        'DepthLabel
        '
        Me.DepthLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DepthLabel.AutoSize = True
        Me.DepthLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DepthLabel.ForeColor = System.Drawing.Color.Blue
        Me.DepthLabel.Location = New System.Drawing.Point(388, 2)
        Me.DepthLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DepthLabel.Name = "Label52"
        Me.DepthLabel.Size = New System.Drawing.Size(82, 19)
        Me.DepthLabel.TabIndex = 289
        Me.DepthLabel.Text = "锁定手机"
        '
        'SizeLabel
        '
        Me.SizeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SizeLabel.AutoSize = True
        Me.SizeLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SizeLabel.ForeColor = System.Drawing.Color.Blue
        Me.SizeLabel.Location = New System.Drawing.Point(4, 51)
        Me.SizeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SizeLabel.Name = "Label43"
        Me.SizeLabel.Size = New System.Drawing.Size(82, 19)
        Me.SizeLabel.TabIndex = 289
        Me.SizeLabel.Text = "距离承台边："
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Blue
        Me.TitleLabel.Location = New System.Drawing.Point(196, 51)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TitleLabel.Name = "Label39"
        Me.TitleLabel.Size = New System.Drawing.Size(82, 19)
        Me.TitleLabel.TabIndex = 289
        Me.TitleLabel.Text = "时间墙上："
        '
        'HeightLabel
        '
        Me.HeightLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeightLabel.AutoSize = True
        Me.HeightLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.HeightLabel.ForeColor = System.Drawing.Color.Blue
        Me.HeightLabel.Location = New System.Drawing.Point(4, 26)
        Me.HeightLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HeightLabel.Name = "lbCanLikuandu"
        Me.HeightLabel.Size = New System.Drawing.Size(82, 19)
        Me.HeightLabel.TabIndex = 289
        Me.HeightLabel.Text = "底板高度："
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(196, 26)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label40"
        Me.Label10.Size = New System.Drawing.Size(82, 19)
        Me.Label10.TabIndex = 289
        Me.Label10.Text = "锁定手机："
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(388, 26)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label48"
        Me.Label9.Size = New System.Drawing.Size(82, 19)
        Me.Label9.TabIndex = 289
        Me.Label9.Text = "时间宽度"
        '
        'TypeCombo
        '
        Me.TypeCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TypeCombo.BackColor = System.Drawing.Color.LightCyan
        Me.TypeCombo.FormattingEnabled = True
        Me.TypeCombo.Location = New System.Drawing.Point(77, 3)
        Me.TypeCombo.Name = "TypeCombo"
        Me.TypeCombo.Size = New System.Drawing.Size(73, 20)
        Me.TypeCombo.TabIndex = 290
        '
        '承台尺寸
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 544)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "承台尺寸"
        Me.Text = "承台尺寸"
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GetMainLayout.ResumeLayout(False)
        Me.GetMainLayout.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ContentLayout.ResumeLayout(False)
        Me.ContentLayout.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GetMainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GetAutoCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents CommentLabel As System.Windows.Forms.Label
    Friend WithEvents txtNumPierDist_Y As System.Windows.Forms.TextBox
    Friend WithEvents GetHeightBox As System.Windows.Forms.TextBox
    Friend WithEvents GetDepthBox As System.Windows.Forms.TextBox
    Friend WithEvents GetNameBox As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UnitColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents QuantityColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RemarkColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContentLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RemarkLabel As System.Windows.Forms.Label
    Friend WithEvents BaseLabel As System.Windows.Forms.Label
    Friend WithEvents BottomLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents LeftLabel As System.Windows.Forms.Label
    Friend WithEvents TopLabel As System.Windows.Forms.Label
    Friend WithEvents RightLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SpanLabel As System.Windows.Forms.Label
    Friend WithEvents CountBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GetOffsetBox As System.Windows.Forms.TextBox
    Friend WithEvents LevelLabel As System.Windows.Forms.Label
    Friend WithEvents GetGradeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents HeightLabel As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents DepthLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TypeCombo As System.Windows.Forms.ComboBox
End Class
