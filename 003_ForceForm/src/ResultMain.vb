''' <summary>
''' The result page (tab 5) of the beam module. Its info panel lists the stage folders of the chosen
''' beam's result folder (结果文件夹, unpacked there by the remote analysis), each with its result
''' files; the info combo shows all stages, or with its second entry only the usage stage 999. A
''' clicked file is shown as text in the right panel, read through ForceIO.StageIO.
''' </summary>
Public Class ResultMain
    Dim _InfoPanel As Panel
    Dim _InfoCombo As ComboBox
    Dim _BtnPanel As FormSet.SetButtonPanel
    Dim _DrawPanel As Panel
    Dim _MsgPanel As Panel
    Dim _MsgPanel2 As Panel
    Dim MyTree As TreeView

    ''' <summary>
    ''' The list is rebuilt when the beam changes, when the combo changes and when the page is shown, so
    ''' results downloaded after the beam was chosen appear on the next visit of the tab.
    ''' </summary>
    Public Sub New(ByVal InfoPanel As Panel, ByVal InfoCombo As ComboBox, ByVal BtnPanel As FormSet.SetButtonPanel,
                   ByVal DrawPanel As Panel, ByVal MsgPanel As Panel, ByVal MsgPanel2 As Panel)
        _InfoPanel = InfoPanel
        _InfoCombo = InfoCombo
        _BtnPanel = BtnPanel
        _DrawPanel = DrawPanel
        _MsgPanel = MsgPanel
        _MsgPanel2 = MsgPanel2
        MyTree = FormSet.TreeViewSet.SetTreeView(InfoPanel, "结果文件夹", New String() {}, 12)
        AddHandler MyTree.NodeMouseClick, AddressOf MyTree_NodeMouseClick
        AddHandler InfoCombo.SelectedIndexChanged, AddressOf ListResults
        AddHandler InfoPanel.VisibleChanged, AddressOf ListResults
    End Sub

    Private mySize As DataIO.BeamSize
    Public Property Size As DataIO.BeamSize
        Get
            Return mySize
        End Get
        Set(ByVal value As DataIO.BeamSize)
            mySize = value
            ListResults(Nothing, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' One node per stage folder (StageIO.FilePath = 结果文件夹\stage\), in stage order, with a child per
    ''' file in it. The usage results sit in stage 999, where AddPart3 reads them.
    ''' </summary>
    Private Sub ListResults(ByVal sender As Object, ByVal e As EventArgs)
        MyTree.Nodes.Clear()
        If mySize Is Nothing Then Return
        Dim ResultPath As String = DataIO.BeamMain.GetForceResultPath(mySize.UserID, mySize.BeamDir, mySize.BeamID, mySize.RailWay)
        If ResultPath Is Nothing Then Return
        For Each StagePath As String In IO.Directory.GetDirectories(ResultPath).OrderBy(Function(d) Val(IO.Path.GetFileName(d)))
            Dim Stage As String = IO.Path.GetFileName(StagePath)
            If _InfoCombo.SelectedIndex = 1 And Stage <> "999" Then Continue For
            Dim StageNode As TreeNode = MyTree.Nodes.Add(Stage)
            For Each FileName As String In IO.Directory.GetFiles(StagePath)
                StageNode.Nodes.Add(IO.Path.GetFileName(FileName))
            Next
        Next
        MyTree.ExpandAll()
    End Sub

    Private Sub MyTree_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        If e.Node.Parent Is Nothing Then Return
        Dim Reader As New ForceIO.StageIO(mySize, e.Node.Parent.Text)
        FormSet.FormMethod.Clear(_MsgPanel2)
        Dim View As New RichTextBox With {.Parent = _MsgPanel2, .Dock = DockStyle.Fill, .ReadOnly = True, .WordWrap = False}
        View.Text = ForceIO.StageIO.GetString(Reader.FilePath & e.Node.Text)
    End Sub
End Class
