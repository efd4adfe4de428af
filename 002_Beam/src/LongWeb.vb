Imports BeamData
Imports DataIO

''' <summary>
''' Writes tendon shape records from a PreModelB5 set, one routine for each beam end. SavePreShape
''' places records at pier 0 and, when the first and last spans are equal, mirrors them at the last
''' pier. SavePreShapeA only runs for unequal end spans and writes a separate record at the far end
''' with the profile reversed.
''' </summary>
Public Class GetPreDataB5
    ''' <summary>
    ''' For each entry k of Data5 this builds one record for the outer webs and, when interior webs
    ''' exist, a second one for them. Names continue the numbering after Data4's entries: the text
    ''' and integer taken from Data4.ModelId become ID and n, and n + Data4.Count + k is appended.
    ''' For example, ID "T", n 3 and Data4.Count 2 give "T5" for k=0 and "T6" for k=1.
    ''' </summary>
    Public Shared Sub SavePreShape(ByVal Edge As PlaneSide, ByVal Data4 As PreModelB4, ByVal Data5 As PreModelB5)
110:    Dim Arm() As ArmData = Edge.Datas.Arm
120:    If Data5 Is Nothing OrElse Data5.Count = 0 Then Exit Sub


        Dim k As Integer, M As Integer, ID As String
        Dim n As Integer
        Dim CC As PressModel, BB As PreShape, TBB As PreShape
        Dim BC As String, ZZ As PlaneSite, LK As Integer
130:    Dim BS As BeamSize = Edge.Datas.SizeData
140:    On Error GoTo 0
        ' Webs are indexed 0..UBW. UBW > 1 means there are interior webs 1..UBW-1, and that
        ' triggers the name suffix and the second, interior-web record.
        Dim UBW As Integer = UBound(Edge.Datas.Webs)


160:    Dim FDV As VerticalSite
        Dim MidWeb As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Dim DL As Double = MidWeb(0).WebH, DR As Double = MidWeb(1).WebH
        Dim BL As Double = Edge.Datas.OutSec(0).LeftWEBi, LX As Double = (1 + BL ^ 2) ^ 0.5


        ID = ""
700:    Maths.Array.SeparateString_Int(Data4.ModelId, ID, n)
710:    Dim HC As Integer = Edge.Datas.Segment.DivideData.GetSideMaxOrder(Edge.Datas.SizeData)
        ' k indexes the parallel arrays Depths, StartY, EndY, Lengths, StartX, EndX, Positions and
        ' the bar label lists, so each must hold at least Data5.Count entries.
        For k = 0 To Data5.Count - 1 'Use every cross Pre-Data
730:        BC = ID & CStr(n + Data4.Count + k)
790:        If UBW > 1 Then BC &= LWebTail
            BB = New PreShape(BS.UserID, BS.BeamDir, BS.BeamID, BS.RailWay)

830:        BB.DataID = BC : BB.NumberIndex = BC : BB.Location = PreLocation.左

            ' Anchors and material come from Data5 as a whole, so every record in the loop shares
            ' them.
            BB.StartAnchorIndex = Data5.LeftAnchor
            BB.EndAnchorIndex = Data5.RightAnchor
            BB.MaterialIndex = Data5.Mat


900:        CC = New PressModel
910:        CC.CornerNum = 4 : CC.InputStyle = PressModel.InputStyleID.角点
920:        CC.UpSideDown = True : CC.R1 = Data5.RadiusStart : CC.StartX = PressModel.StartID.起点端
930:        CC.H0 = Data5.Depths(k) : CC.H1 = Data5.StartY(k) : CC.H2 = Data5.EndY(k)
' B1 and B2 are the end offsets, and A1 and A2 are what remains to mid-length, so A1+B1 and A2+B2
' both equal half the length. For example, Lengths 30, StartX 4 and EndX 6 give A1 11, A2 9, B1 4
' and B2 6.
g10:        CC.A1 = Data5.Lengths(k) / 2 - Data5.StartX(k) : CC.A2 = Data5.Lengths(k) / 2 - Data5.EndX(k) : CC.B1 = Data5.StartX(k) : CC.B2 = Data5.EndX(k)
950:        BB.vPts = CC.GetCurve(False)
            ' Labels are parsed into numbers. The upper X/Y lists drive the outer-web record and
            ' the lower lists drive the interior-web record. Index m of each X list is paired with
            ' index m of its Y list, so each Y list needs at least as many entries as its X list.
            Dim Za0() As Double = Maths.Array.ApartDouble(Data5.UpperBarXLabels(k), False), Zb0() As Double = Maths.Array.ApartDouble(Data5.UpperBarYLabels(k), False)
            Dim Za1() As Double = Maths.Array.ApartDouble(Data5.LowerBarXLabels(k), False), Zb1() As Double = Maths.Array.ApartDouble(Data5.LowerBarYLabels(k), False)
            Dim ZCA As Double = 0
            For m = 0 To UBound(Za0)
                ZCA = Math.Max(ZCA, Za0(m))
            Next
            BB.AlignWeb = -1

            BB.pSite = New List(Of PlaneSite)

            ' The first upper label decides the plan shape. Equal X and Y within 0.001 give no
            ' base plan curve; otherwise the curve is built from their difference. For example, X
            ' 0.5 and Y 0.8 pass 0.3.
            If Math.Abs(Zb0(0) - Za0(0)) < 0.001 Then
                BB.pBasePts = Nothing
            Else
                BB.pBasePts = PublicClass.GetHalfPlaneCurve(Zb0(0) - Za0(0), Data5.Lengths(k), Data5.ChamferStart, Data5.ChamferEnd, Data5.RadiusEnd)
            End If

            ' Each upper label adds two plan sites, in this order: web "A" at +X, then web UBW at
            ' -X. Offsets are rounded to three decimals, so 0.3504 becomes 0.35 on "A" and -0.35
            ' on the last web. Only the last-web site gets Mirror 1, and only when that label's Y
            ' differs from X by more than 0.0001.
            For m = 0 To UBound(Za0)
                ZZ = New PlaneSite
                ZZ.WebIDStr = "A" : ZZ.DZi = CDbl(FormatNumber(Za0(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 0 : BB.pSite.Add(ZZ)

                If Math.Abs(Zb0(m) - Za0(m)) > 0.0001 Then
990:                ZZ = New PlaneSite
1000:               ZZ.WebIDStr = CStr(UBW) : ZZ.DZi = -CDbl(FormatNumber(Za0(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 1 : BB.pSite.Add(ZZ)
                Else
                    ZZ = New PlaneSite
                    ZZ.WebIDStr = CStr(UBW) : ZZ.DZi = -CDbl(FormatNumber(Za0(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 0 : BB.pSite.Add(ZZ)
                End If
            Next
            ' The vertical placement sits at pier 0 at Positions(k), active from the stage after
            ' HC up to stage 999.
            BB.vSite = New List(Of VerticalSite)
            FDV = New VerticalSite
            FDV.FileID = BB.DataID : FDV.PierID = 0 : FDV.Xp = Data5.Positions(k) : FDV.Mirror = 0 : FDV.StartStage = HC + 1 : FDV.EndStage = 999
            BB.vSite.Add(FDV)
            ' When the first and last spans match within 0.001, the same shape is placed again at
            ' pier SpanNum with Mirror 1, so this one record covers both ends. In that case
            ' SavePreShapeA exits without writing.
            If Math.Abs(Edge.Datas.SizeData.SpansL(0) - Edge.Datas.SizeData.SpansL(Edge.Datas.SizeData.SpanNum - 1)) < 0.001 Then
                FDV = New VerticalSite
                FDV.FileID = BB.DataID : FDV.PierID = Edge.Datas.SizeData.SpanNum : FDV.Xp = Data5.Positions(k) : FDV.Mirror = 1 : FDV.StartStage = HC + 1 : FDV.EndStage = 999
                BB.vSite.Add(FDV)
            End If

            ' The outer-web record is written before the copy is made, so the copy inherits the
            ' finished vertical curve and settings.
            BB.Writedata()

            ' The copy keeps the profile but rebuilds its plan sites. Its DataID lacks the
            ' LWebTail suffix, which keeps it distinct from the outer-web record.
            If UBW > 1 Then
                TBB = BB.Copy
                TBB.pSite = New List(Of PlaneSite)
                TBB.DataID = ID & CStr(n + Data4.Count + k)
                TBB.Location = PreLocation.左 : TBB.NumberIndex = TBB.DataID
                If Math.Abs(Zb1(0) - Za1(0)) < 0.001 Then
                    TBB.pBasePts = Nothing
                Else
                    TBB.pBasePts = PublicClass.GetHalfPlaneCurve(Zb1(0) - Za1(0), Data5.Lengths(k), Data5.ChamferStart, Data5.ChamferEnd, Data5.RadiusEnd)
                End If
                ' Every lower label is placed on every interior web, label by label. Three labels
                ' with UBW 3 give six sites, in the order webs 1 and 2 for label 0, then for label
                ' 1, and so on. Mirror is 1 only for offsets above 0.0001.
                For m = 0 To UBound(Za1)
                    For LK = 1 To UBound(Edge.Datas.Webs) - 1
                        If Za1(m) > 0.0001 Then
                            ZZ = New PlaneSite
                            ZZ.WebIDStr = CStr(LK) : ZZ.DZi = CDbl(FormatNumber(Za1(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 1
                        Else
                            ZZ = New PlaneSite
                            ZZ.WebIDStr = CStr(LK) : ZZ.DZi = CDbl(FormatNumber(Za1(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 0
                        End If

                        TBB.pSite.Add(ZZ)
                    Next
                Next
                ' The vertical sites are rebuilt because the copied ones carry BB's FileID rather
                ' than TBB's.
                TBB.vSite = New List(Of VerticalSite)
                FDV = New VerticalSite
                FDV.FileID = TBB.DataID : FDV.PierID = 0 : FDV.Xp = Data5.Positions(k) : FDV.Mirror = 0 : FDV.StartStage = HC + 1 : FDV.EndStage = 999
                TBB.vSite.Add(FDV)
                If Math.Abs(Edge.Datas.SizeData.SpansL(0) - Edge.Datas.SizeData.SpansL(Edge.Datas.SizeData.SpanNum - 1)) < 0.001 Then
                    FDV = New VerticalSite
                    FDV.FileID = TBB.DataID : FDV.PierID = Edge.Datas.SizeData.SpanNum : FDV.Xp = Data5.Positions(k) : FDV.Mirror = 1 : FDV.StartStage = HC + 1 : FDV.EndStage = 999
                    TBB.vSite.Add(FDV)
                End If

                TBB.Writedata()
            End If
        Next


    End Sub
    ''' <summary>
    ''' Far-end counterpart of SavePreShape. It builds the same kind of records but with the profile
    ''' ends swapped, a length adjusted for unequal end spans and a placement at pier SpanNum.
    ''' </summary>
    Public Shared Sub SavePreShapeA(ByVal Edge As PlaneSide, ByVal Data4 As PreModelB4, ByVal Data5 As PreModelB5)
110:    Dim k As Integer, M As Integer, ID As String
120:    Dim Arm() As ArmData = Edge.Datas.Arm
        ' Equal end spans are already covered by the mirrored placement in SavePreShape, so
        ' nothing is written here.
        If Math.Abs(Edge.Datas.SizeData.SpansL(0) - Edge.Datas.SizeData.SpansL(Edge.Datas.SizeData.SpanNum - 1)) < 0.001 Then Exit Sub

130:    If Data5 Is Nothing OrElse Data5.Count = 0 Then Exit Sub

        Dim Ai As Double
        Dim CC As PressModel, BB As PreShape, Nx As String, ZZ As PlaneSite, LK As Integer, TL As Double
        Dim BD As Boolean
940:    Dim n As Integer, TBB As PreShape
        Dim BS As BeamSize = Edge.Datas.SizeData
140:    On Error GoTo 0
        Dim UBW As Integer = UBound(Edge.Datas.Webs)

160:    Dim FDV As VerticalSite
        Dim MidWeb As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Dim DL As Double = MidWeb(0).WebH, DR As Double = MidWeb(1).WebH
        Dim BL As Double = Edge.Datas.OutSec(0).LeftWEBi, LX As Double = (1 + BL ^ 2) ^ 0.5


        ID = ""
680:    Maths.Array.SeparateString_Int(Data4.ModelId, ID, n)
690:    Dim H5 As Integer = Edge.Datas.Segment.DivideData.GetSideMaxOrder(Edge.Datas.SizeData)
        For k = 0 To Data5.Count - 1 'Use every cross Pre-Data
720:        Nx = ID & CStr(n + Data4.Count + k)
            ' The interior-web suffix is added only when interior webs exist; the right-end suffix
            ' is always added, so these names differ from SavePreShape's.
            If UBW > 1 Then Nx &= LWebTail
            Nx &= RightEndTail
730:        BB = New PreShape(BS.UserID, BS.BeamDir, BS.BeamID, BS.RailWay)
740:        BB.DataID = Nx : BB.Location = PreLocation.左 : BB.NumberIndex = Nx
            BB.StartAnchorIndex = Data5.LeftAnchor
            BB.EndAnchorIndex = Data5.RightAnchor

            BB.MaterialIndex = Data5.Mat


            ' The profile length grows by the difference between the last and first spans. For
            ' example, Lengths 30 with a first span of 40 and a last span of 45 gives TL 35.
            TL = Data5.Lengths(k) + Edge.Datas.SizeData.SpansL(UBound(Edge.Datas.SizeData.SpansL)) - Edge.Datas.SizeData.SpansL(0)
890:        Ai = -(Data5.Positions(k) + TL)


900:        CC = New PressModel
910:        CC.CornerNum = 4 : CC.InputStyle = PressModel.InputStyleID.角点
920:        CC.UpSideDown = True : CC.R1 = Data5.RadiusStart : CC.StartX = PressModel.StartID.起点端
930:        CC.H0 = Data5.Depths(k) : CC.H1 = Data5.EndY(k) : CC.H2 = Data5.StartY(k)
' StartX/EndX and StartY/EndY are swapped relative to SavePreShape. With TL 35, EndX 6 and StartX
' 4 this gives A1 11.5, A2 13.5, B1 6 and B2 4. Ai, set just above, places the record at a
' negative Xp: Positions 2 with TL 35 gives -37.
g10:        CC.A1 = TL / 2 - Data5.EndX(k) : CC.A2 = TL / 2 - Data5.StartX(k) : CC.B1 = Data5.EndX(k) : CC.B2 = Data5.StartX(k)
950:        BB.vPts = CC.GetCurve(False)
            Dim Za0() As Double = Maths.Array.ApartDouble(Data5.UpperBarXLabels(k), False), Zb0() As Double = Maths.Array.ApartDouble(Data5.UpperBarYLabels(k), False)
            Dim Za1() As Double = Maths.Array.ApartDouble(Data5.LowerBarXLabels(k), False), Zb1() As Double = Maths.Array.ApartDouble(Data5.LowerBarYLabels(k), False)
            Dim ZCA As Double = 0
            For m = 0 To UBound(Za0)
                ZCA = Math.Max(ZCA, Za0(m))
            Next
            BB.AlignWeb = -1


            BB.pSite = New List(Of PlaneSite)

            ' Same rule as the start end, but the base plan curve comes from
            ' GetRightHalfPlaneCurve.
            If Math.Abs(Zb0(0) - Za0(0)) < 0.001 Then
                BB.pBasePts = Nothing
            Else
                BB.pBasePts = PublicClass.GetRightHalfPlaneCurve(Zb0(0) - Za0(0), TL, Data5.ChamferStart, Data5.ChamferEnd, Data5.RadiusEnd)
            End If

            For m = 0 To UBound(Za0)
                ZZ = New PlaneSite
                ZZ.WebIDStr = "A" : ZZ.DZi = CDbl(FormatNumber(Za0(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 0 : BB.pSite.Add(ZZ)

                If Math.Abs(Zb0(m) - Za0(m)) > 0.0001 Then
990:                ZZ = New PlaneSite
g00:                ZZ.WebIDStr = CStr(UBW) : ZZ.DZi = -CDbl(FormatNumber(Za0(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 1 : BB.pSite.Add(ZZ)
                Else
                    ZZ = New PlaneSite
1000:               ZZ.WebIDStr = CStr(UBW) : ZZ.DZi = -CDbl(FormatNumber(Za0(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 0 : BB.pSite.Add(ZZ)
                End If
            Next
            ' Only one vertical site is added, at pier SpanNum, with no mirrored partner.
            BB.vSite = New List(Of VerticalSite)
            FDV = New VerticalSite
            FDV.FileID = BB.DataID : FDV.PierID = Edge.Datas.SizeData.SpanNum : FDV.Xp = Ai : FDV.Mirror = 0 : FDV.StartStage = H5 + 1 : FDV.EndStage = 999
            BB.vSite.Add(FDV)
            ' Here a record is written only if CheckDataOK accepts it, whereas SavePreShape writes
            ' without checking.
            BD = BB.CheckDataOK
            If BD Then BB.Writedata()

            ' The interior-web record name takes the left-end suffix and omits the interior-web
            ' suffix.
            If UBW > 1 Then
                TBB = BB.Copy
                TBB.pSite = New List(Of PlaneSite)
                TBB.DataID = ID & CStr(n + Data4.Count + k) & LeftEndTail
                TBB.Location = PreLocation.左 : TBB.NumberIndex = TBB.DataID
                If Math.Abs(Zb1(0) - Za1(0)) < 0.001 Then
                    TBB.pBasePts = Nothing
                Else
                    TBB.pBasePts = PublicClass.GetRightHalfPlaneCurve(Zb1(0) - Za1(0), TL, Data5.ChamferStart, Data5.ChamferEnd, Data5.RadiusEnd)
                End If
                For m = 0 To UBound(Za1)
                    For LK = 1 To UBound(Edge.Datas.Webs) - 1
                        If Za1(m) > 0.0001 Then
                            ZZ = New PlaneSite
                            ZZ.WebIDStr = CStr(LK) : ZZ.DZi = CDbl(FormatNumber(Za1(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 1
                        Else
                            ZZ = New PlaneSite
                            ZZ.WebIDStr = CStr(LK) : ZZ.DZi = CDbl(FormatNumber(Za1(m), 3)) : ZZ.DZj = ZZ.DZi : ZZ.Mirror = 0
                        End If

                        TBB.pSite.Add(ZZ)
                    Next
                Next
                ' TBB's vertical site is rebuilt with its own FileID and the same far-end
                ' placement.
                TBB.vSite = New List(Of VerticalSite)
                FDV = New VerticalSite
                FDV.FileID = TBB.DataID : FDV.PierID = Edge.Datas.SizeData.SpanNum : FDV.Xp = Ai : FDV.Mirror = 0 : FDV.StartStage = H5 + 1 : FDV.EndStage = 999
                TBB.vSite.Add(FDV)
                BD = TBB.CheckDataOK
                If BD Then TBB.Writedata()

            End If

        Next


    End Sub

End Class

''' <summary>
''' Holds the profile dimensions of a tendon running over intermediate piers. A and B are horizontal
''' offsets, Y are depths, and R are bend radii at the corners.
''' </summary>
Public Class LongWebPressModel
    Public UserID As String
    Public FileID As String
    Public A1 As Double
    Public A2 As Double
    Public B1 As Double
    Public B2 As Double
    Public Y1 As Double
    Public Y2 As Double
    Public Y3 As Double
    Public R1 As Double
    Public R2 As Double
    Public R3 As Double
    ''' <summary>
    ''' Builds corners from left to right across the whole beam. The start anchor sits at A1 at
    ''' depth -|Y3| and the first high point at A1+A2 at +|Y2| with radius R3. Around each interior
    ''' pier there are four corners, then the mirror of the start taken from SumL. The signs of
    ''' Y1..Y3 are ignored because only their absolute values are used. The result has 4 + 4 ×
    ''' (interior piers) corners.
    ''' </summary>
    Public Function GetPreShapeVpts(ByVal Size As BeamSize) As Shape.Curve
        Dim I As Integer
        Dim MM1 As Shape.CornerPt
        Dim VPts As Shape.Curve
110:    VPts = New Shape.Curve
120:    MM1 = New Shape.CornerPt
130:    MM1.Pt(0) = A1 : MM1.Pt(1) = -System.Math.Abs(Y3) : MM1.Radius = 0
140:    VPts.Corner.Add(MM1)
150:    MM1 = New Shape.CornerPt
160:    MM1.Pt(0) = A1 + A2 : MM1.Pt(1) = Math.Abs(Y2) : MM1.Radius = R3
170:    VPts.Corner.Add(MM1)
        ' Only PierCenterX entries 1 to UBound-1 count as interior piers, so the first and last
        ' entries are skipped. For example, pier 40 with B1 1 and B2 5 gives corners at 34 (high,
        ' R2), 39 and 41 (low, R1), and 46 (high, R2).
        For I = 1 To UBound(Size.PierCenterX) - 1
180:        MM1 = New Shape.CornerPt
190:        MM1.Pt(0) = Size.PierCenterX(I) - (B1 + B2) : MM1.Pt(1) = Math.Abs(Y2) : MM1.Radius = R2
200:        VPts.Corner.Add(MM1)
210:        MM1 = New Shape.CornerPt
220:        MM1.Pt(0) = Size.PierCenterX(I) - B1 : MM1.Pt(1) = -System.Math.Abs(Y1) : MM1.Radius = R1
230:        VPts.Corner.Add(MM1)
240:        MM1 = New Shape.CornerPt
250:        MM1.Pt(0) = Size.PierCenterX(I) + B1 : MM1.Pt(1) = -System.Math.Abs(Y1) : MM1.Radius = R1
260:        VPts.Corner.Add(MM1)
270:        MM1 = New Shape.CornerPt
280:        MM1.Pt(0) = Size.PierCenterX(I) + (B1 + B2) : MM1.Pt(1) = Math.Abs(Y2) : MM1.Radius = R2
290:        VPts.Corner.Add(MM1)
        Next
300:    MM1 = New Shape.CornerPt
310:    MM1.Pt(0) = Size.SumL - (A1 + A2) : MM1.Pt(1) = Math.Abs(Y2) : MM1.Radius = R3
320:    VPts.Corner.Add(MM1)
330:    MM1 = New Shape.CornerPt
340:    MM1.Pt(0) = Size.SumL - A1 : MM1.Pt(1) = -System.Math.Abs(Y3) : MM1.Radius = 0
350:    VPts.Corner.Add(MM1)

        ' The result is a fresh curve whose coordinates are rounded to three decimals through
        ' FormatNumber; radii are copied unrounded.
        Dim RV As New Shape.Curve
        For I = 0 To VPts.Corner.Count - 1
            MM1 = New Shape.CornerPt
            MM1.Pt(0) = FormatNumber(VPts.Corner(I).Pt(0), 3) : MM1.Pt(1) = FormatNumber(VPts.Corner(I).Pt(1), 3) : MM1.Radius = VPts.Corner(I).Radius
            RV.Corner.Add(MM1)
        Next
        Return RV

    End Function
End Class
