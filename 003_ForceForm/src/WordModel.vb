Imports DataIO
Public Class WordModel
    ''' <summary>
    ''' Font names and point sizes for the report. AutoPart1 does not read these fields; it assigns
    ''' its own fixed fonts and sizes to Part1.
    ''' </summary>
    Public PageTitleFont, PageTextFont As String
    Public PageTitleSize, PageTextSize As Integer
    ''' <summary>
    ''' Fields with suffix 1, 2 or 3 hold the defaults copied into Part1, Part2 and Part3. They stay
    ''' Nothing or False until GetModel1 runs, so GetModel1 should be called before AutoPart1,
    ''' AutoPart2 or AutoPart3.
    ''' </summary>
    Public TextEleSecIDStr1 As String
    Public InsertElePic1 As Boolean
    Public InsertStagePic1 As Boolean
    Public StageSTR2, ForceSTR2, StressSTR2, DisSTR2 As String
    Public OutSuportR2 As Boolean
    Public DwgForce2, DwgStress2, DwgDis2 As Boolean
    Public OutUnitLoad3, OutLiveLoad3 As Boolean
    Public OutSuportR3 As Boolean
    Public GroupSTR3, PreStressSTR3, ForceSTR3 As String
    Public StrengthSTR3, StressSTR3, CrackSTR3, DisSTR3 As String
    Public DwgForce3, DwgStrength3, DwgStress3, DwgDis3 As Boolean
    Public DwgCrack3 As Boolean
    Public PreLossI3, PreLossA3, PreValid3, PreExtend3 As Boolean

    Sub New()

    End Sub

    ''' <summary>
    ''' Fills every default text and flag with fixed values. The mData argument is not read, so the
    ''' result is the same for any model.
    ''' </summary>
    Sub GetModel1(ByVal mData As ElementForce.DataMain)
        PageTitleFont = "黑体"
        PageTextFont = "宋体"
        PageTitleSize = 16 : PageTextSize = 12
        TextEleSecIDStr1 = "1)、建立结构整体分析模型"
        InsertElePic1 = True : InsertStagePic1 = True
        StageSTR2 = "        关于梁格结构的分块和更新,可参见[2]。每个施工阶段的模型不在这里显示。"
        ForceSTR2 = "        第 j 阶段的荷载由两部分组成,第一部分是第1~(j-1)阶段所引起的荷载效应 (与第 j 阶段强迫位移方向相反);第二部分是按实际刚性支承计算的第 j 阶段引起的荷载效应 (施加第 j 阶段的强迫位移)。"
        StressSTR2 = "        如果需要计及预应力对徐变变形的影响,应根据预应力筋和非预应力的重心位置分别计算其相应荷载效应。"
        DisSTR2 = "        对于空间梁格结构,每一结点位移具有六个自由度,即三个线位移(x、y、z  三个方向),三个角位移。根据计算得到的复合结构内力、结点位移及梁格的几何性质可以按结构力学或结构动力学的方法确定其它复合结构的荷载效应。应用这些内力和特征值、稳定系数,可以进行结构强度、稳定性及动力分析。"
        OutSuportR2 = True : DwgForce2 = True : DwgStress2 = True : DwgDis2 = True

        GroupSTR3 = "    钢纵向预应力筋(包括非预应力钢筋)分为8组,受力钢筋1组,附加钢筋8组。"
        PreStressSTR3 = ""

        ForceSTR3 = ""
        StrengthSTR3 = "        科桥即纵向预应力筋,受弯构件的承载力极限状态计算,满足式子[2]。各种荷载内力组合及钢筋数量可由附录函数计算得到。通过正、负弯矩梁顶部、下部的钢筋数量,可检验结构安全度。"
        StressSTR3 = "        预应筋,根据施工、运营阶段的工况,可以通过查表、或内插得到。(0-STRESS)"
        CrackSTR3 = ""
        DisSTR3 = ""
        OutUnitLoad3 = False : OutLiveLoad3 = False : OutSuportR3 = False
        DwgForce3 = True : DwgStrength3 = True : DwgStress3 = True : DwgDis3 = True : DwgCrack3 = False
        PreLossI3 = False : PreLossA3 = False : PreValid3 = True
        PreExtend3 = True
    End Sub

    ''' <summary>
    ''' Builds the first report section. It loads the main and element data for the beam's size
    ''' data, then fills the general description, the design parameter table, the material table and
    ''' the model texts. TextA returns Nothing when the beam has no output sections, so Part1.TextA
    ''' can be Nothing.
    ''' </summary>
    Function AutoPart1(ByVal Beam As BeamData.Datas) As Part1
        Dim mData As New ElementForce.DataMain(Beam.SizeData)
        mData.Input()
        Dim eData As New ElementForce.DataElement(Beam.SizeData)
        eData.Input()

        Dim O As New Part1(Beam.SizeData)

        O.PageTitleFont = "宋体"
        O.PageTextFont = "宋体"
        O.PageTitleSize = 16
        O.PageTextSize = 12
        O.TextA = TextA(Beam)
        ' DesignParams returns the parameter table already trimmed to its filled rows. This makes
        ' NumB exactly the number of rows. For example, 15 filled rows give UBound 14 and NumB 15.
        DesignParams(Beam.SizeData, mData, O.TextB1, O.TextB2)
        O.NumB = UBound(O.TextB1) + 1
        TextC1(Beam.SizeData, O.TextC1, O.TextC2)

        O.TextD = TextD(mData)
        O.TextD1 = TextD1(mData)
        O.TextEleSecIDStr = TextEleSecIDStr1
        ' The element and section paragraph is produced only when a heading string is set. An
        ' empty heading leaves TextEleSecText unassigned.
        If O.TextEleSecIDStr <> "" Then
            O.TextEleSecText = TextEleSecText()
        End If

        O.InsertElePic = InsertElePic1
        O.InsertStagePic = InsertStagePic1
        Return O
    End Function

    ''' <summary>
    ''' Copies the second-section defaults into a new Part2. The only text computed from the model
    ''' is the construction stage text.
    ''' </summary>
    Function AutoPart2(ByVal mData As ElementForce.DataMain, ByVal Size As BeamSize) As Part2
        Dim O As New Part2(Size)
        O.StageText = StageText(mData, Size)
        O.StageSTR = StageSTR2
        O.ForceSTR = ForceSTR2
        O.StressSTR = StressSTR2
        O.DisSTR = DisSTR2
        O.OutSuportR = OutSuportR2
        O.DwgForce = DwgForce2
        O.DwgStress = DwgStress2
        O.DwgDis = DwgDis2
        Return O
    End Function

    ''' <summary>
    ''' Builds the third section. The unit-load, live-load and support-reaction output flags are set
    ''' to True whatever the matching fields hold. The remaining texts and drawing flags come from
    ''' the fields.
    ''' </summary>
    Function AutoPart3(ByVal Size As BeamSize) As Part3
        Dim O As New Part3(Size)
        O.OutUnitLoad = True
        O.OutLiveLoad = True
        O.OutSuportR = True
        O.GroupSTR = GroupSTR3
        O.ForceSTR = ForceSTR3
        O.StressSTR = StressSTR3
        O.DisSTR = DisSTR3 : O.StrengthSTR = StrengthSTR3
        ' Crack text and the crack drawing are kept only when the structure type is None. For
        ' every other type they are forced to an empty text and False.
        If Size.Type = StructureType.钢筋砼结构 Then
            O.CrackSTR = CrackSTR3
            O.DwgCrack = DwgCrack3
        Else
            O.CrackSTR = ""
            O.DwgCrack = False
        End If
        O.DwgForce = DwgForce3
        O.DwgStress = DwgStress3
        O.DwgDis = DwgDis3
        O.DwgStrength = DwgStrength3

        O.PreStressSTR = PreStressSTR3
        O.PreLossI = PreLossI3
        O.PreLossA = PreLossA3
        O.PreValid = PreValid3
        O.PreExtend = PreExtend3

        Return O

    End Function

    ''' <summary>
    ''' Builds the general structure paragraph. The span length is the left length plus the right
    ''' length of the first output section. The web count comes from GetMidBoxNum with a 0.1
    ''' argument.
    ''' </summary>
    Private Function TextA(ByVal e As BeamData.Datas) As String
        Dim c As String, bw As Integer, TextWebNum As String, SpanW As String
        Dim TextLeft As String, TextBeamH As String
        SpanW = e.SizeData.GetSpansString()
        Dim TextBeamType As String = e.SizeData.GetBeamTypeString()
        ' No output sections means there is no span to report, so the caller receives Nothing
        ' instead of a paragraph.
        If e.OutSec Is Nothing OrElse e.OutSec.Count = 0 Then Return Nothing
        Dim LL As Double = e.OutSec(0).LeftL + e.OutSec(0).RightL
        bw = BeamData.WebGroup.GetMidBoxNum(0.1, e.WebGroups)
        ' A count of 1 selects the single-web wording. Any other count, for example 3, is written
        ' into the sentence as the number of webs.
        If bw = 1 Then TextWebNum = "内梁" Else TextWebNum = "边梁，中部腹板均按矩形考虑，共有" & bw & "根"
        ' DataID 0 reports the fixed input beam height. Any other DataID reports the range between
        ' the minimum and maximum beam heights.
        If e.SizeData.DataID = 0 Then
            TextBeamH = "采用施工图中的梁高，为" & e.SizeData.InputBeamH & "m"
        Else
            TextBeamH = "，梁高按照截面优化，介于" & _
                e.SizeData.MinBeamH & "m~" & _
                e.SizeData.MaxBeamH & "m之间"
        End If
        TextLeft = ""
        If e.SizeData.Type <> StructureType.钢筋砼结构 Then TextLeft = "左右对称"

        c = "        该结构由" + SpanW + TextBeamType + _
            "组成，请计算" + "均按矩形截面考虑，计算跨径为" & _
            LL & "m，计算中" + _
            TextWebNum + "。梁高" + TextBeamH + "，混凝土强度为" & _
            e.SizeData.Concrete.ToString & "。梁格结构模型" & TextLeft & "。结构计算模型简图见附录。"


        Return c
    End Function

    ''' <summary>
    ''' Fills two parallel arrays, p for parameter labels and Q for their values, with row i of each
    ''' forming one table row. The group loads (crowd, vehicle, temperature) come from a freshly
    ''' loaded LoadGroup.
    ''' </summary>
    Private Sub DesignParams(ByVal e As BeamSize, ByVal O As ElementForce.DataMain, ByRef p() As String, ByRef Q() As String)
        Dim CrowdE As ElementForce.Crowd, C1 As ElementForce.Crowd
        Dim L As New ElementForce.LoadGroup(e)
        L.Input()
        CrowdE = L.Crowd : C1 = L.CrowdFull
        Dim Vehicle = L.Vehicle
        Dim vehType As String = Vehicle.LoadType.ToString
        ' Space for 21 rows is reserved. At most 17 can be filled: 13 fixed rows plus two pairs of
        ' crowd rows. The array bounds are therefore never exceeded.
        ReDim p(20), Q(20)
        Dim i As Integer = 0
        p(i) = "结构的安全等级" : Q(i) = O.SafeDegree.ToString : i += 1
        p(i) = "混凝土标号" : Q(i) = e.Concrete : i += 1
        p(i) = "结构第二恒载" : Q(i) = e.SecondDeadLoad & "kN.m"
        i += 1
        p(i) = "空气相对湿度" : Q(i) = O.RH & "%" : i += 1
        p(i) = "加载时混凝土的平均强度" : Q(i) = O.WeightK : i += 1
        p(i) = "内力影响长度" : Q(i) = O.MaxInfluenceLength & "m" : i += 1
        p(i) = "结构的作用类别" : Q(i) = vehType : i += 1
        p(i) = "冲击系数" : Q(i) = Vehicle.ImpactK : i += 1
        ' A crowd pair is written only when its load is positive and its width exceeds 0.01. For
        ' example, Q = 3.5 with Width = 1.5 adds two rows, while a zero load adds none. And
        ' evaluates both tests.
        If CrowdE.Q > 0 And CrowdE.Width > 0.01 Then
            p(i) = "人群荷载" : Q(i) = CrowdE.Q & " Kn/m2" : i += 1
            p(i) = "人群宽度" : Q(i) = CrowdE.Width & " m" : i += 1
        End If
        If C1.Q > 0 And C1.Width > 0.01 Then
            p(i) = "人群荷载" : Q(i) = C1.Q & " Kn/m2" : i += 1
            p(i) = "人群宽度" : Q(i) = C1.Width & " m" : i += 1
        End If
        Dim TempT1 = L.T1
        p(i) = "温度场参数最高温度" : Q(i) = TempT1.MaxT & "℃" : i += 1
        p(i) = "温度场参数最低温度" : Q(i) = TempT1.MinT & "℃" : i += 1
        p(i) = "按照桥规图表选择" : Q(i) = "" : i += 1

        ' Trims both arrays to the i rows actually written. Callers can then size the table with
        ' UBound.
        ReDim Preserve p(i - 1), Q(i - 1)
    End Sub

    ''' <summary>
    ''' Returns a fixed material table. The input only decides its size: 6 rows for non-railway
    ''' beams and 8 for railway beams. No values are taken from the beam data.
    ''' </summary>
    Private Sub TextC1(ByVal e As BeamSize, ByRef p() As String, ByRef Q() As String)
        If Not e.RailWay Then
            ReDim p(5), Q(5)
            p(0) = "熟料指标" : Q(0) = "符合Q-P0.32,To50(GB2203-91)"
            p(1) = "预施应力产生的钢筋混凝土收缩与徐变终极值" : Q(1) = "" & _
                "σspk=35x10^3 kPa" & vbCrLf & "σspl=30x10^3 kPa" & vbCrLf & "σspc=3.5x10^3 kPa"
            p(2) = "钢绞线极限抗拉强度最小标准值" : Q(2) = "fink=1860 MPa"
            p(3) = "力学性能要求" : Q(3) = "苏制23120.3458" & vbCrLf & _
                "非涂层编号组合钢绞线及技术条件Y1/T-192-93"
            p(4) = "配筋率" : Q(4) = "配筋率超过3%时，需注明计算压力区混凝土" & vbCrLf & _
                              "工作高度x0时，计及受力筋及布置在全截面1/2高" & vbCrLf & _
                              "度内的箍筋截面面积。此时梁的工作高度为上边缘到钢筋受力中心的距离"
            p(5) = "先张法和后张法剥离抗剪预留槽内灌浆方式，以及临时固定用的钢楔" : Q(5) = "" & _
                "        图1-13表示采用铁皮管芯子的先张法灌浆"
        Else
            ReDim p(7), Q(7)
            p(0) = "三条路线同上" : Q(0) = ""
            p(1) = "张拉控制力" : Q(1) = "(N)0-610000+30386.5exp(-13.86X)+27566.1Exp(-0.00188127X)"
            p(2) = "管道摩擦系数" : Q(2) = "fc::0.5(九廓线)、0.28(一卡线)"
            p(3) = "管道摩擦偏差系数" : Q(3) = "k=0.00191/m"
            p(4) = "预应力筋松弛系数" : Q(4) = "设计采用的预应力筋的松弛系数为0.16"
            p(5) = "张拉端张拉锚固的内缩量" : Q(5) = "at=0.008m=8mm"
            p(6) = "螺纹锚的平均内温系数" : Q(6) = "congnum=0.0004(°C-1)"
            p(7) = "弹簧常数" : Q(7) = "Kf=0.055m/kn"


        End If


    End Sub

    ''' <summary>
    ''' Describes the discretisation using the longest element length, the node count and the
    ''' element count of the loaded model.
    ''' </summary>
    Private Function TextD(ByVal e As ElementForce.DataMain) As String
        Dim c As String
        Dim nodecount = e.NodeCount
        Dim elementcount = e.ElementCount
        c = "        单元最长为" & e.MaxElementLength & "m" & vbCrLf & _
            "结构离散为、" & nodecount & "个节点、共划分" & elementcount & "个单元、"
        Return c
    End Function

    ''' <summary>
    ''' States the number of construction stages in the model.
    ''' </summary>
    Private Function TextD1(ByVal e As ElementForce.DataMain) As String
        Dim c As String = "        桥梁设计总共分为" & e.StageCount & "个施工阶段"
        Return c
    End Function

    Private Function TextEleSecText() As String
        Dim c As String
        c = "    对每个施工阶段计算结构模型，计算阶段强迫位移和阶段荷载"
        Return c
    End Function

    ''' <summary>
    ''' Builds the construction stage paragraph from the construction method name, the stage count,
    ''' the weight factor and the absolute value of the second dead load.
    ''' </summary>
    Private Function StageText(ByVal e As ElementForce.DataMain, ByVal O As BeamSize) As String
        Dim ConMethod = O.ConMethod.ToString
        Dim SecondLoad = Math.Abs(O.SecondDeadLoad)
        Dim c As String = "    梁格结构施工分为" + ConMethod + "，共分施工阶段" & e.StageCount & "个，结构各阶段自重所引起的荷载是由各阶段" & _
            "浇筑的重量按结构对称性加于相应结点，其中空间网格结构重量折算为均布荷载" & e.WeightK & "kN/m^2，二期恒载按均布考虑" & SecondLoad & "kN/m^2"
        ' The force clause is added only when the magnitude of ForceValue exceeds 0.1. For
        ' example, ForceValue = -12 appends "，第1～12m". If ForceXi = 0.5, "(0.5)" follows it. If
        ' the magnitude of ForceXi is at most 0.01, nothing further is added.
        If Math.Abs(e.ForceValue) > 0.1 Then
            c = c & "，第1～" & Math.Abs(e.ForceValue) & "m"
            If Math.Abs(e.ForceXi) > 0.01 Then
                c = c & "(" & Math.Abs(e.ForceXi) & ")"
            Else
                c = c & ""
            End If
        End If
        Return c
    End Function

End Class
