Imports FormSet
Imports DataIO
Imports BeamData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 变高度梁模板
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control below is a Friend WithEvents field, so any code in the same assembly can reach
    ''' it. Assigning a new control to one of these fields detaches Handles-clause handlers from the
    ''' old instance and attaches them to the new one. A control swapped in without going through
    ''' its field gets no handlers.
    ''' </summary>
    Friend WithEvents GroupBoxA As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' ComboBoxMat1 is one of five separate material combo boxes (ComboBoxMat1 to ComboBoxMat5).
    ''' Each keeps its own selection, so a choice made in one is not reflected in the others unless
    ''' code copies it across.
    ''' </summary>
    Friend WithEvents ComboBoxMat1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxfID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNy As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNpm As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNps As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSpace0 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSpace1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxD0 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxD1 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxA1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' aLabelR0, aLabelX0 and aLabelY0 are held as fields rather than created and discarded, so
    ''' their Text and visibility can be changed at any time after construction.
    ''' </summary>
    Friend WithEvents aLabelR0 As System.Windows.Forms.Label
    Friend WithEvents aLabelX0 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRi As System.Windows.Forms.TextBox
    Friend WithEvents aLabelY0 As System.Windows.Forms.Label
    Friend WithEvents TextBoxXi As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxYi As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ComboAnchor1 does not follow the ComboBoxAnchor prefix used by the other anchor boxes
    ''' (ComboBoxAnchor2, 3a, 3b, 4a, 4b and 5), so a search or loop keyed on that prefix will miss
    ''' it.
    ''' </summary>
    Friend WithEvents ComboAnchor1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' PictureBox1 to PictureBox5 are separate fields, and each holds its own Image, so replacing
    ''' the picture in one leaves the other four unchanged.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel17 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents bLabelD0 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMat2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents bLabelCb0 As System.Windows.Forms.Label
    Friend WithEvents bLabelZb0 As System.Windows.Forms.Label
    Friend WithEvents bLabelY0 As System.Windows.Forms.Label
    Friend WithEvents bLabelX0 As System.Windows.Forms.Label
    Friend WithEvents bLabelZa0 As System.Windows.Forms.Label
    Friend WithEvents bLabelCa0 As System.Windows.Forms.Label
    Friend WithEvents TextBoxBX1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBa1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBY1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBD1 As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutC1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBoxMat3 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' ComboBoxAnchor3a and ComboBoxAnchor3b give this group two anchorage selections, as do
    ''' ComboBoxAnchor4a and 4b later, while the other groups have one each. Code that gathers
    ''' anchor choices across groups must handle this uneven count.
    ''' </summary>
    Friend WithEvents ComboBoxAnchor3a As System.Windows.Forms.ComboBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextBoxBR As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAnchor3b As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutD As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutE1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBoxCID0 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextBoxDC1, TextBoxDC2, TextBoxDR0 and TextBoxDR1 use the same R0/R1/C1/C2 suffixes as
    ''' TextBoxCR0, TextBoxCR1, TextBoxCC1 and TextBoxCC2 declared further down. They are distinct
    ''' controls, so values entered in one set are not mirrored in the other.
    ''' </summary>
    Friend WithEvents TextBoxDC2 As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMat4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxAnchor4b As System.Windows.Forms.ComboBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAnchor4a As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDC1 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDR1 As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDR0 As System.Windows.Forms.TextBox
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
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutE As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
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
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMat5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAnchor5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCR0 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCR1 As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCC1 As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCC2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel15 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxID As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonDEL As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel20 As System.Windows.Forms.TableLayoutPanel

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
    Friend WithEvents tableLayoutPanel18 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents textBoxAa As System.Windows.Forms.TextBox
    Friend WithEvents label72 As System.Windows.Forms.Label
    Friend WithEvents textBoxDa As System.Windows.Forms.TextBox
    Friend WithEvents textBoxR1a As System.Windows.Forms.TextBox
    Friend WithEvents labelD0 As System.Windows.Forms.Label
    Friend WithEvents label17 As System.Windows.Forms.Label
    Friend WithEvents label23 As System.Windows.Forms.Label
    Friend WithEvents comboBoxAnchor1 As System.Windows.Forms.ComboBox
    Friend WithEvents textBoxNt As System.Windows.Forms.TextBox
    Friend WithEvents label18 As System.Windows.Forms.Label
    Friend WithEvents label19 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents comboBoxAnchor2 As System.Windows.Forms.ComboBox
    Friend WithEvents textBoxFida As System.Windows.Forms.TextBox
    Friend WithEvents textBoxR0a As System.Windows.Forms.TextBox
    Friend WithEvents label82 As System.Windows.Forms.Label
    Friend WithEvents tableLayoutPanel19 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents textBoxDp2a As System.Windows.Forms.TextBox
    Friend WithEvents labelCb0 As System.Windows.Forms.Label
    Friend WithEvents textBoxZ2a As System.Windows.Forms.TextBox
    Friend WithEvents labelZb0 As System.Windows.Forms.Label
    Friend WithEvents textBoxYa As System.Windows.Forms.TextBox
    Friend WithEvents labelYb0 As System.Windows.Forms.Label
    Friend WithEvents labelXb0 As System.Windows.Forms.Label
    Friend WithEvents textBoxXa As System.Windows.Forms.TextBox
    Friend WithEvents labelZa0 As System.Windows.Forms.Label
    Friend WithEvents textBoxZ1a As System.Windows.Forms.TextBox
    Friend WithEvents labelCa0 As System.Windows.Forms.Label
    Friend WithEvents textBoxDp1a As System.Windows.Forms.TextBox
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents splitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents tableLayoutC As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents groupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents tableLayoutC4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tableLayoutPanel14 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents label53 As System.Windows.Forms.Label
    Friend WithEvents textBoxBz3 As System.Windows.Forms.TextBox
    Friend WithEvents tableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents label52 As System.Windows.Forms.Label
    Friend WithEvents label51 As System.Windows.Forms.Label
    Friend WithEvents label50 As System.Windows.Forms.Label
    Friend WithEvents label49 As System.Windows.Forms.Label
    Friend WithEvents textBoxBl3 As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBy3 As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBx3 As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBd3 As System.Windows.Forms.TextBox
    Friend WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tableLayoutC3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents label48 As System.Windows.Forms.Label
    Friend WithEvents label41 As System.Windows.Forms.Label
    Friend WithEvents textBoxBz2 As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBl2 As System.Windows.Forms.TextBox
    Friend WithEvents tableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents label40 As System.Windows.Forms.Label
    Friend WithEvents label39 As System.Windows.Forms.Label
    Friend WithEvents label38 As System.Windows.Forms.Label
    Friend WithEvents label37 As System.Windows.Forms.Label
    Friend WithEvents label36 As System.Windows.Forms.Label
    Friend WithEvents label35 As System.Windows.Forms.Label
    Friend WithEvents textBoxByb As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBxb As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBxa As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBa2 As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBd2 As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBya As System.Windows.Forms.TextBox
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents label34 As System.Windows.Forms.Label
    Friend WithEvents label33 As System.Windows.Forms.Label
    Friend WithEvents textBoxBz1 As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBz1a As System.Windows.Forms.TextBox
    Friend WithEvents tableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents label32 As System.Windows.Forms.Label
    Friend WithEvents label31 As System.Windows.Forms.Label
    Friend WithEvents label22 As System.Windows.Forms.Label
    Friend WithEvents label21 As System.Windows.Forms.Label
End Class
