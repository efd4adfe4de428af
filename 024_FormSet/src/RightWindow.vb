Imports Autodesk.AutoCAD.Interop

Public Class RightWindow
    Private pnlParentForm As Panel
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    Shared Sub New()
        RuntimeInitializer.Instance.Initialize()
    End Sub

#Region "窗体架构（拉分隔码试验）"
    ''' <summary>
    ''' Builds the split window and docks it into the page's panel (pnlParentForm).
    ''' </summary>
    Public Sub New(ByVal pnlParentForm As Panel)
        Me.pnlParentForm = pnlParentForm
        RightWindow_Load()
        pnlParentForm.Controls.Add(SplitContainer1)
    End Sub

    ''' <summary>
    ''' Calls LoadControl before touching any colors, so the menu is built first. It then tints the
    ''' two panes and attaches Me_Show to SplitContainer1's double-click. Because Hide also hides
    ''' MenuStrip1, that double-click is how the user reaches Show again. Each call adds the handler
    ''' once more, but Show gives the same result however many times it runs.
    ''' </summary>
    Private Sub RightWindow_Load()
        LoadControl()
        SplitContainer1.Panel1.BackColor = Color.LightCyan
        SplitContainer1.Panel2.BackColor = Color.LightGoldenrodYellow
        AddHandler SplitContainer1.MouseDoubleClick, AddressOf Me.Me_Show
    End Sub

    ''' <summary>
    ''' Reverses Hide. The splitter goes to 250 pixels, Panel2 is shown again, and the menu inside
    ''' it becomes visible. Both Hide and Show set SplitterDistance, Panel2 visibility and
    ''' MenuStrip1.Visible together, so the three stay in step.
    ''' </summary>
    Public Sub Show()
        SplitContainer1.SplitterDistance = 250
        SplitContainer1.Panel2.Show()
        MenuStrip1.Visible = True
    End Sub

    ''' <summary>
    ''' Moving the splitter as far as allowed gives nearly all the space to Panel1 before Panel2 is hidden.
    ''' MenuStrip1 lives in Panel2 (see LoadControl), so its Window and File menus disappear too.
    ''' </summary>
    Public Sub Hide()
        SplitContainer1.SplitterDistance = If(SplitContainer1.Orientation = Orientation.Vertical, SplitContainer1.Width, SplitContainer1.Height) - SplitContainer1.SplitterWidth - SplitContainer1.Panel2MinSize
        SplitContainer1.Panel2.Hide()
        MenuStrip1.Visible = False
    End Sub

    ''' <summary>
    ''' The double-click handler attached in RightWindow_Load. It ignores both arguments and simply
    ''' calls Show.
    ''' </summary>
    Private Sub Me_Show(ByVal e As Object, ByVal o As MouseEventArgs)
        Me.Show()
    End Sub
#End Region

#Region "窗口组体"

    ''' <summary>
    ''' Runs only when Check(272) returns True; otherwise a click does nothing. GetObject with an
    ''' empty first argument attaches to an instance that is already running. If that throws, the
    ''' Catch starts a new one through CreateObject with a second class string.
    ''' </summary>
    Private Sub OpenAutocad(ByVal e As Object, ByVal o As System.EventArgs) Handles OpenAutoCADItem.Click
        If InstanceReference.Instance.Check(272) Then
            SplitContainer1.Panel2.Show()
            Dim acadForm As AcadApplication
            Dim hostForm As ParentForm
            Dim acadDoc As AcadDocument
            Try
                acadForm = GetObject(, InstanceReference.Instance.GetString(3470))
            Catch ex As Exception
                acadForm = CreateObject(InstanceReference.Instance.GetString(3518))
            End Try
            ' The application is made visible before its HWND is read and handed to ParentForm.
            ' ParentForm takes Panel2 as the host, and hWnd is assigned before SetForm is called,
            ' the same order all three open handlers keep.
            acadForm.Visible = True
            acadDoc = acadForm.ActiveDocument
            hostForm = New ParentForm(SplitContainer1.Panel2)
            hostForm.hWnd = acadForm.HWND
            hostForm.SetForm()
            acadForm.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Unlike the AutoCAD and Word handlers, this one has no Check guard and never tries to attach
    ''' to a running instance. Activator.CreateInstance on the type found from the CLSID in
    ''' excelClass always creates a new COM object.
    ''' </summary>
    Private Sub OpenExcel(ByVal e As Object, ByVal o As System.EventArgs) Handles OpenExcelItem.Click
        SplitContainer1.Panel2.Show()

        Dim excelClass As New Guid(InstanceReference.Instance.GetString(3566))
        Dim oexcel As Microsoft.Office.Interop.Excel.Application
        Dim hostForm As ParentForm
        oexcel = CreateObject("Excel.Application")
        ' Excel stays hidden while its Hwnd is passed to ParentForm and SetForm runs. A workbook
        ' is added afterwards, and only then is Visible set to True, so the window first appears
        ' already inside Panel2.
        oexcel.Visible = False
        hostForm = New ParentForm(SplitContainer1.Panel2)
        hostForm.hWnd = oexcel.Hwnd
        hostForm.SetForm()
        '这里的excelapplication就是excel，可以直接操作
        oexcel.Workbooks.Add()
        oexcel.Visible = True
        oexcel.ScreenUpdating = True

    End Sub

    ''' <summary>
    ''' The guard here is the reverse of OpenAutocad's: the handler returns when Check(276) is True.
    ''' Attaching and creating follow the same GetObject-then-CreateObject fallback.
    ''' </summary>
    Private Sub OpenWindow(ByVal e As Object, ByVal o As System.EventArgs) Handles OpenWordItem.Click
        If InstanceReference.Instance.Check(276) Then Return
        SplitContainer1.Panel2.Show()
        Dim hostForm As ParentForm
        Dim wordname
        Dim wordApp As Microsoft.Office.Interop.Word.Application
        Try
            wordApp = GetObject(, InstanceReference.Instance.GetString(3642))

        Catch ex As Exception
            wordApp = CreateObject(InstanceReference.Instance.GetString(3678))
        End Try
        ' Documents.Add runs before ActiveDocument is read, so there is always a document whose
        ' name can be used.
        wordApp.Documents.Add()
        wordApp.Visible = True
        wordname = wordApp.ActiveDocument.Name & InstanceReference.Instance.GetString(3714)
        hostForm = New ParentForm(SplitContainer1.Panel2)
        hostForm.hWnd = FindWindow(Nothing, wordname)
        hostForm.SetForm()
        wordApp.Visible = True
        wordApp.ScreenUpdating = True
    End Sub
#End Region

#Region "窗口操作"
    ''' <summary>
    ''' Panel2 is shown first so that choosing a layout brings back a hidden docked area. Horizontal
    ''' orientation stacks the panes, and the splitter is placed 500 pixels from the top.
    ''' </summary>
    Private Sub HFenge(ByVal e As Object, ByVal o As System.EventArgs) Handles 横向排列ToolStripMenuItem.Click

        SplitContainer1.Panel2.Show()
        SplitContainer1.Orientation = Orientation.Horizontal
        SplitContainer1.SplitterDistance = 500
    End Sub
    ''' <summary>
    ''' Same steps as HFenge, except that Vertical orientation puts the panes side by side, 500
    ''' pixels from the left.
    ''' </summary>
    Private Sub VFenge(ByVal e As Object, ByVal o As System.EventArgs) Handles 竖向排列ToolStripMenuItem.Click
        SplitContainer1.Panel2.Show()
        SplitContainer1.Orientation = Orientation.Vertical
        SplitContainer1.SplitterDistance = 500
    End Sub

    Private Sub CloseWin(ByVal e As Object, ByVal o As System.EventArgs) Handles HideItem.Click
        Hide()
    End Sub
#End Region

#Region "窗体生成"
    ''' <summary>
    ''' These fields are declared WithEvents, so the Handles clauses above attach to whatever object
    ''' each one holds. When LoadControl assigns a new menu item, Visual Basic moves the handler to
    ''' that new object.
    ''' </summary>
    Public WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Public WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip

    Friend WithEvents FileItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenAutoCADItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenExcelItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenWordItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HideItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 横向排列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 竖向排列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 关闭ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


    ''' <summary>
    ''' Builds the menu in designer style. Layout is suspended, every item is configured, then
    ''' layout is resumed and performed once. The whole build is skipped when Check(280) returns
    ''' True.
    ''' </summary>
    Public Sub LoadControl()
        If InstanceReference.Instance.Check(280) Then Return


        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenAutoCADItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenExcelItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenWordItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HideItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.横向排列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.竖向排列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.关闭ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = InstanceReference.Instance.GetString(3752)
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        ' MenuStrip1 is placed inside Panel2 rather than on the window itself. This is why hiding
        ' Panel2, as Hide does, also takes the menu away.
        Me.SplitContainer1.Panel2.Controls.Add(Me.MenuStrip1)
        Me.SplitContainer1.Size = New System.Drawing.Size(638, 372)
        Me.SplitContainer1.SplitterDistance = 212
        Me.SplitContainer1.TabIndex = 1
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileItem, Me.WindowItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = InstanceReference.Instance.GetString(3786)
        Me.MenuStrip1.Size = New System.Drawing.Size(638, 25)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = InstanceReference.Instance.GetString(3810)
        '
        'FileItem
        '
        Me.FileItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenAutoCADItem, Me.OpenExcelItem, Me.OpenWordItem, Me.ToolStripMenuItem1, Me.关闭ToolStripMenuItem})
        Me.FileItem.Name = InstanceReference.Instance.GetString(3834)
        Me.FileItem.Size = New System.Drawing.Size(44, 21)
        Me.FileItem.Text = InstanceReference.Instance.GetString(3854)
        Me.FileItem.Font = New System.Drawing.Font(InstanceReference.Instance.GetString(3862), 10.5, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FileItem.ForeColor = System.Drawing.Color.Blue
        '
        'OpenAutoCADItem
        '
        Me.OpenAutoCADItem.Name = InstanceReference.Instance.GetString(3874)
        Me.OpenAutoCADItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenAutoCADItem.Text = InstanceReference.Instance.GetString(3908)
        '
        'OpenExcelItem
        '
        Me.OpenExcelItem.Name = InstanceReference.Instance.GetString(3930)
        Me.OpenExcelItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenExcelItem.Text = InstanceReference.Instance.GetString(3960)
        '
        'OpenWordItem
        '
        Me.OpenWordItem.Name = InstanceReference.Instance.GetString(3978)
        Me.OpenWordItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenWordItem.Text = InstanceReference.Instance.GetString(4006)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = InstanceReference.Instance.GetString(4022)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'HideItem
        '
        Me.HideItem.Name = InstanceReference.Instance.GetString(4062)
        Me.HideItem.Size = New System.Drawing.Size(152, 22)
        Me.HideItem.Text = InstanceReference.Instance.GetString(4082)
        '
        'WindowItem
        '
        Me.WindowItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.横向排列ToolStripMenuItem, Me.竖向排列ToolStripMenuItem, Me.ToolStripMenuItem2, Me.HideItem})
        Me.WindowItem.Name = InstanceReference.Instance.GetString(4090)
        Me.WindowItem.Size = New System.Drawing.Size(44, 21)
        Me.WindowItem.Text = InstanceReference.Instance.GetString(4114)
        Me.WindowItem.Font = New System.Drawing.Font(InstanceReference.Instance.GetString(4122), 10.5, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.WindowItem.ForeColor = System.Drawing.Color.Blue
        '
        '横向排列ToolStripMenuItem
        '
        Me.横向排列ToolStripMenuItem.Name = InstanceReference.Instance.GetString(4134)
        Me.横向排列ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.横向排列ToolStripMenuItem.Text = InstanceReference.Instance.GetString(4180)
        '
        '竖向排列ToolStripMenuItem
        '
        Me.竖向排列ToolStripMenuItem.Name = InstanceReference.Instance.GetString(4192)
        Me.竖向排列ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.竖向排列ToolStripMenuItem.Text = InstanceReference.Instance.GetString(4238)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = InstanceReference.Instance.GetString(4250)
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(121, 6)
        '
        '关闭ToolStripMenuItem
        '
        Me.关闭ToolStripMenuItem.Name = InstanceReference.Instance.GetString(4290)
        Me.关闭ToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.关闭ToolStripMenuItem.Text = InstanceReference.Instance.GetString(4332)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
    End Sub
#End Region

End Class
