Imports Bar
Imports System.Math
Imports Maths
Imports Entity

Public Class BasePtMidWeb
    Public WebLeftTopLowPt() As Double
    Public WebLeftLowTopPt() As Double
    Public WebLeftLowLowPt() As Double
    Public WebRightTopLowPt() As Double
    Public WebRightLowTopPt() As Double
    Public WebRightLowLowPt() As Double
    Dim mWebID As Double
    Dim mInSpanSec As DataIO.DeckSecData
    Dim mInSec As DataIO.DeckSecData
    Dim mWebSec As BeamData.WebSec
    Dim mBars As Bar.Bars
    Dim mOutLine As BeamData.OutLine
    Public Overridable Sub GetBasePt()
        If mWebSec Is Nothing Then
            Return
        End If
    End Sub

    Friend Function GetWebXBarPtDY() As Double
        Dim DY As Double
        ' The offset is the net cover, plus the full hoop diameter, plus half the X bar diameter;
        ' diameters are divided by 1000 to match the cover's units. For example, 0.035 + 16/1000 +
        ' 20/2000 = 0.061. FormatNumber rounds it to three decimals.
        DY = mBars.BarSet.BeamNetCover + mBars.WebBar.HoopBar(0).OutDiameter / 1000 + mBars.XBar.InWebMidXBar(0).OutDiameter / 2000
        DY = FormatNumber(DY, 3)
        Return DY
    End Function
    Friend Function GetTopZBarPtDY() As Double
        Dim DY As Double
        Dim ZBar As Bar.Data
        ' The inner chamfer Z bar is used when it exists, otherwise the top slab's lower Z bar.
        If mBars.Zbar.TopInChamferZBar IsNot Nothing Then
            ZBar = mBars.Zbar.TopInChamferZBar(0)
        Else
            ZBar = mBars.Zbar.TopLowZBar(0)
        End If

        DY = mBars.BarSet.BeamNetCover + ZBar.OutDiameter / 1000 + mBars.XBar.InWebMidXBar(0).OutDiameter / 2000
        DY = FormatNumber(DY, 3)
        Return DY
    End Function
    Friend Function GetLowZBarPtDY() As Double
        Dim DY As Double
        Dim ZBar As Bar.Data
        ' When TopInChamferZBar exists, LowInChamferZBar(0) is used, otherwise LowTopZBar(0).
        If mBars.Zbar.TopInChamferZBar IsNot Nothing Then
            ZBar = mBars.Zbar.LowInChamferZBar(0)
        Else
            ZBar = mBars.Zbar.LowTopZBar(0)
        End If

        DY = mBars.BarSet.BeamNetCover + ZBar.OutDiameter / 1000 + mBars.XBar.InWebMidXBar(0).OutDiameter / 2000

        DY = FormatNumber(DY, 3)
        Return DY
    End Function
    ''' <summary>
    ''' The web's top-left chamfer line is offset right by the Z bar distance, so it runs through
    ''' the bar centres.
    ''' </summary>
    Private Function GetWebLeftTopCharmferLine() As Line
        Dim ZBarY As Double = GetTopZBarPtDY()
        Dim ThisLine As Line = BeamData.MidWebLine.GetWebTopLeftCharmferLine(mOutLine, mInSpanSec, mInSec, mWebSec)
        ThisLine = OffSet.OffsetAtRight(ThisLine, ZBarY)
        Return ThisLine
    End Function

    Private Function GetWebRightTopCharmferLine() As Line
        Dim ZBarY As Double = GetTopZBarPtDY()
        Dim ThisLine As Line = BeamData.MidWebLine.GetWebTopRightCharmferLine(mOutLine, mInSpanSec, mInSec, mWebSec)
        ThisLine = OffSet.OffsetAtLeft(ThisLine, ZBarY)
        Return ThisLine
    End Function

    ''' <summary>
    ''' The lower chamfer lines use the same construction as the top ones, but with the lower Z bar
    ''' distance.
    ''' </summary>
    Private Function GetWebLeftLowCharmferLine() As Line
        Dim ZBarY As Double = GetLowZBarPtDY()
        Dim ThisLine As Line = BeamData.MidWebLine.GetWebLowLeftCharmferLine(mOutLine, mInSpanSec, mInSec, mWebSec)
        ThisLine = OffSet.OffsetAtRight(ThisLine, ZBarY)
        Return ThisLine
    End Function
    Private Function GetWebRightLowCharmferLine() As Line
        Dim ZBarY As Double = GetLowZBarPtDY()
        Dim ThisLine As Line = BeamData.MidWebLine.GetWebLowRightCharmferLine(mOutLine, mInSpanSec, mInSec, mWebSec)
        ThisLine = OffSet.OffsetAtLeft(ThisLine, ZBarY)
        Return ThisLine
    End Function

    ''' <summary>
    ''' The web side line is offset by the X bar distance and extended by 10 at each end, so it
    ''' still crosses the offset chamfer lines.
    ''' </summary>
    Private Function GetWebLeftWebSide() As Line
        Dim YTemp As Double = GetWebXBarPtDY()

        Dim ThisLine As Line = BeamData.MidWebLine.GetWebLeftWebSide(mOutLine, mInSpanSec, mInSec, mWebSec)
        ThisLine = OffSet.OffsetAtRight(ThisLine, YTemp)
        Return ThisLine.Extend(10, 10)
    End Function
    Private Function GetWebRightWebSide() As Line
        Dim YTemp As Double = GetWebXBarPtDY()

        Dim ThisLine As Line = BeamData.MidWebLine.GetWebRightWebSide(mOutLine, mInSpanSec, mInSec, mWebSec)
        ThisLine = OffSet.OffsetAtLeft(ThisLine, YTemp)
        Return ThisLine.Extend(10, 10)
    End Function
End Class
