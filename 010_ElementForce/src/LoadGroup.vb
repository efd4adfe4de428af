'梁上单元数据组
Public Class LoadGroup
    '组号
    Public GroupNum As Integer
    '自重
    Public T1 As ForceT1
    '荷载
    Public Vehicle As Vehicle
    Public SpVehicle As SpVehicle '特种车辆
    Public Crowd As Crowd
    Public CrowdFull As Crowd
    '其他
    '预应力
    Public EleP As ForceElementP
    'Q弯矩
    Public EleQ As ForceElementQ
    '温度
    Public T2 As ForceT2
    '支点位移
    Public SuppDis As ForceSupportDis
    Public Size As DataIO.BeamSize

    ''' <summary>
    ''' Creating a LoadGroup only records the beam and makes sure its force input folder exists; no
    ''' load component is built until Input or the table-based GetData is called.
    ''' </summary>
    Public Sub New(ByVal Size As DataIO.BeamSize)
        Me.Size = Size
        Call GetForceInputPath()
    End Sub
    Private Sub GetForceInputPath()
        ' The folder is derived from the beam's user, direction, beam ID and railway setting, so
        ' every load component built from the same Size reads and writes under this one folder.
        Dim Fpath As String = DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) + "\"
        If IO.Directory.Exists(Fpath) = False Then
            My.Computer.FileSystem.CreateDirectory(Fpath)
        End If
    End Sub

    ''' <summary>
    ''' Builds every load component from the same Size and lets each read its own input, so Vehicle,
    ''' SpVehicle, Crowd and CrowdFull are all non-null afterwards. The parameterless GetData and
    ''' GetArray rely on this and would throw on a Nothing field.
    ''' </summary>
    Public Sub Input()
        '自重
        T1 = New ForceT1(Size, 999)
        T1.Input()
        '荷载
        '汽车
        Me.Vehicle = New Vehicle(Size)
        Me.Vehicle.Input()
        '特种车辆
        Me.SpVehicle = New SpVehicle(Size)
        Me.SpVehicle.Input()
        '人群
        Me.Crowd = New Crowd(Size)
        Me.Crowd.Input()
        '满布人群
        Me.CrowdFull = New CrowdFull(Size)
        Me.CrowdFull.Input()
        '其他
        '预应力
        EleP = New ForceElementP(Size, 999)
        EleP.Input()
        'Q弯矩
        EleQ = New ForceElementQ(Size, 999)
        EleQ.Input()
        '温度
        T2 = New ForceT2(Size, 999)
        T2.Input()
        '支点位移
        SuppDis = New ForceSupportDis(Size, 999)
        SuppDis.Input()
    End Sub
    ''' <summary>
    ''' Computes the transverse distribution only for loads that are present: vehicles whose
    ''' LoadType is not 无, and crowds with Width above 0.01 and Q above 0.1. A crowd with negative Q
    ''' is skipped here, although GetArray still exports it because that test uses Math.Abs(Q) &gt;
    ''' 0.01.
    ''' </summary>
    Public Sub GetData()
        If Not Vehicle Is Nothing AndAlso Vehicle.LoadType <> LoadTypeID.无 Then Vehicle.GetTransverseFx()
        If Not SpVehicle Is Nothing AndAlso SpVehicle.LoadType <> LoadTypeID.无 Then SpVehicle.GetTransverseFx()
        If Crowd.Width > 0.01 And Crowd.Q > 0.1 Then Crowd.GetTransverseFx()
        If CrowdFull.Width > 0.01 And CrowdFull.Q > 0.1 Then CrowdFull.GetTransverseFx()
    End Sub
    ''' <summary>
    ''' T1 is written without a null test, so Input or the table-based GetData must run first; every
    ''' other component is written only when present.
    ''' </summary>
    Public Sub Write()
        '自重
        T1.Write()
        '荷载
        '汽车
        If Not Vehicle Is Nothing Then Vehicle.Write()
        '特种车辆
        If Not SpVehicle Is Nothing Then SpVehicle.Write()
        '人群
        If Not Crowd Is Nothing Then Crowd.Write()
        '满布人群
        If Not CrowdFull Is Nothing Then CrowdFull.Write()
        '其他
        '预应力
        If Not EleP Is Nothing Then EleP.Write()
        'Q弯矩
        If Not EleQ Is Nothing Then EleQ.Write()
        '温度
        If Not T2 Is Nothing Then T2.Write()
        '支点位移
        If Not SuppDis Is Nothing Then SuppDis.Write()
    End Sub
    ''' <summary>
    ''' Rebuilds the group from the tables that GetArray produces. Arr0 holds 19 entries: 0 to 2 for
    ''' T1, 3 to 7 for Vehicle, 8 to 12 for SpVehicle, 13 to 15 for Crowd and 16 to 18 for
    ''' CrowdFull. ArrA to ArrD go to the prestress, Q moment, temperature and support settlement
    ''' components.
    ''' </summary>
    Public Sub GetData(ByVal Arr0 As List(Of String),
                       ByVal ArrA As List(Of String)(),
                       ByVal ArrB As List(Of String)(),
                       ByVal ArrC As List(Of String)(),
                       ByVal ArrD As List(Of String)())
        ' Any failing statement, such as a short Arr0 or a blank string converted to a number, is
        ' skipped silently. The field it targets then keeps whatever value it already had.
        On Error Resume Next

        '自重
        T1 = New ForceT1(Size, 999)
        T1.CreepDays = Arr0(0)
        T1.MaxT = Arr0(1)
        T1.MinT = Arr0(2)
        Dim i As Integer
        ' A blank type name means no vehicle. In that case Vehicle is not replaced, so an object
        ' left from an earlier Input stays in place.
        If Arr0(3) <> "" Then
            Vehicle = New Vehicle(Size)
            ' Tries enum values 0 to 10 until the name matches the stored text. For example, text
            ' equal to the name of value 2 stops the loop with LoadType = 2. Text that matches
            ' nothing leaves LoadType at value 10.
            For i = 0 To 10 Step 1
                Vehicle.LoadType = CType(i, LoadTypeID)
                If Vehicle.LoadType.ToString = Arr0(3) Then Exit For
            Next
            Vehicle.LaneNum = Arr0(4)
            Vehicle.ImpactK = Arr0(5)
            Vehicle.BrakeK = Arr0(6)
            Vehicle.TransverseID = Arr0(7)
        End If
        If Arr0(8) <> "" Then
            SpVehicle = New SpVehicle(Size)
            For i = 0 To 10 Step 1
                SpVehicle.LoadType = CType(i, LoadTypeID)
                If SpVehicle.LoadType.ToString = Arr0(8) Then Exit For
            Next
            SpVehicle.LaneNum = Arr0(9)
            SpVehicle.ImpactK = Arr0(10)
            SpVehicle.BrakeK = Arr0(11)
            SpVehicle.TransverseID = Arr0(12)
        End If
        ' Both crowd objects are always recreated. Blank width or Q entries fail to convert and
        ' are skipped, leaving the constructor's values.
        Crowd = New Crowd(Size)
        Crowd.Width = Arr0(13)
        Crowd.Q = Arr0(14)
        Crowd.TransverseID = Arr0(15)
        CrowdFull = New CrowdFull(Size)
        CrowdFull.Width = Arr0(16)
        CrowdFull.Q = Arr0(17)
        CrowdFull.TransverseID = Arr0(18)
        '其他
        '预应力
        EleP = New ForceElementP(Size, 999)
        ' A Nothing table leaves the freshly built, empty component in place, so Write and
        ' WriteData still find a non-null object.
        If Not ArrA Is Nothing Then EleP.GetData(ArrA)
        'Q弯矩
        EleQ = New ForceElementQ(Size, 999)
        If Not ArrB Is Nothing Then EleQ.GetData(ArrB)
        '温度
        T2 = New ForceT2(Size, 999)
        If Not ArrC Is Nothing Then T2.GetData(ArrC)
        '支点位移
        SuppDis = New ForceSupportDis(Size, 999)
        If Not ArrD Is Nothing Then SuppDis.GetData(ArrD)
    End Sub
    ''' <summary>
    ''' Produces the tables that the second GetData reads back. Every Arr0 slot starts as "". A slot
    ''' is filled only when its load is present, which keeps the blank-means-absent rule that
    ''' GetData uses for the vehicles.
    ''' </summary>
    Public Sub GetArray(ByRef Arr0 As List(Of String),
                        ByRef ArrA As List(Of String)(),
                        ByRef ArrB As List(Of String)(),
                        ByRef ArrC As List(Of String)(),
                        ByRef ArrD As List(Of String)())
        Arr0 = New List(Of String)
        Dim i As Integer
        ' Nineteen slots, indices 0 to 18, match the layout that GetData reads.
        For i = 0 To 18 Step 1
            Arr0.Add("")
        Next
        Arr0(0) = T1.CreepDays
        Arr0(1) = T1.MaxT
        Arr0(2) = T1.MinT
        If Not Me.Vehicle Is Nothing AndAlso Me.Vehicle.LoadType <> LoadTypeID.无 Then
            Arr0(3) = Me.Vehicle.LoadType.ToString
            Arr0(4) = Me.Vehicle.LaneNum
            Arr0(5) = Me.Vehicle.ImpactK
            Arr0(6) = Me.Vehicle.BrakeK
            Arr0(7) = Me.Vehicle.TransverseID
        End If
        If Not Me.SpVehicle Is Nothing AndAlso Me.SpVehicle.LoadType <> LoadTypeID.无 Then
            Arr0(8) = Me.SpVehicle.LoadType.ToString
            Arr0(9) = Me.SpVehicle.LaneNum
            Arr0(10) = Me.SpVehicle.ImpactK
            Arr0(11) = Me.SpVehicle.BrakeK
            Arr0(12) = Me.SpVehicle.TransverseID
        End If
        ' A crowd is exported only when Width > 0.01 and |Q| > 0.01; otherwise its three slots
        ' stay blank.
        If Me.Crowd.Width > 0.01 And Math.Abs(Crowd.Q) > 0.01 Then
            Arr0(13) = Me.Crowd.Width
            Arr0(14) = Me.Crowd.Q
            Arr0(15) = Me.Crowd.TransverseID
        End If
        If CrowdFull.Width > 0.01 And Math.Abs(CrowdFull.Q) > 0.01 Then
            Arr0(16) = Me.CrowdFull.Width
            Arr0(17) = Me.CrowdFull.Q
            Arr0(18) = Me.CrowdFull.TransverseID
        End If
        '其他
        '预应力
        ArrA = EleP.GetArray
        'Q弯矩
        ArrB = EleQ.GetArray
        '温度
        ArrC = T2.GetArray
        '支点位移
        ArrD = SuppDis.GetArray
    End Sub
    ''' <summary>
    ''' Like Write, but every component is null-checked, and SuppDis, EleP and EleQ are written only
    ''' when ForceI exists and T2 only when ForceID exists. The vehicles and crowds are written
    ''' first.
    ''' </summary>
    Public Sub WriteData()
        If Not Me.Vehicle Is Nothing Then
            Me.Vehicle.Write()
        End If
        If Not Me.SpVehicle Is Nothing Then
            Me.SpVehicle.Write()
        End If
        If Not Me.Crowd Is Nothing Then
            Me.Crowd.Write()
        End If
        If Not CrowdFull Is Nothing Then
            Me.CrowdFull.Write()
        End If
        If Not SuppDis Is Nothing Then
            If Not SuppDis.ForceI Is Nothing Then
                SuppDis.Write()
            End If
        End If
        If Not Me.T1 Is Nothing Then
            Me.T1.Write()
        End If
        If Not Me.T2 Is Nothing Then
            If Not Me.T2.ForceID Is Nothing Then
                Me.T2.Write()
            End If
        End If
        If Not EleP Is Nothing Then
            If Not EleP.ForceI Is Nothing Then
                EleP.Write()
            End If
        End If
        If Not EleQ Is Nothing Then
            If Not EleQ.ForceI Is Nothing Then
                EleQ.Write()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Raises GroupNum to the highest group number used by any load. It only ever increases, so the
    ''' result depends on the value GroupNum held before the call (0 on a new object), and calling
    ''' it again changes nothing.
    ''' </summary>
    Public Sub GetGroupNum()
        '荷载
        If CBool(Vehicle Is Nothing) = False Then
            ' The test reads as (GroupSTR = "") = False, so only non-empty group text is parsed.
            If Vehicle.GroupSTR = "" = False Then GroupNum = GetMaxGroupNum(GroupNum, Vehicle.GroupSTR)
        End If
        If CBool(SpVehicle Is Nothing) = False Then
            If SpVehicle.GroupSTR = "" = False Then GroupNum = GetMaxGroupNum(GroupNum, SpVehicle.GroupSTR)
        End If
        If CBool(Crowd Is Nothing) = False Then
            If Crowd.GroupSTR = "" = False Then GroupNum = GetMaxGroupNum(GroupNum, Crowd.GroupSTR)
        End If
        If CBool(CrowdFull Is Nothing) = False Then
            If CrowdFull.GroupSTR = "" = False Then GroupNum = GetMaxGroupNum(GroupNum, CrowdFull.GroupSTR)
        End If
        If Not SuppDis Is Nothing Then
            If Not SuppDis.ForceI Is Nothing Then
                Dim i As Integer
                ' Each support settlement case carries its own group text, and every case is
                ' scanned.
                For i = 0 To UBound(SuppDis.ForceI)
                    GroupNum = GetMaxGroupNum(GroupNum, SuppDis.ForceI(i).GroupSTR)
                Next
            End If
        End If
        If Not T2 Is Nothing Then
            If Not T2.ForceID Is Nothing Then
                Dim i As Integer
                ' T2 keeps one group text per ForceID entry, indexed in parallel with ForceID.
                For i = 0 To UBound(T2.ForceID)
                    GroupNum = GetMaxGroupNum(GroupNum, T2.GroupSTR(i))
                Next
            End If
        End If
        If Not EleP Is Nothing Then
            If Not EleP.ForceI Is Nothing Then
                GroupNum = GetMaxGroupNum(GroupNum, EleP.GroupSTR)
            End If
        End If
        If Not EleQ Is Nothing Then
            If Not EleQ.ForceI Is Nothing Then
                GroupNum = GetMaxGroupNum(GroupNum, EleQ.GroupSTR)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Takes the integers that Maths.Array.ApartInteger returns for the text and keeps the largest
    ''' of them and GroupMax. For example, GroupMax 3 with parsed values 2 and 7 returns 7. If
    ''' nothing is parsed, GroupMax is returned unchanged.
    ''' </summary>
    Private Function GetMaxGroupNum(ByVal GroupMax As Integer, ByVal GroupText As String) As Integer
        Dim tn() As Integer = Maths.Array.ApartInteger(GroupText, False)
        Dim j As Integer
        GetMaxGroupNum = GroupMax
        If Not tn Is Nothing Then
            For j = 0 To UBound(tn)
                GetMaxGroupNum = Math.Max(GetMaxGroupNum, tn(j))
            Next
        End If
    End Function
End Class

''' <summary>
''' Three displacement components of one node live in Dis, and the shared methods below convert
''' between lists of nodes and flat arrays of three values per node.
''' </summary>
Public Class NodeDis
    Public NodeID As Integer
    Public Pt() As Double
    Public StartData As Integer
    Public INF() As Maths.Fx
    Public Dis(2) As Double
    Public MaxDis() As Double
    Public MinDis() As Double
    Public MaxK, MinK As Double
    ''' <summary>
    ''' Flattens the list into an array of 3 × MaxNum values in which node n occupies indices 3(n−1)
    ''' to 3(n−1)+2. For example, node 4 fills indices 9, 10 and 11. Nodes above MaxNum, null
    ''' entries and entries without Dis are skipped, and their slots stay 0.
    ''' </summary>
    Public Shared Function GetNodeDisMatrix(ByVal NodeDis As List(Of NodeDis), ByVal MaxNum As Integer) As Double()
        If NodeDis Is Nothing Then Return Nothing
        Dim Ds(3 * MaxNum - 1) As Double
        Dim i, j As Integer
        For i = 0 To NodeDis.Count - 1 Step 1
            If NodeDis(i) Is Nothing Then Continue For
            If NodeDis(i).NodeID > MaxNum Then Continue For
            If NodeDis(i).Dis Is Nothing Then Continue For
            j = (NodeDis(i).NodeID - 1) * 3
            Ds(j) = NodeDis(i).Dis(0)
            Ds(j + 1) = NodeDis(i).Dis(1)
            Ds(j + 2) = NodeDis(i).Dis(2)
        Next
        Return Ds
    End Function
    ''' <summary>
    ''' Sums two displacement lists node by node. Both input lists are first sorted in place by
    ''' NodeID. IDs are gathered in a buffer of 10001 entries, so larger combined counts raise an
    ''' index error. Nothing is returned when both lists are empty or Nothing.
    ''' </summary>
    Public Shared Function Add(ByVal DI As List(Of NodeDis), ByVal DJ As List(Of NodeDis)) As List(Of NodeDis)
        OrderDis(DI) : OrderDis(DJ)
        Dim tnA(10000) As Integer
        Dim k As Integer
        Dim i, j As Integer
        If Not DI Is Nothing Then
            For i = 0 To DI.Count - 1 Step 1
                tnA(k) = DI(i).NodeID
                k = k + 1
            Next
        End If
        If Not DJ Is Nothing Then
            For i = 0 To DJ.Count - 1 Step 1
                tnA(k) = DJ(i).NodeID
                k = k + 1
            Next
        End If
        If k > 0 Then
            ReDim Preserve tnA(0 To k - 1)
            ' The IDs returned by Maths.Array.RejectSame decide which result entries are built,
            ' one entry per returned ID.
            tnA = Maths.Array.RejectSame(tnA)
        Else
            Return Nothing
        End If
        Dim Dis As New List(Of NodeDis)
        Dim NodeDisI As NodeDis
        For j = 0 To UBound(tnA) Step 1
            NodeDisI = New NodeDis
            NodeDisI.NodeID = tnA(j)
            If Not DI Is Nothing Then
                For i = 0 To DI.Count - 1 Step 1
                    If DI(i).NodeID = NodeDisI.NodeID Then
                        ' Only the first entry with a matching ID in each list is added; later
                        ' duplicates within the same list are ignored.
                        NodeDisI.Dis = Maths.Matrix.Add(NodeDisI.Dis, DI(i).Dis)
                        Exit For
                    End If
                Next
            End If
            If Not DJ Is Nothing Then
                For i = 0 To DJ.Count - 1 Step 1
                    If DJ(i).NodeID = NodeDisI.NodeID Then
                        NodeDisI.Dis = Maths.Matrix.Add(NodeDisI.Dis, DJ(i).Dis)
                        Exit For
                    End If
                Next
            End If
            Dis.Add(NodeDisI)
        Next
        Return Dis
    End Function
    ''' <summary>
    ''' Inverse of GetNodeDisMatrix: the array is cut into triples, and the triple starting at index
    ''' j becomes node j/3 + 1. For example, index 6 gives node 3. A length that is not a multiple
    ''' of three raises an index error on the last triple.
    ''' </summary>
    Public Shared Function GetNodeDis(ByVal Dis() As Double) As List(Of NodeDis)
        If Dis Is Nothing Then Return Nothing
        Dim DS As New List(Of NodeDis)
        Dim i, j As Integer
        Dim NodeID As Integer
        Dim NodeDisI As NodeDis
        For j = 0 To UBound(Dis) Step 3
            NodeID = j / 3
            NodeDisI = New NodeDis
            NodeDisI.Dis = New Double(2) {}
            NodeDisI.NodeID = NodeID + 1
            For i = 0 To 2
                NodeDisI.Dis(i) = Dis(j + i)
            Next
            DS.Add(NodeDisI)
        Next
        Return DS
    End Function
    ''' <summary>
    ''' Returns a clone of the first matching node's Dis, so the caller can modify it freely. An
    ''' unknown ID or a Nothing array gives {0, 0, 0}.
    ''' </summary>
    Public Shared Function GetNodeDis(ByVal Dis() As NodeDis, ByVal NodeID As Integer) As Double()
        Dim D As Double() = {0, 0, 0}
        If Dis Is Nothing Then Return D
        Dim i As Integer
        For i = 0 To UBound(Dis) Step 1
            If Dis(i).NodeID = NodeID Then
                D = Dis(i).Dis.Clone
                Exit For
            End If
        Next
        Return D
    End Function
    ''' <summary>
    ''' Overwrites fName with one line per node, skipping entries that are null or have no Dis. It
    ''' uses the fixed file number 1, so that number must not already be open elsewhere.
    ''' </summary>
    Public Shared Sub Print(ByVal Dis() As NodeDis, ByVal fName As String)
        If Dis Is Nothing Then Exit Sub
        FileOpen(1, fName, OpenMode.Output)
        Dim i As Integer
        Dim X As String
        For i = 0 To UBound(Dis) Step 1
            X = ""
            If Dis(i) Is Nothing = False Then
                If Not Dis(i).Dis Is Nothing Then
                    X = X & Dis(i).NodeID & "结点位移：" & Dis(i).Dis(0) & "，" & Dis(i).Dis(1) & "，" & Dis(i).Dis(2)
                    PrintLine(1, X)
                End If
            End If
        Next
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Copies only NodeID and Dis; a missing Dis becomes {0, 0, 0}. Pt, INF, MaxDis, MinDis and the
    ''' other fields are left at their defaults.
    ''' </summary>
    Public Function Copy() As NodeDis
        Dim D As New NodeDis
        D.NodeID = NodeID
        If Dis Is Nothing = False Then
            D.Dis = Me.Dis.Clone
        Else
            D.Dis = {0, 0, 0}
        End If
        Return D
    End Function
    ''' <summary>
    ''' Sorts the list in place into ascending NodeID by pairwise swaps, which costs O(n²). Add
    ''' relies on this ordering of its inputs.
    ''' </summary>
    Public Shared Sub OrderDis(ByRef DS As List(Of NodeDis))
        If DS Is Nothing Then Exit Sub
        If DS.Count = 0 Then Exit Sub
        Dim i, j As Integer
        Dim X As NodeDis
        For i = 0 To DS.Count - 2 Step 1
            For j = i + 1 To DS.Count - 1 Step 1
                If DS(j).NodeID < DS(i).NodeID Then
                    X = DS(j)
                    DS(j) = DS(i)
                    DS(i) = X
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Subtracts Dj from Di element by element, padding the shorter array with zeros. For example,
    ''' {1, 2, 3} − {1} gives {0, 2, 3}. A lone Di comes back as a copy; a missing Di counts as
    ''' zeros, so a lone Dj comes back negated.
    ''' </summary>
    Public Shared Function SubstractArrD(ByVal Di() As Double, ByVal Dj() As Double) As Double()
        Dim Dk As Double() = Nothing
        If Di Is Nothing And Dj Is Nothing Then Return Nothing
        If Not Di Is Nothing And Dj Is Nothing Then
            Dk = Di.Clone : Return Dk
        End If
        If Di Is Nothing And Not Dj Is Nothing Then
            ReDim Di(0 To UBound(Dj))
        End If
        Dim Li, Lj As Integer
        Dim L As Integer
        Li = UBound(Di)
        Lj = UBound(Dj)
        L = Math.Max(Li, Lj)
        ' Because the arrays are passed ByVal, resizing here only replaces the local references
        ' and leaves the caller's arrays at their original length.
        ReDim Preserve Di(0 To L)
        ReDim Preserve Dj(0 To L)
        ReDim Preserve Dk(0 To L)
        Dim i As Integer
        For i = 0 To L Step 1
            Dk(i) = Di(i) - Dj(i)
        Next
        Return Dk
    End Function
End Class
''' <summary>
''' A vehicle load that reads its settings from SpV.In in the beam's force folder and builds only
''' special live loads.
''' </summary>
Public Class SpVehicle
    Inherits Vehicle
    Public Sub New(ByVal Size As DataIO.BeamSize)
        MyBase.New(Size)
    End Sub
    Public Overrides ReadOnly Property DataIndex As String
        Get
            DataIndex = DataIO.BeamMain.GetForceInputPath(Me.Size.UserID, Me.Size.BeamDir, Me.Size.BeamID, Me.Size.RailWay) & "\SpV.In"
        End Get
    End Property
    ''' <summary>
    ''' Chooses the live load from LoadType and IsRoadWay. When IsRoadWay is False, only 自定义公路特载1
    ''' and 2 build a load, read by their names. When it is True, 中活载特载, ZK特载 and 自定义铁路特载1 and 2
    ''' build one. Any other type leaves Load as Nothing.
    ''' </summary>
    Public Overrides Sub GetLiveLoad()
        If LoadType = LoadTypeID.无 Then Load = Nothing : Exit Sub
        Load = Nothing
        If bRail = False Then
            Select Case LoadType
                Case LoadTypeID.自定义公路特载1, LoadTypeID.自定义公路特载2
                    Load = New LiveLoad
                    Load.LoadForce = New SystemData.LoadData
                    Load.LoadForce.Input(LoadType.ToString)
            End Select
            ' Jumps past the IsRoadWay-True selection so that only the shared setup below runs.
            GoTo 100
        End If
        Select Case LoadType
            Case LoadTypeID.中活载特载 '中活载
                Load = New LiveLoad
                Load.LoadForce = New SystemData.LoadData
                Load.LoadForce.GetLoadRailWayZHZs()
            Case LoadTypeID.ZK特载  'ZK特种活载
                Load = New LiveLoad
                Load.LoadForce = New SystemData.LoadData
                Load.LoadForce.GetLoadRailWayZKs()
            Case LoadTypeID.自定义铁路特载1, LoadTypeID.自定义铁路特载2
                Load = New LiveLoad
                Load.LoadForce = New SystemData.LoadData
                Load.LoadForce.Input(LoadType.ToString)
        End Select
100:    If Not Load Is Nothing Then
            If Not Load.LoadForce Is Nothing Then
                ' The load is configured only when it has at least one concentrated or distributed
                ' entry. Otherwise the object stays set but keeps its default settings.
                If Load.LoadForce.NumP > 0 Or Load.LoadForce.NumQ > 0 Then
                    Load.LoadType = Me.LoadType
                    Load.LaneNum = Me.LaneNum
                    ' Braking and centrifugal factors are always zero for these loads, whatever
                    ' BrakeK holds on the vehicle.
                    Load.BrakeK = 0#
                    Load.CentrifugalK = 0#
                    Load.ImpactK = Me.ImpactK
                    Load.TransverseFx = Me.TransverseFx
                    ' ForceID is 6 when IsRoadWay is True and 7 otherwise.
                    If bRail = True Then
                        Load.ForceID = 6
                    Else
                        Load.ForceID = 7
                    End If
                End If
            End If
        End If
    End Sub

End Class
