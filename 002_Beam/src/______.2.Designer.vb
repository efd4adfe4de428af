Partial Class 变高度梁模板
    Inherits System.Windows.Forms.Form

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
End Class
