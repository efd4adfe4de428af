Imports DataIO
Imports BeamData

Public Class GetPreDataB2

#Region "获取预定义模型数据"

    ''' <summary>
    ''' Top-slab version of the side-web routine: one shape for each index from 0 to ArmCount-1. The
    ''' curve, ids and anchors come from Data2, while SpanOffset and the transverse counts and
    ''' spacings come from Data1, so the slab copies are placed relative to the side-web groups.
    ''' </summary>
    Public Shared Sub SavePreShape(ByVal Edge As BeamData.PlaneSide, ByVal Data1 As PreModelB1, ByVal Data2 As PreModelB2)

        Dim Arm() As ArmData = Edge.Datas.Arm
        Dim SizeData As BeamSize = Edge.Datas.SizeData

        ' Any run-time error is passed to the caller, and CheckDataOK is the last gate before a
        ' shape is written.
        On Error GoTo 0
        Dim tStr As String = ""
        Dim tInt As Integer
        Dim nW As Integer
        nW = UBound(Edge.Datas.Webs)

        Dim CheckOK As Boolean
        Dim startI, i As Integer
        Dim NumberInedx As String
        Dim EndX, Hc, DirAngX, LeftWEBi, SpaceS, WebX As Double
        Dim vp As PressModel
        Dim pShape As PreShape
        Dim ptempSite As PlaneSite
        Dim vtmpSite As VerticalSite
        Dim planDZ As Double
        Dim planLX1, planLX2 As Double

        Dim sec As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Hc = sec(0).WebH
        SpaceS = sec(1).WebH
        LeftWEBi = Edge.Datas.OutSec(0).LeftWEBi
        DirAngX = (1 + LeftWEBi ^ 2) ^ 0.5

        If Data2.ArmCount <= 0 Then
            Exit Sub
        End If
        ' Arm(0).Xj, Depths, YCoords, XCoords, TopHeights, BottomHeights and both spacing arrays
        ' are read at startI, so each needs ArmCount entries.
        For startI = 0 To Data2.ArmCount - 1
            EndX = Arm(0).Xj(startI)
            WebX = Arm(0).Xj(startI) - Arm(0).PierCenterX - Data1.SpanOffset
            ' Ids are built as in the side-web case: the prefix tStr from PartId, then tInt +
            ' startI.
            Maths.Array.SeparateString_Int(Data2.PartId, tStr, tInt)
            NumberInedx = tStr & CStr(tInt + startI)
            pShape = New PreShape(SizeData.UserID, SizeData.BeamDir, SizeData.BeamID, SizeData.RailWay)
            pShape.DataID = NumberInedx
            pShape.Location = PreLocation.TopPlane
            pShape.NumberIndex = NumberInedx
            pShape.StartAnchorIndex = Data2.LeftAnchor
            pShape.EndAnchorIndex = Data2.RightAnchor
            pShape.MaterialIndex = Data2.Mat
            vp = New PressModel()
            vp.CornerNum = 4 '四个点
            vp.InputStyle = PressModel.InputStyleID.角点 '角点输入
            vp.UpSideDown = 0
            vp.R1 = Data2.InnerRadius
            vp.StartX = PressModel.StartID.中间点
            ' Depth is read per tendon from Depths rather than stepped, and every tendon uses the
            ' same InnerRadius.
            vp.H0 = -Data2.Depths(startI)
            vp.H1 = -Data2.YCoords(startI)
            vp.H2 = vp.H1
            vp.A1 = WebX - Data2.XCoords(startI)
            vp.B1 = Data2.XCoords(startI)
            vp.A2 = vp.A1
            vp.B2 = vp.B1
            pShape.vPts = vp.GetCurve(False)
            pShape.pSite = New List(Of PlaneSite)

            ' Height difference across the slab for this tendon. If it is below 0.001 in size,
            ' pBasePts stays unset; otherwise GetPlaneCurve builds the plan bend from planDZ,
            ' WebX, both spacings and OuterRadius.
            planDZ = Data2.BottomHeights(startI) - Data2.TopHeights(startI)
            If Math.Abs(planDZ) < 0.001 Then '夹角太小则默认为平行
            Else
                pShape.pBasePts = PublicClass.GetPlaneCurve(planDZ, WebX, Data2.FirstSpacings(startI), Data2.SecondSpacings(startI), Data2.OuterRadius)
            End If

            ' planLX1 and planLX2 are the innermost and outermost offsets of Data1's side-web
            ' layout. With centre 0.375, SpaceS 0.2 and count 3 they are 0.175 and 0.575, and with
            ' count 1 both equal the centre.
            If Data1.SupportPreCount = 1 Then
                planLX1 = Hc / 2 * DirAngX
                planLX2 = Hc / 2 * DirAngX
            ElseIf Data1.SupportPreCount = 2 Then
                planLX1 = Hc / 2 * DirAngX - Data1.SpaceS / 2
                planLX2 = Hc / 2 * DirAngX + Data1.SpaceS / 2
            ElseIf Data1.SupportPreCount = 3 Then
                planLX1 = Hc / 2 * DirAngX - Data1.SpaceS
                planLX2 = Hc / 2 * DirAngX + Data1.SpaceS
            ElseIf Data1.SupportPreCount = 4 Then
                planLX1 = Hc / 2 * DirAngX - 1.5 * Data1.SpaceS
                planLX2 = Hc / 2 * DirAngX + 1.5 * Data1.SpaceS
            End If

            ' Web 0 gets a mirrored copy TopHeights inside planLX1 and a plain copy TopHeights
            ' outside planLX2, both rounded to three decimals. With TopHeights 0.1, that gives
            ' 0.075 and 0.675.
            If planDZ < 0 Then
                '-----1-----
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = FormatNumber(planLX1 - Data2.TopHeights(startI), 3)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 1
                pShape.pSite.Add(ptempSite)

                '-----2-----
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = FormatNumber(planLX2 + Data2.TopHeights(startI), 3)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
            Else
                '-----1-----
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = FormatNumber(planLX1 - Data2.TopHeights(startI), 3)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 1
                pShape.pSite.Add(ptempSite)

                '-----2-----
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = FormatNumber(planLX2 + Data2.TopHeights(startI), 3)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
            End If


            ' Web nW takes the same two offsets negated, with the Mirror flags swapped: the inner
            ' copy is plain and the outer copy is mirrored.
            If planDZ < 0 Then
                '-----3------
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -FormatNumber(planLX1 - Data2.TopHeights(startI), 3)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                '-----4------
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -FormatNumber(planLX2 + Data2.TopHeights(startI), 3)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 1
                pShape.pSite.Add(ptempSite)
            Else
                '-----3------
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -FormatNumber(planLX1 - Data2.TopHeights(startI), 3)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                '-----4------
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -FormatNumber(planLX2 + Data2.TopHeights(startI), 3)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 1
                pShape.pSite.Add(ptempSite)
            End If

            ' planLX1 is reused as the most negative offset of Data1's middle layout. Each inner
            ' web then gets a plain copy at -(planLX1 - TopHeights) and a mirrored copy at
            ' +(planLX1 - TopHeights). For example, MidPreCount 2, SpaceM 0.2 and TopHeights 0.1
            ' give planLX1 -0.1, a plain copy at 0.2 and a mirrored copy at -0.2.
            If nW > 1 Then
                If Data1.MidPreCount = 1 Then '0
                    planLX1 = 0
                ElseIf Data1.MidPreCount = 2 Then '-/+
                    planLX1 = -Data1.SpaceM / 2
                ElseIf Data1.MidPreCount = 3 Then '-
                    planLX1 = -Data1.SpaceM
                ElseIf Data1.MidPreCount = 4 Then '-
                    planLX1 = -1.5 * Data1.SpaceM
                End If

                For i = 1 To UBound(Edge.Datas.Webs) - 1
                    If planDZ < 0 Then
                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = -FormatNumber(planLX1 - Data2.TopHeights(startI), 3)
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = FormatNumber(planLX1 - Data2.TopHeights(startI), 3)
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 1
                        pShape.pSite.Add(ptempSite)
                    Else
                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = FormatNumber(planLX1 - Data2.TopHeights(startI), 3)
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 1
                        pShape.pSite.Add(ptempSite)

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = -FormatNumber(planLX1 - Data2.TopHeights(startI), 3)
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)
                    End If
                Next

            End If

            ' One entry per arm, starting at stage startI + 1, the same as in the side-web layout.
            pShape.vSite = New List(Of VerticalSite)
            If Arm IsNot Nothing AndAlso Arm.Length > 0 Then
                For i = 0 To UBound(Arm)
                    vtmpSite = New VerticalSite()
                    vtmpSite.FileID = pShape.DataID
                    vtmpSite.PierID = i + 1
                    vtmpSite.Xp = 0
                    vtmpSite.Mirror = 0
                    vtmpSite.StartStage = startI + 1
                    vtmpSite.EndStage = 999
                    pShape.vSite.Add(vtmpSite)
                Next i
            End If

            ' Only shapes that pass CheckDataOK are written; the rest are dropped silently.
            CheckOK = pShape.CheckDataOK
            If CheckOK Then
                pShape.Writedata()
            End If
        Next startI
    End Sub

#End Region

End Class
