<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 预应力材料
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioCom = New System.Windows.Forms.RadioButton()
        Me.RadioLow = New System.Windows.Forms.RadioButton()
        Me.ComboBoxSerial = New System.Windows.Forms.ComboBox()
        Me.TextBoxFpdx = New System.Windows.Forms.TextBox()
        Me.TextBoxFpd = New System.Windows.Forms.TextBox()
        Me.TextBoxDL = New System.Windows.Forms.TextBox()
        Me.TextBoxK = New System.Windows.Forms.TextBox()
        Me.TextBoxU = New System.Windows.Forms.TextBox()
        Me.TextBoxFAI = New System.Windows.Forms.TextBox()
        Me.TextBoxKSi = New System.Windows.Forms.TextBox()
        Me.TextBoxEp = New System.Windows.Forms.TextBox()
        Me.TextBoxCount = New System.Windows.Forms.TextBox()
        Me.TextBoxFpk = New System.Windows.Forms.TextBox()
        Me.ComBoBoxClassify = New System.Windows.Forms.ComboBox()
        Me.ComBoBoxPipeMat = New System.Windows.Forms.ComboBox()
        Me.TextBoxFcon = New System.Windows.Forms.TextBox()
        Me.ComboBoxFile = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
        Me.ButtonClose.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonClose.Location = New System.Drawing.Point(312, 3)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(77, 34)
        Me.ButtonClose.TabIndex = 92
        Me.ButtonClose.Text = ""
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(255, 128, 255)
        Me.Button2.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button2.Location = New System.Drawing.Point(173, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(73, 34)
        Me.Button2.TabIndex = 91
        Me.Button2.Text = ""
        Me.Button2.UseVisualStyleBackColor = False
        '
        'ButtonSave
        '
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.BackColor = System.Drawing.Color.Gold
        Me.ButtonSave.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonSave.Location = New System.Drawing.Point(32, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(75, 34)
        Me.ButtonSave.TabIndex = 90
        Me.ButtonSave.Text = ""
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(214, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(205, 47)
        Me.GroupBox3.TabIndex = 95
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = ""
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.CheckBox1.Location = New System.Drawing.Point(62, 15)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(77, 26)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = ""
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioCom)
        Me.GroupBox2.Controls.Add(Me.RadioLow)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(205, 47)
        Me.GroupBox2.TabIndex = 94
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = ""
        '
        'RadioCom
        '
        Me.RadioCom.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioCom.AutoSize = True
        Me.RadioCom.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioCom.ForeColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.RadioCom.Location = New System.Drawing.Point(104, 16)
        Me.RadioCom.Name = "RadioCom"
        Me.RadioCom.Size = New System.Drawing.Size(92, 26)
        Me.RadioCom.TabIndex = 93
        Me.RadioCom.TabStop = True
        Me.RadioCom.Text = ""
        Me.RadioCom.UseVisualStyleBackColor = True
        '
        'RadioLow
        '
        Me.RadioLow.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioLow.AutoSize = True
        Me.RadioLow.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RadioLow.ForeColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.RadioLow.Location = New System.Drawing.Point(22, 16)
        Me.RadioLow.Name = "RadioLow"
        Me.RadioLow.Size = New System.Drawing.Size(76, 26)
        Me.RadioLow.TabIndex = 92
        Me.RadioLow.TabStop = True
        Me.RadioLow.Text = ""
        Me.RadioLow.UseVisualStyleBackColor = True
        '
        'ComboBoxSerial
        '
        Me.ComboBoxSerial.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxSerial.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxSerial.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComboBoxSerial.FormattingEnabled = True
        Me.ComboBoxSerial.Location = New System.Drawing.Point(215, 11)
        Me.ComboBoxSerial.Name = "ComboBoxSerial"
        Me.ComboBoxSerial.Size = New System.Drawing.Size(204, 22)
        Me.ComboBoxSerial.TabIndex = 91
        '
        'TextBoxFpdx
        '
        Me.TextBoxFpdx.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFpdx.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxFpdx.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxFpdx.Location = New System.Drawing.Point(212, 208)
        Me.TextBoxFpdx.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxFpdx.Name = "TextBoxFpdx"
        Me.TextBoxFpdx.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxFpdx.TabIndex = 89
        '
        'TextBoxFpd
        '
        Me.TextBoxFpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFpd.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxFpd.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxFpd.Location = New System.Drawing.Point(212, 177)
        Me.TextBoxFpd.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxFpd.Name = "TextBoxFpd"
        Me.TextBoxFpd.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxFpd.TabIndex = 87
        '
        'TextBoxDL
        '
        Me.TextBoxDL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxDL.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxDL.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxDL.Location = New System.Drawing.Point(212, 367)
        Me.TextBoxDL.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxDL.Name = "TextBoxDL"
        Me.TextBoxDL.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxDL.TabIndex = 85
        '
        'TextBoxK
        '
        Me.TextBoxK.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxK.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxK.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxK.Location = New System.Drawing.Point(212, 336)
        Me.TextBoxK.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxK.Name = "TextBoxK"
        Me.TextBoxK.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxK.TabIndex = 83
        '
        'TextBoxU
        '
        Me.TextBoxU.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxU.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxU.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxU.Location = New System.Drawing.Point(212, 306)
        Me.TextBoxU.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxU.Name = "TextBoxU"
        Me.TextBoxU.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxU.TabIndex = 81
        '
        'TextBoxFAI
        '
        Me.TextBoxFAI.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFAI.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxFAI.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxFAI.Location = New System.Drawing.Point(212, 433)
        Me.TextBoxFAI.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxFAI.Name = "TextBoxFAI"
        Me.TextBoxFAI.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxFAI.TabIndex = 79
        '
        'TextBoxKSi
        '
        Me.TextBoxKSi.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxKSi.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxKSi.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxKSi.Location = New System.Drawing.Point(212, 399)
        Me.TextBoxKSi.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxKSi.Name = "TextBoxKSi"
        Me.TextBoxKSi.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxKSi.TabIndex = 73
        '
        'TextBoxEp
        '
        Me.TextBoxEp.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxEp.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxEp.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxEp.Location = New System.Drawing.Point(212, 274)
        Me.TextBoxEp.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxEp.Name = "TextBoxEp"
        Me.TextBoxEp.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxEp.TabIndex = 71
        '
        'TextBoxCount
        '
        Me.TextBoxCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxCount.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxCount.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxCount.Location = New System.Drawing.Point(212, 118)
        Me.TextBoxCount.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxCount.Name = "TextBoxCount"
        Me.TextBoxCount.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxCount.TabIndex = 69
        '
        'TextBoxFpk
        '
        Me.TextBoxFpk.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFpk.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxFpk.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxFpk.Location = New System.Drawing.Point(212, 145)
        Me.TextBoxFpk.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxFpk.Name = "TextBoxFpk"
        Me.TextBoxFpk.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxFpk.TabIndex = 37
        '
        'ComBoBoxClassify
        '
        Me.ComBoBoxClassify.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComBoBoxClassify.BackColor = System.Drawing.Color.LightCyan
        Me.ComBoBoxClassify.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComBoBoxClassify.FormattingEnabled = True
        Me.ComBoBoxClassify.Location = New System.Drawing.Point(215, 56)
        Me.ComBoBoxClassify.Name = "ComBoBoxClassify"
        Me.ComBoBoxClassify.Size = New System.Drawing.Size(204, 22)
        Me.ComBoBoxClassify.TabIndex = 58
        '
        'ComBoBoxPipeMat
        '
        Me.ComBoBoxPipeMat.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComBoBoxPipeMat.BackColor = System.Drawing.Color.LightCyan
        Me.ComBoBoxPipeMat.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComBoBoxPipeMat.FormattingEnabled = True
        Me.ComBoBoxPipeMat.Location = New System.Drawing.Point(215, 93)
        Me.ComBoBoxPipeMat.Name = "ComBoBoxPipeMat"
        Me.ComBoBoxPipeMat.Size = New System.Drawing.Size(204, 22)
        Me.ComBoBoxPipeMat.TabIndex = 60
        '
        'TextBoxFcon
        '
        Me.TextBoxFcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFcon.BackColor = System.Drawing.Color.LightCyan
        Me.TextBoxFcon.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBoxFcon.Location = New System.Drawing.Point(212, 241)
        Me.TextBoxFcon.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxFcon.Name = "TextBoxFcon"
        Me.TextBoxFcon.Size = New System.Drawing.Size(210, 23)
        Me.TextBoxFcon.TabIndex = 63
        '
        'ComboBoxFile
        '
        Me.ComboBoxFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFile.BackColor = System.Drawing.Color.LightCyan
        Me.ComboBoxFile.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ComboBoxFile.FormattingEnabled = True
        Me.ComboBoxFile.Location = New System.Drawing.Point(120, 4)
        Me.ComboBoxFile.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBoxFile.Name = "ComboBoxFile"
        Me.ComboBoxFile.Size = New System.Drawing.Size(302, 22)
        Me.ComboBoxFile.TabIndex = 87
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 468.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(428, 609)
        Me.TableLayoutPanel1.TabIndex = 93
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonClose, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Button2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonSave, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(422, 40)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox3, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox2, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 85)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(422, 53)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.31847!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.68153!))
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxSerial, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxFpdx, 1, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxDL, 1, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxFAI, 1, 13)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxK, 1, 10)
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxKSi, 1, 12)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxU, 1, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label7, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.Label8, 0, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.Label10, 0, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.Label9, 0, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.Label11, 0, 10)
        Me.TableLayoutPanel4.Controls.Add(Me.Label12, 0, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxEp, 1, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.Label13, 0, 12)
        Me.TableLayoutPanel4.Controls.Add(Me.Label14, 0, 13)
        Me.TableLayoutPanel4.Controls.Add(Me.ComBoBoxClassify, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.ComBoBoxPipeMat, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxCount, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxFpk, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxFcon, 1, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxFpd, 1, 5)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 144)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 14
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 48.93617!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 51.06383!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(422, 462)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(74, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = ""
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(144, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = ""
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(144, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = ""
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(172, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 19)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = ""
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(80, 147)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(129, 19)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = ""
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(37, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(172, 19)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = ""
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(33, 210)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(176, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = ""
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(69, 243)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 19)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = ""
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(107, 308)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 19)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = ""
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(86, 276)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(123, 19)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = ""
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(108, 338)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(101, 19)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = ""
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(11, 369)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(198, 19)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = ""
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(137, 401)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 19)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = ""
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(132, 435)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 19)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = ""
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.ComboBoxFile, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label15, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 49)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(422, 30)
        Me.TableLayoutPanel5.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(10, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(107, 19)
        Me.Label15.TabIndex = 88
        Me.Label15.Text = ""
        '
        '预应力材料
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.ClientSize = New System.Drawing.Size(428, 609)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "预应力材料"
        Me.Text = ""
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioCom As System.Windows.Forms.RadioButton
    Friend WithEvents RadioLow As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBoxSerial As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxFpdx As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFpd As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxK As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxU As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFAI As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxKSi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEp As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCount As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFpk As System.Windows.Forms.TextBox
    Friend WithEvents ComBoBoxClassify As System.Windows.Forms.ComboBox
    Friend WithEvents ComBoBoxPipeMat As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxFcon As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxFile As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents Label15 As Label
End Class
