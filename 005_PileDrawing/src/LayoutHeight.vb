Imports Entity.Border
Imports DataIO.DataPile
Imports Shape.ArcSection
Imports DataIO.DrawingData
Public Class LayoutHeight
    Dim DataPile As DataIO.DataPile
    Dim ArcAngle As Double
    Dim m_ByAutoCAD As String
    Dim Border As Entity.Border
    Dim m_ScaleK As Double
    Dim m_DrawingCenterX As Double
    Public Sub New(ByVal Border As Entity.Border, ByVal Data As DataIO.DataPile, ByVal DrawingStyle As String, ByVal ScaleK As Double, ByVal DrawingCenterX As Double)
        Me.Border = Border
        DataPile = Data
        m_ByAutoCAD = DrawingStyle
        m_ScaleK = ScaleK
        m_DrawingCenterX = DrawingCenterX
        ' Converts MainBarHeadAngle from degrees to radians, because 4 * Atan(1) is pi; for
        ' example, 90 becomes about 1.5708.
        ArcAngle = Data.MainBarHeadAngle * 4 * Math.Atan(1) / 180
    End Sub


    Public ReadOnly Property TitalHeight() As Double
        Get
            Return 10
        End Get
    End Property
    ''' <summary>
    ''' The cap is drawn to hold the pile head embedment plus the main bar projection above the
    ''' pile, both scaled, plus a fixed margin of 10; for example, with HeadIn 0.1, MainBarToPileTop
    ''' 0.05 and ScaleK 100 this gives 15 + 10 = 25.
    ''' </summary>
    Public ReadOnly Property BaseHeight() As Double
        Get
            Return (DataPile.HeadIn + DataPile.MainBarToPileTop) * m_ScaleK + 10
        End Get
    End Property
    ''' <summary>
    ''' The three gaps grow only when Border.OutHeight is strictly above 400; a height of exactly
    ''' 400 still gets 10, 20 and 8.
    ''' </summary>
    Public ReadOnly Property TopGap As Double
        Get
            If Border.OutHeight > 400 Then
                Return 15
            Else
                Return 10
            End If
        End Get
    End Property
    Public ReadOnly Property LowGap As Double
        Get
            If Border.OutHeight > 400 Then
                Return 25
            Else
                Return 20
            End If
        End Get
    End Property
    Public ReadOnly Property MidGap As Double
        Get
            If Border.OutHeight > 400 Then
                Return 12
            Else
                Return 8
            End If
        End Get
    End Property
    ''' <summary>
    ''' A stored length below 0.001 is read as a distance back from MinPileL, using its absolute
    ''' value with a floor of 0.1; for example, MinPileL 12 with -2 gives 10, and 0 gives 11.9.
    ''' </summary>
    Public ReadOnly Property MainBarLength As Double
        Get
            If DataPile.MainBarLength < 0.001 Then
                Dim Val = Math.Abs(DataPile.MainBarLength)
                If Val < 0.1 Then Val = 0.1
                Return DataPile.MinPileL - Val
            Else
                Return DataPile.MainBarLength
            End If
        End Get
    End Property
    Public ReadOnly Property SecondBarLength As Double
        Get
            If DataPile.SecondBarLength < 0.001 Then
                Dim Val = Math.Abs(DataPile.SecondBarLength)
                If Val < 0.1 Then Val = 0.1
                Return DataPile.MinPileL - Val
            Else
                Return DataPile.SecondBarLength
            End If
        End Get
    End Property
    ''' <summary>
    ''' These are sheet coordinates filled by GetY0, with Y increasing upward, so lower parts of the
    ''' pile have smaller values.
    ''' </summary>
    Public TitalY0 As Double
    Public BaseBottomY As Double
    Public MainBarBottomY As Double
    Public SecondBarFootY As Double
    Public ScrewBarDrawingFootY As Double
    Public PileBottomY As Double
    Public PileTopY As Double
    Public FirstHoopY As Double
    Public LastHoopY As Double
    Public ScrewBarDenseY0 As Double
    Public PileTopH As Double
    Public PileLowH As Double
    ''' <summary>
    ''' These have no declared type, and a cut exists only when its value is above zero; every test
    ''' on them uses &gt; 0.
    ''' </summary>
    Public SectionY0, SectionY1, SectionY2
    Public ArcSec0, ArcSec1, ArcSec2 As Shape.ArcSection
    ''' <summary>
    ''' The order of steps matters: GetPileLowH reads the PileTopH field, SetSection0 needs
    ''' PileBottomY, SetSection2 may shrink ScrewDenseRange before SetSection1 uses it, and the
    ''' second bar foot needs the finished SectionY1 and SectionY2.
    ''' </summary>
    Public Sub GetY0()
        TitalY0 = Border.OutHeight - Border.TopSide - TopGap - TitalHeight / 2
        ' For example, with OutHeight 297, TopSide 10, the small gaps and BaseHeight 25: 297 - 10
        ' - 10 - 10 - 8 - 25 = 234.
        BaseBottomY = Border.OutHeight - Border.TopSide - TopGap - TitalHeight - MidGap - BaseHeight
        ' The pile top lies above the cap bottom by the scaled head embedment, so the head sits
        ' inside the cap.
        PileTopY = BaseBottomY + DataPile.HeadIn * m_ScaleK

        PileTopH = GetPileTopH()
        PileLowH = GetPileLowH()

        MainBarBottomY = BaseBottomY - PileTopH
        PileBottomY = BaseBottomY - PileTopH - PileLowH

        FirstHoopY = BaseBottomY - DataPile.HoopToPileTop * m_ScaleK
        LastHoopY = MainBarBottomY + HoopBar.GetLastHoopSpace(DataPile) * m_ScaleK
        ' The dense spiral zone is measured from the cap bottom, so the embedded HeadIn is taken
        ' off it.
        ScrewDenseRange = (DataPile.ScrewBarDenseRange - DataPile.HeadIn) * m_ScaleK


        ScrewNomaleRange = DataPile.GetScrewBarNormalRange * m_ScaleK

        SetSection0()
        SetSection2()
        SetSection1()
        SecondBarFootY = GetSecondBarBottomY()
        ' This is computed after SetSection2, so it uses the possibly shortened dense range.
        ScrewBarDenseY0 = BaseBottomY - ScrewDenseRange
    End Sub
    ''' <summary>
    ''' The spiral runs from the cap bottom to the main bar end less a bottom clearance of
    ''' MainBarLowDY, never less than 0.2.
    ''' </summary>
    Public ReadOnly Property ScrewBarRange As Double
        Get
            Return (DataPile.MainBarLength - DataPile.HeadIn - Math.Max(DataPile.MainBarLowDY, 0.2)) * m_ScaleK
        End Get
    End Property
    Public Property ScrewDenseRange As Double
    Public Property ScrewNomaleRange As Double

    ''' <summary>
    ''' Counts whole spiral spacings in half the top height; CInt of x - 0.45 rounds up only when
    ''' the fraction of x is above 0.95, so PileTopH 100 with spacing 10 gives CInt(4.55) = 5, which
    ''' is 50.
    ''' </summary>
    Private Function GetScrewToPileTop()
        Dim ScrewToPileTopN = CInt(PileTopH / 2 / DataPile.ScrewBarSpace - 0.45)
        Dim ScrewToPileTop = DataPile.ScrewBarSpace * ScrewToPileTopN
        Return Math.Min(PileTopH, ScrewToPileTop)
    End Function
    ''' <summary>
    ''' Same computation as GetScrewToPileTop.
    ''' </summary>
    Private Function GetScrewToPileTop2()
        Dim ScrewToPileTopN = CInt(PileTopH / 2 / DataPile.ScrewBarSpace - 0.45)
        Dim ScrewToPileTop = DataPile.ScrewBarSpace * ScrewToPileTopN
        Return Math.Min(PileTopH, ScrewToPileTop)
    End Function

    ''' <summary>
    ''' Distance from the cap bottom down to the main bar end in drawing units, which GetPileTopH
    ''' uses as the full upper pile height.
    ''' </summary>
    Public ReadOnly Property BaseTopToMainBarBottom As Double
        Get
            Return (DataPile.MainBarLength - DataPile.HeadIn) * m_ScaleK
        End Get
    End Property
    Public ReadOnly Property LastHoopToPileBottom As Double
        Get
            If DataPile.MainBarLowDY > 0 Then
                Return DataPile.MainBarLowDY
            Else
                Return 0.1
            End If
        End Get
    End Property

    ''' <summary>
    ''' If the full bar length fits in the inner height, it is kept; otherwise it is cut down in
    ''' whole hoop spacings until it falls strictly below the room left. For example, 300 with room
    ''' 250 and spacing 20 steps 280, 260, 240 and returns 240.
    ''' </summary>
    Private Function GetPileTopH()
        Dim Total, TotalL As Double
        Dim N As Integer
        Dim PileTopH As Double
        Dim ExtendL As Double = GetExtendLength()
        Dim FixL = BaseTopToMainBarBottom
        Total = Border.InHeight - TopGap - TitalHeight - MidGap - BaseHeight - FixL - ExtendL - LowGap
        If Total >= 0 Then
            PileTopH = FixL
        Else
            TotalL = Border.InHeight - TopGap - TitalHeight - MidGap - BaseHeight - ExtendL - LowGap
            ' The loop is capped at 1001 passes, and the local PileTopH shadows the field until
            ' GetY0 stores the result.
            For N = 0 To 1000
                PileTopH = FixL - DataPile.HoopSpace * m_ScaleK
                If PileTopH < TotalL Then
                    Exit For
                End If
                FixL = PileTopH
            Next
        End If
        Return PileTopH
    End Function

    ''' <summary>
    ''' When the whole pile length fits, all of the spare height is returned; otherwise the result
    ''' is the real pile length below the bar end or one scaled diameter, whichever is smaller.
    ''' </summary>
    Private Function GetExtendLength()
        Dim Total = Border.InHeight - TopGap - TitalHeight - MidGap - BaseHeight - DataPile.MinPileL * m_ScaleK - LowGap
        Dim FixL = DataPile.MinPileL * m_ScaleK - BaseTopToMainBarBottom
        If Total > 0 Then
            Return Total
        Else
            Return Math.Min(FixL, DataPile.Diameter * 1 * m_ScaleK)
        End If
    End Function

    ''' <summary>
    ''' The lower pile is drawn at its real length below the bar end, at least 10, unless the
    ''' remaining height is smaller; a shortened lower pile is what makes SetSection0 place a cut.
    ''' </summary>
    Private Function GetPileLowH()
        Dim TotalLowL = Border.InHeight - TopGap - TitalHeight - MidGap - BaseHeight - PileTopH - LowGap
        Dim FixL = Math.Max(10, DataPile.MinPileL * m_ScaleK - BaseTopToMainBarBottom)
        Dim PileLowH = Math.Min(TotalLowL, FixL)
        Return PileLowH
    End Function

    ''' <summary>
    ''' The second bar foot is first placed Val above the drawn main bar end; if a cut lies below
    ''' that point, the true foot is used, clamped up to the cut when the true foot falls below it.
    ''' The SectionY2 check runs last and overrides SectionY1.
    ''' </summary>
    Public Function GetSecondBarBottomY() As Double
        Dim Val = (DataPile.MainBarLength - DataPile.SecondBarLength) * m_ScaleK
        If Val < 0 Then Val = 0
        Dim BottomYSecond = BaseBottomY - DataPile.SecondBarLength * m_ScaleK
        Dim BarMainBottomYExtend = MainBarBottomY + Val
        Dim SecondBarFootY = BarMainBottomYExtend
        If SectionY1 > 0 Then
            If BarMainBottomYExtend > SectionY1 Then
                If BottomYSecond < SectionY1 Then
                    SecondBarFootY = SectionY1
                Else
                    SecondBarFootY = BottomYSecond
                End If
            End If
        End If
        If SectionY2 > 0 Then
            If BarMainBottomYExtend > SectionY2 Then

                If BottomYSecond < SectionY2 Then
                    SecondBarFootY = SectionY2
                Else
                    SecondBarFootY = BottomYSecond
                End If
            End If
        End If
        Return SecondBarFootY
    End Function

    ''' <summary>
    ''' The cut goes at mid-height of the lower pile only when that part is drawn shorter than its
    ''' real scaled length; otherwise the cut is cleared.
    ''' </summary>
    Private Sub SetSection0()
        Dim FixedLMin = DataPile.MinPileL * m_ScaleK - BaseTopToMainBarBottom
        If PileLowH < FixedLMin Then
            SectionY0 = PileBottomY + PileLowH / 2
            ArcSec0 = New Shape.ArcSection(m_DrawingCenterX, SectionY0, DataPile.Diameter * m_ScaleK)
            ArcSec0.GetPLine()
        Else
            SectionY0 = 0
            ArcSec0 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The local copy shadows the property, and the property changes only when the loop exits.
    ''' </summary>
    Private Sub SetSection2()
        Dim ScrewDenseRange = Me.ScrewDenseRange
        Dim ScrewBarRange = Me.ScrewBarRange
        If ScrewDenseRange > PileTopH / 2 Then
            For i As Integer = 1 To 1000
                ScrewDenseRange -= DataPile.HoopSpace * m_ScaleK
                Dim ScrewRange2 = ScrewBarRange - ScrewDenseRange
                Dim PileTopH2 = PileTopH - DataPile.MainBarLowDY * m_ScaleK
                ' The loop stops once the dense zone is under half the top height, or once the
                ' rest of the spiral fits in the top height less the bottom clearance.
                If ScrewDenseRange < PileTopH / 2 Or ScrewRange2 <= PileTopH2 + 0.001 Then
                    Me.ScrewDenseRange = ScrewDenseRange
                    Exit For
                End If
            Next
            ' The cut is aimed at the middle of the dense zone.
            Dim d = Me.ScrewDenseRange / 2
            SectionY2 = GetSecondLinePoint(d)
            ArcSec2 = New Shape.ArcSection(m_DrawingCenterX, SectionY2, DataPile.Diameter * m_ScaleK)
            ArcSec2.GetPLine()
        End If
    End Sub

    ''' <summary>
    ''' The normal zone is cut down in hoop spacings until it fits under the top height less the
    ''' clearance and the dense zone.
    ''' </summary>
    Private Sub SetSection1()
        Dim ScrewNomaleRange = ScrewBarRange - Me.ScrewDenseRange
        Dim PileTopH2 = PileTopH - DataPile.MainBarLowDY * m_ScaleK - Me.ScrewDenseRange
        If ScrewNomaleRange > PileTopH2 Then
            For i As Integer = 1 To 1000
                ScrewNomaleRange -= DataPile.HoopSpace * m_ScaleK
                If ScrewNomaleRange <= PileTopH2 + 0.001 Then
                    Me.ScrewNomaleRange = ScrewNomaleRange
                    Exit For
                End If
            Next
            ' The cut is aimed at the middle of the normal zone, below the dense zone.
            Dim d = Me.ScrewDenseRange + Me.ScrewNomaleRange / 2
            SectionY1 = GetSecondLinePoint(d)
            ArcSec1 = New Shape.ArcSection(m_DrawingCenterX, SectionY1, DataPile.Diameter * m_ScaleK)
            ArcSec1.GetPLine()
        End If
    End Sub

    ''' <summary>
    ''' Hoop offsets are taken by absolute value, and the returned Y is midway between the two hoops
    ''' that bracket the distance. For example, hoops at 10 and 30 with a distance of 20 give
    ''' BaseBottomY - 20. If no pair brackets the distance, 0 is returned, which means no cut.
    ''' </summary>
    Private Function GetSecondLinePoint(ByVal ScrewRangeDense As Double) As Double
        Dim SectionY As Double
        Dim Hoop() As Double = Nothing
        Dim ArcRange1 As Double, ArcRange2 As Double
        Hoop = HoopBar.GetHoopSpreadYi(DataPile)
        For i = 0 To UBound(Hoop) - 1
            ArcRange1 = Math.Abs(Hoop(i)) * m_ScaleK
            ArcRange2 = Math.Abs(Hoop(i + 1)) * m_ScaleK
            If ArcRange1 <= ScrewRangeDense And ArcRange2 >= ScrewRangeDense Then
                SectionY = BaseBottomY - (ArcRange1 + ArcRange2) / 2
                Exit For
            End If
        Next
        Return SectionY
    End Function

    ''' <summary>
    ''' Returns the Y of the last hoop, in array order, that lies above the main bar end, or 0 if
    ''' none does; the final array entry is never visited.
    ''' </summary>
    Friend Function GetScrewHoopLastY() As Double
        Dim Hoop() As Double = Nothing
        Dim ScrewHoopLastY As Double
        Hoop = HoopBar.GetHoopSpreadYi(DataPile)
        For i As Integer = 0 To UBound(Hoop) - 1
            Dim Y = BaseBottomY + Hoop(i) * m_ScaleK
            If Y > MainBarBottomY Then
                ScrewHoopLastY = Y
            End If
        Next
        Return ScrewHoopLastY
    End Function

    ''' <summary>
    ''' The line is split at cuts from the top down (2, 1, 0): each cut stores the piece TrimRight
    ''' returns against its top arc, then continues with what TrimLeft leaves against its lower arc.
    ''' </summary>
    Public Function GetArcSectionTrimedLine(ByVal Line1 As Entity.Line, Optional ByVal Layer As String = "") As Entity.Line()
        Dim Line(100) As Entity.Line
        Dim TLine As Entity.Line = Line1.Copy
        Dim n As Integer = 0
        If SectionY2 > 0 Then
            Line(n) = Entity.GetTrim.TrimRight(TLine, ArcSec2.TopWholePline.Extend(0.1, 0.1))
            If Line(n) IsNot Nothing Then Line(n).Layer = Layer
            n += 1
            TLine = Entity.GetTrim.TrimLeft(TLine, ArcSec2.LowWholePline.Extend(0.1, 0.1))
        End If
        If SectionY1 > 0 Then
            Line(n) = Entity.GetTrim.TrimRight(TLine, ArcSec1.TopWholePline.Extend(0.1, 0.1))
            If Line(n) IsNot Nothing Then Line(n).Layer = Layer
            n += 1
            TLine = Entity.GetTrim.TrimLeft(TLine, ArcSec1.LowWholePline.Extend(0.1, 0.1))
        End If
        If SectionY0 > 0 Then
            Line(n) = Entity.GetTrim.TrimRight(TLine, ArcSec0.TopWholePline.Extend(0.1, 0.1))
            If Line(n) IsNot Nothing Then Line(n).Layer = Layer
            n += 1
            TLine = Entity.GetTrim.TrimLeft(TLine, ArcSec0.LowWholePline.Extend(0.1, 0.1))
        End If
        ' Whatever remains below the last cut becomes the final piece.
        If TLine IsNot Nothing Then
            Line(n) = TLine.Copy
            Line(n).Layer = Layer
            n += 1
        End If
        ' Shrinks the array to the pieces stored; with none, the result is an empty array.
        ReDim Preserve Line(n - 1)
        Return Line
    End Function

End Class
