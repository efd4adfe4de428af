Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Builds the output-drawing tree inside a given tab page and carries the current project
''' directory and route ID alongside it.
''' </summary>
Public Class SetDrawing
    Dim UserID As String
    Dim TabPage1 As TabPage
    Public MyTree As TreeView

#Region "创建目录树"

    ''' <summary>
    ''' The tree is built at once, so the tab page must already exist when this class is
    ''' constructed.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal TabPage1 As TabPage)
        Me.UserID = UserID
        Me.TabPage1 = TabPage1
        SetDrawingTreeView()
    End Sub

    Private Sub SetDrawingTreeView()
        ' When FormSet.HideClose is True nothing is built and MyTree stays Nothing, so callers
        ' must check it before use.
        If FormSet.HideClose = True Then Exit Sub

        Dim Panel_Tree As New Panel
        With Panel_Tree
            .BackColor = Color.LightBlue
            ' Fill docking makes the panel cover the whole tab page, so the location and size
            ' below hold only until layout runs.
            .Dock = DockStyle.Fill
            .Location = New Point(3, 63)
            .Name = "Panel_Tree"
            .Size = New Size(705, 295)
            .TabIndex = 1
            .Parent = TabPage1
        End With
        ' The root is captioned as the output-drawing project file tree, with cross-section,
        ' general plan and investment as its three branches.
        MyTree = FormSet.TreeViewSet.SetTreeView(Panel_Tree, "出图工程文件树", New String() {"断面", "总图", "投资"}, 12)
    End Sub

#End Region
    Dim ItemDirStr As String
    Dim RouteIDStr As String

    ''' <summary>
    ''' ItemDir and RouteID are plain stored values; setting them does not rebuild or refresh
    ''' the tree.
    ''' </summary>
    Property ItemDir() As String
        Get
            Return ItemDirStr
        End Get
        Set(ByVal value As String)
            ItemDirStr = value
        End Set
    End Property

    Property RouteID() As String
        Get
            Return RouteIDStr
        End Get
        Set(ByVal value As String)
            RouteIDStr = value
        End Set
    End Property

End Class
