<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 绘箱梁构造图
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayout0 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutB = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBoxLayout = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxBlock = New System.Windows.Forms.TextBox()
        Me.TableLayoutA = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonDwg = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonQuit = New System.Windows.Forms.Button()
        Me.TableLayoutE = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxSegment = New System.Windows.Forms.TextBox()
        Me.TableLayoutD = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ScaleV = New System.Windows.Forms.TextBox()
        Me.ComboBoxV1 = New System.Windows.Forms.ComboBox()
        Me.TableLayoutC = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ScaleP = New System.Windows.Forms.TextBox()
        Me.ComboBoxP1 = New System.Windows.Forms.ComboBox()
        Me.TableLayoutG = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBoxSec = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ScaleS = New System.Windows.Forms.TextBox()
        Me.GroupBoxA = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.对应轴号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.相对坐标 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayout0.SuspendLayout()
        Me.TableLayoutB.SuspendLayout()
        Me.TableLayoutA.SuspendLayout()
        Me.TableLayoutE.SuspendLayout()
        Me.TableLayoutD.SuspendLayout()
        Me.TableLayoutC.SuspendLayout()
        Me.TableLayoutG.SuspendLayout()
        Me.GroupBoxA.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayout0)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(528, 432)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "参数设置"
        '
        'TableLayout0
        '
        Me.TableLayout0.ColumnCount = 1
        Me.TableLayout0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayout0.Controls.Add(Me.TableLayoutB, 0, 1)
        Me.TableLayout0.Controls.Add(Me.TableLayoutA, 0, 0)
        Me.TableLayout0.Controls.Add(Me.TableLayoutE, 0, 4)
        Me.TableLayout0.Controls.Add(Me.TableLayoutD, 0, 3)
        Me.TableLayout0.Controls.Add(Me.TableLayoutC, 0, 2)
        Me.TableLayout0.Controls.Add(Me.TableLayoutG, 0, 5)
        Me.TableLayout0.Controls.Add(Me.GroupBoxA, 0, 6)
        Me.TableLayout0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayout0.Location = New System.Drawing.Point(3, 17)
        Me.TableLayout0.Name = "TableLayout0"
        Me.TableLayout0.RowCount = 7
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayout0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayout0.Size = New System.Drawing.Size(522, 412)
        Me.TableLayout0.TabIndex = 119
        '
        'TableLayoutB
        '
        Me.TableLayoutB.ColumnCount = 4
        Me.TableLayoutB.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutB.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutB.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutB.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutB.Controls.Add(Me.ComboBoxLayout, 3, 0)
        Me.TableLayoutB.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutB.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutB.Controls.Add(Me.TextBoxBlock, 1, 0)
        Me.TableLayoutB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutB.Location = New System.Drawing.Point(3, 43)
        Me.TableLayoutB.Name = "TableLayoutB"
        Me.TableLayoutB.RowCount = 1
        Me.TableLayoutB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutB.Size = New System.Drawing.Size(516, 18)
        Me.TableLayoutB.TabIndex = 11
        '
        'ComboBoxLayout
        '
        Me.ComboBoxLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxLayout.FormattingEnabled = True
        Me.ComboBoxLayout.Location = New System.Drawing.Point(324, 0)
        Me.ComboBoxLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxLayout.Name = "ComboBoxLayout"
        Me.ComboBoxLayout.Size = New System.Drawing.Size(192, 20)
        Me.ComboBoxLayout.TabIndex = 119
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(265, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 17)
        Me.Label7.TabIndex = 119
        Me.Label7.Text = "布置形式："
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(7, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 17)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "选定块："
        '
        'TextBoxBlock
        '
        Me.TextBoxBlock.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxBlock.Location = New System.Drawing.Point(66, 0)
        Me.TextBoxBlock.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxBlock.Name = "TextBoxBlock"
        Me.TextBoxBlock.Size = New System.Drawing.Size(192, 21)
        Me.TextBoxBlock.TabIndex = 25
        '
        'TableLayoutA
        '
        Me.TableLayoutA.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableLayoutA.ColumnCount = 3
        Me.TableLayoutA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TableLayoutA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutA.Controls.Add(Me.ButtonDwg, 0, 0)
        Me.TableLayoutA.Controls.Add(Me.ButtonSave, 0, 0)
        Me.TableLayoutA.Controls.Add(Me.ButtonQuit, 1, 0)
        Me.TableLayoutA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutA.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutA.Name = "TableLayoutA"
        Me.TableLayoutA.RowCount = 1
        Me.TableLayoutA.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutA.Size = New System.Drawing.Size(516, 34)
        Me.TableLayoutA.TabIndex = 9
        '
        'ButtonDwg
        '
        Me.ButtonDwg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonDwg.BackColor = System.Drawing.Color.Gold
        Me.ButtonDwg.Font = New System.Drawing.Font("咪啦咪啦体-简", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonDwg.Location = New System.Drawing.Point(216, 3)
        Me.ButtonDwg.Name = "ButtonDwg"
        Me.ButtonDwg.Size = New System.Drawing.Size(82, 28)
        Me.ButtonDwg.TabIndex = 115
        Me.ButtonDwg.Text = "构造图"
        Me.ButtonDwg.UseVisualStyleBackColor = False
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.BackColor = System.Drawing.Color.Orange
        Me.ButtonSave.Font = New System.Drawing.Font("咪啦咪啦体-简", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSave.ForeColor = System.Drawing.Color.Black
        Me.ButtonSave.Location = New System.Drawing.Point(54, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(63, 28)
        Me.ButtonSave.TabIndex = 112
        Me.ButtonSave.Text = "保  存"
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'ButtonQuit
        '
        Me.ButtonQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonQuit.BackColor = System.Drawing.Color.OrangeRed
        Me.ButtonQuit.Font = New System.Drawing.Font("咪啦咪啦体-简", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonQuit.Location = New System.Drawing.Point(388, 3)
        Me.ButtonQuit.Name = "ButtonQuit"
        Me.ButtonQuit.Size = New System.Drawing.Size(82, 28)
        Me.ButtonQuit.TabIndex = 114
        Me.ButtonQuit.Text = "退  出"
        Me.ButtonQuit.UseVisualStyleBackColor = False
        '
        'TableLayoutE
        '
        Me.TableLayoutE.ColumnCount = 2
        Me.TableLayoutE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutE.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutE.Controls.Add(Me.TextBoxSegment, 1, 0)
        Me.TableLayoutE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutE.Location = New System.Drawing.Point(3, 115)
        Me.TableLayoutE.Name = "TableLayoutE"
        Me.TableLayoutE.RowCount = 1
        Me.TableLayoutE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutE.Size = New System.Drawing.Size(516, 18)
        Me.TableLayoutE.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(7, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 17)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "对应分段："
        '
        'TextBoxSegment
        '
        Me.TextBoxSegment.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSegment.Location = New System.Drawing.Point(66, 0)
        Me.TextBoxSegment.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxSegment.Name = "TextBoxSegment"
        Me.TextBoxSegment.Size = New System.Drawing.Size(450, 21)
        Me.TextBoxSegment.TabIndex = 25
        '
        'TableLayoutD
        '
        Me.TableLayoutD.ColumnCount = 4
        Me.TableLayoutD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutD.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutD.Controls.Add(Me.Label10, 2, 0)
        Me.TableLayoutD.Controls.Add(Me.ScaleV, 1, 0)
        Me.TableLayoutD.Controls.Add(Me.ComboBoxV1, 3, 0)
        Me.TableLayoutD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutD.Location = New System.Drawing.Point(3, 91)
        Me.TableLayoutD.Name = "TableLayoutD"
        Me.TableLayoutD.RowCount = 1
        Me.TableLayoutD.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutD.Size = New System.Drawing.Size(516, 18)
        Me.TableLayoutD.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(7, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "绘图范围："
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(265, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 17)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "绘图范围："
        '
        'ScaleV
        '
        Me.ScaleV.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScaleV.Location = New System.Drawing.Point(66, 0)
        Me.ScaleV.Margin = New System.Windows.Forms.Padding(0)
        Me.ScaleV.Name = "ScaleV"
        Me.ScaleV.Size = New System.Drawing.Size(192, 21)
        Me.ScaleV.TabIndex = 11
        '
        'ComboBoxV1
        '
        Me.ComboBoxV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxV1.FormattingEnabled = True
        Me.ComboBoxV1.Location = New System.Drawing.Point(324, 0)
        Me.ComboBoxV1.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxV1.Name = "ComboBoxV1"
        Me.ComboBoxV1.Size = New System.Drawing.Size(192, 20)
        Me.ComboBoxV1.TabIndex = 5
        '
        'TableLayoutC
        '
        Me.TableLayoutC.ColumnCount = 4
        Me.TableLayoutC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutC.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutC.Controls.Add(Me.Label9, 2, 0)
        Me.TableLayoutC.Controls.Add(Me.ScaleP, 1, 0)
        Me.TableLayoutC.Controls.Add(Me.ComboBoxP1, 3, 0)
        Me.TableLayoutC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutC.Location = New System.Drawing.Point(3, 67)
        Me.TableLayoutC.Name = "TableLayoutC"
        Me.TableLayoutC.RowCount = 1
        Me.TableLayoutC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutC.Size = New System.Drawing.Size(516, 18)
        Me.TableLayoutC.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(7, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 17)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "绘图范围："
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(265, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 17)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "绘图范围："
        '
        'ScaleP
        '
        Me.ScaleP.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScaleP.Location = New System.Drawing.Point(66, 0)
        Me.ScaleP.Margin = New System.Windows.Forms.Padding(0)
        Me.ScaleP.Name = "ScaleP"
        Me.ScaleP.Size = New System.Drawing.Size(192, 21)
        Me.ScaleP.TabIndex = 43
        '
        'ComboBoxP1
        '
        Me.ComboBoxP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxP1.FormattingEnabled = True
        Me.ComboBoxP1.Location = New System.Drawing.Point(324, 0)
        Me.ComboBoxP1.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxP1.Name = "ComboBoxP1"
        Me.ComboBoxP1.Size = New System.Drawing.Size(192, 20)
        Me.ComboBoxP1.TabIndex = 87
        '
        'TableLayoutG
        '
        Me.TableLayoutG.ColumnCount = 4
        Me.TableLayoutG.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutG.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutG.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutG.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutG.Controls.Add(Me.ComboBoxSec, 3, 0)
        Me.TableLayoutG.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutG.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutG.Controls.Add(Me.ScaleS, 1, 0)
        Me.TableLayoutG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutG.Location = New System.Drawing.Point(3, 139)
        Me.TableLayoutG.Name = "TableLayoutG"
        Me.TableLayoutG.RowCount = 1
        Me.TableLayoutG.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutG.Size = New System.Drawing.Size(516, 18)
        Me.TableLayoutG.TabIndex = 7
        '
        'ComboBoxSec
        '
        Me.ComboBoxSec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxSec.FormattingEnabled = True
        Me.ComboBoxSec.Location = New System.Drawing.Point(324, 0)
        Me.ComboBoxSec.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxSec.Name = "ComboBoxSec"
        Me.ComboBoxSec.Size = New System.Drawing.Size(192, 20)
        Me.ComboBoxSec.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "绘图范围："
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(265, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "绘图范围："
        '
        'ScaleS
        '
        Me.ScaleS.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScaleS.Location = New System.Drawing.Point(66, 0)
        Me.ScaleS.Margin = New System.Windows.Forms.Padding(0)
        Me.ScaleS.Name = "ScaleS"
        Me.ScaleS.Size = New System.Drawing.Size(192, 21)
        Me.ScaleS.TabIndex = 22
        '
        'GroupBoxA
        '
        Me.GroupBoxA.Controls.Add(Me.DataGridView1)
        Me.GroupBoxA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxA.Location = New System.Drawing.Point(3, 163)
        Me.GroupBoxA.Name = "GroupBoxA"
        Me.GroupBoxA.Size = New System.Drawing.Size(516, 246)
        Me.GroupBoxA.TabIndex = 12
        Me.GroupBoxA.TabStop = False
        Me.GroupBoxA.Text = "截面位置："
        '
        'DataGridView1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 25
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.对应轴号, Me.相对坐标})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 17)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(510, 226)
        Me.DataGridView1.TabIndex = 10
        '
        '对应轴号
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.对应轴号.DefaultCellStyle = DataGridViewCellStyle2
        Me.对应轴号.HeaderText = "对应轴号"
        Me.对应轴号.Name = "对应轴号"
        Me.对应轴号.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.对应轴号.Width = 60
        '
        '相对坐标
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.相对坐标.DefaultCellStyle = DataGridViewCellStyle3
        Me.相对坐标.HeaderText = "相对坐标"
        Me.相对坐标.Name = "相对坐标"
        Me.相对坐标.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.相对坐标.Width = 260
        '
        '绘箱梁构造图
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(528, 432)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "绘箱梁构造图"
        Me.Text = "绘制箱梁标准构造图"
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayout0.ResumeLayout(False)
        Me.TableLayoutB.ResumeLayout(False)
        Me.TableLayoutB.PerformLayout()
        Me.TableLayoutA.ResumeLayout(False)
        Me.TableLayoutE.ResumeLayout(False)
        Me.TableLayoutE.PerformLayout()
        Me.TableLayoutD.ResumeLayout(False)
        Me.TableLayoutD.PerformLayout()
        Me.TableLayoutC.ResumeLayout(False)
        Me.TableLayoutC.PerformLayout()
        Me.TableLayoutG.ResumeLayout(False)
        Me.TableLayoutG.PerformLayout()
        Me.GroupBoxA.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayout0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutB As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBoxLayout As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxBlock As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutA As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonQuit As System.Windows.Forms.Button
    Friend WithEvents TableLayoutE As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSegment As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutD As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ScaleV As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxV1 As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutC As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ScaleP As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxP1 As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutG As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBoxSec As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ScaleS As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxA As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents 对应轴号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 相对坐标 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ButtonDwg As System.Windows.Forms.Button


End Class
