Partial Class 变高度梁模板
    Inherits System.Windows.Forms.Form

    Friend WithEvents _dataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _pictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents _tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents _tableLayoutE As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _dataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents _column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _tableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _label56 As System.Windows.Forms.Label
    Friend WithEvents _comboBoxMat5 As System.Windows.Forms.ComboBox
    Friend WithEvents _label57 As System.Windows.Forms.Label
    Friend WithEvents _comboBoxAnchor5 As System.Windows.Forms.ComboBox
    Friend WithEvents _label58 As System.Windows.Forms.Label
    Friend WithEvents _textBoxCr0 As System.Windows.Forms.TextBox
    Friend WithEvents _label61 As System.Windows.Forms.Label
    Friend WithEvents _textBoxCr1 As System.Windows.Forms.TextBox
    Friend WithEvents _label59 As System.Windows.Forms.Label
    Friend WithEvents _textBoxCc1 As System.Windows.Forms.TextBox
    Friend WithEvents _label60 As System.Windows.Forms.Label
    Friend WithEvents _textBoxCc2 As System.Windows.Forms.TextBox
    Friend WithEvents _pictureBox5 As System.Windows.Forms.PictureBox
End Class
