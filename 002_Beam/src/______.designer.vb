Partial Class 变高度梁模板
    Inherits System.Windows.Forms.Form

    Friend WithEvents _groupBoxA As System.Windows.Forms.GroupBox
    Friend WithEvents _tableLayoutPanelMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents _tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents _tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _comboBoxMat1 As System.Windows.Forms.ComboBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _textBoxFid As System.Windows.Forms.TextBox
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _textBoxNy As System.Windows.Forms.TextBox
    Friend WithEvents _label6 As System.Windows.Forms.Label
    Friend WithEvents _label7 As System.Windows.Forms.Label
    Friend WithEvents _textBoxNpm As System.Windows.Forms.TextBox
    Friend WithEvents _textBoxNps As System.Windows.Forms.TextBox
    Friend WithEvents _label8 As System.Windows.Forms.Label
    Friend WithEvents _labelHeight As System.Windows.Forms.Label
    Friend WithEvents _textBoxSpace0 As System.Windows.Forms.TextBox
    Friend WithEvents _textBoxSpace1 As System.Windows.Forms.TextBox
    Friend WithEvents _label10 As System.Windows.Forms.Label
    Friend WithEvents _textBoxLoad As System.Windows.Forms.TextBox
    Friend WithEvents _label11 As System.Windows.Forms.Label
    Friend WithEvents _textBoxD1 As System.Windows.Forms.TextBox
    Friend WithEvents _label12 As System.Windows.Forms.Label
    Friend WithEvents _textBoxA1 As System.Windows.Forms.TextBox
    Friend WithEvents _labelSupport As System.Windows.Forms.Label
    Friend WithEvents _labelX0 As System.Windows.Forms.Label
    Friend WithEvents _textBoxRi As System.Windows.Forms.TextBox
    Friend WithEvents _labelY0 As System.Windows.Forms.Label
    Friend WithEvents _textBoxXi As System.Windows.Forms.TextBox
    Friend WithEvents _textBoxYi As System.Windows.Forms.TextBox
    Friend WithEvents _comboAnchor1 As System.Windows.Forms.ComboBox
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents _tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents _tableLayoutPanel17 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _pictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents _tableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayoutPanel18 As System.Windows.Forms.TableLayoutPanel
End Class
