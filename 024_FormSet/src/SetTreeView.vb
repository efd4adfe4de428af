Imports DataIO
Imports Maths

''' <summary>
''' Holds a table as an array of rows, each row a list of cell strings.
''' </summary>
Public Class Table
    Public Arr() As List(Of String)
    Private MyRowCount As Integer
    ''' <summary>
    ''' Get reads the count from Arr, not MyRowCount, and gives 0 while Arr is Nothing. Set resizes
    ''' Arr and keeps existing rows; new slots stay Nothing, and setting 0 leaves an empty array.
    ''' </summary>
    Public Property RowCount As Integer
        Get
            If Arr Is Nothing = False Then
                Return UBound(Arr) + 1
            End If
        End Get
        Set(ByVal value As Integer)
            MyRowCount = value
            ReDim Preserve Arr(MyRowCount - 1)
        End Set
    End Property
    ''' <summary>
    ''' Splits the text on CRLF into rows, then each row on tab into cells. Example: a, tab, b,
    ''' CRLF, c gives two rows, [a, b] and [c]. Text ending in CRLF gives an extra last row holding
    ''' one empty cell. A lone LF is not a row break and stays inside the cell.
    ''' </summary>
    Public Shared Function GetArray(ByVal PasteText As String) As List(Of String)()
        Dim result() As List(Of String)
        Dim words1() As String
        Dim words() As String
        Dim i, j As Integer
        words1 = Split(PasteText, vbCrLf)
        If words1 Is Nothing = False AndAlso words1.Length > 0 Then
            ReDim result(UBound(words1))
        Else
            Return Nothing
        End If
        For i = 0 To UBound(words1)
            result(i) = New List(Of String)
            words = Split(words1(i), vbTab)
            If words Is Nothing = False Then
                For j = 0 To UBound(words)
                    result(i).Add(words(j))
                Next
            End If
        Next

        Return result
    End Function

End Class
Public Class TreeViewSet

    ''' <summary>
    ''' Reuses the given tree after clearing its nodes, or creates one and returns it through ByRef;
    ''' it is hidden while rebuilt and shown after. Each name from FolderEdit.GetDirName becomes a
    ''' root node named Root0, Root1 and so on, and is added to PathComboBox in the same order, so
    ''' combo index i matches node i. The combo is cleared even when no names come back.
    ''' </summary>
    Public Shared Sub SetTreeView(ByVal Path As String, ByVal ParentGroupBox As GroupBox, ByRef PathComboBox As ComboBox, ByRef TreeViewA As TreeView, Optional ByVal NodeFontSize As Double = 12)
        If 1 = 1 Then
            Dim folders() As String
            Dim i As Integer
            If TreeViewA Is Nothing = False Then
                TreeViewA.Nodes.Clear()
            Else
                TreeViewA = New TreeView()
            End If

            TreeViewA.Visible = False
            ' With Dock set to Fill the parent sizes the tree, so the Location and Size set below
            ' have no visible effect.
            TreeViewA.Dock = DockStyle.Fill
            TreeViewA.Parent = ParentGroupBox
            TreeViewA.BackColor = Color.PowderBlue
            TreeViewA.ForeColor = Color.Black
            TreeViewA.Font = New Font("宋体", NodeFontSize, FontStyle.Regular, GraphicsUnit.Point, _
            CType(134, Byte))
            TreeViewA.Location = New System.Drawing.Point(3, 17)
            TreeViewA.Name = "TreeView1"
            TreeViewA.Size = New System.Drawing.Size(301, 186)

            folders = FolderEdit.GetDirName(Path)
            Dim ANode As TreeNode
            PathComboBox.Items.Clear()
            If folders Is Nothing = False Then
                For i = 0 To UBound(folders)
                    ANode = New TreeNode(folders(i))
                    ANode.Name = "Root" & i
                    ANode.Text = folders(i)
                    TreeViewA.Nodes.Add(ANode)
                    PathComboBox.Items.Add(folders(i))
                Next
            End If

            TreeViewA.ExpandAll()
            TreeViewA.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Wraps the tree in a new panel docked into the tab page and passes it on; the Panel argument
    ''' makes the inner call go to the Panel overload, not back into this one.
    ''' </summary>
    Public Shared Function SetTreeView(ByVal TabPage1 As TabPage, ByVal Title As String, ByVal NodeName() As String, Optional ByVal NodeFontSize As Double = 12) As TreeView
        Dim PanelA As Panel
        If 1 = 1 Then
            PanelA = New Panel
            PanelA.Dock = DockStyle.Fill
            PanelA.Location = New System.Drawing.Point(3, 63)
            PanelA.Name = "TabPage1"
            PanelA.Size = New System.Drawing.Size(705, 295)
            PanelA.TabIndex = 1
        End If
        PanelA.Parent = TabPage1
        PanelA.BackColor = Color.PowderBlue
        PanelA.BorderStyle = BorderStyle.FixedSingle
        SetTreeView = SetTreeView(PanelA, Title, NodeName, NodeFontSize)
    End Function
    ''' <summary>
    ''' Adds one root node per name, using the name as both key and text. An empty array gives an
    ''' empty tree, and NodeName must not be Nothing because UBound would throw.
    ''' </summary>
    Public Shared Function SetTreeView(ByVal PanelA As Panel, ByVal Title As String, ByVal NodeName() As String, Optional ByVal NodeFontSize As Double = 12) As TreeView
        Dim TreeViewA As TreeView
        If 1 = 1 Then
            TreeViewA = New TreeView()
            Dim ANode As TreeNode
            Dim i As Integer
            For i = 0 To UBound(NodeName)
                ANode = New TreeNode(NodeName(i))
                ANode.Name = NodeName(i)
                ANode.Text = NodeName(i)
                TreeViewA.Nodes.Add(ANode)
            Next
            TreeViewA.Dock = DockStyle.Fill
            TreeViewA.Parent = PanelA
        End If

        TreeViewA.BackColor = Color.PowderBlue
        TreeViewA.ForeColor = Color.Black
        TreeViewA.Location = New System.Drawing.Point(3, 17)
        TreeViewA.Font = New Font("宋体", NodeFontSize, FontStyle.Regular, GraphicsUnit.Point, _
        CType(134, Byte))
        TreeViewA.Name = "TreeView1"
        TreeViewA.Size = New System.Drawing.Size(301, 186)
        TreeViewA.TabIndex = 0

        Return TreeViewA
    End Function

End Class
