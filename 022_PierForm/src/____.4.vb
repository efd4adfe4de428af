Imports System.Windows
Imports System.Windows.Forms
Imports DataIO
Imports Entity
Imports Entity.PublicClass
Imports VSDrawing
Imports VSDrawing.Pier
Imports PileDrawing
Imports PileDrawing.PublicClass
Partial Public Class 承台尺寸
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend WithEvents fields hold controls that InitializeComponent creates, so no control on
    ''' this list exists until that call has run in the constructor.
    ''' </summary>
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents label9 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label25 As System.Windows.Forms.Label
    Friend WithEvents label24 As System.Windows.Forms.Label
    Friend WithEvents label23 As System.Windows.Forms.Label
    Friend WithEvents label22 As System.Windows.Forms.Label
    Friend WithEvents label21 As System.Windows.Forms.Label
    Friend WithEvents label20 As System.Windows.Forms.Label
    Friend WithEvents label19 As System.Windows.Forms.Label
    Friend WithEvents label18 As System.Windows.Forms.Label
    Friend WithEvents label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' These columns belong to a DataGridView that the designer code sets up.
    ''' </summary>
    Friend WithEvents dataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents comboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents comboBoxType As System.Windows.Forms.ComboBox
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents tableModel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents checkBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents label29 As System.Windows.Forms.Label
    Friend WithEvents label28 As System.Windows.Forms.Label
    Friend WithEvents label27 As System.Windows.Forms.Label
    Friend WithEvents label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' These text boxes hold free text, so any code that reads them as numbers has to parse the
    ''' text itself.
    ''' </summary>
    Friend WithEvents textBoxSz As System.Windows.Forms.TextBox
    Friend WithEvents textBoxSx As System.Windows.Forms.TextBox
    Friend WithEvents textBoxNz As System.Windows.Forms.TextBox
    Friend WithEvents textBoxNx As System.Windows.Forms.TextBox
    Friend WithEvents tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labelSpan As System.Windows.Forms.Label
    Friend WithEvents textBox2 As System.Windows.Forms.TextBox
    Friend WithEvents textBoxOffset As System.Windows.Forms.TextBox
    Friend WithEvents label30 As System.Windows.Forms.Label

    ''' <summary>
    ''' DataMain is stored without a null check, while FormPanel must not be Nothing or the
    ''' Controls.Add call fails.
    ''' </summary>
    Sub New(ByVal DataMain As PierMain, ByVal FormPanel As Panel)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me._pierMain = DataMain
        ' A Form that is still top-level cannot be added to another control's Controls collection,
        ' so TopLevel must be False before the Add call below.
        Me.TopLevel = False
        Me.TopMost = False
        ' With no border or caption, the form sits flush inside the host panel.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Left
        ' The panel becomes the form's parent, so the form moves, hides and is disposed along with
        ' that panel.
        FormPanel.Controls.Add(Me)
        ' Adding a form to a panel does not make it visible, so Show is still needed.
        Me.Show()
    End Sub

End Class
