''' <summary>
''' Holds one shared routine and keeps no state between calls; each call reads everything it
''' needs from the edge and the data it is given.
''' </summary>
Public Class GetPreDataB4

    ''' <summary>
    ''' Builds one preset shape record for each entry in Data4 and writes it if its check
    ''' passes; when the edge has more than two webs, it also builds and writes a second record
    ''' for the inner webs.
    ''' </summary>
    Public Shared Sub SavePreShape(ByVal Edge As BeamData.PlaneSide, ByVal Data4 As PreModelB4)
        If 0 = 0 Then
            Dim Arm() As DataIO.ArmData = Edge.Datas.Arm
            ' A missing or empty Data4 ends the call before any record is built or written.
            If Data4 Is Nothing OrElse Data4.Count = 0 Then Exit Sub

            Dim Web As DataIO.BeamSize = Edge.Datas.SizeData
            ' From here on, a runtime error ends the call and is passed to the caller, so no
            ' record is built from a step that failed.
            On Error GoTo 0
            ' This is the highest index in Webs; with a zero-based array of three webs it is
            ' 2, which turns on the inner-web branch below.
            Dim WebIndex As Integer = UBound(Edge.Datas.Webs)
            Dim WebNum As Integer
            Dim WebVal2 As Double
            With Web
                ' The web sections are taken at the last Xj value of the first arm.
                Dim Webs As List(Of BeamData.WebSec) = BeamData.Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
                Dim WbH0 As Double = Webs(0).WebH
                Dim WbH1 As Double = Webs(1).WebH

                '取端板码数据
                Dim WebH As Double = Edge.Datas.OutSec(0).LeftWEBi

                '取最后一节段的起点端，发生的剪力
                Dim UseShear As Double
                ' For example, WebH 0.75 gives (1 + 0.5625) ^ 0.5 = 1.25.
                UseShear = (1 + WebH ^ 2) ^ 0.5
                Dim ID00 As String = ""
                Dim Idi As Integer
                ' ModelId is split into a text part ID00 and a number Idi. Record i is
                ' numbered ID00 followed by Idi + i, so with Idi 7 the third record (i = 2)
                ' ends in 9.
                Maths.Array.SeparateString_Int(Data4.ModelId, ID00, Idi)
                '设置预拱度起始的节段号
                Dim StageNum As Integer = Edge.Datas.Segment.DivideData.GetMidMaxOrder(Edge.Datas.SizeData)
                '开始处理 Data4
                Dim i As Integer
                Dim ID0 As String
                Dim PSH As DataIO.PreShape
                Dim PSNew As DataIO.PreShape
                Dim SH As PressModel
                Dim Ps0 As DataIO.PlaneSite
                Dim VS As DataIO.VerticalSite
                ' Depths, YCoords, Lengths, XCoords and the four text fields are all read at
                ' index i, so each must hold at least Count entries.
                For i = 0 To Data4.Count - 1
                    ID0 = ID00 & CStr(Idi + i)
                    ' With more than two webs, a suffix marks this record apart from the
                    ' inner-web copy, which keeps the bare number.
                    If WebIndex > 1 Then
                        ID0 = ID0 & ResourceLookup.Table.GetString(35436)
                    End If
                    PSH = New DataIO.PreShape(Web.UserID, Web.BeamDir, Web.BeamID, Web.RailWay)
                    PSH.DataID = ID0
                    PSH.Location = DataIO.PreLocation.预设
                    PSH.NumberIndex = ID0
                    PSH.StartAnchorIndex = Data4.LeftAnchor
                    PSH.EndAnchorIndex = Data4.RightAnchor
                    PSH.MaterialIndex = Data4.Material
                    '使用加压模板
                    SH = New PressModel
                    ' The template is symmetric: both heights and both A/B pairs are equal. A1
                    ' + B1 is half the segment length, so Lengths 10 and XCoords 1.5 give A1 =
                    ' 3.5 and B1 = 1.5.
                    SH.CornerNum = 4
                    SH.InputStyle = PressModel.InputStyleID.角点
                    SH.UpSideDown = True
                    SH.R1 = Data4.StartRadius
                    SH.StartX = PressModel.StartID.中间点
                    SH.H0 = Data4.Depths(i)
                    SH.H1 = Data4.YCoords(i)
                    SH.H2 = SH.H1
                    SH.A1 = Data4.Lengths(i) / 2 - Data4.XCoords(i)
                    SH.B1 = Data4.XCoords(i)
                    SH.A2 = SH.A1
                    SH.B2 = SH.B1
                    PSH.vPts = SH.GetCurve(False)
                    Dim p0(), p1() As Double
                    Dim z0(), z1() As Double
                    ' The top and bottom text fields become number arrays. p0 pairs with z0,
                    ' and p1 with z1, by index.
                    p0 = Maths.Array.ApartDouble(Data4.XTextTop(i), False)
                    z0 = Maths.Array.ApartDouble(Data4.YTextTop(i), False)
                    p1 = Maths.Array.ApartDouble(Data4.XTextBottom(i), False)
                    z1 = Maths.Array.ApartDouble(Data4.YTextBottom(i), False)
                    Dim k As Integer
                    ' WebVal2 is reset for each segment and starts at 0, so it stays 0 when
                    ' every top position is negative.
                    WebVal2 = 0
                    For k = 0 To UBound(p0)
                        WebVal2 = Math.Max(WebVal2, p0(k))
                    Next

                    '设置腹板位置
                    PSH.AlignWeb = -1
                    PSH.pSite = New List(Of DataIO.PlaneSite)
                    ' A base curve is built only when the first top pair differs. For example,
                    ' z0(0) 0.5 and p0(0) 0.2 pass an offset of 0.3 over half the length.
                    If Math.Abs(z0(0) - p0(0)) < 0.001 Then
                        PSH.pBasePts = Nothing
                    Else
                        PSH.pBasePts = PublicClass.GetPlaneCurve(z0(0) - p0(0), Data4.Lengths(i) / 2, Data4.StartCoefficient, Data4.EndCoefficient, Data4.EndRadius)
                    End If

                    ' Each top position gives two sites. One is at +p0 on a fixed web ID, and
                    ' the other is at -p0 on web WebIndex. The second is mirrored only when z0
                    ' and p0 differ by more than 0.0001, a tighter tolerance than the 0.001
                    ' used for the base curve.
                    For k = 0 To UBound(p0)
                        Ps0 = New DataIO.PlaneSite
                        Ps0.WebIDStr = ResourceLookup.Table.GetString(35442)
                        ' FormatNumber rounds to three decimals as text before the value is
                        ' stored, so 0.12345 becomes 0.123.
                        Ps0.DZi = FormatNumber(p0(k), 3)
                        Ps0.DZj = Ps0.DZi
                        Ps0.Mirror = 0
                        PSH.pSite.Add(Ps0)
                        If Math.Abs(z0(k) - p0(k)) > 0.0001 Then
                            Ps0 = New DataIO.PlaneSite
                            Ps0.WebIDStr = WebIndex
                            Ps0.DZi = -FormatNumber(p0(k), 3)
                            Ps0.DZj = Ps0.DZi
                            Ps0.Mirror = 1
                            PSH.pSite.Add(Ps0)
                        Else
                            Ps0 = New DataIO.PlaneSite
                            Ps0.WebIDStr = WebIndex
                            Ps0.DZi = -FormatNumber(p0(k), 3)
                            Ps0.DZj = Ps0.DZi
                            Ps0.Mirror = 0
                            PSH.pSite.Add(Ps0)
                        End If
                    Next

                    PSH.vSite = New List(Of DataIO.VerticalSite)
                    ' One vertical site is added for each interior pier pair. Because + binds
                    ' tighter than &, SpanNum 4 gives k = 1 and 2 and PierID values 12 and 23.
                    ' With fewer than three spans the list stays empty.
                    For k = 1 To Edge.Datas.SizeData.SpanNum - 2
                        VS = New DataIO.VerticalSite
                        VS.FileID = PSH.DataID
                        VS.PierID = k & k + 1
                        VS.Xp = 0
                        VS.Mirror = 0
                        ' Camber applies from the stage after StageNum up to 999.
                        VS.StartStage = StageNum + 1
                        VS.EndStage = 999
                        PSH.vSite.Add(VS)
                    Next

                    Dim isOK As Boolean = PSH.CheckDataOK
                    ' A record that fails its check is not written, but the inner-web copy
                    ' below is still built from it.
                    If isOK Then
                        PSH.Writedata()
                    End If
                    If WebIndex > 1 Then
                        ' The copy keeps the pressing curve, anchors and material, while its
                        ' plane and vertical sites are rebuilt from scratch.
                        PSNew = PSH.Copy
                        PSNew.pSite = New List(Of DataIO.PlaneSite)
                        PSNew.DataID = ID00 & CStr(Idi + i)
                        PSNew.Location = DataIO.PreLocation.预设
                        PSNew.NumberIndex = PSNew.DataID
                        ' The inner-web base curve uses the first bottom pair, with the same
                        ' 0.001 threshold as the top.
                        If Math.Abs(z1(0) - p1(0)) < 0.001 Then
                            PSNew.pBasePts = Nothing
                        Else
                            PSNew.pBasePts = PublicClass.GetPlaneCurve(z1(0) - p1(0), Data4.Lengths(i) / 2, Data4.StartCoefficient, Data4.EndCoefficient, Data4.EndRadius)
                        End If

                        ' Every bottom position is repeated on each web from 1 to UBound - 1,
                        ' skipping the first and last. Four webs (UBound 3) give webs 1 and 2.
                        For k = 0 To UBound(p1)
                            For WebNum = 1 To UBound(Edge.Datas.Webs) - 1
                                ' Only a position above 0.0001 is mirrored. Zero or negative
                                ' values are kept as given, with no sign flip.
                                If p1(k) > 0.0001 Then
                                    Ps0 = New DataIO.PlaneSite
                                    Ps0.WebIDStr = WebNum
                                    Ps0.DZi = FormatNumber(p1(k), 3)
                                    Ps0.DZj = Ps0.DZi
                                    Ps0.Mirror = 1
                                Else
                                    Ps0 = New DataIO.PlaneSite
                                    Ps0.WebIDStr = WebNum
                                    Ps0.DZi = FormatNumber(p1(k), 3)
                                    Ps0.DZj = Ps0.DZi
                                    Ps0.Mirror = 0
                                End If
                                PSNew.pSite.Add(Ps0)
                            Next
                        Next

                        ' The pier ranges and stage limits are the same as those of the first
                        ' record.
                        PSNew.vSite = New List(Of DataIO.VerticalSite)
                        For k = 1 To Edge.Datas.SizeData.SpanNum - 2
                            VS = New DataIO.VerticalSite
                            VS.FileID = PSNew.DataID
                            VS.PierID = k & k + 1
                            VS.Xp = 0
                            VS.Mirror = 0
                            VS.StartStage = StageNum + 1
                            VS.EndStage = 999
                            PSNew.vSite.Add(VS)
                        Next


                        ' The copy is checked and written on its own, whatever the first
                        ' record's result was.
                        isOK = PSNew.CheckDataOK
                        If isOK Then
                            PSNew.Writedata()
                        End If
                    End If

                Next
            End With
        End If

    End Sub

End Class
