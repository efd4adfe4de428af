Imports DataIO
Imports Maths.Array
''' <summary>节点数据</summary>
Public Class DataNodes
    Inherits DataMain
    ''' <summary>节点数</summary>
    Public ReadOnly Property NodeNum As Integer
        Get
            ' Returns 0 while the node list has not been created yet.
            If NodePt IsNot Nothing Then Return NodePt.Count
            Return 0
        End Get
    End Property
    ''' <summary>节点坐标(用于桥跨)</summary>
    Public NodePt As List(Of Entity.Point)
    Public ReadOnly Property DataIndex As String
        Get
            ' Nodes are kept in a separate index.dat under the force-input path, not in Force.dat.
            Return BeamMain.GetForceInputPath(UserID, BeamDir, BeamID, RailWay) & "index.dat"
        End Get
    End Property
    Public Sub New(ByVal Size As BeamSize)
        MyBase.New(Size)
    End Sub
    Public Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        If NoSub() Then Exit Sub
        Dim num As Integer

        ' The Try covers a NodePt that is Nothing, which is treated as zero nodes.
        Try
            num = NodePt.Count
        Catch ex As Exception
            num = 0
        End Try

        ' Nodes have no scalar settings, so the single-row table is cleared. When there are no
        ' nodes, ArrayA is left as passed in.
        Array = Nothing
        If num > 0 Then
            ReDim ArrayA(num - 1)
            Dim i As Integer
            For i = 0 To num - 1
                ArrayA(i) = New List(Of String)
                With NodePt(i)
                    ' Each node becomes one row of four entries: ID, then x, y, z.
                    ArrayA(i).Add(.ID)
                    ArrayA(i).Add(.Pt(0))
                    ArrayA(i).Add(.Pt(1))
                    ArrayA(i).Add(.Pt(2))
                End With
            Next
        End If
    End Sub
    Public Overrides Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ByvalArrayB() As List(Of String) = Nothing)
        ' The whole list is replaced, never merged. Each row must have at least four entries in
        ' the order GetArray writes them.
        If NoEmpty() AndAlso ArrayA IsNot Nothing Then
            NodePt = New List(Of Entity.Point)
            Dim i As Integer, p As Entity.Point
            For i = 0 To UBound(ArrayA)
                p = New Entity.Point
                p.ID = ArrayA(i)(0)
                p.Pt(0) = ArrayA(i)(1)
                p.Pt(1) = ArrayA(i)(2)
                p.Pt(2) = ArrayA(i)(3)
                NodePt.Add(p)
            Next
        End If

    End Sub
    ''' <summary>控制轴线方向上的节点值</summary>
    Public Function GetDodeXi() As Double()
        Dim Length As Integer
        Try
            Length = NodePt.Count
        Catch ex As Exception
            Length = 0
        End Try
        ' With no nodes, callers get Nothing rather than an empty array.
        If Length = 0 Then Return Nothing

        Dim Xi(NodePt.Count - 1) As Double
        Dim i As Integer
        For i = 0 To NodePt.Count - 1
            ' Only the first coordinate of each node is used. The result goes through RejectSame
            ' with tolerance 0.001 and then through MintoMax.
            Xi(i) = NodePt(i).Pt(0)
        Next
        Xi = RejectSame(Xi, 0.001)
        MintoMax(Xi)
        Return Xi
    End Function
    Public Function GetNodePt(ByVal NodeIndex As Integer) As Double()
        ' NodeIndex is 1-based: index 1 returns the coordinates of NodePt(0).
        Dim dea() As Double = NodePt(NodeIndex - 1).Pt
        Return dea
    End Function
    Public Overrides Sub Input()
        If NoSub() Then Exit Sub
        ' Errors are skipped, so if index.dat cannot be opened or read, Num stays -1 and NodePt
        ' keeps its previous list.
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)
        Dim Num As Integer = -1
        Dim i As Integer
        ' The layout is the node count, then ID, x, y, z for each node, matching Write.
        FileGetObject(2, Num)
        If Num >= 0 Then
            NodePt = New List(Of Entity.Point)
            For i = 0 To Num - 1
                ' Declared with New inside the loop, so each node gets its own Point object.
                Dim p As New Entity.Point
                FileGetObject(2, p.ID)
                FileGetObject(2, p.Pt(0))
                FileGetObject(2, p.Pt(1))
                FileGetObject(2, p.Pt(2))
                NodePt.Add(p)
            Next
        End If
        FileClose(2)
    End Sub
    Public Overrides Sub Write()
        If NoPut() Then Exit Sub
        Dim Num As Integer
        Try
            Num = NodePt.Count
        Catch ex As Exception
            Num = 0
        End Try

        ' Unlike Input, this has no error trapping, so a failing open or write reaches the caller.
        FileOpen(3, DataIndex, OpenMode.Binary)
        ' The count is written even when it is 0, so a later Input reads back an empty set instead
        ' of stale data.
        FilePutObject(3, Num)
        If Num > 0 Then
            Dim i As Integer
            For i = 0 To Num - 1
                FilePutObject(3, NodePt(i).ID)
                FilePutObject(3, NodePt(i).Pt(0))
                FilePutObject(3, NodePt(i).Pt(1))
                FilePutObject(3, NodePt(i).Pt(2))
            Next
        End If
        FileClose(3)
    End Sub
End Class
