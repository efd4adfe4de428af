Imports Maths
Imports SystemData
''' <summary>
''' Each load case is carried as a List(Of String) row: index 0 holds the case name and indexes 1 to
''' 10 hold "0" or "1", one flag per combination group. GetGroup builds these rows from a LoadGroup,
''' and GetForceGroup turns edited rows back into group strings on the same LoadGroup.
''' </summary>
Public Class UsageGroup

    ''' <summary>
    ''' 获取所有有效力的工况组名
    ''' </summary>
    ''' <param name="Group"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetGroup(ByVal Group As LoadGroup) As List(Of String)()
        ' Rows are packed into the front of this array; IND counts how many slots are filled.
        Dim Arr As List(Of String)() = Nothing
        Dim Veh As List(Of String) = Nothing
        Dim SpVeh As List(Of String) = Nothing
        Dim Crow As List(Of String) = Nothing
        Dim CrowF As List(Of String) = Nothing
        Dim Str() As List(Of String) = Nothing
        Dim T2() As List(Of String) = Nothing
        Dim T1() As List(Of String) = Nothing
        Dim P As List(Of String) = Nothing
        Dim Q As List(Of String) = Nothing

        Dim i, IND As Integer

        ' Each helper returns Nothing when its load is absent or too small, and that case then
        ' adds no row.
        Veh = Vehic(Group.Vehicle)
        SpVeh = SpVehi(Group.SpVehicle)
        Crow = Crow_(Group.Crowd)
        CrowF = CrowF_(Group.CrowdFull)
        Str = Str_(Group.SuppDis)
        T2 = T2_(Group.T2)
        T1 = T1_(Group.T1)
        P = P_(Group.EleP)
        Q = Q_(Group.EleQ)

        ' There is room for 1001 rows, and the array is trimmed to IND entries at the end.
        ReDim Arr(1000)
        If Not Veh Is Nothing Then
            Arr(IND) = Veh
            IND = IND + 1
        End If
        If Not SpVeh Is Nothing Then
            Arr(IND) = SpVeh
            IND = IND + 1
        End If
        If Not Crow Is Nothing Then
            Arr(IND) = Crow
            IND = IND + 1
        End If
        If Not CrowF Is Nothing Then
            Arr(IND) = CrowF
            IND = IND + 1
        End If
        ' The support, T2 and T1 helpers return arrays and add one row per element. T1_ always
        ' returns two slots, and a slot it left as Nothing adds no row.
        If Not Str Is Nothing Then
            For i = 0 To UBound(Str)
                Arr(IND) = Str(i)
                IND = IND + 1
            Next i
        End If
        If Not T2 Is Nothing Then
            For i = 0 To UBound(T2) Step 1
                Arr(IND) = T2(i)
                IND = IND + 1
            Next i
        End If
        If Not T1 Is Nothing Then
            For i = 0 To UBound(T1) Step 1
                If Not T1(i) Is Nothing Then
                    Arr(IND) = T1(i)
                    IND = IND + 1
                End If
            Next i
        End If
        ' Q is added before P. Row order carries no meaning, because GetForceGroup matches rows by
        ' name, not by position.
        If Not Q Is Nothing Then
            Arr(IND) = Q
            IND = IND + 1
        End If
        If Not P Is Nothing Then
            Arr(IND) = P
            IND = IND + 1
        End If
        ' With no rows at all, the caller receives Nothing rather than an empty array.
        If IND > 0 Then
            ReDim Preserve Arr(IND - 1)
        Else
            Arr = Nothing
        End If
        Return Arr
    End Function

    ''' <summary>
    ''' 获取所有工况数组组名并按荷载组合组
    ''' </summary>
    ''' <param name="Arr"></param>
    ''' <param name="Group"></param>
    ''' <remarks></remarks>
    Public Shared Sub GetForceGroup(ByVal Arr As List(Of String)(), ByVal Group As LoadGroup)

        Dim NUM, i, L As Integer
        Dim Selec() As Short
        Dim ForceName As String
        Dim k As String
        Dim UL As String

        ' Nothing and a zero-length array both mean that there are no rows to write back.
        If Arr Is Nothing Then
            Exit Sub
        End If
        If Arr.Length = 0 Then
            Exit Sub
        End If

        ' A failing step in one row is skipped and the loop goes on. For example, a flag that is
        ' not a number leaves its slot at 0 from the ReDim.
        On Error Resume Next

        NUM = UBound(Arr) + 1
        For i = 0 To NUM - 1 Step 1
            ' Each row must keep GetGroup's layout: the name at index 0 and flags at indexes 1 to
            ' 10.
            ForceName = Arr(i)(0)
            ReDim Selec(9)
            ' Selec(0) to Selec(9) map to groups 1 to 10. Blank flags count as 0.
            For L = 1 To 10 Step 1
                If Arr(i)(L) = "" Then
                    Selec(L - 1) = 0
                Else
                    Selec(L - 1) = CType(Arr(i)(L), Short)
                End If
            Next L
            ' k holds the trailing digits of the name and UL the first four. For "Support3",
            ' UL is "Supp" and k is "3", which gives ForceI(2).
            k = ForceName.Substring(ForceName.TrimEnd("0123456789".ToCharArray()).Length)
            UL = Left(ForceName, 4)
            ' The vehicle row is named by its LoadType text in Vehic, so it is matched on the
            ' whole name. Every other case is matched on its four-letter prefix.
            If Not Group.Vehicle Is Nothing AndAlso ForceName = Group.Vehicle.LoadType.ToString Then
                SetGroupID(Selec, Group.Vehicle.GroupSTR)
            ElseIf UL = "Spcl" Then
                SetGroupID(Selec, Group.SpVehicle.GroupSTR)
            ElseIf UL = "Crow" Then
                SetGroupID(Selec, Group.Crowd.GroupSTR)
            ElseIf UL = "Crof" Then
                SetGroupID(Selec, Group.CrowdFull.GroupSTR)
            ElseIf UL = "Supp" Then
                SetGroupID(Selec, Group.SuppDis.ForceI(k - 1).GroupSTR)
            ElseIf UL = "Type" Then
                ' T2 rows are named "Type1", "Type2" and so on, so the trailing number picks the
                ' GroupSTR entry. For "Type2", that is GroupSTR(1).
                SetGroupID(Selec, Group.T2.GroupSTR(k - 1))
            ElseIf UL = "MaxT" Then
                SetGroupID(Selec, Group.T1.MaxGroupSTR)
            ElseIf UL = "MinT" Then
                SetGroupID(Selec, Group.T1.MinGroupSTR)
            ElseIf UL = "EleP" Then
                SetGroupID(Selec, Group.EleP.GroupSTR)
            ElseIf UL = "EleQ" Then
                SetGroupID(Selec, Group.EleQ.GroupSTR)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' 设置力的表现点集合并生成荷载组合组
    ''' </summary>
    ''' <param name="Selec"></param>
    ''' <param name="GID"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetGroupID(ByVal Selec() As Short, ByRef GID As String)

        Dim k As Integer

        '在这之前选出的组群已重组为不带横杆的,  符号为10个数前用"/"隔开。.
        GID = ""
        ' Only a flag equal to exactly 1 adds its group. For example, Selec {0,1,0,0,1,0,0,0,0,0}
        ' gives "/2/5", and all zeros give a blank string. GID is ByRef, so the result replaces
        ' the field or property the caller passed.
        For k = 0 To 9 Step 1
            If Selec(k) = 1 Then
                GID = GID & "/" & CStr(k + 1)
            End If
        Next k
    End Sub

    ''' <summary>
    ''' 移动荷载组
    ''' </summary>
    ''' <param name="n"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function Vehic(ByVal n As Vehicle) As List(Of String)

        '获取移动荷载
        Dim Arr As List(Of String) = Nothing
        Dim i As Integer
        Dim Sel() As Integer
        Dim k As Integer

        ' A vehicle whose load type is 无 yields no row.
        If n Is Nothing Then Return Nothing


        If n.LoadType = LoadTypeID.无 Then Return Nothing
        On Error Resume Next
        ' The Integer 0 is stored as the text "0". The same layout is used by every helper: the
        ' name, then ten "0" flags.
        Arr = New List(Of String)
        Arr.Add(n.LoadType.ToString)
        For k = 1 To 10 Step 1
            Arr.Add(0)
        Next k

        ' Each number returned is used directly as a list index, so a value g sets the flag of
        ' group g. For example, {2,5} gives the row
        ' [name,"0","1","0","0","1","0","0","0","0","0"]. An index outside 1 to 10 is skipped by
        ' On Error Resume Next, and an index of 0 would overwrite the name.
        Sel = Array.ApartInteger(n.GroupSTR, True)
        If Not Sel Is Nothing Then
            For i = 0 To UBound(Sel) Step 1
                Arr.Item(Sel(i)) = 1
            Next i
        End If
        Return Arr

    End Function

    ''' <summary>
    ''' 特殊移动荷载组
    ''' </summary>
    ''' <param name="n"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function SpVehi(ByVal n As SpVehicle) As List(Of String)

        '获取移动荷载
        Dim Arr As List(Of String) = Nothing
        Dim i As Integer
        Dim Sel() As Integer
        Dim k As Integer

        ' A special vehicle yields a row only when its load type is not 无 and it has at least one
        ' P or Q force. Otherwise Arr stays Nothing.
        If n Is Nothing Then Return Nothing

        If n.LoadType = LoadTypeID.无 Then Return Nothing
        On Error Resume Next

        '荷载值为零则不返回该力名
        If n.Load.LoadForce.NumP > 0 Or n.Load.LoadForce.NumQ > 0 Then

            Arr = New List(Of String)
            Arr.Add(n.LoadType.ToString)
            For k = 1 To 10 Step 1
                Arr.Add(0)
            Next k

            Sel = Array.ApartInteger(n.GroupSTR, True)
            If Not Sel Is Nothing Then
                For i = 0 To UBound(Sel) Step 1
                    Arr.Item(Sel(i)) = 1
                Next i
            End If

        End If

        Return Arr

    End Function

    ''' <summary>
    ''' 栏杆人群荷载组
    ''' </summary>
    ''' <param name="n"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function Crow_(ByVal n As Crowd) As List(Of String)

        Dim Arr As List(Of String) = Nothing
        Dim k, i As Integer
        Dim Sel() As Integer

        If n Is Nothing Then Return Nothing
        ' A crowd narrower than 0.01 or with an intensity below 0.01 yields no row.
        If n.Width < 0.01 Then Return Nothing
        If n.Q < 0.01 Then Return Nothing



        On Error Resume Next
        Arr = New List(Of String)
        ' The row name starts with "Crow", which is the prefix GetForceGroup uses to send this row
        ' back to Group.Crowd.
        Arr.Add("Crowd")
        For k = 1 To 10 Step 1
            Arr.Add(0)
        Next k

        Sel = Array.ApartInteger(n.GroupSTR, True)
        If Not Sel Is Nothing Then
            For i = 0 To UBound(Sel) Step 1
                Arr.Item(Sel(i)) = 1
            Next i
        End If
        
        Return Arr

    End Function

    ''' <summary>
    ''' 防护栏人群荷载组
    ''' </summary>
    ''' <param name="n"></param>
    Private Shared Function CrowF_(ByVal n As CrowdFull) As List(Of String)

        Dim Arr As List(Of String) = Nothing
        Dim k, i As Integer
        Dim Sel() As Integer

        If n Is Nothing Then Return Nothing
        If n.Width < 0.01 Then Return Nothing
        If n.Q < 0.01 Then Return Nothing

        On Error Resume Next
        Arr = New List(Of String)
        ' The name starts with "Crof", the prefix GetForceGroup uses for Group.CrowdFull.
        Arr.Add("CrofFull")
        For k = 1 To 10 Step 1
            Arr.Add(0)
        Next k

        Sel = Array.ApartInteger(n.GroupSTR, True)
        If Not Sel Is Nothing Then
            For i = 0 To UBound(Sel) Step 1
                Arr.Item(Sel(i)) = 1
            Next i
        End If

        Return Arr

    End Function

    ''' <summary>
    ''' 支座反力组
    ''' </summary>
    ''' <param name="n"></param>
    Private Shared Function Str_(ByVal n As ForceSupportDis) As List(Of String)()

        Dim SSTR() As List(Of String)
        Dim i, k As Integer
        Dim Sel() As Integer

        ' Without a support object or its ForceI array, the function returns Nothing.
        If n Is Nothing Then
            Exit Function
        End If
        If n.ForceI Is Nothing Then
            Exit Function
        End If

        ' There is one row per ForceI entry, named "Support1" upward, so the name suffix minus one
        ' is the ForceI index that GetForceGroup writes to.
        ReDim SSTR(UBound(n.ForceI))

        For i = 0 To UBound(n.ForceI)
            SSTR(i) = New List(Of String)
            SSTR(i).Add("Support" & i + 1)
            For k = 1 To 10 Step 1
                SSTR(i).Add(0)
            Next k
        Next i

        ' Flags are filled in a second pass, after all rows exist. This helper has no On Error
        ' handler, so an out-of-range group number raises an error to the caller.
        For i = 0 To UBound(n.ForceI)
            Sel = Array.ApartInteger(n.ForceI(i).GroupSTR, True)
            If Not Sel Is Nothing Then
                For k = 0 To UBound(Sel) Step 1
                    SSTR(i).Item(Sel(k)) = 1
                Next k
            End If
        Next i

        Return SSTR

    End Function

    ''' <summary>
    ''' 梁桥支点反力组
    ''' </summary>
    ''' <param name="n"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function T1_(ByVal n As ForceT1) As List(Of String)()

        Dim SSTR() As List(Of String)
        Dim i As Integer
        Dim Sel() As Integer

        ' Slot 0 is reserved for the maximum case and slot 1 for the minimum case, whether or not
        ' either one is filled.
        ReDim SSTR(1)

        If Not n Is Nothing Then

            ' The row is built only when the maximum value's magnitude exceeds 0.1. Otherwise slot
            ' 0 stays Nothing.
            If Math.Abs(n.MaxT) > 0.1 Then '已经生成了作用组
                SSTR(0) = New List(Of String)
                SSTR(0).Add("MaxT")
                For i = 1 To 10 Step 1
                    '对于元素组群，先将第一个元素的值母留出
                    SSTR(0).Add(0)
                Next i

                Sel = Array.ApartInteger(n.MaxGroupSTR, True)
                If Not Sel Is Nothing Then
                    For i = 0 To UBound(Sel) Step 1
                        SSTR(0).Item(Sel(i)) = 1
                    Next i
                End If
            End If

        End If

        If Not n Is Nothing Then

            ' The same 0.1 threshold applies to the minimum value, which is kept in slot 1.
            If Math.Abs(n.MinT) > 0.1 Then '已经生成了作用组
                SSTR(1) = New List(Of String)
                SSTR(1).Add("MinT")
                For i = 1 To 10 Step 1
                    '对于元素组群，先将第一个元素的值母留出
                    SSTR(1).Add(0)
                Next i

                Sel = Array.ApartInteger(n.MinGroupSTR, True)
                If Not Sel Is Nothing Then
                    For i = 0 To UBound(Sel) Step 1
                        SSTR(1).Item(Sel(i)) = 1
                    Next i
                End If
            End If

        End If

        Return SSTR


    End Function
    ''' <summary>
    ''' 梁桥的挂索力值组
    ''' </summary>
    ''' <param name="n"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function T2_(ByVal n As ForceT2) As List(Of String)()
        Dim sTr() As List(Of String)
        Dim i, k As Integer
        Dim Sel() As Integer

        If n Is Nothing Then
            Exit Function
        End If

        If n.EleSTR Is Nothing Then
            Exit Function
        End If
        On Error Resume Next

        ' Rows follow EleSTR one for one, but their flags are read from GroupSTR at the same
        ' index.
        ReDim sTr(UBound(n.EleSTR))

        For i = 0 To UBound(n.EleSTR) Step 1
            sTr(i) = New List(Of String)
            ' The "Type" prefix and the numeric suffix are what GetForceGroup uses to find
            ' GroupSTR(suffix − 1).
            sTr(i).Add("Type" & i + 1)
            For k = 1 To 10 Step 1
                '对于元素组群，先将第一个元素的值母留出
                sTr(i).Add(0)
            Next k

            ' This is the only call that passes False as the second argument; every other helper
            ' passes True.
            Sel = Array.ApartInteger(n.GroupSTR(i), False)
            If Not Sel Is Nothing Then
                For k = 0 To UBound(Sel) Step 1
                    sTr(i).Item(Sel(k)) = 1
                Next k
            End If
        Next i

        Return sTr

    End Function

    ''' <summary>
    ''' 梁单元轴力
    ''' </summary>
    ''' <param name="n"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function P_(ByVal n As ForceElementP) As List(Of String)

        Dim k As Integer
        Dim Sel() As Integer
        Dim sTr As List(Of String)
        ' One row stands for all element axial forces, however many ForceI entries there are. No
        ' row is produced when ForceI is Nothing.
        If n Is Nothing Then
            Exit Function
        End If
        If n.ForceI Is Nothing Then
            Exit Function
        End If

        sTr = New List(Of String)

        On Error Resume Next
        sTr.Add("EleP")
        For k = 1 To 10 Step 1
            '对于元素组群，先将第一个元素的值母留出
            sTr.Add(0)
        Next k

        ' The groups come from the single GroupSTR shared by all of the element's axial forces.
        Sel = Array.ApartInteger(n.GroupSTR, True)
        If Not Sel Is Nothing Then
            For k = 0 To UBound(Sel) Step 1
                sTr.Item(Sel(k)) = 1
            Next k
        End If

        Return sTr

    End Function

    ''' <summary>
    ''' No return type is declared, so the function returns Object, which GetGroup assigns to its
    ''' List(Of String) variable.
    ''' </summary>
    Private Shared Function Q_(ByVal n As ForceElementQ)

        Dim k As Integer
        Dim Sel() As Integer
        Dim sTr As List(Of String)

        If n Is Nothing Then
            Exit Function
        End If
        If n.ForceI Is Nothing Then
            Exit Function
        End If

        ' This has the same single-row rule as P_, named "EleQ" to match the prefix checked in
        ' GetForceGroup.
        sTr = New List(Of String)
        On Error Resume Next
        sTr.Add("EleQ")
        For k = 1 To 10 Step 1
            '对于元素组群，先将第一个元素的值母留出
            sTr.Add(0)
        Next k

        Sel = Array.ApartInteger(n.GroupSTR, True)
        If Not Sel Is Nothing Then
            For k = 0 To UBound(Sel) Step 1
                sTr.Item(Sel(k)) = 1
            Next k
        End If

        Return sTr


    End Function

End Class
