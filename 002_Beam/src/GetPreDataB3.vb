Imports System.Collections.Generic
Imports DataIO
Imports DataIO.ArmData
Imports DataIO.PerformaceData
Imports DataIO.BeamSize
Imports DataIO.PreShape
Imports DataIO.PlaneSite
Imports DataIO.AnchorSite
Imports DataIO.VerticalSite
Imports DataIO.VariData
Imports BeamData

''' <summary>
''' Each Save method builds one PreShape tendon set from the three PreModel inputs and the girder
''' data in Edge, then writes it only if CheckDataOK passes. A set has an ID derived from
''' Data2.PartId, a four-corner profile from PressModel, plan offsets for each web and each
''' Reinforcement entry, and vertical sites that fix its position and stages. The methods share no
''' state. SavePreShape2 and SavePreShape2A together cover the end spans, and 2A writes only when
''' the first and last spans differ.
''' </summary>
Public Class GetPreDataB3

    ''' <summary>
    ''' Builds the tendon set that spans the whole girder from Data3.Reinforcement1. The profile
    ''' covers SumL less Offset1 at each end, with one vertical site at half of SumL. Its ID uses
    ''' the base number plus 0, so it comes one below SavePreShape3 (plus 1) and two below
    ''' SavePreShape2 (plus 2).
    ''' </summary>
    Public Shared Sub SavePreShape1(ByVal Edge As PlaneSide, ByVal Data1 As PreModelB1, ByVal Data2 As PreModelB2, ByVal Data3 As PreModelB3)
        Dim Arm() As DataIO.ArmData = Edge.Datas.Arm
        Dim i, j As Integer
        Dim veropt As Boolean
        Dim SID1 As String
        Dim AN1 As Integer
        Dim Wd As Double
        Dim pModel As PressModel
        Dim Section As PreShape
        Dim SectionName As String
        Dim Shape1 As PlaneSite
        Dim mSize As DataIO.BeamSize = Edge.Datas.SizeData    '当前的施工跨
        Dim VerSite As VerticalSite
        ' From here on, a statement that raises a runtime error is skipped and the next one runs.
        ' For example, an out-of-range web or TopHeights index leaves that value as it was, and
        ' the method still goes on to validation.
        On Error Resume Next
        SectionName = ""

        ' i is the index of the last web. It labels the far outer web and bounds the middle-web
        ' loop from 1 to i - 1, so middle webs get tendons only when there are at least three
        ' webs.
        i = UBound(Edge.Datas.Webs)
        ' Web dimensions are read at the last Xj station of the first arm. Only the first web's
        ' WebH, W1, feeds the offsets below.
        Dim mWeb As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Dim W1 As Double = mWeb(0).WebH
        Dim W2 As Double = mWeb(1).WebH
        Dim wbi As Double = Edge.Datas.OutSec(0).LeftWEBi
        ' bb is sqrt(1 + wbi²) from the left outer web's incline and scales half of W1. For
        ' example, wbi 0.25 gives bb ≈ 1.0308, and with W1 2.0 the side-web base position W1/2*bb
        ' is about 1.031.
        Dim bb As Double = (1 + wbi ^ 2) ^ 0.5 '斜腹板跨中处于中心
        Maths.Array.SeparateString_Int(Data2.PartId, SectionName, AN1)
        ' The ID appends AN1 + ArmCount, added as integers before concatenation, to SectionName.
        ' For example, SectionName "F", AN1 12 and ArmCount 5 give "F17".
        SID1 = SectionName & (AN1 + Data2.ArmCount)
        Dim G1 As Double, G2 As Double
        ' When Reinforcement1 is Nothing or empty, nothing is built or written. Otherwise each
        ' entry later yields one group of plane sites.
        If Data3.Reinforcement1 IsNot Nothing AndAlso Data3.Reinforcement1.Length > 0 Then

            ' Wd is the profile length: the total length less Offset1 at both ends. For example,
            ' SumL 100 and Offset1 2 give 96.
            Wd = Edge.Datas.SizeData.SumL - Data3.Offset1 * 2
            Section = New PreShape(mSize.UserID, mSize.BeamDir, mSize.BeamID, mSize.RailWay)
            ' DataID and NumberIndex hold the same ID, and DataID is copied again into every
            ' vertical site as FileID.
            Section.DataID = SID1
            Section.Location = DataIO.PreLocation.直接输入
            Section.NumberIndex = SID1
            Section.StartAnchorIndex = Data3.LeftAnchor '跨端锚垫板号码
            Section.EndAnchorIndex = Data3.RightAnchor
            Section.MaterialIndex = Data3.Mat '材料名称
            '------------------------------直接输入角点坐标
            pModel = New PressModel
            ' Four corners with the middle start point. The pairs H1/A1/B1 and H2/A2/B2 describe
            ' the two halves of the profile.
            pModel.CornerNum = 4 '设置线型角点数量
            pModel.InputStyle = PressModel.InputStyleID.角点  '设置输入方式角点
            pModel.UpSideDown = False              '上下翻转
            pModel.R1 = Data3.Radius
            pModel.StartX = PressModel.StartID.中间点 ' 左上角 0，中间点 1
            ' Heights are entered negated. H1 and H2 share -Width1, so both halves get the same
            ' depth.
            pModel.H0 = -Data3.Thickness1
            pModel.H1 = -Data3.Width1
            pModel.H2 = pModel.H1
            ' A2 and B2 copy A1 and B1, and A1 + B1 equals Wd / 2, so the profile is symmetric and
            ' its two halves add up to Wd. For example, Wd 96 and Length1 10 give A1 38 and B1 10.
            pModel.A1 = Wd / 2 - Data3.Length1
            pModel.B1 = Data3.Length1
            pModel.A2 = pModel.A1
            pModel.B2 = pModel.B1
            '--------------------返回点数组
            Section.vPts = pModel.GetCurve(False)


            Section.pSite = New List(Of PlaneSite)
            ' One pass runs per Reinforcement1 entry. Each entry subtracts its value from the
            ' G1-side sites and adds it to the G2-side sites, widening the pair on every web.
            For j = 0 To UBound(Data3.Reinforcement1) '布置范围长度,如果只布置一束,就只有上边的一个坐标
                ' ---------I:腹板顶部、底部坐标，包含各个腹板
                If Data1.SupportPreCount = 1 Then
                    G1 = W1 / 2 * bb
                    G2 = W1 / 2 * bb
                ElseIf Data1.SupportPreCount = 2 Then
                    G1 = W1 / 2 * bb - Data1.SpaceS / 2
                    G2 = W1 / 2 * bb + Data1.SpaceS / 2
                ElseIf Data1.SupportPreCount = 3 Then
                    G1 = W1 / 2 * bb - Data1.SpaceS
                    G2 = W1 / 2 * bb + Data1.SpaceS
                ElseIf Data1.SupportPreCount = 4 Then
                    G1 = W1 / 2 * bb - 1.5 * Data1.SpaceS
                    G2 = W1 / 2 * bb + 1.5 * Data1.SpaceS
                End If
                Shape1 = New PlaneSite
                Shape1.WebIDStr = "1-1"
                ' The G1-side offset is G1 minus the last TopHeights entry minus the reinforcement
                ' value, rounded to 3 decimals by FormatNumber and converted back from text on
                ' assignment. For example, SupportPreCount 2 and SpaceS 0.2 give G1 = 1.0308 − 0.1
                ' = 0.9308, and with TopHeights last 0.3 and entry 0.1 the result is 0.531.
                Shape1.DZi = FormatNumber(G1 - Data2.TopHeights(UBound(Data2.TopHeights)) - Data3.Reinforcement1(j), 3)
                ' DZj repeats DZi, so the plan offset is the same at both ends of the tendon.
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)
                Shape1 = New PlaneSite
                Shape1.WebIDStr = "1-2"
                ' The G2 side adds TopHeights last and the entry instead. Continuing the example,
                ' 1.1308 + 0.3 + 0.1 rounds to 1.531.
                Shape1.DZi = FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement1(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)
                Shape1 = New PlaneSite
                ' The far outer web, labelled by the integer i converted to text, takes the first
                ' web's two values with their signs flipped: −1.531 here and −0.531 in the next
                ' site.
                Shape1.WebIDStr = i
                Shape1.DZi = -FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement1(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)
                Shape1 = New PlaneSite
                Shape1.WebIDStr = i
                Shape1.DZi = -FormatNumber(G1 - Data2.TopHeights(UBound(Data2.TopHeights)) - Data3.Reinforcement1(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)
                If i > 1 Then
                    ' Middle-web tendons are centred on zero rather than on W1/2*bb. They use
                    ' MidPreCount and SpaceM the same way the outer webs use SupportPreCount and
                    ' SpaceS.
                    If Data1.MidPreCount = 1 Then
                        G1 = 0
                        G2 = 0
                    ElseIf Data1.MidPreCount = 2 Then
                        G1 = -Data1.SpaceM / 2
                        G2 = Data1.SpaceM / 2
                    ElseIf Data1.MidPreCount = 3 Then
                        G1 = -Data1.SpaceM
                        G2 = Data1.SpaceM
                    ElseIf Data1.MidPreCount = 4 Then
                        G1 = -1.5 * Data1.SpaceM
                        G2 = 1.5 * Data1.SpaceM
                    End If
                    ' Each middle web gets one G1-side and one G2-side site, both with positive
                    ' sign. For example, four webs (i = 3) and two entries give 2 × (4 + 2 × 2) =
                    ' 16 plane sites.
                    For m As Int32 = 1 To UBound(Edge.Datas.Webs) - 1
                        Shape1 = New PlaneSite
                        Shape1.WebIDStr = m
                        Shape1.DZi = FormatNumber(G1 - Data2.TopHeights(UBound(Data2.TopHeights)) - Data3.Reinforcement1(j), 3)
                        Shape1.DZj = Shape1.DZi
                        Shape1.Mirror = EndMirror.Start上
                        Section.pSite.Add(Shape1)
                        Shape1 = New PlaneSite
                        Shape1.WebIDStr = m
                        Shape1.DZi = FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement1(j), 3)
                        Shape1.DZj = Shape1.DZi
                        Shape1.Mirror = EndMirror.Start上
                        Section.pSite.Add(Shape1)
                    Next
                End If
            Next
            ' LastStage of the segment data fixes when the connector becomes active: from the next
            ' stage through stage 999.
            Dim mstage As Integer = Edge.Datas.Segment.LastStage
            Section.vSite = New List(Of VerticalSite)
            '------------------------连接器位置
            VerSite = New VerticalSite
            VerSite.FileID = Section.DataID
            VerSite.PierID = 0
            ' The single vertical site hangs off pier 0 at half the total length, so SumL 100
            ' gives Xp 50.
            VerSite.Xp = Edge.Datas.SizeData.SumL / 2
            VerSite.StartStage = mstage + 1
            VerSite.EndStage = 999
            VerSite.Mirror = EndMirror.Start上
            Section.vSite.Add(VerSite)
            ' Writedata runs only when CheckDataOK returns True. Otherwise the method ends with
            ' nothing saved and no error raised.
            veropt = Section.CheckDataOK
            If veropt Then
                Section.Writedata()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds the middle-span tendon set from Reinforcement3, with ID number base plus 1. It puts
    ''' one site on each outer web and repeats the tendon at every interior pier pair.
    ''' </summary>
    Public Shared Sub SavePreShape3(ByVal Edge As PlaneSide, ByVal Data1 As PreModelB1, ByVal Data2 As PreModelB2, ByVal Data3 As PreModelB3)
        Dim Arm() As DataIO.ArmData = Edge.Datas.Arm
        Dim i, j As Integer
        Dim veropt As Boolean
        Dim SID1 As String
        Dim AN1 As Integer
        Dim Wd As Double
        Dim pModel As PressModel
        Dim Section As PreShape
        Dim SectionName As String
        Dim Shape1 As PlaneSite
        Dim mSize As DataIO.BeamSize = Edge.Datas.SizeData    '当前的施工跨
        Dim NS As Integer
        Dim VerSite As VerticalSite
        On Error Resume Next
        SectionName = ""

        i = UBound(Edge.Datas.Webs)
        Dim mWeb As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Dim W1 As Double = mWeb(0).WebH
        Dim W2 As Double = mWeb(1).WebH
        Dim wbi As Double = Edge.Datas.OutSec(0).LeftWEBi
        Dim bb As Double = (1 + wbi ^ 2) ^ 0.5 '斜腹板跨中处于中心
        Maths.Array.SeparateString_Int(Data2.PartId, SectionName, AN1)
        ' With the earlier example values this gives "F18".
        SID1 = SectionName & (AN1 + Data2.ArmCount + 1)
        ' NS is the highest segment order for the middle spans. Every vertical site starts at NS +
        ' 1.
        NS = Edge.Datas.Segment.DivideData.GetMidMaxOrder(Edge.Datas.SizeData)
        Dim G1 As Double, G2 As Double
        If Data3.Reinforcement3 IsNot Nothing AndAlso Data3.Reinforcement3.Length > 0 Then

            Wd = Edge.Datas.SizeData.SumL - Data3.Offset1 * 2
            Section = New PreShape(mSize.UserID, mSize.BeamDir, mSize.BeamID, mSize.RailWay)

            Section.DataID = SID1
            Section.Location = DataIO.PreLocation.直接输入
            Section.NumberIndex = SID1
            Section.StartAnchorIndex = Data3.LeftAnchor '跨端锚垫板号码
            Section.EndAnchorIndex = Data3.RightAnchor
            Section.MaterialIndex = Data3.Mat '材料名称

            '------------------------------直接输入角点坐标
            pModel = New PressModel
            pModel.CornerNum = 4 '设置线型角点数量
            pModel.InputStyle = PressModel.InputStyleID.角点  '设置输入方式角点
            pModel.UpSideDown = False              '上下翻转
            pModel.R1 = Data3.Radius
            pModel.StartX = PressModel.StartID.中间点 ' 左上角 0，中间点 1
            ' The profile uses Thickness3 and Extent3Y for depths. Its half length is A1 + B1 =
            ' Length3/2, so for example Extent3X 3 and Length3 40 give 3 + 17 = 20.
            pModel.H0 = -Data3.Thickness3
            pModel.H1 = -Data3.Extent3Y
            pModel.H2 = pModel.H1
            pModel.A1 = Data3.Extent3X
            pModel.B1 = Data3.Length3 / 2 - Data3.Extent3X
            pModel.A2 = pModel.A1
            pModel.B2 = pModel.B1
            '--------------------返回点数组
            Section.vPts = pModel.GetCurve(False)
            Section.pSite = New List(Of PlaneSite)

            For j = 0 To UBound(Data3.Reinforcement3) '布置范围长度,如果只布置一束,就只有上边的一个坐标
                ' ---------L:腹板顶部、底部坐标，包含各个腹板
                If Data1.SupportPreCount = 1 Then
                    G1 = W1 / 2 * bb
                    G2 = W1 / 2 * bb
                ElseIf Data1.SupportPreCount = 2 Then
                    G1 = W1 / 2 * bb - Data1.SpaceS / 2
                    G2 = W1 / 2 * bb + Data1.SpaceS / 2
                ElseIf Data1.SupportPreCount = 3 Then
                    G1 = W1 / 2 * bb - Data1.SpaceS
                    G2 = W1 / 2 * bb + Data1.SpaceS
                ElseIf Data1.SupportPreCount = 4 Then
                    G1 = W1 / 2 * bb - 1.5 * Data1.SpaceS
                    G2 = W1 / 2 * bb + 1.5 * Data1.SpaceS
                End If
                Shape1 = New PlaneSite
                ' Outer webs get a single G2-side site each: web "0-1" with positive sign and web
                ' i with the same value negated.
                Shape1.WebIDStr = "0-1"
                Shape1.DZi = FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement3(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)

                Shape1 = New PlaneSite
                Shape1.WebIDStr = i
                Shape1.DZi = -FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement3(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)
                If i > 1 Then
                    If Data1.MidPreCount = 1 Then
                        G1 = 0
                        G2 = 0
                    ElseIf Data1.MidPreCount = 2 Then
                        G1 = -Data1.SpaceM / 2
                        G2 = Data1.SpaceM / 2
                    ElseIf Data1.MidPreCount = 3 Then
                        G1 = -Data1.SpaceM
                        G2 = Data1.SpaceM
                    ElseIf Data1.MidPreCount = 4 Then
                        G1 = -1.5 * Data1.SpaceM
                        G2 = 1.5 * Data1.SpaceM
                    End If
                    ' Middle webs follow the same rule as in SavePreShape1. Four webs and two
                    ' entries give 2 × (2 + 2 × 2) = 12 plane sites.
                    For m As Int32 = 1 To UBound(Edge.Datas.Webs) - 1
                        Shape1 = New PlaneSite
                        Shape1.WebIDStr = m
                        Shape1.DZi = FormatNumber(G1 - Data2.TopHeights(UBound(Data2.TopHeights)) - Data3.Reinforcement3(j), 3)
                        Shape1.DZj = Shape1.DZi
                        Shape1.Mirror = EndMirror.Start上
                        Section.pSite.Add(Shape1)
                        Shape1 = New PlaneSite
                        Shape1.WebIDStr = m
                        Shape1.DZi = FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement3(j), 3)
                        Shape1.DZj = Shape1.DZi
                        Shape1.Mirror = EndMirror.Start上
                        Section.pSite.Add(Shape1)
                    Next
                End If
            Next
            Section.vSite = New List(Of VerticalSite)
            '-------------------连接器位置
            For j = 1 To Edge.Datas.SizeData.SpanNum - 2
                VerSite = New VerticalSite
                VerSite.FileID = Section.DataID
                VerSite.PierID = j & j + 1
                VerSite.Xp = 0
                VerSite.Mirror = EndMirror.Start上
                VerSite.StartStage = NS + 1
                VerSite.EndStage = 999
                Section.vSite.Add(VerSite)
            Next
            veropt = Section.CheckDataOK
            If veropt Then
                Section.Writedata()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the end-span tendon set from Reinforcement2, with ID number base plus 2. Its profile
    ''' halves differ: Span2XA and Span2YA shape one half, and Span2XB and Span2YB shape the other.
    ''' </summary>
    Public Shared Sub SavePreShape2(ByVal Edge As PlaneSide, ByVal Data1 As PreModelB1, ByVal Data2 As PreModelB2, ByVal Data3 As PreModelB3)
        Dim Arm() As DataIO.ArmData = Edge.Datas.Arm
        Dim i, j As Integer
        Dim veropt As Boolean
        Dim SID1 As String
        Dim AN1 As Integer

        Dim pModel As PressModel
        Dim Section As PreShape
        Dim SectionName As String
        Dim Shape1 As PlaneSite
        Dim mSize As DataIO.BeamSize = Edge.Datas.SizeData    '当前的施工跨
        Dim NS As Integer
        Dim VerSite As VerticalSite
        On Error Resume Next
        SectionName = ""

        i = UBound(Edge.Datas.Webs)
        Dim mWeb As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Dim W1 As Double = mWeb(0).WebH
        Dim W2 As Double = mWeb(1).WebH
        Dim wbi As Double = Edge.Datas.OutSec(0).LeftWEBi
        Dim bb As Double = (1 + wbi ^ 2) ^ 0.5 '斜腹板跨中处于中心
        Maths.Array.SeparateString_Int(Data2.PartId, SectionName, AN1)
        ' With the earlier example this gives "F19". SavePreShape2A reuses this number with "A"
        ' appended.
        SID1 = SectionName & (AN1 + Data2.ArmCount + 2)
        ' NS comes from the side-span segment order, so these vertical sites start one stage after
        ' the last side-span segment.
        NS = Edge.Datas.Segment.DivideData.GetSideMaxOrder(Edge.Datas.SizeData)
        Dim G1 As Double, G2 As Double
        If Data3.Reinforcement2 IsNot Nothing AndAlso Data3.Reinforcement2.Length > 0 Then
            Section = New PreShape(mSize.UserID, mSize.BeamDir, mSize.BeamID, mSize.RailWay)
            Section.Location = DataIO.PreLocation.直接输入
            Section.DataID = SID1
            Section.NumberIndex = SID1
            Section.StartAnchorIndex = Data3.LeftAnchor '跨端锚垫板号码
            Section.EndAnchorIndex = Data3.RightAnchor
            Section.MaterialIndex = Data3.Mat '材料名称

            '------------------------------直接输入角点坐标
            pModel = New PressModel
            pModel.CornerNum = 4 '设置线型角点数量
            pModel.InputStyle = PressModel.InputStyleID.角点  '设置输入方式角点
            pModel.UpSideDown = False              '上下翻转
            pModel.R1 = Data3.Radius
            pModel.StartX = PressModel.StartID.中间点 ' 左上角 0，中间点 1
            pModel.H0 = -Data3.Thickness2
            pModel.H1 = -Data3.Span2YA
            pModel.H2 = -Data3.Span2YB
            ' A1 + B1 and A2 + B2 each equal Length2/2. For example, Length2 30, Span2XA 5 and
            ' Span2XB 8 give A1 10, B1 5, A2 7 and B2 8.
            pModel.A1 = Data3.Length2 / 2 - Data3.Span2XA
            pModel.B1 = Data3.Span2XA
            pModel.A2 = Data3.Length2 / 2 - Data3.Span2XB
            pModel.B2 = Data3.Span2XB
            '--------------------返回点数组
            Section.vPts = pModel.GetCurve(False)
            Section.pSite = New List(Of PlaneSite)
            For j = 0 To UBound(Data3.Reinforcement2) '布置范围长度,如果只布置一束,就只有上边的一个坐标
                ' ---------L:腹板顶部、底部坐标，包含各个腹板
                If Data1.SupportPreCount = 1 Then
                    G1 = W1 / 2 * bb
                    G2 = W1 / 2 * bb
                ElseIf Data1.SupportPreCount = 2 Then
                    G1 = W1 / 2 * bb - Data1.SpaceS / 2
                    G2 = W1 / 2 * bb + Data1.SpaceS / 2
                ElseIf Data1.SupportPreCount = 3 Then
                    G1 = W1 / 2 * bb - Data1.SpaceS
                    G2 = W1 / 2 * bb + Data1.SpaceS
                ElseIf Data1.SupportPreCount = 4 Then
                    G1 = W1 / 2 * bb - 1.5 * Data1.SpaceS
                    G2 = W1 / 2 * bb + 1.5 * Data1.SpaceS
                End If
                Shape1 = New PlaneSite
                ' Outer webs again get one G2-side site each, labelled "0-2" on one side and i on
                ' the other, with the sign flipped.
                Shape1.WebIDStr = "0-2"
                Shape1.DZi = FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement2(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)

                Shape1 = New PlaneSite
                Shape1.WebIDStr = i
                Shape1.DZi = -FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement2(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)
                If i > 1 Then
                    If Data1.MidPreCount = 1 Then
                        G1 = 0
                        G2 = 0
                    ElseIf Data1.MidPreCount = 2 Then
                        G1 = -Data1.SpaceM / 2
                        G2 = Data1.SpaceM / 2
                    ElseIf Data1.MidPreCount = 3 Then
                        G1 = -Data1.SpaceM
                        G2 = Data1.SpaceM
                    ElseIf Data1.MidPreCount = 4 Then
                        G1 = -1.5 * Data1.SpaceM
                        G2 = 1.5 * Data1.SpaceM
                    End If
                    For m As Int32 = 1 To UBound(Edge.Datas.Webs) - 1
                        Shape1 = New PlaneSite
                        Shape1.WebIDStr = m
                        Shape1.DZi = FormatNumber(G1 - Data2.TopHeights(UBound(Data2.TopHeights)) - Data3.Reinforcement2(j), 3)
                        Shape1.DZj = Shape1.DZi
                        Shape1.Mirror = EndMirror.Start上
                        Section.pSite.Add(Shape1)
                        Shape1 = New PlaneSite
                        Shape1.WebIDStr = m
                        Shape1.DZi = FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement2(j), 3)
                        Shape1.DZj = Shape1.DZi
                        Shape1.Mirror = EndMirror.Start上
                        Section.pSite.Add(Shape1)
                    Next
                End If
            Next
            Section.vSite = New List(Of VerticalSite)
            VerSite = New VerticalSite
            VerSite.FileID = Section.DataID
            VerSite.PierID = 0
            ' The first vertical site sits at pier 0, Offset2 plus half of Length2 along the span.
            ' For example, Offset2 2 and Length2 30 give Xp 17.
            VerSite.Xp = Data3.Offset2 + Data3.Length2 / 2
            VerSite.Mirror = EndMirror.Start上
            VerSite.StartStage = NS + 1
            VerSite.EndStage = 999
            Section.vSite.Add(VerSite)
            ' When the first and last spans match within 0.001, this same tendon is also placed at
            ' pier SpanNum with Start下 mirroring. When they differ, SavePreShape2A writes a
            ' separate set for that end instead.
            If Math.Abs(Edge.Datas.SizeData.SpansL(0) - Edge.Datas.SizeData.SpansL(Edge.Datas.SizeData.SpanNum - 1)) < 0.001 Then
                VerSite = New VerticalSite
                VerSite.FileID = Section.DataID
                VerSite.PierID = Edge.Datas.SizeData.SpanNum
                VerSite.Xp = Data3.Offset2 + Data3.Length2 / 2
                VerSite.Mirror = EndMirror.Start下
                VerSite.StartStage = NS + 1
                VerSite.EndStage = 999
                Section.vSite.Add(VerSite)
            End If

            veropt = Section.CheckDataOK
            If veropt Then
                Section.Writedata()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the tendon set for a last span whose length differs from the first. It returns at
    ''' once when the two match within 0.001, because SavePreShape2 already places that end itself.
    ''' </summary>
    Public Shared Sub SavePreShape2A(ByVal Edge As PlaneSide, ByVal Data1 As PreModelB1, ByVal Data2 As PreModelB2, ByVal Data3 As PreModelB3)
        If Math.Abs(Edge.Datas.SizeData.SpansL(0) - Edge.Datas.SizeData.SpansL(Edge.Datas.SizeData.SpanNum - 1)) < 0.001 Then Return
        Dim Arm() As DataIO.ArmData = Edge.Datas.Arm
        Dim i, j As Integer
        Dim veropt As Boolean
        Dim SID1 As String
        Dim AN1 As Integer

        Dim pModel As PressModel
        Dim Section As PreShape
        Dim SectionName As String
        Dim Shape1 As PlaneSite
        Dim mSize As DataIO.BeamSize = Edge.Datas.SizeData    '当前的施工跨
        Dim NS As Integer
        Dim VerSite As VerticalSite
        On Error Resume Next
        SectionName = ""

        i = UBound(Edge.Datas.Webs)
        Dim mWeb As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Dim W1 As Double = mWeb(0).WebH
        Dim W2 As Double = mWeb(1).WebH
        Dim wbi As Double = Edge.Datas.OutSec(0).LeftWEBi
        Dim bb As Double = (1 + wbi ^ 2) ^ 0.5 '斜腹板跨中处于中心
        Dim L As Double
        ' L stretches Length2 by the difference between the last and first spans. For example,
        ' Length2 30, first span 40 and last span 46 give L 36.
        L = Data3.Length2 + Edge.Datas.SizeData.SpansL(Edge.Datas.SizeData.SpanNum - 1) - Edge.Datas.SizeData.SpansL(0)

        Maths.Array.SeparateString_Int(Data2.PartId, SectionName, AN1)
        ' The ID keeps SavePreShape2's number and appends "A", for example "F19A", so the two end
        ' sets stay distinct.
        SID1 = SectionName & (AN1 + Data2.ArmCount + 2) & "A"
        NS = Edge.Datas.Segment.DivideData.GetSideMaxOrder(Edge.Datas.SizeData)
        Dim G1 As Double, G2 As Double
        If Data3.Reinforcement2 IsNot Nothing AndAlso Data3.Reinforcement2.Length > 0 Then
            Section = New PreShape(mSize.UserID, mSize.BeamDir, mSize.BeamID, mSize.RailWay)
            Section.DataID = SID1
            Section.Location = DataIO.PreLocation.直接输入
            Section.NumberIndex = SID1
            Section.StartAnchorIndex = Data3.LeftAnchor '跨端锚垫板号码
            Section.EndAnchorIndex = Data3.RightAnchor
            Section.MaterialIndex = Data3.Mat '材料名称

            '------------------------------直接输入角点坐标
            pModel = New PressModel
            pModel.CornerNum = 4 '设置线型角点数量
            pModel.InputStyle = PressModel.InputStyleID.角点  '设置输入方式角点
            pModel.UpSideDown = False              '上下翻转
            pModel.R1 = Data3.Radius
            pModel.StartX = PressModel.StartID.中间点 ' 左上角 0，中间点 1
            pModel.H0 = -Data3.Thickness2
            ' The halves are swapped relative to SavePreShape2: the A values drive H2, A2 and B2,
            ' and the B values drive H1, A1 and B1, with L in place of Length2. For example, L 36,
            ' Span2XA 5 and Span2XB 8 give A2 13, B2 5, A1 10 and B1 8.
            pModel.H2 = -Data3.Span2YA
            pModel.H1 = -Data3.Span2YB
            pModel.A2 = L / 2 - Data3.Span2XA
            pModel.B2 = Data3.Span2XA
            pModel.A1 = L / 2 - Data3.Span2XB
            pModel.B1 = Data3.Span2XB
            '--------------------返回点数组
            Section.vPts = pModel.GetCurve(False)
            Section.pSite = New List(Of PlaneSite)
            For j = 0 To UBound(Data3.Reinforcement2) '布置范围长度,如果只布置一束,就只有上边的一个坐标
                ' ---------L:腹板顶部、底部坐标，包含各个腹板
                If Data1.SupportPreCount = 1 Then
                    G1 = W1 / 2 * bb
                    G2 = W1 / 2 * bb
                ElseIf Data1.SupportPreCount = 2 Then
                    G1 = W1 / 2 * bb - Data1.SpaceS / 2
                    G2 = W1 / 2 * bb + Data1.SpaceS / 2
                ElseIf Data1.SupportPreCount = 3 Then
                    G1 = W1 / 2 * bb - Data1.SpaceS
                    G2 = W1 / 2 * bb + Data1.SpaceS
                ElseIf Data1.SupportPreCount = 4 Then
                    G1 = W1 / 2 * bb - 1.5 * Data1.SpaceS
                    G2 = W1 / 2 * bb + 1.5 * Data1.SpaceS
                End If
                Shape1 = New PlaneSite
                ' Outer-web labels use "0-3" here, and the far web i again takes the negated
                ' value.
                Shape1.WebIDStr = "0-3"
                Shape1.DZi = FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement2(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)

                Shape1 = New PlaneSite
                Shape1.WebIDStr = i
                Shape1.DZi = -FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement2(j), 3)
                Shape1.DZj = Shape1.DZi
                Shape1.Mirror = EndMirror.Start上
                Section.pSite.Add(Shape1)
                If i > 1 Then
                    If Data1.MidPreCount = 1 Then
                        G1 = 0
                        G2 = 0
                    ElseIf Data1.MidPreCount = 2 Then
                        G1 = -Data1.SpaceM / 2
                        G2 = Data1.SpaceM / 2
                    ElseIf Data1.MidPreCount = 3 Then
                        G1 = -Data1.SpaceM
                        G2 = Data1.SpaceM
                    ElseIf Data1.MidPreCount = 4 Then
                        G1 = -1.5 * Data1.SpaceM
                        G2 = 1.5 * Data1.SpaceM
                    End If
                    For m As Int32 = 1 To UBound(Edge.Datas.Webs) - 1
                        Shape1 = New PlaneSite
                        Shape1.WebIDStr = m
                        Shape1.DZi = FormatNumber(G1 - Data2.TopHeights(UBound(Data2.TopHeights)) - Data3.Reinforcement2(j), 3)
                        Shape1.DZj = Shape1.DZi
                        Shape1.Mirror = EndMirror.Start上
                        Section.pSite.Add(Shape1)
                        Shape1 = New PlaneSite
                        Shape1.WebIDStr = m
                        Shape1.DZi = FormatNumber(G2 + Data2.TopHeights(UBound(Data2.TopHeights)) + Data3.Reinforcement2(j), 3)
                        Shape1.DZj = Shape1.DZi
                        Shape1.Mirror = EndMirror.Start上
                        Section.pSite.Add(Shape1)
                    Next
                End If
            Next

            Section.vSite = New List(Of VerticalSite)
            VerSite = New VerticalSite
            VerSite.FileID = Section.DataID
            ' The single vertical site is at pier SpanNum with Xp = −(Offset2 + L/2). For example,
            ' Offset2 2 and L 36 give −20, the opposite sign to SavePreShape2's distance from pier
            ' 0.
            VerSite.PierID = Edge.Datas.SizeData.SpanNum
            VerSite.Xp = -(Data3.Offset2 + L / 2)
            VerSite.Mirror = EndMirror.Start上
            VerSite.StartStage = NS + 1
            VerSite.EndStage = 999
            Section.vSite.Add(VerSite)
            ' The same validation gate applies here: an invalid set is never written.
            veropt = Section.CheckDataOK
            If veropt Then
                Section.Writedata()
            End If
        End If
    End Sub

End Class
