''' <summary>
''' Stirrup on a beam web. Its geometry comes from InsertPt, the web side, the alignment, width,
''' height and slope, and every derived property recomputes the centre line on each read rather than
''' storing it.
''' </summary>
Public Class Hoop

    Inherits Bar.BarLine

    Public Sub New(ByVal Data As Bar.Data)
        MyBase.New(Data)
    End Sub

    Public Sub New(ByVal Data As Bar.DataHoop)
        MyBase.New(Data)
    End Sub
    Public Enum HoopBarIndex
        WholeHoopBar = 0
        SideHoopBar = 1
        MidHoopBar = 2
        SingleHoopBar = 3
    End Enum

    Public Enum WebSiteIndex
        LeftWeb = 0
        MidWeb = 1
        RightWeb = 2
    End Enum
    Public Property WebSite As WebSiteIndex
    Public Property WebWidth As Double

    ''' <summary>
    ''' Distance from the concrete face to the bar axis: net cover plus half the outer diameter,
    ''' where OutDiameter / 2000 halves the diameter and scales it by one thousandth to match the
    ''' cover's units.
    ''' </summary>
    ReadOnly Property CenterToSide As Double
        Get
            Return Data.BarSet.BeamNetCover + Data.OutDiameter / 2000
        End Get
    End Property

    ''' <summary>
    ''' SlopeY is the horizontal run per unit of height along the hoop centre line; SlopeX is the
    ''' vertical rise per unit of horizontal offset applied to the insertion point.
    ''' </summary>
    Public Property SlopeY As Double
    Public Property SlopeX As Double
    ''' <summary>
    ''' Ratio of slanted length to vertical rise, and also the factor that turns a perpendicular
    ''' distance into a horizontal one across the sloped web; SlopeY 0.75 gives (1 + 0.5625)^0.5 =
    ''' 1.25.
    ''' </summary>
    ReadOnly Property SlopeK As Double
        Get
            Return (1 + SlopeY ^ 2) ^ 0.5
        End Get
    End Property


    Public Enum AlignMode
        Middle = 0
        Left = 1
        Right = 2
    End Enum
    Public Property Alignment As AlignMode


    ReadOnly Property HoopCenterLine As Entity.Line
        Get
            Return GetHoopCenterLine()
        End Get
    End Property
    ''' <summary>
    ''' Shifts the insertion point sideways by the side-specific offset and lifts it by OffsetX *
    ''' SlopeX, then takes a second point 100 higher and 100 * SlopeY across, so the line runs in
    ''' direction (SlopeY, 1).
    ''' </summary>
    Private Function GetHoopCenterLine() As Entity.Line

        Dim OffsetX As Double

        GetHoopCenterLine = New Entity.Line
        If WebSite = WebSiteIndex.MidWeb Then
            OffsetX = GetMidWebInsertPtToHoopCenter()
        ElseIf WebSite = WebSiteIndex.LeftWeb Then
            ' On the left web the slope is forced negative, and this write stays in SlopeY, so
            ' every later read of SlopeK, TopMidPt or the mid line sees the negative value.
            SlopeY = -Math.Abs(SlopeY)
            OffsetX = GetLeftWebInsertPtToHoopCenter()
        ElseIf WebSite = WebSiteIndex.RightWeb Then
            OffsetX = GetRightWebInsertPtToHoopCenter()
        End If


        ' Guarantees three coordinates so the indexing below cannot run past a shorter array;
        ' existing values are kept.
        ReDim Preserve InsertPt(2)
        GetHoopCenterLine.Pt1(0) = InsertPt(0) + OffsetX
        GetHoopCenterLine.Pt1(1) = InsertPt(1) + OffsetX * SlopeX
        GetHoopCenterLine.Pt2(0) = GetHoopCenterLine.Pt1(0) + 100 * SlopeY
        GetHoopCenterLine.Pt2(1) = GetHoopCenterLine.Pt1(1) + 100

    End Function

    ''' <summary>
    ''' The mid web measures from the web centre, and Left alignment puts the hoop edge
    ''' EndHeadToSide from the left face: WebWidth 0.4, EndHeadToSide 0.05 and HoopWidth 0.2 give
    ''' -0.2 + 0.05 + 0.1 = -0.05.
    ''' </summary>
    Function GetMidWebInsertPtToHoopCenter() As Double
        If Alignment = AlignMode.Middle Then
            Return 0
        ElseIf Alignment = AlignMode.Left Then
            Return -WebWidth / 2 + Data.EndHeadToSide + HoopWidth / 2
        ElseIf Alignment = AlignMode.Right Then
            Return WebWidth / 2 - Data.EndHeadToSide - HoopWidth / 2
        End If
    End Function

    ''' <summary>
    ''' Side webs measure from the web's outer face, so the offset is a distance into the web,
    ''' scaled by SlopeK to become horizontal; the right-web version mirrors the alignments and
    ''' negates the result.
    ''' </summary>
    Function GetLeftWebInsertPtToHoopCenter() As Double
        If Alignment = AlignMode.Middle Then
            GetLeftWebInsertPtToHoopCenter = WebWidth / 2
        ElseIf Alignment = AlignMode.Left Then
            GetLeftWebInsertPtToHoopCenter = Data.EndHeadToSide + HoopWidth / 2
        ElseIf Alignment = AlignMode.Right Then
            GetLeftWebInsertPtToHoopCenter = WebWidth - Data.EndHeadToSide - HoopWidth / 2
        End If
        Return GetLeftWebInsertPtToHoopCenter * SlopeK
    End Function

    Function GetRightWebInsertPtToHoopCenter() As Double
        If Alignment = AlignMode.Middle Then
            GetRightWebInsertPtToHoopCenter = WebWidth / 2
        ElseIf Alignment = AlignMode.Left Then
            GetRightWebInsertPtToHoopCenter = WebWidth - Data.EndHeadToSide - HoopWidth / 2
        ElseIf Alignment = AlignMode.Right Then
            GetRightWebInsertPtToHoopCenter = Data.EndHeadToSide + HoopWidth / 2
        End If
        Return -GetRightWebInsertPtToHoopCenter * SlopeK
    End Function
    ''' <summary>
    ''' A vertical rise of EndHeadToSide + HoopHeight is turned into slanted length, the same as
    ''' multiplying by SlopeK, before PointAtLine measures it from Pt1 of the centre line.
    ''' </summary>
    ReadOnly Property TopMidPt As Double()
        Get
            Dim HoopPline As Entity.Line = HoopCenterLine, Length As Double
            Length = Data.EndHeadToSide + HoopHeight
            Length = (Length ^ 2 + (Length * SlopeY) ^ 2) ^ 0.5
            Return Maths.Geometry.PointAtLine(Length, HoopPline.Pt1, HoopPline.Pt2)
        End Get
    End Property

    ReadOnly Property LowMidPt As Double()
        Get
            Dim HoopPline As Entity.Line = HoopCenterLine, Length As Double
            Length = Data.EndHeadToSide
            Length = (Length ^ 2 + (Length * SlopeY) ^ 2) ^ 0.5
            Return Maths.Geometry.PointAtLine(Length, HoopPline.Pt1, HoopPline.Pt2)
        End Get
    End Property


    ReadOnly Property LeftSideLine As Entity.Line
        Get
            Return Entity.OffSet.OffsetAtLeft(GetHoopCenterLine, HoopWidth / 2)
        End Get
    End Property

    ReadOnly Property RightSideLine As Entity.Line
        Get
            Return Entity.OffSet.OffsetAtRight(GetHoopCenterLine, HoopWidth / 2)
        End Get
    End Property
    Property LeftFilletRadius As Double
    ''' <summary>
    ''' Bend radius of the hoop at the fillet: the fillet radius minus EndHeadToSide, clamped at
    ''' zero, so a fillet of 0.3 with EndHeadToSide 0.05 gives 0.25 and a fillet of 0.03 gives 0.
    ''' </summary>
    Public Overridable ReadOnly Property HoopLeftRadius As Double

        Get
            Return Math.Max(0, LeftFilletRadius - Data.EndHeadToSide)
        End Get
    End Property

    Property RightFilletRadius As Double
    Public Overridable ReadOnly Property HoopRightRadius As Double
        Get
            Return Math.Max(0, RightFilletRadius - Data.EndHeadToSide)
        End Get
    End Property
    Property HoopWidth As Double
    Property HoopHeight As Double
    Property FilletR As Double
    ''' <summary>
    ''' Hook head length is 10 or 5 bar diameters, with the diameter scaled by one thousandth.
    ''' </summary>
    Public Function GetHooKHeadNew() As Double
        If IsLongHookHead Then
            Return 10 * Data.Diameter / 1000
        Else
            Return 5 * Data.Diameter / 1000
        End If
    End Function
    Private IsLongHookHead As Boolean
    ''' <summary>
    ''' Builds a closed five-corner outline: Rx puts each side HoopWidth / 2 away from the sloped
    ''' centre line, measured perpendicular to it, and the last corner repeats the first to close
    ''' the shape.
    ''' </summary>
    Public Overridable Function GetHoopMidLine() As Shape.Curve
        Dim TopMidPt As Double() = Me.TopMidPt, LowMidPt As Double() = Me.LowMidPt, Rx As Double

        Dim TString(4) As Shape.CornerPt
        For i As Integer = 0 To 4
            TString(i) = New Shape.CornerPt
        Next

        Rx = HoopWidth / 2 * SlopeK

        ' On the right web the corners run top-left, top-right, bottom-right, bottom-left, and
        ' HoopRightRadius goes on the bottom-right corner; the other webs mirror this and round
        ' the bottom-left corner with HoopLeftRadius.
        If WebSite = WebSiteIndex.RightWeb Then

            TString(0).Pt(0) = TopMidPt(0) - Rx
            TString(0).Pt(1) = TopMidPt(1)
            TString(0).Radius = 0

            TString(1).Pt(0) = TopMidPt(0) + Rx
            TString(1).Pt(1) = TopMidPt(1)
            TString(0).Radius = 0

            TString(2).Pt(0) = LowMidPt(0) + Rx
            TString(2).Pt(1) = LowMidPt(1)
            TString(2).Radius = HoopRightRadius

            TString(3).Pt(0) = LowMidPt(0) - Rx
            TString(3).Pt(1) = LowMidPt(1)
            TString(4).Pt(0) = TopMidPt(0) - Rx
            TString(4).Pt(1) = TopMidPt(1)

        Else
            TString(0).Pt(0) = TopMidPt(0) + Rx
            TString(0).Pt(1) = TopMidPt(1)

            TString(1).Pt(0) = TopMidPt(0) - Rx
            TString(1).Pt(1) = TopMidPt(1)

            TString(2).Pt(0) = LowMidPt(0) - Rx
            TString(2).Pt(1) = LowMidPt(1)
            TString(2).Radius = HoopLeftRadius

            TString(3).Pt(0) = LowMidPt(0) + Rx
            TString(3).Pt(1) = LowMidPt(1)

            TString(4).Pt(0) = TopMidPt(0) + Rx
            TString(4).Pt(1) = TopMidPt(1)

        End If

        GetHoopMidLine = New Shape.Curve
        For i As Integer = 0 To 4
            GetHoopMidLine.Corner.Add(TString(i))
        Next


    End Function
End Class
