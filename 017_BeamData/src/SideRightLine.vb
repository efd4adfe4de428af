Imports System
Imports DataIO
Imports Entity
Imports System.Collections.Generic
Imports FormSet

''' <summary>
''' SideRightLine keeps the base class's steps and overrides each side-specific lookup to read
''' right-side section values instead. Several of these values have their sign flipped. When
''' Flag is above 1 every override returns its type's default.
''' </summary>
Public Class SideRightLine
    Inherits SideLeftLine

    Sub New(ByVal Edge As PlaneSide, ByVal BeamSite As DataIO.BeamSite)
        MyBase.New(Edge, BeamSite)
    End Sub

    ''' <summary>
    ''' Returns the site's RightSideLine, or Nothing when the site or that line is missing.
    ''' </summary>
    Friend Overrides Function GetLeftSideLine() As Entity.Pline
#If Flag <= 1 Then
        If Me.BeamSite Is Nothing OrElse Me.BeamSite.RightSideLine Is Nothing Then
            Return Nothing
        Else
            Return Me.BeamSite.RightSideLine
        End If
#End If
    End Function

    Public Overrides ReadOnly Property SideText As String
        Get
            Return "右侧尺寸线"
        End Get
    End Property

    Friend Overrides Function GetTopHalfWidth() As Double
#If Flag <= 1 Then
        Return Me.BeamDatas.SizeData.TopWideth / 2
#End If
    End Function

    Friend Overrides Function GetLeftD0Offset() As Double
#If Flag <= 1 Then
        Return Me.BeamDatas.OutSec(0).RightD0
#End If
    End Function

    Friend Overrides Function GetLeftLOffset(ByVal SecData As DataIO.DataOutSec) As Double
#If Flag <= 1 Then
        Return SecData.RightL
#End If
    End Function

    Friend Overrides Function GetLeftD2(ByVal SecData As DataIO.DataOutSec) As Double
#If Flag <= 1 Then
        ' RightD2 is returned with its sign flipped, so 0.3 becomes -0.3.
        Return -SecData.RightD2
#End If
    End Function

    Friend Overrides Function GetLeftWebOffsetAtDeck(ByVal OutSec As DataIO.DataOutSec, ByVal LowDeck As DataIO.DeckSecData) As Double
#If Flag <= 1 Then

        Dim BeamH As Double
        Dim TheP() As Double
        ' The web bottom point is found at the beam height for the section's X0. The result is
        ' -RightWidth plus that point's x plus |RightWEBi*LowDeck.H|. For example, 5, 4.2, 0.1
        ' and 0.25 give -5+4.2+0.025 = -0.775.
        BeamH = BeamDatas.vSection.GetBeamHeight(OutSec.X0)
        TheP = OutSec.GetRightWebLowPt(BeamH)
        Return -OutSec.RightWidth + TheP(0) + Math.Abs(OutSec.RightWEBi * LowDeck.H)
#End If
    End Function

    Friend Overrides Function GetLeftWebLowOffset(ByVal OutSec As DataIO.DataOutSec) As Double
#If Flag <= 1 Then

        Dim BeamH As Double
        Dim Pt() As Double
        BeamH = BeamDatas.vSection.GetBeamHeight(OutSec.X0)
        Pt = OutSec.GetRightWebLowPt(BeamH)
        Return -OutSec.RightWidth + Pt(0)
#End If
    End Function

    Friend Overrides Function GetTopMidPt(ByVal OutSec As DataIO.DataOutSec) As Double
#If Flag <= 1 Then

        Dim TheP() As Double
        ' -RightH3 is the fallback when the section has no right web top point; otherwise that
        ' point's element 1 is used.
        GetTopMidPt = -OutSec.RightH3
        TheP = OutSec.GetRightWebTopPt
        If Not TheP Is Nothing Then
            GetTopMidPt = TheP(1)
        End If
#End If
    End Function

    Friend Overrides Function GetLeftWebLowHeight(ByVal OutSec As DataIO.DataOutSec, ByVal BeamH As Double) As Double
#If Flag <= 1 Then

        Dim TheP() As Double
        ' -BeamH is the fallback when the section gives no right web bottom point.
        GetLeftWebLowHeight = -BeamH
        TheP = OutSec.GetRightWebLowPt(BeamH)
        If Not TheP Is Nothing Then
            GetLeftWebLowHeight = TheP(1)
        End If
#End If
    End Function

    ''' <summary>
    ''' One point is placed 10 before the girder start, one at BasePt+X0 for each section, and
    ''' one 10 past SumL. With BasePt 100, X0 values of 0, 20 and 40, and SumL 40, the mileages
    ''' are 90, 100, 120, 140 and 150. Each offset is SideOFF interpolated at that mileage minus
    ''' that section's RightD1 (the first section's before the start, the last section's past
    ''' the end).
    ''' </summary>
    Friend Overrides Function BuildTopWebOffsets(ByVal SideOFF As List(Of DataIO.OffsetData)) As List(Of DataIO.OffsetData)
#If Flag <= 1 Then
        Dim BasePt As Double
        Dim I As Integer
        Dim P As List(Of DataIO.OffsetData)
        Dim P1 As DataIO.OffsetData

        BasePt = BeamDatas.BeamStartSideX

        P = New List(Of DataIO.OffsetData)
        P1 = New DataIO.OffsetData
        P1.MileX = BasePt - 10
        P1.OffsetD = DataIO.OffsetData.GetMidOffset(SideOFF, P1.MileX) - BeamDatas.OutSec(0).RightD1
        If Me.BeamSite.LineBeam = True Then P1.LineType = CurveTypeID.Line
        P.Add(P1)
        For I = 0 To BeamDatas.OutSec.Count - 1
            P1 = New DataIO.OffsetData
            P1.MileX = BasePt + BeamDatas.OutSec(I).X0
            P1.OffsetD = DataIO.OffsetData.GetMidOffset(SideOFF, P1.MileX) - BeamDatas.OutSec(I).RightD1
            If Me.BeamSite.LineBeam = True Then P1.LineType = CurveTypeID.Line
            P.Add(P1)
        Next
        P1 = New DataIO.OffsetData
        P1.MileX = BasePt + BeamDatas.SizeData.SumL + 10
        P1.OffsetD = DataIO.OffsetData.GetMidOffset(SideOFF, P1.MileX) - BeamDatas.OutSec(BeamDatas.OutSec.Count - 1).RightD1
        If Me.BeamSite.LineBeam = True Then P1.LineType = CurveTypeID.Line
        P.Add(P1)
        Return P

#End If
    End Function

    Friend Overrides Function OffsetTopWebPline(ByVal SidePLine As Entity.Pline) As Entity.Pline
#If Flag <= 1 Then
        ' 根据处于里边线内侧的线段调整产生处于腹板外80处的线段
        ' 2013年8月17日更改
        Dim I As Integer
        Dim PX() As Double
        Dim PY() As Double
        Dim C As Integer
        Dim BasePt As Double
        Dim TheGap As Double

        '  里边线一般需要根据腹板内边线或估计腹板内边线位置确定里边线绘边的位置
        '如：35米变跨处，分界处无小腹板，只有大腹板。腹板内边线只出现在小端，里边线应该在大腹板处，就只能符合防止小腹板内缩的绘边边线内侧，
        '外部绘边线上部的防止小腹板内缩边线就在大腹板上，小腹板两处的边线都没有。但大腹板的绘边内边线规定，造成绘边边线无法产生。
        '为了让小腹板在两处都有边线，只能先 
        '将里边线尽可能向内推，碰到小腹板内边线为止，这样才能规避上面的问题

        BasePt = BeamDatas.BeamStartSideX

        ' The arrays hold Count+2 entries: one lead-in point, one per section and one tail
        ' point. The final C equals that size, so ReDim Preserve keeps every entry.
        ReDim PX(BeamDatas.OutSec.Count + 1)
        ReDim PY(BeamDatas.OutSec.Count + 1)

        C = 0
        ' These end points sit 20 beyond the girder rather than 10. They repeat the first and
        ' last sections' RightD1.
        PX(C) = BasePt - 20
        PY(C) = BeamDatas.OutSec(0).RightD1
        C = C + 1
        For I = 0 To BeamDatas.OutSec.Count - 1
            PX(C) = BasePt + BeamDatas.OutSec(I).X0 + TheGap
            PY(C) = BeamDatas.OutSec(I).RightD1
            C = C + 1
        Next
        PX(C) = BasePt + BeamDatas.SizeData.SumL + 20
        PY(C) = BeamDatas.OutSec(BeamDatas.OutSec.Count - 1).RightD1
        C = C + 1
        ReDim Preserve PX(C - 1)
        ReDim Preserve PY(C - 1)
        ' PX and PY act as a table of distance against mileage that OffsetAtLeft applies along
        ' the line.
        Return OffSet.OffsetAtLeft(SidePLine, PX, PY)
#End If
    End Function

    ''' <summary>
    ''' Each offset is the section's own RightL plus CenterOffset interpolated at the mileage.
    ''' The lead-in and tail points use the first and last sections' RightL, at 10 before and 10
    ''' past the girder.
    ''' </summary>
    Friend Overrides Function BuildSideOffsets(ByVal CenterOffset As List(Of DataIO.OffsetData)) As List(Of DataIO.OffsetData)
#If Flag <= 1 Then
        Dim I As Integer
        Dim P As List(Of DataIO.OffsetData)
        Dim P1 As DataIO.OffsetData
        Dim BasePt As Double

        BasePt = BeamDatas.BeamStartSideX
        P = Nothing
        P = New List(Of DataIO.OffsetData)
        P1 = New DataIO.OffsetData
        P1.MileX = BasePt - 10
        P1.OffsetD = BeamDatas.OutSec(0).RightL + DataIO.OffsetData.GetMidOffset(CenterOffset, P1.MileX)
        If Me.BeamSite.LineBeam = True Then P1.LineType = CurveTypeID.Line
        P.Add(P1)

        For I = 0 To BeamDatas.OutSec.Count - 1
            P1 = New DataIO.OffsetData
            P1.MileX = BasePt + BeamDatas.OutSec(I).X0
            P1.OffsetD = BeamDatas.OutSec(I).RightL + DataIO.OffsetData.GetMidOffset(CenterOffset, P1.MileX)
            If Me.BeamSite.LineBeam = True Then P1.LineType = CurveTypeID.Line
            P.Add(P1)
        Next
        P1 = New DataIO.OffsetData
        P1.MileX = BasePt + BeamDatas.SizeData.SumL + 10
        P1.OffsetD = BeamDatas.OutSec(BeamDatas.OutSec.Count - 1).RightL + DataIO.OffsetData.GetMidOffset(CenterOffset, P1.MileX)
        If Me.BeamSite.LineBeam = True Then P1.LineType = CurveTypeID.Line
        P.Add(P1)
        Return P
#End If
    End Function

End Class
