''' <summary>
''' 结点强制位移
''' </summary>
Public Class ForceSupportDis
    ''' <summary>
    ''' DataF is a class rather than a structure, so every array slot must be created with New
    ''' before its fields are set, as GetData and Input do.
    ''' </summary>
    Public Class DataF
        Public NodeSTR As String
        Public NodeID As Integer
        Public Dis As Double                    '大小
        Public Dir As Integer                   '方向
        ''' <summary>
        ''' Type is neither written by Write nor read by Input, so its value does not survive a save
        ''' and reload.
        ''' </summary>
        Public Type As Integer                  '0-强制位移,1-非线性弹簧支座
        Public ForceID As String                '作用(地震\风\恒载\活载)
        Public GroupSTR As String
        Public GroupID() As Integer
    End Class

    Public ForceI() As DataF
    Public StageID As Integer
    Public Size As DataIO.BeamSize
    '--------------------------------------------------------------------------------
    Public Sub New(ByVal Size As DataIO.BeamSize, ByVal StageID As Integer)
        Me.Size = Size
        Me.StageID = StageID
    End Sub
    '---------------------------------------------------------------------------------
    Public ReadOnly Property LoadType As String
        Get
            Return "强制位移"
        End Get
    End Property
    Public ReadOnly Property DataIndex() As String
        Get
            Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & LoadType & CStr(StageID) & ".dat"
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------------------
    Public Function GetArray() As List(Of String)()
        Dim Arr() As List(Of String)
        Dim I As Integer
        Dim Temp As ForceSupportDis.DataF
        Arr = Nothing
        If Not Me.ForceI Is Nothing Then
            If Me.ForceI.Length > 0 Then
                ReDim Arr(UBound(Me.ForceI))
                For I = 0 To UBound(Me.ForceI)
                    Arr(I) = New List(Of String)
                    Temp = Me.ForceI(I)
                    ' When StageID is 999, rows get three columns with the action first. Otherwise
                    ' rows get two columns: node text, then displacement. GetData must receive
                    ' rows in the same layout for the same stage.
                    If Me.StageID = 999 Then        '一期或检算
                        Arr(I).Add(Temp.ForceID)
                        Arr(I).Add((Temp.NodeSTR))
                        Arr(I).Add(CStr(Temp.Dis))
                    Else
                        Arr(I).Add((Temp.NodeSTR))
                        Arr(I).Add(CStr(Temp.Dis))
                    End If
                    Temp = Nothing
                Next
            End If
        End If
        Return Arr
    End Function
    Public Sub GetData(ByVal Arr() As List(Of String))
        Dim I As Integer
        If Arr Is Nothing OrElse Arr.Length <= 0 Then Return
        ReDim Me.ForceI(UBound(Arr))
        For I = 0 To UBound(Arr)
            ' A fresh object per row replaces whatever ForceI held before, so GroupSTR, GroupID
            ' and Dir start empty or zero here.
            Me.ForceI(I) = New ForceSupportDis.DataF
            With Me.ForceI(I)
                If Me.StageID = 999 Then        '一期或检算
                    .ForceID = Arr(I)(0)
                    .NodeSTR = Arr(I)(1)
                    .Dis = Arr(I)(2)
                Else
                    ' In the two-column layout ForceID stays Nothing.
                    .NodeSTR = Arr(I)(0)
                    .Dis = Arr(I)(1)
                End If
            End With
        Next
    End Sub
    Public Sub Input()
        Dim Num As Integer
        Dim I As Integer
        If Not IO.File.Exists(DataIndex) Then Return
        ' Read errors from here on are skipped, so a damaged file leaves the remaining fields at
        ' their defaults instead of stopping the load.
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)
        ' Each record holds node text, displacement, action and group string, mirroring Write.
        ' Unlike the node load file, there is no trailing group string after the records.
        FileGetObject(2, Num)
        If Num > 0 Then
            ReDim Me.ForceI(Num - 1)
            With Me
                For I = 0 To Num - 1
                    Me.ForceI(I) = New ForceSupportDis.DataF
                    With Me.ForceI(I)
                        FileGetObject(2, .NodeSTR)
                        FileGetObject(2, .Dis)
                        FileGetObject(2, .ForceID)
                        FileGetObject(2, .GroupSTR)
                        .GroupID = Maths.Array.ApartInteger(.GroupSTR, True)
                        ' Direction is not stored in the file, so every loaded record gets
                        ' direction 1.
                        .Dir = 1
                    End With
                Next
            End With
        End If
        FileClose(2)
    End Sub
    Public Sub Write()
        Dim I As Integer
        Dim N As Integer
        N = 0
        If Not Me.ForceI Is Nothing Then
            If Me.ForceI.Length > 0 Then N = UBound(Me.ForceI) + 1
        End If
        FileOpen(3, DataIndex, OpenMode.Binary)
        FilePutObject(3, N)
        If N > 0 Then
            With Me
                For I = 0 To N - 1
                    With .ForceI(I)
                        FilePutObject(3, .NodeSTR)
                        FilePutObject(3, .Dis)
                        FilePutObject(3, .ForceID)
                        FilePutObject(3, .GroupSTR)
                    End With
                Next
            End With
        End If
        FileClose(3)
    End Sub

    ''' <summary>
    ''' 将组集展开(超单元的结点分离)
    ''' 只适用于两个结点
    ''' </summary>
    Public Shared Function GetForce(ByVal ForceI As ForceSupportDis.DataF) As List(Of ForceSupportDis.DataF)
        Dim Temp As ForceSupportDis.DataF
        Dim Idx() As Integer
        Dim I As Integer
        Dim Force As List(Of ForceSupportDis.DataF)
        ' Returns Nothing whenever GroupSTR is Nothing, even if NodeSTR names nodes. Records built
        ' by GetData never set GroupSTR.
        If ForceI.GroupSTR Is Nothing Then Return Nothing
        Force = New List(Of ForceSupportDis.DataF)
        ' Each node ID found in NodeSTR yields a separate record carrying the full displacement,
        ' so text naming nodes 5 and 6 gives two records.
        Idx = Maths.Array.ApartInteger(ForceI.NodeSTR, True)
        If Not Idx Is Nothing AndAlso Idx.Length > 0 Then
            For I = 0 To UBound(Idx)
                Temp = New ForceSupportDis.DataF
                Temp.NodeID = Idx(I)
                Temp.NodeSTR = Temp.NodeID
                Temp.Dis = ForceI.Dis
                ' Arrays are assigned by reference, so the source and every expanded record share
                ' one GroupID array; changing it through one changes it for all.
                Temp.GroupID = ForceI.GroupID
                Temp.ForceID = ForceI.ForceID
                Temp.Dir = 1
                Force.Add(Temp)
            Next
        End If
        Return Force
    End Function


End Class
