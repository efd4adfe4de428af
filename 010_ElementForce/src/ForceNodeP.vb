''' <summary>
''' 结点外荷载数据
''' </summary>
Public Class ForceNodeP
    ''' <summary>
    ''' One load row as edited and stored. NodeSTR may name several nodes, while NodeID is filled
    ''' only by GetForce when that text is split into single nodes.
    ''' </summary>
    Public Structure DataF
        Public NodeSTR As String
        Public NodeID As Integer
        Public F As Double
        Public Dir As Integer
        Public ForceID As String                '作用(地震\风\恒载\活载)
        Public GroupID As Integer
    End Structure
    Public GroupSTR As String                   '单元Strign
    Public GroupID() As Integer                 '单元组集
    Public ForceI() As DataF
    Public StageID As Integer
    Public Size As DataIO.BeamSize
    Public Sub New(ByVal Size As DataIO.BeamSize, ByVal StageID As Integer)
        Me.Size = Size
        Me.StageID = StageID
    End Sub

    Public ReadOnly Property LoadType As String
        Get
            Return "嵌入轨结点荷载"
        End Get
    End Property
    Public ReadOnly Property DataIndex() As String
        Get
            ' The path joins the beam's input folder with the load kind and the stage number, so
            ' each stage keeps its own node load file, which Input reads and Write overwrites.
            Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & LoadType & CStr(StageID) & ".dat"
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 unless StageID is 999 and at least one row exists. In that case the first row's
    ''' ForceID text is turned into a number and reduced by one, so "3" gives 2.
    ''' </summary>
    Public Function GetForceTypeID() As Integer
        Dim I As Integer
        I = 0
        If Me.StageID = 999 Then        '一期或检算无
            If Not Me.ForceI Is Nothing Then
                If Me.ForceI.Length > 0 Then
                    I = CStr(Me.ForceI(0).ForceID) - 1
                End If
            End If
        End If
        Return I
    End Function
    ''' <summary>
    ''' Builds one four-column text row per load, in the order node text, force, direction, action.
    ''' GetData reads the rows back by the same positions. Returns Nothing when there are no loads.
    ''' </summary>
    Public Function GetArray() As List(Of String)()
        Dim Arr() As List(Of String)
        Dim I As Integer
        Arr = Nothing
        If Not Me.ForceI Is Nothing Then
            If Me.ForceI.Length > 0 Then
                ReDim Arr(UBound(Me.ForceI))
                For I = 0 To UBound(Me.ForceI)
                    Arr(I) = New List(Of String)
                    With Me.ForceI(I)
                        Arr(I).Add(.NodeSTR)
                        Arr(I).Add(CStr(.F))
                        Arr(I).Add(CStr(.Dir))
                        Arr(I).Add(.ForceID)
                    End With
                Next
            End If
        End If
        Return Arr
    End Function
    ''' <summary>
    ''' Each row must hold at least four entries. Force and direction text are converted implicitly,
    ''' so non-numeric text raises an error. A missing or empty array leaves the current loads
    ''' unchanged, and GroupID is not touched.
    ''' </summary>
    Public Sub GetData(ByVal Arr() As List(Of String))
        Dim I As Integer
        If Arr Is Nothing OrElse Arr.Length <= 0 Then Return
        ReDim Me.ForceI(UBound(Arr))
        For I = 0 To UBound(Arr)
            With Me.ForceI(I)
                .NodeSTR = Arr(I)(0)
                .F = Arr(I)(1)
                .Dir = Arr(I)(2)
                .ForceID = Arr(I)(3)
            End With
        Next
    End Sub
    Public Sub Input()
        Dim Num As Integer
        Dim I As Integer
        If Not IO.File.Exists(DataIndex) Then Return
        ' From here on, any read error is skipped and the next read still runs, so a short file
        ' leaves the later fields at their defaults.
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)
        ' The layout is a count, then four fields per row, then the group string. This order must
        ' match Write exactly.
        FileGetObject(2, Num)
        If Num > 0 Then
            ReDim Me.ForceI(Num - 1)
            With Me
                For I = 0 To Num - 1
                    FileGetObject(2, .ForceI(I).NodeSTR)
                    FileGetObject(2, .ForceI(I).F)
                    FileGetObject(2, .ForceI(I).Dir)
                    FileGetObject(2, .ForceI(I).ForceID)
                Next
            End With
        End If
        FileGetObject(2, GroupSTR)
        GroupID = Maths.Array.ApartInteger(GroupSTR, True)
        FileClose(2)
    End Sub
    Public Sub Write()
        Dim I As Integer
        Dim N As Integer
        N = 0
        If Not Me.ForceI Is Nothing Then
            If Me.ForceI.Length > 0 Then N = UBound(Me.ForceI) + 1
        End If
        ' Binary mode writes from the start of the existing file rather than appending.
        FileOpen(3, DataIndex, OpenMode.Binary)
        FilePutObject(3, N)
        If N > 0 Then
            With Me
                For I = 0 To N - 1
                    FilePutObject(3, .ForceI(I).NodeSTR)
                    FilePutObject(3, .ForceI(I).F)
                    FilePutObject(3, .ForceI(I).Dir)
                    FilePutObject(3, .ForceI(I).ForceID)
                Next
            End With
        End If
        FilePutObject(3, GroupSTR)
        FileClose(3)
    End Sub

    ''' <summary>
    ''' 获取结点方向上的荷载
    ''' </summary>
    Public Function GetNodeForce(ByVal MaxNodeNum As Integer) As Double()
        Dim JN() As Double
        Dim I, N As Integer
        Dim TJN As List(Of DataF)
        TJN = GetForce()
        If TJN Is Nothing Then Return Nothing
        ' Three slots per node: node k with direction d lands at 3*(k-1)+d, so node 4 with
        ' direction 1 goes to slot 10.
        ReDim JN(3 * MaxNodeNum - 1)
        For I = 0 To TJN.Count - 1
            N = 3 * (TJN(I).NodeID - 1) + TJN(I).Dir
            ' A node beyond MaxNodeNum grows the array instead of failing, and several loads on
            ' the same slot add up.
            If N > UBound(JN) Then ReDim Preserve JN(N)
            JN(N) += TJN(I).F
        Next
        Return JN
    End Function

    ''' <summary>
    ''' 获取结点力(去掉荷载组合数据,将组中的结点分拆)
    ''' </summary>
    Public Function GetForce() As List(Of DataF)
        Dim Idx() As Integer
        Dim Temp As DataF
        Dim I, J As Integer
        Dim Force As List(Of DataF)
        If Me.ForceI Is Nothing Then Return Nothing
        Force = New List(Of DataF)
        For I = 0 To UBound(Me.ForceI)
            ' A row whose node text yields no IDs contributes nothing. A row naming three nodes
            ' yields three entries, each carrying the full F rather than a share of it.
            Idx = Maths.Array.ApartInteger(Me.ForceI(I).NodeSTR, True)
            If Not Idx Is Nothing AndAlso Idx.Length > 0 Then
                For J = 0 To UBound(Idx)
                    Temp = New DataF
                    Temp.NodeID = Idx(J)
                    ' The integer ID is converted implicitly to text, so each expanded entry names
                    ' exactly one node.
                    Temp.NodeSTR = Temp.NodeID
                    With Me.ForceI(I)
                        Temp.F = .F
                        Temp.Dir = .Dir
                        Temp.ForceID = .ForceID
                    End With
                    Force.Add(Temp)
                Next
            End If
        Next
        Return Force
    End Function

End Class
