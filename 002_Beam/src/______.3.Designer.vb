Partial Public Class 变高度梁模板
    Inherits System.Windows.Forms.Form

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
