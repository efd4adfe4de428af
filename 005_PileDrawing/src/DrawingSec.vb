''' <summary>
''' Holds one pile's data, the system settings and the target entity list. It appends every entity
''' of the section drawing to that list's collections. Nothing is drawn until DrawPileSec is called,
''' and DrawPileSec calls UltrasonicTubeDraw itself when needed.
''' </summary>
Public Class DrawingSec

    Dim PileData As DataIO.DataPile
    Dim MySys As SystemData.Datas
    ''' <summary>
    ''' Drawing scale, copied from MySys.ScaleK at construction. Every length taken from the pile
    ''' data is multiplied by it, while fixed offsets such as 1.5, 0.2 or 6 are added after scaling
    ''' and so stay in drawing units.
    ''' </summary>
    Dim K As Double

    ''' <summary>
    ''' The collections of this list receive every hatch, line, circle, donut, dimension and index
    ''' block drawn here; entries are only added, never removed.
    ''' </summary>
    Dim MyList As Entity.List

    Public Sub New(ByVal pData As DataIO.DataPile, _
                   ByVal List As Entity.List, _
                   ByVal MySys As SystemData.Datas)
        PileData = pData
        MyList = List
        Me.MySys = MySys
        K = MySys.ScaleK
    End Sub

    ''' <summary>
    ''' Scaled outer radius of the pile: half the diameter times K.
    ''' </summary>
    Public ReadOnly Property Radius As Double
        Get
            Radius = PileData.Diameter / 2 * K
        End Get
    End Property
    ''' <summary>
    ''' Scaled radius of the circle through the main-bar centres: half the diameter, less the net
    ''' cover from the bar settings, less what Bar.Data.GetOutDiameter gives for the main-bar
    ''' diameter divided by 2000, all times K.
    ''' </summary>
    Public ReadOnly Property R0 As Double
        Get
            R0 = (PileData.Diameter / 2 - MySys.SetBar.PileNetCover - _
                Bar.Data.GetOutDiameter(PileData.MainBarDiameter / 1000 / 2)) * K
        End Get
    End Property
    ''' <summary>
    ''' Only elements 0 and 1 of Center are read directly, and each entity that keeps the centre
    ''' gets a clone, so the caller's array is never stored. FootSec True leaves out the secondary
    ''' bars, their circle and their label. Nothing is added unless GetVersion(112) returns True.
    ''' </summary>
    Public Sub DrawPileSec(ByVal Center As Double(), ByVal FootSec As Boolean)
        If GetVersion(112) Then

            Dim DimH As Entity.DimAligned
            Dim a As Double
            Dim Ang As Double
            Dim n As Integer
            Dim r As Single

            Dim HPt(2) As Double
            Dim Pt0(2) As Double
            Dim Pt1(2) As Double
            Dim Dr As Entity.Line

            ' The hatch boundary is the pile outline circle converted to a polyline. The pattern
            ' scale follows ScaleK, so the pattern density keeps pace with the drawing scale.
            Dim Hatch As New Entity.Hatch
            Hatch.OutPline = New List(Of Entity.Pline)
            Dim Old As New Entity.Circle
            Old.Center = CType(Center.Clone, Double())
            Old.Radius = PileData.Diameter * K / 2
            Hatch.OutPline.Add(Old.GetPline)
            Hatch.PatternName = LayoutStr(632)
            Hatch.PatternScale = MySys.ScaleK / 500
            Hatch.PatternAngle = 0
            MyList.Hatchs.Add(Hatch)

            Dim Rs As Double '螺旋筋半径
            Dim Paix As Double '弯钩外圈角度
            Dim PaiS As Double '弯钩中圈角度
            Dim Ca As Double '主筋角度偏移量

            ' Arc length between neighbouring main bars on the R0 circle; the 0.00001 keeps the
            ' division finite when MainBarCount is zero.
            Dim BarArc As Double = 6.28318 * R0 / (PileData.MainBarCount + 0.00001)
            ' PaiS starts at -pi/2, so the first main bar sits straight below the centre, and Paix
            ' is the angular pitch 2*pi/MainBarCount. With 12 bars, the bars fall at -90°, -60°,
            ' -30° and so on, counterclockwise. Later shifts of PaiS carry into the label angles.
            PaiS = -2 * Math.Atan(1)
            Paix = 8 * Math.Atan(1) / PileData.MainBarCount

            If PileData.MainBarDouble = -1 Or _
                (PileData.SecondBarCount > 0 And _
                PileData.SecondBarSite = LayoutStr(650)) Then
                Ca = 0.4 / R0
            End If

            HPt(0) = 0
            HPt(1) = 0
            HPt(2) = 0
            Dim b As Integer = 0
            ' These arrays have room for 1001 entries. Pt gathers every bar centre, whether main,
            ' doubled or secondary, for the single donut entity, and m counts the filled slots.
            Dim j(1000) As Double
            Dim Pt(1000) As Entity.Point
            Dim m As Integer = 0
            For n = 1 To PileData.MainBarCount
                Pt0(0) = R0 * Math.Cos(Paix * (n - 1) + PaiS)
                Pt0(1) = R0 * Math.Sin(Paix * (n - 1) + PaiS)
                If Pt0(1) < 0.001 Then
                    j(b) = Pt0(0)
                    b += 1
                End If
                Ca = 0
                ' Each main bar gets a dot position on R0 and a radial line from it out to the
                ' outer ring at Radius+1.5.
                Pt1(0) = Center(0) + R0 * Math.Cos(Paix * (n - 1) + PaiS - Ca)
                Pt1(1) = Center(1) + R0 * Math.Sin(Paix * (n - 1) + PaiS - Ca)
                Pt0(0) = Center(0) + (Radius + 1.5) * Math.Cos(Paix * (n - 1) + PaiS - Ca)
                Pt0(1) = Center(1) + (Radius + 1.5) * Math.Sin(Paix * (n - 1) + PaiS - Ca)
                Pt(m) = New Entity.Point
                Pt(m).Pt = CType(Pt1.Clone, Double())
                m += 1

                Dim L As New Entity.Line
                L.Pt1 = CType(Pt1.Clone, Double())
                L.Pt2 = CType(Pt0.Clone, Double())
                L.Layer = LayoutStr(658)
                MyList.Lines.Add(L)

                ' For doubled main bars, a second dot is placed just clockwise of the first,
                ' turned by Ca radians so the arc between them is R0*Ca = 0.025*K. Its line runs
                ' out to Radius+2 on its own layer.
                If PileData.MainBarDouble = -1 Then
                    Ca = 0.05 * K / R0 / 2
                    Pt1(0) = Center(0) + R0 * Math.Cos(Paix * (n - 1) + PaiS - Ca)
                    Pt1(1) = Center(1) + R0 * Math.Sin(Paix * (n - 1) + PaiS - Ca)
                    Pt0(0) = Center(0) + (Radius + 2) * Math.Cos(Paix * (n - 1) + PaiS - Ca)
                    Pt0(1) = Center(1) + (Radius + 2) * Math.Sin(Paix * (n - 1) + PaiS - Ca)

                    Pt(m) = New Entity.Point
                    Pt(m).Pt = CType(Pt1.Clone, Double())
                    m += 1

                    L = New Entity.Line
                    L.Pt1 = CType(Pt1.Clone, Double())
                    L.Pt2 = CType(Pt0.Clone, Double())
                    L.Layer = LayoutStr(680)
                    MyList.Lines.Add(L)
                End If

            Next

            ' Four rings are drawn: the pile outline at Radius, the outer ring at Radius+1.5 where
            ' the main-bar lines end, and two circles 0.2 either side of R0 that touch the bar
            ' dots, each dot having radius 0.2.
            Dim C As New Entity.Circle
            C.Center = CType(Center.Clone, Double())
            C.Radius = Radius
            C.Layer = LayoutStr(702)
            MyList.Circles.Add(C)

            C = New Entity.Circle
            C.Center = CType(Center.Clone, Double())
            C.Radius = Radius + 1.5
            C.Layer = LayoutStr(722)
            MyList.Circles.Add(C)

            C = New Entity.Circle
            C.Center = CType(Center.Clone, Double())
            C.Radius = R0 + 0.2
            C.Layer = LayoutStr(744)
            MyList.Circles.Add(C)

            C = New Entity.Circle
            C.Center = CType(Center.Clone, Double())
            C.Radius = R0 - 0.2
            C.Layer = LayoutStr(764)
            MyList.Circles.Add(C)

            Dim Do0 As New Entity.Donut
            Do0.Radius = 0.2
            ' Secondary bars are spaced at 2*pi/SecondBarCount; the tiny addend keeps the divisor
            ' non-zero.
            If PileData.SecondBarCount > 0 And Not FootSec Then
                Dim dCount As Short
                Dim dPaiS As Double
                dCount = PileData.MainBarCount / PileData.SecondBarCount
                dPaiS = 8 * Math.Atan(1) / (PileData.SecondBarCount + 0.0000000001)
                Dim h As Integer = 0
                Dim SecX(1000) As Double
                ' In the LayoutStr(784) case, PaiS moves on by half a main pitch and Ca is about one full
                ' pitch, so the drawn bars start half a pitch before the main-bar start: with 12
                ' main bars, -90°+15°-30° = -105°. Otherwise Ca = 0.4/R0 puts each secondary dot
                ' an arc of 0.4, two dot radii, clockwise of its angle, against the neighbouring
                ' main dot. The PaiS change stays in effect for the labels below.
                If PileData.SecondBarSite = LayoutStr(784) Then
                    PaiS += Paix / 2
                    Ca = BarArc / R0
                Else
                    Ca = 0.4 / R0
                End If
                ' Each secondary bar gets a dot on R0 and a short radial tick inward to Rs, 1.5
                ' inside R0, where a circle is also drawn.
                Rs = R0 - 1.5
                For n = 1 To PileData.SecondBarCount
                    Pt0(0) = R0 * Math.Cos(dPaiS * (n - 1) + PaiS + Ca)
                    Pt0(1) = R0 * Math.Sin(dPaiS * (n - 1) + PaiS)
                    If Pt0(1) < 0.001 Then
                        SecX(h) = Pt0(0)
                        h += 1
                    End If
                    Pt1(0) = Center(0) + R0 * Math.Cos(dPaiS * (n - 1) + PaiS - Ca)
                    Pt1(1) = Center(1) + R0 * Math.Sin(dPaiS * (n - 1) + PaiS - Ca)

                    Pt(m) = New Entity.Point
                    Pt(m).Pt = CType(Pt1.Clone, Double())
                    m += 1

                    Pt0(0) = Center(0) + Rs * Math.Cos(dPaiS * (n - 1) + PaiS - Ca)
                    Pt0(1) = Center(1) + Rs * Math.Sin(dPaiS * (n - 1) + PaiS - Ca)
                    Dim L As New Entity.Line
                    L.Pt1 = CType(Pt1.Clone, Double())
                    L.Pt2 = CType(Pt0.Clone, Double())
                    L.Layer = LayoutStr(792)
                    MyList.Lines.Add(L)
                Next

                C = New Entity.Circle
                C.Center = CType(Center.Clone, Double())
                C.Radius = Rs
                C.Layer = LayoutStr(814)
                MyList.Circles.Add(C)
            End If

            DimH = New Entity.DimAligned(Me.MySys)
            Dr = New Entity.Line
            ' Trims Pt to the m points actually set before handing a copy to the donut, so one
            ' donut holds the main, doubled and secondary bars together.
            ReDim Preserve Pt(m - 1)
            Do0.Points = CType(Pt.Clone, Entity.Point())
            MyList.Donuts.Add(Do0)

            ' The diameter dimension spans the full scaled width on a baseline 3 below the centre.
            ' Its text offset grows with the radius, so the text clears the outline.
            Dr.Pt1(0) = Center(0) - PileData.Diameter / 2 * K
            Dr.Pt1(1) = Center(1) - 3
            Dr.Pt2(0) = Center(0) + PileData.Diameter / 2 * K
            Dr.Pt2(1) = Center(1) - 3
            DimH.BaseLine = Dr
            DimH.TextDistance = 6 + PileData.Diameter / 2 * K
            DimH.TextReplace = LayoutStr(836) & MySys.DimTextReplace(PileData.Diameter)
            MyList.Adims.Add(DimH)

            Dim X As New Bar.Data(MySys.SetBar)

            ' a is the main-bar pitch in radians and is used to place the labels between bars.
            a = Paix
            If Not FootSec And _
                PileData.SecondBarCount > 0 And PileData.SecondBarSite = _
            LayoutStr(842) Then
                PaiS += Paix / 2
            End If


            X.Diameter = PileData.MainBarDiameter
            Dim BarDiaOut As Single = X.OutDiameter
            ' r is the arc length of one pitch on the bar circle, in unscaled units, rounded to
            ' three decimals by Int(1000*r+0.5): 0.12345 gives Int(123.95) = 123, which is 0.123.
            r = (PileData.Diameter / 2 - MySys.SetBar.PileNetCover - BarDiaOut / 200) * a
            r = 0.001 * Int(1000 * r + 0.5)

            Pt1(0) = Center(0) + R0 * Math.Cos(PaiS - 3 * a)
            Pt1(1) = Center(1) + R0 * Math.Sin(PaiS - 3 * a)
            Pt0(0) = Center(0) + R0 * Math.Cos(PaiS - 4 * a)
            Pt0(1) = Center(1) + R0 * Math.Sin(PaiS - 4 * a)

            HPt(0) = Center(0) + (Radius + 6) * Math.Cos(PaiS - 3.5 * a)
            HPt(1) = Center(1) + (Radius + 6) * Math.Sin(PaiS - 3.5 * a)
            Dim Tx As String = CStr(r * 100)
            Dim L0() As Double = {0, 0, 0}
            Dim NL0 As New Entity.Line
            Rs = R0 + 0.2
            ' The ScrewBar label leader starts on the R0+0.2 circle, half a pitch past bar
            ' Int(N/8), or a quarter pitch earlier in the LayoutStr(850) case. For 12 bars, Int(1.5) = 1,
            ' so Ang = PaiS plus 1.5 pitches, which is -45° when PaiS is still -90°.
            Ang = PaiS + (Int(PileData.MainBarCount / 8) + 0.5) * a
            If PileData.SecondBarSite = LayoutStr(850) Then
                Ang -= Paix / 4
            End If

            ' Length of the horizontal shoulder after the leader bend, 1.6 text heights; the
            ' circleRight style replaces it with 3 text heights.
            Dim TextLen As Double = MySys.SetDWG.DimTextH * 2 * 0.8

            Pt1(0) = Center(0) + Rs * Math.Cos(Ang)
            Pt1(1) = Center(1) + Rs * Math.Sin(Ang)
            Pt0(0) = Center(0) + (Radius + 5) * Math.Cos(Ang)
            Pt0(1) = Center(1) + (Radius + 5) * Math.Sin(Ang)
            L0(0) = Pt0(0) + TextLen
            L0(1) = Pt0(1)
            X.Diameter = PileData.ScrewBarDiameter
            X.Index = PileData.ScrewBarIndex


            ' Aligner is typed as IndexAtLine yet can hold an IndexInCircle. Both are built from
            ' the same three points: the start on the ring, the bend, and the shoulder end.
            ' AddList writes the block's entities into MyList.
            Dim Aligner As Block.IndexAtLine
            If MySys.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                L0(0) = Pt0(0) + 3 * MySys.SetDWG.DimTextH
                Aligner = New Block.IndexInCircle(Pt1, Pt0, L0)
            Else
                Aligner = New Block.IndexAtLine(Pt1, Pt0, L0)
                Aligner.AutoTextLength = True
            End If

            Aligner.BarDiameter = X.Diameter
            Aligner.TopTextString = X.Index

            Aligner.AddTextLine = True
            Aligner.TextHeight = MySys.SetDWG.DimTextH
            Aligner.FaiHeight = MySys.SetDWG.FaiHeight

            Aligner.AddList(MyList)


            Rs = R0 - 0.2
            ' The hoop label starts on the R0-0.2 circle, Int(N/2)-Int(N/8)-0.5 pitches past PaiS,
            ' mirroring the first label. With 12 bars that is 4.5 pitches, 45° when PaiS is -90°.
            Ang = PaiS + (Int(PileData.MainBarCount / 2) - Int(PileData.MainBarCount / 8) - 0.5) * a
            If PileData.SecondBarSite = LayoutStr(858) Then
                Ang -= Paix / 4
            End If


            Pt1(0) = Center(0) + Rs * Math.Cos(Ang)
            Pt1(1) = Center(1) + Rs * Math.Sin(Ang)
            Pt0(0) = Center(0) + (Radius + 5) * Math.Cos(Ang)
            Pt0(1) = Center(1) + (Radius + 5) * Math.Sin(Ang)
            L0(0) = Pt0(0) + TextLen
            L0(1) = Pt0(1)
            X.Diameter = PileData.HoopDiameter
            X.Index = PileData.HoopBarIndex

            If MySys.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                L0(0) = Pt0(0) + 3 * MySys.SetDWG.DimTextH
                Aligner = New Block.IndexInCircle(Pt1, Pt0, L0)
            Else
                Aligner = New Block.IndexAtLine(Pt1, Pt0, L0)
                Aligner.AutoTextLength = True
            End If

            Aligner.BarDiameter = X.Diameter
            Aligner.TopTextString = X.Index

            Aligner.AddTextLine = True
            Aligner.TextHeight = MySys.SetDWG.DimTextH
            Aligner.FaiHeight = MySys.SetDWG.FaiHeight

            Aligner.AddList(MyList)

            Rs = Me.Radius + 1.5
            ' The main-bar label uses -cos for x, reflecting the angle across the vertical axis.
            ' With 12 bars, Int(4.5)+0.5 = 4.5 pitches gives 45°, reflected to 135°, so the leader
            ' starts on the outer ring at the upper left and its shoulder runs left.
            Ang = PaiS + (Int(PileData.MainBarCount * 3 / 8) + 0.5) * a

            Pt1(0) = Center(0) - Rs * Math.Cos(Ang)
            Pt1(1) = Center(1) + Rs * Math.Sin(Ang)
            Pt0(0) = Center(0) - (Rs + 3) * Math.Cos(Ang)
            Pt0(1) = Center(1) + (Rs + 3) * Math.Sin(Ang)
            L0(0) = Pt0(0) - TextLen
            L0(1) = Pt0(1)
            X.Diameter = PileData.MainBarDiameter
            X.Index = PileData.MainBarIndex

            If MySys.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                L0(0) = Pt0(0) - 3 * MySys.SetDWG.DimTextH
                Aligner = New Block.IndexInCircle(Pt1, Pt0, L0)
            Else
                Aligner = New Block.IndexAtLine(Pt1, Pt0, L0)
                Aligner.AutoTextLength = True
            End If

            Aligner.BarDiameter = X.Diameter
            Aligner.TopTextString = X.Index

            Aligner.AddTextLine = True
            Aligner.TextHeight = MySys.SetDWG.DimTextH
            Aligner.FaiHeight = MySys.SetDWG.FaiHeight

            Aligner.AddList(MyList)

            ' The secondary-bar label starts on the Rs circle, its leader points 3 inward, and its
            ' shoulder runs left. The angle is a half pitch earlier in the LayoutStr(866) case.
            If PileData.SecondBarCount > 0 And Not FootSec Then
                Rs = R0 - 1.5
                Ang = PaiS + (Int(PileData.MainBarCount / 8) + 0.5) * a
                If PileData.SecondBarSite = LayoutStr(866) Then
                    Ang -= Paix / 2
                End If


                Pt1(0) = Center(0) + Rs * Math.Cos(Ang)
                Pt1(1) = Center(1) + Rs * Math.Sin(Ang)
                Pt0(0) = Center(0) + (Rs - 3) * Math.Cos(Ang)
                Pt0(1) = Center(1) + (Rs - 3) * Math.Sin(Ang)
                L0(0) = Pt0(0) - TextLen
                L0(1) = Pt0(1)
                X.Diameter = PileData.SecondBarDiameter
                X.Index = PileData.SecondBarIndex

                If MySys.SetBar.IndexStyle = SystemData.BarIndexStyle.园圈 Then
                    L0(0) = Pt0(0) - 3 * MySys.SetDWG.DimTextH
                    Aligner = New Block.IndexInCircle(Pt1, Pt0, L0)
                Else
                    Aligner = New Block.IndexAtLine(Pt1, Pt0, L0)
                    Aligner.AutoTextLength = True
                End If

                Aligner.BarDiameter = X.Diameter
                Aligner.TopTextString = X.Index

                Aligner.AddTextLine = True
                Aligner.TextHeight = MySys.SetDWG.DimTextH
                Aligner.FaiHeight = MySys.SetDWG.FaiHeight

                Aligner.AddList(MyList)

            End If

            ' Tubes are drawn only when the pipe type is not 无.
            If PileData.UltrasonicPipeType <> DataIO.PipeTypeID.无 Then
                UltrasonicTubeDraw(Center)
            End If
        End If
    End Sub
    Private Sub UltrasonicTubeDraw(ByVal Center As Double())
        If GetVersion(116) Then

            Dim h As Double
            Dim PiPt(2) As Double
            Dim PiC As Entity.Circle
            Dim Aligner As Block.IndexAtLine
            Dim Pt0() As Double
            Dim Pt1() As Double
            Dim Pt2() As Double

            ' h places each tube centre so the tube's outer edge lies 0.3 inside the bar circle
            ' R0; the tube radius is UltrasonicPipeDiameter/2000*K.
            h = R0 - 0.3 - PileData.UltrasonicPipeDiameter / 1000 / 2 * K
            PiPt(0) = Center(0)
            PiPt(1) = Center(1) + h
            PiC = New Entity.Circle
            PiC.Center = CType(PiPt.Clone, Double())
            PiC.Radius = PileData.UltrasonicPipeDiameter / 1000 / 2 * K
            PiC.Layer = LayoutStr(874)
            MyList.Circles.Add(PiC)

            ' t is about pi/3, so the three tubes sit at 90°, 210° and 330°, 120° apart on the
            ' circle of radius h.
            Dim t As Double = 1.0472
            PiPt(0) = Center(0) - h * Math.Sin(t)
            PiPt(1) = Center(1) - h * Math.Cos(t)
            PiC = New Entity.Circle
            PiC.Center = CType(PiPt.Clone, Double())
            PiC.Radius = PileData.UltrasonicPipeDiameter / 1000 / 2 * K
            PiC.Layer = LayoutStr(894)
            MyList.Circles.Add(PiC)

            PiPt(0) = Center(0) + h * Math.Sin(t)
            PiPt(1) = Center(1) - h * Math.Cos(t)
            PiC = New Entity.Circle
            PiC.Center = CType(PiPt.Clone, Double())
            PiC.Radius = PileData.UltrasonicPipeDiameter / 1000 / 2 * K
            PiC.Layer = LayoutStr(914)
            MyList.Circles.Add(PiC)

            ReDim Pt0(2)
            ReDim Pt1(2)
            ReDim Pt2(2)
            Pt0(0) = Center(0) - h * Math.Sin(t)
            Pt0(1) = Center(1) - h * Math.Cos(t)
            ' The label leader runs from the lower-left tube to a point below the outer ring, with
            ' h now Radius+1.5 plus one text height, then 16 units left. The shoulder length is
            ' fixed, and the text sits above it at HZHeight.
            h = Me.Radius + 1.5 + MySys.SetDWG.DimTextH
            Pt1(0) = Center(0) - h * Math.Sin(t)
            Pt1(1) = Center(1) - h
            Pt2(0) = Pt1(0) - 16
            Pt2(1) = Pt1(1)
            Aligner = New Block.IndexAtLine(Pt0, Pt1, Pt2)
            Aligner.AutoTextLength = False
            Aligner.TopTextString = LayoutStr(934) & PileData.UltrasonicPipeDiameter & LayoutStr(940)
            Aligner.AddTextLine = True
            Aligner.TextSite = Block.TextSite.Up
            Aligner.TextHeight = MySys.SetDWG.HZHeight
            Aligner.FaiHeight = MySys.SetDWG.FaiHeight

            Aligner.AddList(MyList)
        End If
    End Sub
End Class
