Option Strict Off
Option Explicit On
''' <summary>
''' Builds the dimensions for a BarDonut whose GetDonut has already filled its spacing and web
''' lists.
''' </summary>
Public Class BarDonutDim
  Private Bars As Bar.Bars ''主筋参数
  Private DonutRadius As Double
  Private DonutBar As BarDonut ''柱筋类型
  Private MySys As SystemData.Datas ''所有参数
  Private OutLine As BeamData.OutLine ''外包柱框

  Private RebarNum As Integer

  Private m_MessageStr As String

  ''' <summary>
  ''' The constructor takes MySys from Xbar.数据 rather than from the BarDonut's own private field.
  ''' </summary>
  Public Sub New(ByVal Xbar As BarDonut)

    MyBase.New()

    DonutBar = Xbar
    Bars = Xbar.柱筋
    MySys = Xbar.数据.MySys
    OutLine = Xbar.外包柱框

    RebarNum = Xbar.箍筋内框.BoxNum
  End Sub

  Public Property MsgSTR() As String
    Get
      Return m_MessageStr
    End Get
    Set(ByVal Value As String)
      m_MessageStr = Value

    End Set
  End Property

  ''' <summary>
  ''' 梁筋参数标注:(外包梁框至分排分层处，延伸线（基点）终结于梁筋处。
  ''' 而不单标注第一排筋第一个/最后一个十字相交点)
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub GetDim(ByVal List As Entity.List)

    If TEST(324) Then
      Exit Sub
    End If

    Dim DimListY As Double
    ' The left dimension line sits at negative X, LeftL + LeftD0 left of the origin. The right
    ' line sits at the mirrored positive distance.
    DimListY = -OutLine.OutSec.LeftL - OutLine.OutSec.LeftD0 '左标注线
    Dim DimListX As Double
    DimListX = OutLine.OutSec.RightL + OutLine.OutSec.RightD0 ''右标注线

    Dim DimListYUP As Double


    ' The offset is four text heights, and the left call passes it negated. For example, a
    ' DimTextH of 0.35 gives an offset of 1.4 to the right and -1.4 to the left.
    DimListYUP = 4 * MySys.SetDWG.DimTextH
    ''注意（标注线？DimListYUP 上一层偏移的是竖向标注。）


    DimDonut(List, DonutBar.TopDeckTopSpace.DimXi, DonutBar.LowDeckLowSpace.DimXi) ''腹板宽标注

    ''垂直方向标注

    If OutLine.OutSec.LeftR1 < 0.001 Then ''左腋长不为０时不标注，此时腋长标筋
      ' This side is dimensioned only when its haunch length is below 0.001. Otherwise GetDonut
      ' has already moved the arm bars onto the web list.
      GetLeftWebSideBarDimV(DimListY, -DimListYUP, DonutBar.LowDeckLowSpace.BasePt, _
                            DonutBar.TopDeckLowSpace.BasePt, DonutBar.TopDeckTopSpace.BasePt, _
                             DonutBar.WebDonuts, MySys, List)
    End If

    If OutLine.OutSec.RightR1 < 0.001 Then ''右腋长不为０时不标注，此时腋长标筋
      GetRightWebSideBarDimV(DimListX, DimListYUP, DonutBar.LowDeckLowSpace.BasePt, _
                             DonutBar.TopDeckLowSpace.BasePt, DonutBar.TopDeckTopSpace.BasePt, _
                             DonutBar.WebDonuts, MySys, List)
    End If
  End Sub

  ''' <summary>
  ''' 标注横向梁腹板网筋排列 长度尺寸参照【腹板最左排筋左侧!】，最左排筋由中心向左偏移0.3调整为-0.15；
  ''' End-Reference to 【?腹板中线】.
  ''' </summary>
  ''' <param name="List"></param>
  ''' <param name="WebTopI"></param>
  ''' <param name="WebBottomI"></param>
  ''' <remarks></remarks>
  Private Sub DimDonut(ByVal List As Entity.List, ByVal WebTopI() As Double, ByVal WebBottomI() As Double)
    If TEST(328) Then
      Dim RNW1 As New Block.SectionIndex
      RNW1.RectangleSize = 2 '区域大小
      ' The hole size is divided by ScaleK. For example, a ScaleK of 10 gives 0.3 / 10 = 0.03.
      RNW1.MaxHoleDiameter = 0.3 / MySys.ScaleK '抽稀形成的空距离

      Dim Topline As Entity.Pline = OutLine.TopLine
      ' Both the top and bottom index lines are offset by 4.5 text heights from the outline.
      Dim TopD0 As Double = MySys.SetDWG.DimTextH * 4.5
      Dim DeckTopPtList As List(Of Entity.Point) = GetPts(DonutBar.TopDeckTopSpace.DeckSpace)

      RNW1.DimTopIndex(List, MySys, Topline, WebTopI, TopD0)

      Dim Bottomline As Entity.Pline = OutLine.BottomLine
      Dim BottomD0 As Double = MySys.SetDWG.DimTextH * 4.5
      Dim DeckBottomPtList As List(Of Entity.Point) = GetPts(DonutBar.LowDeckLowSpace.DeckSpace)

      RNW1.DimBottomIndex(List, MySys, Bottomline, WebBottomI, BottomD0)
    End If

  End Sub

  ''' <summary>
  ''' 绘制左腋筋标注
  ''' </summary>
  ''' <param name="X0"></param>
  ''' <param name="OffsetDX"></param>
  ''' <param name="LowLowBasePt"></param>
  ''' <param name="TopArmLowBasePt"></param>
  ''' <param name="TopTopBasePt"></param>
  ''' <remarks></remarks>
  Public Shared Sub GetLeftWebSideBarDimV(ByVal X0 As Double, ByVal OffsetDX As Double, _
                         ByVal LowLowBasePt As BasePt, ByVal TopArmLowBasePt As BasePt, ByVal TopTopBasePt As BasePt, _
                         ByVal WebDonut As DonutWeb, _
                         ByVal MySys As SystemData.Datas, ByVal List As Entity.List)
    ' Y values are collected bottom-up: the left low corner, the first left web point, the left
    ' web donut centres, the arm side point when a haunch base point is given, and the start of
    ' the top line. The buffer holds 1001 values, so more than 997 web centres would raise an
    ' index error.
    If TEST(332) Then Exit Sub

    Dim dimsV() As Entity.DimHV


    Dim Points(1000) As Double
    Dim J As Integer
    Dim I As Integer

    Points(J) = LowLowBasePt.OutLine.LeftLowCorner(1)
    J = J + 1
    Points(J) = LowLowBasePt.WebLeftPt1(0).Pt(1)
    J = J + 1

    Dim CList As List(Of Entity.Point) = WebDonut.WebLeftDonut(0)
    If CList Is Nothing Then
    Else
      For I = 0 To CList.Count - 1
        Points(J) = CList(I).Pt(1)
        J = J + 1
      Next

    End If

    If TopArmLowBasePt Is Nothing Then
    Else


      Points(J) = TopArmLowBasePt.LeftArmSidePt(1)
      J = J + 1


    End If

    Points(J) = TopTopBasePt.OutLine.TopLine.Pt1(1)
    J = J + 1

    ' The buffer is trimmed to the J values that were actually written.
    ReDim Preserve Points(J - 1)

    ' A tolerance of 0.001 is passed to RejectSame. FormatNumber returns a string, which Option
    ' Strict Off converts back to a Double rounded to three decimals.
    Points = Maths.Array.RejectSame(Points, 0.001)
    For I = 0 To UBound(Points)
      Points(I) = FormatNumber(Points(I), 3) '??截取数据引发精度问题。
    Next
    Call Maths.Array.MintoMax(Points)

    ' The dimensions are measured from the Y of the left low corner.
    Dim Hy As Double = LowLowBasePt.OutLine.LeftLowCorner(1)

    dimsV = Entity.DimHVGroup.GetDimV(Points, Hy, X0, OffsetDX, MySys, False, True)

    If dimsV IsNot Nothing Then
      For I = 0 To UBound(dimsV)
        List.HVdims.Add(dimsV(I))
      Next
    End If
  End Sub

  ''' <summary>
  ''' 绘制右腋筋标注
  ''' </summary>
  ''' <param name="X0"></param>
  ''' <param name="OffsetDX"></param>
  ''' <param name="LowLowBasePt"></param>
  ''' <param name="TopArmLowBasePt"></param>
  ''' <param name="TopTopBasePt"></param>
  ''' <remarks></remarks>
  Public Shared Sub GetRightWebSideBarDimV(ByVal X0 As Double, ByVal OffsetDX As Double, _
                         ByVal LowLowBasePt As BasePt, ByVal TopArmLowBasePt As BasePt, ByVal TopTopBasePt As BasePt, _
                         ByVal WebDonut As DonutWeb, _
                         ByVal MySys As SystemData.Datas, ByVal List As Entity.List)
    If TEST(336) Then Exit Sub

    Dim dimsV() As Entity.DimHV


    Dim Points(1000) As Double
    Dim J As Integer
    Dim I As Integer

    ' This mirrors the left version. It uses the last right web point, the last right web donut
    ' list and Pt2 of the top line, since GetDonut merges the right arm bars into that last list.
    Points(J) = LowLowBasePt.OutLine.RightLowCorner(1)
    J = J + 1
    Points(J) = LowLowBasePt.WebRightPt1(UBound(LowLowBasePt.WebRightPt1)).Pt(1)
    J = J + 1

    Dim CList As List(Of Entity.Point) = WebDonut.WebRightDonut(UBound(WebDonut.WebRightDonut))
    If CList Is Nothing Then
    Else
      For I = 0 To CList.Count - 1
        Points(J) = CList(I).Pt(1)
        J = J + 1
      Next
    End If

    If TopArmLowBasePt Is Nothing Then
    Else
      Points(J) = TopArmLowBasePt.RightArmSidePt(1)
      J = J + 1
    End If

    Points(J) = TopTopBasePt.OutLine.TopLine.Pt2(1)
    J = J + 1

    ReDim Preserve Points(J - 1)
    Points = Maths.Array.RejectSame(Points, 0.001)
    ' Unlike the left version, MintoMax runs here before the values are rounded to three decimals.
    Call Maths.Array.MintoMax(Points)
    For I = 0 To UBound(Points)
      Points(I) = FormatNumber(Points(I), 3) '??截取数据引发精度问题。
    Next

    ' The dimensions are measured from the Y of the right low corner.
    Dim Hy As Double = LowLowBasePt.OutLine.RightLowCorner(1)

    ' The resulting dimensions are added to List.HVdims only when GetDimV returns an array.
    dimsV = Entity.DimHVGroup.GetDimV(Points, Hy, X0, OffsetDX, MySys, False, True)

    If dimsV IsNot Nothing Then
      For I = 0 To UBound(dimsV)
        List.HVdims.Add(dimsV(I))
      Next
    End If
  End Sub
End Class
