<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 箱梁定位
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents TableLayoutRow1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonSV As System.Windows.Forms.Button
    Friend WithEvents ButtonDwgSide As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonDWG As System.Windows.Forms.Button
    Friend WithEvents TableLayout0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TStartPierID As System.Windows.Forms.TextBox
    Friend WithEvents TStartPierK As System.Windows.Forms.TextBox
    Friend WithEvents LabelK As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBoxRouteID As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxItemDir As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBoxCenterLine As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBoxOffset As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxCenterOffset As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridC As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBoxSideLine As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonPickSideR As System.Windows.Forms.Button
    Friend WithEvents RadioButtonA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonB As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonPickSideL As System.Windows.Forms.Button
    Friend WithEvents GroupBoxArmSet As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonArmB As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonArmA As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ButtonSide As System.Windows.Forms.Button
    Friend WithEvents ComboBoxBeam As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxA4 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutRightSide As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents bLabelAngleR As System.Windows.Forms.Label
    Friend WithEvents bLabelCenterR As System.Windows.Forms.Label
    Friend WithEvents TEndLeftK As System.Windows.Forms.TextBox
    Friend WithEvents TEndLeftAngle As System.Windows.Forms.TextBox
    Friend WithEvents TEndRightK As System.Windows.Forms.TextBox
    Friend WithEvents bLabelAngleL As System.Windows.Forms.Label
    Friend WithEvents TEndRightAngle As System.Windows.Forms.TextBox
    Friend WithEvents bLabelCenterL As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel12 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonRC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRB As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutRightPick As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonPickEndLeft As System.Windows.Forms.Button
    Friend WithEvents ButtonPickEndRight As System.Windows.Forms.Button
    Friend WithEvents Column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutLeftSide As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents aLabelAngleL As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents aLabelCenterL As System.Windows.Forms.Label
    Friend WithEvents TStartLeftK As System.Windows.Forms.TextBox
    Friend WithEvents TStartLeftAngle As System.Windows.Forms.TextBox
    Friend WithEvents TStartRightAngle As System.Windows.Forms.TextBox
    Friend WithEvents TStartRightK As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonLA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLB As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutLeftPick As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonPickStartLeft As System.Windows.Forms.Button
    Friend WithEvents ButtonPickStartRight As System.Windows.Forms.Button
    Private _beamSettings As DataIO.BeamSize
    Private _sizeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FormPanel As System.Windows.Forms.Panel
    Friend _contentPanel As System.Windows.Forms.Panel

End Class
