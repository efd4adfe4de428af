Imports System.Math
Imports Maths.Array
Imports Entity
Imports DataIO
Imports BeamData
Imports SystemData
''' <summary>
''' Chooses positions along one beam edge for hook (tie) bars and, at each position, works out the
''' spacing and length of the hooks in the top, bottom, arm and web zones. GetHookSpread is the
''' entry point and relies on the end limits that the constructor clamps. For each zone it snaps an
''' evenly spaced grid onto the candidate positions it is given, merges every zone's picks, and
''' builds one cross-section outline at each merged position. It then fills the four public result
''' arrays from the nearest outline. The shared helpers do the one-dimensional spacing work, group
''' positions by bar range for drawing, and drop positions that fall on grid lines.
''' </summary>
Public Class HookSpread
    ''' <summary>
    ''' Results of GetHookSpread, with one HookSpace per chosen position in each zone. They stay
    ''' untouched if GetHookSpread exits early, and become Nothing when a zone's position list ends
    ''' up Nothing.
    ''' </summary>
    Public TopHookBar() As HookSpace
    Public LowHookBar() As HookSpace
    Public ArmHookBar() As HookSpace
    Public WebHookBar() As HookSpace
    Dim BeamBar As Bars
    ''' <summary>
    ''' Usable longitudinal limits. The constructor clamps them so they lie at least the net cover
    ''' inside both beam ends.
    ''' </summary>
    Dim StartSideX As Double
    Dim EndSideX As Double
    Dim EdgeSide As PlaneSide
    Dim SideData As BeamData.Datas
    Dim Sys As SystemData.Datas
    Sub New(StartSideX As Double, EndSideX As Double, Bars As Bars, Edge As PlaneSide)
        BeamBar = Bars
        EdgeSide = Edge
        SideData = EdgeSide.Datas
        Sys = SideData.MySys
        ' Example: with a net cover of 0.05, a requested start of 0 becomes 0.05, and with SumL of
        ' 20 a requested end of 25 becomes 19.95.
        Me.StartSideX = Max(Sys.SetBar.BeamNetCover, StartSideX)
        Me.EndSideX = Min(SideData.SizeData.SumL - Sys.SetBar.BeamNetCover, EndSideX)
    End Sub

    ''' <summary>
    ''' Each candidate array feeds RemoveSpreadXi for its zones. The zone picks are merged so that
    ''' one cross-section can be built per position, and then each zone is measured against the
    ''' cross-section nearest to each of its own positions.
    ''' </summary>
    Public Sub GetHookSpread(ByVal TopLowZBarXi() As Double, ByVal LowTopZbarXi() As Double, ByVal WebBarXi() As Double)
        ' Without top hook settings nothing is computed, and the result fields keep their previous
        ' values.
        If BeamBar.HooKBar.TopHookBar Is Nothing Then Exit Sub

        Dim TopDX As Double
        Dim EndDX As Double
        Dim TopLowZBarSpreadXi() As Double = Nothing
        Dim LowTopZbarSpreadXi() As Double = Nothing
        Dim ArmBarXi() As Double = Nothing
        Dim WebBarSpreadXi() As Double = Nothing

        Dim RightArmBarXi() As Double = Nothing
        Dim SpreadXi() As Double = Nothing

        If BeamBar.HooKBar.TopHookBar Is Nothing = False And TopLowZBarXi Is Nothing = False Then
            ' The grid is inset half a spacing from each limit. With limits 0.05 and 9.95 and
            ' SpaceX 0.5, it spans 0.3 to 9.7.
            TopDX = Me.StartSideX + BeamBar.HooKBar.TopHookBar(0).SpaceX / 2
            EndDX = Me.EndSideX - BeamBar.HooKBar.TopHookBar(0).SpaceX / 2
            TopLowZBarSpreadXi = RemoveSpreadXi(BeamBar.HooKBar.TopHookBar(0).SpaceX, TopLowZBarXi, TopDX, EndDX)
            If TopLowZBarSpreadXi Is Nothing = False Then
                ' A clone is taken because GetOutGridXi later overwrites entries of
                ' TopLowZBarSpreadXi in place.
                SpreadXi = TopLowZBarSpreadXi.Clone
            End If
        End If

        If BeamBar.HooKBar.LowHookBar Is Nothing = False And LowTopZbarXi Is Nothing = False Then
            TopDX = Me.StartSideX + BeamBar.HooKBar.LowHookBar(0).SpaceX / 2
            EndDX = Me.EndSideX - BeamBar.HooKBar.LowHookBar(0).SpaceX / 2
            LowTopZbarSpreadXi = RemoveSpreadXi(BeamBar.HooKBar.LowHookBar(0).SpaceX, LowTopZbarXi, TopDX, EndDX)
            If LowTopZbarSpreadXi Is Nothing = False Then
                SpreadXi = AddArray(SpreadXi, LowTopZbarSpreadXi)
            End If
        End If

        ' Both arm zones draw from the same top-low candidate list as the top zone, each with its
        ' own arm spacing.
        If BeamBar.HooKBar.LeftArmHookBar Is Nothing = False And TopLowZBarXi Is Nothing = False Then
            TopDX = Me.StartSideX + BeamBar.HooKBar.LeftArmHookBar(0).SpaceX / 2
            EndDX = Me.EndSideX - BeamBar.HooKBar.LeftArmHookBar(0).SpaceX / 2
            ArmBarXi = RemoveSpreadXi(BeamBar.HooKBar.LeftArmHookBar(0).SpaceX, TopLowZBarXi, TopDX, EndDX)
            If ArmBarXi Is Nothing = False Then
                SpreadXi = AddArray(SpreadXi, ArmBarXi)
            End If
        End If

        If BeamBar.HooKBar.RightArmHookBar Is Nothing = False And TopLowZBarXi Is Nothing = False Then
            TopDX = Me.StartSideX + BeamBar.HooKBar.RightArmHookBar(0).SpaceX / 2
            EndDX = Me.EndSideX - BeamBar.HooKBar.RightArmHookBar(0).SpaceX / 2
            RightArmBarXi = RemoveSpreadXi(BeamBar.HooKBar.RightArmHookBar(0).SpaceX, TopLowZBarXi, TopDX, EndDX)
            If RightArmBarXi Is Nothing = False Then
                SpreadXi = AddArray(SpreadXi, RightArmBarXi)
            End If
        End If

        ' Only the web zone uses the separate web candidate list.
        If BeamBar.HooKBar.WebHookBar Is Nothing = False And WebBarXi Is Nothing = False Then
            TopDX = Me.StartSideX + BeamBar.HooKBar.WebHookBar(0).SpaceX / 2
            EndDX = Me.EndSideX - BeamBar.HooKBar.WebHookBar(0).SpaceX / 2
            WebBarSpreadXi = RemoveSpreadXi(BeamBar.HooKBar.WebHookBar(0).SpaceX, WebBarXi, TopDX, EndDX)
            If WebBarSpreadXi Is Nothing = False Then
                SpreadXi = AddArray(SpreadXi, WebBarSpreadXi)
            End If
        End If
        If SpreadXi Is Nothing Then Exit Sub
        ' Positions within 0.1 of each other are merged and the list is ordered ascending.
        ' GetInLine's bracket search depends on the X0 values being ascending.
        SpreadXi = RejectSame(SpreadXi, 0.1)
        MintoMax(SpreadXi)

        Dim InLines() As InLine
        ' One cross-section is built at every merged position, so each zone position looked up
        ' below normally finds a section at its own x.
        InLines = GetInLines(SpreadXi)

        Dim ZBarHCover As Double


        ' Each hook length loses this cover twice, once at each end. OutDiameter/2000 is half of
        ' OutDiameter/1000.
        ZBarHCover = Sys.SetBar.BeamNetCover + BeamBar.HooKBar.TopHookBar(0).OutDiameter / 2000
        ' When bars may not sit at grid lines, positions close to a grid line are removed. The
        ' array passed in is overwritten in place.
        If BeamBar.BarSet.ZBarAtGrid = False Then
            TopLowZBarSpreadXi = GetOutGridXi(TopLowZBarSpreadXi, BeamBar.HooKBar.TopHookBar(0).SpaceX, SideData.Grids)
        End If
        TopHookBar = Me.GetTopLowHookBar(TopLowZBarSpreadXi, InLines, BeamBar.HooKBar.TopHookBar(0).SpaceY, ZBarHCover)

        ' The left-arm diameter and spacing are used for both arms, because GetArmHookBar applies
        ' a single SpaceY to both.
        If BeamBar.HooKBar.LeftArmHookBar Is Nothing = False Then
            ZBarHCover = Sys.SetBar.BeamNetCover + BeamBar.HooKBar.LeftArmHookBar(0).OutDiameter / 2000
            If BeamBar.BarSet.ZBarAtGrid = False Then
                ArmBarXi = GetOutGridXi(ArmBarXi, BeamBar.HooKBar.LeftArmHookBar(0).SpaceX, SideData.Grids)
            End If
            ArmHookBar = GetArmHookBar(ArmBarXi, InLines, BeamBar.HooKBar.LeftArmHookBar(0).SpaceY, ZBarHCover)
        Else
            ArmHookBar = Nothing
        End If


        If BeamBar.HooKBar.LowHookBar Is Nothing = False Then
            ZBarHCover = Sys.SetBar.BeamNetCover + BeamBar.HooKBar.LowHookBar(0).OutDiameter / 2000
            If BeamBar.BarSet.ZBarAtGrid = False Then
                LowTopZbarSpreadXi = GetOutGridXi(LowTopZbarSpreadXi, BeamBar.HooKBar.LowHookBar(0).SpaceX, SideData.Grids)
            End If
            LowHookBar = GetLowTopHookBar(LowTopZbarSpreadXi, InLines, BeamBar.HooKBar.LowHookBar(0).SpaceY, ZBarHCover)
        Else
            LowHookBar = Nothing
        End If

        If BeamBar.HooKBar.WebHookBar Is Nothing = False Then
            ZBarHCover = Sys.SetBar.BeamNetCover + BeamBar.HooKBar.WebHookBar(0).OutDiameter / 2000
            If BeamBar.BarSet.ZBarAtGrid = False Then
                WebBarSpreadXi = GetOutGridXi(WebBarSpreadXi, BeamBar.HooKBar.WebHookBar(0).SpaceX, SideData.Grids)
            End If
            WebHookBar = GetWebHookBar(WebBarSpreadXi, InLines, BeamBar.HooKBar.WebHookBar(0).SpaceY, ZBarHCover)
        Else
            WebHookBar = Nothing
        End If
    End Sub

    ''' <summary>
    ''' For each position it fills Spacings with hook offsets along every box's top hoop line and
    ''' HookL0 with the matching lengths. Spacings(k) pairs with HookL0(k), and the arrays run box
    ''' after box.
    ''' </summary>
    Private Function GetTopLowHookBar(ByVal SpreadXi() As Double, InLines() As InLine, ByVal SpaceY As Double, ByVal ZHookBarHCover As Double) As HookSpace()
        Dim CenterHoopLineSpreadXi() As Double
        Dim BarHookLength() As Double
        Dim SectionLine As Pline
        Dim i, j As Integer
        Dim HookBar() As HookSpace
        Dim HoopLine As Pline
        Dim InLine As InLine

        If SpreadXi Is Nothing Then Exit Function
        ' The result array is sized to match SpreadXi, so HookBar(i) describes position
        ' SpreadXi(i).
        HookBar = New HookSpace(UBound(SpreadXi)) {}
        For i = 0 To UBound(SpreadXi)
            HookBar(i).StartOffset = SpreadXi(i)

            ' The nearest cross-section stands in for the section at this x.
            InLine = GetInLine(SpreadXi(i), InLines)
            HookBar(i).Spacings = Nothing
            HookBar(i).HookL0 = Nothing
            If InLine Is Nothing = False Then
                SectionLine = InLine.OutSec.TopLine
                ' When there are no boxes, Spacings and HookL0 stay Nothing for this position.
                If InLine.BoxNum > 0 Then
                    For j = 0 To InLine.BoxNum - 1
                        HoopLine = InLine.BoxTopPLine(j)

                        Dim SX As Double
                        Dim EX As Double
                        SX = HoopLine.Pt1(0)
                        EX = HoopLine.Pt2(0)

                        '1. CenterHoopLineSpreadXi
                        CenterHoopLineSpreadXi = GetHoopLineSpreadXi(SpaceY, SX, EX)

                        '2. BarHookLength
                        BarHookLength = GetBarHookLength(CenterHoopLineSpreadXi, SectionLine, HoopLine, ZHookBarHCover)

                        ' AddArray appends, so later boxes follow earlier ones in the same arrays.
                        HookBar(i).Spacings = AddArray(HookBar(i).Spacings, CenterHoopLineSpreadXi)
                        HookBar(i).HookL0 = AddArray(HookBar(i).HookL0, BarHookLength)
                    Next
                End If

            End If
        Next
        GetTopLowHookBar = HookBar
    End Function

    ''' <summary>
    ''' Works like GetTopLowHookBar, but measures from a copy of the bottom outline to each box's
    ''' lower hoop line.
    ''' </summary>
    Private Function GetLowTopHookBar(ByVal SpreadXi() As Double, InLines() As InLine, ByVal SpaceY As Double, ByVal ZHookBarHCover As Double) As HookSpace()
        Dim CenterHoopLineSpreadXi() As Double
        Dim BarHookLength() As Double
        Dim SectionLine As Pline
        Dim i, j As Integer
        Dim HookBar() As HookSpace
        Dim HoopLine As Pline
        Dim InLine As InLine

        If SpreadXi Is Nothing Then Exit Function
        HookBar = New HookSpace(UBound(SpreadXi)) {}
        For i = 0 To UBound(SpreadXi)
            HookBar(i).StartOffset = SpreadXi(i)

            InLine = GetInLine(SpreadXi(i), InLines)
            HookBar(i).Spacings = Nothing
            HookBar(i).HookL0 = Nothing
            If InLine Is Nothing = False Then
                SectionLine = InLine.OutSec.BottomLine.Copy(False)
                If InLine.BoxNum > 0 Then
                    For j = 0 To InLine.BoxNum - 1
                        HoopLine = InLine.BoxLowPLine(j)
                        Dim SX As Double
                        Dim EX As Double
                        SX = HoopLine.Pt1(0)
                        EX = HoopLine.Pt2(0)

                        '1. CenterHoopLineSpreadXi
                        CenterHoopLineSpreadXi = GetHoopLineSpreadXi(SpaceY, SX, EX)

                        '2. BarHookLength
                        BarHookLength = GetBarHookLength(CenterHoopLineSpreadXi, SectionLine, HoopLine, ZHookBarHCover)

                        HookBar(i).Spacings = AddArray(HookBar(i).Spacings, CenterHoopLineSpreadXi)
                        HookBar(i).HookL0 = AddArray(HookBar(i).HookL0, BarHookLength)
                    Next
                End If

            End If
        Next
        GetLowTopHookBar = HookBar
    End Function

    ''' <summary>
    ''' The arms have no box loop. Each position gets the left-arm hooks first and then the
    ''' right-arm hooks in the same Spacings and HookL0 arrays, and both sets are measured up to the
    ''' top outline line.
    ''' </summary>
    Private Function GetArmHookBar(ByVal SpreadXi() As Double, InLines() As InLine, ByVal SpaceY As Double, ByVal ZHookBarHCover As Double) As HookSpace()
        Dim CenterHoopLineSpreadXi() As Double
        Dim BarHookLength() As Double
        Dim SectionLine As Pline
        Dim i As Integer
        Dim HookBar() As HookSpace
        Dim HoopLine As Pline
        Dim InLine As InLine

        If SpreadXi Is Nothing Then Exit Function
        HookBar = New HookSpace(UBound(SpreadXi)) {}
        For i = 0 To UBound(SpreadXi)
            HookBar(i).Spacings = Nothing
            HookBar(i).HookL0 = Nothing
            HookBar(i).StartOffset = SpreadXi(i)

            InLine = GetInLine(SpreadXi(i), InLines)
            If InLine Is Nothing = False Then
                HoopLine = InLine.OutSec.TopLine
                SectionLine = InLine.OutSec.LeftArmLowLine
                Dim SX As Double
                Dim EX As Double
                ' The offsets cover the x range of the arm's underside line.
                SX = SectionLine.Pt1(0)
                EX = SectionLine.Pt2(0)

                '1. CenterHoopLineSpreadXi
                CenterHoopLineSpreadXi = GetHoopLineSpreadXi(SpaceY, SX, EX)

                '2. BarHookLength
                BarHookLength = GetBarHookLength(CenterHoopLineSpreadXi, HoopLine, SectionLine, ZHookBarHCover)

                HookBar(i).Spacings = AddArray(HookBar(i).Spacings, CenterHoopLineSpreadXi)
                HookBar(i).HookL0 = AddArray(HookBar(i).HookL0, BarHookLength)

                ' The right arm is handled the same way, using its underside line after Opposite.
                SectionLine = InLine.OutSec.RightArmLowLine.Opposite
                SX = SectionLine.Pt1(0)
                EX = SectionLine.Pt2(0)

                '1. CenterHoopLineSpreadXi
                CenterHoopLineSpreadXi = GetHoopLineSpreadXi(SpaceY, SX, EX)

                '2. BarHookLength
                BarHookLength = GetBarHookLength(CenterHoopLineSpreadXi, HoopLine, SectionLine, ZHookBarHCover)

                HookBar(i).Spacings = AddArray(HookBar(i).Spacings, CenterHoopLineSpreadXi)
                HookBar(i).HookL0 = AddArray(HookBar(i).HookL0, BarHookLength)
            End If
        Next
        GetArmHookBar = HookBar

    End Function

    ''' <summary>
    ''' For each position it spreads hooks up each web wall and gives every hook in a wall the same
    ''' length from GetWebBarHookLength.
    ''' </summary>
    Private Function GetWebHookBar(ByVal SpreadXi() As Double, InLines() As InLine, ByVal SpaceY As Double, ByVal ZHookBarHCover As Double) As HookSpace()
        Dim CharmferSpreadXi() As Double
        Dim BarHookLength() As Double
        Dim SX, EX As Double

        Dim i, j As Integer
        Dim HookBar() As HookSpace
        Dim InLine As InLine

        If SpreadXi Is Nothing Then Exit Function
        HookBar = New HookSpace(UBound(SpreadXi)) {}
        For i = 0 To UBound(SpreadXi)
            HookBar(i).StartOffset = SpreadXi(i)

            InLine = GetInLine(SpreadXi(i), InLines)
            If InLine Is Nothing = False Then
                If InLine.BoxNum > 0 Then
                    ' The loop runs BoxNum+1 times because there is one more web than boxes. With
                    ' BoxNum 2, j = 0 and 1 use the left walls of boxes 0 and 1, and j = 2 uses
                    ' the right wall of box 1.
                    For j = 0 To InLine.BoxNum
                        If j < InLine.BoxNum Then
                            ' Index 1 is the y coordinate, so the spacing runs vertically from the
                            ' lower chamfer start to the upper chamfer start.
                            SX = InLine.LeftLowCharmferLine(j).Pt1(1)
                            EX = InLine.LeftTopCharmferLine(j).Pt1(1)
                        Else
                            SX = InLine.RightLowCharmferLine(j - 1).Pt1(1)
                            EX = InLine.RightTopCharmferLine(j - 1).Pt1(1)
                        End If
                        '1. WebSpreadXi
                        CharmferSpreadXi = GetHoopLineSpreadXi(SpaceY, SX, EX)

                        '2. BarHookLength
                        BarHookLength = GetWebBarHookLength(CharmferSpreadXi, InLine, j, ZHookBarHCover)

                        HookBar(i).Spacings = AddArray(HookBar(i).Spacings, CharmferSpreadXi)
                        HookBar(i).HookL0 = AddArray(HookBar(i).HookL0, BarHookLength)
                    Next
                End If
            End If
        Next
        GetWebHookBar = HookBar
    End Function

    ''' <summary>
    ''' Each length is the vertical gap between the two lines at that x, minus the cover at both
    ''' ends. Example: lines at y 1.8 and 0.3 with a cover of 0.06 give 1.5 − 0.12 = 1.38. Abs makes
    ''' the order of the two lines irrelevant.
    ''' </summary>
    Private Function GetBarHookLength(ByVal SpreadXi() As Double, ByVal Section As Pline, ByVal ZPlineParllel As Pline, ByVal ZBarHCover As Double) As Double()
        Dim BarHookLength() As Double
        Dim i As Integer
        Dim dy As Double
        If SpreadXi Is Nothing Then Exit Function
        BarHookLength = New Double(UBound(SpreadXi)) {}
        For i = 0 To UBound(SpreadXi)
            dy = Section.GetMidYFromX(SpreadXi(i)) - ZPlineParllel.GetMidYFromX(SpreadXi(i))
            BarHookLength(i) = Abs(dy) - 2 * ZBarHCover
        Next
        GetBarHookLength = BarHookLength.Clone
    End Function

    ''' <summary>
    ''' The web height is divided by cos(atan(i)), which multiplies it by √(1+i²), only for the
    ''' first and last webs. Example: i = 0.25 and WebH 0.4 give about 0.4123, and a cover of 0.05
    ''' leaves 0.3123 for every hook in that web.
    ''' </summary>
    Private Function GetWebBarHookLength(ByVal SpreadXi() As Double, ByVal InLine As InLine, ByVal no As Integer, ByVal ZBarHCover As Double) As Double()
        If SpreadXi Is Nothing Then Exit Function
        Dim WebH As Double = InLine.WebSec(no).WebH
        Dim Slope As Double = 0
        If no = 0 Then
            Slope = Math.Atan(InLine.OutSec.OutSec.LeftWEBi / 1)
        ElseIf no = InLine.BoxNum Then
            Slope = Math.Atan(InLine.OutSec.OutSec.RightWEBi / 1)
        Else
            Slope = 0
        End If
        WebH /= Cos(Slope)

        Dim BarHookLength() As Double
        Dim i As Integer
        BarHookLength = New Double(UBound(SpreadXi)) {}
        For i = 0 To UBound(SpreadXi)
            BarHookLength(i) = WebH - 2 * ZBarHCover
        Next
        GetWebBarHookLength = BarHookLength
    End Function

    ''' <summary>
    ''' Builds one cross-section per position, in the order of SpreadXi. The result stays ascending
    ''' as long as its input is ascending.
    ''' </summary>
    Private Function GetInLines(ByVal SpreadXi() As Double) As InLine()
        If SpreadXi Is Nothing Then Exit Function
        Dim i As Integer
        Dim InSecs() As OutLine
        Dim InLines() As InLine
        InSecs = New OutLine(UBound(SpreadXi)) {}
        InLines = New InLine(UBound(SpreadXi)) {}
        For i = 0 To UBound(SpreadXi)
            Dim OutData As DataOutSec
            ' The beam height and section data are both taken at this x, so the outline matches
            ' the local depth.
            Dim IniH As Double = SideData.vSection.GetBeamHeight(SpreadXi(i))
            OutData = BeamData.OutSec.GetMidOutSecData(SpreadXi(i), EdgeSide)
            InSecs(i) = New OutLine(OutData, IniH)
            InSecs(i).GetOutPLine()
            InLines(i) = New BeamData.InLine(InSecs(i), EdgeSide, SpreadXi(i))
            InLines(i).GetInPLines()
            ' GetInLine matches against X0, so this value must be the section's own position.
            InLines(i).X0 = SpreadXi(i)
        Next

        Return InLines
    End Function

    ''' <summary>
    ''' Positions before the first or after the last section clamp to that end section. Otherwise
    ''' the closer of the two bracketing sections is returned, and an exact tie goes to the later
    ''' one. Example: sections at 2.0 and 3.0 with Xi 2.4 give distances 0.4001 and 0.6001, so the
    ''' section at 2.0 is chosen.
    ''' </summary>
    Private Function GetInLine(ByVal Xi As Double, ByVal InLines() As InLine) As InLine
        If InLines Is Nothing Then Exit Function
        GetInLine = Nothing
        If Xi < InLines(0).X0 Then
            GetInLine = InLines(0)
            Exit Function
        ElseIf Xi > InLines(UBound(InLines)).X0 Then
            GetInLine = InLines(UBound(InLines))
            Exit Function
        End If

        Dim i As Integer
        Dim InSecStartX As Double
        Dim InSecEndX As Double
        For i = 0 To UBound(InLines) - 1
            ' The 0.0001 widening keeps a position equal to an X0 inside a bracket despite
            ' rounding.
            InSecStartX = InLines(i).X0 - 0.0001
            InSecEndX = InLines(i + 1).X0 + 0.0001
            If Xi >= InSecStartX And Xi <= InSecEndX Then
                If Abs(Xi - InSecStartX) < Abs(InSecEndX - Xi) Then
                    GetInLine = InLines(i)
                    Exit Function
                Else
                    GetInLine = InLines(i + 1)
                    Exit Function
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Walks the candidates at roughly SpaceX steps and shifts the first pick until the end gaps
    ''' balance. The loop repeats until the mean gap is under half a spacing and the gaps differ by
    ''' less than a quarter spacing, or until 11 passes have run.
    ''' </summary>
    Public Shared Function GetRemoveSpreadXi(ByVal SpaceX As Double, ByVal SpreadXi() As Double, ByVal StartX As Double, ByVal EndX As Double) As Double()
        ' Fewer than three candidates returns Nothing.
        If SpreadXi Is Nothing = True OrElse UBound(SpreadXi) < 2 Then Exit Function
        Dim SpreadCounts As Integer = 0
        GetRemoveSpreadXi = Nothing
        ReDim GetRemoveSpreadXi(UBound(SpreadXi) + 2)
        Dim StartDX, EndDX As Double
        Dim i As Integer
        Dim StartXi As Double
        Dim JBar As Integer = 0
        For i = 0 To UBound(SpreadXi)
            ' StartXi is the first candidate strictly beyond StartX. If there is none, it stays 0.
            If SpreadXi(i) - StartX > 0 Then
                StartXi = SpreadXi(i)
                Exit For
            End If
        Next
        Dim AddSpace As Double = 0
        Dim RemoveXi() As Double

SpreadBarXi:

        ReDim GetRemoveSpreadXi(UBound(SpreadXi) + 2)
        RemoveXi = GetRemoveSpreadXi
        JBar = 0
        RemoveXi(JBar) = GetNearXi(StartXi + AddSpace, SpreadXi)
        JBar += 1

        For i = 0 To UBound(SpreadXi)
            ' A candidate is accepted when it lies 0.75 to 1.25 spacings past the last accepted
            ' one and does not pass EndX. Example: with SpaceX 0.5 and the last pick at 2.0, only
            ' candidates strictly between 2.375 and 2.625 qualify.
            If SpreadXi(i) - RemoveXi(JBar - 1) > 0.75 * SpaceX And SpreadXi(i) - RemoveXi(JBar - 1) < 1.25 * SpaceX And SpreadXi(i) <= EndX Then
                RemoveXi(JBar) = SpreadXi(i)
                JBar += 1
            End If
        Next

        ReDim Preserve GetRemoveSpreadXi(JBar - 1)
        RemoveXi = GetRemoveSpreadXi

        StartDX = RemoveXi(0) - StartX
        EndDX = EndX - RemoveXi(UBound(RemoveXi))
        ' A positive AddSpace means the end gap is larger, so the next pass starts its first pick
        ' later by half the difference.
        AddSpace = (EndDX - StartDX) / 2
        SpreadCounts = SpreadCounts + 1
        ' And binds tighter than Or, so the 11-pass cap ends the loop even when the gaps are still
        ' unbalanced.
        If Abs(StartDX + EndDX) / 2 < SpaceX / 2 And Abs(StartDX - EndDX) < SpaceX / 4 Or SpreadCounts > 10 Then
        Else
            GoTo SpreadBarXi
        End If
        If JBar > 0 Then
            ReDim Preserve GetRemoveSpreadXi(JBar - 1)
        Else
            GetRemoveSpreadXi = Nothing
        End If
    End Function
    ''' <summary>
    ''' Lays an even grid between StartX and EndX, snaps each grid point to its nearest candidate,
    ''' and returns the picks in order. If the last pick overshoots EndX, it retries once with both
    ''' limits pulled in by a quarter spacing.
    ''' </summary>
    Public Shared Function RemoveSpreadXi(ByVal SpaceX As Double, ByVal SpreadXi() As Double, ByVal StartX As Double, ByVal EndX As Double) As Double()
        RemoveSpreadXi = GetXk(SpaceX, SpreadXi, StartX, EndX)
        RemoveSpreadXi = GetAlignSpreadXi(SpaceX, RemoveSpreadXi, SpreadXi)
        Dim LastXi() As Double = RemoveSpreadXi
        If LastXi Is Nothing = False AndAlso LastXi(UBound(LastXi)) > EndX Then
            StartX = StartX + SpaceX / 4
            EndX = EndX - SpaceX / 4
            RemoveSpreadXi = GetXk(SpaceX, SpreadXi, StartX, EndX)
            RemoveSpreadXi = GetAlignSpreadXi(SpaceX, RemoveSpreadXi, SpreadXi)
        End If
    End Function

    ''' <summary>
    ''' Example: StartX 0.3, EndX 5.7 and SpaceX 1.0 give a length of 5.4 and SpreadNum 5. The 0.4
    ''' remainder is split between both ends, so the points are 0.5, 1.5 … 5.5. The whole grid then
    ''' moves so that its first point lands on a candidate.
    ''' </summary>
    Public Shared Function GetXk(ByVal SpaceX As Double, ByVal SpreadXi() As Double, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim ERRDX, SpreadLength As Double
        Dim i, SpreadNum As Integer
        SpreadLength = FormatNumber(EndX - StartX, 2)
        ' A span shorter than one spacing returns Nothing.
        If SpreadLength < SpaceX Then Exit Function
        ' CInt rounds to the nearest whole number, so the remainder can be negative. In that case
        ' the grid overhangs both limits slightly.
        SpreadNum = CInt(SpreadLength / SpaceX)
        ERRDX = SpreadLength - SpreadNum * SpaceX
        If ERRDX > 0.9 * SpaceX Then
            SpreadNum += 1
        End If

        ERRDX = SpreadLength - SpreadNum * SpaceX
        StartX += ERRDX / 2
        EndX -= ERRDX / 2

        GetXk = Nothing
        ReDim GetXk(SpreadNum)
        Dim Xk() As Double = GetXk
        For i = 0 To SpreadNum
            Xk(i) = StartX + i * SpaceX
        Next
        Dim XkStartNear As Double
        XkStartNear = GetNearXi(SpreadXi, Xk(0))
        ' The nearest-point lookup returns Xk(0) itself when it lies outside the candidate range,
        ' and then the shift is zero.
        Dim XkShift As Double = XkStartNear - Xk(0)
        For i = 0 To UBound(Xk)
            Xk(i) = Xk(i) + XkShift
        Next
    End Function

    ''' <summary>
    ''' The candidate array is ordered in place because GetNearXi brackets against neighbouring
    ''' entries. Two grid points can snap to the same candidate, so the result may contain
    ''' duplicates.
    ''' </summary>
    Public Shared Function GetAlignSpreadXi(ByVal SpaceX As Double, ByVal SpreadXi() As Double, ByVal AlignXi() As Double) As Double()
        If SpreadXi Is Nothing OrElse SpreadXi.Length = 0 Then Exit Function

        Dim i As Integer
        MintoMax(AlignXi)
        GetAlignSpreadXi = New Double(UBound(SpreadXi)) {}
        Dim AlignedXi() As Double = GetAlignSpreadXi
        For i = 0 To UBound(SpreadXi)
            AlignedXi(i) = GetNearXi(AlignXi, SpreadXi(i))
        Next
        MintoMax(GetAlignSpreadXi)
    End Function

    ''' <summary>
    ''' Looks for the half-open bracket [Xi(i−1), Xi(i)) that contains Xk and returns the closer
    ''' end, with ties going to the lower end. The array must be ascending. A value outside every
    ''' bracket, including one equal to the last entry, comes back unchanged, and so does any value
    ''' when the array has a single entry.
    ''' </summary>
    Public Shared Function GetNearXi(ByVal Xi() As Double, ByVal Xk As Double) As Double

        If Xi Is Nothing Then Exit Function

        Dim i As Integer

        GetNearXi = Xk
        For i = 1 To UBound(Xi)
            If Xk < Xi(i - 1) OrElse Xk >= Xi(i) Then Continue For
            If Xi(i) - Xk < Xk - Xi(i - 1) Then
                GetNearXi = Xi(i)
            Else
                GetNearXi = Xi(i - 1)
            End If
            Exit Function
        Next
    End Function

    ''' <summary>
    ''' Uses closed brackets, and ties go to the upper entry. When there are fewer than two entries,
    ''' Xi comes back unchanged.
    ''' </summary>
    Private Shared Function GetNearXi(ByVal Xi As Double, ByVal XiArray() As Double) As Double
        GetNearXi = Xi
        If XiArray Is Nothing OrElse UBound(XiArray) <= 0 Then Exit Function
        Dim i As Integer
        For i = 0 To UBound(XiArray) - 1
            If Xi < XiArray(i) OrElse Xi > XiArray(i + 1) Then Continue For

            If Abs(Xi - XiArray(i)) < Abs(Xi - XiArray(i + 1)) Then
                GetNearXi = XiArray(i)
            Else
                GetNearXi = XiArray(i + 1)
            End If
            Exit Function
        Next
    End Function


    ''' <summary>
    ''' Compares a layout with a bar at the midpoint against one with the midpoint between two bars.
    ''' The first layout whose first bar lies between half a spacing and one spacing from StartX
    ''' wins. Otherwise the one whose first offset is closer to a full spacing wins. Example: 0 to
    ''' 1.0 at 0.15 gives a centred layout starting at 0.2 and a side layout starting at 0.125, so
    ''' the side layout wins.
    ''' </summary>
    Public Shared Function GetHoopLineSpreadXi(ByVal SpaceX As Double, ByVal StartX As Double, ByVal EndX As Double) As Double()
        '默认间距15cm
        If EndX - StartX < SpaceX Then Exit Function
        Dim AtMidCenterXi() As Double
        Dim AtMidSideXi() As Double
        AtMidCenterXi = GetAtMidCenterSpread(SpaceX, StartX, EndX)
        AtMidSideXi = GetAtMidSideSpread(SpaceX, StartX, EndX)
        If AtMidCenterXi Is Nothing And AtMidSideXi Is Nothing Then Return Nothing
        If AtMidCenterXi Is Nothing = False And AtMidSideXi Is Nothing = True Then Return AtMidCenterXi
        If AtMidCenterXi Is Nothing = True And AtMidSideXi Is Nothing = False Then Return AtMidSideXi

        ' Both layouts are non-empty here, so their first elements exist.
        Dim Dx1 As Double = System.Math.Abs(StartX - AtMidCenterXi(0))
        Dim Dx2 As Double = System.Math.Abs(StartX - AtMidSideXi(0))
        If Dx1 > SpaceX / 2 And Dx1 < SpaceX Then
            GetHoopLineSpreadXi = AtMidCenterXi
        ElseIf Dx2 > SpaceX / 2 And Dx2 < SpaceX Then
            GetHoopLineSpreadXi = AtMidSideXi
        ElseIf System.Math.Abs(Dx1 - SpaceX) < System.Math.Abs(Dx2 - SpaceX) Then
            GetHoopLineSpreadXi = AtMidCenterXi
        Else
            GetHoopLineSpreadXi = AtMidSideXi
        End If

    End Function

    ''' <summary>
    ''' Builds a layout with one bar exactly at the span midpoint, keeping only bars that lie more
    ''' than half a spacing inside both ends.
    ''' </summary>
    Public Shared Function GetAtMidCenterSpread(ByVal SpaceX As Double, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim i As Integer
        Dim SpreadNum As Integer
        Dim Dx As Double
        If SpaceX = 0 Then SpaceX = 0.15

        ReDim GetAtMidCenterSpread(10000)
        Dim CenterXi() As Double = GetAtMidCenterSpread
        Dim MidX As Double = (StartX + EndX) / 2
        ' SpreadNum steps back from the midpoint always land below StartX, so the upward walk
        ' cannot miss the first valid bar. For 0 to 1.0 at 0.15, the walk starts at −0.25.
        SpreadNum = 2 + Int(Abs(MidX - StartX) / SpaceX)
        Dx = MidX - SpreadNum * SpaceX

        i = 0
        Do
            Dx = Dx + SpaceX
            ' Bars are kept only when they lie strictly more than half a spacing inside each end.
            If Dx > StartX + SpaceX / 2 And Dx < EndX - SpaceX / 2 Then
                CenterXi(i) = Dx
                i += 1
            End If
            If Dx > EndX Then Exit Do
        Loop

        If i > 0 Then
            ReDim Preserve GetAtMidCenterSpread(i - 1)
        Else
            GetAtMidCenterSpread = Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds the same kind of layout as GetAtMidCenterSpread, but offset by half a spacing so that
    ''' the midpoint falls between two bars.
    ''' </summary>
    Public Shared Function GetAtMidSideSpread(ByVal SpaceX As Double, ByVal StartX As Double, ByVal EndX As Double) As Double()
        Dim i As Integer
        Dim SpreadNum As Integer
        Dim Dx As Double
        If SpaceX = 0 Then SpaceX = 0.15

        ReDim GetAtMidSideSpread(10000)
        Dim SideXi() As Double = GetAtMidSideSpread
        Dim MidX As Double = (StartX + EndX) / 2 - SpaceX / 2
        SpreadNum = 1 + Int(Abs(MidX - StartX) / SpaceX)
        Dx = MidX - SpreadNum * SpaceX

        i = 0
        Do
            Dx = Dx + SpaceX
            If Dx > StartX + SpaceX / 2 And Dx < EndX - SpaceX / 2 Then
                SideXi(i) = Dx
                i += 1
            End If
            If Dx > EndX Then Exit Do
        Loop

        If i > 0 Then
            ReDim Preserve GetAtMidSideSpread(i - 1)
        Else
            GetAtMidSideSpread = Nothing
        End If
    End Function


    ''' <summary>
    ''' Groups the positions by the bar whose range contains them, then draws each position as a
    ''' vertical detail line between the two offset outline sides.
    ''' </summary>
    Public Shared Function GetSpreadBars(ByVal Bars() As Data, ByVal SpreadXi() As Double, ByVal TopSide As Pline, ByVal LowSide As Pline, ByVal MoveDX As Double, ByVal CTR As SystemData.Datas) As BarGroup()
        If SpreadXi Is Nothing Then Exit Function

        '腰/箍筋外边缘线
        Dim IniYDx As Double = Bars(0).EndHeadToSide
        ' Both sides are moved by the first bar's EndHeadToSide, so every drawn bar uses that
        ' single offset.
        TopSide = OffSet.OffsetAtRight(TopSide, IniYDx)
        LowSide = OffSet.OffsetAtLeft(LowSide, IniYDx)

        Dim SpreadPLine As Line = New Line
        Dim BarGroup() As BarGroup = GetSpreadBars(Bars, SpreadXi)
        If BarGroup Is Nothing Then Exit Function
        Dim i, j As Integer
        For i = 0 To UBound(BarGroup)
            SpreadXi = BarGroup(i).SpreadXi
            ReDim BarGroup(i).Plines(UBound(SpreadXi))
            For j = 0 To UBound(SpreadXi)
                Dim Xi As Double = SpreadXi(j)
                ' Only the drawn x is shifted, by MoveDX divided by ScaleK. The two y values are
                ' read at the unshifted x.
                SpreadPLine.Pt1(0) = Xi + MoveDX / CTR.ScaleK
                SpreadPLine.Pt1(1) = LowSide.GetMidYFromX(Xi)
                SpreadPLine.Pt2(0) = Xi + MoveDX / CTR.ScaleK
                SpreadPLine.Pt2(1) = TopSide.GetMidYFromX(Xi)
                Dim APline As Pline = SpreadPLine.ToPline
                Dim DetailBar As BarLine = New BarLine(BarGroup(i).Bar)
                DetailBar.HookStyle = BarGroup(i).Bar.BarSet.DrawingHook
                DetailBar.ScaleK = CTR.ScaleK
                BarGroup(i).Plines(j) = DetailBar.GetDetail(APline)
            Next
        Next
        GetSpreadBars = BarGroup
    End Function
    ''' <summary>
    ''' Each bar takes the positions in its half-open range (StartXi, EndXi], so a position on a
    ''' shared boundary goes to the bar that ends there. Bars that receive no position are left out,
    ''' and each group holds a copy of its bar.
    ''' </summary>
    Public Shared Function GetSpreadBars(ByVal Bars() As Data, ByVal SpreadXi() As Double) As BarGroup()
        Dim BarLineGroup() As BarGroup
        Dim i, j, m As Integer
        Dim Xk() As Double
        Dim JBar As Integer
        ReDim BarLineGroup(UBound(Bars))
        JBar = 0
        For i = 0 To UBound(Bars)
            ReDim Xk(UBound(SpreadXi))
            m = 0
            For j = 0 To UBound(SpreadXi)
                Dim Xi As Double = SpreadXi(j)
                If Bars(i).StartXi < Xi And Bars(i).EndXi >= Xi Then
                    Xk(m) = Xi
                    m += 1
                End If
            Next

            If m > 0 Then
                ReDim Preserve Xk(m - 1)
                BarLineGroup(JBar) = New BarGroup
                BarLineGroup(JBar).Bar = Bars(i).Copy
                BarLineGroup(JBar).SpreadXi = Xk.Clone
                JBar += 1
            End If
        Next
        If JBar > 0 Then
            ReDim Preserve BarLineGroup(JBar - 1)
        Else
            BarLineGroup = Nothing
        End If

        Return BarLineGroup
    End Function

    ''' <summary>
    ''' Removes positions that fall inside a grid line's thickness widened by a fifth of the spacing
    ''' on each side. Example: a grid line at 6.0 with thickness 0.5 and spacing 0.5 excludes
    ''' positions strictly between 5.65 and 6.35.
    ''' </summary>
    Public Shared Function GetOutGridXi(ByVal Xs() As Double, ByVal SpreadSpace As Double, ByVal Datas As List(Of DataGrid)) As Double()
        If Xs Is Nothing Then Exit Function
        Dim k, i As Integer
        Dim x1, x2 As Double
        Dim j As Integer
        For i = 0 To UBound(Xs)
            For j = 0 To Datas.Count - 1
                x1 = Datas(j).X0 - Datas(j).Thickness / 2 - SpreadSpace / 5
                x2 = Datas(j).X0 + Datas(j).Thickness / 2 + SpreadSpace / 5
                If Xs(i) > x1 And Xs(i) < x2 Then
                    ' The marker is written into the caller's array, because the array is passed
                    ' ByVal but its elements are still shared.
                    Xs(i) = -1000
                End If
            Next
        Next
        ReDim GetOutGridXi(UBound(Xs))
        Dim OutXi() As Double = GetOutGridXi
        k = 0
        For i = 0 To UBound(Xs)
            ' Only positive positions survive, so any original position at or below zero is also
            ' removed. If every position is removed, the result is Nothing.
            If Xs(i) > 0 Then
                OutXi(k) = Xs(i)
                k += 1
            End If
        Next
        If k > 0 Then
            ReDim Preserve GetOutGridXi(k - 1)
        Else
            GetOutGridXi = Nothing
        End If
    End Function
End Class
