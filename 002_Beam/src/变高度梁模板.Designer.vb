Imports FormSet
Imports DataIO
Imports BeamData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 变高度梁模板
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' PictureBox1 to PictureBox5 are separate fields, and each holds its own Image, so replacing
    ''' the picture in one leaves the other four unchanged.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutD As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' DataGridView2 is declared with twelve text-box column fields, named
    ''' DataGridViewTextBoxColumn1 to 9 plus Column10 to Column12. DataGridView1 further down uses
    ''' Column1 to Column9, so the Column prefix alone does not tell which grid a column field
    ''' belongs to; check the owning grid before editing one.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutE As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' DataGridView1 is declared with nine DataGridViewTextBoxColumn fields, Column1 to Column9,
    ''' three fewer than DataGridView2. Code that moves rows between the two grids cannot assume
    ''' matching column counts.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableLayoutPanel15 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxID As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonDEL As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button

    ''' <summary>
    ''' None of the private fields from here down has an initializer. Until assigned, each holds its
    ''' type's default: Nothing for a class, or a zeroed value for a structure.
    ''' </summary>
    Private _planeSide As PlaneSide
    ''' <summary>
    ''' _beamSize2 and _beamSize, declared below, share the type BeamSize but are separate fields.
    ''' Assigning or changing one does not affect the other, so code must refer to the intended one
    ''' by name.
    ''' </summary>
    Private _beamSize2 As BeamSize

    ''' <summary>
    ''' _armData is an array field with no size given, so it is Nothing until an array is assigned.
    ''' Reading its Length or indexing it before then throws a NullReferenceException.
    ''' </summary>
    Private _armData As ArmData()
    ''' <summary>
    ''' UserID is Public, the only field here open to code outside the assembly. As a String with no
    ''' initializer it starts as Nothing, so any reader must allow for Nothing until a caller sets
    ''' it.
    ''' </summary>
    Public UserID As String
    ''' <summary>
    ''' IsLoaded is a Friend Boolean with no initializer, so it reads False from construction until
    ''' code in the same assembly sets it to True.
    ''' </summary>
    Friend IsLoaded As Boolean

    Private _beamSize As BeamSize
    Private _showMsg As FormSet.ShowMsg
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutC As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBox01 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox02 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DiagramPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents EndCoefficientTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Extent3YTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeightSelector As System.Windows.Forms.ComboBox
    Friend WithEvents HeightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeightTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend WithEvents Label09 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents LengthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LoadTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MidPreCountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MomentLabel As System.Windows.Forms.Label
    Friend WithEvents MomentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox墩梁数值 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox支座数值 As System.Windows.Forms.PictureBox
    Friend WithEvents PreviewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SectionSelector As System.Windows.Forms.ComboBox
    Friend WithEvents ShearLabel As System.Windows.Forms.Label
    Friend WithEvents ShearTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SpanTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SupportLabel As System.Windows.Forms.Label
    Friend WithEvents SupportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox012 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox02 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox03 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox032 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox04 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox042 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox05 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox052 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox06 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox062 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox07 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox072 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox08 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox082 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox09 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox092 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox102 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox103 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox112 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox122 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents ThicknessStepTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TypeSelector As System.Windows.Forms.ComboBox
    Friend WithEvents UnitSelector As System.Windows.Forms.ComboBox
    Friend WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WidthTextBox2 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel15 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ComboBoxID = New System.Windows.Forms.ComboBox()
        Me.ButtonAuto = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonDEL = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.HeightSelector = New System.Windows.Forms.ComboBox()
        Me.HeightTextBox = New System.Windows.Forms.TextBox()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.LengthTextBox = New System.Windows.Forms.TextBox()
        Me.LoadTextBox = New System.Windows.Forms.TextBox()
        Me.MidPreCountTextBox = New System.Windows.Forms.TextBox()
        Me.MomentTextBox = New System.Windows.Forms.TextBox()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.ShearTextBox = New System.Windows.Forms.TextBox()
        Me.SupportTextBox = New System.Windows.Forms.TextBox()
        Me.TextBox04 = New System.Windows.Forms.TextBox()
        Me.ThicknessStepTextBox = New System.Windows.Forms.TextBox()
        Me.UnitSelector = New System.Windows.Forms.ComboBox()
        Me.ValueTextBox = New System.Windows.Forms.TextBox()
        Me.WidthTextBox = New System.Windows.Forms.TextBox()
        Me.MomentLabel = New System.Windows.Forms.Label()
        Me.ShearLabel = New System.Windows.Forms.Label()
        Me.SupportLabel = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label02 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label09 = New System.Windows.Forms.Label()
        Me.PictureBox墩梁数值 = New System.Windows.Forms.PictureBox()
        Me.PictureBox支座数值 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox01 = New System.Windows.Forms.ComboBox()
        Me.ComboBox02 = New System.Windows.Forms.ComboBox()
        Me.TextBox01 = New System.Windows.Forms.TextBox()
        Me.TextBox02 = New System.Windows.Forms.TextBox()
        Me.TextBox032 = New System.Windows.Forms.TextBox()
        Me.TextBox052 = New System.Windows.Forms.TextBox()
        Me.TextBox06 = New System.Windows.Forms.TextBox()
        Me.TextBox072 = New System.Windows.Forms.TextBox()
        Me.TextBox082 = New System.Windows.Forms.TextBox()
        Me.TextBox092 = New System.Windows.Forms.TextBox()
        Me.TextBox102 = New System.Windows.Forms.TextBox()
        Me.TextBox112 = New System.Windows.Forms.TextBox()
        Me.TextBox122 = New System.Windows.Forms.TextBox()
        Me.DiagramPictureBox = New System.Windows.Forms.PictureBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutC = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Extent3YTextBox = New System.Windows.Forms.TextBox()
        Me.TextBox012 = New System.Windows.Forms.TextBox()
        Me.TextBox03 = New System.Windows.Forms.TextBox()
        Me.TextBox042 = New System.Windows.Forms.TextBox()
        Me.TextBox05 = New System.Windows.Forms.TextBox()
        Me.TextBox062 = New System.Windows.Forms.TextBox()
        Me.TextBox07 = New System.Windows.Forms.TextBox()
        Me.TextBox08 = New System.Windows.Forms.TextBox()
        Me.TextBox09 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox103 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TableLayoutD = New System.Windows.Forms.TableLayoutPanel()
        Me.SectionSelector = New System.Windows.Forms.ComboBox()
        Me.TypeSelector = New System.Windows.Forms.ComboBox()
        Me.SpanTextBox = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.HeightTextBox2 = New System.Windows.Forms.TextBox()
        Me.WidthTextBox2 = New System.Windows.Forms.TextBox()
        Me.EndCoefficientTextBox = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TableLayoutE = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel15.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutC.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TableLayoutD.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TableLayoutE.SuspendLayout()
        Me.SuspendLayout()
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.ColumnCount = 1
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.RowCount = 2
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.TableLayoutPanel15, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.TabControl1, 0, 1)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel15.Name = "TableLayoutPanel15"
        Me.TableLayoutPanel15.ColumnCount = 7
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.29!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.29!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.29!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.29!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.29!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.29!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.29!))
        Me.TableLayoutPanel15.RowCount = 1
        Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel15.Controls.Add(Me.Label16, 0, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.ComboBoxID, 1, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.ButtonAuto, 2, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.ButtonSave, 3, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.ButtonDEL, 4, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.ButtonOK, 5, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.ButtonCancel, 6, 0)
        Me.TableLayoutPanel15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "模板"
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ComboBoxID.Name = "ComboBoxID"
        Me.ComboBoxID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonAuto.Name = "ButtonAuto"
        Me.ButtonAuto.Text = "自动"
        Me.ButtonAuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonDEL.Name = "ButtonDEL"
        Me.ButtonDEL.Text = "删除"
        Me.ButtonDEL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Text = "确定"
        Me.ButtonOK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Text = "退出"
        Me.ButtonCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "B1"
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.Controls.Add(Me.HeightSelector, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.HeightTextBox, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.InputTextBox, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LengthTextBox, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LoadTextBox, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.MidPreCountTextBox, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.MomentTextBox, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.NotesTextBox, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ShearTextBox, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.SupportTextBox, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox04, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ThicknessStepTextBox, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UnitSelector, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ValueTextBox, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.WidthTextBox, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.MomentLabel, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ShearLabel, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.SupportLabel, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label112, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label02, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label142, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label09, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox墩梁数值, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox支座数值, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 3, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeightSelector.Name = "HeightSelector"
        Me.HeightSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeightTextBox.Name = "HeightTextBox"
        Me.HeightTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LengthTextBox.Name = "LengthTextBox"
        Me.LengthTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LoadTextBox.Name = "LoadTextBox"
        Me.LoadTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MidPreCountTextBox.Name = "MidPreCountTextBox"
        Me.MidPreCountTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MomentTextBox.Name = "MomentTextBox"
        Me.MomentTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShearTextBox.Name = "ShearTextBox"
        Me.ShearTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SupportTextBox.Name = "SupportTextBox"
        Me.SupportTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox04.Name = "TextBox04"
        Me.TextBox04.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThicknessStepTextBox.Name = "ThicknessStepTextBox"
        Me.ThicknessStepTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UnitSelector.Name = "UnitSelector"
        Me.UnitSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ValueTextBox.Name = "ValueTextBox"
        Me.ValueTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WidthTextBox.Name = "WidthTextBox"
        Me.WidthTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MomentLabel.Name = "MomentLabel"
        Me.MomentLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MomentLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ShearLabel.Name = "ShearLabel"
        Me.ShearLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShearLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SupportLabel.Name = "SupportLabel"
        Me.SupportLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SupportLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Name = "Label12"
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label112.Name = "Label112"
        Me.Label112.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label02.Name = "Label02"
        Me.Label02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label13.Name = "Label13"
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Name = "Label10"
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label142.Name = "Label142"
        Me.Label142.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label142.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label09.Name = "Label09"
        Me.Label09.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label09.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PictureBox墩梁数值.Name = "PictureBox墩梁数值"
        Me.PictureBox墩梁数值.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox支座数值.Name = "PictureBox支座数值"
        Me.PictureBox支座数值.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "B2"
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBox01, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ComboBox02, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox01, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox02, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox032, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox052, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox06, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox072, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox082, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox092, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox102, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox112, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox122, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.DiagramPictureBox, 1, 3)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox01.Name = "ComboBox01"
        Me.ComboBox01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox02.Name = "ComboBox02"
        Me.ComboBox02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox01.Name = "TextBox01"
        Me.TextBox01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox02.Name = "TextBox02"
        Me.TextBox02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox032.Name = "TextBox032"
        Me.TextBox032.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox052.Name = "TextBox052"
        Me.TextBox052.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox06.Name = "TextBox06"
        Me.TextBox06.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox072.Name = "TextBox072"
        Me.TextBox072.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox082.Name = "TextBox082"
        Me.TextBox082.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox092.Name = "TextBox092"
        Me.TextBox092.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox102.Name = "TextBox102"
        Me.TextBox102.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox112.Name = "TextBox112"
        Me.TextBox112.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox122.Name = "TextBox122"
        Me.TextBox122.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiagramPictureBox.Name = "DiagramPictureBox"
        Me.DiagramPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "B3"
        Me.TabPage3.Controls.Add(Me.TableLayoutC)
        Me.TableLayoutC.Name = "TableLayoutC"
        Me.TableLayoutC.ColumnCount = 4
        Me.TableLayoutC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutC.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutC.RowCount = 6
        Me.TableLayoutC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutC.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutC.Controls.Add(Me.ComboBox1, 0, 0)
        Me.TableLayoutC.Controls.Add(Me.ComboBox2, 1, 0)
        Me.TableLayoutC.Controls.Add(Me.ComboBox3, 2, 0)
        Me.TableLayoutC.Controls.Add(Me.Extent3YTextBox, 3, 0)
        Me.TableLayoutC.Controls.Add(Me.TextBox012, 0, 1)
        Me.TableLayoutC.Controls.Add(Me.TextBox03, 1, 1)
        Me.TableLayoutC.Controls.Add(Me.TextBox042, 2, 1)
        Me.TableLayoutC.Controls.Add(Me.TextBox05, 3, 1)
        Me.TableLayoutC.Controls.Add(Me.TextBox062, 0, 2)
        Me.TableLayoutC.Controls.Add(Me.TextBox07, 1, 2)
        Me.TableLayoutC.Controls.Add(Me.TextBox08, 2, 2)
        Me.TableLayoutC.Controls.Add(Me.TextBox09, 3, 2)
        Me.TableLayoutC.Controls.Add(Me.TextBox1, 0, 3)
        Me.TableLayoutC.Controls.Add(Me.TextBox103, 1, 3)
        Me.TableLayoutC.Controls.Add(Me.TextBox11, 2, 3)
        Me.TableLayoutC.Controls.Add(Me.TextBox12, 3, 3)
        Me.TableLayoutC.Controls.Add(Me.TextBox13, 0, 4)
        Me.TableLayoutC.Controls.Add(Me.TextBox14, 1, 4)
        Me.TableLayoutC.Controls.Add(Me.TextBox2, 2, 4)
        Me.TableLayoutC.Controls.Add(Me.TextBox3, 3, 4)
        Me.TableLayoutC.Controls.Add(Me.TextBox4, 0, 5)
        Me.TableLayoutC.Controls.Add(Me.TextBox5, 1, 5)
        Me.TableLayoutC.Controls.Add(Me.PreviewPictureBox, 2, 5)
        Me.TableLayoutC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Extent3YTextBox.Name = "Extent3YTextBox"
        Me.Extent3YTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox012.Name = "TextBox012"
        Me.TextBox012.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox03.Name = "TextBox03"
        Me.TextBox03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox042.Name = "TextBox042"
        Me.TextBox042.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox05.Name = "TextBox05"
        Me.TextBox05.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox062.Name = "TextBox062"
        Me.TextBox062.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox07.Name = "TextBox07"
        Me.TextBox07.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox08.Name = "TextBox08"
        Me.TextBox08.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox09.Name = "TextBox09"
        Me.TextBox09.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox103.Name = "TextBox103"
        Me.TextBox103.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewPictureBox.Name = "PreviewPictureBox"
        Me.PreviewPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "B4"
        Me.TabPage4.Controls.Add(Me.TableLayoutD)
        Me.TableLayoutD.Name = "TableLayoutD"
        Me.TableLayoutD.ColumnCount = 4
        Me.TableLayoutD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutD.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutD.RowCount = 2
        Me.TableLayoutD.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutD.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutD.Controls.Add(Me.SectionSelector, 0, 0)
        Me.TableLayoutD.Controls.Add(Me.TypeSelector, 1, 0)
        Me.TableLayoutD.Controls.Add(Me.SpanTextBox, 2, 0)
        Me.TableLayoutD.Controls.Add(Me.TextBox6, 3, 0)
        Me.TableLayoutD.Controls.Add(Me.HeightTextBox2, 0, 1)
        Me.TableLayoutD.Controls.Add(Me.WidthTextBox2, 1, 1)
        Me.TableLayoutD.Controls.Add(Me.EndCoefficientTextBox, 2, 1)
        Me.TableLayoutD.Controls.Add(Me.DataGridView1, 3, 1)
        Me.TableLayoutD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SectionSelector.Name = "SectionSelector"
        Me.SectionSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TypeSelector.Name = "TypeSelector"
        Me.TypeSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpanTextBox.Name = "SpanTextBox"
        Me.SpanTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeightTextBox2.Name = "HeightTextBox2"
        Me.HeightTextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WidthTextBox2.Name = "WidthTextBox2"
        Me.WidthTextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EndCoefficientTextBox.Name = "EndCoefficientTextBox"
        Me.EndCoefficientTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Column1.Name = "Column1"
        Me.Column1.HeaderText = "Column1"
        Me.Column2.Name = "Column2"
        Me.Column2.HeaderText = "Column2"
        Me.Column3.Name = "Column3"
        Me.Column3.HeaderText = "Column3"
        Me.Column4.Name = "Column4"
        Me.Column4.HeaderText = "Column4"
        Me.Column5.Name = "Column5"
        Me.Column5.HeaderText = "Column5"
        Me.Column6.Name = "Column6"
        Me.Column6.HeaderText = "Column6"
        Me.Column7.Name = "Column7"
        Me.Column7.HeaderText = "Column7"
        Me.Column8.Name = "Column8"
        Me.Column8.HeaderText = "Column8"
        Me.Column9.Name = "Column9"
        Me.Column9.HeaderText = "Column9"
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "B5"
        Me.TabPage5.Controls.Add(Me.TableLayoutE)
        Me.TableLayoutE.Name = "TableLayoutE"
        Me.TableLayoutE.ColumnCount = 4
        Me.TableLayoutE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutE.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutE.RowCount = 2
        Me.TableLayoutE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutE.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutE.Controls.Add(Me.ComboBox4, 0, 0)
        Me.TableLayoutE.Controls.Add(Me.ComboBox5, 1, 0)
        Me.TableLayoutE.Controls.Add(Me.ComboBox6, 2, 0)
        Me.TableLayoutE.Controls.Add(Me.TextBox10, 3, 0)
        Me.TableLayoutE.Controls.Add(Me.TextBox7, 0, 1)
        Me.TableLayoutE.Controls.Add(Me.TextBox8, 1, 1)
        Me.TableLayoutE.Controls.Add(Me.TextBox9, 2, 1)
        Me.TableLayoutE.Controls.Add(Me.DataGridView2, 3, 1)
        Me.TableLayoutE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.Column10, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.Column11, Me.Column12, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9})
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.HeaderText = "DataGridViewTextBoxColumn1"
        Me.Column10.Name = "Column10"
        Me.Column10.HeaderText = "Column10"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.HeaderText = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.HeaderText = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.HeaderText = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.HeaderText = "DataGridViewTextBoxColumn5"
        Me.Column11.Name = "Column11"
        Me.Column11.HeaderText = "Column11"
        Me.Column12.Name = "Column12"
        Me.Column12.HeaderText = "Column12"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.HeaderText = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.HeaderText = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.HeaderText = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.HeaderText = "DataGridViewTextBoxColumn9"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.TableLayoutPanel7)
        Me.TableLayoutE.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TableLayoutD.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TableLayoutC.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TableLayoutPanel15.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
