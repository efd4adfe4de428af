Imports BeamData

Public Class AutoGroup
    ''' <summary>
    ''' Creating the object also creates the output folder, so it exists before any Write runs.
    ''' </summary>
    Sub New(ByVal Edge As BeamData.PlaneSide)
        LeftRight = Edge
        BeamI = Edge.Datas.SizeData
        CreateForceFile()
    End Sub

    Private LeftRight As BeamData.PlaneSide
    Private BeamI As DataIO.BeamSize

    Private Sub CreateForceFile()
        ' The files go to a subfolder "导入" under the beam's force input path.
        Dim OutPath = DataIO.BeamMain.GetForceInputPath(BeamI.UserID, BeamI.BeamDir, BeamI.BeamID, BeamI.RailWay) & "\导入"
        If IO.Directory.Exists(OutPath) = False Then My.Computer.FileSystem.CreateDirectory(OutPath)
    End Sub

    ''' <summary>
    ''' Number of load groups; WriteForce sets it to one more than the larger of the settlement case
    ''' count and the shrink group count.
    ''' </summary>
    Private _GroupNum As Integer
    Public Property GroupNum As Integer
        Get
            Return _GroupNum
        End Get
        Set(value As Integer)
            _GroupNum = value
        End Set
    End Property


    Public Sub WriteData(ByVal Ele As DataElement)
        Dim Vehicle As Vehicle
        Vehicle = GetVehicle(LeftRight)
        WriteForce(Ele, Vehicle)
    End Sub

    ''' <summary>
    ''' T2 and the settlement cases are built first and T1 is written. Then the group count is
    ''' worked out, T2 and the settlement cases get their group strings, and T2, the settlement
    ''' cases and the vehicle are written in that order.
    ''' </summary>
    Public Sub WriteForce(ByVal Ele As DataElement, ByVal Vehicle As Vehicle)
        '活载作用组分析
        Dim i As Integer
        Dim CountNum As Integer
        Dim Num As Integer
        '预应力
        Dim T2 As ForceT2
        T2 = GetT2(Ele)
        Dim SupInstant As ForceSupportDis = GetForceSupportDis(Ele.Eles, LeftRight.Datas.SizeData)    '支座不均匀沉降
        ' Temperature case from -25 to 25 with 1500 creep days, max group string 2 and min group
        ' string 3.
        Dim T1 = New ForceT1(LeftRight.Datas.SizeData, 999)
        T1.MinT = -25.0#
        T1.MaxT = 25.0#
        T1.CreepDays = 1500
        Dim ShrinkGroupNum As Integer = 3
        T1.MaxGroupSTR = 2
        T1.MinGroupSTR = 3
        T1.Write()
        If SupInstant IsNot Nothing AndAlso SupInstant.ForceI IsNot Nothing Then CountNum = UBound(SupInstant.ForceI) + 1
        '活载,第几组开始布置
        Num = Math.Max(CountNum, ShrinkGroupNum)
        GroupNum = Num + 1
        Dim StrI As String = ""
        For i = 1 To GroupNum
            ' Each group string starts with a semicolon, e.g. ";1;2;3;4"; the vehicle gets groups
            ' from 1 and T2 gets ";2;3;4".
            StrI = StrI & ";" & i
        Next
        '汽车荷载,第几组
        Vehicle.GroupSTR = StrI
        StrI = "" : For i = 2 To GroupNum
            StrI = StrI & ";" & i
        Next
        If T2 IsNot Nothing AndAlso T2.EleSTR IsNot Nothing Then  '施工湿重组,从顺序数第2组开始
            ' Every T2 entry receives the same group list, starting from group 2.
            ReDim T2.GroupSTR(UBound(T2.EleSTR))
            For i = 0 To UBound(T2.GroupSTR)
                T2.GroupSTR(i) = StrI
            Next
        End If
        T2.Write()
        If SupInstant IsNot Nothing AndAlso SupInstant.ForceI IsNot Nothing Then   '支座不均匀沉降
            For i = 0 To UBound(SupInstant.ForceI)
                If SupInstant.ForceI(i) Is Nothing = False Then
                    ' Settlement case i goes to group i+2, so the first settlement case shares
                    ' group 2 with T2.
                    SupInstant.ForceI(i).GroupSTR = i + 2
                End If
            Next
            SupInstant.Write()
        End If
        Vehicle.Write()
    End Sub


    ''' <summary>
    ''' Highway beams get 公路Ⅱ级 and railway beams get 中活载. Also builds and writes the transverse
    ''' factor function, then sets the lane count, the span reduction and the impact coefficient.
    ''' </summary>
    Private Function GetVehicle(ByVal n As BeamData.PlaneSide) As Vehicle
        Dim Vehicle As Vehicle
        Vehicle = New Vehicle(n.Datas.SizeData)
        If n.Datas.RailWay = False Then
            Vehicle.LoadType = LoadTypeID.公路Ⅱ级
        Else
            Vehicle.LoadType = LoadTypeID.中活载
        End If
        Dim ForceSDis As New TransverseFx(n.Datas.SizeData, "SfL")
        ForceSDis.Fx = New Maths.Fx
        With ForceSDis.Fx
            .Count = 2
            ReDim .Xi(1) : ReDim .Yi(1)
            ' With Xi at 0 and 999 and equal Yi values, the transverse factor is constant along
            ' the beam.
            .Xi(0) = 0 : .Xi(1) = 999
        End With
        With Vehicle
            .TransverseID = "V0"
            ' Railway beams keep 1 lane, and the code here never sets their factor Yi.
            .LaneNum = 1.0#
            '车道数
            If n.Datas.RailWay = False Then
                Dim OutLeft = BeamData.OutSec.GetMidOutSecData(0.01, n)
                Dim OutRight = BeamData.OutSec.GetMidOutSecData(n.Datas.SizeData.SumL - 0.01, n)
                ' Half the summed left and right extents at both ends, minus 1.0. For example,
                ' extents of 6 and 6 at each end give 24/2-1=11, which falls in the 10.5 to 14
                ' band, so LaneNum is 2.34 and the factor is 1.15.
                Dim width As Double = (OutLeft.LeftL + OutLeft.RightL + OutRight.LeftL + OutRight.RightL) / 2 - 1.0#
                ' Below a width of 7 the lane count is 1 and the code does not set Yi.
                If width < 7.0# Then
                    .LaneNum = 1 : GoTo loop3
                    '\一车道-- 
                ElseIf width >= 7.0# And width < 10.5 Then
                    .LaneNum = 2 : ForceSDis.Fx.Yi(0) = 1.1 : ForceSDis.Fx.Yi(1) = 1.1 : GoTo loop3
                    '\两车道
                ElseIf width >= 10.5 And width < 14.0# Then
                    .LaneNum = 2.34 : ForceSDis.Fx.Yi(0) = 1.15 : ForceSDis.Fx.Yi(1) = 1.15 : GoTo loop3
                ElseIf width >= 14.0# And width < 17.5 Then
                    .LaneNum = 2.68 : ForceSDis.Fx.Yi(0) = 1.2 : ForceSDis.Fx.Yi(1) = 1.2 : GoTo loop3
                ElseIf width >= 17.5 And width < 21.0# Then
                    .LaneNum = 3 : ForceSDis.Fx.Yi(0) = 1.25 : ForceSDis.Fx.Yi(1) = 1.25 : GoTo loop3
                ElseIf width >= 21.0# And width < 24.5 Then
                    .LaneNum = 3.3 : ForceSDis.Fx.Yi(0) = 1.3 : ForceSDis.Fx.Yi(1) = 1.3 : GoTo loop3
                ElseIf width >= 24.5 And width < 28.0# Then
                    .LaneNum = 3.64 : ForceSDis.Fx.Yi(0) = 1.35 : ForceSDis.Fx.Yi(1) = 1.35 : GoTo loop3
                ElseIf width >= 28.0# Then
                    .LaneNum = 4 : ForceSDis.Fx.Yi(0) = 1.4 : ForceSDis.Fx.Yi(1) = 1.4 : GoTo loop3
                End If
loop3:
            End If
            .LaneNumKx = 1.0#
            Dim MaxSpanL As Double
            ' The longest span sets the reduction; for example, a 200 span gives 0.97, and spans
            ' up to 150 keep 1.0.
            For i As Integer = 0 To n.Datas.SizeData.SpanNum - 1
                MaxSpanL = Math.Max(MaxSpanL, n.Datas.SizeData.SpansL(i))
            Next
            If MaxSpanL > 150.0# And MaxSpanL < 400.0# Then
                .LaneNumKx = 0.97
            ElseIf MaxSpanL >= 400.0# And MaxSpanL < 600.0# Then
                .LaneNumKx = 0.96
            ElseIf MaxSpanL >= 600.0# And MaxSpanL < 800.0# Then
                .LaneNumKx = 0.95
            ElseIf MaxSpanL >= 800.0# Then
                .LaneNumKx = 0.94
            End If
            ' For example, 2.34 lanes times 0.97 gives 2.2698.
            .LaneNum = .LaneNum * .LaneNumKx '折减系数
            .ImpactK = GetImpactK(n)
        End With
        ForceSDis.Write()
        Return Vehicle
    End Function

    ''' <summary>
    ''' Highway beams take section properties at the middle of the longest span, form a value from
    ''' Ec, Iz and mass per length over f squared, and map it with fx58w. Railway beams use
    ''' 2*6/(30+f).
    ''' </summary>
    Private Function GetImpactK(ByVal n As BeamData.PlaneSide) As Double
        '冲击力
        Dim f As Double
        Dim prop As SystemData.Properties
        prop = New SystemData.Properties(SystemData.MaterialType.混凝土, n.Datas.SizeData.Concrete, n.Datas.RailWay)
        Dim SpanMaxIndex As Integer
        Dim SpanMaxL As Double
        For i As Integer = 0 To n.Datas.SizeData.SpanNum - 1 '求出最大跨
            If SpanMaxL < n.Datas.SizeData.SpansL(i) Then
                SpanMaxL = n.Datas.SizeData.SpansL(i) : SpanMaxIndex = i
            End If
        Next
        ' Midpoint of the longest span, measured from the centre of its left pier.
        Dim MaxX = n.Datas.SizeData.PierCenterX(SpanMaxIndex) + n.Datas.SizeData.SpansL(SpanMaxIndex) / 2
        f = SpanMaxL
        ' For end spans the overhang beyond the support is removed; for example, a single 40 span
        ' with 0.5 at each side gives f=39.
        If SpanMaxIndex = 0 Then f = f - n.Datas.SizeData.LeftSupportToSide
        If SpanMaxIndex = n.Datas.SizeData.SpanNum - 1 Then f = f - n.Datas.SizeData.RightSupportToSide
        '计算,查出最大跨的中心截面,随后查出对应的h
        '计算跨中断面惯性矩I=ΣAy^2
        Dim OutLine As BeamData.OutLine
        Dim InLine As BeamData.InLine
        Dim Iz, Area, GroupA, JjGroupW, Fx58, h As Double

        ' Railway beams skip the section calculation and go straight to the span formula.
        If n.Datas.RailWay Then GoTo loop3678
        Dim SecOut = BeamData.OutSec.GetMidOutSecData(MaxX, n)
        h = n.Datas.vSection.GetBeamHeight(MaxX)
        OutLine = New BeamData.OutLine(SecOut, h)
        OutLine.GetOutPLine()
        InLine = New BeamData.InLine(OutLine, n, MaxX)
        InLine.GetInPLines()
        Dim SecProper = EleSec.GetSecProperty(OutLine.OutPLine, InLine.InPLines)
        '获取
        Iz = SecProper.IZ : Area = SecProper.A
        ' Area times unit weight gives weight per length; dividing by 9.81 gives mass per length.
        GroupA = Area * prop.Gama '单位长度重量
        JjGroupW = GroupA / 9.81
        Dim Ec As Double = prop.E
        Dim iLthetaI As Double, iLthetaJ As Double
        ' Single spans and multi-span beams use different coefficients; the coefficient is then
        ' taken from iLthetaI.
        If n.Datas.SizeData.SpanNum = 1 Then
            iLthetaI = 1.5708 / f ^ 2 * (Ec * Iz / JjGroupW) ^ 0.5
            iLthetaJ = iLthetaI
        Else  '大于等于2跨
            iLthetaI = 2.167048637636873 / f ^ 2 * (Ec * Iz / JjGroupW) ^ 0.5
            iLthetaJ = 3.7641647568118155 / f ^ 2 * (Ec * Iz / JjGroupW) ^ 0.5
        End If
        Fx58 = fx58w(iLthetaI)
        '冲击力
        GetImpactK = Fx58
        Exit Function

loop3678:
        Dim dxx As Double = 2.0#
        ' For example, f=39 gives 12/69, about 0.1739.
        GetImpactK = dxx * 6 / (30 + f)
    End Function


    ''' <summary>
    ''' Builds one case that covers elements 1 through the last 桥面单元 ID, with a fixed Yi string and
    ''' a Ti string chosen by the top material.
    ''' </summary>
    Private Function GetT2(ByVal Ele As DataElement) As ForceT2
        Dim T2 As ForceT2
        T2 = New ForceT2(LeftRight.Datas.SizeData, 999)
        Dim k, t As Integer
        k = 1
        For i As Integer = 0 To Ele.Eles.Count - 1
            ' After the loop, t holds the ID of the last 桥面单元 element in list order.
            If Ele.Eles(i).Type = ElementType.桥面单元 Then t = Ele.Eles(i).ID
        Next
        ReDim T2.EleSTR(0) : ReDim T2.TiSTR(0) : ReDim T2.YiSTR(0) : ReDim T2.ForceID(0)
        T2.Count = 1
        T2.ForceID(0) = 1
        T2.EleSTR(0) = k & "To" & t
        T2.YiSTR(0) = "1,0:1.5,0"
        ' A 预应力砼 top gets "1,0:2,0"; otherwise a TrackToTop of at least 0.09 gets a closing value
        ' of 20, and any smaller value gets -20.
        If T2.Size.TopMaterial = DataIO.BeamTopMaterial.预应力砼 Then
            T2.TiSTR(0) = "1,0:2,0"
        ElseIf T2.Size.TrackToTop >= 0.09 Then
            T2.TiSTR(0) = "1,0:2,20"
        ElseIf T2.Size.TrackToTop <= 0.05 Then
            T2.TiSTR(0) = "1,0:2,-20"
        Else
            T2.TiSTR(0) = "1,0:2,-20"
        End If
        Return T2
    End Function

    ''' <summary>
    ''' Returns one settlement case per interior pier, and Nothing when there are fewer than two
    ''' spans.
    ''' </summary>
    Private Function GetForceSupportDis(ByVal Eles As List(Of Element2D), ByVal n As DataIO.BeamSize) As ForceSupportDis
        Dim nNum As Integer
        Dim L3 As Double
        If n.SpanNum < 2 Then Return Nothing
        nNum = n.SpanNum - 1
        Dim Force As New ForceSupportDis(LeftRight.Datas.SizeData, 999)
        ReDim Force.ForceI(nNum - 1)
        For i As Integer = 0 To nNum - 1
            L3 = n.PierCenterX(i + 1)
            Force.ForceI(i) = New ForceSupportDis.DataF
            Force.ForceI(i).ForceID = i + 1
            ' The settlement is 0.01 when span i (left of pier i+1) is at least 100 long,
            ' otherwise 0.005.
            If n.SpansL(i) >= 100 Then
                Force.ForceI(i).Dis = 0.01
            Else
                Force.ForceI(i).Dis = 0.005
            End If
            For j As Integer = 0 To Eles.Count - 1
                ' The node is found by matching an element's start coordinate to the pier centre
                ' within 0.001; if no element starts there, NodeSTR stays unset.
                If Math.Abs(Eles(j).PtI(0) - L3) < 0.001 Then
                    Force.ForceI(i).NodeSTR = Eles(j).NI : Exit For
                End If
            Next
            Force.ForceI(i).Dir = 1
        Next
        Return Force
    End Function


    ''' <summary>
    ''' Values below 1.5 give 0.05 and values above 14 give 0.45. In between it is 0.1767 ln n -
    ''' 0.0157; for example, n=5 gives 0.2687, and the ends give about 0.056 and 0.451, close to the
    ''' clamps.
    ''' </summary>
    Private Function fx58w(ByVal n As Double) As Double
        '返回冲击力修正系数
        If n < 1.5 Then
            fx58w = 0.05
        ElseIf n > 14.0# Then
            fx58w = 0.45
        Else
            fx58w = 0.1767 * Math.Log(n) - 0.0157
        End If
    End Function
End Class
