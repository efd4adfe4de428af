Partial Class 等高度梁模板
    Inherits System.Windows.Forms.Form

    Friend WithEvents textBoxZbMa As System.Windows.Forms.TextBox
    Friend WithEvents textBoxZaLa As System.Windows.Forms.TextBox
    Friend WithEvents textBoxBeamHeight As System.Windows.Forms.TextBox
    Friend WithEvents textBoxZaMa As System.Windows.Forms.TextBox
    Friend WithEvents textBoxFidA As System.Windows.Forms.TextBox
    Friend WithEvents textBoxD1La As System.Windows.Forms.TextBox
    Friend WithEvents textBoxD2La As System.Windows.Forms.TextBox
    Friend WithEvents textBoxA2a As System.Windows.Forms.TextBox
    Friend WithEvents textBoxY2a As System.Windows.Forms.TextBox
    Friend WithEvents textBoxNote As System.Windows.Forms.TextBox
    Friend WithEvents comboBoxMaterial As System.Windows.Forms.ComboBox
    Friend WithEvents textBoxA1a As System.Windows.Forms.TextBox
    Friend WithEvents comboBoxRightAnchorA As System.Windows.Forms.ComboBox
    Friend WithEvents textBoxY1a As System.Windows.Forms.TextBox
    Friend WithEvents comboBoxLeftAnchorA As System.Windows.Forms.ComboBox
    Friend WithEvents textBoxR1a As System.Windows.Forms.TextBox
    Friend WithEvents pictureBoxB As System.Windows.Forms.PictureBox
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents tableLayoutC As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tableLayoutC1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents textBoxZaMb As System.Windows.Forms.TextBox
    Friend WithEvents textBoxZbMb As System.Windows.Forms.TextBox
    Friend WithEvents textBoxY2b As System.Windows.Forms.TextBox
    Friend WithEvents textBoxZaRb As System.Windows.Forms.TextBox
    Friend WithEvents textBoxZbRb As System.Windows.Forms.TextBox
    Friend WithEvents comboBoxProfile As System.Windows.Forms.ComboBox
    Friend WithEvents label48 As System.Windows.Forms.Label
    Friend WithEvents textBoxY1b As System.Windows.Forms.TextBox
    Friend WithEvents label50 As System.Windows.Forms.Label
    Friend WithEvents textBoxA2b As System.Windows.Forms.TextBox
    Friend WithEvents label51 As System.Windows.Forms.Label
    Friend WithEvents label52 As System.Windows.Forms.Label
    Friend WithEvents label53 As System.Windows.Forms.Label
    Friend WithEvents textBoxA1b As System.Windows.Forms.TextBox
    Friend WithEvents label56 As System.Windows.Forms.Label
    Friend WithEvents label57 As System.Windows.Forms.Label
    Friend WithEvents label58 As System.Windows.Forms.Label
    Friend WithEvents label59 As System.Windows.Forms.Label
    Friend WithEvents label54 As System.Windows.Forms.Label

End Class
