Imports DataIO
Imports Entity

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 桥墩结构
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents so that handlers can attach through Handles
    ''' clauses. Assigning a new control to one of these fields moves those handlers to the new
    ''' instance. Friend scope lets other code in the same assembly read and fill the controls
    ''' directly.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    ''' <summary>
    ''' ButtonOK and ButtonCancel are plain Button fields. Nothing in this class sets a DialogResult
    ''' on them or wires them to AcceptButton or CancelButton.
    ''' </summary>
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents CheckBoxMF As CheckBox
    Friend WithEvents GroupBoxFR As GroupBox
    Friend WithEvents DataGridViewAR As DataGridView
    Friend WithEvents GroupBoxFL As GroupBox
    Friend WithEvents DataGridViewAL As DataGridView
    Friend WithEvents ButtonM1 As Button
    Friend WithEvents GroupBoxBL1 As GroupBox
    Friend WithEvents DataGridViewCL As DataGridView
    Friend WithEvents CheckBoxML As CheckBox
    Friend WithEvents GroupBoxC1 As GroupBox
    Friend WithEvents DataGridViewC1 As DataGridView
    Friend WithEvents GroupBoxC2 As GroupBox
    Friend WithEvents DataGridViewC2 As DataGridView
    ''' <summary>
    ''' RadioButtonX, RadioButtonY and RadioButtonZ are exclusive choices only if they share the
    ''' same parent container. Radio buttons are grouped by their parent, not by their names.
    ''' </summary>
    Friend WithEvents RadioButtonZ As RadioButton
    Friend WithEvents RadioButtonY As RadioButton
    Friend WithEvents RadioButtonX As RadioButton
    Friend WithEvents ButtonDwgFront As Button
    Friend WithEvents ButtonDwgLateral As Button
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents ComboBoxC As ComboBox
    Friend WithEvents ComboBoxType As ComboBox
    Friend WithEvents GroupBoxBR1 As GroupBox
    Friend WithEvents DataGridViewCR As DataGridView
    ''' <summary>
    ''' The numbered TableLayoutPanel and SplitContainer fields are layout containers only.
    ''' Renumbering or removing one changes the control tree, so every child that sits in its cells
    ''' or panels must be moved as well.
    ''' </summary>
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel8 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel9 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    ''' <summary>
    ''' PictureBoxFront, PictureBoxLateral and PictureBoxPlane are the three preview surfaces.
    ''' ButtonDwgFront, ButtonDwgLateral and ButtonDwgPlane are their matching buttons.
    ''' </summary>
    Friend WithEvents PictureBoxFront As PictureBox
    Friend WithEvents TableLayoutPanel10 As TableLayoutPanel
    Friend WithEvents PictureBoxLateral As PictureBox
    ''' <summary>
    ''' The column fields are DataGridViewTextBoxColumn, so every cell edits as text. Any numeric
    ''' value such as X坐标 or 路面高程 has to be parsed by whatever code reads the grid.
    ''' </summary>
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents X坐标 As DataGridViewTextBoxColumn
    Friend WithEvents 路面高程 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As DataGridViewTextBoxColumn
    Friend WithEvents Y坐标 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As DataGridViewTextBoxColumn
    Friend WithEvents PictureBoxPlane As PictureBox
    Friend WithEvents TableLayoutPanel11 As TableLayoutPanel
    Friend WithEvents GroupBoxW1 As GroupBox
    Friend WithEvents DataGridViewC3 As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn36 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn37 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn38 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn39 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents GroupBoxW2 As GroupBox
    Friend WithEvents DataGridViewC4 As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn28 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn29 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn30 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn31 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn32 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn33 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn34 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn35 As DataGridViewTextBoxColumn
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents GroupBoxXa As GroupBox
    Friend WithEvents DataGridViewMB As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn23 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn40 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn41 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column12 As DataGridViewTextBoxColumn
    Friend WithEvents Column13 As DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents TableLayoutPanel13 As TableLayoutPanel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents TableLayoutPanel12 As TableLayoutPanel
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents Column14 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn26 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn27 As DataGridViewTextBoxColumn
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonDwgPlane As Button

    ''' <summary>
    ''' _pierData is not WithEvents and has no initializer, so it is Nothing until some code assigns
    ''' it. Any member that reads it must allow for that.
    ''' </summary>
    Private _pierData As PierMain
    ''' <summary>
    ''' _drawingPanel and _notesBox are not registered with _components. They are released by the
    ''' form's own disposal only if they have been added to a Controls collection under the form. If
    ''' they are never added, this Dispose never reaches them.
    ''' </summary>
    Private _drawingPanel As Panel
    Private _notesBox As RichTextBox
    ''' <summary>
    ''' _resultTable is a DataTable rather than a control, so neither _components nor the control
    ''' tree disposes it. Its rows stay in memory for as long as the form object is referenced.
    ''' </summary>
    Private _resultTable As DataTable

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call. On the finalizer path it is
        ' False, and other managed objects must not be touched. _components can be Nothing when no
        ' component needed a container, so the check prevents a NullReferenceException.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs on both paths and always comes last. It disposes the child controls
        ' and releases the window handle, so skipping it or putting it earlier would leak handles
        ' or dispose children before _components.
        MyBase.Dispose(disposing)
    End Sub

End Class
