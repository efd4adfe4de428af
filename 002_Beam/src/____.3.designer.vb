Partial Class 箱梁定位
    Inherits System.Windows.Forms.Form

    Friend WithEvents _radioArmA As System.Windows.Forms.RadioButton
    Friend WithEvents _thirdTab As System.Windows.Forms.TabPage
    Friend WithEvents _sideButton As System.Windows.Forms.Button
    Friend WithEvents _beamComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _fourthTab As System.Windows.Forms.TabPage
    Friend WithEvents _a4Group As System.Windows.Forms.GroupBox
    Friend WithEvents _layoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _rightSideLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _angleRightLabel As System.Windows.Forms.Label
    Friend WithEvents _centerRightLabel As System.Windows.Forms.Label
    Friend WithEvents _endLeftKBox As System.Windows.Forms.TextBox
    Friend WithEvents _endLeftAngleBox As System.Windows.Forms.TextBox
    Friend WithEvents _endRightKBox As System.Windows.Forms.TextBox
    Friend WithEvents _angleLeftLabel As System.Windows.Forms.Label
    Friend WithEvents _endRightAngleBox As System.Windows.Forms.TextBox
    Friend WithEvents _centerLeftLabel As System.Windows.Forms.Label
    Friend WithEvents _layoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _radioRC As System.Windows.Forms.RadioButton
    Friend WithEvents _radioRA As System.Windows.Forms.RadioButton
    Friend WithEvents _radioRB As System.Windows.Forms.RadioButton
    Friend WithEvents _rightPickLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _pickEndLeftButton As System.Windows.Forms.Button
    Friend WithEvents _pickEndRightButton As System.Windows.Forms.Button
    Friend WithEvents _column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents _layoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _leftSideLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _leftAngleLabel As System.Windows.Forms.Label
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _leftCenterLabel As System.Windows.Forms.Label
    Friend WithEvents _startLeftKBox As System.Windows.Forms.TextBox
End Class
