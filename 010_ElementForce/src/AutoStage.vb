Imports BeamData
Imports BeamData.GetData
Imports FormSet
Imports Maths
Imports Maths.CGPoint
Imports Maths.myString
Imports Maths.Array
''' <summary>
''' 工况数据管理器
''' </summary>
''' <remarks></remarks>
Public Class AutoStage
    Private s0_Data As BeamData.Datas
    Private sideI As BeamData.PlaneSide
    Private UserID As String
    Private BeamDir As String
    Private BeamID As String
    Private RailWay As Boolean
    ''' <summary>
    ''' Every later step reads these copied fields, so they are set before CleanOldDir runs.
    ''' Building an AutoStage therefore clears the old force input folder straight away: the
    ''' matching files and the listed subfolders, together with everything inside them.
    ''' </summary>
    Sub New(ByVal Edge As BeamData.PlaneSide)
        Me.s0_Data = Edge.Datas
        sideI = Edge
        Me.UserID = Me.s0_Data.UserID
        Me.BeamDir = Me.s0_Data.BeamDir
        Me.BeamID = Me.s0_Data.BeamID
        Me.RailWay = Me.s0_Data.RailWay
        Call Me.CleanOldDir()
    End Sub

    ''' <summary>
    ''' 清除开始文件,删除原有数据
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CleanOldDir()
        If Method.Ispass(1500) = False Then Return
        ' The force input folder is found from the same user, beam directory, beam id and railway
        ' flag that GetStages uses later to read the stages back.
        Dim iDir As String = DataIO.BeamMain.GetForceInputPath(UserID, BeamDir, BeamID, RailWay)
        Dim strs() As String
        ' The search pattern comes from the language table. Directory.GetFiles without a search
        ' option looks only at the top level of the folder, so files in subfolders are not matched
        ' here.
        strs = System.IO.Directory.GetFiles(iDir, FormSet.Language.speTxt(4730))
        Dim J As Integer
        If strs IsNot Nothing Then
            For J = 0 To UBound(strs)
                System.IO.File.Delete(strs(J))
            Next
        End If
        strs = DataIO.Method.GetDirName(iDir)
        If strs IsNot Nothing Then
            For J = 0 To UBound(strs)
                ' Each full path is built by joining the base folder, a separator text from the
                ' language table and the subfolder name. A path is deleted only if it exists.
                Dim oDir As String = iDir & FormSet.Language.speTxt(4752) & strs(J)
                If System.IO.Directory.Exists(oDir) Then
                    ' DeleteAllContents removes the subfolder with all of its files and nested
                    ' folders.
                    My.Computer.FileSystem.DeleteDirectory(oDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' 工况数量
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StageCount() As Integer
    ''' <summary>
    ''' Builds the whole construction sequence. It reads the elements, and the bind groups when
    ''' GetBind is set, then sizes and writes the stages. After that it computes the girder
    ''' self-weight and, when enabled, the form-traveller loads. Last it writes the node loads, the
    ''' element loads and the final second dead load, in that order.
    ''' </summary>
    Public Sub GetStage(ByVal mainData As DataMain, ByVal GetBind As Boolean)
        If Method.Ispass(1504) = False Then Return
        Dim EleData As New DataElement(Me.sideI.Datas.SizeData)
        EleData.Input()
        Dim pBind() As BeamData.Group = Nothing
        ' When GetBind is False, pBind stays Nothing, so the bind loop below is skipped and
        ' GetBindInOut returns with no changes.
        If GetBind Then pBind = BeamData.GetData.GetGroups(Me.sideI, False)

        Dim J As Integer
        ' StageCount becomes the largest StartStage of any element. It starts from the property's
        ' current value, which is zero on a new instance.
        For J = 0 To EleData.Eles.Count - 1
            If Me.StageCount < EleData.Eles(J).StartStage Then Me.StageCount = EleData.Eles(J).StartStage
        Next
        If pBind IsNot Nothing AndAlso pBind.Length > 0 Then
            For J = 0 To UBound(pBind)
                If Me.StageCount < pBind(J).StartStage Then Me.StageCount = pBind(J).StartStage
            Next
        End If
        ' Three stages are added after the latest start stage. For example, if the largest start
        ' stage is 12, then 15 stages are created.
        Me.StageCount = Me.StageCount + 3
        Dim Stages(Me.StageCount - 1) As DataStage
        For J = 0 To UBound(Stages)
            ' Stage numbers start at 1, so Stages(J) holds stage J + 1. The in/out routines depend
            ' on this when they index with stage - 1.
            Stages(J) = New DataStage(Me.sideI.Datas.SizeData, J + 1)
            ' The in/out strings start empty because GetElementInOut and GetBindInOut test for ""
            ' to decide whether a separator is needed before the next number.
            Stages(J).Data.sEleIn = ""
            Stages(J).Data.sEleOut = ""
            Stages(J).Data.sPressIn = ""
            Stages(J).Data.sPressOut = ""
        Next
        Call GetElementInOut(Stages, EleData.Eles)
        Call GetBindInOut(Stages, pBind)

        For J = 0 To UBound(Stages)
            ' Every stage is written with the same fixed Days, t0 and ts values. Because Days is
            ' the same, GetStages later gives accumulated times that grow in equal steps.
            Stages(J).Data.Days = 15
            Stages(J).Data.t0 = 10
            Stages(J).Data.ts = 5
            Stages(J).Write()
        Next
        Dim nodeF() As ForceNodeP = Nothing
        Dim eleF() As ForceElementP = Nothing
        Dim cF() As ForceElementP = Nothing
        ' GirderForce fills nodeF and eleF by reference. Either array may come back as Nothing if
        ' no grid of that kind was found.
        Call GirderForce(Stages, EleData, Me.s0_Data.Grids, nodeF, eleF)
        ' Form-traveller loads are built only when DataID is 1 and the force magnitude is above
        ' 0.1. Because And is not short-circuit, both conditions are always evaluated.
        If Me.sideI.Datas.SizeData.DataID = 1 And Math.Abs(mainData.ForceValue) > 0.1 Then
            cF = Me.GetCantileverForce(mainData, EleData, Me.sideI.Datas.Arm)
        End If
        Call Me.WriteNodeForce(nodeF)
        ' Girder element loads and traveller loads are merged, so each stage gets a single element
        ' load record.
        Call Me.WriteStageForce(eleF, cF)
        Call Me.LastLoad(Me.StageCount, Me.s0_Data)
    End Sub
    ''' <summary>
    ''' 计算施工阶段信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetElementInOut(ByRef Stages() As DataStage, ByVal Eles As List(Of Element2D))
        If Method.Ispass(1508) Then Return
        Dim J As Integer
        For J = 0 To Eles.Count - 1
            ' A start or end stage below 1 is treated as stage 1. Element numbers are 1-based, so
            ' an element at index 4 with StartStage 3 adds "5" to Stages(2).sEleIn.
            Dim i As Integer = Math.Max(1, Eles(J).StartStage)
            Dim j1 As Integer = Math.Max(1, Eles(J).EndStage)
            If Stages(i - 1).Data.sEleIn = "" Then
                Stages(i - 1).Data.sEleIn = Stages(i - 1).Data.sEleIn & (J + 1)
            Else
                Stages(i - 1).Data.sEleIn = Stages(i - 1).Data.sEleIn & FormSet.Language.speTxt(4758) & (J + 1)
            End If
            ' An end stage beyond the last created stage is skipped, so that element is never
            ' listed as removed. The stage count is based only on start stages.
            If j1 <= UBound(Stages) + 1 Then
                If Stages(j1 - 1).Data.sEleOut = "" Then
                    Stages(j1 - 1).Data.sEleOut = Stages(j1 - 1).Data.sEleOut & (J + 1)
                Else
                    Stages(j1 - 1).Data.sEleOut = Stages(j1 - 1).Data.sEleOut & FormSet.Language.speTxt(4764) & (J + 1)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' 获取预应力管道的工况
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetBindInOut(ByRef Stages() As DataStage, ByVal Binds() As BeamData.Group)
        If Method.Ispass(1512) Then Return
        If Binds Is Nothing Then Return
        Dim J As Integer
        For J = 0 To UBound(Binds)
            ' Only a zero stage is mapped to stage 1 here. The element routine instead raises any
            ' value below 1.
            Dim i As Integer = Binds(J).StartStage
            Dim j1 As Integer = Binds(J).EndStage
            If i = 0 Then i = 1
            If j1 = 0 Then j1 = 1
            If Stages(i - 1).Data.sPressIn = "" Then
                ' The + binds tighter than &, so J + 1 is worked out first. For J = 3, "4" is
                ' appended and not "31".
                Stages(i - 1).Data.sPressIn = J + 1
            Else
                Stages(i - 1).Data.sPressIn = Stages(i - 1).Data.sPressIn & FormSet.Language.speTxt(4770) & J + 1
            End If
            If j1 <= UBound(Stages) + 1 Then
                If Stages(j1 - 1).Data.sPressOut = "" Then
                    Stages(j1 - 1).Data.sPressOut = Stages(j1 - 1).Data.sPressOut & J + 1
                Else
                    Stages(j1 - 1).Data.sPressOut = Stages(j1 - 1).Data.sPressOut & FormSet.Language.speTxt(4776) & J + 1
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' 锁定最后阶段，限制发生变化
    ''' </summary>
    ''' <param name="N0"></param>
    ''' <remarks></remarks>
    Private Sub LastLoad(ByVal N0 As Integer, ByVal S0_Data As Datas)
        ' The load record is created with N0 - 1. With 15 stages, as in GetStage, that value is
        ' 14.
        Dim EleF As New ForceBeamQ(Me.sideI.Datas.SizeData, N0 - 1)
        Dim QQ As ForceBeamQ.DataQ
        QQ = New ForceBeamQ.DataQ
        EleF.Forces = New List(Of ForceBeamQ.DataQ)
        QQ.Xi = 0
        ' A single distributed load runs the full girder length, from 0 to SumL.
        QQ.Xj = S0_Data.SizeData.SumL
        QQ.Dir = 1
        ' The absolute value is negated, so the load points the same way whether SecondDeadLoad
        ' was entered as a positive or a negative number.
        QQ.Qi = -Math.Abs(S0_Data.SizeData.SecondDeadLoad)
        QQ.ForceID = FormSet.Language.speTxt(4782)
        EleF.Forces.Add(QQ)
        EleF.Write()
    End Sub
    ''' <summary>
    ''' 悬臂端计算挂篮的受力
    ''' </summary>
    ''' <param name="n"></param>
    ''' <param name="EleData"></param>
    ''' <param name="Arms"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCantileverForce(ByVal n As DataMain, ByVal EleData As DataElement, ByVal Arms() As DataIO.ArmData) As ForceElementP()
        If Method.Ispass(1516) = False Then Return Nothing
        If Arms Is Nothing Or Math.Abs(n.ForceValue) < 0.01 Then Return Nothing
        ' The result array has fixed room for 1001 entries. Each arm position can add up to four
        ' entries, and the array is trimmed at the end.
        Dim iReault(1000) As ForceElementP
        '搜索悬臂长
        Dim i As Integer
        Dim J As Integer
        Dim K As Integer
        Dim iCount As Integer
        For i = LBound(Arms) To UBound(Arms)
            For J = LBound(Arms(i).Xi) To UBound(Arms(i).Xi)
                Dim X1 As Double = Arms(i).PierCenterX
                Dim X2 As Double = Arms(i).Xj(J)
                ' X3 is X2 mirrored about the pier centre. For example, a pier at 100 with a tip
                ' at 112 gives X3 = 88.
                Dim X3 As Double = X1 - (X2 - X1)
                ' The left-side pair is built only when X2 lies right of the pier, which makes its
                ' mirror lie to the left.
                If X3 < X1 Then
                    Dim EleI As Integer, X4 As Double
                    Dim EleID As Integer
                    For K = 0 To EleData.Eles.Count - 1
                        X4 = EleData.Eles(K).PtI(0)
                        ' The left-side element is the one whose I-end x is within 0.01 of X3.
                        ' EleI is its 1-based number and EleID is its casting stage.
                        If Math.Abs(X3 - X4) < 0.01 Then
                            EleID = EleData.Eles(K).StartStage
                            EleI = K + 1
                            Exit For
                        End If
                    Next
                    ' EleI must be at least 2 so that Eles(EleI - 2), the element before it,
                    ' exists.
                    If EleI >= 2 Then
                        Dim M0 As Integer
                        iReault(iCount) = New ForceElementP(Me.sideI.Datas.SizeData, EleID)
                        ReDim iReault(iCount).ForceI(0)
                        iReault(iCount).ForceI(0).Dir = 1
                        iReault(iCount).ForceI(0).U1 = n.ForceXi
                        iReault(iCount).ForceI(0).F = -Math.Abs(n.ForceValue)
                        iReault(iCount).ForceI(0).EleSTR = EleI
                        iReault(iCount).ForceI(0).ForceID = FormSet.Language.speTxt(4794)
                        iCount = iCount + 1
                        ' The same weight is reversed in the stage of the previous element, which
                        ' cancels the load. That stage is forced to be later than the casting
                        ' stage: with EleID 5 and a previous stage of 4, M0 becomes 6.
                        M0 = EleData.Eles(EleI - 2).StartStage
                        If M0 <= EleID Then M0 = EleID + 1
                        iReault(iCount) = New ForceElementP(Me.sideI.Datas.SizeData, M0)
                        ReDim iReault(iCount).ForceI(0)
                        iReault(iCount).ForceI(0).Dir = 1
                        iReault(iCount).ForceI(0).U1 = n.ForceXi
                        iReault(iCount).ForceI(0).F = Math.Abs(n.ForceValue)
                        iReault(iCount).ForceI(0).EleSTR = EleI
                        iReault(iCount).ForceI(0).ForceID = FormSet.Language.speTxt(4806)
                        iCount = iCount + 1
                    End If
                End If
                If X2 > Arms(i).PierCenterX Then
                    Dim EleI As Integer, X4, X5, X6 As Double
                    Dim EleID As Integer
                    For K = 0 To EleData.Eles.Count - 1
                        X4 = EleData.Eles(K).PtI(0)
                        X5 = EleData.Eles(K).PtJ(0)
                        ' On the right side, the element is matched by its J-end x against the tip
                        ' X2. X6 is that element's length.
                        If Math.Abs(X2 - X5) < 0.01 Then
                            EleID = EleData.Eles(K).StartStage
                            EleI = K + 1
                            X6 = X5 - X4
                            Exit For
                        End If
                    Next
                    If EleI < 1 OrElse EleI >= EleData.Eles.Count Then Continue For
                    Dim M0 As Integer
                    iReault(iCount) = New ForceElementP(Me.sideI.Datas.SizeData, EleID)
                    ReDim iReault(iCount).ForceI(0)
                    iReault(iCount).ForceI(0).Dir = 1
                    iReault(iCount).ForceI(0).U1 = X6 - n.ForceXi
                    iReault(iCount).ForceI(0).F = -Math.Abs(n.ForceValue)
                    iReault(iCount).ForceI(0).EleSTR = EleI
                    iReault(iCount).ForceI(0).ForceID = FormSet.Language.speTxt(4818)
                    iCount = iCount + 1
                    ' Eles(EleI) is the next element, number EleI + 1, so a matched element must
                    ' not be the last one in the list.
                    M0 = EleData.Eles(EleI).StartStage
                    If M0 <= EleID Then M0 = EleID + 1
                    iReault(iCount) = New ForceElementP(Me.sideI.Datas.SizeData, M0)
                    ReDim iReault(iCount).ForceI(0)
                    iReault(iCount).ForceI(0).Dir = 1
                    iReault(iCount).ForceI(0).U1 = X6 - n.ForceXi
                    iReault(iCount).ForceI(0).F = Math.Abs(n.ForceValue)
                    iReault(iCount).ForceI(0).EleSTR = EleI
                    iReault(iCount).ForceI(0).ForceID = FormSet.Language.speTxt(4830)
                    iCount = iCount + 1
                End If
            Next
        Next
        If iCount > 0 Then
            ' The array is trimmed to the entries actually filled. Nothing is returned when no
            ' traveller load was built.
            ReDim Preserve iReault(iCount - 1)
        Else
            iReault = Nothing
        End If
        Return iReault
    End Function
    ''' <summary>
    ''' 获取主梁的受力
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GirderForce(ByRef Stages() As DataStage, ByVal EleData As DataElement, ByVal Grids As List(Of DataIO.DataGrid), _
                            ByRef nodeF() As ForceNodeP, ByRef eleF() As ForceElementP)
        If Method.Ispass(1520) = False Then Return
        ' Both arrays start with one slot per grid. Each grid goes into exactly one of them,
        ' counted by K1 for nodes and k2 for elements, and both are trimmed afterwards.
        ReDim nodeF(Grids.Count - 1)
        ReDim eleF(Grids.Count - 1)
        Dim J As Integer
        Dim K As Integer
        Dim K1 As Integer
        Dim k2 As Integer
        For J = 0 To Grids.Count - 1
            Dim isFind As Boolean = False
            Dim nodeID As Integer
            Dim eleid As Integer
            ' The grid weight is 25 times the grid volume, rounded to one decimal through
            ' FormatNumber. For example, a volume of 2.34 gives 58.5.
            Dim G As Double = 25 * BeamData.Valume.GetGridValume(Me.sideI, Grids(J))
            G = FormatNumber(G, 1)
            Dim x1 As Double = Grids(J).X0
            For K = 0 To EleData.Nodes.NodePt.Count - 1
                ' A grid whose x is within 0.01 of a node becomes a node load. Otherwise it
                ' becomes an element load placed inside an element.
                If Math.Abs(x1 - EleData.Nodes.NodePt(K).Pt(0)) < 0.01 Then
                    nodeID = K + 1
                    isFind = True
                    Exit For
                End If
            Next
            Dim EID As Integer, E1 As Double
            If isFind Then '节点上
                For K = 0 To EleData.Eles.Count - 1
                    Dim x2 As Double = EleData.Nodes.NodePt(EleData.Eles(K).NI - 1).Pt(0)
                    Dim x3 As Double = EleData.Nodes.NodePt(EleData.Eles(K).NJ - 1).Pt(0)
                    ' A node load is assigned the start stage of the first element that has this
                    ' node at either end.
                    If Math.Abs(x1 - x2) < 0.01 Or Math.Abs(x1 - x3) < 0.01 Then
                        eleid = EleData.Eles(K).StartStage
                        Exit For
                    End If
                Next
                nodeF(K1) = New ForceNodeP(Me.sideI.Datas.SizeData, eleid)
                ReDim nodeF(K1).ForceI(0)
                nodeF(K1).ForceI(0).Dir = 1
                nodeF(K1).ForceI(0).F = -G
                nodeF(K1).ForceI(0).NodeSTR = nodeID
                nodeF(K1).ForceI(0).ForceID = FormSet.Language.speTxt(4842)
                K1 = K1 + 1
            Else
                For K = 0 To EleData.Eles.Count - 1
                    Dim x2 As Double = EleData.Nodes.NodePt(EleData.Eles(K).NI - 1).Pt(0)
                    Dim x3 As Double = EleData.Nodes.NodePt(EleData.Eles(K).NJ - 1).Pt(0)
                    If x1 > x2 And x1 < x3 Then
                        eleid = EleData.Eles(K).StartStage
                        EID = K + 1
                        E1 = FormatNumber(x1 - x2, 3)
                        E1 = Math.Abs(E1)
                        Exit For
                    End If
                Next
                eleF(k2) = New ForceElementP(Me.sideI.Datas.SizeData, eleid)
                ReDim eleF(k2).ForceI(0)
                eleF(k2).ForceI(0).Dir = 1
                eleF(k2).ForceI(0).U1 = E1
                eleF(k2).ForceI(0).F = -G
                eleF(k2).ForceI(0).EleSTR = EID
                eleF(k2).ForceI(0).ForceID = FormSet.Language.speTxt(4854)
                k2 = k2 + 1
            End If
        Next
        If K1 > 0 Then
            ReDim Preserve nodeF(K1 - 1)
        Else
            nodeF = Nothing
        End If
        If k2 > 0 Then
            ReDim Preserve eleF(k2 - 1)
        Else
            eleF = Nothing
        End If
    End Sub
    ''' <summary>
    ''' 按工况写入节点荷载
    ''' </summary>
    ''' <param name="nodeF"></param>
    ''' <remarks></remarks>
    Private Sub WriteNodeForce(ByVal nodeF() As ForceNodeP)
        If Method.Ispass(1528) = False Then Return
        If nodeF Is Nothing Then Return
        If nodeF.Length = 0 Then Return
        Dim SID(UBound(nodeF)) As String
        Dim J As Integer
        For J = 0 To UBound(nodeF)
            SID(J) = nodeF(J).StageID
        Next
        ' Each stage id is kept once, so each stage gets exactly one combined node load record.
        SID = Maths.Array.RejectSame(SID)
        Dim K As Integer
        For J = 0 To UBound(SID)
            Dim iNode As New ForceNodeP(Me.sideI.Datas.SizeData, SID(J))
            Dim N As Integer = 0
            ' All single-force entries of this stage are collected in input order into one
            ' ForceNodeP, which is then written.
            For K = 0 To UBound(nodeF)
                If nodeF(K).StageID = SID(J) Then
                    ReDim Preserve iNode.ForceI(N)
                    iNode.ForceI(N).ForceID = FormSet.Language.speTxt(4866)
                    iNode.ForceI(N) = nodeF(K).ForceI(0)
                    N = N + 1
                End If
            Next
            If N > 0 Then
                ReDim Preserve iNode.ForceI(N - 1)
                iNode.Write()
            End If
        Next
    End Sub
    ''' <summary>
    ''' 合并主梁与挂篮的单元荷载并写入
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteStageForce(ByVal ForceG() As ForceElementP, ByVal CantileverForce() As ForceElementP)
        If Method.Ispass(1524) Then Return
        ' The merge buffer holds up to 10001 records. Girder loads come first, then traveller
        ' loads.
        Dim Data(10000) As ForceElementP
        Dim J As Integer, K As Integer
        If ForceG IsNot Nothing Then
            For J = 0 To UBound(ForceG)
                Data(K) = ForceG(J)
                K = K + 1
            Next
        End If
        If CantileverForce IsNot Nothing Then
            For J = LBound(CantileverForce) To UBound(CantileverForce)
                Data(K) = CantileverForce(J)
                K = K + 1
            Next
        End If
        If K > 0 Then
            ReDim Preserve Data(K - 1)
            ' DelStageForce groups the merged records by stage and writes them.
            Call DelStageForce(Data)
        Else
            Data = Nothing
        End If
    End Sub
    ''' <summary>
    ''' 按工况写入单元荷载
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DelStageForce(ByVal Data() As ForceElementP)
        If Method.Ispass(1532) = False Then Return
        If Data Is Nothing Then Return
        If Data.Length = 0 Then Return
        Dim SID(UBound(Data)) As String
        Dim J As Integer
        For J = 0 To UBound(Data)
            SID(J) = Data(J).StageID
        Next
        ' As with node loads, repeated stage ids are collapsed, so each stage is written once with
        ' all of its element loads.
        SID = Maths.Array.RejectSame(SID)
        Dim K As Integer
        For J = 0 To UBound(SID)
            Dim iNode As New ForceElementP(Me.sideI.Datas.SizeData, SID(J))
            Dim N As Integer = 0
            For K = 0 To UBound(Data)
                If Data(K).StageID = SID(J) Then
                    ReDim Preserve iNode.ForceI(N)
                    ' Only ForceI(0) of each source record is copied. Every record built by
                    ' GirderForce and GetCantileverForce holds exactly one force.
                    iNode.ForceI(N) = Data(K).ForceI(0)
                    N = N + 1
                End If
            Next
            If N > 0 Then
                ReDim Preserve iNode.ForceI(N - 1)
                iNode.Write()
            End If
        Next
    End Sub

    ''' <summary>
    ''' 如果相同就提示错误
    ''' </summary>
    ''' <param name="StageID"></param>
    ''' <param name="LastID"></param>
    ''' <param name="NewID"></param>
    ''' <param name="ItemName"></param>
    ''' <remarks></remarks>
    Public Shared Function CompareSameDI(ByVal StageID As Integer, ByVal LastID As String, ByVal NewID As String, ByVal ItemName As String) As Boolean
        Dim Reault As Boolean = False
        ' When the new id equals the previous one, the routine shows a message with the stage
        ' number, item name and id, and returns True. Otherwise it returns False without any
        ' message.
        If NewID = LastID Then
            Dim msg As String = FormSet.Language.speTxt(4878) & StageID & _
                                FormSet.Language.speTxt(4884) & ItemName & NewID & FormSet.Language.speTxt(4892)
            MsgBox(msg)
            Reault = True
        End If
        Return Reault
    End Function

    ''' <summary>
    ''' 获取所有工况数据
    ''' </summary>
    ''' <param name="EleData">单元数据</param>
    ''' <param name="Binds">预应力数据</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetStages(ByVal EleData As DataElement, ByVal Binds As List(Of PreBind)) As DataStage()
        ' Reads back the stages written earlier and rebuilds them in order, adding up their
        ' durations.
        If Method.Ispass(1536) = False Then Return Nothing

        Dim iPath As String = DataIO.BeamMain.GetForceInputPath(EleData.UserID, EleData.BeamDir, EleData.BeamID, EleData.RailWay)
        ' The number of stages is the number of files matching the language-table pattern. Stages
        ' 1 to Num are then read, so the stage files are expected to be numbered without gaps.
        Dim strs() As String = DataIO.Method.GetFiles(iPath, FormSet.Language.speTxt(4906))
        Dim Num As Integer = 0
        If strs IsNot Nothing AndAlso strs.Length > 0 Then
            Num = UBound(strs) + 1
        Else
            Return Nothing
        End If

        Dim result(Num - 1) As DataStage

        Dim M As DataStage = Nothing
        Dim J As Integer
        For J = 0 To Num - 1
            result(J) = New DataStage(EleData.Size, J + 1)
            result(J).StageID = J + 1
            result(J).Input()
            If J > 0 Then M = result(J - 1)
            If J > 0 Then
                ' StageTime is the running total of Days. With Days 15 for every stage, the times
                ' are 15, 30, 45 and so on.
                result(J).StageTime = result(J - 1).StageTime + result(J).Data.Days
            Else
                result(J).StageTime = result(J).Data.Days
            End If
            ' GetDatas receives the previous stage, or Nothing for the first, so each stage can be
            ' built on the one before it.
            result(J).GetDatas(M, EleData, Binds)
            If Binds IsNot Nothing Then
                ' Every stage is given the same Binds list object; no separate copy is made.
                result(J).Binds = Binds
            End If
        Next
        Return result
    End Function
End Class
