Imports DataIO
Imports RebarLayout

''' <summary>
''' Holds the longitudinal bar groups of one beam. GetXBar fills every group array from the
''' input rows, gives empty groups a fallback copy of another group, then ranks the indexes and
''' links child bars to their parents. The read-only diameter properties only have data to read
''' after that call.
''' </summary>
Public Class BarX

#Region "参数定义"
    Public TopLowX As DataX()                               '底筋定义数组

    Public LowTopX As DataX()                               '面筋定义数组

    Friend WebLoopXBar As DataX()                           '腰筋定义数组

    Public TopTopInWebXBar As DataX()                       '腹板顶筋
    Public LowLowInWebXBar As DataX()                       '腹板底筋
    Public TopTopXBar As DataX()                            '跨中顶筋定义数组
    Public TopLowXBars As DataX()                           '跨中下层筋
    Public LArmTopXBar As DataX()                           '左悬臂上筋
    Public RArmTopXBar As DataX()                           '右悬臂上筋
    Public LArmLowXBar As DataX()                           '左悬臂下筋
    Public RArmLowXBar As DataX()                           '右悬臂下筋
    Public LowTopXBars As DataX()                           '正弯矩区中间层筋
    Public LowLowXBar As DataX()                            '正弯矩区底筋
    Public OutWebXBar As DataX()                            '腹板侧筋
    Public InWebSideXbars As DataX()                        '腹板中一般两侧长筋
    Public InWebSideShortXbars As DataX()                   '腹板中一般两侧短筋
    Public InWebSideLongXbar As DataX                       '腹板中一般两侧长筋
    Public InWebSideLopXbars As DataX()                     '腹板侧向连接筋
    ''' <summary>
    ''' Unlike the other groups, this one is left as Nothing when no row selects it, so code
    ''' that reads it must check for Nothing.
    ''' </summary>
    Public InWebMidXBar As DataX()                          '抗剪腰引筋定义数组
    ''' <summary>
    ''' Copied into every DataX built by GetbarSet. Its IndexStyle and OverlapType also decide
    ''' the index prefix and how doubled bars are laid.
    ''' </summary>
    Friend _barSet As SystemData.SetBar                     '钢筋设置参数
    Friend _beamSize As DataIO.BeamSize                     '梁截面定义

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Only stores the settings and the section; no bar array exists until GetXBar runs.
    ''' </summary>
    Public Sub New(ByVal BarSet As SystemData.SetBar, ByVal Size As DataIO.BeamSize)
        _barSet = BarSet
        _beamSize = Size
    End Sub
#End Region

#Region "根据数据单元生成钢筋"
    ''' <summary>
    ''' Builds one DataX from row i. Column 0 is the index, 1 the diameter, 2 the single or
    ''' doubled flag, 3 the spacing pair, 4 the start and end anchorage pair, 5 the hook text, 6
    ''' and 7 the start and end positions, 9 the parent index and 10 the layer text; column 8 is
    ''' read by GetXBar instead. No return type is declared, so the result is Object and callers
    ''' cast it to DataX.
    ''' </summary>
    Public Function GetbarSet(ByVal Data As List(Of String)(), i As Integer, _
                                               ByVal BeamLength As Double, ByVal Concrete As String)
        Dim rV_Space As Double, rV_StartAnchorLength As Double, rV_EndAnchorLength As Double
        Dim rV_HookHead As Double, rV_HookHead2 As Double, rV_BendAngle As Double
        Dim rV_MaxSpace As Double, rV_MinSpace As Double
        Dim rV_SpaceA As Double, rV_SpaceB As Double
        Dim k As DataX
        Dim rV_First As Char
        ' The two spacing values may come in either order: a pair of 150 and 100 gives
        ' MaxSpace 150 and MinSpace 100.
        BarSectionTools.SplitAtDelimiter(Data(i)(3), rV_SpaceA, rV_SpaceB)
        rV_MaxSpace = Math.Max(rV_SpaceA, rV_SpaceB)
        rV_MinSpace = Math.Min(rV_SpaceA, rV_SpaceB)
        BarSectionTools.SplitAtDelimiter(Data(i)(4), rV_StartAnchorLength, rV_EndAnchorLength)
        ' The two hook lengths can differ, but both ends later get the same bend angle.
        GetHook(Data(i)(5), rV_HookHead, rV_HookHead2, rV_BendAngle)
        k = New DataX
        k.BarSet = _barSet
        k.Index = Data(i)(0)
        rV_First = Left(k.Index, 1)
        '钢筋序号以数字开头时加前缀N
        If _barSet.IndexStyle = 0 And Asc(rV_First) >= 48 And Asc(rV_First) <= 57 Then
            k.Index = "N" + k.Index
        End If
        ' The text is rounded to a whole number by CInt before being narrowed to Short.
        k.Diameter = CShort(CInt(Data(i)(1)))
        ' A value of 1 gives a single bar. Any other value doubles the bar: side by side under
        ' the 我国习惯 overlap setting, and stacked otherwise.
        Select Case CShort(CInt(Data(i)(2)))
            Case 1
                k.TheDouble = DoubleBarIndex.无
            Case Else
                If _barSet.OverlapType = SystemData.OverlapTypeID.水平并列 Then
                    k.TheDouble = DoubleBarIndex.水平并列
                Else
                    k.TheDouble = DoubleBarIndex.上下叠置
                End If
        End Select
        k.MaxSpace = rV_MaxSpace
        k.MinSpace = rV_MinSpace
        ' Positions are resolved against the section by Bars.GetXi, and then clamped below.
        k.StartXi = Bars.GetXi(Data(i)(6), _beamSize)
        k.EndXi = Bars.GetXi(Data(i)(7), _beamSize)
        k.BeamLength = BeamLength
        k.StartAnchorLength = rV_StartAnchorLength
        k.EndAnchorLength = rV_EndAnchorLength
        k.StartHookHead = rV_HookHead
        k.EndHookHead = rV_HookHead2
        k.StartHookAngle = rV_BendAngle
        k.EndHookAngle = rV_BendAngle
        k.Concrete = Concrete
        k.ParentID = Data(i)(9)
        k.Layer = GetBarLayer(Data(i)(10))
        rV_Space = k.StartHeadToSide

        ' Keeps the bar inside the beam ends. With BeamLength 6000 and a head-to-side distance
        ' of 25, a row spanning 0 to 6000 ends up spanning 25 to 5975.
        k.StartXi = Math.Max(k.StartXi, rV_Space)
        k.EndXi = Math.Min(k.EndXi, BeamLength - rV_Space)
        GetbarSet = k
    End Function

    ''' <summary>
    ''' Maps the layer text of column 10 to a BarLayer. Two different texts both give 之上, and an
    ''' empty string marks a bar with no parent.
    ''' </summary>
    Private Function GetBarLayer(i As String) As BarLayer
        Dim s As String
        s = i
        Select Case s
            Case FeatureFlags.FeatureFlags.GetString(98)
                GetBarLayer = BarLayer.水平并列
                Exit Function
            Case FeatureFlags.FeatureFlags.GetString(104)
                GetBarLayer = BarLayer.水平居中
                Exit Function
            Case FeatureFlags.FeatureFlags.GetString(110)
                GetBarLayer = BarLayer.之上
                Exit Function
        End Select
        If s = FeatureFlags.FeatureFlags.GetString(116) Then
            GetBarLayer = BarLayer.之上
        ElseIf s = "" Then
            GetBarLayer = BarLayer.独立无父系
        End If
    End Function

    ''' <summary>
    ''' Set to True when the rows hold no bar for the first group; GetXBar then stops before the
    ''' fallbacks, the index ranking and the linking.
    ''' </summary>
    Public Property NoBar As Boolean
    ''' <summary>
    ''' Sorts every row of BarData.Data1 into groups by the characters of its column 8. Each
    ''' placement is a separate DataX from its own GetbarSet call. Fallback order matters,
    ''' because later groups copy groups that may themselves be fallbacks.
    ''' </summary>
    Public Sub GetXBar(ByVal BarData As DataBar, ByVal BeamLength As Double, ByVal Concrete As String)
        Dim i As Integer, k As Integer, st As String
        Dim j1 As Integer, j2 As Integer, j3 As Integer, j4 As Integer
        Dim j5 As Integer, j6 As Integer, j7 As Integer, j8 As Integer
        Dim j9 As Integer, j10 As Integer, j11 As Integer
        Dim SideMargin As Double

        SideMargin = 0
        '初始化数组
        ReDim TopTopXBar(100)
        ReDim LArmTopXBar(100)
        ReDim RArmTopXBar(100)
        ReDim TopTopInWebXBar(100)
        ReDim TopLowX(100)
        ReDim LArmLowXBar(100)
        ReDim RArmLowXBar(100)
        ReDim LowTopX(100)
        ReDim LowLowXBar(100)
        ReDim LowLowInWebXBar(100)
        ReDim OutWebXBar(100)
        ReDim WebLoopXBar(100)
        ReDim InWebMidXBar(100)
        For i = 0 To BarData.N1 - 1
            st = BarData.Data1(i)(8)
            ' Each character of the group text is tested on its own, so a text with two group
            ' characters adds the row to two arrays.
            For k = 1 To Len(st)
                If Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(122) Then
                    TopTopXBar(j1) = GetbarSet(BarData.Data1, i, BeamLength, Concrete)
                    j1 = j1 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(128) Then
                    TopLowX(j2) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j2 = j2 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(134) Then
                    ' Cantilever rows fill the left and right arrays at the same slot from
                    ' separate GetbarSet calls, so the two sides never share a DataX.
                    LArmTopXBar(j3) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    RArmTopXBar(j3) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j3 = j3 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(140) Then
                    LArmLowXBar(j4) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    RArmLowXBar(j4) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j4 = j4 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(146) Then
                    LowTopX(j5) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j5 = j5 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(152) Then
                    LowLowXBar(j6) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j6 = j6 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(158) Then
                    TopTopInWebXBar(j7) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j7 = j7 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(164) Then
                    LowLowInWebXBar(j8) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j8 = j8 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(170) Then
                    OutWebXBar(j9) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j9 = j9 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(176) Then
                    WebLoopXBar(j10) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j10 = j10 + 1
                ElseIf Mid(st, k, 1) = FeatureFlags.FeatureFlags.GetString(182) Then
                    InWebMidXBar(j11) = CType(GetbarSet(BarData.Data1, i, BeamLength, Concrete), DataX)
                    j11 = j11 + 1
                End If
            Next k
        Next i
        ' The first group is required. Without it an error message is queued, NoBar is set,
        ' and every other array keeps its untrimmed 101 slots.
        If j1 > 0 Then
            ReDim Preserve TopTopXBar(j1 - 1)
        Else
            FormSet.ErrorMsg.Msg.AddMsg(FeatureFlags.FeatureFlags.GetString(188))
            NoBar = True
            Exit Sub
        End If
        If j2 > 0 Then
            ReDim Preserve TopLowX(j2 - 1)
        Else
            ' Array Clone copies only the array, so a fallback group holds the same DataX
            ' objects as its source group.
            TopLowX = CType(TopTopXBar.Clone, DataX())
        End If
        If j3 > 0 Then
            ReDim Preserve LArmTopXBar(j3 - 1)
            ReDim Preserve RArmTopXBar(j3 - 1)
        Else
            LArmTopXBar = CType(TopTopXBar.Clone, DataX())
            RArmTopXBar = CType(TopTopXBar.Clone, DataX())
        End If
        If j4 > 0 Then
            ReDim Preserve LArmLowXBar(j4 - 1)
            ReDim Preserve RArmLowXBar(j4 - 1)
        Else
            ' TopLowX is already settled above, so this may copy what is itself a copy of
            ' TopTopXBar.
            LArmLowXBar = CType(TopLowX.Clone, DataX())
            RArmLowXBar = CType(TopLowX.Clone, DataX())
        End If
        If j5 > 0 Then
            ReDim Preserve LowTopX(j5 - 1)
        Else
            LowTopX = CType(TopLowX.Clone, DataX())
        End If
        If j6 > 0 Then
            ReDim Preserve LowLowXBar(j6 - 1)
        Else
            LowLowXBar = CType(TopTopXBar.Clone, DataX())
        End If
        If j7 > 0 Then
            ReDim Preserve TopTopInWebXBar(j7 - 1)
        Else
            TopTopInWebXBar = CType(TopTopXBar.Clone, DataX())
        End If
        If j8 > 0 Then
            ReDim Preserve LowLowInWebXBar(j8 - 1)
        Else
            ' Uses LowLowXBar after its own fallback, which may already be the first group.
            LowLowInWebXBar = CType(LowLowXBar.Clone, DataX())
        End If
        If j9 > 0 Then
            ReDim Preserve OutWebXBar(j9 - 1)
        Else
            OutWebXBar = CType(TopLowX.Clone, DataX())
        End If
        If j10 > 0 Then
            ReDim Preserve WebLoopXBar(j10 - 1)
        Else
            ' Each fallback web bar gets its source bar's index with a fixed suffix appended.
            WebLoopXBar = CType(OutWebXBar.Clone, DataX())
            For i = 0 To UBound(WebLoopXBar)
                WebLoopXBar(i) = CopyBar(OutWebXBar(i))
                WebLoopXBar(i).Index = OutWebXBar(i).Index + FeatureFlags.FeatureFlags.GetString(212)
            Next i
        End If
        If j11 > 0 Then
            ReDim Preserve InWebMidXBar(j11 - 1)
        Else
            ' This group has no fallback. LinkParentBars and GetBarIndex_Diameter both return
            ' early on Nothing.
            InWebMidXBar = Nothing
        End If

        ' Runs after every group is final, so fallback copies are included in the index list.
        ArrangeBarIndexes()
        LinkParentBars(TopTopXBar)
        LinkParentBars(LArmTopXBar)
        LinkParentBars(RArmTopXBar)
        LinkParentBars(TopTopInWebXBar)
        LinkParentBars(TopLowX)
        LinkParentBars(LArmLowXBar)
        LinkParentBars(RArmLowXBar)
        LinkParentBars(LowTopX)
        LinkParentBars(LowLowXBar)
        LinkParentBars(LowLowInWebXBar)
        LinkParentBars(OutWebXBar)
        LinkParentBars(WebLoopXBar)
        LinkParentBars(InWebMidXBar)

    End Sub

    ''' <summary>
    ''' Makes each bar the child of an earlier bar in the same array whose Index equals its
    ''' ParentID. A parent listed after its child is not found. A child that matches several
    ''' earlier bars ends with Parent set to the last of them. Arrays of zero or one element are
    ''' left unchanged.
    ''' </summary>
    Private Sub LinkParentBars(ByRef i As DataX())
        Dim o As Integer, p As Integer
        If i Is Nothing Then Exit Sub
        If UBound(i) <= 0 Then Exit Sub
        For o = 0 To UBound(i) - 1
            For p = o + 1 To UBound(i)
                If i(p).ParentID = i(o).Index Then
                    ' The child list is created on first use, so bars without children keep
                    ' Child as Nothing.
                    If i(o).Child Is Nothing Then i(o).Child = New System.Collections.Generic.List(Of Data)
                    If Not i(o).Child.Contains(i(p)) Then i(o).Child.Add(i(p))
                    i(p).Parent = i(o)
                End If
            Next p
        Next o
    End Sub

    ''' <summary>
    ''' Returns a separate member-wise copy of one bar.
    ''' </summary>
    Private Shared Function CopyBar(ByVal Source As DataX) As DataX
        Return CType(GetType(Object).GetMethod("MemberwiseClone", System.Reflection.BindingFlags.NonPublic Or _
                     System.Reflection.BindingFlags.Instance).Invoke(Source, Nothing), DataX)
    End Function

    ''' <summary>
    ''' Gathers the indexes of all groups and removes repeats. It then calls CopyBar_Index once per
    ''' distinct index on six groups, with a counter m that restarts at 0 for each index and
    ''' carries across the six calls.
    ''' </summary>
    Private Sub ArrangeBarIndexes()
        ' Room for 1001 indexes across all groups; k counts how many are filled.
        Dim st(1000) As String, k As Integer
        Dim n As Integer, m As Integer

        GetBarIndex_Diameter(k, st, TopTopXBar)
        GetBarIndex_Diameter(k, st, TopLowX)
        ' Only the left cantilever indexes are collected; the right array is passed only so it
        ' is resized to the left one's length.
        GetBarIndex_Diameter(k, st, LArmTopXBar, RArmTopXBar)
        GetBarIndex_Diameter(k, st, LArmLowXBar, RArmLowXBar)
        GetBarIndex_Diameter(k, st, LowTopX)
        GetBarIndex_Diameter(k, st, LowLowXBar)
        GetBarIndex_Diameter(k, st, TopTopInWebXBar)
        GetBarIndex_Diameter(k, st, LowLowInWebXBar)
        GetBarIndex_Diameter(k, st, OutWebXBar)
        GetBarIndex_Diameter(k, st, WebLoopXBar)
        GetBarIndex_Diameter(k, st, InWebMidXBar)
        ' Trims the unused slots before RejectSame, so no empty entries reach it.
        ReDim Preserve st(k - 1)

        st = Maths.Array.RejectSame(st)


        ' An index found in several groups is handled once here, since repeats were removed.
        For n = 0 To UBound(st)
            m = 0
            BarSectionTools.CopyBar_Index(st(n), TopTopXBar, m)
            BarSectionTools.CopyBar_Index(st(n), TopLowX, m)
            BarSectionTools.CopyBar_Index(st(n), LowLowXBar, m)
            BarSectionTools.CopyBar_Index(st(n), LowTopX, m)
            BarSectionTools.CopyBar_Index(st(n), OutWebXBar, m)
            BarSectionTools.CopyBar_Index(st(n), WebLoopXBar, m)
        Next n
    End Sub

    ''' <summary>
    ''' Writes the Index of every non-Nothing bar of BarsA into Index at position N and advances
    ''' N, which the caller reuses across calls. BarsB is only resized by reference to the
    ''' length of BarsA; its indexes are not collected.
    ''' </summary>
    Public Shared Sub GetBarIndex_Diameter(ByRef N As Integer, ByRef Index As String(), ByVal BarsA As DataX(), _
                                           Optional ByRef BarsB As DataX() = Nothing)
        Dim x As Integer
        If BarsA Is Nothing Then Exit Sub
        If BarsB IsNot Nothing Then ReDim Preserve BarsB(UBound(BarsA))
        For x = 0 To UBound(BarsA)
            If BarsA(x) IsNot Nothing Then
                Index(N) = BarsA(x).Index
                N = N + 1
            End If
        Next x
    End Sub
#End Region

#Region "生成腰筋"
    Public Sub GetOutDiameter(ByVal Zbar As BarZ, ByVal WebBar As BarHoop)
        Dim TTB As Double, TLB As Double, LLB As Double, RLB As Double, LTB As Double, LLLB As Double, b As Double
        TTB = Zbar.TopTopZbarOutDiameter
        TLB = Zbar.TopLowZbarOutDiameter
        LLB = Zbar.LArmLowZbarOutDiameter
        RLB = Zbar.RArmLowZbarOutDiameter
        LTB = Zbar.LowTopZbarOutDiameter
        LLLB = Zbar.LowLowZbarOutDiameter
        b = WebBar.HoopBarOutDiameter
    End Sub

    ''' <summary>
    ''' Reads a hook text as numbers. The first is the hook length for both ends; a later value
    ''' above 40 becomes the bend angle, and any other later value replaces the second hook
    ''' length. Tokens 10 and 135 give lengths 10 and 10 with angle 135; tokens 10 and 5 give
    ''' lengths 10 and 5 with angle 0.
    ''' </summary>
    Public Shared Sub GetHook(ByVal Data As String, ByRef HookL1 As Double, ByRef HookL2 As Double, _
                    ByRef HookAngle As Double)
        Dim st As String(), k As Integer
        st = Maths.Array.SeparateSimpleStrings(Data)
        HookL1 = st(0)
        HookL2 = HookL1
        HookAngle = 0
        For k = 1 To UBound(st)
            ' The string token is converted and compared with 40 as a number.
            If st(k) > 40 Then
                HookAngle = st(k)
            Else
                HookL2 = st(k)
            End If
        Next k
    End Sub
#End Region

#Region "计算钢筋直径"
    ''' <summary>
    ''' Largest rounded diameter over the top group and the left cantilever top group; the right
    ''' cantilever is not included.
    ''' </summary>
    Public ReadOnly Property TopTopXBarDiameter() As Double
        Get
            Return BarSectionTools.GetMaxRoundedDiameter(TopTopXBar, LArmTopXBar, Nothing, Nothing, Nothing)
        End Get
    End Property

    Public ReadOnly Property TopLowXBarDiameter() As Double
        Get
            Return BarSectionTools.GetMaxRoundedDiameter(TopLowX, LArmLowXBar, Nothing, Nothing, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the top and bottom properties, this takes the outer diameter of one group only.
    ''' </summary>
    Public ReadOnly Property LowTopXBarDiameter() As Double
        Get
            Return BarSectionTools.GetMaxOutDiameter(LowTopX)
        End Get
    End Property

    ''' <summary>
    ''' Bottom bars are combined with the left cantilever lower bars, not with LowTopX.
    ''' </summary>
    Public ReadOnly Property LowLowXBarDiameter() As Double
        Get
            Return BarSectionTools.GetMaxRoundedDiameter(LowLowXBar, LArmLowXBar, Nothing, Nothing, Nothing)
        End Get
    End Property

    Public ReadOnly Property OutWebSideXBarDiameter() As Double
        Get
            Return BarSectionTools.GetMaxOutDiameter(OutWebXBar)
        End Get
    End Property
    ''' <summary>
    ''' Reads WebLoopXBar, which may be a suffixed copy of OutWebXBar when no row selected that
    ''' group.
    ''' </summary>
    Public ReadOnly Property InWebSideXBarDiameter() As Double
        Get
            Return BarSectionTools.GetMaxOutDiameter(WebLoopXBar)
        End Get
    End Property

#End Region

End Class
