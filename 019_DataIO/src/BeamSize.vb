Imports System.Math
Imports SystemData
Imports FormSet
''' <summary>
''' Holds one beam's sizing data and derives its span geometry. DataID selects the layout: 0 keeps
''' one height InputBeamH and reads span lengths from the BeamLength text, while any other value
''' keeps one LowCurve record per span. Input and Write move the fields to and from the binary file.
''' GetArray and GetData(lists) move them to and from string lists. GetData() must then run to fill
''' SpansL, SumL and the position arrays that the later queries use.
''' </summary>
Public Class BeamSize
    Implements IData

    '梁结构类型
    Public Type As StructureType
    '架梁方式
    Public ConMethod As ConstructionMethod
    '梁混凝土标号
    Public Concrete As SystemData.ConcreteID
    '全梁长度
    Public BeamLength As String
    '梁顶面材料
    Public TopMaterial As BeamTopMaterial
    '道槽宽
    Public TopWideth As Double
    '梁支点左侧到梁体左边缘的距离
    Public LeftGap As Double
    '梁支点右侧到梁体右边缘的距离
    Public RightGap As Double
    '轨顶至梁顶的距离
    Public TrackToTop As Double
    'PTD实体梁段编码
    Public SolidifyStr As String
    ''' <summary>
    ''' Filled at the end of Input by passing SolidifyStr to Maths.Array.ApartInteger, so it is only
    ''' current after a file read.
    ''' </summary>
    Public SolidifyID() As Integer
    '下楔形体的高
    Public WedgeHY As Double
    '下楔形体的长X和宽Z
    Public WedgeLX As Double
    Public WedgeWZ As Double

    '%%%以下数据不是梁段数据，但存储在梁段数据中，为了兼容性保留
    '二期恒载在梁支点截面的重度,KN/M2,不同支点不同
    Public SecondDeadLoad As Double
    '支座左距离端头距离
    Public LeftSupportToSide As Double
    '支座右距离端头距离
    Public RightSupportToSide As Double
    '非跨径结构,保存梁高
    Public InputBeamH As Double
    '下缘线数组,存储所有段箱梁下缘线数据,用于荷载计算显示
    Public LowCurve() As BeamLowCurve
    '梁段全部最大梁高
    Public MaxBeamH As Double
    '梁段的最小梁高
    Public MinBeamH As Double
    '梁段最大桥墩跨径
    Public MaxSpansL As Double

    '支座墩ID
    Public PierStartString As String
    '支座墩ID
    Public PierString() As String

    '梁段左侧梁高
    Public BeamLeftH() As Double
    '梁段右侧梁高
    Public BeamRightH() As Double
    '左支座截面高
    Public SupportLH() As Double
    '右支座截面高
    Public SupportRH() As Double
    ''' <summary>
    ''' Set to InputBeamH in the single-height layout, otherwise to H1 of the first and of the last
    ''' LowCurve, in both Input and GetData().
    ''' </summary>
    Public LeftSideHeight As Double
    Public RightSideHeight As Double

    Public SupportNum As Integer
    '特殊点梁段数,必须连续   
    Public SpecialXNum As Integer
    '特殊点梁段坐标,必须连续
    Public SpecialXi() As Double
    ''' <summary>
    ''' Start and end X of each span, filled by GetData() from 0 at the left end of the first span.
    ''' The spans are contiguous, so SpanXJ(n) equals SpanXI(n+1), and GetSpanLength searches these
    ''' pairs.
    ''' </summary>
    Public SpanXI() As Double
    Public SpanXJ() As Double
    Public topHI() As Double
    Public topHJ() As Double

    '桥墩坐标它们平均分布在所有梁段上，梁段总数比桥墩数量多1，桥墩在每跨相同位置，既端墩在梁端，也有桥墩延长的情况，且支座左右间隙是常数，在支座具有角度时，支座坐标实际上为1/2处，不是梁段的中心。
    Public PierCenterX() As Double
    Public MidPierCenterX() As Double
    ''' <summary>
    ''' Set by Input, GetArray, GetData(lists) and GetData(). It sizes every per-span array, and
    ''' PierCenterX has one more entry than it.
    ''' </summary>
    Public SpanNum As Integer
    '所有梁段长度数组
    Public SpansL() As Double
    ''' <summary>
    ''' Sum of SpansL, reset and rebuilt only by GetData().
    ''' </summary>
    Public SumL As Double

    ''' <summary>
    ''' Rabbet coordinates are only stored, written and exchanged, at positions 12 to 15 of Array0.
    ''' </summary>
    Public LeftRabbetX As Double
    Public LeftRabbetY As Double
    Public RightRabbetX As Double
    Public RightRabbetY As Double

    ''' <summary>
    ''' Together with BeamDir, BeamID and RailWay this forms FileName. With the parameterless
    ''' constructor, all four stay unset until assigned.
    ''' </summary>
    Public UserID As String
    Public Sub New()
    End Sub
    '梁体所在目录
    Public BeamDir As String
    '控制梁段编号
    Public BeamID As String
    ''' <summary>
    ''' GetBeamDirID splits a path at its first backslash, so it gets BeamDir and BeamID back from
    ''' this value only when BeamDir itself holds no backslash.
    ''' </summary>
    Public ReadOnly Property BeamFileID() As String
        Get
            Return BeamDir & "\" & BeamID
        End Get
    End Property
    '公路铁路
    Public RailWay As Boolean
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean)
        Me.UserID = UserID
        Me.BeamDir = BeamDir
        Me.BeamID = BeamID
        Me.RailWay = RailWay
    End Sub
    Private mStartPierMile As Double
    Public Property StartPierMile() As Double
        Get
            Return mStartPierMile
        End Get
        Set(ByVal value As Double)
            mStartPierMile = value
        End Set
    End Property

    '数据文件名
    Public Overridable ReadOnly Property FileName() As String Implements IData.FileName
        Get
            ' The size record xy寸 inside the beam folder, the name under which Main.DownForceInput
            ' fetches it from the server.
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "\xy寸"
        End Get
    End Property

    '返回整个梁体的跨径组成,只含数字，逗号分隔
    Public Function GetSpanCompose() As String
        ' Needs GetData() to have filled SpansL with SpanNum of at least 1. The first span is
        ' written as stored and later spans are cut to whole numbers by Int. For SpansL {32.6,
        ' 24.7} the result is "32.6,24m".
        Dim n As Integer, m As String
        m = SpansL(0)
        If SpanNum > 1 Then
            For n = 1 To SpanNum - 1
                m = m & "," & Int(SpansL(n))
            Next
        End If
        Return m & "m"
    End Function

    '描述碎段形态
    Public Function GetBeamTypeString() As String
        Dim ConMentod As String
        If Type = StructureType.钢筋砼结构 Then
            ConMentod = "空心板梁"
        Else
            ConMentod = "单箱单室梁"
        End If
        ' Only DataID 1 replaces the literal "Array" prefix, while any non-zero DataID counts as
        ' the per-span layout elsewhere in the class.
        Dim Compose As String = "Array"
        If DataID = 1 Then
            Compose = "碎段"
        End If
        If SpanNum = 1 Then
            ' The function name serves as a local here and is then prefixed with the text chosen
            ' from Type.
            GetBeamTypeString = Compose & "设计一跨简支箱梁"
        Else
            GetBeamTypeString = Compose & "设计一联" & "跨" & "简支箱梁"
        End If
        Return ConMentod & GetBeamTypeString
    End Function

    '提供和IData 一样的读入梁段数据
    Friend Overridable Sub GetArray(ByRef Array0 As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        ' Array0 is a fresh list in fixed order: the four enumerations by name at 0 to 3, numbers
        ' at 4 to 18, BeamLength at 19 and a mode entry at 20. GetData(lists) reads the same
        ' indexes, so both must change together.
        Array0 = New List(Of String)
        Array0.Add(Type.ToString)
        Array0.Add(ConMethod.ToString)
        Array0.Add(Concrete.ToString)
        Array0.Add(TopMaterial.ToString)

        Array0.Add(CStr(TrackToTop))
        Array0.Add(CStr(TopWideth))
        Array0.Add(CStr(SecondDeadLoad))
        Array0.Add(CStr(LeftGap))
        Array0.Add(CStr(RightGap))
        Array0.Add(CStr(WedgeHY))
        Array0.Add(CStr(WedgeLX))
        Array0.Add(CStr(WedgeWZ))

        Array0.Add(CStr(LeftRabbetX))
        Array0.Add(CStr(LeftRabbetY))
        Array0.Add(CStr(RightRabbetX))
        Array0.Add(CStr(RightRabbetY))
        Array0.Add(SolidifyStr)
        Array0.Add(CStr(LeftSupportToSide))
        Array0.Add(CStr(RightSupportToSide))
        Array0.Add(Me.BeamLength)
        ' In the single-height layout, index 20 carries InputBeamH and ArrayA is left as the
        ' caller passed it. ArrayA is also left alone when LowCurve is empty.
        If DataID = 0 Then
            Array0.Add(CStr(InputBeamH))
        Else
            If LowCurve IsNot Nothing AndAlso LowCurve.Length > 0 Then
                ' Overwrites SpanNum from the number of LowCurve records as a side effect of
                ' building the lists.
                SpanNum = UBound(LowCurve) + 1
                ReDim ArrayA(SpanNum - 1)
                For n As Integer = 0 To SpanNum - 1
                    ArrayA(n) = New List(Of String)
                    ' Each span list holds eight entries in the order A1, A2, A3, A4, H1, H2, H3,
                    ' CurveType. GetData(lists) reads them back by the same positions.
                    ArrayA(n).Add(CStr(LowCurve(n).A1))
                    ArrayA(n).Add(CStr(LowCurve(n).A2))
                    ArrayA(n).Add(CStr(LowCurve(n).A3))
                    ArrayA(n).Add(CStr(LowCurve(n).A4))
                    ArrayA(n).Add(CStr(LowCurve(n).H1))
                    ArrayA(n).Add(CStr(LowCurve(n).H2))
                    ArrayA(n).Add(CStr(LowCurve(n).H3))
                    ArrayA(n).Add(CStr(LowCurve(n).CurveType))
                Next
            End If
            ' The empty entry keeps Array0 at 21 entries in both layouts.
            Array0.Add("") '支座左右放置
        End If
    End Sub
    '提供和IData 一样的读入梁段数据
    Private Sub IData_GetArray(ByRef Array0 As System.Collections.Generic.List(Of String), ByRef ArrayA() As System.Collections.Generic.List(Of String), Optional ByRef ArrayB() As System.Collections.Generic.List(Of String) = Nothing) Implements IData.GetArray
        GetArray(Array0, ArrayA, ArrayB)
    End Sub

    Friend Overridable Sub GetData(ByVal Array0 As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        ' With errors resumed, an entry that is missing or fails CDbl skips only its own
        ' assignment, so that field keeps its previous value.
        On Error Resume Next
        ' Each enumeration is found by trying its numeric values in turn until the name matches
        ' Array0. The ranges are 0 to 4, 0 to 3, 0 to 10 and 0 to 1. When no name matches, the
        ' field keeps the last value tried.
        For n = 0 To 4
            Type = n
            If Type.ToString = Array0(0) Then Exit For
        Next
        For n = 0 To 3
            ConMethod = n
            If ConMethod.ToString = Array0(1) Then Exit For
        Next
        For n = 0 To 10
            Concrete = n
            If Concrete.ToString = Array0(2) Then Exit For
        Next
        For n = 0 To 1
            TopMaterial = n
            If TopMaterial.ToString = Array0(3) Then Exit For
        Next

        TrackToTop = CDbl(Array0(4))
        TopWideth = CDbl(Array0(5))
        SecondDeadLoad = CDbl(Array0(6))
        LeftGap = CDbl(Array0(7))
        RightGap = CDbl(Array0(8))
        WedgeHY = CDbl(Array0(9))
        WedgeLX = CDbl(Array0(10))
        WedgeWZ = CDbl(Array0(11))

        LeftRabbetX = CDbl(Array0(12))
        LeftRabbetY = CDbl(Array0(13))
        RightRabbetX = CDbl(Array0(14))
        RightRabbetY = CDbl(Array0(15))
        SolidifyStr = Array0(16)
        LeftSupportToSide = CDbl(Array0(17))
        RightSupportToSide = CDbl(Array0(18))
        BeamLength = Array0(19)
        If DataID = 0 Then
            InputBeamH = CDbl(Array0(20))
        Else
            ' SpanNum follows the number of span lists. When ArrayA is Nothing, LowCurve and
            ' SpanNum keep their earlier contents.
            If Not ArrayA Is Nothing Then
                SpanNum = UBound(ArrayA) + 1
                ReDim LowCurve(SpanNum - 1)
                For n = 0 To SpanNum - 1
                    LowCurve(n) = New BeamLowCurve
                    LowCurve(n).A1 = CDbl(ArrayA(n)(0))
                    LowCurve(n).A2 = CDbl(ArrayA(n)(1))
                    LowCurve(n).A3 = CDbl(ArrayA(n)(2))
                    LowCurve(n).A4 = CDbl(ArrayA(n)(3))
                    LowCurve(n).H1 = CDbl(ArrayA(n)(4))
                    LowCurve(n).H2 = CDbl(ArrayA(n)(5))
                    LowCurve(n).H3 = CDbl(ArrayA(n)(6))
                    LowCurve(n).CurveType = CDbl(ArrayA(n)(7))
                Next
            End If
        End If
    End Sub
    Private Sub IData_GetData(ByVal Array0 As System.Collections.Generic.List(Of String), ByVal ArrayA() As System.Collections.Generic.List(Of String), Optional ByVal ArrayB() As System.Collections.Generic.List(Of String) = Nothing) Implements IData.GetData
        GetData(Array0, ArrayA, ArrayB)
    End Sub

    Public Overridable Sub Input() Implements IData.Input
        ' A missing file leaves every field as it was, including the defaults applied further
        ' down.
        If (IO.File.Exists(FileName) = False) Then
            Exit Sub
        End If

        On Error Resume Next
        ' The file is read through VB file number 2 and written through number 3. The read order
        ' below must match Write field for field, and it differs from the Array0 order.
        FileOpen(2, FileName, OpenMode.Binary)
        Dim n As Integer
        ' VB binary file positions start at 1, so this reads from the beginning of the file.
        Seek(2, 1)

        ' DataID comes first because it decides which branch of the record follows.
        FileGetObject(2, DataID)
        FileGetObject(2, Type)
        FileGetObject(2, ConMethod)
        FileGetObject(2, Concrete)
        FileGetObject(2, BeamLength)
        FileGetObject(2, TopWideth)
        FileGetObject(2, TrackToTop)
        FileGetObject(2, WedgeHY)
        FileGetObject(2, WedgeLX)
        FileGetObject(2, WedgeWZ)

        FileGetObject(2, SecondDeadLoad)
        FileGetObject(2, LeftGap)
        FileGetObject(2, RightGap)
        FileGetObject(2, LeftSupportToSide)
        FileGetObject(2, RightSupportToSide)

        FileGetObject(2, LeftRabbetX)
        FileGetObject(2, LeftRabbetY)
        FileGetObject(2, RightRabbetX)
        FileGetObject(2, RightRabbetY)
        FileGetObject(2, SolidifyStr)
        ' For a Double, Nothing compares equal to 0, so a stored width of 0 becomes 10.
        If TopWideth = Nothing Then
            TopWideth = 10
        End If

        If DataID = 0 Then
            FileGetObject(2, InputBeamH)
            MaxBeamH = InputBeamH
            LeftSideHeight = InputBeamH
            RightSideHeight = InputBeamH
        Else
            FileGetObject(2, SpanNum)
            ' SpansL is only sized here; its values come from GetData().
            ReDim SpansL(SpanNum - 1)
            ReDim LowCurve(SpanNum - 1)
            ' The extreme starting values make the first H1, H2 and H3 read replace them.
            MaxBeamH = -9999
            MinBeamH = 9999
            For n = 0 To SpanNum - 1
                LowCurve(n) = New BeamLowCurve
                FileGetObject(2, LowCurve(n).A1)
                FileGetObject(2, LowCurve(n).A2)
                FileGetObject(2, LowCurve(n).A3)
                FileGetObject(2, LowCurve(n).A4)
                FileGetObject(2, LowCurve(n).H1)
                FileGetObject(2, LowCurve(n).H2)
                FileGetObject(2, LowCurve(n).H3)
                FileGetObject(2, LowCurve(n).CurveType)
                MaxBeamH = Max(MaxBeamH, LowCurve(n).H1)
                MaxBeamH = Max(MaxBeamH, LowCurve(n).H2)
                MaxBeamH = Max(MaxBeamH, LowCurve(n).H3)
                MinBeamH = Min(MinBeamH, LowCurve(n).H1)
                MinBeamH = Min(MinBeamH, LowCurve(n).H2)
                MinBeamH = Min(MinBeamH, LowCurve(n).H3)
            Next
            ' Needs at least one span record. With SpanNum 0 these lookups fail and the error is
            ' skipped.
            LeftSideHeight = LowCurve(0).H1
            RightSideHeight = LowCurve(SpanNum - 1).H1
        End If

        ' TopMaterial sits after the layout-dependent block in both Input and Write.
        FileGetObject(2, TopMaterial)
        FileClose(2)


        SolidifyID = Maths.Array.ApartInteger(SolidifyStr, True)
        ' As with TopWideth, a stored 0 gap is replaced, here by 0.05.
        If LeftGap = Nothing Then
            LeftGap = 0.05
        End If
        If RightGap = Nothing Then
            RightGap = 0.05
        End If
    End Sub
    Public Sub CheckData(ByVal Msg As FormSet.ShowMsg)
        ' The flag is cleared first, so it reflects only this check. Call GetData() beforehand so
        ' SpanNum and SpansL are current.
        Msg.DataFatalErr = False
        ' A missing second dead load only adds a message and does not set the fatal flag.
        If Math.Abs(SecondDeadLoad) = 0 Then

            Msg.AddMsg("二期恒载未输入", False)
        End If
        If DataID = 0 Then
            ' A height below 0.1 is reported as not entered.
            If InputBeamH < 0.1 Then
                Msg.AddMsg("没有输入梁高", False)
                Msg.DataFatalErr = True
            End If
        Else
            For n = 0 To SpanNum - 1
                ' In the per-span layout a negative value marks a missing entry, and zero is
                ' accepted. A1 and A4 are not checked.
                If LowCurve(n).A2 < 0 Then
                    Msg.AddMsg("没有输入第" & n + 1 & "孔前翼缘宽", False)
                    Msg.DataFatalErr = True
                End If
                If LowCurve(n).A3 < 0 Then
                    Msg.AddMsg("没有输入第" & n + 1 & "孔后翼缘宽", False)
                    Msg.DataFatalErr = True
                End If
                If LowCurve(n).H1 < 0 Then
                    Msg.AddMsg("没有输入第" & n + 1 & "孔支座处梁高度", False)
                    Msg.DataFatalErr = True
                End If
                If LowCurve(n).H2 < 0 Then
                    Msg.AddMsg("没有输入第" & n + 1 & "孔1/4梁高度", False)
                    Msg.DataFatalErr = True
                End If
                If LowCurve(n).H3 < 0 Then
                    Msg.AddMsg("没有输入第" & n + 1 & "孔跨中梁高度", False)
                    Msg.DataFatalErr = True
                End If
            Next
        End If

        If SpanNum = 0 Then
            Msg.AddMsg("没有输入支座中心L", False)
            Msg.DataFatalErr = True
        Else
            For n = 0 To SpanNum - 1
                ' Span lengths under 1 are reported as missing. For example, 0.5 fails and 1
                ' passes.
                If SpansL(n) < 1 Then
                    Msg.AddMsg("没有输入第" & n + 1 & "个支座中心L", False)
                    Msg.DataFatalErr = True
                End If
            Next
        End If

        If LeftSupportToSide = 0 Then
            Msg.AddMsg("没有控制左支座E41", False)
            Msg.DataFatalErr = True
        End If
        If RightSupportToSide = 0 Then
            Msg.AddMsg("没有控制右支座E41", False)
            Msg.DataFatalErr = True
        End If

        ' The pass message is added only when no check above set the fatal flag.
        If Not Msg.DataFatalErr Then
            Msg.AddMsg("数据预检合格", False)
        End If
    End Sub
    Public Sub Input(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing) Implements IData.Input
        ' Reads the file first, then fills the lists from the fields just read.
        Input()
        GetArray(Array, ArrayA, ArrayB)
    End Sub

    Private mDataID As String
    ''' <summary>
    ''' Held as a String but compared with the numbers 0 and 1 throughout. VB converts it to a
    ''' number for those comparisons.
    ''' </summary>
    Public Property DataID As String Implements IData.DataID
        Get
            Return mDataID
        End Get
        Set(ByVal value As String)
            mDataID = value
        End Set
    End Property
    Public Overridable Sub Write() Implements IData.Write
        On Error Resume Next

        ' Before saving the per-span layout, the support distances are taken from A1 of the first
        ' and last LowCurve. BeamLength is rebuilt from the span lengths so the text matches the
        ' records.
        If DataID = 1 And LowCurve IsNot Nothing Then
            LeftSupportToSide = LowCurve(0).A1
            RightSupportToSide = LowCurve(UBound(LowCurve)).A1
            Me.BeamLength = GetLowCurveString(LowCurve)
        End If

        Err.Clear()
        FileOpen(3, FileName, OpenMode.Binary)
        Dim n As Integer
        Seek(3, 1)
        ' The write order must stay identical to the read order in Input.
        FilePutObject(3, DataID)
        FilePutObject(3, Type)
        FilePutObject(3, ConMethod)
        FilePutObject(3, Concrete)
        FilePutObject(3, BeamLength)
        FilePutObject(3, TopWideth)
        FilePutObject(3, TrackToTop)
        FilePutObject(3, WedgeHY)
        FilePutObject(3, WedgeLX)
        FilePutObject(3, WedgeWZ)

        FilePutObject(3, SecondDeadLoad)
        FilePutObject(3, LeftGap)
        FilePutObject(3, RightGap)
        FilePutObject(3, LeftSupportToSide)
        FilePutObject(3, RightSupportToSide)

        FilePutObject(3, LeftRabbetX)
        FilePutObject(3, LeftRabbetY)
        FilePutObject(3, RightRabbetX)
        FilePutObject(3, RightRabbetY)
        FilePutObject(3, SolidifyStr)
        If DataID = 0 Then
            FilePutObject(3, InputBeamH)
        Else
            FilePutObject(3, SpanNum)
            For n = 0 To SpanNum - 1
                FilePutObject(3, LowCurve(n).A1)
                FilePutObject(3, LowCurve(n).A2)
                FilePutObject(3, LowCurve(n).A3)
                FilePutObject(3, LowCurve(n).A4)
                FilePutObject(3, LowCurve(n).H1)
                FilePutObject(3, LowCurve(n).H2)
                FilePutObject(3, LowCurve(n).H3)
                FilePutObject(3, LowCurve(n).CurveType)
            Next

        End If

        FilePutObject(3, TopMaterial)
        FileClose(3)
        Dim WriteErr As Exception = Nothing
        If Err.Number <> 0 Then WriteErr = Err.GetException()
        On Error GoTo 0
        If WriteErr IsNot Nothing Then Throw WriteErr
    End Sub
    ''' <summary>
    ''' 梁碎段，联段，梁的数据写入
    ''' </summary>
    ''' <param name="Array"></param>
    ''' <param name="ArrayA"></param>
    ''' <param name="ArrayB"></param>
    ''' <remarks></remarks>
    Public Sub Write(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing) Implements IData.Write
        ' Applies the lists to the fields, then saves with the parameterless Write.
        GetData(Array, ArrayA, ArrayB)
        Write()
    End Sub
    ''' <summary>
    ''' Derives the span geometry from the loaded data and must run before CheckData,
    ''' GetSupportCenterX, GetSpanLength and GetAbsoluteX. It uses BeamLength in the single-height
    ''' layout and LowCurve otherwise.
    ''' </summary>
    Public Sub GetData()
        On Error Resume Next
        Dim n As Integer, X0 As Double
        Dim L() As Double = Nothing

        SumL = 0
        MaxSpansL = 0
        If DataID = 0 Then
            ' When the text yields no numbers, SpanNum becomes 0 and the method ends before any
            ' positions are built, so the position arrays keep earlier contents.
            L = Maths.Array.ApartDouble(BeamLength, True)
            If L IsNot Nothing AndAlso L.Length > 0 Then
                SpanNum = UBound(L) + 1
            Else
                SpanNum = 0
                Exit Sub
            End If
            ReDim SpansL(SpanNum - 1)
            For n = 0 To SpanNum - 1
                SpansL(n) = L(n)
                SumL += SpansL(n)
                If MaxSpansL < SpansL(n) Then
                    MaxSpansL = SpansL(n)
                End If
            Next

            MaxBeamH = InputBeamH
            MinBeamH = InputBeamH

            ReDim BeamLeftH(SpanNum - 1)
            ReDim BeamRightH(SpanNum - 1)
            For n = 0 To SpanNum - 1
                BeamLeftH(n) = InputBeamH
                BeamRightH(n) = InputBeamH
            Next
            ReDim SpecialXi(SpanNum - 1)
            X0 = 0
            ' Each entry is the midpoint of its span. For SpansL {20, 30}, X0 runs 20 then 50,
            ' giving 10 and 35.
            For n = 0 To SpanNum - 1
                X0 = X0 + SpansL(n)
                SpecialXi(n) = X0 - SpansL(n) / 2
            Next
        Else
            If LowCurve IsNot Nothing AndAlso LowCurve.Length > 0 Then
                SpanNum = UBound(LowCurve) + 1
                ReDim SpansL(SpanNum - 1)
                For n = 0 To SpanNum - 1
                    ' End spans are A2+A3+A4, and inner spans add A1 on both sides. With A1 0.5,
                    ' A2 10, A3 12 and A4 10, an end span is 32 and an inner span is 33.
                    ' GetLowCurveString uses the same rule.
                    If n = 0 Or n = SpanNum - 1 Then
                        SpansL(n) = LowCurve(n).A2 + LowCurve(n).A3 + LowCurve(n).A4
                    Else
                        SpansL(n) = LowCurve(n).A1 * 2 + LowCurve(n).A2 + LowCurve(n).A3 + LowCurve(n).A4
                    End If
                    SumL += SpansL(n)
                    If MaxSpansL < SpansL(n) Then
                        MaxSpansL = SpansL(n)
                    End If
                Next

                ReDim BeamLeftH(Me.SpanNum - 1)
                ReDim BeamRightH(Me.SpanNum - 1)
                ' H1 goes on the left and H3 on the right, except in the last span where they
                ' swap. This puts H1 at both outer ends.
                For n = 0 To SpanNum - 1
                    BeamLeftH(n) = LowCurve(n).H1
                    BeamRightH(n) = LowCurve(n).H3
                    If n = SpanNum - 1 Then
                        BeamLeftH(n) = LowCurve(n).H3
                        BeamRightH(n) = LowCurve(n).H1
                    End If
                    ' These start from whatever MaxBeamH and MinBeamH already hold, such as the
                    ' values Input set.
                    MaxBeamH = Max(MaxBeamH, LowCurve(n).H1)
                    MaxBeamH = Max(MaxBeamH, LowCurve(n).H2)
                    MaxBeamH = Max(MaxBeamH, LowCurve(n).H3)
                    MinBeamH = Min(MinBeamH, LowCurve(n).H1)
                    MinBeamH = Min(MinBeamH, LowCurve(n).H2)
                    MinBeamH = Min(MinBeamH, LowCurve(n).H3)
                Next

                ReDim SpecialXi(SpanNum - 1)
                X0 = 0
                For n = 0 To SpanNum - 1
                    X0 = X0 + SpansL(n)
                    SpecialXi(n) = X0 - SpansL(n) / 2
                    ' The first point moves to A2 of the first span. With more than one span, the
                    ' last moves to SumL minus A2 of the last span. For SumL 96 and A2 10, that is
                    ' 86.
                    If n = 0 Then SpecialXi(n) = LowCurve(n).A2
                    If n = SpanNum - 1 And SpanNum > 1 Then SpecialXi(n) = SumL - LowCurve(n).A2
                Next
                LeftSideHeight = LowCurve(0).H1
                RightSideHeight = LowCurve(SpanNum - 1).H1
            End If
        End If

        ' PierCenterX has SpanNum+1 entries: the left end shifted out by LeftGap, then each span
        ' end, with the last shifted by RightGap. For spans {30, 40} and gaps 0.05, this gives
        ' {-0.05, 30, 70.05}, SpanXI {0, 30} and SpanXJ {30, 70}.
        ReDim PierCenterX(SpanNum)
        ReDim SpanXI(SpanNum - 1), SpanXJ(Me.SpanNum - 1)
        PierCenterX(0) = -Me.LeftGap
        Dim L0 As Double = 0
        For n = 0 To SpanNum - 1
            SpanXI(n) = L0
            L0 = L0 + SpansL(n)
            PierCenterX(n + 1) = L0
            SpanXJ(n) = L0
        Next
        PierCenterX(Me.SpanNum) = PierCenterX(Me.SpanNum) + Me.RightGap
        If Me.SpanNum > 1 Then
            ' Keeps only the inner piers at indexes 1 to SpanNum-1, giving SpanNum-1 entries. In
            ' the example above that is {30}. A single span has none, so the array is set to
            ' Nothing.
            ReDim MidPierCenterX(UBound(PierCenterX) - 2)
            For n = 1 To UBound(PierCenterX) - 1
                MidPierCenterX(n - 1) = PierCenterX(n)
            Next
        Else
            MidPierCenterX = Nothing
        End If
    End Sub

    Private Function GetLowCurveString(ByVal LowC() As BeamLowCurve) As String
        ' For an empty array the loop does not run and the result is "".
        If LowC Is Nothing Then Return Nothing
        Dim X As String = ""
        Dim L As Double
        ' Joins the span lengths with "+". For lengths 32, 33 and 32 the result is "32+33+32".
        For n = 0 To UBound(LowC)
            If n = 0 Or n = UBound(LowC) Then
                L = LowC(n).A2 + LowC(n).A3 + LowC(n).A4
            Else
                L = LowC(n).A1 * 2 + LowC(n).A2 + LowC(n).A3 + LowC(n).A4
            End If
            If n = 0 Then
                X = L
            Else
                X = X & "+" & L
            End If
        Next
        Return X
    End Function
    '描述梁段支座间距
    Public Function GetSpansString() As String
        ' Adds LeftGap to the first span and RightGap to the last, and wraps several spans in
        ' brackets. For {30, 40} with gaps 0.05 this gives "(30.05+40.05)m". A single span of 30
        ' gives "30.1m".
        Dim n As Integer, m As String, Ls As Double = 0

        m = ""
        For n = 0 To SpanNum - 1
            Ls = SpansL(n)
            If n = 0 Then
                Ls = Ls + LeftGap
            End If
            If n = SpanNum - 1 Then
                Ls = Ls + RightGap
            End If
            If n = 0 Then
                m = Ls
            Else
                m = m & "+" & Ls
            End If
        Next
        If SpanNum > 1 Then
            m = "(" & m & ")"
        End If
        m = m & "m"
        Return m
    End Function
    '获得支座中心(含角)X坐标，相邻支座中点做参考点, 需要GetData()
    Public Function GetSupportCenterX() As Double()
        ' Returns SpanNum+1 values: LeftSupportToSide, the inner span ends, then SumL minus
        ' RightSupportToSide. For {30, 40} with both distances 0.6, this gives {0.6, 30, 69.4}.
        Dim S(SpanNum) As Double

        S(0) = LeftSupportToSide
        Dim X As Double = 0
        For n = 0 To SpanNum - 2
            X = X + SpansL(n)
            S(n + 1) = X
        Next
        S(SpanNum) = SumL - RightSupportToSide
        Return S
    End Function
    '提供DataA中A3的三个顶墩数,例如世宁线的第一棵桩为P1,则本功能提供"P"和1,"P",2,"P",3字串
    Public Function GetPierString(ByVal StartPierIndex As String) As String()
        On Error Resume Next
        ' One label per pier, which is one more than the number of spans.
        Dim m As Integer = Me.SpanNum + 1
        Dim R(m - 1) As String
        Dim L As String, NStr As String = "", LStr As String = "", NInt As Integer
        ' No start label, or the placeholder text, means numbering starts from 0 with no prefix.
        If StartPierIndex = Nothing OrElse StartPierIndex = "" OrElse StartPierIndex = "待选" Then
            StartPierIndex = "0"
        End If
        ' Characters with codes 48 to 57 are the digits 0 to 9. Digits and other characters are
        ' each gathered in order into separate strings, so "A1B2" gives the prefix "AB" and the
        ' number 12.
        For n = 1 To Len(StartPierIndex)
            L = Mid(StartPierIndex, n, 1)
            If Asc(L) < 48 Or Asc(L) > 57 Then
                LStr = LStr & L
            ElseIf Asc(L) >= 48 And Asc(L) <= 57 Then
                NStr = NStr & L
            End If
        Next
        LStr = LStr
        ' With no digits the conversion fails and is skipped, and NInt stays 0.
        NInt = NStr
        For n = 0 To m - 1
            ' For "P1" and two spans the result is {"P1", "P2", "P3"}.
            Dim R1 As Integer = NInt + n
            R(n) = LStr & R1
        Next
        Return R
    End Function

    '获得碎段坐标的所在跨的跨径
    Public Function GetSpanLength(ByVal X As Double) As Double
        Dim n As Integer, L As Double
        ' Points before 0 or past SumL take the first or last span. Inside, the first span whose
        ' range holds X wins, so a shared end goes to the left span. With spans {30, 40}, X 30
        ' gives 30 and X 45 gives 40.
        If X <= 0 Then
            L = SpansL(0)
        ElseIf X >= SumL Then
            L = SpansL(SpanNum - 1)
        Else
            For n = 0 To SpanNum - 1
                If X >= SpanXI(n) And X <= SpanXJ(n) Then
                    L = SpansL(n)
                    Exit For
                End If
            Next
        End If
        Return L
    End Function
    '根据顶墩号和顶墩内的X进行位置判断，重新计算为结构物中的X， 根据墩定位符号，获得其结构物中的坐标，并加上location X
    Public Function GetAbsoluteX(ByVal PierID As String, ByVal LocationX As String) As Double
        On Error Resume Next
        Dim P1 As Short, P2 As Short, X0 As Double, X2 As Double, X1 As Double
        X0 = LocationX
        Dim R As Double
        PierID = PierID.Trim
        ' A two-character ID is read as two one-digit pier indexes, and the result is their
        ' midpoint. Any other non-empty ID is one index. For "12" with spans {30, 40}, the piers
        ' are at 30 and SumL 70, so the result is 50 plus LocationX.
        If Len(PierID) = 2 Then
            P1 = Left(PierID, 1)
            P2 = Right(PierID, 1)
            X1 = GetPierX(P1)
            X2 = GetPierX(P2)
            R = (X1 + X2) / 2
        ElseIf PierID <> "" Then
            ' An empty ID leaves R at 0, so only LocationX is returned. A character that fails
            ' conversion leaves its index at 0.
            R = GetPierX(CShort(PierID))
        End If
        Return R + X0
    End Function
    '给出一个墩序号，获得这个墩的坐标
    Private Function GetPierX(ByVal PierIndex As Short) As Double
        Dim X As Double = 0
        ' The last pier returns SumL rather than the gap-shifted PierCenterX entry. Index 0,
        ' negative indexes and indexes beyond SpanNum all return 0.
        If PierIndex = Me.SpanNum Then
            X = SumL
        ElseIf PierIndex > 0 And PierIndex < Me.SpanNum Then
            X = PierCenterX(PierIndex)
        End If
        Return X
    End Function

    Public Shared Sub GetBeamDirID(ByVal FileName As String, ByRef BeamDir As String, ByRef BeamID As String)
        Dim n As Integer = 0, C As Char
        ' Finds the first backslash. For "D1\B7" this gives BeamDir "D1" and BeamID "B7".
        If FileName <> "" Then
            For m = 1 To Len(FileName)
                C = Mid(FileName, m, 1)
                If C = "\" Then
                    n = m
                    Exit For
                End If
            Next
        End If
        ' An empty name, a name without a backslash, or one that starts with a backslash clears
        ' both outputs.
        If n > 1 Then
            BeamDir = Left(FileName, n - 1)
            BeamID = Right(FileName, Len(FileName) - n)
        Else
            BeamDir = ""
            BeamID = ""
            Exit Sub
        End If
    End Sub
End Class
