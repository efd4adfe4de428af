Imports System.Math
Imports FormSet
Imports Autodesk.AutoCAD.Interop
Imports System.Collections.Generic
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Windows.Forms.TreeView
Imports System.Windows.Forms

Public Class PierForm
    ''' <summary>
    ''' Writes each corner of the curve into one grid row: column 0 holds the 1-based row number
    ''' and columns 1 to 3 hold X, Y and radius, the same layout GetDataFromGridView reads back.
    ''' For example, three corners give RowCount 3 and rows numbered 1, 2, 3. When Corner is
    ''' Nothing or empty, the grid is left exactly as it was, with no rows cleared. On Error
    ''' Resume Next skips any cell assignment that fails and carries on with the next one.
    ''' </summary>
    Public Shared Sub ShowDataGridView(ByVal Data As Shape.Curve, ByVal DataGridViewA As Windows.Forms.DataGridView)
        On Error Resume Next
        Dim i As Integer
        With Data
            If Not (Data.Corner Is Nothing) AndAlso Data.Corner.Count > 0 Then
                DataGridViewA.RowCount = Data.Corner.Count
                For i = 0 To Data.Corner.Count - 1
                    DataGridViewA.Rows(i).Cells(0).Value = i + 1
                    DataGridViewA.Rows(i).Cells(1).Value = .Corner(i).Pt(0)
                    DataGridViewA.Rows(i).Cells(2).Value = .Corner(i).Pt(1)
                    DataGridViewA.Rows(i).Cells(3).Value = .Corner(i).Radius
                Next

            End If
        End With
    End Sub
    ''' <summary>
    ''' Builds a new curve from the grid's first Num rows, reading X from column 1, Y from
    ''' column 2 and radius from column 3. The row count comes from
    ''' SystemData.EditDataGridView.GetDataRowCount with column index 0. The returned curve
    ''' always has a non-null Corner list, which is empty when Num is zero or less.
    ''' </summary>
    Public Shared Function GetDataFromGridView(ByVal DataGridViewA As DataGridView) As Shape.Curve
        On Error Resume Next
        Dim Data As New Shape.Curve
        Dim i As Integer
        Dim CornerA As Shape.CornerPt
        Data.Corner = New List(Of Shape.CornerPt)
        ' On Error Resume Next means a cell value that cannot be converted skips its
        ' assignment, so that field keeps its default of 0 instead of stopping the read.
        Dim Num As Integer = SystemData.EditDataGridView.GetDataRowCount(DataGridViewA, 0)
        If Num > 0 Then
            For i = 0 To Num - 1
                CornerA = New Shape.CornerPt
                ' ReDim Pt(2) gives a three-element array; only indices 0 and 1 are filled, so
                ' every corner read here has Pt(2) = 0 and lies in the Z = 0 plane.
                ReDim CornerA.Pt(2)
                CornerA.Pt(0) = DataGridViewA.Rows(i).Cells(1).Value
                CornerA.Pt(1) = DataGridViewA.Rows(i).Cells(2).Value
                CornerA.Radius = DataGridViewA.Rows(i).Cells(3).Value
                Data.Corner.Add(CornerA)
            Next
        End If
        Return Data
    End Function
End Class

''' <summary>
''' Points the base directory tree at pier data: both paths are resolved by DataIO.PierMain
''' using the UserID and RailWay values held by the base class.
''' </summary>
Public Class SetDirTree
    Inherits FormSet.SetDirTree

    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal PanelA As Panel, ByVal ItemComboBox As ComboBox, ByVal RouteComboBox As ComboBox)
        MyBase.New(UserID, RailWay, PanelA, ItemComboBox, RouteComboBox)
    End Sub
    Public Overrides ReadOnly Property DirPath() As String
        Get
            Dim DirA As String = DataIO.PierMain.GetDirPath(UserID, RailWay)
            Return DirA
        End Get
    End Property
    Public Overrides ReadOnly Property FilePath(ByVal BeamDir As String) As String
        Get
            Dim FileA As String = DataIO.PierMain.GetFilePath(UserID, BeamDir, RailWay)
            Return FileA
        End Get
    End Property
    ''' <summary>
    ''' The directory text uses a full-width closing parenthesis, while FileTreeText uses an
    ''' ASCII one; Tree3's node match compares against the ASCII spelling.
    ''' </summary>
    Public Overrides ReadOnly Property DirTreeText() As String
        Get
            Dim Text As String = "桥墩(台）信息"
            Return Text
        End Get
    End Property
    Public Overrides ReadOnly Property FileTreeText() As String
        Get
            Dim Text As String = "桥墩(台)信息"
            Return Text
        End Get
    End Property

End Class

''' <summary>
''' Hosts a tree whose node clicks clear RightPanel and open an input form bound to DataMain.
''' DataMain must be assigned after construction; until then, every click only shows the
''' folder-missing message.
''' </summary>
Public Class Tree1
    Friend TreeView1 As TreeView
    Friend MessagePanel As Panel
    Friend ButtonPanel As FormSet.SetButtonPanel
    Friend RightPanel As Panel
    Private _DataMain As DataIO.PierMain
    ''' <summary>
    ''' RightPanel is passed ByRef, but only the panel reference is stored, so later changes to
    ''' the caller's variable do not reach this object.
    ''' </summary>
    Public Sub New(ByVal MyTree As TreeView, ByVal BtnPanel As FormSet.SetButtonPanel, ByVal MsgPanel As Panel, ByRef RightPanel As Panel)
        TreeView1 = MyTree
        Me.RightPanel = RightPanel
        MessagePanel = MsgPanel
        ButtonPanel = BtnPanel

        ' The handler is attached once, here in the base constructor. Because OnNodeMouseClick
        ' is Overridable, the delegate dispatches to the override in Tree3, Tree4 or Tree5
        ' rather than to this version.
        AddHandler MyTree.NodeMouseClick, AddressOf OnNodeMouseClick
    End Sub
    Public Property DataMain() As DataIO.PierMain
        Get
            Return _DataMain
        End Get
        Set(ByVal value As DataIO.PierMain)
            _DataMain = value
        End Set
    End Property
    ''' <summary>
    ''' Before doing anything, checks that both a folder and a file are chosen, folder first, so
    ''' at most one error box appears per click.
    ''' </summary>
    Friend Overridable Sub OnNodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Dim DirS As String = ""
        Dim FileID As String = ""
        If Not DataMain Is Nothing Then
            DirS = DataMain.FileDir
            FileID = DataMain.FileID
        End If
        If DirS = "" Then
            MsgBox("请选择要操作的文件夹！", , "错误")
            Exit Sub
        End If
        If FileID = "" Then
            MsgBox("请选择要操作的文件！", , "错误")
            Exit Sub
        End If

        ' GetNodeAt returns Nothing when the click point is not on a node, which stops the
        ' handler before it reads e.Node.Text.
        Dim node As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)
        If node Is Nothing Then Exit Sub

        Dim NodeText As String = e.Node.Text
        Dim BeamForm As 盖梁结构
        Select Case NodeText
            Case "墩顶挡块"
                ' The panel is cleared before each new form is created, so only one input form
                ' occupies RightPanel at a time. The form object is created with the panel and
                ' nothing else is done with it here.
                Call ClearRightPanel()
                Call ShowPierTopBlock()
            Case "盖梁结构"
                Call ClearRightPanel()
                BeamForm = New 盖梁结构(DataMain, RightPanel)
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Turns the top-beam units from DataIO.TopBeamSolid into one AutoCAD solid through
    ''' Shape.Solid.GetSolid. On Error Resume Next only takes effect after the Drawing object is
    ''' created, so errors in those first steps still propagate, while errors during solid
    ''' creation are skipped and the success message still appears.
    ''' </summary>
    Friend Sub DrawSolidModel()
        Dim cwsolid As New DataIO.TopBeamSolid(DataMain)
        Dim solidlist As List(Of Shape.SolidUnit) = cwsolid.Solids
        Dim dwg3d As New Entity.Drawing(DataMain.UserID, RightPanel, True, True)

        On Error Resume Next
        Dim acadsolid As Acad3DSolid
        Dim vertex As Shape.Solid
        acadsolid = Nothing
        Dim topsolid As Acad3DSolid = Nothing
        vertex = New Shape.Solid(solidlist)
        acadsolid = vertex.GetSolid
        MsgBox("三维立体模型已生成！", , )
    End Sub
    Friend Sub ClearRightPanel()
        Call FormMethod.Clear(RightPanel)
    End Sub
    Friend Sub ShowPierTopBlock()
        Dim form As New 墩顶挡块(DataMain, RightPanel)
    End Sub
    Friend Sub ShowBearingPad()
        Dim form As New 支座垫石(DataMain, RightPanel)
    End Sub
End Class 
''' <summary>
''' Handles the pier/abutment information node and draws either outlines or solids, choosing
''' abutment or pier routines by DataMain.PierSupportType.
''' </summary>
Public Class Tree3
    Inherits Tree1
    Public Sub New(ByVal MyTree As TreeView, ByVal BtnPanel As FormSet.SetButtonPanel, ByVal MsgPanel As Panel, ByRef RightPanel As Panel)
        MyBase.New(MyTree, BtnPanel, MsgPanel, RightPanel)
    End Sub
    Friend Overrides Sub OnNodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Dim DirS As String = ""
        Dim FileID As String = ""
        If Not DataMain Is Nothing Then
            DirS = DataMain.FileDir
            FileID = DataMain.FileID
        End If
        If DirS = "" Then
            MsgBox("请选择要操作的文件夹！", , "错误")
            Exit Sub
        End If
        If FileID = "" Then
            MsgBox("请选择要操作的文件！", , "错误")
            Exit Sub
        End If

        Dim node As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)
        If node Is Nothing Then Exit Sub

        Dim NodeText As String = e.Node.Text

        Select Case NodeText
            Case "桥墩(台)信息"
                Call ClearRightPanel()
                Call ShowSupportStructure()
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' Only the abutment type opens the abutment form; every other support type value falls
    ''' through to the pier form.
    ''' </summary>
    Friend Sub ShowSupportStructure()
        If DataMain.PierSupportType = DataIO.PierSupportIndex.桥台 Then
            Dim form As New 桥台结构(DataMain, RightPanel)
        Else
            Dim form As New 桥墩结构(DataMain, RightPanel)
        End If
    End Sub
    Public Sub Dwg3dOutline()
        If DataMain.PierSupportType = DataIO.PierSupportIndex.桥台 Then
            Call Dwg3DABoitment()
        Else
            Call Dwg3DPier()
        End If
    End Sub
    Public Sub Dwg3dSolid()
        If DataMain.PierSupportType = DataIO.PierSupportIndex.桥台 Then
            Call Dwg3dSolidAbutment()
        Else
            Call Dwg3dSolidPier()
        End If
    End Sub
    Private Sub Dwg3DABoitment()
        Dim solid As New DataIO.AbutmentSolid(DataMain)
        Dim i, j, mk As Double
        Dim pline1, pline2 As Entity.Pline
        Dim line1 As Entity.Line

        Dim wall As List(Of Shape.SolidUnit)()
        Dim colm As List(Of Shape.SolidUnit)
        wall = solid.SecData.GetWallSolid()
        colm = solid.SecData.GetColumnSolid()

        Dim dwg3d As New Entity.Drawing(DataMain.UserID, Nothing, True, True)

        For i = 0 To UBound(wall)
            For j = 0 To wall(i).Count - 1
                pline1 = wall(i)(j).PLineI
                pline2 = wall(i)(j).PLineJ
                If j = 0 Then
                    dwg3d.Drawing3DPline(pline1, False, False, False)
                End If
                dwg3d.Drawing3DPline(pline2, False, False, False)
                For mk = 0 To pline1.Pts.Count - 1
                    line1 = New Entity.Line
                    line1.Pt1 = pline1.Pts(mk).Pt.Clone
                    line1.Pt2 = pline2.Pts(mk).Pt.Clone
                    dwg3d.DrawingLine(line1)
                Next
            Next
        Next

        For j = 0 To colm.Count - 1

            pline1 = colm(j).PLineI
            pline2 = colm(j).PLineJ
            If j = 0 Then
                dwg3d.Drawing3DPline(pline1, False, False, False)
            End If
            dwg3d.Drawing3DPline(pline2, False, False, False)
            For mk = 0 To pline1.Pts.Count - 1
                line1 = New Entity.Line
                line1.Pt1 = pline1.Pts(mk).Pt.Clone
                line1.Pt2 = pline2.Pts(mk).Pt.Clone
                dwg3d.DrawingLine(line1)
            Next

        Next

    End Sub
    ''' <summary>
    ''' Builds one solid per wall chain plus one for the columns. All of them are then merged by
    ''' union into the first solid in the list. With two wall chains, for example, the list
    ''' holds 3 solids, and indices 1 and 2 are unioned into index 0.
    ''' </summary>
    Private Sub Dwg3dSolidAbutment()
        On Error Resume Next

        Dim dwg3d As New Entity.Drawing(DataMain.UserID, Nothing, True, True)
        Dim i As Integer
        Dim solid As New DataIO.AbutmentSolid(DataMain)
        Dim wall As List(Of Shape.SolidUnit)()
        Dim colm As List(Of Shape.SolidUnit)

        Dim vsolid As Acad3DSolid
        Dim solidlist As New List(Of Acad3DSolid)
        Dim vertex As Shape.Solid

        wall = solid.SecData.GetWallSolid()
        colm = solid.SecData.GetColumnSolid()
        For i = 0 To UBound(wall)
            vertex = New Shape.Solid(wall(i))
            vsolid = vertex.GetSolid
            solidlist.Add(vsolid)
        Next
  
        vertex = New Shape.Solid(colm)
        vsolid = vertex.GetSolid
        solidlist.Add(vsolid)

        If Not solidlist Is Nothing AndAlso solidlist.Count > 0 Then

            Dim topsolid As Acad3DSolid
            topsolid = solidlist(0)
            For i = 1 To solidlist.Count - 1
                topsolid.Boolean(AcBooleanType.acUnion, solidlist(i))
            Next
        End If
        MsgBox("三维立体模型已生成！", , )
    End Sub
    ''' <summary>
    ''' Draws the pier wireframe once for each position in SecData.Zi. For every unit, the
    ''' outlines are moved from the zero point ls to (0, Zi, 0), which offsets copies along Y
    ''' only. With Zi = {0, 5}, for example, two identical wireframes are drawn 5 units apart.
    ''' </summary>
    Private Sub Dwg3DPier()
        Dim ls() As Double
        Dim i, j, N As Double


        Dim Pier As New DataIO.PierSolid(DataMain)
       
        Dim solidlist As List(Of Shape.SolidUnit) = Pier.Solids
        Dim dwg3d As New Entity.Drawing(DataMain.UserID, Nothing, True, True)
        Dim basept() As Double
        ' ReDim leaves all three elements at 0; only basept(1) is set in the loop, so X and Z
        ' offsets stay 0.
        ReDim ls(2), basept(2)
        For i = 0 To Pier.SecData.CountZ - 1
            basept(0) = 0
            basept(1) = Pier.SecData.Zi(i)
            For j = 0 To solidlist.Count - 1
                Dim pline1 As Entity.Pline = solidlist(j).PLineI
                Dim pline2 As Entity.Pline = solidlist(j).PLineJ
                ' Move returns a new polyline, which is assigned back; the SolidUnit's own
                ' PLineI and PLineJ stay as they were for the next Zi.
                pline1 = pline1.Move(ls, basept)
                pline2 = pline2.Move(ls, basept)
                If j = 0 Then dwg3d.Drawing3DPline(pline1, False, False, False)
                dwg3d.Drawing3DPline(pline2, False, False, False)
                For N = 0 To pline1.Pts.Count - 1
                    Dim line1 As New Entity.Line
                    line1.Pt1 = pline1.Pts(N).Pt.Clone
                    line1.Pt2 = pline2.Pts(N).Pt.Clone
                    dwg3d.DrawingLine(line1)
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Builds a single pier solid from PierSolid.Solids.
    ''' </summary>
    Private Sub Dwg3dSolidPier()
        Dim vsolid As Acad3DSolid
        Dim vertex As Shape.Solid
        Dim i As Integer
        Dim PierA As New DataIO.PierSolid(DataMain)
        Dim solidlist As List(Of Shape.SolidUnit) = PierA.Solids
        Dim dwg3d As New Entity.Drawing(DataMain.UserID, Nothing, True, True)

        On Error Resume Next
        vsolid = Nothing
        Dim topsolid As Acad3DSolid = Nothing

        vertex = New Shape.Solid(solidlist)
        vsolid = vertex.GetSolid
        If topsolid Is Nothing And Not vsolid Is Nothing Then
            topsolid = vsolid
        Else
            topsolid.Boolean(AcBooleanType.acUnion, vsolid)
        End If
       
        
        ' When there is more than one Zi position, the solid is copied and moved from the zero
        ' point to (0, Zi, 0) for each position, and the original is then deleted. For Zi =
        ' {0, 4, 8}, three copies remain at Y offsets 0, 4 and 8. With a single position, the
        ' solid stays where it was built and no offset is applied.
        If PierA.SecData.CountZ > 1 Then
            Dim base(2) As Double
            Dim basept(2) As Double
            For i = 0 To PierA.SecData.CountZ - 1
                basept(0) = 0
                basept(1) = PierA.SecData.Zi(i)
                vsolid = topsolid.Copy()
                vsolid.Move(base, basept)
            Next
            topsolid.Delete()
        End If

        MsgBox("三维立体模型已生成！", , )
    End Sub
End Class

''' <summary>
''' Handles the footing size and footing reinforcement nodes and builds the footing solid.
''' </summary>
Public Class Tree4
    Inherits Tree1
    Public Sub New(ByVal MyTree As TreeView, ByVal BtnPanel As FormSet.SetButtonPanel, ByVal MsgPanel As Panel, ByRef RightPanel As Panel)
        MyBase.New(MyTree, BtnPanel, MsgPanel, RightPanel)
    End Sub
    Friend Overrides Sub OnNodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Dim DirS As String = ""
        Dim FileID As String = ""
        If Not DataMain Is Nothing Then
            DirS = DataMain.FileDir
            FileID = DataMain.FileID
        End If
        If DirS = "" Then
            MsgBox("请选择要操作的文件夹！", , "错误")
            Exit Sub
        End If
        If FileID = "" Then
            MsgBox("请选择要操作的文件！", , "错误")
            Exit Sub
        End If

        Dim node As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)
        If node Is Nothing Then Exit Sub

        Dim cflx As 承台尺寸
        Dim cfgj As 承台钢筋
        Dim NodeText As String = e.Node.Text
        Select Case NodeText
            Case "承台尺寸"
                Call ClearRightPanel()
                cflx = New 承台尺寸(DataMain, RightPanel)
            Case "承台钢筋"
                Call ClearRightPanel()
                cfgj = New 承台钢筋(DataMain, RightPanel)
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' InputSize runs on dbase before dbase is passed to DataIO.BaseSolid, whose GetSolids
    ''' units are then turned into one AutoCAD solid. As in DrawSolidModel, only the steps after
    ''' On Error Resume Next have their errors skipped.
    ''' </summary>
    Friend Sub DrawFootingSolid()
        Dim dbase As New DataIO.DataBase(DataMain)
        dbase.InputSize()
        Dim basesolid As New DataIO.BaseSolid(dbase)
        Dim solidlist As List(Of Shape.SolidUnit) = basesolid.GetSolids
        Dim dwg3d As New Entity.Drawing(DataMain.UserID, Nothing, True, True)

        On Error Resume Next
        Dim acadsolid As Acad3DSolid
        Dim vertex As Shape.Solid
        acadsolid = Nothing
        Dim topsolid As Acad3DSolid = Nothing
        vertex = New Shape.Solid(solidlist)
        acadsolid = vertex.GetSolid
    
        MsgBox("三维立体模型已创建！", , )
    End Sub
End Class

''' <summary>
''' Handles the pile input node only; it clears RightPanel and opens the pile form on DataMain,
''' and any other node is ignored.
''' </summary>
Public Class Tree5
    Inherits Tree1
    Public Sub New(ByVal MyTree As TreeView, ByVal BtnPanel As FormSet.SetButtonPanel, ByVal MsgPanel As Panel, ByRef RightPanel As Panel)
        MyBase.New(MyTree, BtnPanel, MsgPanel, RightPanel)
    End Sub
    Friend Overrides Sub OnNodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Dim DirS As String = ""
        Dim FileID As String = ""
        If Not DataMain Is Nothing Then
            DirS = DataMain.FileDir
            FileID = DataMain.FileID
        End If
        If DirS = "" Then
            MsgBox("请选择要操作的文件夹！", , "错误")
            Exit Sub
        End If
        If FileID = "" Then
            MsgBox("请选择要操作的文件！", , "错误")
            Exit Sub
        End If

        Dim node As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)
        If node Is Nothing Then Exit Sub

        Dim NodeText As String = e.Node.Text
        Dim PileForm As 桩基输入
        Select Case NodeText
            Case "桩基输入"
                Call ClearRightPanel()
                PileForm = New 桩基输入(DataMain, RightPanel)
            Case Else
        End Select

    End Sub
End Class
