Partial Class 箱梁定位
    Inherits System.Windows.Forms.Form

    Friend WithEvents _rowLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _svButton As System.Windows.Forms.Button
    Friend WithEvents _dwgSideButton As System.Windows.Forms.Button
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _layout0Panel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _layoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _startPierLabel As System.Windows.Forms.Label
    Friend WithEvents _startPierIdBox As System.Windows.Forms.TextBox
    Friend WithEvents _startPierKBox As System.Windows.Forms.TextBox
    Friend WithEvents _kLabel As System.Windows.Forms.Label
    Friend WithEvents _tabControl As System.Windows.Forms.TabControl
    Friend WithEvents _mainTab As System.Windows.Forms.TabPage
    Friend WithEvents _secondTab As System.Windows.Forms.TabPage
    Friend WithEvents _routeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _routeLabel As System.Windows.Forms.Label
    Friend WithEvents _itemDirComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _itemDirLabel As System.Windows.Forms.Label
    Friend WithEvents _layoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _centerLineGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _layoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _layoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _offsetBox As System.Windows.Forms.TextBox
    Friend WithEvents _centerOffsetCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _beamGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _layoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _layoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _sideLineGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _sideLineLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _pickSideRButton As System.Windows.Forms.Button
    Friend WithEvents _radioA As System.Windows.Forms.RadioButton
    Friend WithEvents _radioB As System.Windows.Forms.RadioButton
    Friend WithEvents _pickSideLButton As System.Windows.Forms.Button
    Friend WithEvents _armSetGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _layoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _radioArmB As System.Windows.Forms.RadioButton
End Class
