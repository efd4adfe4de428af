Partial Class 变高度梁模板
    Inherits System.Windows.Forms.Form

    Friend WithEvents _label21 As System.Windows.Forms.Label
    Friend WithEvents _textBoxBx1 As System.Windows.Forms.TextBox
    Friend WithEvents _textBoxBa1 As System.Windows.Forms.TextBox
    Friend WithEvents _textBoxBy1 As System.Windows.Forms.TextBox
    Friend WithEvents _textBoxBd1 As System.Windows.Forms.TextBox
    Friend WithEvents _tableLayoutC1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _comboBoxMat3 As System.Windows.Forms.ComboBox
    Friend WithEvents _comboBoxAnchor3a As System.Windows.Forms.ComboBox
    Friend WithEvents _label44 As System.Windows.Forms.Label
    Friend WithEvents _label45 As System.Windows.Forms.Label
    Friend WithEvents _textBoxBr As System.Windows.Forms.TextBox
    Friend WithEvents _label42 As System.Windows.Forms.Label
    Friend WithEvents _comboBoxAnchor3b As System.Windows.Forms.ComboBox
    Friend WithEvents _label43 As System.Windows.Forms.Label
    Friend WithEvents _pictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents _tabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents _tableLayoutD As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayoutE1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _textBoxCid0 As System.Windows.Forms.TextBox
    Friend WithEvents _textBoxDc2 As System.Windows.Forms.TextBox
    Friend WithEvents _label68 As System.Windows.Forms.Label
    Friend WithEvents _label67 As System.Windows.Forms.Label
    Friend WithEvents _label20 As System.Windows.Forms.Label
    Friend WithEvents _comboBoxMat4 As System.Windows.Forms.ComboBox
    Friend WithEvents _comboBoxAnchor4b As System.Windows.Forms.ComboBox
    Friend WithEvents _label64 As System.Windows.Forms.Label
    Friend WithEvents _label63 As System.Windows.Forms.Label
    Friend WithEvents _comboBoxAnchor4a As System.Windows.Forms.ComboBox
    Friend WithEvents _label25 As System.Windows.Forms.Label
    Friend WithEvents _textBoxDc1 As System.Windows.Forms.TextBox
    Friend WithEvents _label66 As System.Windows.Forms.Label
    Friend WithEvents _textBoxDr1 As System.Windows.Forms.TextBox
    Friend WithEvents _label65 As System.Windows.Forms.Label
    Friend WithEvents _textBox10 As System.Windows.Forms.TextBox
    Friend WithEvents _dataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents _dataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
