Option Strict Off
Option Explicit On

  ''' <summary>
  ''' 柱筋环型接头 主类
  ''' </summary>
  ''' <remarks></remarks>
Public Class BarDonut
  Friend 柱筋 As Bar.Bars ''主筋参数
  Friend 正面 As BeamData.PlaneSide ''一面数据
  Friend 数据 As BeamData.Datas ''所有数据
  Friend 宽 As Double ''梁宽（框内净宽）
  Friend 筋数 As Short ''中间腰筋根数
  Friend 箍筋内框 As BeamData.InLine ''箍筋内框参数
  Friend 外包柱框 As BeamData.OutLine ''外包柱框
  Friend 上层节点 As DataIO.DeckSecData ''上层梁柱节点数据
  Friend 下层节点 As DataIO.DeckSecData ''下层梁柱节点数据
  Friend 内腹板 As BeamData.Web
  Friend 截面配筋 As DataIO.DataOutSec

  Private MySys As SystemData.Datas

  ''' <summary>
  ''' Builds the section at station Xk (outline and inner outline) and lays out its donut bars.
  ''' </summary>
  Public Sub New(ByVal Bars As Bar.Bars, ByVal Edge As BeamData.PlaneSide, ByVal Xk As Double)
    柱筋 = Bars
    正面 = Edge
    数据 = Edge.Datas
    宽 = Xk
    MySys = 数据.MySys
    截面配筋 = BeamData.OutSec.GetMidOutSecData(Xk, Edge)
    外包柱框 = New BeamData.OutLine(截面配筋, 数据.vSection.GetBeamHeight(Xk))
    外包柱框.GetOutPLine()
    箍筋内框 = New BeamData.InLine(外包柱框, Edge, Xk)
    箍筋内框.GetInPLines()
    筋数 = 箍筋内框.BoxNum
    GetDonut(0)
  End Sub

  ''' <summary>
  ''' DonutRadius follows MySys.ScaleK: this sets that scale.
  ''' </summary>
  Friend Sub SetRadius(ByVal ScaleK As Double)
    MySys.ScaleK = ScaleK
  End Sub

  ''返回环型接头半径(m)
  Public ReadOnly Property DonutRadius() As Double
    Get
      ' The radius grows linearly with MySys.ScaleK. For example, a ScaleK of 10 gives 0.12 + 0.01
      ' × 10 = 0.22.
      DonutRadius = 0.12 + 0.01 * MySys.ScaleK
    End Get
  End Property

  ''柱筋环型接头绘制
  Friend Sub GetDonut(ByVal ModelSpaceOffsetDx As Double)

    ' The order of the four groups matters. The top-layer and bottom-layer spaces must be built
    ' first, because their DimXi arrays are passed to the GetDonut calls of the two lower-deck and
    ' haunch groups that follow.
    If TEST(312) Then

      Dim TopDeckTop As New Bar.BasePtTopDeckTop(宽, 柱筋, 正面, 外包柱框, 箍筋内框)
      TopDeckTop.GetBasePt()
      TopDeckTop.GetInHoopPt()
      TopDeckTop.GetArmSidePt()
      ' The spacing object is built only from the computed BasePt. GetBasePt and the point getters
      ' on the line above must therefore run before it is constructed.
      TopDeckTopSpace = New XSpaceTopDeckTop(TopDeckTop, MySys)
      TopDeckTopSpace.GetSpaces()
      TopDeckTopSpace.GetDonut()


      Dim LowDeckLow As New Bar.BasePtLowDeckLow(宽, 柱筋, 正面, 外包柱框, 箍筋内框)
      LowDeckLow.GetBasePt()
      LowDeckLow.GetInHoopPt()
      LowDeckLowSpace = New XSpaceLowDeckLow(LowDeckLow, MySys)
      LowDeckLowSpace.GetSpaces()
      LowDeckLowSpace.GetDonut()

      Dim LowDeckTop As New Bar.BasePtLowDeckTop(宽, 柱筋, 正面, 外包柱框, 箍筋内框)
      LowDeckTop.GetBasePt()
      LowDeckTop.GetCharmferPt()
      LowDeckTopSpace = New XSpaceLowDeckTop(LowDeckTop, MySys)
      LowDeckTopSpace.GetSpaces()
      ' The bars of this group are placed using the DimXi of the bottom layer, so LowDeckLowSpace
      ' must already be filled.
      LowDeckTopSpace.GetDonut(LowDeckLowSpace.DimXi)

      Dim TopDeckLow As New Bar.BasePtTopDeckLow(宽, 柱筋, 正面, 外包柱框, 箍筋内框)
      TopDeckLow.GetBasePt()
      TopDeckLow.GetCharmferPt()
      TopDeckLow.GetArmSidePt()
      TopDeckLowSpace = New XSpaceTopDeckLow(TopDeckLow, MySys)
      TopDeckLowSpace.GetSpaces()
      ' The haunch-arm group is placed using the DimXi of the top layer, so TopDeckTopSpace must
      ' already be filled.
      TopDeckLowSpace.GetDonut(TopDeckTopSpace.DimXi)

      WebDonuts = New DonutWeb


      ' The web points come from the base points of the three groups built above. WebDonuts
      ' therefore depends on every earlier step.
      WebDonuts.GetWebPt(TopDeckLow, LowDeckTop, LowDeckLow)
      WebDonuts.GetSpaces()

      WebDonuts.GetDonut(柱筋.BarSet.XBarAlign)

      ' When the left haunch length is over 0.001, the left arm centres are put in front of the
      ' first left web list. The arm list is then set to Nothing, so those bars are drawn once, as
      ' part of the web list.
      If 截面配筋.LeftR1 > 0.001 Then
        Dim NewSpace_A As New List(Of Entity.Point)
        For I = 0 To TopDeckLowSpace.LeftArmSpace(0).DrawingCenter.Count - 1
          NewSpace_A.Add(TopDeckLowSpace.LeftArmSpace(0).DrawingCenter(I))
        Next
        For I = 0 To WebDonuts.WebLeftDonut(0).Count - 1
          NewSpace_A.Add(WebDonuts.WebLeftDonut(0)(I))
        Next

        WebDonuts.WebLeftDonut(0) = NewSpace_A
        TopDeckLowSpace.LeftArmSpace(0).DrawingCenter = Nothing
      End If


      If 截面配筋.RightR1 > 0.001 Then
        Dim NewSpace_A As New List(Of Entity.Point)
        ' The right arm centres are added in reverse order before the last right web list. For
        ' example, arm points a, b, c and web points w1, w2 become c, b, a, w1, w2.
        For I = TopDeckLowSpace.RightArmSpace(0).DrawingCenter.Count - 1 To 0 Step -1
          NewSpace_A.Add(TopDeckLowSpace.RightArmSpace(0).DrawingCenter(I))
        Next

        For I = 0 To WebDonuts.WebRightDonut(UBound(WebDonuts.WebRightDonut)).Count - 1
          NewSpace_A.Add(WebDonuts.WebRightDonut(UBound(WebDonuts.WebRightDonut))(I))
        Next
        TopDeckLowSpace.RightArmSpace(0).DrawingCenter = Nothing
        WebDonuts.WebRightDonut(UBound(WebDonuts.WebRightDonut)) = NewSpace_A

      End If

    End If

  End Sub

  ''' <summary>
  ''' 钢筋点阵列表（在截面中的位置）
  ''' </summary>
  ''' <remarks></remarks>
  Friend TopDeckTopSpace As XSpaceTopDeckTop
  ''' <summary>
  ''' These spacing objects are assigned only by GetDonut. Drawing and BarDonutDim read them, so
  ''' GetDonut must run first.
  ''' </summary>
  Friend TopDeckLowSpace As XSpaceTopDeckLow
  Friend LowDeckLowSpace As XSpaceLowDeckLow
  Friend LowDeckTopSpace As XSpaceLowDeckTop
  Friend WebDonuts As DonutWeb

  Private m_MessageStr As String

  Public Property MsgSTR() As String
    Get
      Return m_MessageStr
    End Get
    Set(ByVal Value As String)
      m_MessageStr = Value
    End Set
  End Property

  Public Sub Drawing(ByVal List As Entity.List)
    If TEST(316) Then
      Exit Sub
    End If

    '上层筋横段
    DrawingSpaceList(TopDeckTopSpace.DeckSpace, List)

    '下层筋横段
    DrawingSpaceList(LowDeckLowSpace.DeckSpace, List)

    ' After a merge in GetDonut, an arm entry can hold a Nothing DrawingCenter. DrawingMinLine
    ' skips it.
    DrawingSpaceList(TopDeckLowSpace.LeftArmSpace, List)
    DrawingSpaceList(TopDeckLowSpace.RightArmSpace, List)

    ' The chamfer lists are read at indices 0 to 筋数-1, while the web lists below are read at
    ' indices 0 to 筋数. The web arrays need one more entry than the chamfer arrays.
    For I = 0 To 筋数 - 1
      DrawingMinLine(LowDeckTopSpace.InBox_CharmferDonut(I), List)
      DrawingMinLine(TopDeckLowSpace.InBox_CharmferDonut(I), List)
    Next
    For I = 0 To 筋数

      DrawingMinLine(WebDonuts.WebLeftDonut(I), List)
      DrawingMinLine(WebDonuts.WebRightDonut(I), List)

    Next


  End Sub

  ''' <summary>
  ''' A Nothing list, or a Nothing entry inside it, is skipped without drawing anything.
  ''' </summary>
  Private Sub DrawingSpaceList(ByVal SprA As List(Of Bar.SpreadData), ByVal DrawList As Entity.List)
    If SprA Is Nothing Then Exit Sub

    For I = 0 To SprA.Count - 1
      If SprA(I) Is Nothing Then
      Else
        DrawingMinLine(SprA(I).DrawingCenter, DrawList)
      End If
    Next

  End Sub

  ''' <summary>
  ''' 箍筋和封闭符号最小显示长度；
  ''' </summary>
  ''' <param name="Pts"></param>
  ''' <remarks></remarks>
  Private Sub DrawingMinLine(ByVal Pts As List(Of Entity.Point), ByVal DrawList As Entity.List)
    If TEST(320) Then Exit Sub

    If Pts Is Nothing Then
      Exit Sub
    End If

    ' Each point is converted to drawing coordinates with MySys.ScaleK and MySys.BasePt. All
    ' points of one list go into a single Donut entity. An empty list gives a zero-length array.
    Dim Spt(Pts.Count - 1) As Entity.Point
    For L = 0 To Pts.Count - 1
      Spt(L) = New Entity.Point
      Spt(L).Pt = Entity.Point.ChangeCoordinates(Pts(L).Pt, MySys.ScaleK, MySys.BasePt)
    Next

    Dim NewDonut As New Entity.Donut(Spt, DonutRadius, TestFlag(122))
    DrawList.Donuts.Add(NewDonut)

  End Sub
End Class
