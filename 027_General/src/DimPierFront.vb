Imports BeamData
Imports Microsoft.VisualBasic.CompilerServices

Public Class DimPierFront

    Private MySys As SystemData.Datas
    ''' <summary>
    ''' Scale is the reciprocal of MySys.ScaleK, so an offset written as n * Scale is a fixed paper
    ''' distance turned into model units; for example, ScaleK 0.01 gives Scale 100, and 0.3 * Scale
    ''' gives 30. DimDefaultDis is the dimension text height, and the text offsets and heights below
    ''' are multiples of it.
    ''' </summary>
    Private Scale, DimDefaultDis As Double
    ''' <summary>
    ''' Shared output list: every method only appends lines, texts, aligned dimensions and altitude
    ''' blocks to it.
    ''' </summary>
    Private Drawing As Entity.List
    ''' <summary>
    ''' Scale and DimDefaultDis are read from MySys once here, so later changes to MySys settings do
    ''' not reach an existing instance.
    ''' </summary>
    Public Sub New(ByVal MySys As SystemData.Datas, List As Entity.List)
        Me.MySys = MySys
        Scale = 1 / MySys.ScaleK
        DimDefaultDis = MySys.SetDWG.DimTextH
        Me.Drawing = List
    End Sub
    ''' <summary>
    ''' For each site whose CenterX lies within MinMile..MaxMile (both ends inclusive) and that has
    ''' piles, this draws one short slanted leader per pile row at half the pile depth, one
    ''' horizontal line across the rows, and a text giving the pile count and the displayed
    ''' diameter.
    ''' </summary>
    Public Sub GuidePiles(ByVal MinMile As Double, ByVal MaxMile As Double, ByVal Site As PierAltitude())
        Dim Ln As New Entity.Line
        Dim txt As New Entity.Text
        Dim LineY(2), Temp() As Double, PileDiameter As String
        For i = 0 To UBound(Site)
            With Site(i)
                ' Sites with a pile length of 0.001 or less, or with no piles, get nothing.
                ' Because plain And evaluates every operand, .Site is read even for sites outside
                ' the range.
                If .CenterX >= MinMile And .CenterX <= MaxMile And .Site.PileLength > 0.001 AndAlso .BaseSize.PileNum > 0 Then
                    ' Temp is resized for each site and holds the row x offsets relative to
                    ' CenterX; it is reused after sorting to find the two ends of the span line.
                    ReDim Temp(.BaseSize.PileRowNum - 1)
                    For j = 0 To .BaseSize.PileRowNum - 1
                        Temp(j) = .BaseSize.PileRowX(j)
                        Ln = New Entity.Line
                        ' The leader starts at the row x, shifted by PierEx and BaseEx, at half
                        ' the pile length below the cap bottom. It rises 1.0 * Scale across and
                        ' 0.3 * Scale up; with Scale 100 that is 100 across and 30 up.
                        Ln.Pt1(0) = .CenterX + Temp(j) + .PierEx + .BaseEx
                        Ln.Pt1(1) = .BaseTopY - .BaseSize.BaseHeight - .Site.PileLength / 2
                        Ln.Pt2(0) = Ln.Pt1(0) + 1.0 * Scale
                        Ln.Pt2(1) = Ln.Pt1(1) + 0.3 * Scale
                        ' For this type the leader is built leaning the other way and then
                        ' reflected across the vertical line through the row's x.
                        If .PierType = PierTypeID.终点桥台 Then
                            Ln.Pt1(0) = .CenterX + Temp(j) + .PierEx + .BaseEx
                            Ln.Pt1(1) = .BaseTopY - .BaseSize.BaseHeight - .Site.PileLength / 2
                            Ln.Pt2(0) = Ln.Pt1(0) - 1.0 * Scale
                            Ln.Pt2(1) = Ln.Pt1(1) + 0.3 * Scale
                            MirrorOnTypr(.CenterX + Temp(j), Ln)
                        End If
                        Drawing.Lines.Add(Ln)
                    Next
                    ' After this call, Temp(0) and Temp(UBound(Temp)) are used as the two ends of
                    ' the span line.
                    Maths.Array.MintoMax(Temp)
                    Ln = New Entity.Line
                    Ln.Pt1(0) = .CenterX + Temp(0) + .PierEx + .BaseEx
                    Ln.Pt1(1) = .BaseTopY - .BaseSize.BaseHeight - .Site.PileLength / 2
                    ' The line runs past the last row by half the pile diameter plus eight text
                    ' heights to leave room for the label; a diameter of 1.5 and a text height of
                    ' 3 give 0.75 + 24.
                    Ln.Pt2(0) = .CenterX + Temp(UBound(Temp)) + .PierEx + .BaseEx + .BaseSize.PileDiameter / 2 + DimDefaultDis * 8.0
                    Ln.Pt2(1) = Ln.Pt1(1)
                    If .PierType = PierTypeID.终点桥台 Then
                        Ln.Pt1(0) = .CenterX + Temp(UBound(Temp)) + .PierEx + .BaseEx
                        Ln.Pt1(1) = .BaseTopY - .BaseSize.BaseHeight - .Site.PileLength / 2
                        Ln.Pt2(0) = .CenterX + Temp(0) + .PierEx + .BaseEx - .BaseSize.PileDiameter / 2 - DimDefaultDis * 8.0
                        Ln.Pt2(1) = .BaseTopY - .BaseSize.BaseHeight - .Site.PileLength / 2
                        ' This line is reflected across the vertical line through CenterX.
                        MirrorOnTypr(.CenterX, Ln)
                    End If
                    Drawing.Lines.Add(Ln)
                    txt = New Entity.Text
                    ' The label x takes no PierEx or BaseEx shift. Its y sits 0.6 text heights
                    ' above the line's end point, read after any mirroring.
                    txt.InsertPt(0) = .CenterX + Temp(UBound(Temp)) + .BaseSize.PileDiameter / 2 + 0.3 * Scale
                    txt.InsertPt(1) = Ln.Pt2(1) + 0.6 * DimDefaultDis
                    ' The diameter goes through MySys.DimTextReplace for display and is held as
                    ' its text.
                    PileDiameter = MySys.DimTextReplace(.BaseSize.PileDiameter)
                    txt.TextString = ResourceStrings.ResourceLookup.GetString(0) & .BaseSize.PileNum & ResourceStrings.ResourceLookup.GetString(10) & PileDiameter
                    txt.TextStyle = ResourceStrings.ResourceLookup.GetString(16)
                    ' The label is drawn at 1.25 times the dimension text height.
                    txt.Height = 1.25 * DimDefaultDis
                    Drawing.Texts.Add(txt)
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' The vertical axis x = CenterX is built from y -100 to 100. Ln is ByRef, so the caller's
    ''' variable is replaced by the line that Mirror returns.
    ''' </summary>
    Private Sub MirrorOnTypr(ByVal CenterX As Double, ByRef Ln As Entity.Line)
        Dim Mr As New Entity.Line
        Mr.Pt1(0) = CenterX
        Mr.Pt1(1) = -100
        Mr.Pt2(0) = CenterX
        Mr.Pt2(1) = 100
        Ln = Ln.Mirror(Mr)
    End Sub
    ''' <summary>
    ''' For each in-range site with a pier property, this places an elevation mark at the design
    ''' level and marks at the support tops, then dimensions the pier width at mid-height.
    ''' </summary>
    Public Sub GetPierAtitude(ByVal MinMile As Double, MaxMile As Double, ByVal Site As PierAltitude())
        Dim Y, PierLX, Dis, Length, Linear As Double, Alt As Block.Altitude
        Dim DsT As Entity.DimAligned
        Dim lnPierMidLen As New Entity.Line
        Dim Solid As Object
        Dis = DimDefaultDis
        For i As Integer = 0 To UBound(Site)
            With Site(i)
                If .CenterX >= MinMile And .CenterX <= MaxMile And Not .Site.PierProperty Is Nothing Then
                    If .PierSupportType = DataIO.PierSupportIndex.悬壁台 Then
                        ' The solid is chosen by support type. Both kinds are read late-bound
                        ' through CallByName, so their member names are resolved only at run time.
                        Solid = .AbutmentSolid
                    Else
                        Solid = .PierSolid
                    End If
                    ' PierLX is the width read from a late-bound property of the solid, with the
                    ' negated pier height passed as its argument.
                    PierLX = CDbl(CallByName(CallByName(Solid, ResourceStrings.ResourceLookup.GetString(24), CallType.Get), ResourceStrings.ResourceLookup.GetString(38), CallType.Get, -.Site.PierHeight))
                    Y = .CenterDesignY
                    Alt = New Block.Altitude(Dis)
                    Alt.BasePoint(0) = .CenterX
                    Alt.BasePoint(1) = Y
                    ' Only the design-level mark sets BaseLineAtTop.
                    Alt.BaseLineAtTop = True
                    Alt.AddList(Drawing)
                    ' For 边跨连接墩 the right support always gets a mark; the left support gets one
                    ' only when the two top levels differ by more than 0.01.
                    If Site(i).PierType = PierTypeID.边跨连接墩 Then
                        ' Length is the height from cap top to pier top in paper units. When it
                        ' exceeds two text heights, the mark vertex is moved right by
                        ' (DimDefaultDis + 0.5) * Scale and down by 1.5 text heights. For example,
                        ' a height of 8, Scale 100 and text height 3 give 800 > 6, so the shift is
                        ' 350 right and 4.5 down.
                        Length = (.PierTopRightY - .BaseTopY) * Scale
                        Linear = 2.0 * DimDefaultDis
                        Alt = New Block.Altitude(Dis)
                        If Length > Linear Then Alt.VertexMoveDX = DimDefaultDis * Scale + 0.5 * Scale : Alt.VertexMoveDY = -DimDefaultDis * 1.5
                        Alt.BasePoint(0) = .CenterX + .RightSupportX
                        Alt.BasePoint(1) = .PierTopRightY
                        Alt.AddList(Drawing)
                        If Math.Abs(.PierTopLeftY - .PierTopRightY) > 0.01 Then
                            Length = (.PierTopLeftY - .BaseTopY) * Scale
                            Linear = 2.0 * DimDefaultDis
                            Alt = New Block.Altitude(Dis)
                            If Length > Linear Then Alt.VertexMoveDX = DimDefaultDis * Scale + 0.5 * Scale : Alt.VertexMoveDY = -DimDefaultDis * 1.5
                            Alt.LeftDir = True
                            Alt.BasePoint(0) = .CenterX + .LeftSupportX
                            Alt.BasePoint(1) = .PierTopLeftY
                            Alt.AddList(Drawing)
                        End If

                    Else
                        Length = (.PierTopCenterY - .BaseTopY) * Scale
                        Linear = 2.0 * DimDefaultDis
                        Alt = New Block.Altitude(Dis)
                        ' End types 终点桥台 and 终点桥墩 mark the left support and set LeftDir; all other
                        ' types mark the right support.
                        If .PierType = PierTypeID.终点桥台 Or .PierType = PierTypeID.终点桥墩 Then
                            If Length > Linear Then Alt.VertexMoveDX = DimDefaultDis * Scale + 0.5 * Scale : Alt.VertexMoveDY = -DimDefaultDis * 1.5
                            Alt.BasePoint(0) = .CenterX + .LeftSupportX
                            Alt.BasePoint(1) = .PierTopCenterY
                            Alt.LeftDir = True
                        Else
                            If Length > Linear Then Alt.VertexMoveDX = DimDefaultDis * Scale + 0.5 * Scale : Alt.VertexMoveDY = -DimDefaultDis * 1.5
                            Alt.BasePoint(0) = .CenterX + .RightSupportX
                            Alt.BasePoint(1) = .PierTopCenterY
                        End If
                        Alt.AddList(Drawing)
                    End If
                    Dim CheckType As Type = Type.GetTypeFromHandle(InteropHelpers.TypeHandles.GetTypeHandle(16777269))
                    ' The value read from the solid is passed to a late-bound shared member of the
                    ' type resolved above. If the binder reports the argument as copied back, the
                    ' possibly changed value is written into another property of the solid.
                    Dim CheckArgs() As Object = {CallByName(CallByName(Solid, ResourceStrings.ResourceLookup.GetString(80), CallType.Get), ResourceStrings.ResourceLookup.GetString(94), CallType.Get)}
                    Dim CopyBack() As Boolean = {True}
                    Dim CheckResult As Object = NewLateBinding.LateGet(Nothing, CheckType, ResourceStrings.ResourceLookup.GetString(70), CheckArgs, Nothing, Nothing, CopyBack)
                    If CopyBack(0) Then
                        CallByName(CallByName(Solid, ResourceStrings.ResourceLookup.GetString(114), CallType.Get), ResourceStrings.ResourceLookup.GetString(128), CallType.Let, CheckArgs(0))
                    End If
                    ' The two branches build the same mid-height dimension and differ only in
                    ' TextDistance: 0.01 when the result is below 0.001, otherwise -2.
                    If (CheckResult < 0.001) Then
                        lnPierMidLen = New Entity.Line
                        lnPierMidLen.Pt1(0) = .CenterX - PierLX / 2 + .PierEx
                        ' The dimension line spans PierLX, centred on CenterX shifted by PierEx,
                        ' at half the pier height above the cap top.
                        lnPierMidLen.Pt1(1) = .BaseTopY + .Site.PierHeight / 2
                        lnPierMidLen.Pt2(0) = .CenterX + PierLX / 2 + .PierEx
                        lnPierMidLen.Pt2(1) = .BaseTopY + .Site.PierHeight / 2
                        DsT = New Entity.DimAligned(MySys)
                        DsT.BaseLine = lnPierMidLen.Copy
                        DsT.TextDistance = 0.01
                        DsT.TextReplace = MySys.DimTextReplace(PierLX)
                        Drawing.Adims.Add(DsT)
                    Else
                        lnPierMidLen = New Entity.Line
                        lnPierMidLen.Pt1(0) = .CenterX - PierLX / 2 + .PierEx
                        lnPierMidLen.Pt1(1) = .BaseTopY + .Site.PierHeight / 2
                        lnPierMidLen.Pt2(0) = .CenterX + PierLX / 2 + .PierEx
                        lnPierMidLen.Pt2(1) = .BaseTopY + .Site.PierHeight / 2
                        DsT = New Entity.DimAligned(MySys)
                        DsT.BaseLine = lnPierMidLen.Copy
                        DsT.TextDistance = -2
                        DsT.TextReplace = MySys.DimTextReplace(PierLX)
                        Drawing.Adims.Add(DsT)
                    End If
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' For each in-range site with a BaseSize, this places three elevation marks on the right side:
    ''' cap top, cap bottom and pile bottom.
    ''' </summary>
    Public Sub GetBaseAtitude(ByVal MinMile As Double, MaxMile As Double, ByVal Site As PierAltitude())
        Dim ln As New Entity.Line
        Dim Dis As Double
        Dim Alt As Block.Altitude
        Dis = DimDefaultDis
        For i As Integer = 0 To UBound(Site)
            With Site(i)
                If .CenterX >= MinMile And .CenterX <= MaxMile And Not .BaseSize Is Nothing Then
                    '承台顶
                    Alt = New Block.Altitude(Dis)
                    Alt.BasePoint(0) = .CenterX + .BaseSize.LengthX1 / 2 + 0.5 * Scale
                    Alt.BasePoint(1) = .BaseTopY
                    ' VertexMoveDX here is a fixed 2.0, not scaled by Scale as in GetPierAtitude.
                    Alt.VertexMoveDX = 2.0
                    Alt.AddList(Drawing)

                    '承台底
                    Alt = New Block.Altitude(Dis)
                    ' The cap-bottom and pile-bottom marks share this x, which comes from
                    ' BottomLengthX, so they stack vertically.
                    Alt.BasePoint(0) = .CenterX + .BaseSize.BottomLengthX / 2 + 0.5 * Scale
                    Alt.BasePoint(1) = .BaseTopY - .BaseSize.BaseHeight
                    Alt.VertexMoveDX = 2.0
                    Alt.AddList(Drawing)
                    '桩底
                    Alt = New Block.Altitude(Dis)
                    Alt.BasePoint(0) = .CenterX + .BaseSize.BottomLengthX / 2 + 0.5 * Scale
                    Alt.BasePoint(1) = .PileBottomY
                    Alt.VertexMoveDX = 2.0
                    Alt.AddList(Drawing)
                End If
            End With
        Next
    End Sub

End Class
