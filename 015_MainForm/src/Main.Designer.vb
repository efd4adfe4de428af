<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SplitContainerV0 = New System.Windows.Forms.SplitContainer
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip
        Me.设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.设计资料ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.账号管理ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.项目路径ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.关于软件ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.帮助ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.退出ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.上部ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.下部ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.总体ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.数据中心ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerV0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerV0.Panel1.SuspendLayout()
        Me.SplitContainerV0.SuspendLayout()
        Me.MenuStrip2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 10000
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(1102, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(23, 19)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'SplitContainerV0
        '
        Me.SplitContainerV0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerV0.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerV0.Name = "SplitContainerV0"
        '
        'SplitContainerV0.Panel1
        '
        Me.SplitContainerV0.Panel1.Controls.Add(Me.SplitContainer1)
        Me.SplitContainerV0.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainerV0.Size = New System.Drawing.Size(1146, 508)
        Me.SplitContainerV0.SplitterDistance = 276
        Me.SplitContainerV0.TabIndex = 5
        '
        'MenuStrip2
        '
        Me.MenuStrip2.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuStrip2.Font = New System.Drawing.Font("宋体", 10.0!)
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.设置ToolStripMenuItem, Me.上部ToolStripMenuItem, Me.下部ToolStripMenuItem, Me.总体ToolStripMenuItem, Me.数据中心ToolStripMenuItem})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(276, 25)
        Me.MenuStrip2.TabIndex = 0
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        '设置ToolStripMenuItem
        '
        Me.设置ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.设计资料ToolStripMenuItem1, Me.账号管理ToolStripMenuItem1, Me.项目路径ToolStripMenuItem1, Me.关于软件ToolStripMenuItem1, Me.帮助ToolStripMenuItem1, Me.退出ToolStripMenuItem1})
        Me.设置ToolStripMenuItem.Name = "设置ToolStripMenuItem"
        Me.设置ToolStripMenuItem.Size = New System.Drawing.Size(68, 21)
        Me.设置ToolStripMenuItem.Text = "程序设置"
        '
        '设计资料ToolStripMenuItem1
        '
        Me.设计资料ToolStripMenuItem1.Name = "设计资料ToolStripMenuItem1"
        Me.设计资料ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.设计资料ToolStripMenuItem1.Text = "设计资料"
        '
        '账号管理ToolStripMenuItem1
        '
        Me.账号管理ToolStripMenuItem1.Name = "账号管理ToolStripMenuItem1"
        Me.账号管理ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.账号管理ToolStripMenuItem1.Text = "账号管理"
        '
        '项目路径ToolStripMenuItem1
        '
        Me.项目路径ToolStripMenuItem1.Name = "项目路径ToolStripMenuItem1"
        Me.项目路径ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.项目路径ToolStripMenuItem1.Text = "项目路径"
        '
        '关于软件ToolStripMenuItem1
        '
        Me.关于软件ToolStripMenuItem1.Name = "关于软件ToolStripMenuItem1"
        Me.关于软件ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.关于软件ToolStripMenuItem1.Text = "关于软件"
        '
        '帮助ToolStripMenuItem1
        '
        Me.帮助ToolStripMenuItem1.Name = "帮助ToolStripMenuItem1"
        Me.帮助ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.帮助ToolStripMenuItem1.Text = "帮助"
        '
        '退出ToolStripMenuItem1
        '
        Me.退出ToolStripMenuItem1.Name = "退出ToolStripMenuItem1"
        Me.退出ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.退出ToolStripMenuItem1.Text = "退出"
        '
        '上部ToolStripMenuItem
        '
        Me.上部ToolStripMenuItem.Name = "上部ToolStripMenuItem"
        Me.上部ToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.上部ToolStripMenuItem.Text = "上部"
        '
        '下部ToolStripMenuItem
        '
        Me.下部ToolStripMenuItem.Name = "下部ToolStripMenuItem"
        Me.下部ToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.下部ToolStripMenuItem.Text = "下部"
        '
        '总体ToolStripMenuItem
        '
        Me.总体ToolStripMenuItem.Name = "总体ToolStripMenuItem"
        Me.总体ToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.总体ToolStripMenuItem.Text = "总体"
        '
        '数据中心ToolStripMenuItem
        '
        Me.数据中心ToolStripMenuItem.Name = "数据中心ToolStripMenuItem"
        Me.数据中心ToolStripMenuItem.Size = New System.Drawing.Size(68, 21)
        Me.数据中心ToolStripMenuItem.Text = "数据中心"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.MenuStrip2)
        Me.SplitContainer1.Size = New System.Drawing.Size(276, 508)
        Me.SplitContainer1.SplitterDistance = 25
        Me.SplitContainer1.TabIndex = 1
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PowderBlue
        Me.ClientSize = New System.Drawing.Size(1146, 508)
        Me.Controls.Add(Me.SplitContainerV0)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip2
        Me.Name = "Main"
        Me.Text = "BRM测试软件"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerV0.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerV0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerV0.ResumeLayout(False)
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SplitContainerV0 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents 设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设计资料ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 账号管理ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 项目路径ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 关于软件ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 帮助ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上部ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下部ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 总体ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 数据中心ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

End Class
