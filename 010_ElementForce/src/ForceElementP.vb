Imports DataIO
Imports System.IO
Imports Maths

''' <summary>
''' Holds the point loads of one loading stage and moves them between DataF records, string table
''' rows, a binary file and equivalent nodal force vectors.
''' </summary>
Public Class ForceElementP
    ''' <summary>
    ''' Written after the load records by Write and read back by Input, which then rebuilds GroupID
    ''' from it through ApartInteger.
    ''' </summary>
    Public GroupSTR As String
    Public GroupID() As Integer
    ''' <summary>
    ''' 载荷类型：移动集中力
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LoadType() As String
        Get
            LoadType = "集中力单位长度"
        End Get
    End Property
    ''' <summary>
    ''' 移动荷载
    ''' </summary>
    ''' <remarks></remarks>
    Public ForceI() As DataF
    ''' <summary>
    ''' One load row; EleSTR may name several elements until GetForce expands it into one record per
    ''' EleID.
    ''' </summary>
    Public Structure DataF
        ''' <summary>
        ''' 单元STR
        ''' </summary>
        ''' <remarks></remarks>
        Public EleSTR As String
        ''' <summary>
        ''' 单元号
        ''' </summary>
        ''' <remarks></remarks>
        Public EleID As Integer
        ''' <summary>
        ''' 相对单元左节点的距离
        ''' </summary>
        ''' <remarks></remarks>
        Public U1 As Double
        ''' <summary>
        ''' 作用力
        ''' </summary>
        ''' <remarks></remarks>
        Public F As Double
        ''' <summary>
        ''' 0-X;1-Y;2-Z
        ''' </summary>
        ''' <remarks></remarks>
        Public Dir As Integer
        ''' <summary>
        ''' 所在铁路的ID
        ''' </summary>
        ''' <remarks></remarks>
        Public ForceID As String
        ''' <summary>
        ''' No method here saves, loads or fills this field.
        ''' </summary>
        Public GroupID As Integer
    End Structure
    ''' <summary>
    ''' 加载阶段 1.施工加载0状态；2.294天状态；4.7300天状态
    ''' </summary>
    ''' <remarks></remarks>
    Public StageID As Integer
    ''' <summary>
    ''' 桥的尺寸
    ''' </summary>
    ''' <remarks></remarks>
    Public Size As BeamSize

    ''' <summary>
    ''' Size and StageID together pick the data file through DataIndex, so both must be set before
    ''' Input or Write is called.
    ''' </summary>
    Public Sub New(ByVal Size As BeamSize, ByVal StageID As Integer)
        Me.Size = Size
        Me.StageID = StageID
    End Sub

    Public ReadOnly Property DataIndex() As String
        Get
            ' For example, StageID 2 gives a file name ending in "ElePLoadElement-2.dll" inside
            ' the folder returned by GetForceInputPath.
            Return BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "ElePLoadElement-" & StageID & ".dll"
        End Get
    End Property

    Public Function GetForceTypeID() As Integer
        Dim i As Integer = 0
        ' Only stage 999 reads the type from the first record; every other stage, and an empty
        ' ForceI, returns 0.
        If Me.StageID = 999 Then
            If Me.ForceI IsNot Nothing Then
                If Me.ForceI.Length > 0 Then
                    ' ForceID is a string converted implicitly to a number, so "1" gives 0 and a
                    ' non-numeric ID raises an error.
                    i = Me.ForceI(0).ForceID - 1
                End If
            End If
        End If
        Return i
    End Function
    ''' <summary>
    ''' 获取非空的元素数组
    ''' </summary>
    ''' <param name="ID">单元ID数组</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEabledID(ByVal ID() As String) As String()
        ' A null array comes back as null.
        If ID Is Nothing Then Return Nothing
        ' From here on a failing statement is skipped and the loop goes on with the next item.
        On Error Resume Next
        Dim i, k As Integer
        Dim Item As Object
        Dim Arr() As String

        ReDim Arr(UBound(ID))

        i = 0

        ' Non-empty entries are copied in their original order, so {"4","","7"} becomes {"4","7"};
        ' if every entry is empty the result is Nothing, not an empty array.
        For Each Item In ID
            If Not Item = "" AndAlso Len(Item) > 0 Then
                Arr(k) = ID(i)
                k = k + 1
            End If
            i = i + 1
        Next

        If k > 0 Then
            ReDim Preserve Arr(k - 1)
        Else
            Arr = Nothing
        End If

        Return Arr
    End Function
    ''' <summary>
    ''' 荷载数据数组
    ''' </summary>
    ''' <returns></returns>
    Public Function GetArray() As List(Of String)()
        Dim ArrI() As List(Of String) = Nothing
        If Not ForceI Is Nothing Then
            If ForceI.Length > 0 Then
                ReDim ArrI(UBound(ForceI))
                Dim i As Integer
                For i = 0 To UBound(ForceI)
                    ArrI(i) = New List(Of String)
                    With ForceI(i)
                        ' Stage 999 puts ForceID first and every other stage puts it last, and F
                        ' comes before U1 in both layouts, unlike the file order; GetData reads
                        ' the same layouts, so the two methods must change together.
                        If Me.StageID = 999 Then
                            ArrI(i).Add(.ForceID)
                            ArrI(i).Add(.EleSTR)
                            ArrI(i).Add(.F)
                            ArrI(i).Add(.U1)
                            ArrI(i).Add(.Dir)
                        Else
                            ArrI(i).Add(.EleSTR)
                            ArrI(i).Add(.F)
                            ArrI(i).Add(.U1)
                            ArrI(i).Add(.Dir)
                            ArrI(i).Add(.ForceID)
                        End If
                    End With
                Next
            End If
        End If
        GetArray = ArrI
    End Function
    ''' <summary>
    ''' 获取Arr数组
    ''' </summary>
    ''' <param name="Arr"></param>
    Public Sub GetData(ByVal Arr As List(Of String)())
        ' Null or empty input leaves ForceI as it was instead of clearing it.
        If Arr Is Nothing Then Exit Sub

        If Not Arr.Length > 0 Then
            Exit Sub
        End If
        ' ForceI is replaced wholesale; each row needs at least five entries, whose strings are
        ' converted implicitly to Double and Integer.
        ReDim ForceI(UBound(Arr))
        Dim i As Integer
        For i = 0 To UBound(Arr)
            With ForceI(i)
                If Me.StageID = 999 Then
                    .ForceID = Arr(i)(0)
                    .EleSTR = Arr(i)(1)
                    .F = Arr(i)(2)
                    .U1 = Arr(i)(3)
                    .Dir = Arr(i)(4)
                Else
                    .EleSTR = Arr(i)(0)
                    .F = Arr(i)(1)
                    .U1 = Arr(i)(2)
                    .Dir = Arr(i)(3)
                    .ForceID = Arr(i)(4)
                End If
            End With
        Next
    End Sub
    Public Sub Input()
        ' When no file exists, the loads already in memory stay unchanged.
        If Not File.Exists(DataIndex) Then Exit Sub
        On Error Resume Next

        ' The file is read from its first byte; Input and Write use different fixed file numbers.
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)
        Dim n As Integer
        FileGetObject(2, n)
        ' The layout is the count n, then five fields per record in exactly the order Write puts
        ' them, then GroupSTR; when n is 0 the existing ForceI and GroupSTR are kept.
        If n > 0 Then
            ReDim ForceI(n - 1)
            Dim i As Integer
            For i = 0 To n - 1
                With ForceI(i)
                    FileGetObject(2, .EleSTR)
                    FileGetObject(2, .U1)
                    FileGetObject(2, .F)
                    FileGetObject(2, .Dir)
                    FileGetObject(2, .ForceID)
                End With
            Next
            FileGetObject(2, GroupSTR)
            GroupID = Maths.Array.ApartInteger(GroupSTR, True)
        End If
        FileClose(2)
    End Sub

    Public Overridable Sub Write()
        Dim n As Integer = 0
        If Not ForceI Is Nothing Then
            If ForceI.Length > 0 Then n = UBound(ForceI) + 1
        End If

        ' The count is written first, so Input can size ForceI before it reads any record.
        FileOpen(3, DataIndex, OpenMode.Binary)
        FilePutObject(3, n)
        ' With no loads only the count 0 is written, and a later Input will then keep whatever is
        ' in memory.
        If n > 0 Then
            Dim i As Integer
            For i = 0 To n - 1
                With ForceI(i)
                    FilePutObject(3, .EleSTR)
                    FilePutObject(3, .U1)
                    FilePutObject(3, .F)
                    FilePutObject(3, .Dir)
                    FilePutObject(3, .ForceID)
                End With
            Next
            FilePutObject(3, GroupSTR)
        End If
        FileClose(3)
    End Sub
    ''' <summary>
    ''' 获取单元力
    ''' </summary>
    ''' <returns></returns>
    Public Function GetForce() As List(Of DataF)
        ' Empty input gives Nothing, not an empty list.
        If ForceI Is Nothing OrElse ForceI.Length = 0 Then Return Nothing

        Dim List As List(Of ForceElementP.DataF)
        List = New List(Of ForceElementP.DataF)
        Dim i, j As Integer
        Dim EleIDs() As Integer
        Dim Force As DataF
        For i = 0 To UBound(Me.ForceI)
            ' Each element ID that ApartInteger returns for EleSTR gets its own copy of the load,
            ' so a row naming three elements yields three records.
            EleIDs = Maths.Array.ApartInteger(Me.ForceI(i).EleSTR, True)
            If EleIDs IsNot Nothing Then
                If EleIDs.Length > 0 Then
                    For j = 0 To UBound(EleIDs)
                        Force = New DataF
                        With Force
                            .EleID = EleIDs(j)
                            ' The expanded record's EleSTR holds just its single ID as text.
                            .EleSTR = .EleID
                            .U1 = Me.ForceI(i).U1
                            .F = Me.ForceI(i).F
                            .Dir = Me.ForceI(i).Dir
                            .ForceID = Me.ForceI(i).ForceID
                        End With
                        List.Add(Force)
                    Next
                End If
            End If
        Next
        Return List
    End Function
    ''' <summary>
    ''' 获取车辆荷载
    ''' </summary>
    ''' <param name="Forces">车辆荷载</param>
    ''' <param name="Eles">单元</param>
    ''' <returns></returns>
    Public Shared Function GetElementPForce(ByVal Forces As List(Of DataF), ByVal Eles As List(Of Element2D)) As List(Of Force)
        ' Eles is walked for every load, so it must not be null when Forces has items.
        If Forces Is Nothing OrElse Forces.Count = 0 Then Return Nothing

        GetElementPForce = New List(Of Force)
        Dim i, j As Integer
        Dim PX, PY, Pz As Double

        Dim Force1 As DataF
        Dim Len, U1 As Double

        For i = 0 To Forces.Count - 1
            Force1 = Forces(i)
            PX = 0 : PY = 0 : Pz = 0
            With Force1
                ' Dir selects which of the three components PX, PY or Pz receives F.
                If .Dir = 0 Then PX = .F
                If .Dir = 1 Then PY = .F
                If .Dir = 2 Then Pz = .F
            End With

            For j = 0 To Eles.Count - 1

                ' Loads are matched to elements by ID; a load whose ID matches no element adds
                ' nothing, and each element with a matching ID adds its own force.
                If Not Eles(j).ID = Force1.EleID Then Continue For

                Len = Eles(j).Length
                U1 = Force1.U1
                ' For 桥面单元 elements U1 is divided by the horizontal span |PtJ(0) - PtI(0)|; for
                ' example, U1 = 3 on an element from x = 0 to x = 6 becomes 0.5 before it is
                ' passed to GetPXForce2D and GetPYForce2D with the element Length.
                If Eles(j).Type = ElementType.桥面单元 Then
                    U1 = Force1.U1 / Math.Abs(Eles(j).PtJ(0) - Eles(j).PtI(0))
                End If

                Dim Fi As Force
                Dim Fxi() As Double = EquivalentForce.GetPXForce2D(PX, U1, Len)
                Dim Fyi() As Double = EquivalentForce.GetPYForce2D(PY, U1, Len)
                Dim Fzi(5) As Double
                ' The Z component is split equally onto entries 2 and 5 with no weighting by U1,
                ' so Pz = 10 puts 5 on each.
                Fzi(2) = Pz / 2
                Fzi(5) = Pz / 2

                Fi = ForceElementP.GetElementNodeForce(Eles(j), Fxi, Fyi, Fzi)

                GetElementPForce.Add(Fi)
            Next
        Next

        ' The collected forces pass through RejectSameForce before being returned.
        GetElementPForce = Force.RejectSameForce(GetElementPForce)
    End Function
    Public Shared Function GetElementNodeForce(ByVal Element As Element2D, ByVal FXi() As Double, ByVal FYi() As Double, ByVal Fzi() As Double) As Force
        Dim Fi As Force = Nothing
        Fi.EleID = Element.ID
        Fi.NI = Element.NI
        Fi.NJ = Element.NJ
        Fi.R = Element.R6
        Fi.RT = Element.RT6
        ' Fij gets six entries, matching the length of the three component arrays summed below.
        ReDim Fi.Fij(5)

        ' A missing component array becomes six zeros, so the sum below still covers every index.
        If FXi Is Nothing Then
            ReDim FXi(5)
        End If
        If FYi Is Nothing Then
            ReDim FYi(5)
        End If
        If Fzi Is Nothing Then
            ReDim Fzi(5)
        End If

        Dim i As Integer
        For i = 0 To 5
            ' The three arrays are added entry by entry; for example, FXi(0) = 2, FYi(0) = 1 and
            ' Fzi(0) = 0 give Fij(0) = 3.
            Fi.Fij(i) = FXi(i) + FYi(i) + Fzi(i)
        Next

        ' The summed local vector is multiplied by the element's R6 matrix, and the result is the
        ' global-coordinate nodal force returned along with NI, NJ and RT.
        Fi.Fij = Matrix.Multip(Fi.R, Fi.Fij)

        GetElementNodeForce = Fi
    End Function
End Class
