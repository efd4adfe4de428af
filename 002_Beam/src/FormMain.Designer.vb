<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 디자이너에 필요합니다.
    '수정하려면 디자이너를 사용하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel0 = New System.Windows.Forms.TableLayoutPanel()
        Me.MainSplit = New System.Windows.Forms.SplitContainer()
        Me.SettingsTabs = New System.Windows.Forms.TabControl()
        Me.FirstTab = New System.Windows.Forms.TabPage()
        Me.SecondTab = New System.Windows.Forms.TabPage()
        Me.ThirdTab = New System.Windows.Forms.TabPage()
        Me.FourthTab2 = New System.Windows.Forms.TabPage()
        Me.FifthTab2 = New System.Windows.Forms.TabPage()
        Me.InfoLayout2 = New System.Windows.Forms.TableLayoutPanel()
        Me.InfoHeaderRow = New System.Windows.Forms.TableLayoutPanel()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.InfoCombo = New System.Windows.Forms.ComboBox()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.OptionsPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.PathRow2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PathLabel2 = New System.Windows.Forms.Label()
        Me.PathCombo2 = New System.Windows.Forms.ComboBox()
        Me.FolderRow2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FolderLabel2 = New System.Windows.Forms.Label()
        Me.FolderCombo = New System.Windows.Forms.ComboBox()
        Me.TableLayoutRow1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FirstModeRadio2 = New System.Windows.Forms.RadioButton()
        Me.SecondModeRadio = New System.Windows.Forms.RadioButton()
        Me.CommandPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel0.SuspendLayout()
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        Me.SettingsTabs.SuspendLayout()
        Me.FifthTab2.SuspendLayout()
        Me.InfoLayout2.SuspendLayout()
        Me.InfoHeaderRow.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.PathRow2.SuspendLayout()
        Me.FolderRow2.SuspendLayout()
        Me.TableLayoutRow1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel0
        '
        Me.TableLayoutPanel0.BackColor = System.Drawing.Color.PowderBlue
        Me.TableLayoutPanel0.ColumnCount = 1
        Me.TableLayoutPanel0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel0.Controls.Add(Me.MainSplit, 0, 2)
        Me.TableLayoutPanel0.Controls.Add(Me.OptionsPanel, 0, 0)
        Me.TableLayoutPanel0.Controls.Add(Me.CommandPanel, 0, 1)
        Me.TableLayoutPanel0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel0.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel0.Name = "TableLayoutPanel0"
        Me.TableLayoutPanel0.RowCount = 3
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel0.Size = New System.Drawing.Size(371, 426)
        Me.TableLayoutPanel0.TabIndex = 8
        '
        'MainSplit
        '
        Me.MainSplit.BackColor = System.Drawing.Color.PowderBlue
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.Location = New System.Drawing.Point(3, 143)
        Me.MainSplit.Name = "SplitContainerA"
        Me.MainSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.SettingsTabs)
        Me.MainSplit.Size = New System.Drawing.Size(365, 280)
        Me.MainSplit.SplitterDistance = 165
        Me.MainSplit.TabIndex = 6
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Controls.Add(Me.FirstTab)
        Me.SettingsTabs.Controls.Add(Me.SecondTab)
        Me.SettingsTabs.Controls.Add(Me.ThirdTab)
        Me.SettingsTabs.Controls.Add(Me.FourthTab2)
        Me.SettingsTabs.Controls.Add(Me.FifthTab2)
        Me.SettingsTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SettingsTabs.Location = New System.Drawing.Point(0, 0)
        Me.SettingsTabs.Name = "TabControl1"
        Me.SettingsTabs.SelectedIndex = 0
        Me.SettingsTabs.Size = New System.Drawing.Size(365, 165)
        Me.SettingsTabs.TabIndex = 0
        '
        'FirstTab
        '
        Me.FirstTab.BackColor = System.Drawing.Color.Transparent
        Me.FirstTab.Location = New System.Drawing.Point(4, 22)
        Me.FirstTab.Name = "FirstTab"
        Me.FirstTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FirstTab.Size = New System.Drawing.Size(357, 139)
        Me.FirstTab.TabIndex = 0
        Me.FirstTab.Text = "1. 지지조건"
        '
        'SecondTab
        '
        Me.SecondTab.Location = New System.Drawing.Point(4, 22)
        Me.SecondTab.Name = "TabPage2"
        Me.SecondTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SecondTab.Size = New System.Drawing.Size(357, 139)
        Me.SecondTab.TabIndex = 1
        Me.SecondTab.Text = "2. 단면"
        Me.SecondTab.UseVisualStyleBackColor = True
        '
        'ThirdTab
        '
        Me.ThirdTab.Location = New System.Drawing.Point(4, 22)
        Me.ThirdTab.Name = "TabPage3"
        Me.ThirdTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ThirdTab.Size = New System.Drawing.Size(357, 139)
        Me.ThirdTab.TabIndex = 2
        Me.ThirdTab.Text = "3. 하중"
        Me.ThirdTab.UseVisualStyleBackColor = True
        '
        'FourthTab2
        '
        Me.FourthTab2.Location = New System.Drawing.Point(4, 22)
        Me.FourthTab2.Name = "TabPage4"
        Me.FourthTab2.Padding = New System.Windows.Forms.Padding(3)
        Me.FourthTab2.Size = New System.Drawing.Size(357, 139)
        Me.FourthTab2.TabIndex = 3
        Me.FourthTab2.Text = "4. 검토"
        Me.FourthTab2.UseVisualStyleBackColor = True
        '
        'FifthTab2
        '
        Me.FifthTab2.Controls.Add(Me.InfoLayout2)
        Me.FifthTab2.Location = New System.Drawing.Point(4, 22)
        Me.FifthTab2.Name = "TabPage5"
        Me.FifthTab2.Padding = New System.Windows.Forms.Padding(3)
        Me.FifthTab2.Size = New System.Drawing.Size(357, 139)
        Me.FifthTab2.TabIndex = 4
        Me.FifthTab2.Text = "5. 보고서"
        Me.FifthTab2.UseVisualStyleBackColor = True
        '
        'InfoLayout2
        '
        Me.InfoLayout2.ColumnCount = 1
        Me.InfoLayout2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InfoLayout2.Controls.Add(Me.InfoHeaderRow, 0, 0)
        Me.InfoLayout2.Controls.Add(Me.InfoPanel, 0, 1)
        Me.InfoLayout2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoLayout2.Location = New System.Drawing.Point(3, 3)
        Me.InfoLayout2.Name = "TableLayoutPanelRE0"
        Me.InfoLayout2.RowCount = 2
        Me.InfoLayout2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.InfoLayout2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InfoLayout2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.InfoLayout2.Size = New System.Drawing.Size(351, 133)
        Me.InfoLayout2.TabIndex = 20
        '
        'InfoHeaderRow
        '
        Me.InfoHeaderRow.ColumnCount = 2
        Me.InfoHeaderRow.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.InfoHeaderRow.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InfoHeaderRow.Controls.Add(Me.InfoLabel, 0, 0)
        Me.InfoHeaderRow.Controls.Add(Me.InfoCombo, 1, 0)
        Me.InfoHeaderRow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoHeaderRow.Location = New System.Drawing.Point(3, 3)
        Me.InfoHeaderRow.Name = "TableLayoutPanel1"
        Me.InfoHeaderRow.RowCount = 1
        Me.InfoHeaderRow.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.InfoHeaderRow.Size = New System.Drawing.Size(345, 28)
        Me.InfoHeaderRow.TabIndex = 24
        '
        'InfoLabel
        '
        Me.InfoLabel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Font = New System.Drawing.Font("Malgun Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.InfoLabel.ForeColor = System.Drawing.Color.Red
        Me.InfoLabel.Location = New System.Drawing.Point(3, 3)
        Me.InfoLabel.Name = "Label3"
        Me.InfoLabel.Size = New System.Drawing.Size(74, 22)
        Me.InfoLabel.TabIndex = 0
        Me.InfoLabel.Text = "리포트 "
        '
        'InfoCombo
        '
        Me.InfoCombo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.InfoCombo.Font = New System.Drawing.Font("Tahoma", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.InfoCombo.ForeColor = System.Drawing.Color.Blue
        Me.InfoCombo.FormattingEnabled = True
        Me.InfoCombo.Location = New System.Drawing.Point(83, 3)
        Me.InfoCombo.Name = "ComboBoxRE"
        Me.InfoCombo.Size = New System.Drawing.Size(259, 27)
        Me.InfoCombo.TabIndex = 23
        '
        'InfoPanel
        '
        Me.InfoPanel.BackColor = System.Drawing.Color.LightCyan
        Me.InfoPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoPanel.Location = New System.Drawing.Point(3, 37)
        Me.InfoPanel.Name = "PanelR"
        Me.InfoPanel.Size = New System.Drawing.Size(345, 93)
        Me.InfoPanel.TabIndex = 22
        '
        'OptionsPanel
        '
        Me.OptionsPanel.BackColor = System.Drawing.Color.PowderBlue
        Me.OptionsPanel.ColumnCount = 1
        Me.OptionsPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.OptionsPanel.Controls.Add(Me.PathRow2, 0, 2)
        Me.OptionsPanel.Controls.Add(Me.FolderRow2, 0, 1)
        Me.OptionsPanel.Controls.Add(Me.TableLayoutRow1, 0, 0)
        Me.OptionsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsPanel.Location = New System.Drawing.Point(3, 3)
        Me.OptionsPanel.Name = "TableLayoutPanel2"
        Me.OptionsPanel.RowCount = 3
        Me.OptionsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.4!))
        Me.OptionsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.OptionsPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.3!))
        Me.OptionsPanel.Size = New System.Drawing.Size(365, 94)
        Me.OptionsPanel.TabIndex = 0
        '
        'PathRow2
        '
        Me.PathRow2.ColumnCount = 2
        Me.PathRow2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.PathRow2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PathRow2.Controls.Add(Me.PathLabel2, 0, 0)
        Me.PathRow2.Controls.Add(Me.PathCombo2, 1, 0)
        Me.PathRow2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PathRow2.Location = New System.Drawing.Point(3, 65)
        Me.PathRow2.Name = "TableLayoutPanel4"
        Me.PathRow2.RowCount = 1
        Me.PathRow2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PathRow2.Size = New System.Drawing.Size(359, 26)
        Me.PathRow2.TabIndex = 9
        '
        'PathLabel2
        '
        Me.PathLabel2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PathLabel2.AutoSize = True
        Me.PathLabel2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PathLabel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PathLabel2.Location = New System.Drawing.Point(11, 4)
        Me.PathLabel2.Name = "Label2"
        Me.PathLabel2.Size = New System.Drawing.Size(56, 17)
        Me.PathLabel2.TabIndex = 1
        Me.PathLabel2.Text = "해석형상"
        '
        'PathCombo2
        '
        Me.PathCombo2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathCombo2.BackColor = System.Drawing.Color.White
        Me.PathCombo2.FormattingEnabled = True
        Me.PathCombo2.Location = New System.Drawing.Point(73, 3)
        Me.PathCombo2.Name = "ComboBox2"
        Me.PathCombo2.Size = New System.Drawing.Size(283, 20)
        Me.PathCombo2.TabIndex = 3
        '
        'FolderRow2
        '
        Me.FolderRow2.ColumnCount = 2
        Me.FolderRow2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.FolderRow2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FolderRow2.Controls.Add(Me.FolderLabel2, 0, 0)
        Me.FolderRow2.Controls.Add(Me.FolderCombo, 1, 0)
        Me.FolderRow2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolderRow2.Location = New System.Drawing.Point(3, 34)
        Me.FolderRow2.Name = "TableLayoutRow2"
        Me.FolderRow2.RowCount = 1
        Me.FolderRow2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FolderRow2.Size = New System.Drawing.Size(359, 25)
        Me.FolderRow2.TabIndex = 10
        '
        'FolderLabel2
        '
        Me.FolderLabel2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.FolderLabel2.AutoSize = True
        Me.FolderLabel2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FolderLabel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FolderLabel2.Location = New System.Drawing.Point(11, 4)
        Me.FolderLabel2.Name = "Label1"
        Me.FolderLabel2.Size = New System.Drawing.Size(56, 17)
        Me.FolderLabel2.TabIndex = 0
        Me.FolderLabel2.Text = "보유형식"
        '
        'FolderCombo
        '
        Me.FolderCombo.BackColor = System.Drawing.Color.White
        Me.FolderCombo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolderCombo.FormattingEnabled = True
        Me.FolderCombo.Location = New System.Drawing.Point(73, 3)
        Me.FolderCombo.Name = "ComboBox1"
        Me.FolderCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FolderCombo.Size = New System.Drawing.Size(283, 20)
        Me.FolderCombo.TabIndex = 2
        '
        'TableLayoutRow1
        '
        Me.TableLayoutRow1.BackColor = System.Drawing.Color.PowderBlue
        Me.TableLayoutRow1.ColumnCount = 2
        Me.TableLayoutRow1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRow1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRow1.Controls.Add(Me.FirstModeRadio2, 1, 0)
        Me.TableLayoutRow1.Controls.Add(Me.SecondModeRadio, 0, 0)
        Me.TableLayoutRow1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRow1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutRow1.Name = "TableLayoutRow1"
        Me.TableLayoutRow1.RowCount = 1
        Me.TableLayoutRow1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRow1.Size = New System.Drawing.Size(359, 25)
        Me.TableLayoutRow1.TabIndex = 8
        '
        'FirstModeRadio2
        '
        Me.FirstModeRadio2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.FirstModeRadio2.AutoSize = True
        Me.FirstModeRadio2.BackColor = System.Drawing.Color.Transparent
        Me.FirstModeRadio2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FirstModeRadio2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstModeRadio2.Location = New System.Drawing.Point(232, 3)
        Me.FirstModeRadio2.Name = "RadioButtonR"
        Me.FirstModeRadio2.Size = New System.Drawing.Size(74, 19)
        Me.FirstModeRadio2.TabIndex = 1
        Me.FirstModeRadio2.TabStop = True
        Me.FirstModeRadio2.Text = "룰검토용"
        Me.FirstModeRadio2.UseVisualStyleBackColor = False
        '
        'SecondModeRadio
        '
        Me.SecondModeRadio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.SecondModeRadio.AutoSize = True
        Me.SecondModeRadio.BackColor = System.Drawing.Color.Transparent
        Me.SecondModeRadio.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SecondModeRadio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SecondModeRadio.Location = New System.Drawing.Point(52, 3)
        Me.SecondModeRadio.Name = "RadioButtonH"
        Me.SecondModeRadio.Size = New System.Drawing.Size(74, 19)
        Me.SecondModeRadio.TabIndex = 0
        Me.SecondModeRadio.TabStop = True
        Me.SecondModeRadio.Text = "수평구조"
        Me.SecondModeRadio.UseVisualStyleBackColor = False
        '
        'CommandPanel
        '
        Me.CommandPanel.BackColor = System.Drawing.Color.PowderBlue
        Me.CommandPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CommandPanel.Location = New System.Drawing.Point(3, 103)
        Me.CommandPanel.Name = "CommandPanel"
        Me.CommandPanel.Size = New System.Drawing.Size(365, 34)
        Me.CommandPanel.TabIndex = 7
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 426)
        Me.Controls.Add(Me.TableLayoutPanel0)
        Me.Name = "FormMain"
        Me.Text = "Beam"
        Me.TableLayoutPanel0.ResumeLayout(False)
        Me.MainSplit.Panel1.ResumeLayout(False)
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        Me.SettingsTabs.ResumeLayout(False)
        Me.FifthTab2.ResumeLayout(False)
        Me.InfoLayout2.ResumeLayout(False)
        Me.InfoHeaderRow.ResumeLayout(False)
        Me.InfoHeaderRow.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.PathRow2.ResumeLayout(False)
        Me.PathRow2.PerformLayout()
        Me.FolderRow2.ResumeLayout(False)
        Me.FolderRow2.PerformLayout()
        Me.TableLayoutRow1.ResumeLayout(False)
        Me.TableLayoutRow1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents SettingsTabs As System.Windows.Forms.TabControl
    Friend WithEvents FirstTab As System.Windows.Forms.TabPage
    Friend WithEvents SecondTab As System.Windows.Forms.TabPage
    Friend WithEvents ThirdTab As System.Windows.Forms.TabPage
    Friend WithEvents OptionsPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PathRow2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PathLabel2 As System.Windows.Forms.Label
    Friend WithEvents PathCombo2 As System.Windows.Forms.ComboBox
    Friend WithEvents FolderRow2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FolderLabel2 As System.Windows.Forms.Label
    Friend WithEvents FolderCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutRow1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FirstModeRadio2 As System.Windows.Forms.RadioButton
    Friend WithEvents SecondModeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CommandPanel As System.Windows.Forms.Panel
    Friend WithEvents FourthTab2 As System.Windows.Forms.TabPage
    Friend WithEvents FifthTab2 As System.Windows.Forms.TabPage
    Friend WithEvents InfoLayout2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend WithEvents InfoCombo As System.Windows.Forms.ComboBox
    Friend WithEvents InfoHeaderRow As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents InfoLabel As System.Windows.Forms.Label


End Class
