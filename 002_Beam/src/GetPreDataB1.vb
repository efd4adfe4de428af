Imports DataIO
Imports BeamData

Public Class GetPreDataB1

#Region "获取预定义模型数据"

    ''' <summary>
    ''' Builds and saves one side-web tendon shape for each index startI from 0 to PointCount-1.
    ''' Each shape carries one curve, a set of transverse copies across the webs and one
    ''' longitudinal entry per arm. Edge supplies the arm stations and web sections; DataWeb
    ''' supplies the tendon geometry, counts and spacings.
    ''' </summary>
    Public Shared Sub SavePreShape(ByVal Edge As BeamData.PlaneSide, ByVal DataWeb As PreModelB1)

        Dim Arm() As ArmData = Edge.Datas.Arm
        Dim SizeData As BeamSize = Edge.Datas.SizeData

        ' Run-time errors are not trapped here and leave the sub for the caller to handle, and
        ' CheckDataOK is the only test before a shape is written.
        On Error GoTo 0
        Dim tStr As String = ""
        Dim tInt As Integer

        Dim nW As Integer
        ' nW is the highest web index. Web 0 and web nW get the mirrored side copies, and webs 1
        ' to nW-1 get the middle copies.
        nW = UBound(Edge.Datas.Webs)

        Dim CheckOK As Boolean
        Dim startI, i As Integer
        Dim NumberInedx As String
        Dim EndX, Hc, DirAngX, LeftWEBi, SpaceS, WebX As Double
        Dim vp As PressModel
        Dim pShape As PreShape
        Dim ptempSite As PlaneSite
        Dim vtmpSite As VerticalSite

        ' Takes the web section at the last station of the first arm. sec(0).WebH sets the base
        ' side offset Hc, and sec must hold at least two entries because sec(1) is read.
        Dim sec As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Hc = sec(0).WebH
        SpaceS = sec(1).WebH
        LeftWEBi = Edge.Datas.OutSec(0).LeftWEBi
        ' Scales the side half-width by sqrt(1 + LeftWEBi²). For example, LeftWEBi 0.75 gives
        ' 1.25, so Hc 0.6 puts the side group centre at 0.3 × 1.25 = 0.375.
        DirAngX = (1 + LeftWEBi ^ 2) ^ 0.5

        ' A zero or negative count builds and writes nothing, though the section lookup above has
        ' already run.
        If DataWeb.PointCount <= 0 Then
            Exit Sub
        End If
        ' One tendon per index. Arm(0).Xj, CurveRadius, CurveX and CurveY are all read at startI,
        ' so each needs at least PointCount entries.
        For startI = 0 To DataWeb.PointCount - 1
            EndX = Arm(0).Xj(startI)
            ' Station measured from the pier centre, less the span offset. For example, Xj 12,
            ' PierCenterX 2 and SpanOffset 0.5 give 9.5.
            WebX = Arm(0).Xj(startI) - Arm(0).PierCenterX - DataWeb.SpanOffset
            ' BeamId fills the text tStr and the number tInt, and the id becomes tStr followed by
            ' tInt + startI. With tStr "N" and tInt 3, startI 2 gives "N5", so the ids from one
            ' call run in sequence under one prefix.
            Maths.Array.SeparateString_Int(DataWeb.BeamId, tStr, tInt)
            NumberInedx = tStr & CStr(tInt + startI)
            pShape = New PreShape(SizeData.UserID, SizeData.BeamDir, SizeData.BeamID, SizeData.RailWay)
            pShape.DataID = NumberInedx
            pShape.Location = PreLocation.SidePlane
            pShape.NumberIndex = NumberInedx
            pShape.StartAnchorIndex = DataWeb.LeftAnchor
            pShape.EndAnchorIndex = DataWeb.RightAnchor
            pShape.MaterialIndex = DataWeb.Mat
            vp = New PressModel()
            vp.CornerNum = 4 '四个点
            vp.InputStyle = PressModel.InputStyleID.角点 '角点输入
            vp.UpSideDown = 0
            vp.R1 = DataWeb.CurveRadius(startI)
            vp.StartX = PressModel.StartID.中间点
            ' Depth grows by one ThicknessStep for each tendon before the last and is stored
            ' negative. With TopThickness 0.2, ThicknessStep 0.1 and PointCount 3, startI 0 gets
            ' -0.4 and startI 2 gets -0.2.
            vp.H0 = -(DataWeb.TopThickness + (DataWeb.PointCount - 1 - startI) * DataWeb.ThicknessStep)
            vp.H1 = -DataWeb.CurveY(startI)
            vp.H2 = vp.H1
            ' A1 + B1 always equals WebX, and A2, B2 and H2 copy A1, B1 and H1, so both halves of
            ' the curve match. For example, WebX 9.5 with CurveX 3 gives A1 6.5 and B1 3.
            vp.A1 = WebX - DataWeb.CurveX(startI)
            vp.B1 = DataWeb.CurveX(startI)
            vp.A2 = vp.A1
            vp.B2 = vp.B1
            pShape.vPts = vp.GetCurve(False)

            ' DZi equals DZj in every entry below, so each copy keeps one constant transverse
            ' offset from its web along its whole length.
            pShape.pSite = New List(Of PlaneSite)
            ' Each outer web gets SupportPreCount copies spaced SpaceS and centred on
            ' Hc/2·DirAngX. They are positive on web 0 and negated on web nW, and a count outside
            ' 1 to 4 adds no side copies.
            If DataWeb.SupportPreCount = 1 Then
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)

                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -Hc / 2 * DirAngX
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
            ElseIf DataWeb.SupportPreCount = 2 Then
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ' Two copies sit half a spacing either side of the centre. With centre 0.375 and
                ' SpaceS 0.2, that is 0.275 and 0.475.
                ptempSite.DZi = Hc / 2 * DirAngX - DataWeb.SpaceS / 2
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX + DataWeb.SpaceS / 2
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)

                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX - DataWeb.SpaceS / 2)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX + DataWeb.SpaceS / 2)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)

            ElseIf DataWeb.SupportPreCount = 3 Then
                ' Three copies sit one spacing apart around the centre. With centre 0.375 and
                ' SpaceS 0.2, web 0 gets 0.175, 0.375 and 0.575, and web nW gets the same values
                ' negated.
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX - DataWeb.SpaceS
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX + DataWeb.SpaceS
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)

                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX - DataWeb.SpaceS)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX + DataWeb.SpaceS)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)

            ElseIf DataWeb.SupportPreCount = 4 Then
                ' Four copies sit at ±0.5 and ±1.5 SpaceS from the centre, which keeps neighbours
                ' exactly SpaceS apart.
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX - 1.5 * DataWeb.SpaceS
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX - 0.5 * DataWeb.SpaceS
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX + 0.5 * DataWeb.SpaceS
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = "0"
                ptempSite.DZi = Hc / 2 * DirAngX + 1.5 * DataWeb.SpaceS
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)

                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX - 1.5 * DataWeb.SpaceS)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX - 0.5 * DataWeb.SpaceS)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX + 0.5 * DataWeb.SpaceS)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
                ptempSite = New PlaneSite()
                ptempSite.WebIDStr = nW
                ptempSite.DZi = -(Hc / 2 * DirAngX + 1.5 * DataWeb.SpaceS)
                ptempSite.DZj = ptempSite.DZi
                ptempSite.Mirror = 0
                pShape.pSite.Add(ptempSite)
            End If

            ' Middle copies exist only with three or more webs. Each inner web 1 to nW-1 gets
            ' MidPreCount copies centred on zero and spaced SpaceM, and a count outside 1 to 4
            ' adds none.
            If nW > 1 Then
                If DataWeb.MidPreCount = 1 Then
                    For i = 1 To UBound(Edge.Datas.Webs) - 1

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = 0
                        ptempSite.DZj = 0
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                    Next i
                ElseIf DataWeb.MidPreCount = 2 Then
                    For i = 1 To UBound(Edge.Datas.Webs) - 1

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ' Two copies sit at ±SpaceM/2. For example, SpaceM 0.2 gives -0.1 and 0.1.
                        ptempSite.DZi = -DataWeb.SpaceM / 2
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = DataWeb.SpaceM / 2
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                    Next i
                ElseIf DataWeb.MidPreCount = 3 Then
                    For i = 1 To UBound(Edge.Datas.Webs) - 1

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = -DataWeb.SpaceM
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = 0
                        ptempSite.DZj = 0
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = DataWeb.SpaceM
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                    Next i
                ElseIf DataWeb.MidPreCount = 4 Then
                    ' Four copies: SpaceM 0.2 gives offsets -0.3, -0.1, 0.1 and 0.3 on every inner
                    ' web.
                    For i = 1 To UBound(Edge.Datas.Webs) - 1

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = -1.5 * DataWeb.SpaceM
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = -0.5 * DataWeb.SpaceM
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = 0.5 * DataWeb.SpaceM
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)

                        ptempSite = New PlaneSite()
                        ptempSite.WebIDStr = i
                        ptempSite.DZi = 1.5 * DataWeb.SpaceM
                        ptempSite.DZj = ptempSite.DZi
                        ptempSite.Mirror = 0
                        pShape.pSite.Add(ptempSite)
                    Next i
                End If
            End If


            ' One longitudinal entry per arm, with PierID counting from 1. Each entry is tied back
            ' to this shape through DataID.
            pShape.vSite = New List(Of VerticalSite)
            If Arm IsNot Nothing AndAlso Arm.Length > 0 Then
                For i = 0 To UBound(Arm)
                    vtmpSite = New VerticalSite()
                    vtmpSite.FileID = pShape.DataID
                    vtmpSite.PierID = i + 1
                    vtmpSite.Xp = 0
                    vtmpSite.Mirror = 0
                    ' Tendon startI enters at stage startI + 1, so the tendons join one stage
                    ' after another in loop order.
                    vtmpSite.StartStage = startI + 1
                    vtmpSite.EndStage = 999
                    pShape.vSite.Add(vtmpSite)
                Next i
            End If

            ' A shape that fails CheckDataOK is dropped without any report, and the loop moves on
            ' to the next index.
            CheckOK = pShape.CheckDataOK
            If CheckOK Then
                pShape.Writedata()
            End If
        Next startI
    End Sub

#End Region

End Class
