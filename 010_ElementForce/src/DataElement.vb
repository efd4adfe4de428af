Imports Entity
Imports DataIO
Imports Sysdata
Imports Maths

Public Class DataElement
    Inherits DataMain
    ''' <summary>单元、单元数、节点、箍筋、竖向预应力、是否释放</summary>
    Public Eles As List(Of Element2D)
    Public EleNum As Integer
    Public Nodes As DataNodes
    Public HoopData As HoopBar
    Public vPreData As vPreStress
    Public Releave As Boolean

    Sub New(ByVal Size As BeamSize)
        MyBase.New(Size)
    End Sub
    ''' <summary>
    ''' Path of the binary element file, built from the user, directory, beam and railway
    ''' identifiers, with a trailing backslash appended.
    ''' </summary>
    ReadOnly Property DataIndex() As String
        Get
            Return DataIO.BeamMain.GetForceInputPath(UserID, BeamDir, BeamID, RailWay) & "\"
        End Get
    End Property

    ''' <summary>
    ''' Flattens the model into string tables. Array holds only the release flag as 1 or 0. ArrayA
    ''' gets one row per element: eleven fields followed by six release values, so every row has 17
    ''' entries. Rows come from the first EleNum entries of Eles, so EleNum must match the list
    ''' before this is called, and only Array is filled when EleNum is zero or less.
    ''' </summary>
    Public Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        If Not CanPrint Then Exit Sub
        Array = New List(Of String)
        If Releave Then Array.Add(1) Else Array.Add(0)
        If EleNum <= 0 Then Exit Sub
        ReDim ArrayA(EleNum - 1)
        For i As Integer = 0 To EleNum - 1
            ArrayA(i) = New List(Of String)
            Dim O As Element2D = Eles(i)
            ArrayA(i).Add(O.ID) : ArrayA(i).Add(O.NI) : ArrayA(i).Add(O.NJ) : ArrayA(i).Add(O.SecI) : ArrayA(i).Add(O.SecJ)
            ArrayA(i).Add(O.WidethI) : ArrayA(i).Add(O.WidethJ) : ArrayA(i).Add(O.WeightK) : ArrayA(i).Add(O.Type) : ArrayA(i).Add(O.StartStage) : ArrayA(i).Add(O.EndStage)
            ' The six release entries are written whether or not Releave is set; GetData reads
            ' them back only when the flag is 1.
            For j As Integer = 0 To 5 : ArrayA(i).Add(O.ReleaveID(j)) : Next
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds Eles from tables shaped the way GetArray produces them, so the column order here
    ''' must stay in step with GetArray; EleNum is not updated.
    ''' </summary>
    Public Overrides Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        If Not CanGetDATA Then Exit Sub
        If Array(0) = 1 Then Releave = True Else Releave = False
        If ArrayA Is Nothing Then Exit Sub
        Eles = New List(Of Element2D)
        For i As Integer = 0 To UBound(ArrayA)
            Dim M As New Element2D(Size)
            M.ID = ArrayA(i)(0) : M.NI = ArrayA(i)(1) : M.NJ = ArrayA(i)(2) : M.SecI = ArrayA(i)(3) : M.SecJ = ArrayA(i)(4)
            M.WidethI = ArrayA(i)(5) : M.WidethJ = ArrayA(i)(6) : M.WeightK = ArrayA(i)(7) : M.Type = ArrayA(i)(8)
            ' ReleaveID always gets six slots, left at zero when releases are off, so later code
            ' can index 0 to 5 without a check.
            M.StartStage = ArrayA(i)(9) : M.EndStage = ArrayA(i)(10) : ReDim M.ReleaveID(5)
            If Releave Then
                For j As Integer = 0 To 5 : M.ReleaveID(j) = ArrayA(i)(11 + j) : Next
            End If : Eles.Add(M)
        Next
    End Sub
    ''' <summary>
    ''' Reads the binary layout produced by Write: a count, then eleven fields per element, then the
    ''' release flag, then six Short values per element only when the flag is set. After closing the
    ''' file it loads nodes, main data, hoop bars and vertical prestress, and last sets end points
    ''' from node coordinates.
    ''' </summary>
    Public Overrides Sub Input()
        If Not CanInput Then Exit Sub
        ' Any read error moves on to the next statement, so a missing or short file leaves
        ' whatever values were already held.
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary) : Seek(2, 1) : FileGet(2, EleNum)
        If EleNum > 0 Then
            Eles = New List(Of Element2D)
            For i As Integer = 0 To EleNum - 1
                Dim M As New Element2D(Size) : With M
                    FileGet(2, .ID) : FileGet(2, .NI) : FileGet(2, .NJ) : FileGet(2, .SecI) : FileGet(2, .SecJ)
                    FileGet(2, .WidethI) : FileGet(2, .WidethJ) : FileGet(2, .WeightK) : Dim Tp As Integer : FileGet(2, Tp) : .Type = Tp
                    FileGet(2, .StartStage) : FileGet(2, .EndStage)
                End With
                Eles.Add(M)
            Next
            ' All element records come before the flag, so the flag is read only after the whole
            ' first loop.
            FileGet(2, Releave)
            For i As Integer = 0 To EleNum - 1
                ' Each element gets its own zeroed six-slot array, even when nothing is read into
                ' it.
                Dim Re(5) As Short
                If Releave Then
                    For j As Integer = 0 To 5 : FileGet(2, Re(j)) : Next
                End If : Eles(i).ReleaveID = Re.Clone()
            Next
        End If : FileClose(2)
        Nodes = New DataNodes(Size) : Nodes.Input()
        Dim Main As New DataMain(Size) : Main.Input()
        Me.HoopData = New HoopBar(Size) : Me.HoopData.Input()
        Me.vPreData = New vPreStress(Size) : Me.vPreData.Input()
        ' GetElementPt needs the nodes loaded above, so this call stays last.
        RH = Main.RH : GetElementPt()
    End Sub
    ''' <summary>
    ''' Sets each element's ID to its 1-based position and copies its end coordinates from the node
    ''' table, which is indexed by node number minus one; for example, NI = 5 reads NodePt(4).
    ''' </summary>
    Public Sub GetElementPt()
        If Not CanCal Then Exit Sub
        For i As Integer = 0 To EleNum - 1
            Eles(i).ID = i + 1
            Dim PtI As Double() = Nodes.NodePt(Eles(i).NI - 1).Pt.Clone
            Dim PtJ As Double() = Nodes.NodePt(Eles(i).NJ - 1).Pt.Clone
            Eles(i).PtI = PtI.Clone : Eles(i).PtJ = PtJ.Clone
        Next
    End Sub
    ''' <summary>
    ''' Works in two passes. The first builds sections for every 桥面单元 element so that their CenterI
    ''' and CenterJ are set. The second moves each end of every other element onto the matching
    ''' center of the first 桥面单元 element that shares that node, then builds its section. An end that
    ''' shares no node keeps its earlier point.
    ''' </summary>
    Public Sub GetElementStartSection()
        If Not CanCal Then Exit Sub
        If Eles Is Nothing Then Exit Sub
        If Eles.Count = 0 Then Exit Sub
        For i As Integer = 0 To Eles.Count - 1
            If Not Eles(i).Type = ElementType.桥面单元 Then Continue For
            Eles(i).GetStartSection(Me.HoopData, Me.vPreData) : Eles(i).R6 = Eles(i).GetR6 : Eles(i).RT6 = Eles(i).GetRT6
        Next
        For i As Integer = 0 To Eles.Count - 1
            If Eles(i).Type = ElementType.桥面单元 Then Continue For
            For j As Integer = 0 To Eles.Count - 1
                If Not Eles(j).Type = ElementType.桥面单元 Then Continue For
                ' A shared NI takes the candidate's CenterI and a shared NJ its CenterJ; Exit For
                ' keeps the first match.
                If Eles(i).NI = Eles(j).NI Then
                    Eles(i).PtI = Eles(j).CenterI : Exit For
                ElseIf Eles(i).NI = Eles(j).NJ Then
                    Eles(i).PtI = Eles(j).CenterJ : Exit For
                End If
            Next
            For j As Integer = 0 To Eles.Count - 1
                If Not Eles(j).Type = ElementType.桥面单元 Then Continue For
                If Eles(i).NJ = Eles(j).NI Then
                    Eles(i).PtJ = Eles(j).CenterI : Exit For
                ElseIf Eles(i).NJ = Eles(j).NJ Then
                    Eles(i).PtJ = Eles(j).CenterJ : Exit For
                End If
            Next
            Eles(i).GetStartSection(Me.HoopData, Me.vPreData) : Eles(i).R6 = Eles(i).GetR6 : Eles(i).RT6 = Eles(i).GetRT6
        Next
    End Sub
    ''' <summary>
    ''' Writes in the exact order Input reads; EleNum is reset from the list count first so the
    ''' header matches the records.
    ''' </summary>
    Public Overrides Sub Write()
        If Not CanOutput Then Exit Sub
        If Me.Eles IsNot Nothing Then EleNum = Me.Eles.Count Else EleNum = 0
        FileOpen(3, DataIndex, OpenMode.Binary) : FilePut(3, EleNum)
        If EleNum > 0 Then
            For i As Integer = 0 To EleNum - 1
                FilePut(3, Eles(i).ID) : FilePut(3, Eles(i).NI) : FilePut(3, Eles(i).NJ) : FilePut(3, Eles(i).SecI) : FilePut(3, Eles(i).SecJ) : FilePut(3, Eles(i).WidethI)
                FilePut(3, Eles(i).WidethJ) : FilePut(3, Eles(i).WeightK) : FilePut(3, Eles(i).Type) : FilePut(3, Eles(i).StartStage) : FilePut(3, Eles(i).EndStage)
            Next
            ' Release values follow only when the flag is True, six per element in element order.
            FilePut(3, Releave)
            If Releave Then
                For i As Integer = 0 To EleNum - 1
                    For j As Integer = 0 To 5
                        FilePut(3, Eles(i).ReleaveID(j))
                    Next
                Next
            End If
        End If : FileClose(3)
    End Sub
    ''' <summary>
    ''' Largest node number referenced by any element end, or 0 for an empty list; for example, ends
    ''' (3,4) and (4,9) give 9.
    ''' </summary>
    Shared Function GetMaxNodeNum(ByVal Eles As List(Of Element2D)) As Integer
        Dim Mm As Integer
        For i As Integer = 0 To Eles.Count - 1
            Mm = Math.Max(Mm, Eles(i).NI) : Mm = Math.Max(Mm, Eles(i).NJ)
        Next : Return Mm
    End Function
    ''' <summary>
    ''' Finds the first 桥面单元 element whose X span from PtI to PtJ holds Xk within 0.001 and returns
    ''' the bars of the nearer end section, with ties going to the J end. For example, a span from
    ''' 10 to 20 with Xk = 14 takes SectionI. Returns Nothing when no span matches.
    ''' </summary>
    Shared Function GetElementMidBar(ByVal Eles As List(Of Element2D), ByVal Xk As Double) As List(Of SecXBar)
        Dim S As List(Of Element2D) = GetBeamElement(Eles)
        Dim OutBars As List(Of SecXBar) = Nothing
        For i As Integer = 0 To S.Count - 1
            Dim Xi As Double = S(i).PtI(0) : Dim Xj As Double = S(i).PtJ(0)
            If Xk > Xi - 0.001 And Xk < Xj + 0.001 Then
                If Xk - Xi < Xj - Xk Then OutBars = S(i).SectionI.SecBar Else OutBars = S(i).SectionJ.SecBar
                Exit For
            End If
        Next : Return OutBars
    End Function
    ''' <summary>
    ''' Maps 1-based element numbers to elements of AllEle; a number outside 1 to the count is skipped
    ''' after a message naming the stage and the number.
    ''' </summary>
    Shared Function GetElements(ByVal ID() As Integer, ByVal AllEle As List(Of Element2D), ByVal StageID As Integer) As List(Of Element2D)
        If ID Is Nothing Then Return Nothing
        Dim M As New List(Of Element2D)
        For i As Integer = 0 To UBound(ID)
            If ID(i) >= 1 AndAlso ID(i) <= AllEle.Count Then
                M.Add(AllEle(ID(i) - 1))
            Else
                MsgBox("第" & StageID & "阶段的单元号" & ID(i) & "不存在!")
            End If
        Next : Return M
    End Function
    ''' <summary>
    ''' 获取在该阶段存在的单元
    ''' </summary>
    ''' <param name="LastEles">上一阶段存在的单元</param>
    ''' <param name="NewEles">新加的单元</param>
    ''' <param name="OutEles">现在已经不存在的单元</param>
    Shared Function GetStageElements(ByVal LastEles As List(Of Element2D), ByVal NewEles As List(Of Element2D), ByVal OutEles As List(Of Element2D), ByVal StageID As Integer) As List(Of Element2D)
        ' The result is the previous-stage elements plus the new ones, minus the removed ones.
        ' Remove drops only the first matching reference for each entry and ignores entries that
        ' are not present.
        Dim re As New List(Of Element2D)
        If LastEles IsNot Nothing Then For i As Integer = 0 To LastEles.Count - 1 : re.Add(LastEles(i)) : Next
        If NewEles IsNot Nothing Then For i As Integer = 0 To NewEles.Count - 1 : re.Add(NewEles(i)) : Next
        If OutEles IsNot Nothing Then For i As Integer = 0 To OutEles.Count - 1 : re.Remove(OutEles(i)) : Next
        Return re
    End Function
    ''' <summary>
    '''获取主梁单元
    ''' </summary>
    Shared Function GetBeamElement(ByVal Eles As List(Of Element2D)) As List(Of Element2D)
        Dim O As New List(Of Element2D)
        For i As Integer = 0 To Eles.Count - 1
            If Eles(i).Type = ElementType.桥面单元 Then O.Add(Eles(i))
        Next : Return O
    End Function
    ''' <summary>
    ''' Cut positions from StartX to EndX: both limits plus every 桥面单元 end X strictly between them,
    ''' merged within 0.01 and sorted ascending. For example, ends at 0, 10, 20 and 30 with limits 5
    ''' and 25 give 5, 10, 20, 25.
    ''' </summary>
    Shared Function GetSecXi(ByVal Ele As DataElement, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim Xi As Double() = GetBeamXi(Ele.Eles)
        ' Xk has room for every end X plus the two limits and is then trimmed to the M entries
        ' filled.
        Dim M As Integer : Dim Xk(UBound(Xi) + 2) As Double : Xk(M) = StartX : M += 1
        For i As Integer = 0 To UBound(Xi)
            If Xi(i) > StartX And Xi(i) < EndX Then Xk(M) = Xi(i) : M += 1
        Next : Xk(M) = EndX : M += 1 : ReDim Preserve Xk(M - 1) : Xk = Array.RejectSame(Xk, 0.01) : Array.MintoMax(Xk) : Return Xk
    End Function
    ''' <summary>
    ''' Collects the PtI and PtJ X values of every 桥面单元 element into a 10001-slot buffer, trims it,
    ''' merges values within 0.001 and sorts ascending.
    ''' </summary>
    Shared Function GetBeamXi(ByVal Eles As List(Of Element2D)) As Double()
        Dim Xk(10000) As Double, M As Integer
        For i As Integer = 0 To Eles.Count - 1
            If Eles(i).Type = ElementType.桥面单元 Then Xk(M) = Eles(i).PtI(0) : M += 1 : Xk(M) = Eles(i).PtJ(0) : M += 1
        Next : ReDim Preserve Xk(M - 1) : Xk = Array.RejectSame(Xk, 0.001) : Array.MintoMax(Xk)
        Return Xk
    End Function
    ''' <summary>
    ''' Leaves MinPt and MaxPt untouched for a null or empty list; otherwise gives the X and Y
    ''' extent over both ends of every element, with Z left at zero.
    ''' </summary>
    Shared Sub GetBoundBox(ByVal Eles As List(Of Element2D), ByRef MinPt As Double(), ByRef MaxPt As Double())
        If Eles Is Nothing Then Exit Sub
        If Eles.Count = 0 Then Exit Sub
        ReDim MinPt(2), MaxPt(2)
        MinPt(0) = Eles(0).PtI(0) : MinPt(1) = Eles(0).PtI(1) : MaxPt(0) = Eles(0).PtI(0) : MaxPt(1) = Eles(0).PtI(1)
        For i As Integer = 0 To Eles.Count - 1
            MaxPt(0) = Math.Max(MaxPt(0), Eles(i).PtI(0)) : MaxPt(1) = Math.Max(MaxPt(1), Eles(i).PtI(1))
            MinPt(0) = Math.Min(MinPt(0), Eles(i).PtI(0)) : MinPt(1) = Math.Min(MinPt(1), Eles(i).PtI(1))
            MaxPt(0) = Math.Max(MaxPt(0), Eles(i).PtJ(0)) : MaxPt(1) = Math.Max(MaxPt(1), Eles(i).PtJ(1))
            MinPt(0) = Math.Min(MinPt(0), Eles(i).PtJ(0)) : MinPt(1) = Math.Min(MinPt(1), Eles(i).PtJ(1))
        Next
    End Sub
End Class
