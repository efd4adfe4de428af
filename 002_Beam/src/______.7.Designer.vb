Partial Class 等高度梁模板
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBoxMain As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPageMain As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutUpper As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutLower As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelFirst As System.Windows.Forms.Label
    Friend WithEvents TextBoxFirst As System.Windows.Forms.TextBox
    Friend WithEvents LabelSecond As System.Windows.Forms.Label
    Friend WithEvents LabelThird As System.Windows.Forms.Label
    Friend WithEvents TextBoxSecond As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxThird As System.Windows.Forms.TextBox
    Friend WithEvents LabelFourth As System.Windows.Forms.Label
    Friend WithEvents LabelFifth As System.Windows.Forms.Label
    Friend WithEvents LabelSixth As System.Windows.Forms.Label
    Friend WithEvents TextBoxFourth As System.Windows.Forms.TextBox
    Friend WithEvents LabelSeventh As System.Windows.Forms.Label
    Friend WithEvents TextBoxFifth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSixth As System.Windows.Forms.TextBox
    Friend WithEvents LabelEighth As System.Windows.Forms.Label
    Friend WithEvents LabelNinth As System.Windows.Forms.Label
    Friend WithEvents LabelTenth As System.Windows.Forms.Label
    Friend WithEvents LabelEleventh As System.Windows.Forms.Label
    Friend WithEvents LabelTwelfth As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMain As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSecond As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxSeventh As System.Windows.Forms.TextBox
    Friend WithEvents LabelThirteenth As System.Windows.Forms.Label
    Friend WithEvents TextBoxEighth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNinth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTenth As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEleventh As System.Windows.Forms.TextBox
    Friend WithEvents LabelFourteenth As System.Windows.Forms.Label
    Friend WithEvents LabelFifteenth As System.Windows.Forms.Label
    Friend WithEvents ComboBoxThird As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxTwelfth As System.Windows.Forms.TextBox
    Friend WithEvents LabelSixteenth As System.Windows.Forms.Label
    Friend WithEvents TextBoxThirteenth As System.Windows.Forms.TextBox
    Friend WithEvents LabelSeventeenth As System.Windows.Forms.Label
End Class
