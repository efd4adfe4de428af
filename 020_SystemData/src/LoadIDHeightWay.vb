Public Class LoadIDHeightWay
    ''' <summary>
    ''' After GetData runs, GroupType, LoadType, YQ and YQ_ are parallel arrays with indices 0 to
    ''' 21, and entry i of each describes the same load. Before the first call they are Nothing.
    ''' </summary>
    Public GroupType() As HeightWayGroupType
    Public LoadType() As HeightWayLoadIndex
    ''' <summary>
    ''' The two factor arrays differ only at indices 0 to 3, where YQ holds 1.2, 1.2, 1.2 and 1.4
    ''' and YQ_ holds 1 for all four; from index 4 on, both arrays hold the same value.
    ''' </summary>
    Public YQ_(), YQ() As Double
    ''' <summary>
    ''' These are zero until GetData sets them to 0.8, 0.7, 0.6 and 0.5.
    ''' </summary>
    Public Y1, Y2, Y3, Y4 As Double
    Dim StringFromat_Renamed As String
    Dim SafeClass_Renamed As Integer
    Dim Steel_Renamed As Boolean

    Public Property SafeClass() As Integer
        Get
            Return SafeClass_Renamed
        End Get
        Set(ByVal Value As Integer)
            SafeClass_Renamed = Value
        End Set
    End Property

    ''' <summary>
    ''' Y0 is derived from SafeClass on every read: 1 gives 1.1, 2 gives 1, and any other value,
    ''' including the default 0, gives 0.9.
    ''' </summary>
    ReadOnly Property Y0() As Double
        Get
            If SafeClass = 1 Then
                Return 1.1
            ElseIf SafeClass = 2 Then
                Return 1
            Else
                Return 0.9
            End If
        End Get
    End Property

    ''' <summary>
    ''' Steel is read only inside GetData, so it must be set before that call. Changing it
    ''' afterwards leaves YQ(6) and YQ_(6) unchanged until GetData runs again.
    ''' </summary>
    Public Property Steel() As Boolean
        Get
            Return Steel_Renamed
        End Get
        Set(ByVal Value As Boolean)
            Steel_Renamed = Value
        End Set
    End Property

    ''' <summary>
    ''' Each call rebuilds all four arrays from scratch, so any factor a caller edited earlier is
    ''' lost.
    ''' </summary>
    Public Sub GetData()
        Y1 = 0.8
        Y2 = 0.7
        Y3 = 0.6
        Y4 = 0.5

        ' An upper bound of 21 gives 22 elements, matching the entries from 0 through 21 filled
        ' below.
        ReDim GroupType(21)
        ReDim LoadType(21)
        ReDim YQ_(21)
        ReDim YQ(21)

        ' Indices 0 to 6 all belong to the first group type.
        GroupType(0) = HeightWayGroupType.永久荷载
        LoadType(0) = HeightWayLoadIndex.结构自重
        YQ(0) = 1.2
        YQ_(0) = 1
        GroupType(1) = HeightWayGroupType.永久荷载
        LoadType(1) = HeightWayLoadIndex.预应力
        YQ(1) = 1.2
        YQ_(1) = 1
        GroupType(2) = HeightWayGroupType.永久荷载
        LoadType(2) = HeightWayLoadIndex.土的重力
        YQ(2) = 1.2
        YQ_(2) = 1
        GroupType(3) = HeightWayGroupType.永久荷载
        LoadType(3) = HeightWayLoadIndex.土侧压力
        YQ(3) = 1.4
        YQ_(3) = 1
        GroupType(4) = HeightWayGroupType.永久荷载
        LoadType(4) = HeightWayLoadIndex.混凝土收缩徐变
        YQ(4) = 1
        YQ_(4) = 1
        GroupType(5) = HeightWayGroupType.永久荷载
        LoadType(5) = HeightWayLoadIndex.水的浮力
        YQ(5) = 1
        YQ_(5) = 1
        GroupType(6) = HeightWayGroupType.永久荷载
        LoadType(6) = HeightWayLoadIndex.基础变位
        ' For example, Steel = True gives 1.0 for both factors at index 6, and Steel = False gives
        ' 0.5 for both.
        If Steel = True Then
            YQ(6) = 1.0#
            YQ_(6) = 1.0#
        Else
            YQ(6) = 0.5
            YQ_(6) = 0.5
        End If

        ' Indices 7 to 17 form the second group. Both arrays hold 1.4 there, except index 13,
        ' which holds 1.1.
        GroupType(7) = HeightWayGroupType.可变荷载
        LoadType(7) = HeightWayLoadIndex.车辆荷载
        YQ(7) = 1.4
        YQ_(7) = 1.4
        GroupType(8) = HeightWayGroupType.可变荷载
        LoadType(8) = HeightWayLoadIndex.车辆冲击力
        YQ(8) = 1.4
        YQ_(8) = 1.4
        GroupType(9) = HeightWayGroupType.可变荷载
        LoadType(9) = HeightWayLoadIndex.车辆离心力
        YQ(9) = 1.4
        YQ_(9) = 1.4
        GroupType(10) = HeightWayGroupType.可变荷载
        LoadType(10) = HeightWayLoadIndex.车辆引起的土的压力
        YQ(10) = 1.4
        YQ_(10) = 1.4
        GroupType(11) = HeightWayGroupType.可变荷载
        LoadType(11) = HeightWayLoadIndex.人群荷载
        YQ(11) = 1.4
        YQ_(11) = 1.4
        GroupType(12) = HeightWayGroupType.可变荷载
        LoadType(12) = HeightWayLoadIndex.车辆制动力
        YQ(12) = 1.4
        YQ_(12) = 1.4
        GroupType(13) = HeightWayGroupType.可变荷载
        LoadType(13) = HeightWayLoadIndex.风荷载
        YQ(13) = 1.1
        YQ_(13) = 1.1
        GroupType(14) = HeightWayGroupType.可变荷载
        LoadType(14) = HeightWayLoadIndex.流水压力
        YQ(14) = 1.4
        YQ_(14) = 1.4
        GroupType(15) = HeightWayGroupType.可变荷载
        LoadType(15) = HeightWayLoadIndex.冰压力
        YQ(15) = 1.4
        YQ_(15) = 1.4
        GroupType(16) = HeightWayGroupType.可变荷载
        LoadType(16) = HeightWayLoadIndex.温度
        YQ(16) = 1.4
        YQ_(16) = 1.4
        GroupType(17) = HeightWayGroupType.可变荷载
        LoadType(17) = HeightWayLoadIndex.支座摩阻力
        YQ(17) = 1.4
        YQ_(17) = 1.4
        ' Indices 18 to 21 form the third group, all with 1.4. Index 19 reuses the LoadType value
        ' of index 13, so a lookup by LoadType alone matches two entries with different factors,
        ' 1.1 and 1.4.
        GroupType(18) = HeightWayGroupType.偶然作用
        LoadType(18) = HeightWayLoadIndex.地震作用
        YQ(18) = 1.4
        YQ_(18) = 1.4
        GroupType(19) = HeightWayGroupType.偶然作用
        LoadType(19) = HeightWayLoadIndex.风荷载
        YQ(19) = 1.4
        YQ_(19) = 1.4
        GroupType(20) = HeightWayGroupType.偶然作用
        LoadType(20) = HeightWayLoadIndex.船舶或漂流物的撞击力
        YQ(20) = 1.4
        YQ_(20) = 1.4
        GroupType(21) = HeightWayGroupType.偶然作用
        LoadType(21) = HeightWayLoadIndex.汽车撞击力
        YQ(21) = 1.4
        YQ_(21) = 1.4
    End Sub
End Class
