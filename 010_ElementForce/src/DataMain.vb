Imports BeamData
Imports DataIO
Imports Maths.Array
''' <summary>数据模块</summary>
Partial Public Class DataMain
    Implements IData
    ''' <summary>梁段数据与文件标识(用户、目录、梁号、铁路)</summary>
    Public Size As BeamSize
    Public UserID As String
    Public BeamDir As String
    Public BeamID As String
    Public RailWay As Boolean

    ''' <summary>Data-file read/write switches, at their shipped value: files are read and written.</summary>
    Protected Function NoSub() As Boolean
        Return False
    End Function
    Protected Function NoPut() As Boolean
        Return False
    End Function
    Protected Function NoEmpty() As Boolean
        Return True
    End Function
    Protected Const CanInput As Boolean = True
    Protected Const CanOutput As Boolean = True
    Protected Const CanPrint As Boolean = True
    Protected Const CanGetDATA As Boolean = True
    Protected Const CanCal As Boolean = True
    ''' <summary>加载强度值</summary>
    Public ForceValue As Double

    ''' <summary>加载范围</summary>
    Public ForceXi As Double

    ''' <summary>重要性系数</summary>
    Public WeightK As Double

    ''' <summary>预留两个0.2预应力</summary>
    Public AddPreStress2 As Boolean

    ''' <summary>安全等级</summary>
    Public SafeDegree As SafeGradeIndex

    ''' <summary>车道计算模式(0 普通车道, 1 中带); not stored in the data file</summary>
    Public CalModel As Integer

    ''' <summary>最大单元长度</summary>
    Public MaxElementLength As Double

    ''' <summary>最大影响范围</summary>
    Public MaxInfluenceLength As Double

    ''' <summary>配筋率</summary>
    Public RH As Integer

    ''' <summary>添加钢筋项</summary>
    Public AddBar As Boolean

    ''' <summary>荷载步</summary>
    Public StageCount As Integer

    ''' <summary>截面变化个数</summary>
    Public GroupCount As Integer

    ''' <summary>节点个数(用于桥跨)</summary>
    Public NodeCount As Integer

    ''' <summary>单元数目</summary>
    Public ElementCount As Integer

    ''' <summary>支点数目</summary>
    Public UsageSupportCount As Integer

    ''' <summary>支点索引  [0 To UsageSupportCount - 1],支撑点在单元中的索引号</summary>
    Public UsageSupportNodeID As Integer()

    ''' <summary>安全度系数</summary>
    Public ReadOnly Property HeigthWayY0 As Double
        Get
            If SafeDegree = SafeGradeIndex.一级 Then
                Return 1.1
            ElseIf SafeDegree = SafeGradeIndex.二级 Then
                Return 1.0#
            Else
                Return 0.9
            End If
        End Get
    End Property
    Friend Overridable ReadOnly Property FileName As String Implements IData.FileName
        Get
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "Force.dat"
        End Get
    End Property
    ''' <summary>
    ''' Copies the identity of the beam out of Size so that FileName, and the node file path in
    ''' DataNodes, point to this beam's own files.
    ''' </summary>
    Public Sub New(ByVal Size As BeamSize)
        MyBase.New()
        Me.Size = Size
        Me.UserID = Size.UserID
        Me.BeamDir = Size.BeamDir
        Me.BeamID = Size.BeamID
        Me.RailWay = Size.RailWay

    End Sub
    Public Overridable Sub Input() Implements IData.Input
        If NoSub() Then Exit Sub
        ' Any failing read skips only that statement. Fields read before a failure keep their new
        ' values, the rest keep their old ones, and RHnoSet still runs at the end.
        On Error Resume Next
        ' When the file does not exist, every field keeps its current value and only the defaults
        ' from RHnoSet are applied.
        If IO.File.Exists(FileName) Then
            FileOpen(2, FileName, OpenMode.Binary)
            ' File positions are 1-based, so this goes back to the first byte before reading.
            Seek(2, 1)
            Dim i As Integer
            ' The read order must match Write field for field, because the binary file has no
            ' names or tags. A new field has to go in at the same place in both methods.
            FileGetObject(2, ForceValue)
            FileGetObject(2, ForceXi)
            FileGetObject(2, WeightK)
            FileGetObject(2, AddPreStress2)
            FileGetObject(2, SafeDegree)
            FileGetObject(2, MaxElementLength)
            FileGetObject(2, MaxInfluenceLength)
            FileGetObject(2, RH)
            FileGetObject(2, AddBar)
            FileGetObject(2, StageCount)
            FileGetObject(2, GroupCount)
            FileGetObject(2, NodeCount)
            FileGetObject(2, ElementCount)
            FileGetObject(2, UsageSupportCount)
            ' Support indices are stored only after a positive count. With a count of zero the
            ' existing UsageSupportNodeID array is left untouched.
            If UsageSupportCount > 0 Then
                ReDim UsageSupportNodeID(UsageSupportCount - 1)
                For i = 0 To UBound(UsageSupportNodeID)
                    FileGetObject(2, UsageSupportNodeID(i))
                Next
            End If
            FileClose(2)
        End If


        ' Defaults are applied after loading, so they also cover a missing file or values that
        ' were never set.
        RHnoSet()
    End Sub
    Private Sub RHnoSet()
        ' Any value below 1 counts as unset. For example, RH 0 becomes 80, and WeightK 0.95 is
        ' raised to 1.04 even though it was set.
        If RH < 1 Then RH = 80
        If MaxElementLength < 1 Then MaxElementLength = 3#
        If MaxInfluenceLength < 1 Then MaxInfluenceLength = 2#
        If WeightK < 1 Then WeightK = 1.04
    End Sub
    Public Overridable Sub Write() Implements IData.Write
        If NoPut() Then Exit Sub
        On Error Resume Next
        ' The count is always written, but the indices that follow are bounded by the array's own
        ' length, not by UsageSupportCount.
        FileOpen(3, FileName, OpenMode.Binary)
        FilePutObject(3, ForceValue)
        FilePutObject(3, ForceXi)
        FilePutObject(3, WeightK)
        FilePutObject(3, AddPreStress2)
        FilePutObject(3, SafeDegree)
        FilePutObject(3, MaxElementLength)
        FilePutObject(3, MaxInfluenceLength)
        FilePutObject(3, RH)
        FilePutObject(3, AddBar)
        FilePutObject(3, StageCount)
        FilePutObject(3, GroupCount)
        FilePutObject(3, NodeCount)
        FilePutObject(3, ElementCount)
        FilePutObject(3, UsageSupportCount)
        Dim i As Integer
        ' Indices are written only when the count is positive and the array exists.
        If UsageSupportCount > 0 And Not UsageSupportNodeID Is Nothing Then
            For i = 0 To UBound(UsageSupportNodeID)
                FilePutObject(3, UsageSupportNodeID(i))
            Next
        End If
        FileClose(3)
    End Sub
    Public Property DataID As String Implements IData.DataID
    ''' <summary>
    ''' The base GetArray and GetData do nothing. Derived classes such as DataNodes override them to
    ''' turn their data into string tables and back.
    ''' </summary>
    Public Overridable Sub GetArray(ByRef Array As List(Of String), ByRef Arrays() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing) Implements IData.GetArray
    End Sub
    Public Overridable Sub GetData(ByVal Array As List(Of String), ByVal Arrays() As List(Of String), Optional ByVal ByvalArrayB() As List(Of String) = Nothing) Implements IData.GetData
    End Sub
    Public Overridable Sub Input(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing) Implements IData.Input
        ' Loading must come before GetArray, so that the tables are built from the values just
        ' read from disk.
        Call Input()
        Call GetArray(Array, ArrayA, ArrayB)
    End Sub
    Public Overridable Sub Write(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing) Implements IData.Write
        ' The tables are parsed into fields first and only then saved, so Write stores what was
        ' edited.
        Call GetData(Array, ArrayA, ArrayB)
        Call Write()
    End Sub
End Class
