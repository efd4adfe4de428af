Imports Beam.Symbol
Imports Beam.Symbol.Bar
Imports Basic.Entity.Create
Imports RebarLayout

''' <summary>
''' Sorts the bar rows of a beam's bar table into per-layer Data arrays, one array per layer or
''' region. GetZBar is the entry point: it reads each row's position codes, builds Data items
''' through GetData, trims each array to its filled length or sets it to Nothing, and fills gaps
''' by cloning related layers. It then gathers all index and diameter pairs, passes each entry
''' to CopyBar_Index across every array, and aligns right support labels with left ones. The
''' OutDiameter functions read the arrays GetZBar leaves behind, so they must run after it.
''' BarSet and Size come from the constructor and are used for every row.
''' </summary>
Public Class BarZ
    '---------------------------------------------------
    'Compile：水平梁竖向钢筋数组
    '---------------------------------------------------
    Public ArmLowXBar(), TopTopZBar(), LArmLowZBar(), RArmLowZBar(), TopUniteZBar(), TopLowZBar(), LArmTopZBar(), RArmTopZBar() As Data
    ''' <summary>
    ''' Bottom layers; when the table has no bottom bars they are cloned from the top layers, so
    ''' after a full GetZBar run both always hold bars.
    ''' </summary>
    Public LowTopZBar(), LowLowZBar() As Data
    ''' <summary>
    ''' Inner-chamfer layers; when absent, the top one is cloned from TopLowZBar and the low one
    ''' from LowTopZBar.
    ''' </summary>
    Public TopInChamferZBar(), LowInChamferZBar() As Data
    ''' <summary>
    ''' Outer-chamfer layers are always filled together from the same code, so they have equal
    ''' length or are both Nothing.
    ''' </summary>
    Public TopOutChamferZBar(), LowOutChamferZBar() As Data
    '---------------------------------------------------
    Public BarSet As SystemData.SetBar
    ''' <summary>
    ''' Passed to Bars.GetXi to turn the start and end position columns into Xi values.
    ''' </summary>
    Friend Size As DataIO.BeamSize
    Public Sub New(BarSet As SystemData.SetBar, Size As DataIO.BeamSize)
        Me.BarSet = BarSet
        Me.Size = Size
    End Sub
    ''' <summary>
    ''' Builds one Data item from row o of table i, with p as the beam length and q as the
    ''' concrete grade. It reads columns 0–7, 9 and 10; column 8 holds the position codes and is
    ''' read by GetZBar instead.
    ''' </summary>
    Private Function GetData(i As List(Of String)(), o As Integer, p As Double, q As String)
        Dim r, s As Double
        Dim TheDouble As Short, dd As Double, pp As Double, PP1 As Double, LL1 As Double, LL2 As Double, dd1 As Double, dd2 As Double
        Dim Data As Data
        '-----------------------------
        BarSectionTools.SplitAtDelimiter(i(o)(3), PP1, pp)
        ' Column 3 holds two spacings in either order; for parts 150 and 200, MaxSpace is 200
        ' and MinSpace is 150 whichever comes first.
        LL1 = System.Math.Max(CDbl(PP1), CDbl(pp))
        LL2 = System.Math.Min(CDbl(PP1), CDbl(pp))
        '-----------------------------
        BarSectionTools.SplitAtDelimiter(i(o)(4), r, s)
        '-----------------------------------
        BarSectionTools.ParseBarValues(i(o)(5), dd, dd1, dd2)
        '---------------------------------------------------------------------
        Data = New Data()
        With Data
            .BarSet = BarSet
            .Index = i(o)(0)
            .Diameter = CInt(i(o)(1))
            ' A column-2 value of 1 means a single bar; any other value gives a paired bar,
            ' laid out side by side when OverlapType is 0 and stacked otherwise.
            TheDouble = CInt(i(o)(2))
            Select Case TheDouble
                Case 1
                    .TheDouble = DoubleBarIndex.无
                Case Else
                    Select Case BarSet.OverlapType
                        Case 0
                            .TheDouble = DoubleBarIndex.水平并列
                        Case Else
                            .TheDouble = DoubleBarIndex.上下叠置
                    End Select
            End Select
            .MaxSpace = LL1
            .MinSpace = LL2
            .StartXi = Bars.GetXi(i(o)(6), Size)
            .EndXi = Bars.GetXi(i(o)(7), Size)
            .ParentID = i(o)(9)
            .Layer = GetLayer(i(o)(10))
            .BeamLength = p
            .StartAnchorLength = r
            .EndAnchorLength = s
            .StartHookHead = dd
            .EndHookHead = dd1
            ' Both ends take the third value parsed from column 5, so a bar has one hook angle
            ' for both ends.
            .StartHookAngle = dd2
            .EndHookAngle = dd2
            .Concrete = q
        End With
        ' With IndexStyle 0, a label starting with a digit gets a prefix, so "12" becomes
        ' "No.12", while "A3" is left unchanged.
        Dim sbStype As Char = Microsoft.VisualBasic.Left(Data.Index, 1)
        Select Case BarSet.IndexStyle
            Case 0
                If Asc(sbStype) >= Asc("0") And Asc(sbStype) <= Asc("9") Then
                    Data.Index = "No." & Data.Index
                End If
        End Select
        Return Data
    End Function
    ''' <summary>
    ''' Set to True when both top layers are missing. GetZBar then stops early, and nothing in
    ''' this class sets it back to False.
    ''' </summary>
    Public Property NoBar As Boolean
    ''' <summary>
    ''' Maps a column-10 layer code to a BarLayer; an empty code means the bar has no parent
    ''' layer.
    ''' </summary>
    Private Function GetLayer(i As String) As BarLayer
        Select Case i
            Case _水平并列
                Return BarLayer.水平并列
            Case _水平居中
                Return BarLayer.水平居中
            Case _之上
                Return BarLayer.之上
            Case _之下
                Return BarLayer.之下
            Case ""
                Return BarLayer.独立无父系
        End Select
    End Function
    '-------------------------------------------
    'Compile：水平梁竖向钢筋数组
    '-------------------------------------------
    Public Sub GetZBar(BarData As DataIO.DataBar, BeamLength As Double, Concrete As String, SameArms As Boolean)
        Dim i As Integer, Data0 As String()
        Dim TopTopZNum As Integer = 0
        Dim LArmLowZNum As Integer = 0
        Dim RArmLowZNum As Integer = 0
        Dim TopUniteZNum As Integer = 0
        Dim TopLowZNum As Integer = 0
        Dim LArmTopZNum As Integer = 0
        Dim RArmTopZNum As Integer = 0
        Dim LowTopZNum As Integer = 0
        Dim LowLowZNum As Integer = 0
        Dim TopInChamferZNum As Integer = 0
        Dim LowInChamferZNum As Integer = 0
        Dim TopOutChamferZNum As Integer = 0
        Dim LowOutChamferZNum As Integer = 0
        Dim bbb As String, k As Integer
        Dim lll As Integer, n As Integer, m As Integer

        ' Each buffer holds 101 slots, indexes 0–100, before trimming; the counters below
        ' track how many slots are filled.
        ReDim TopTopZBar(100)
        ReDim LArmLowZBar(100)
        ReDim RArmLowZBar(100)
        ReDim TopUniteZBar(100)
        ReDim LArmTopZBar(100)
        ReDim RArmTopZBar(100)
        ReDim TopLowZBar(100)

        ReDim LowTopZBar(100)
        ReDim LowLowZBar(100)

        ReDim TopOutChamferZBar(100)
        ReDim LowOutChamferZBar(100)
        ReDim TopInChamferZBar(100)
        ReDim TopOutChamferZBar(100)
        ReDim LowInChamferZBar(100)


        '-----------------------------
        For i = 0 To BarData.N2 - 1
            '--------------------------------------------
            bbb = BarData.Data2(i)(8)
            ' Column 8 can hold several one-character codes, so one row can enter several
            ' layers. Each layer gets its own call to GetData and so its own Data item.
            For k = 1 To Len(bbb)
                Select Case Mid(bbb, k, 1)
                    '-----------------------------------------------------
                    Case _顶层顶面通长筋
                        TopTopZBar(TopTopZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        TopTopZNum += 1
                    Case _顶层左支座筋
                        LArmLowZBar(LArmLowZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        LArmLowZNum += 1
                    Case _顶层右支座筋
                        RArmLowZBar(RArmLowZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        RArmLowZNum += 1
                    Case _顶部筋1
                        TopUniteZBar(TopUniteZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        TopUniteZNum += 1
                    Case _顶部筋2
                        TopLowZBar(TopLowZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        TopLowZNum += 1
                    Case _顶层第二排左支座筋
                        LArmTopZBar(LArmTopZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        LArmTopZNum += 1
                    Case _顶层第二排右支座筋
                        RArmTopZBar(RArmTopZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        RArmTopZNum += 1
                    Case _底部筋1
                        LowTopZBar(LowTopZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        LowTopZNum += 1
                    Case _底层底面通长筋
                        LowLowZBar(LowLowZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        LowLowZNum += 1
                    Case _上层内侧通长筋
                        TopInChamferZBar(TopInChamferZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        TopInChamferZNum += 1
                    Case _下层内侧通长筋
                        LowInChamferZBar(LowInChamferZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        LowInChamferZNum += 1
                    Case _上层外侧通长筋
                        TopOutChamferZBar(TopOutChamferZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        ' The outer-chamfer code fills both outer arrays at the same slot, so
                        ' one counter serves both.
                        LowOutChamferZBar(TopOutChamferZNum) = GetData(BarData.Data2, i, BeamLength, Concrete)
                        TopOutChamferZNum += 1
                End Select
            Next
        Next
        '-----------------------------------------------
        If TopTopZNum > 0 Then
            ' Trims the buffer to the filled count, or sets it to Nothing when empty, so later
            ' code can test for Nothing instead of counting slots.
            ReDim Preserve TopTopZBar(TopTopZNum - 1)
        Else
            TopTopZBar = Nothing
        End If
        If LArmLowZNum > 0 Then
            ReDim Preserve LArmLowZBar(LArmLowZNum - 1)
        Else
            LArmLowZBar = Nothing
        End If
        If RArmLowZNum > 0 Then
            ReDim Preserve RArmLowZBar(RArmLowZNum - 1)
        Else
            RArmLowZBar = Nothing
        End If
        If TopUniteZNum > 0 Then
            ReDim Preserve TopUniteZBar(TopUniteZNum - 1)
        Else
            TopUniteZBar = Nothing
            ' With neither TopUniteZBar nor TopTopZBar present, the sub reports the missing
            ' top bar and returns. The later arrays then keep their untrimmed 101-slot buffers
            ' or the values from the previous call.
            If TopTopZBar Is Nothing Then
                FormSet.ErrorMsg.Msg.AddMsg("梁系统中的顶部筋顶部筋1缺失")
                NoBar = True
                Exit Sub
            End If

        End If
        ' Because the early exit above guarantees that TopTopZBar or TopUniteZBar exists,
        ' TopLowZBar is always set here. That is what lets the fallbacks for LowTopZBar and
        ' TopInChamferZBar clone it without a Nothing check.
        If TopLowZNum > 0 Then
            ReDim Preserve TopLowZBar(TopLowZNum - 1)
        ElseIf TopTopZNum > 0 Then
            TopLowZBar = CType(TopTopZBar.Clone, Data())
        ElseIf TopUniteZNum > 0 Then
            TopLowZBar = CType(TopUniteZBar.Clone, Data())
        End If
        '------------------------------------------------
        If LArmTopZNum > 0 Then
            ReDim Preserve LArmTopZBar(LArmTopZNum - 1)
        Else
            LArmTopZBar = Nothing
        End If
        If RArmTopZNum > 0 Then
            ReDim Preserve RArmTopZBar(RArmTopZNum - 1)
        Else
            RArmTopZBar = Nothing
        End If
        If LowTopZNum > 0 Then
            ReDim Preserve LowTopZBar(LowTopZNum - 1)
        Else
            ' A missing bottom upper layer copies the top lower layer; the clone is a new
            ' array over the same elements.
            LowTopZBar = TopLowZBar.Clone
        End If
        ' A missing bottom face layer falls back to TopTopZBar first and then TopUniteZBar, in
        ' the same order as TopLowZBar.
        If LowLowZNum > 0 Then
            ReDim Preserve LowLowZBar(LowLowZNum - 1)
        ElseIf TopTopZNum > 0 Then
            LowLowZBar = TopTopZBar.Clone
        ElseIf TopUniteZNum > 0 Then
            LowLowZBar = TopUniteZBar.Clone
        End If
        '---------------------------------------------------------
        If TopInChamferZNum > 0 Then
            ReDim Preserve TopInChamferZBar(TopInChamferZNum - 1)
        Else
            TopInChamferZBar = TopLowZBar.Clone
        End If
        If LowInChamferZNum > 0 Then
            ReDim Preserve LowInChamferZBar(LowInChamferZNum - 1)
        Else
            LowInChamferZBar = LowTopZBar.Clone
        End If
        ' The outer-chamfer arrays have no fallback; they stay Nothing when no row carries the
        ' outer code.
        If TopOutChamferZNum > 0 Then
            ReDim Preserve TopOutChamferZBar(TopOutChamferZNum - 1)
            ReDim Preserve LowOutChamferZBar(TopOutChamferZNum - 1)
        Else
            TopOutChamferZBar = Nothing
            LowOutChamferZBar = Nothing
        End If
        '-------------------------
        '--------------------------------------------------
        ReDim Data0(1000)
        n = 0
        Data.GetBarIndex_Diameter(n, Data0, TopTopZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, LArmLowZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, RArmLowZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, TopUniteZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, TopLowZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, LArmTopZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, RArmTopZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, LowTopZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, LowLowZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, TopInChamferZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, LowInChamferZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, TopOutChamferZBar, Nothing)
        Data.GetBarIndex_Diameter(n, Data0, LowOutChamferZBar, Nothing)
        '------------------------------------------------------------
        ReDim Preserve Data0(n - 1)
        '------------------------------------------------------------
        Data0 = Maths.Array.RejectSame(Data0)
        ' lll restarts at zero for each Data0 entry and is carried through all thirteen
        ' CopyBar_Index calls in the order shown, so changing the call order changes the lll
        ' each array receives.
        For m = 0 To UBound(Data0)
            lll = 0
            BarSectionTools.CopyBar_Index(Data0(m), TopUniteZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), TopTopZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), TopLowZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), LArmTopZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), RArmTopZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), LArmLowZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), RArmLowZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), LowLowZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), LowTopZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), TopInChamferZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), LowInChamferZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), TopOutChamferZBar, lll)
            BarSectionTools.CopyBar_Index(Data0(m), LowOutChamferZBar, lll)
        Next
        '---------------------------------
        On Error Resume Next
        ' Pairs second-row support bars by position: the right bar at i takes its label from
        ' the left bar at i.
        If Not (LArmTopZBar Is Nothing) And Not (RArmTopZBar Is Nothing) Then
            ' When the arms match, a right bar with the same diameter copies the left label
            ' exactly, so "No.3" stays "No.3". A different diameter gives "No.3(RSame)".
            If SameArms Then
                For i = 0 To UBound(RArmTopZBar)
                    If RArmTopZBar(i).Diameter = LArmTopZBar(i).Diameter Then
                        RArmTopZBar(i).Index = LArmTopZBar(i).Index
                    Else
                        RArmTopZBar(i).Index = LArmTopZBar(i).Index & "(RSame)"
                    End If
                Next
            Else
                ' When the arms differ, every right label is the left label plus "Same", so
                ' "No.3" becomes "No.3Same".
                For i = 0 To UBound(RArmTopZBar)
                    RArmTopZBar(i).Index = LArmTopZBar(i).Index & "Same"
                Next
            End If
        End If
        ' Applies the same label rules to the first-row support bars.
        If Not (LArmLowZBar Is Nothing) And Not (RArmLowZBar Is Nothing) Then
            If SameArms Then
                For i = 0 To UBound(RArmLowZBar)
                    If RArmLowZBar(i).Diameter = LArmLowZBar(i).Diameter Then
                        RArmLowZBar(i).Index = LArmLowZBar(i).Index
                    Else
                        RArmLowZBar(i).Index = LArmLowZBar(i).Index & "(RSame)"
                    End If
                Next
            Else
                For i = 0 To UBound(RArmLowZBar)
                    RArmLowZBar(i).Index = LArmLowZBar(i).Index & "Same"
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' The outer diameter of the top face combines the through bars, the unite layer and both
    ''' second-row support layers, so call it only after GetZBar has run.
    ''' </summary>
    Public Function TopTopZbarOutDiameter() As Double
        TopTopZbarOutDiameter = BarSectionTools.GetMaxRoundedDiameter(TopUniteZBar, TopTopZBar, LArmTopZBar, RArmTopZBar, Nothing)
    End Function
    ''' <summary>
    ''' Reads only TopLowZBar, which a completed GetZBar always fills either directly or by
    ''' fallback.
    ''' </summary>
    Public Function TopLowZbarOutDiameter() As Double
        TopLowZbarOutDiameter = BarSectionTools.GetMaxOutDiameter(TopLowZBar)
    End Function
    ''' <summary>
    ''' The left support outer diameter combines TopUniteZBar with the left support layer;
    ''' either array may be Nothing here.
    ''' </summary>
    Public Function LArmLowZbarOutDiameter() As Double
        LArmLowZbarOutDiameter = BarSectionTools.GetMaxRoundedDiameter(TopUniteZBar, LArmLowZBar, Nothing, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' Mirrors the left support case, using the right support layer instead.
    ''' </summary>
    Public Function RArmLowZbarOutDiameter() As Double
        RArmLowZbarOutDiameter = BarSectionTools.GetMaxRoundedDiameter(TopUniteZBar, RArmLowZBar, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Reads only LowTopZBar, which GetZBar fills either directly or as a clone of TopLowZBar.
    ''' </summary>
    Public Function LowTopZbarOutDiameter() As Double
        LowTopZbarOutDiameter = BarSectionTools.GetMaxOutDiameter(LowTopZBar)
    End Function
    ''' <summary>
    ''' Reads only LowLowZBar, which GetZBar fills either directly or as a clone of a top layer.
    ''' </summary>
    Public Function LowLowZbarOutDiameter() As Double
        LowLowZbarOutDiameter = BarSectionTools.GetMaxOutDiameter(LowLowZBar)
    End Function
End Class
