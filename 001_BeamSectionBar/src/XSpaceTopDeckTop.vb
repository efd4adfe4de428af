Imports Bar
Imports Entity
Imports BeamSectionBar.BeamSec

Partial Public Class XSpaceTopDeckTop
    Inherits XSpaceLowDeckLow
    '''<summary>面筋(外侧面筋X4)空隔
    '''抗扭、面筋的上部中间筋(x2)上空隔
    '''</summary>
    Public LeftArmSpace0 As List(Of SpreadData)
    Public RightArmSpace0 As List(Of SpreadData)
    ''盒内腹筋空隔(Inbox_Web)
    Public InBox_WebSpace As List(Of SpreadData)

    '*****左支座空隔
    Public LeftArmSpace As List(Of SpreadData)
    '*****支座空隔
    Public RightArmSpace As List(Of SpreadData)

    Public Sub New(ByVal BasePt As BasePt, ByVal MySys As SystemData.Datas)
        MyBase.New(BasePt, MySys)
    End Sub

    Public Overrides Sub GetSpaces()
        '获取面筋的空隔(X1,X2,X3,X4,XArm1,XArm2)左支间、右支间
        '    inbox_webspace(X1-X2)
        '    DeckSpace(X1-x4-XArm1,xArm2)
        Call GetSpreadData()
        '抗扭、面筋的上部中间筋(x2)上空隔
        '左右支座
        Call GetTopLowZbars()

        ' DimXi is built from InBoxSpace0, InWebSpace0, LeftArmSpace0 and RightArmSpace0, so
        ' GetWebTopX1X3Space and GetTopLowZbars must both have run first.
        DimXi = SpreadData.GetDimXi(InBoxSpace0, InWebSpace0, LeftArmSpace0, RightArmSpace0)
    End Sub
    Public Overrides Sub GetDonut()
        Dim ZbarDia As Double = BasePt.Bars.Zbar.TopTopZbarOutDiameter()
        Dim BaseLine As Pline = GetBaseLine()
        ' Each offset is net cover plus the top-top Z bar outer diameter plus half the outer
        ' diameter of that layer's first X bar, with diameters divided by 1000. The offset is
        ' passed negated, and only the X bar term differs between the four calls.
        Dim s As Double = MySys.SetBar.BeamNetCover + BasePt.Bars.Zbar.TopTopZbarOutDiameter() / 1000 + CType(BasePt.Bars.XBar.TopTopInWebXBar(0), Bar.Data).OutDiameter / 2000
        Call GetDrawingCenters(InWebSpace0, BaseLine, -s)
        s = MySys.SetBar.BeamNetCover + BasePt.Bars.Zbar.TopTopZbarOutDiameter() / 1000 + CType(BasePt.Bars.XBar.TopTopXBar(0), Bar.Data).OutDiameter / 2000
        Call GetDrawingCenters(InBoxSpace0, BaseLine, -s)
        s = MySys.SetBar.BeamNetCover + BasePt.Bars.Zbar.TopTopZbarOutDiameter() / 1000 + CType(BasePt.Bars.XBar.LArmTopXBar(0), Bar.Data).OutDiameter / 2000
        Call GetDrawingCenters(LeftArmSpace0, BaseLine, -s)
        s = MySys.SetBar.BeamNetCover + BasePt.Bars.Zbar.TopTopZbarOutDiameter() / 1000 + CType(BasePt.Bars.XBar.RArmTopXBar(0), Bar.Data).OutDiameter / 2000
        Call GetDrawingCenters(RightArmSpace0, BaseLine, -s)


        ' The raw lists are merged one by one. DeckSpace then merges all four groups, while
        ' InBox_WebSpace merges the box and web spaces and folds in the arm spaces through
        ' CombineSame.
        InBoxSpace = SpreadData.Combine(InBoxSpace0)
        InWebSpace = SpreadData.Combine(InWebSpace0)
        LeftArmSpace = SpreadData.Combine(LeftArmSpace0)
        RightArmSpace = SpreadData.Combine(RightArmSpace0)

        DeckSpace = SpreadData.Combine(InBoxSpace, InWebSpace)
        DeckSpace = SpreadData.Combine(DeckSpace, LeftArmSpace)
        DeckSpace = SpreadData.Combine(DeckSpace, RightArmSpace)

        InBox_WebSpace = SpreadData.Combine(InBoxSpace, InWebSpace)
        SpreadData.CombineSame(InBox_WebSpace, LeftArmSpace)
        SpreadData.CombineSame(InBox_WebSpace, RightArmSpace)


        '根据x坐标排序
        SpreadData.OrderPt(InWebSpace)
        ' Sorting comes last, after all merging, so every list handed on is in ascending x.
        SpreadData.OrderPt(LeftArmSpace)
        SpreadData.OrderPt(RightArmSpace)
        SpreadData.OrderPt(InBoxSpace)
        SpreadData.OrderPt(DeckSpace)
        SpreadData.OrderPt(InBox_WebSpace)
    End Sub

    Private Sub GetTopLowZbars()
        '抗扭、面筋的上部面筋
        Dim ZbarCount As Integer
        '取支座中间筋的空隔
        Dim LeftArmInLeftX_BarSpace As BarSpace = InBoxSpaceTopLeftBarSpace_Arm(BasePt)
        ' Each arm BarSpace computes its spread data at its own MinSpace and ScaleK before its
        ' Datas are merged into the raw arm list.
        LeftArmInLeftX_BarSpace.GetSpreadData(MySys.ScaleK, LeftArmInLeftX_BarSpace.MinSpace)
        Dim RightArmInRightX_BarSpace As BarSpace = InBoxSpaceTopRightBarSpace_Arm(BasePt)
        RightArmInRightX_BarSpace.GetSpreadData(MySys.ScaleK, RightArmInRightX_BarSpace.MinSpace)
        '*********CombineXBar_Arm****************

        LeftArmSpace0 = SpreadData.Combine(LeftArmInLeftX_BarSpace.Datas)
        RightArmSpace0 = SpreadData.Combine(RightArmInRightX_BarSpace.Datas)
        '********************互补抗扭筋
        If Not LeftArmSpace0 Is Nothing Then
            ' Every merged left entry, and then every right entry, is stamped with this object's
            ' X0; a Nothing list is skipped.
            For ZbarCount = 0 To LeftArmSpace0.Count - 1
                LeftArmSpace0(ZbarCount).X0 = X0
            Next
        End If
        If Not RightArmSpace0 Is Nothing Then
            For ZbarCount = 0 To RightArmSpace0.Count - 1
                RightArmSpace0(ZbarCount).X0 = X0
            Next
        End If
    End Sub


    ''' <summary>
    ''' The base line is the outer outline's top line, unchanged; GetDonut offsets every layer from
    ''' it.
    ''' </summary>
    Public Overrides Function GetBaseLine() As Pline
        '取入弯点到边上的线----订正0802
        Dim BaseLine As Pline = BasePt.OutLine.TopLine
        Return BaseLine
    End Function

    Default Public Overrides ReadOnly Property DonutDy(ByVal LayerDy As Double) As Double
        Get
            ' Returns the first TopTopXBar's LineCenterToPlane plus the size of LayerDy, negated,
            ' so the sign of LayerDy is ignored. For example, 0.05 with a LayerDy of 0.02 or -0.02
            ' gives -0.07.
            Dim BeamSecDy1 As Double = -(CType(Bars.XBar.TopTopXBar(0), Bar.Data).LineCenterToPlane + Math.Abs(LayerDy))
            Return BeamSecDy1
        End Get
    End Property
    '取出第0个XBar
    Public Overrides ReadOnly Property DeckXBar0 As Bar.Data()
        Get
            ' Returns the whole array of TopTopXBar data selected at this section's X0.
            Dim BarC = Bar.Data.GetSectionBars(BasePt.Edge.Datas, Bars.XBar.TopTopXBar, BasePt.X0)
            Return BarC
        End Get
    End Property
    Public Overrides ReadOnly Property DeckInWebXBar0 As Bar.Data()
        Get
            Dim BarC = Bar.Data.GetSectionBars(BasePt.Edge.Datas, Bars.XBar.TopTopInWebXBar, BasePt.X0)
            Return BarC
        End Get
    End Property
    '''取出跨中的筋
    Private Function InBoxSpaceTopLeftBarSpace_Arm(ByVal i As BasePt) As BarSpace
        '跨中的所有筋
        Dim BarC = Bar.Data.GetSectionBars(i.Edge.Datas, Bars.XBar.LArmTopXBar, i.X0)
        ' The left arm span runs from the left arm side point to the first left web point. The arm
        ' end is included, the web end excluded, and bars align from the left.
        Dim Bar1 As New BarSpace(BarC)
        If Not i.LeftArmSidePt Is Nothing Then
            Bar1.Zi = FormatNumber(i.LeftArmSidePt(0), 3)
        End If
        ' With no usable web point, Zj falls back to Zi, which gives a zero-width span. Zi keeps
        ' whatever value New gave it when LeftArmSidePt is Nothing.
        If Not i.WebLeftPt1 Is Nothing AndAlso i.WebLeftPt1.Length > 0 AndAlso Not i.WebLeftPt1(0).Pt Is Nothing Then
            Bar1.Zj = FormatNumber(i.WebLeftPt1(0).Pt(0), 3)
        Else
            Bar1.Zj = FormatNumber(Bar1.Zi, 3)
        End If
        Bar1.IncludeZi = True : Bar1.IncludeZj = False
        Bar1.AlignMode = Alignment.LeftAlign
        Return Bar1
    End Function
    Private Function InBoxSpaceTopRightBarSpace_Arm(ByVal i As BasePt) As BarSpace
        Dim BarC = Bar.Data.GetSectionBars(i.Edge.Datas, Bars.XBar.RArmTopXBar, i.X0)
        Dim Bar1 As New BarSpace(BarC)
        ' Mirrors the left case: Zj is the right arm side point and Zi is the last right web
        ' point's x, falling back to Zj when there are no web points. The web end is excluded and
        ' bars align from the right.
        If Not i.RightArmSidePt Is Nothing Then
            Bar1.Zj = FormatNumber(i.RightArmSidePt(0), 3)
        End If
        If Not i.WebRightPt1 Is Nothing AndAlso i.WebRightPt1.Length > 0 Then
            Bar1.Zi = FormatNumber(i.WebRightPt1(UBound(i.WebRightPt1)).Pt(0), 3)
        Else
            Bar1.Zi = FormatNumber(Bar1.Zj, 3)
        End If
        Bar1.IncludeZi = False : Bar1.IncludeZj = True
        Bar1.AlignMode = Alignment.RightAlign
        Return Bar1
    End Function
End Class
