Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 承台尺寸
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees that the base Form cleanup still runs even if disposing the
        ' component container throws, so the window handle and the child controls are always
        ' released.
        Try
            ' Managed components are released only when disposing is True, which is an explicit
            ' Dispose call; on the finalizer path other managed objects may already be finalized,
            ' so they are left alone. The Nothing check covers a form whose container was never
            ' created.
            If disposing AndAlso _components IsNot Nothing Then
                ' Disposing the container also disposes every component that was added to it.
                ' Controls placed on the form are released by the base class instead.
                _components.Dispose()
            End If
        Finally
            ' This runs after the container cleanup whatever its outcome; without it the form's
            ' handle and controls would stay undisposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this class bind to these controls through Handles clauses, and
    ''' assigning a new control to the field moves those bindings to it. Friend makes each control
    ''' reachable from any code in the same assembly, not just this form.
    ''' </summary>
    Friend WithEvents _thicknessTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _innerHeightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _innerWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _dxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _dyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _heightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _widthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _baseEzTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _cComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _shapeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _baseExTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _layerCComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _layerHTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _toSideTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _group4 As System.Windows.Forms.GroupBox
    Friend WithEvents _dimensionsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _width3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _length3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _width2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _length2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _height1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _height2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _width1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _height3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _length1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents _tableLayout0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Any Handles clause names the field directly, so renaming or removing one of these button
    ''' fields breaks the handler that is bound to it.
    ''' </summary>
    Friend WithEvents _buttonDrawing As System.Windows.Forms.Button
    Friend WithEvents _buttonSave As System.Windows.Forms.Button
    Friend WithEvents _buttonCancel As System.Windows.Forms.Button
    Friend WithEvents _tableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _tableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _label8 As System.Windows.Forms.Label
    Friend WithEvents _label10 As System.Windows.Forms.Label
    Friend WithEvents _label11 As System.Windows.Forms.Label
    Friend WithEvents _label12 As System.Windows.Forms.Label
    Friend WithEvents _label13 As System.Windows.Forms.Label
    Friend WithEvents _label14 As System.Windows.Forms.Label
    Friend WithEvents _label15 As System.Windows.Forms.Label
    Friend WithEvents _label16 As System.Windows.Forms.Label
    Friend WithEvents _comboBoxYWd As System.Windows.Forms.ComboBox
    Friend WithEvents _label6 As System.Windows.Forms.Label
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _label9 As System.Windows.Forms.Label
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _label25 As System.Windows.Forms.Label
    Friend WithEvents _label24 As System.Windows.Forms.Label
    Friend WithEvents _label23 As System.Windows.Forms.Label
    Friend WithEvents _label22 As System.Windows.Forms.Label
    Friend WithEvents _label21 As System.Windows.Forms.Label
    Friend WithEvents _label20 As System.Windows.Forms.Label
    Friend WithEvents _label19 As System.Windows.Forms.Label
    Friend WithEvents _label18 As System.Windows.Forms.Label
    Friend WithEvents _label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each column field gives typed access to one grid column, so code can use it without looking
    ''' the column up by name or index; renaming a column field has to be matched wherever that
    ''' column is used.
    ''' </summary>
    Friend WithEvents _dataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _dataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _comboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents _comboBoxType As System.Windows.Forms.ComboBox
    Friend WithEvents _label7 As System.Windows.Forms.Label
    Friend WithEvents _tableModel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _checkBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents _label29 As System.Windows.Forms.Label
    Friend WithEvents _label28 As System.Windows.Forms.Label
    Friend WithEvents _label27 As System.Windows.Forms.Label
    Friend WithEvents _label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' These four declarations use the short name TextBox, which resolves only through the Imports
    ''' of System.Windows.Forms at the top of the file. Removing that Imports breaks them, while the
    ''' fully qualified declarations around them still compile.
    ''' </summary>
    Friend WithEvents _textBoxSz As TextBox
    Friend WithEvents _textBoxSx As TextBox
    Friend WithEvents _textBoxNz As TextBox
    Friend WithEvents _textBoxNx As TextBox
    Friend WithEvents _tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _label31 As System.Windows.Forms.Label
    Friend WithEvents _textBox2 As System.Windows.Forms.TextBox
    Friend WithEvents _angleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _label30 As System.Windows.Forms.Label

    ''' <summary>
    ''' This field is Private and not WithEvents, so no Handles clause can bind to it and only code
    ''' in this class, across all its partial parts, can see it. It holds Nothing until it is
    ''' assigned, so any code that reads it must run after it is set.
    ''' </summary>
    Private _pierMain As DataIO.PierMain

End Class
