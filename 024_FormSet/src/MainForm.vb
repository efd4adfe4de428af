Class MainForm
    Private LabelA As Label = New Label
    Private LabelD As Label = New Label
    Private LabelB As Label = New Label

    ''' <summary>
    ''' Builds the whole screen into the host panel. TableLayoutPanel0 must be created and given its
    ''' host before Add2SelectedForm runs, because that method suspends its layout and fills its
    ''' rows. LabelText1 and LabelText2 are not read here.
    ''' </summary>
    Public Sub New(ByVal MainPanelA As Panel, ByVal LabelText1 As String, ByVal LabelText2 As String)
        FormMethod.Clear(MainPanelA)

        MainPanelA.BackColor = Color.AliceBlue
        Me.TableLayoutPanel0 = New TableLayoutPanel
        Me.TableLayoutPanel0.Dock = DockStyle.Fill

        ' Setting Parent adds the root table to the host panel's Controls, and Dock Fill then
        ' stretches it over the whole panel.
        Me.TableLayoutPanel0.Parent = MainPanelA

        Add2SelectedForm()
        ' This has to come after Add2SelectedForm, because that method creates RadioButtonH. Both
        ' radio buttons share TableLayoutPanelA1 as their parent, so they form one group and
        ' checking Random clears Order.
        RadioButtonH.Checked = True


    End Sub
    Friend WithEvents TableLayoutPanelA As System.Windows.Forms.TableLayoutPanel
    Public WithEvents TableLayoutPanelA1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel0 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents RadioButtonH As System.Windows.Forms.RadioButton
    Public WithEvents RadioButtonR As System.Windows.Forms.RadioButton
    Public WithEvents SplitContainerA As System.Windows.Forms.SplitContainer
    Public WithEvents CommandPanel As System.Windows.Forms.Panel
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents TabPage6 As System.Windows.Forms.TabPage
    Public WithEvents TabPage7 As System.Windows.Forms.TabPage
    Public WithEvents TabPage8 As System.Windows.Forms.TabPage

    ''' <summary>
    ''' Creates every child control first, then configures each one, then nests them into
    ''' TableLayoutPanelA, TableLayoutPanel0 and SplitContainerA. Layout stays suspended on the
    ''' containers the whole time, so the grid is built without intermediate layout passes. The new
    ''' Label objects replace the instances created by the field initializers.
    ''' </summary>
    Private Sub Add2SelectedForm()

        Me.TableLayoutPanelA = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelB = New System.Windows.Forms.Label
        Me.LabelA = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.LabelD = New System.Windows.Forms.Label()
        Me.TableLayoutPanelA1 = New System.Windows.Forms.TableLayoutPanel()
        Me.RadioButtonH = New System.Windows.Forms.RadioButton()
        Me.RadioButtonR = New System.Windows.Forms.RadioButton()
        Me.SplitContainerA = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.CommandPanel = New System.Windows.Forms.Panel()
        ' Each SuspendLayout here is paired with a ResumeLayout at the end of the method.
        ' TableLayoutPanel0 is suspended as well because the constructor created it earlier.
        Me.TableLayoutPanelA.SuspendLayout()
        Me.TableLayoutPanelA1.SuspendLayout()
        Me.TableLayoutPanel0.SuspendLayout()
        Me.SplitContainerA.Panel1.SuspendLayout()
        Me.SplitContainerA.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        ' 
        ' TableLayoutPanelA
        ' 
        Me.TableLayoutPanelA.BackColor = Color.Orange
        ' Column 0 is a fixed 70 px strip for the labels, and column 1 takes the rest. Row 0 holds
        ' the radio strip in column 1. Rows 1 and 2 hold the label/combo pairs. Controls.Add takes
        ' the column first and the row second.
        Me.TableLayoutPanelA.ColumnCount = 2
        Me.TableLayoutPanelA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(SizeType.Absolute, 70.0!))
        Me.TableLayoutPanelA.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(SizeType.Percent, 100.0!))
        Me.TableLayoutPanelA.Controls.Add(Me.LabelA, 0, 1)
        Me.TableLayoutPanelA.Controls.Add(Me.ComboBox2, 1, 2)
        Me.TableLayoutPanelA.Controls.Add(Me.ComboBox1, 1, 1)
        Me.TableLayoutPanelA.Controls.Add(Me.LabelD, 0, 2)
        Me.TableLayoutPanelA.Controls.Add(Me.TableLayoutPanelA1, 1, 0)
        Me.TableLayoutPanelA.Dock = DockStyle.Fill
        Me.TableLayoutPanelA.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelA.Name = "TableLayoutPanelA"
        Me.TableLayoutPanelA.RowCount = 3
        Me.TableLayoutPanelA.RowStyles.Add(New System.Windows.Forms.RowStyle(SizeType.Percent, 34.0!))
        Me.TableLayoutPanelA.RowStyles.Add(New System.Windows.Forms.RowStyle(SizeType.Percent, 33.0!))
        Me.TableLayoutPanelA.RowStyles.Add(New System.Windows.Forms.RowStyle(SizeType.Percent, 33.0!))
        Me.TableLayoutPanelA.RowStyles.Add(New System.Windows.Forms.RowStyle(SizeType.Absolute, 20.0!))
        ' Dock Fill replaces this size at layout. The 84 px height is the 90 px header row of
        ' TableLayoutPanel0 minus the default 3 px margin at top and bottom (90 − 3 − 3 = 84), and
        ' the 458 px width is 464 − 3 − 3.
        Me.TableLayoutPanelA.Size = New System.Drawing.Size(458, 84)
        Me.TableLayoutPanelA.TabIndex = 5
        ' 
        ' LabelA
        ' 
        Me.LabelA.Anchor = AnchorStyles.Right
        Me.LabelA.AutoSize = True
        Me.LabelA.Font = New Font("新細明體", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(134, Byte))
        Me.LabelA.Location = New System.Drawing.Point(11, 33)
        Me.LabelA.Name = "LabelA"
        Me.LabelA.Size = New System.Drawing.Size(56, 17)
        Me.LabelA.TabIndex = 0
        Me.LabelA.Text = "PageA"
        ' 
        ' ComboBox2
        ' 
        Me.ComboBox2.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        Me.ComboBox2.BackColor = Color.LightCyan
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(73, 59)
        Me.ComboBox2.Name = "ComboBox2"
        ' The width follows from the grid: 458 total minus the 70 px label column leaves 388, and
        ' 3 px margins on each side leave 382. The X of 73 is 70 + 3. The Left|Right anchor keeps
        ' the combo stretched when the column resizes.
        Me.ComboBox2.Size = New System.Drawing.Size(382, 20)
        Me.ComboBox2.TabIndex = 3
        ' 
        ' ComboBox1
        ' 
        Me.ComboBox1.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(73, 31)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(382, 20)
        Me.ComboBox1.TabIndex = 2
        ' 
        ' LabelD
        ' 
        Me.LabelD.Anchor = AnchorStyles.Right
        Me.LabelD.AutoSize = True
        Me.LabelD.Font = New Font("新細明體", 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(134, Byte))
        Me.LabelD.Location = New System.Drawing.Point(11, 61)
        Me.LabelD.Name = "LabelD"
        Me.LabelD.Size = New System.Drawing.Size(56, 17)
        Me.LabelD.TabIndex = 1
        Me.LabelD.Text = "PageB"
        ' 
        ' RadioButtonH
        ' 
        Me.RadioButtonH.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
        Me.RadioButtonH.AutoSize = True
        Me.RadioButtonH.BackColor = Color.Yellow
        Me.RadioButtonH.Location = New System.Drawing.Point(60, 3)
        Me.RadioButtonH.Name = "RadioButtonH"
        Me.RadioButtonH.Size = New System.Drawing.Size(71, 16)
        Me.RadioButtonH.TabIndex = 0
        Me.RadioButtonH.TabStop = True
        Me.RadioButtonH.Text = "Random"
        Me.RadioButtonH.UseVisualStyleBackColor = False
        ' 
        ' RadioButtonR
        ' 
        Me.RadioButtonR.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
        Me.RadioButtonR.AutoSize = True
        Me.RadioButtonR.BackColor = Color.Yellow
        Me.RadioButtonR.Location = New System.Drawing.Point(251, 3)
        Me.RadioButtonR.Name = "RadioButtonR"
        Me.RadioButtonR.Size = New System.Drawing.Size(71, 16)
        Me.RadioButtonR.TabIndex = 1
        Me.RadioButtonR.TabStop = True
        Me.RadioButtonR.Text = "Order"
        Me.RadioButtonR.UseVisualStyleBackColor = False
        ' Lays out the radio strip while TableLayoutPanelA1 is still suspended and after both
        ' buttons are configured. Because this call is Overridable and runs during construction, a
        ' derived override executes before the derived class's constructor body and field
        ' initializers. It therefore cannot depend on anything those set.
        Me.SetFileForm()
        ' 
        ' TableLayoutPanel0
        ' 
        Me.TableLayoutPanel0.BackColor = SystemColors.ActiveCaption
        ' One column with three rows: the 90 px header, the 40 px command strip, then the split
        ' area. SplitContainerA sits at Y 133, which is 90 + 40 + its 3 px margin. CommandPanel is
        ' added after SplitContainerA in code, but the explicit row indexes decide the vertical
        ' order.
        Me.TableLayoutPanel0.ColumnCount = 1
        Me.TableLayoutPanel0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(SizeType.Percent, 100.0!))
        Me.TableLayoutPanel0.Controls.Add(Me.TableLayoutPanelA, 0, 0)
        Me.TableLayoutPanel0.Controls.Add(Me.SplitContainerA, 0, 2)
        Me.TableLayoutPanel0.Controls.Add(Me.CommandPanel, 0, 1)
        Me.TableLayoutPanel0.Dock = DockStyle.Fill
        Me.TableLayoutPanel0.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel0.Name = "TableLayoutPanel0"
        Me.TableLayoutPanel0.RowCount = 3
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle(SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle(SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel0.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel0.Size = New System.Drawing.Size(464, 519)
        Me.TableLayoutPanel0.TabIndex = 6
        ' 
        ' SplitContainerA
        ' 
        Me.SplitContainerA.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainerA.Dock = DockStyle.Fill
        Me.SplitContainerA.Location = New System.Drawing.Point(3, 133)
        Me.SplitContainerA.Name = "SplitContainerA"
        ' Horizontal orientation stacks Panel1 above Panel2, with the splitter 180 px from the
        ' top. Only Panel1 gets a child here (the tab control), and Panel2 is left empty.
        Me.SplitContainerA.Orientation = Orientation.Horizontal
        Me.SplitContainerA.Panel1.Controls.Add(Me.TabControl1)
        Me.SplitContainerA.Size = New System.Drawing.Size(458, 397)
        Me.SplitContainerA.SplitterDistance = 180
        Me.SplitContainerA.TabIndex = 6
        ' 
        ' TabControl1
        ' 
        Me.TabControl1.Dock = DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(458, 236)
        Me.TabControl1.TabIndex = 0
        ' 
        ' CommandPanel
        ' 
        Me.CommandPanel.BackColor = Color.GreenYellow
        Me.CommandPanel.Dock = DockStyle.Fill
        Me.CommandPanel.Location = New System.Drawing.Point(3, 93)
        Me.CommandPanel.Name = "CommandPanel"
        Me.CommandPanel.Size = New System.Drawing.Size(458, 34)
        Me.CommandPanel.TabIndex = 7
        ' ResumeLayout(False) re-enables layout without running it. The PerformLayout calls then
        ' force one pass on the two tables that hold content.
        Me.TableLayoutPanelA.ResumeLayout(False)
        Me.TableLayoutPanelA.PerformLayout()
        Me.TableLayoutPanelA1.ResumeLayout(False)
        Me.TableLayoutPanelA1.PerformLayout()
        Me.TableLayoutPanel0.ResumeLayout(False)
        Me.SplitContainerA.Panel1.ResumeLayout(False)
        Me.SplitContainerA.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Places RadioButtonH and RadioButtonR side by side in two 50% columns of a single row.
    ''' Overriding it replaces this arrangement, and an override must still add both buttons to some
    ''' container for the grouping set up in the constructor to hold.
    ''' </summary>
    Public Overridable Sub SetFileForm()
        TableLayoutPanelA1.ColumnCount = 2
        TableLayoutPanelA1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0!))
        TableLayoutPanelA1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0!))
        TableLayoutPanelA1.Controls.Add(RadioButtonH, 0, 0)
        TableLayoutPanelA1.Controls.Add(RadioButtonR, 1, 0)
        TableLayoutPanelA1.Dock = DockStyle.Fill
        TableLayoutPanelA1.Location = New Point(73, 3)
        TableLayoutPanelA1.Name = "TableLayoutPanelA1"
        TableLayoutPanelA1.RowCount = 1
        TableLayoutPanelA1.RowStyles.Add(New RowStyle(SizeType.Percent, 50.0!))
        TableLayoutPanelA1.Size = New Size(382, 22)
        TableLayoutPanelA1.TabIndex = 8
    End Sub

    ''' <summary>
    ''' Creates three pages from the first three names and appends them to TabControl1. A Nothing
    ''' array does nothing. Each call appends new pages and repoints TabPage1–3 at the newest ones,
    ''' and pages from earlier calls stay in the control.
    ''' </summary>
    Public Sub Add3TabPage(ByVal PageName() As String)
        If PageName Is Nothing Then Exit Sub
        ' ReDim Preserve allocates a five-element copy and rebinds the local parameter, so the
        ' caller's array is left unchanged. A two-name array such as {"x","y"} becomes
        ' {"x","y",Nothing,Nothing,Nothing}, and the third page is then created with Nothing as
        ' its name and text.
        ReDim Preserve PageName(0 To 4)
        TabPage1 = CreateTabPage(PageName(0))
        TabPage2 = CreateTabPage(PageName(1))
        TabPage3 = CreateTabPage(PageName(2))
        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Controls.Add(TabPage3)

        TabPage1.BackColor = Color.Blue
        TabPage2.BackColor = Color.Blue
        TabPage3.BackColor = Color.Blue
        ' These calls force layout passes on each container once the pages are in place, so the
        ' new tabs are sized against the current docked bounds.
        TableLayoutPanelA.PerformLayout()
        TableLayoutPanelA.ResumeLayout(False)
        Me.TableLayoutPanel0.PerformLayout()
        Me.TableLayoutPanel0.ResumeLayout(False)

        Me.SplitContainerA.PerformLayout()
        Me.SplitContainerA.ResumeLayout(False)
        Me.SplitContainerA.Panel1.PerformLayout()
        Me.SplitContainerA.Panel1.ResumeLayout(False)
        Me.SplitContainerA.Panel2.PerformLayout()
        Me.SplitContainerA.Panel2.ResumeLayout(False)

        Me.CommandPanel.ResumeLayout(False)

        Me.TabControl1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Same flow as Add3TabPage, but it fills all five padded slots. Names past the fifth are
    ''' dropped by the ReDim Preserve truncation. For example, seven names yield pages for the first
    ''' five only, and three names leave pages four and five with Nothing as their name and text.
    ''' </summary>
    Public Sub Add5TabPage(ByVal PageName() As String)
        If PageName Is Nothing Then Exit Sub
        ReDim Preserve PageName(0 To 4)
        TabPage1 = CreateTabPage(PageName(0))
        TabPage2 = CreateTabPage(PageName(1))
        TabPage3 = CreateTabPage(PageName(2))
        TabPage4 = CreateTabPage(PageName(3))
        TabPage5 = CreateTabPage(PageName(4))

        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Controls.Add(TabPage3)
        TabControl1.Controls.Add(TabPage4)
        TabControl1.Controls.Add(TabPage5)

        TabPage1.BackColor = Color.Blue
        TabPage2.BackColor = Color.Blue
        TabPage3.BackColor = Color.Blue
        TabPage4.BackColor = Color.Blue
        TabPage5.BackColor = Color.Blue
        TableLayoutPanelA.PerformLayout()
        TableLayoutPanelA.ResumeLayout(False)
        Me.TableLayoutPanel0.PerformLayout()
        Me.TableLayoutPanel0.ResumeLayout(False)

        Me.SplitContainerA.PerformLayout()
        Me.SplitContainerA.ResumeLayout(False)
        Me.SplitContainerA.Panel1.PerformLayout()
        Me.SplitContainerA.Panel1.ResumeLayout(False)
        Me.SplitContainerA.Panel2.PerformLayout()
        Me.SplitContainerA.Panel2.ResumeLayout(False)

        Me.CommandPanel.ResumeLayout(False)

        Me.TabControl1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Builds one page whose Name and Text both come from the given string, so the tab caption and
    ''' the control name always match. The 12 px top padding leaves a gap above page content.
    ''' Location and Size are only initial values, because the owning TabControl places its pages
    ''' when they are added.
    ''' </summary>
    Private Function CreateTabPage(ByVal e As String) As TabPage
        Dim Page As TabPage = New TabPage
        Page.Padding = New Padding(2, 12, 2, 2)
        Page.Location = New Point(4, 22)
        Page.Name = e
        Page.Size = New Size(465, 180)
        Page.TabIndex = 0
        Page.Text = e
        ' The blue background is already set at creation, so the later BackColor assignments in
        ' Add3TabPage and Add5TabPage apply the same color again.
        Page.BackColor = Color.Blue
        Return Page
    End Function

End Class
