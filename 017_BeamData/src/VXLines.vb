Imports Entity
Imports System.Math
Imports FormSet
Imports DataIO
Public Class VXLines

    ''' <summary>
    ''' Filled only by GetLines, which passes TopPLine0 and TopPLine1 to TpDeckFirst.GetTopLine, and
    ''' LowPLine0 and LowPLine1 together with FrmBeam to LowDeckFirst.GetLowLine.
    ''' </summary>
    Public TopPLine0 As Pline
    Public TopPLine1 As Pline
    Public LowPLine1 As Pline
    Public LowPLine0 As Pline
    Public ThicknessX() As Double

    Dim TpDeckFirst As TopDeck
    Dim LowDeckFirst As LowDeck
    ''' <summary>
    ''' TopDeckPnts and LowDeckPnts are read in list order through X0 and H. Each pair of
    ''' neighbouring entries defines one slope, so the entries must run along the beam in increasing
    ''' X.
    ''' </summary>
    Private TopDeckPnts As List(Of DeckSecData)
    Private LowDeckPnts As List(Of DeckSecData)
    ''' <summary>
    ''' Web profile points read through X0 and WebH. All four web scans use this list, with the same
    ''' neighbour-slope rule as the deck lists.
    ''' </summary>
    Private OriWebPnts As List(Of WebSec)
    Private FrmBdData As Datas
    Private FrmBeam As vSection
    ''' <summary>
    ''' SumL is used as the right-hand boundary of every DivideX array except the lap and top/low
    ''' web pairs.
    ''' </summary>
    Private FrmBoxData As BeamSize
    ''' <summary>
    ''' Optional; every message call is skipped while this is Nothing.
    ''' </summary>
    Private MsgFrm As ShowMsg
    ''' <summary>
    ''' Takes the deck lists, the reference web, the section and the sizes from the beam data and
    ''' builds the deck lines at once. Msg may be Nothing.
    ''' </summary>
    Public Sub New(ByVal Datas As Datas, ByVal Msg As ShowMsg)
        FrmBdData = Datas
        MsgFrm = Msg
        FrmBeam = Datas.vSection
        FrmBoxData = Datas.SizeData
        TpDeckFirst = Datas.TopDeck
        LowDeckFirst = Datas.LowDeck
        TopDeckPnts = Datas.TopDeck.Datas
        LowDeckPnts = Datas.LowDeck.Datas
        OriWebPnts = Datas.Webs(0)
        GetLines()
    End Sub
    ''' <summary>
    ''' Progress messages are posted before each deck call, so a failure inside GetTopLine or
    ''' GetLowLine follows the top-plate message.
    ''' </summary>
    Private Sub GetLines()
        If MsgFrm IsNot Nothing Then MsgFrm.AddMsg("正在生成顶板线-0", False)
        TpDeckFirst.GetTopLine(TopPLine0, TopPLine1)

        If MsgFrm IsNot Nothing Then MsgFrm.AddMsg("正在生成底板线-0", False)
        LowDeckFirst.GetLowLine(FrmBeam, LowPLine0, LowPLine1)
    End Sub
    ''' <summary>
    ''' Runs the eight scans in turn. Each scan reads only the point lists, SumL and the web data,
    ''' and writes only its own public arrays, so the order here only affects the order of the blank
    ''' progress messages. The point lists and FrmBoxData must be set before this is called.
    ''' </summary>
    Public Sub GetDivideBarXi()
        If MsgFrm IsNot Nothing Then MsgFrm.AddMsg("", False)
        GetWebSideXbarLapDivideX()
        GetWebSideXbarDivideX()
        GetWebHoopBarDivideX()
        GetWebTopLowDivideX()
        If MsgFrm IsNot Nothing Then MsgFrm.AddMsg("", False)
        GetTopXbarDivideX()
        GetTopHooBarDivideX()
        If MsgFrm IsNot Nothing Then MsgFrm.AddMsg("", False)
        GetLowXbarDivideX()
        GetLowHookBarDivideX()
    End Sub
    ''' <summary>
    ''' Paired spans: Xi(k) is the start and Xj(k) the end of span k. TypeNum(k) is the shape number
    ''' of span k, counting from 1.
    ''' </summary>
    Public WebSideXbarLapDivideXi() As Double
    Public WebSideXbarLapDivideXj() As Double
    Public WebSideXbarLapDivideTypeNum() As Integer
    Private Sub GetWebSideXbarLapDivideX()
        ReDim WebSideXbarLapDivideXi(10000)
        ReDim WebSideXbarLapDivideXj(10000)
        Dim Sita0 As Double
        Dim Sita1 As Double
        Dim Num As Integer = 0
        Dim I As Integer
        Dim LHC1 As Double
        Dim LHC2 As Double
        Dim LX As Integer
        Dim LXi As Double
        Dim LXj As Double

        Dim LY() As Line = Nothing
        ' ReDim has already zeroed the array, so any span whose rising start is never seen begins
        ' at 0.
        WebSideXbarLapDivideXi(Num) = 0
        ' Only inner points have both an incoming and an outgoing edge, so the loop skips the
        ' first and last points.
        For I = 1 To OriWebPnts.Count - 2
            LXi = OriWebPnts(I).X0 - OriWebPnts(I - 1).X0
            LHC1 = OriWebPnts(I).WebH - OriWebPnts(I - 1).WebH
            ' The 1E-20 keeps a zero run from dividing by zero. A vertical rise then gives an
            ' angle near ±90°, and a zero rise over a zero run gives 0. For any ordinary run the
            ' added term is lost in double precision.
            Sita0 = Atan(LHC1 / (LXi + 0.00000000000000000001))

            LXj = OriWebPnts(I + 1).X0 - OriWebPnts(I).X0
            LHC2 = OriWebPnts(I + 1).WebH - OriWebPnts(I).WebH
            Sita1 = Atan(LHC2 / (LXj + 0.00000000000000000001))

            '自左下到右上
            If Sita0 * 180 / 3.1416 < -1 And Abs(Sita1) * 180 / 3.1416 < 0.001 Then
                ' A fall steeper than 1° followed by a level edge closes span Num. Example: X0 =
                ' 0, 2, 4, 6 with WebH = 3, 1, 1, 3. At X0 = 2 the incoming angle is -45° and the
                ' outgoing angle is 0°, so Xj(0) = 2 and Num becomes 1.
                WebSideXbarLapDivideXj(Num) = OriWebPnts(I).X0
                Num += 1
            End If
            '自左上到右下
            If Abs(Sita0) * 180 / 3.1416 < 0.001 And Sita1 * 180 / 3.1416 > 1 Then
                ' A level edge followed by a rise of more than 1° opens the next span. In the same
                ' example, at X0 = 4 the outgoing angle is 45°, so Xi(1) = 4. The opening does not
                ' advance Num.
                WebSideXbarLapDivideXi(Num) = OriWebPnts(I).X0
            End If
        Next
        ' The last span always ends at the last web point. In the example, Xj(1) = 6.
        WebSideXbarLapDivideXj(Num) = OriWebPnts(OriWebPnts.Count - 1).X0
        ' After trimming, Xi and Xj hold Num + 1 spans, and a Line is built for each of them.
        ' TypeNum therefore has Num + 1 entries, including the final span ending at the last web
        ' point.
        ReDim Preserve WebSideXbarLapDivideXi(Num)
        ReDim Preserve WebSideXbarLapDivideXj(Num)

        ' With Num = 0 this gives a single span covering the whole web.
        ReDim LY(Num)
        For I = 0 To Num
            Dim DelXmax As Double = -10000
            Dim DelXmin As Double = 10000

            ' Every web point inside the span, ends included, contributes its height. In the
            ' example, span 0 covers X0 0 and 2, giving max 3 and min 1.
            For LX = 0 To OriWebPnts.Count - 1
                If OriWebPnts(LX).X0 >= WebSideXbarLapDivideXi(I) And OriWebPnts(LX).X0 <= WebSideXbarLapDivideXj(I) Then
                    If DelXmax < OriWebPnts(LX).WebH Then DelXmax = OriWebPnts(LX).WebH
                    If DelXmin > OriWebPnts(LX).WebH Then DelXmin = OriWebPnts(LX).WebH
                End If
            Next
            ' The Line serves as a shape key. Only its Y values (max height at Pt1, min height at
            ' Pt2) are compared when typing; the X values just record the span ends.
            LY(I) = New Line
            LY(I).Pt1(0) = WebSideXbarLapDivideXi(I)
            LY(I).Pt1(1) = DelXmax
            LY(I).Pt2(0) = WebSideXbarLapDivideXj(I)
            LY(I).Pt2(1) = DelXmin
        Next
        WebSideXbarLapDivideTypeNum = GetOnePlineTypeNum(LY)
    End Sub
    ''' <summary>
    ''' Boundaries in increasing X, from 0 to SumL. Segment k runs from entry k to entry k + 1, and
    ''' TypeNum(k) is its shape number.
    ''' </summary>
    Public WebSideXbarDivideX() As Double
    Public WebSideXbarDivideTypeNum() As Integer
    ''' <summary>
    ''' The scratch array has room for 10001 boundaries and is trimmed once the scan ends.
    ''' </summary>
    Private Sub GetWebSideXbarDivideX()
        ReDim WebSideXbarDivideX(10000)
        Dim Num As Integer = 0
        WebSideXbarDivideX(Num) = 0
        Num += 1
        Dim I As Integer
        Dim Kc1 As Double, Lc1 As Double, Beta1 As Double
        Dim Kc2 As Double, Lc2 As Double, Beta2 As Double
        For I = 1 To OriWebPnts.Count - 2
            Lc1 = OriWebPnts(I).X0 - OriWebPnts(I - 1).X0
            Kc1 = OriWebPnts(I).WebH - OriWebPnts(I - 1).WebH
            Beta1 = Atan(Kc1 / (Lc1 + 0.00000000000000000001))

            Lc2 = OriWebPnts(I + 1).X0 - OriWebPnts(I).X0
            Kc2 = OriWebPnts(I + 1).WebH - OriWebPnts(I).WebH
            Beta2 = Atan(Kc2 / (Lc2 + 0.00000000000000000001))

            ' Only an increase in angle of more than 1° splits the web. Example: X0 = 0, 2, 4 with
            ' WebH = 1, 1, 3 turns from 0° to 45° at X0 = 2, which becomes a boundary. A turn from
            ' 45° back to 0° gives -45° and is ignored.
            If (Beta2 - Beta1) * 180 / 3.1416 > 1 Then
                WebSideXbarDivideX(Num) = OriWebPnts(I).X0
                Num += 1
            End If
        Next
        ' The closing boundary is the beam length, not the last web point's X0.
        WebSideXbarDivideX(Num) = FrmBoxData.SumL
        Num += 1

        ReDim Preserve WebSideXbarDivideX(Num - 1)

        ' Num boundaries bound Num - 1 segments, so the upper index is Num - 2.
        Dim LY(Num - 2) As Pline
        Dim I2 As Integer

        Dim JX As Integer
        Dim LS As Point
        Dim LX As Double

        For I2 = 0 To Num - 2
            LY(I2) = New Pline
            For JX = 0 To OriWebPnts.Count - 1
                LX = OriWebPnts(JX).X0
                ' The 0.001 tolerance makes each boundary point belong to both neighbouring
                ' segments, so adjacent polylines share their joint vertex.
                If LX >= WebSideXbarDivideX(I2) - 0.001 And LX <= WebSideXbarDivideX(I2 + 1) + 0.001 Then
                    LS = New Point
                    LS.Pt(0) = LX
                    LS.Pt(1) = OriWebPnts(JX).WebH
                    LY(I2).Pts.Add(LS)
                End If
            Next
        Next
        ' Compared as polylines, so two segments with matching end heights but different peaks get
        ' different types.
        WebSideXbarDivideTypeNum = GetOnePlineTypeNum(LY)
    End Sub
    Public WebHoopBarDivideX() As Double
    Public WebHoopBarDivideTypeNum() As Integer
    ''' <summary>
    ''' Splits the web wherever its angle turns by more than 0.1° either way, then types each
    ''' segment by the web thickness at its two ends.
    ''' </summary>
    Private Sub GetWebHoopBarDivideX()
        Dim Kc1 As Double, Lc1 As Double, Beta1 As Double
        Dim Kc2 As Double, Lc2 As Double, Beta2 As Double
        ReDim WebHoopBarDivideX(10000)
        Dim Num As Integer = 0
        WebHoopBarDivideX(Num) = 0
        Num += 1
        Dim I As Integer
        Dim XS As Double
        For I = 1 To OriWebPnts.Count - 2
            Lc1 = OriWebPnts(I).X0 - OriWebPnts(I - 1).X0
            Kc1 = OriWebPnts(I).WebH - OriWebPnts(I - 1).WebH
            Beta1 = Atan(Kc1 / (Lc1 + 0.00000000000000000001))

            Lc2 = OriWebPnts(I + 1).X0 - OriWebPnts(I).X0
            Kc2 = OriWebPnts(I + 1).WebH - OriWebPnts(I).WebH
            Beta2 = Atan(Kc2 / (Lc2 + 0.00000000000000000001))
            XS = OriWebPnts(I).X0
            If Abs(Beta2 - Beta1) * 180 / 3.1416 > 0.1 Then
                ' The boundary is nudged 0.0001 past the turn point: rightward when the angle
                ' falls, leftward when it rises. Example: a falling turn at 5 is stored as 5.0001.
                ' The thickness probes then read 5.0002 for the next segment and 5.0000 for the
                ' previous one.
                If Beta2 - Beta1 < 0 Then
                    XS += 0.0001
                Else
                    XS -= 0.0001
                End If
                WebHoopBarDivideX(Num) = XS
                Num += 1
            End If
        Next
        ' As in the side-bar scan, the last boundary is SumL, and Num - 1 segments follow.
        WebHoopBarDivideX(Num) = FrmBoxData.SumL
        Num += 1
        ReDim Preserve WebHoopBarDivideX(Num - 1)

        Dim LY(Num - 2) As Line
        Dim I3 As Integer
        Dim DeltaW1 As Double
        Dim DeltaW2 As Double
        Dim DelXmax As Double
        Dim DelXmin As Double

        For I3 = 0 To Num - 2
            ' Thickness is sampled 0.0001 inside each segment end on the first web only, which
            ' keeps each probe off the neighbouring segment.
            DeltaW1 = Web.GetWebThickness(WebHoopBarDivideX(I3) + 0.0001, FrmBdData.Web.Webs(0))
            DeltaW2 = Web.GetWebThickness(WebHoopBarDivideX(I3 + 1) - 0.0001, FrmBdData.Web.Webs(0))
            ' Max goes to Pt1 and Min to Pt2. A segment tapering from 20 to 30 and one tapering
            ' from 30 to 20 therefore get the same key, and so the same type.
            DelXmax = Max(DeltaW1, DeltaW2)
            DelXmin = Min(DeltaW1, DeltaW2)
            LY(I3) = New Line
            LY(I3).Pt1(0) = WebHoopBarDivideX(I3)
            LY(I3).Pt1(1) = DelXmax
            LY(I3).Pt2(0) = WebHoopBarDivideX(I3 + 1)
            LY(I3).Pt2(1) = DelXmin
        Next
        WebHoopBarDivideTypeNum = GetOnePlineTypeNum(LY)
    End Sub

    Public WebTopLowDivideXi() As Double
    Public WebTopLowDivideXj() As Double
    Public WebTopLowDivideTypeNum() As Integer
    ''' <summary>
    ''' Finds stretches that leave a level run, change height, and return to level. Xi(k) marks the
    ''' leave point and Xj(k) the return point.
    ''' </summary>
    Private Sub GetWebTopLowDivideX()
        ReDim WebTopLowDivideXi(10000)
        ReDim WebTopLowDivideXj(10000)
        Dim Sita0 As Double
        Dim Sita1 As Double
        Dim Num As Integer = 0
        Dim I As Integer
        Dim LHC1 As Double
        Dim LHC2 As Double
        Dim LX As Integer
        Dim LXi As Double
        Dim LXj As Double

        Dim LY() As Line = Nothing

        For I = 1 To OriWebPnts.Count - 2
            LXi = OriWebPnts(I).X0 - OriWebPnts(I - 1).X0
            LHC1 = OriWebPnts(I).WebH - OriWebPnts(I - 1).WebH
            Sita0 = Atan(LHC1 / (LXi + 0.00000000000000000001))

            LXj = OriWebPnts(I + 1).X0 - OriWebPnts(I).X0
            LHC2 = OriWebPnts(I + 1).WebH - OriWebPnts(I).WebH
            Sita1 = Atan(LHC2 / (LXj + 0.00000000000000000001))

            '第一段的起点
            If LXi > 0.1 And Abs(LHC1) < 0.001 And LXj > 0.01 And Abs(LHC2) > 0.001 Then
                ' This is a raw-difference test, not an angle test: the incoming edge is longer
                ' than 0.1 with a height change under 0.001, and the outgoing edge is longer than
                ' 0.01 with a change over 0.001. Example: X0 = 0, 2, 4, 6 with WebH = 1, 1, 3, 3
                ' opens at X0 = 2.
                WebTopLowDivideXi(Num) = OriWebPnts(I).X0
            End If
            '第二段的终点
            If LXi > 0.1 And Abs(LHC1) > 0.001 And LXj > 0.01 And Abs(LHC2) < 0.001 Then
                ' The mirror test closes the stretch and advances Num. In the same example, X0 = 4
                ' gives Xj(0) = 4 and Num = 1. A start seen twice before an end keeps only the
                ' later start.
                WebTopLowDivideXj(Num) = OriWebPnts(I).X0
                Num += 1
            End If
        Next

        ' Unlike the lap scan there is no closing entry, so Xi, Xj and TypeNum all have Num
        ' entries. With Num = 0 the arrays become empty and TypeNum is Nothing.
        ReDim Preserve WebTopLowDivideXi(Num - 1)
        ReDim Preserve WebTopLowDivideXj(Num - 1)

        ' Each stretch is keyed by the highest and lowest web heights between its ends.
        ReDim LY(Num - 1)
        For I = 0 To Num - 1
            Dim DelXmax As Double = -10000
            Dim DelXmin As Double = 10000

            For LX = 0 To OriWebPnts.Count - 1
                If OriWebPnts(LX).X0 >= WebTopLowDivideXi(I) And OriWebPnts(LX).X0 <= WebTopLowDivideXj(I) Then
                    DelXmax = Max(DelXmax, OriWebPnts(LX).WebH)
                    DelXmin = Min(DelXmin, OriWebPnts(LX).WebH)
                End If
            Next

            LY(I) = New Line
            LY(I).Pt1(0) = WebTopLowDivideXi(I)
            LY(I).Pt1(1) = DelXmax
            LY(I).Pt2(0) = WebTopLowDivideXj(I)
            LY(I).Pt2(1) = DelXmin
        Next
        WebTopLowDivideTypeNum = GetOnePlineTypeNum(LY)
    End Sub
    Public TopXbarDivideX() As Double
    Public TopXbarDivideTypeNum() As Integer
    ''' <summary>
    ''' Same boundary rule as the web side bars (a rise in angle of more than 1°), applied to the
    ''' top plate heights H.
    ''' </summary>
    Private Sub GetTopXbarDivideX()
        Dim Kc1 As Double, Lc1 As Double, Beta1 As Double
        Dim Kc2 As Double, Lc2 As Double, Beta2 As Double
        Dim Num As Integer = 0
        Dim I As Integer
        Dim LH1 As Double, LH2 As Double, LH3 As Double
        Dim PLineXBarDivideX(10000) As Double

        PLineXBarDivideX(Num) = 0
        Num += 1
        For I = 1 To TopDeckPnts.Count - 2
            LH1 = TopDeckPnts(I - 1).H
            LH2 = TopDeckPnts(I).H
            LH3 = TopDeckPnts(I + 1).H

            Lc1 = TopDeckPnts(I).X0 - TopDeckPnts(I - 1).X0
            Kc1 = LH2 - LH1
            Beta1 = Atan(Kc1 / (Lc1 + 0.00000000000000000001))

            Lc2 = TopDeckPnts(I + 1).X0 - TopDeckPnts(I).X0
            Kc2 = LH3 - LH2
            Beta2 = Atan(Kc2 / (Lc2 + 0.00000000000000000001))

            If (Beta2 - Beta1) * 180 / 3.1416 > 1 Then
                PLineXBarDivideX(Num) = TopDeckPnts(I).X0
                Num += 1
            End If
        Next
        ' Boundaries run from 0 to SumL, so segment k spans entries k and k + 1.
        PLineXBarDivideX(Num) = FrmBoxData.SumL
        Num += 1

        ReDim Preserve PLineXBarDivideX(Num - 1)

        Dim LY(Num - 2) As Pline
        Dim I2 As Integer

        Dim JX As Integer
        Dim LX As Double
        Dim LS As Point

        For I2 = 0 To Num - 2
            LY(I2) = New Pline
            For JX = 0 To TopDeckPnts.Count - 1
                LX = TopDeckPnts(JX).X0
                ' As with the web, the 0.001 tolerance lets neighbouring segments share their
                ' boundary vertex.
                If LX >= PLineXBarDivideX(I2) - 0.001 And LX <= PLineXBarDivideX(I2 + 1) + 0.001 Then
                    LS = New Point
                    LS.Pt(0) = LX
                    LS.Pt(1) = TopDeckPnts(JX).H
                    LY(I2).Pts.Add(LS)
                End If
            Next
        Next
        ' The public array receives a copy, so later changes to the local array cannot reach it.
        TopXbarDivideX = PLineXBarDivideX.Clone
        TopXbarDivideTypeNum = GetOnePlineTypeNum(LY)
    End Sub
    Public TopHookBarDivideX() As Double
    Public TopHookBarDivideTypeNum() As Integer
    ''' <summary>
    ''' Unlike the top side bars, a turn of more than 1° in either direction is a boundary, so the
    ''' top plate usually splits into more segments here.
    ''' </summary>
    Private Sub GetTopHooBarDivideX()
        Dim Kc1 As Double, Lc1 As Double, Beta1 As Double
        Dim Kc2 As Double, Lc2 As Double, Beta2 As Double
        Dim Num As Integer = 0
        Dim I As Integer
        Dim LH1 As Double, LH2 As Double, LH3 As Double
        Dim PLineXBarDivideX(10000) As Double

        PLineXBarDivideX(Num) = 0
        Num += 1
        For I = 1 To TopDeckPnts.Count - 2
            LH1 = TopDeckPnts(I - 1).H
            LH2 = TopDeckPnts(I).H
            LH3 = TopDeckPnts(I + 1).H

            Lc1 = TopDeckPnts(I).X0 - TopDeckPnts(I - 1).X0
            Kc1 = LH2 - LH1
            Beta1 = Atan(Kc1 / (Lc1 + 0.00000000000000000001))

            Lc2 = TopDeckPnts(I + 1).X0 - TopDeckPnts(I).X0
            Kc2 = LH3 - LH2
            Beta2 = Atan(Kc2 / (Lc2 + 0.00000000000000000001))

            ' Abs makes a convex turn (angle falling) split the plate as well.
            If Abs(Beta2 - Beta1) * 180 / 3.1416 > 1 Then
                PLineXBarDivideX(Num) = TopDeckPnts(I).X0
                Num += 1
            End If
        Next
        PLineXBarDivideX(Num) = FrmBoxData.SumL
        Num += 1

        ReDim Preserve PLineXBarDivideX(Num - 1)

        Dim LY(Num - 2) As Line

        Dim I2 As Integer

        Dim JX As Integer
        Dim LX As Double
        Dim LHmax As Double, LHmin As Double

        ' Each segment is keyed by the highest and lowest H of the points within 0.001 of its
        ' ends. The -10000 and 10000 starts are replaced by the first point found.
        For I2 = 0 To Num - 2
            LHmax = -10000
            LHmin = 10000
            For JX = 0 To TopDeckPnts.Count - 1
                LX = TopDeckPnts(JX).X0
                If LX >= PLineXBarDivideX(I2) - 0.001 And LX <= PLineXBarDivideX(I2 + 1) + 0.001 Then
                    LHmax = Max(LHmax, TopDeckPnts(JX).H)
                    LHmin = Min(LHmin, TopDeckPnts(JX).H)
                End If
            Next
            LY(I2) = New Line
            LY(I2).Pt1(0) = PLineXBarDivideX(I2)
            LY(I2).Pt1(1) = LHmax
            LY(I2).Pt2(0) = PLineXBarDivideX(I2 + 1)
            LY(I2).Pt2(1) = LHmin
        Next
        TopHookBarDivideX = PLineXBarDivideX.Clone
        TopHookBarDivideTypeNum = GetOnePlineTypeNum(LY)
    End Sub
    Public LowXBarDivideX() As Double
    Public LowXBarDivideTypeNum() As Integer
    ''' <summary>
    ''' Bottom-plate copy of the top side-bar scan: a rise in angle of more than 1° on LowDeckPnts
    ''' splits the plate.
    ''' </summary>
    Private Sub GetLowXbarDivideX()
        Dim Kc1 As Double, Lc1 As Double, Beta1 As Double
        Dim Kc2 As Double, Lc2 As Double, Beta2 As Double
        Dim Num As Integer = 0
        Dim I As Integer
        Dim LH1 As Double, LH2 As Double, LH3 As Double
        Dim PLineXBarDivideX(10000) As Double

        PLineXBarDivideX(Num) = 0
        Num += 1
        For I = 1 To LowDeckPnts.Count - 2
            LH1 = LowDeckPnts(I - 1).H
            LH2 = LowDeckPnts(I).H
            LH3 = LowDeckPnts(I + 1).H

            Lc1 = LowDeckPnts(I).X0 - LowDeckPnts(I - 1).X0
            Kc1 = LH2 - LH1
            Beta1 = Atan(Kc1 / (Lc1 + 0.00000000000000000001))

            Lc2 = LowDeckPnts(I + 1).X0 - LowDeckPnts(I).X0
            Kc2 = LH3 - LH2
            Beta2 = Atan(Kc2 / (Lc2 + 0.00000000000000000001))

            If (Beta2 - Beta1) * 180 / 3.1416 > 1 Then
                PLineXBarDivideX(Num) = LowDeckPnts(I).X0
                Num += 1
            End If
        Next
        PLineXBarDivideX(Num) = FrmBoxData.SumL
        Num += 1

        ReDim Preserve PLineXBarDivideX(Num - 1)

        Dim LY(Num - 2) As Pline
        Dim I2 As Integer

        Dim JX As Integer
        Dim LX As Double
        Dim LS As Point

        For I2 = 0 To Num - 2
            LY(I2) = New Pline
            For JX = 0 To LowDeckPnts.Count - 1
                LX = LowDeckPnts(JX).X0
                If LX >= PLineXBarDivideX(I2) - 0.001 And LX <= PLineXBarDivideX(I2 + 1) + 0.001 Then
                    LS = New Point
                    LS.Pt(0) = LX
                    LS.Pt(1) = LowDeckPnts(JX).H
                    LY(I2).Pts.Add(LS)
                End If
            Next
        Next
        LowXBarDivideX = PLineXBarDivideX.Clone
        LowXBarDivideTypeNum = GetOnePlineTypeNum(LY)
    End Sub
    Public LowHookBarDivideX() As Double
    Public LowHookBarDivideTypeNum() As Integer
    ''' <summary>
    ''' Bottom-plate copy of the top hook scan: a turn of more than 1° either way splits the plate,
    ''' and each segment is keyed by its max and min H.
    ''' </summary>
    Private Sub GetLowHookBarDivideX()
        Dim Kc1 As Double, Lc1 As Double, Beta1 As Double
        Dim Kc2 As Double, Lc2 As Double, Beta2 As Double
        Dim Num As Integer = 0
        Dim I As Integer
        Dim LH1 As Double, LH2 As Double, LH3 As Double
        Dim PLineXBarDivideX(10000) As Double

        PLineXBarDivideX(Num) = 0
        Num += 1
        For I = 1 To LowDeckPnts.Count - 2
            LH1 = LowDeckPnts(I - 1).H
            LH2 = LowDeckPnts(I).H
            LH3 = LowDeckPnts(I + 1).H

            Lc1 = LowDeckPnts(I).X0 - LowDeckPnts(I - 1).X0
            Kc1 = LH2 - LH1
            Beta1 = Atan(Kc1 / (Lc1 + 0.00000000000000000001))

            Lc2 = LowDeckPnts(I + 1).X0 - LowDeckPnts(I).X0
            Kc2 = LH3 - LH2
            Beta2 = Atan(Kc2 / (Lc2 + 0.00000000000000000001))

            If Abs(Beta2 - Beta1) * 180 / 3.1416 > 1 Then
                PLineXBarDivideX(Num) = LowDeckPnts(I).X0
                Num += 1
            End If
        Next
        PLineXBarDivideX(Num) = FrmBoxData.SumL
        Num += 1

        ReDim Preserve PLineXBarDivideX(Num - 1)

        Dim LY(Num - 2) As Line

        Dim I2 As Integer

        Dim JX As Integer
        Dim LX As Double
        Dim DelX1 As Double, DelX2 As Double

        ' DelX1 collects the highest H and DelX2 the lowest, despite their names.
        For I2 = 0 To Num - 2
            DelX1 = -10000
            DelX2 = 10000
            For JX = 0 To LowDeckPnts.Count - 1
                LX = LowDeckPnts(JX).X0
                If LX >= PLineXBarDivideX(I2) - 0.001 And LX <= PLineXBarDivideX(I2 + 1) + 0.001 Then
                    DelX1 = Max(DelX1, LowDeckPnts(JX).H)
                    DelX2 = Min(DelX2, LowDeckPnts(JX).H)
                End If
            Next
            LY(I2) = New Line
            LY(I2).Pt1(0) = PLineXBarDivideX(I2)
            LY(I2).Pt1(1) = DelX1
            LY(I2).Pt2(0) = PLineXBarDivideX(I2 + 1)
            LY(I2).Pt2(1) = DelX2
        Next
        LowHookBarDivideX = PLineXBarDivideX.Clone
        LowHookBarDivideTypeNum = GetOnePlineTypeNum(LY)
    End Sub
    ''' <summary>
    ''' Numbers Line keys from 1 up, in order of rising mean Y. Lines whose Y pairs match within
    ''' 0.001, in the same or swapped order, share a number. The result has one entry per input
    ''' Line.
    ''' </summary>
    Private Function GetOnePlineTypeNum(ByVal LY() As Line) As Integer()
        If LY Is Nothing OrElse LY.Length = 0 Then Return Nothing
        Dim I As Integer
        Dim J As Integer
        Dim DelJXi As Double
        Dim DelJXj As Double
        Dim DelXi As Double
        Dim DelXj As Double

        Dim TypeNum() As Integer
        Dim PLXn As Integer
        ReDim TypeNum(LY.Length - 1)
        Dim LYsort(LY.Length - 1) As Line
        Dim LG As Boolean
        ' The first Line always seeds the distinct list. Each later Line joins it only if it
        ' matches none of the entries already kept.
        LYsort(0) = LY(0)
        PLXn = 1
        For I = 1 To LY.Length - 1
            LG = False
            For J = 0 To PLXn - 1
                DelJXi = Abs(LY(I).Pt1(1) - LYsort(J).Pt1(1))
                DelJXj = Abs(LY(I).Pt2(1) - LYsort(J).Pt2(1))
                DelXi = Abs(LY(I).Pt1(1) - LYsort(J).Pt2(1))
                DelXj = Abs(LY(I).Pt2(1) - LYsort(J).Pt1(1))
                ' Example: pairs (5,1), (2,2), (1,5). The third matches the first swapped, so the
                ' distinct list is (5,1), (2,2) with means 3 and 2.
                If (DelJXi < 0.001 And DelJXj < 0.001) Or (DelXi < 0.001 And DelXj < 0.001) Then
                    LG = True
                    Exit For
                End If
            Next
            If LG = False Then
                LYsort(PLXn) = LY(I)
                PLXn += 1
            End If
        Next
        ' The distinct list is trimmed before sorting so that NewRank sees no empty slots.
        ReDim Preserve LYsort(PLXn - 1)
        ' After the sort the example list becomes (2,2), (5,1).
        NewRank(LYsort)

        '回到原始序列寻找编号
        For I = 0 To LY.Length - 1
            ' The inner loop does not stop at a match, so if tolerances let a Line match two kept
            ' entries, the later one wins. In the example the types come out 2, 1, 2.
            For J = 0 To PLXn - 1
                DelJXi = Abs(LY(I).Pt1(1) - LYsort(J).Pt1(1))
                DelJXj = Abs(LY(I).Pt2(1) - LYsort(J).Pt2(1))
                DelXi = Abs(LY(I).Pt1(1) - LYsort(J).Pt2(1))
                DelXj = Abs(LY(I).Pt2(1) - LYsort(J).Pt1(1))
                If (DelJXi < 0.001 And DelJXj < 0.001) Or (DelXi < 0.001 And DelXj < 0.001) Then
                    TypeNum(I) = J + 1
                End If
            Next
        Next
        Return TypeNum
    End Function
    ''' <summary>
    ''' Same numbering for polylines. It also requires the highest Y (LineMaxY) to match within
    ''' 0.001, and it expects at least one element because LY(0) is read unchecked.
    ''' </summary>
    Private Function GetOnePlineTypeNum(ByVal LY() As Pline) As Integer()
        Dim I As Integer
        Dim J As Integer
        Dim Deli As Double, Delj As Double

        Dim TypeNum() As Integer
        Dim PLXn As Integer
        ReDim TypeNum(LY.Length - 1)
        Dim LYsort(LY.Length - 1) As Pline
        Dim LG As Boolean
        ' LY(0) is seeded even if it has no points.
        LYsort(0) = LY(0)
        PLXn = 1
        For I = 1 To LY.Length - 1
            LG = False
            ' Later polylines with no points never enter the distinct list.
            If LY(I).Pts IsNot Nothing AndAlso LY(I).Pts.Count > 0 Then
                Deli = LineMaxY(LY(I))
                For J = 0 To PLXn - 1
                    Delj = LineMaxY(LYsort(J))
                    If ((Abs(LY(I).Pt1(1) - LYsort(J).Pt1(1)) < 0.001 And Abs(LY(I).Pt2(1) - LYsort(J).Pt2(1)) < 0.001) _
                        Or (Abs(LY(I).Pt1(1) - LYsort(J).Pt2(1)) < 0.001 And Abs(LY(I).Pt2(1) - LYsort(J).Pt1(1)) < 0.001)) _
                        And Abs(Deli - Delj) < 0.001 Then
                        LG = True
                        Exit For
                    End If
                Next
                If LG = False Then
                    LYsort(PLXn) = LY(I)
                    PLXn += 1
                End If
            End If
        Next
        ReDim Preserve LYsort(PLXn - 1)
        NewRank(LYsort)

        '回到原始序列寻找编号
        For I = 0 To LY.Length - 1
            ' A polyline that matches no kept entry keeps type 0 from the ReDim.
            Deli = LineMaxY(LY(I))
            For J = 0 To PLXn - 1
                Delj = LineMaxY(LYsort(J))
                If ((Abs(LY(I).Pt1(1) - LYsort(J).Pt1(1)) < 0.001 And Abs(LY(I).Pt2(1) - LYsort(J).Pt2(1)) < 0.001) _
                    Or (Abs(LY(I).Pt1(1) - LYsort(J).Pt2(1)) < 0.001 And Abs(LY(I).Pt2(1) - LYsort(J).Pt1(1)) < 0.001)) _
                    And Abs(Deli - Delj) < 0.001 Then
                    TypeNum(I) = J + 1
                End If
            Next
        Next
        Return TypeNum
    End Function
    '冒牌排序
    Private Sub NewRank(ByRef L1() As Pline)
        Dim I As Integer
        Dim J As Integer
        Dim Lj As Double
        Dim Lj2 As Double
        Dim LL As Pline
        For I = 0 To UBound(L1) - 1
            For J = I + 1 To UBound(L1)
                Lj = (L1(I).Pt1(1) + L1(I).Pt2(1)) / 2
                Lj2 = (L1(J).Pt1(1) + L1(J).Pt2(1)) / 2
                If Lj2 < Lj Then
                    LL = L1(J)
                    L1(J) = L1(I)
                    L1(I) = LL
                End If
            Next
        Next
    End Sub
    '冒牌排序
    Private Sub NewRank(ByRef L1() As Line)
        Dim I As Integer
        Dim J As Integer
        Dim Lj As Double
        Dim Lj2 As Double
        Dim LL As Line
        ' Same in-place ascending sort by mean Y, for Line keys.
        For I = 0 To UBound(L1) - 1
            For J = I + 1 To UBound(L1)
                Lj = (L1(I).Pt1(1) + L1(I).Pt2(1)) / 2
                Lj2 = (L1(J).Pt1(1) + L1(J).Pt2(1)) / 2
                If Lj2 < Lj Then
                    LL = L1(J)
                    L1(J) = L1(I)
                    L1(I) = LL
                End If
            Next
        Next
    End Sub
    '求多段线Pline的Y中的最大值
    Private Function LineMaxY(ByVal pl1 As Pline) As Double
        ' MaxY starts at zero, so an empty polyline gives 0 and the result is never negative.
        Dim MaxY As Double
        Dim I As Integer
        For I = 0 To pl1.Pts.Count - 1
            MaxY = Max(MaxY, pl1.Pts(I).Pt(1))
        Next
        Return MaxY
    End Function
End Class
