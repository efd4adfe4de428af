''' <summary>
''' Type and LoadType are parallel arrays with indices 0 to 25 after GetData. Unlike the highway
''' class, this class keeps no per-load factor arrays; its factors are the properties below.
''' </summary>
Public Class LoadIDRailWay
    Public Type() As RailWayGroupType
    Public LoadType() As RailWayLoadIndex
    Dim Amplify_Renamed As Boolean
    ''' <summary>
    ''' The K, K1 and K2 sets each come in _zhu, _fu and _an variants and are multiplied by AmpK on
    ''' every read. For example, K_zhu is 2, or 2 × 1.1 = 2.2 when Amplify is True. The K and K2
    ''' sets return identical values.
    ''' </summary>
    ReadOnly Property K_zhu() As Double
        Get
            Return 2 * AmpK
        End Get
    End Property

    ReadOnly Property K_fu() As Double
        Get
            Return 1.8 * AmpK
        End Get
    End Property

    ReadOnly Property K_an() As Double
        Get
            Return 1.6 * AmpK
        End Get
    End Property

    ReadOnly Property K1_zhu() As Double
        Get
            Return 1.8 * AmpK
        End Get
    End Property

    ReadOnly Property K1_fu() As Double
        Get
            Return 1.6 * AmpK
        End Get
    End Property

    ReadOnly Property K1_an() As Double
        Get
            Return 1.5 * AmpK
        End Get
    End Property

    ReadOnly Property K2_zhu() As Double
        Get
            Return 2 * AmpK
        End Get
    End Property

    ReadOnly Property K2_fu() As Double
        Get
            Return 1.8 * AmpK
        End Get
    End Property

    ReadOnly Property K2_an() As Double
        Get
            Return 1.6 * AmpK
        End Get
    End Property

    ''' <summary>
    ''' The Kt set returns fixed values and does not depend on Amplify.
    ''' </summary>
    ReadOnly Property Kt_zhu() As Double
        Get
            Return 1.2
        End Get
    End Property

    ReadOnly Property Kt_fu() As Double
        Get
            Return 1.2
        End Get
    End Property

    ReadOnly Property Kt_an() As Double
        Get
            Return 1.1
        End Get
    End Property

    ''' <summary>
    ''' Because the K properties read Amplify each time, changing it takes effect on the next read
    ''' without calling GetData again.
    ''' </summary>
    Public Property Amplify() As Boolean
        Get
            Return Amplify_Renamed
        End Get
        Set(ByVal Value As Boolean)
            Amplify_Renamed = Value
        End Set
    End Property

    ''' <summary>
    ''' AmpK is 1.1 when Amplify is True and 1 otherwise, so scaled factors grow by 10 percent.
    ''' </summary>
    ReadOnly Property AmpK() As Double
        Get
            If Amplify = True Then
                Return 1.1
            Else
                Return 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' An upper bound of 25 gives 26 entries. The method assigns categories only, so its result
    ''' does not depend on Amplify, and repeated calls discard the previous arrays.
    ''' </summary>
    Public Sub GetData()
        ReDim Type(25)
        ReDim LoadType(25)
        ' Indices 0 to 5 form the first group type.
        Type(0) = RailWayGroupType.恒载主力
        LoadType(0) = RailWayLoadIndex.结构构件及附属结构自重
        Type(1) = RailWayGroupType.恒载主力
        LoadType(1) = RailWayLoadIndex.预加力
        Type(2) = RailWayGroupType.恒载主力
        LoadType(2) = RailWayLoadIndex.混凝土收缩和徐变影响
        Type(3) = RailWayGroupType.恒载主力
        LoadType(3) = RailWayLoadIndex.土压力
        Type(4) = RailWayGroupType.恒载主力
        LoadType(4) = RailWayLoadIndex.静水压力及水浮力
        Type(5) = RailWayGroupType.恒载主力
        LoadType(5) = RailWayLoadIndex.基础变位的影响
        ' Indices 6 to 13 form the second group type.
        Type(6) = RailWayGroupType.活载主力
        LoadType(6) = RailWayLoadIndex.列车竖向静荷载
        Type(7) = RailWayGroupType.活载主力
        LoadType(7) = RailWayLoadIndex.公路荷载_需要时考虑
        Type(8) = RailWayGroupType.活载主力
        LoadType(8) = RailWayLoadIndex.列车竖向动力作用
        Type(9) = RailWayGroupType.活载主力
        LoadType(9) = RailWayLoadIndex.长钢轨纵向水平力
        Type(10) = RailWayGroupType.活载主力
        LoadType(10) = RailWayLoadIndex.离心力
        Type(11) = RailWayGroupType.活载主力
        LoadType(11) = RailWayLoadIndex.横向摇摆力
        Type(12) = RailWayGroupType.活载主力
        LoadType(12) = RailWayLoadIndex.活载土压力
        Type(13) = RailWayGroupType.活载主力
        LoadType(13) = RailWayLoadIndex.人行道人行恒载
        ' Indices 14 to 19 form the third group type.
        Type(14) = RailWayGroupType.附加力
        LoadType(14) = RailWayLoadIndex.制动力或牵引力
        Type(15) = RailWayGroupType.附加力
        LoadType(15) = RailWayLoadIndex.风力
        Type(16) = RailWayGroupType.附加力
        LoadType(16) = RailWayLoadIndex.流水压力
        Type(17) = RailWayGroupType.附加力
        LoadType(17) = RailWayLoadIndex.冰压力
        Type(18) = RailWayGroupType.附加力
        LoadType(18) = RailWayLoadIndex.温度变化的影响
        Type(19) = RailWayGroupType.附加力
        LoadType(19) = RailWayLoadIndex.冻胀力
        ' Indices 20 to 25 form the fourth group type, ending at index 25, the last element.
        Type(20) = RailWayGroupType.特殊荷载
        LoadType(20) = RailWayLoadIndex.列车脱轨荷载
        Type(21) = RailWayGroupType.特殊荷载
        LoadType(21) = RailWayLoadIndex.船只或排筏的撞击力
        Type(22) = RailWayGroupType.特殊荷载
        LoadType(22) = RailWayLoadIndex.汽车撞击力
        Type(23) = RailWayGroupType.特殊荷载
        LoadType(23) = RailWayLoadIndex.施工临时荷载
        Type(24) = RailWayGroupType.特殊荷载
        LoadType(24) = RailWayLoadIndex.地震力
        Type(25) = RailWayGroupType.特殊荷载
        LoadType(25) = RailWayLoadIndex.长钢轨断轨力
    End Sub
End Class
