Imports System.Windows
Imports System.Windows.Forms
Imports DataIO
Imports Entity
Imports Entity.PublicClass
Imports VSDrawing
Imports VSDrawing.Pier
Imports PileDrawing
Imports PileDrawing.PublicClass
Partial Public Class 承台尺寸
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DataMain is stored without a null check, while FormPanel must not be Nothing or the
    ''' Controls.Add call fails.
    ''' </summary>
    Sub New(ByVal DataMain As PierMain, ByVal FormPanel As Panel)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me._pierMain = DataMain
        ' A Form that is still top-level cannot be added to another control's Controls collection,
        ' so TopLevel must be False before the Add call below.
        Me.TopLevel = False
        Me.TopMost = False
        ' With no border or caption, the form sits flush inside the host panel.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Dock = DockStyle.Left
        ' The panel becomes the form's parent, so the form moves, hides and is disposed along with
        ' that panel.
        FormPanel.Controls.Add(Me)
        ' Adding a form to a panel does not make it visible, so Show is still needed.
        Me.Show()
    End Sub

End Class
