Imports Entity
''' <summary>
''' Derives the inner outline of one box cell from the outer section outline, the top and bottom
''' slab data and the web list; cell Num lies between webs Num and Num+1. GetBoxLeftWebSide and
''' GetBoxRightWebSide do the base step: each finds a web's inner face and cuts it with the top line
''' lowered, and the bottom line raised, by slab thickness plus haunch depth. The chamfer methods
''' start from those web ends, and the corner and mid-line methods combine the chamfer results.
''' Every public method recomputes its web sides from its arguments, so no state is shared and no
''' call order is needed. Cell 0 and cell Web.Count-2 take the side haunch values and the outer webs
''' from the outline corners; other cells take the mid values and vertical webs.
''' </summary>
Public Class ForInLine

  '取得上封板中線與腹板內側交點線段
  Public Shared Function GetBoxTopMidLine(ByVal Num As Integer, ByVal OutSec As OutLine, _
         ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
         ByVal Web As List(Of WebSec)) As Entity.Line
    ' Only the inner end PtJ of each top chamfer is kept, and the chamfer subs ReDim their
    ' outputs, so Nothing can be passed for the unused point. The result spans the underside of
    ' the top slab between the two chamfers of cell Num.
    Dim PtI() As Double = Nothing, PtJ() As Double = Nothing
    GetTopLeftCharmferPts(Num, OutSec, TopSec, LowSec, Web, Nothing, PtI)
    GetTopRightCharmferPts(Num, OutSec, TopSec, LowSec, Web, Nothing, PtJ)
    Dim TopCenter As New Entity.Line
    TopCenter.Pt1 = PtI
    TopCenter.Pt2 = PtJ

    Return TopCenter
  End Function

  Public Shared Function GetBoxLowMidLine(ByVal Num As Integer, ByVal OutSec As OutLine, _
       ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
       ByVal Web As List(Of WebSec)) As Entity.Line
    ' Both bottom chamfer lines end at Pt2 on the top face of the bottom slab, so joining those
    ' ends gives the flat part of the bottom slab inside the cell.
    Dim LowLeft As Entity.Line = GetLowLeftCharmferLine(Num, OutSec, TopSec, LowSec, Web)
    Dim LowRight As Entity.Line = GetLowRightCharmferLine(Num, OutSec, TopSec, LowSec, Web)

    Dim LowMid As New Entity.Line
    LowMid.Pt1 = LowLeft.Pt2
    LowMid.Pt2 = LowRight.Pt2

    Return LowMid
  End Function

  '取得WebID=0封板左上角位置
  Public Shared Function GetBoxTopLeftCorner(ByVal Num As Integer, ByVal OutSec As OutLine, _
             ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
             ByVal Web As List(Of WebSec)) As Double()
    ' The left web side of cell Num is cut with the top line offset by TopSec.H, the slab
    ' underside, not at the haunch depth GetBoxLeftWebSide uses. This gives the corner the web
    ' face would reach without a chamfer. Both lines are extended first because the web side stops
    ' at the haunch.
    Dim BoxSideWebLine As Line = GetBoxLeftWebSide(Num, OutSec, TopSec, LowSec, Web)
    BoxSideWebLine = BoxSideWebLine.Extend(10, 10)

    Dim Dy As Double = TopSec.H
    Dim TopLine As Pline = OffSet.OffsetAtRight(OutSec.TopLine, Dy)
    TopLine = TopLine.Extend(100, 100)

    Dim TopLeft As Double() = Cross.GetIntersection(BoxSideWebLine, TopLine)

    Return TopLeft
  End Function

  '取得WebID=Web.Count-2封板右上位置
  Public Shared Function GetBoxTopRightCorner(ByVal Num As Integer, ByVal OutSec As OutLine, _
              ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
              ByVal Web As List(Of WebSec)) As Double()
    ' Mirrors GetBoxTopLeftCorner on the right web side of cell Num, which is the face of web
    ' Num+1.
    Dim BoxSideWebLine As Line = GetBoxRightWebSide(Num, OutSec, TopSec, LowSec, Web)
    BoxSideWebLine = BoxSideWebLine.Extend(10, 10)

    Dim Dy As Double = TopSec.H
    Dim TopLine As Pline = OffSet.OffsetAtRight(OutSec.TopLine, Dy)
    TopLine = TopLine.Extend(100, 100)

    Dim TopRight() As Double = Cross.GetIntersection(BoxSideWebLine, TopLine)
    Return TopRight
  End Function

  '取得WebID=0封板左下位置
  Public Shared Function GetBoxLowLeftCorner(ByVal Num As Integer, ByVal OutSec As OutLine, _
            ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
            ByVal Web As List(Of WebSec)) As Double()
    Dim BoxSideWebLine As Line = GetBoxLeftWebSide(Num, OutSec, TopSec, LowSec, Web)
    BoxSideWebLine = BoxSideWebLine.Extend(10, 10)

    ' The bottom corner cuts the extended left web side with the bottom line offset by LowSec.H,
    ' the top face of the bottom slab without the haunch.
    Dim Dy As Double = LowSec.H
    Dim BtmLine As Pline = OffSet.OffsetAtLeft(OutSec.BottomLine, Dy)
    BtmLine = BtmLine.Extend(100, 100)

    Dim BtmLeft() As Double = Cross.GetIntersection(BoxSideWebLine.Extend(10, 10), BtmLine)
    Return BtmLeft
  End Function

  '取得WebID=Web.Count-2封板右下位置
  Public Shared Function GetBoxLowRightCorner(ByVal Num As Integer, ByVal OutSec As OutLine, _
    ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
    ByVal Web As List(Of WebSec)) As Double()
    ' Mirrors GetBoxLowLeftCorner on the right web side.
    Dim BoxSideWebLine As Line = GetBoxRightWebSide(Num, OutSec, TopSec, LowSec, Web)
    BoxSideWebLine = BoxSideWebLine.Extend(10, 10)

    Dim Dy As Double = LowSec.H
    Dim BtmLine As Pline = OffSet.OffsetAtLeft(OutSec.BottomLine, Dy)
    BtmLine = BtmLine.Extend(100, 100)

    Dim BtmRight() As Double = Cross.GetIntersection(BoxSideWebLine.Extend(10, 10), BtmLine)
    Return BtmRight
  End Function

  Public Shared Function GetTopLeftCharmferLine(ByVal Num As Integer, ByVal OutSec As OutLine, _
            ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
            ByVal Web As List(Of WebSec)) As Entity.Line
    Dim PtI() As Double = Nothing, PtJ() As Double = Nothing

    ' PtI is the web end at haunch depth and PtJ the point on the slab underside, so the line runs
    ' from the web along the chamfer.
    GetTopLeftCharmferPts(Num, OutSec, TopSec, LowSec, Web, PtI, PtJ)

    Dim TopLeftLine As New Entity.Line
    TopLeftLine.Pt1 = PtI.Clone
    TopLeftLine.Pt2 = PtJ.Clone
    Return TopLeftLine
  End Function

  ''' <summary>
  ''' Mirrors GetTopLeftCharmferLine for the right chamfer, which runs from web Num+1 back into the
  ''' cell.
  ''' </summary>
  Public Shared Function GetTopRightCharmferLine(ByVal Num As Integer, ByVal OutSec As OutLine, _
            ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
            ByVal Web As List(Of WebSec)) As Entity.Line
    Dim PtI() As Double = Nothing, PtJ() As Double = Nothing

    GetTopRightCharmferPts(Num, OutSec, TopSec, LowSec, Web, PtI, PtJ)

    Dim TopRightLine As New Entity.Line
    TopRightLine.Pt1 = PtI.Clone
    TopRightLine.Pt2 = PtJ.Clone
    Return TopRightLine
  End Function

  '取得上封板左邊倒角位置
  Public Shared Sub GetTopLeftCharmferPts(ByVal Num As Integer, ByVal OutSec As OutLine, _
      ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
      ByVal Web As List(Of WebSec), ByRef PtI() As Double, ByRef PtJ() As Double)
    ' ReDim gives each point three slots, indexes 0 to 2. Only x and y are set, so the third slot
    ' stays 0.
    ReDim PtI(2)
    ReDim PtJ(2)
    Dim BoxSideWebLine As Line = GetBoxLeftWebSide(Num, OutSec, TopSec, LowSec, Web)

    Dim Dy As Double
    Dim Dx As Double

    ' Cell 0 uses the side chamfer values plus Hy; other cells use the mid values. This Dy matches
    ' the one in GetBoxLeftWebSide, so PtI lands at the web side's top end.
    If Num = 0 Then
      Dx = TopSec.SideDX
      Dy = -(TopSec.H + TopSec.SideDY + TopSec.Hy)
    Else
      Dx = TopSec.MidDX
      Dy = -(TopSec.H + TopSec.MidDY)
    End If

    Dim ExpandLine As Pline = OutSec.TopLine.MoveY(Dy)
    ExpandLine = ExpandLine.Extend(100, 100)

    '假設第一個點
    PtI(0) = BoxSideWebLine.Pt2(0)
    ' PtI takes its x from the web side's top end, then reads y back from the lowered top line at
    ' that x. Example: with TopSec.H 0.25, SideDY 0.1 and Hy 0.05, cell 0 lowers the top line by
    ' 0.4.
    PtI(1) = ExpandLine.GetMidYFromX(PtI(0))

    ' PtJ gets its y on the line lowered by TopSec.H alone, the slab underside.
    ExpandLine = OutSec.TopLine.MoveY(-TopSec.H)
    ExpandLine = ExpandLine.Extend(100, 100)

    ' PtJ moves Dx into the cell; with a web x of 1.2 and SideDX 0.3, PtJ x is 1.5.
    PtJ(0) = PtI(0) + Dx
    PtJ(1) = ExpandLine.GetMidYFromX(PtJ(0))

  End Sub

  '取得上封板右邊倒角位置
  Public Shared Sub GetTopRightCharmferPts(ByVal Num As Integer, ByVal OutSec As OutLine, _
      ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
      ByVal Web As List(Of WebSec), ByRef PtI() As Double, ByRef PtJ() As Double)
    ReDim PtI(2)
    ReDim PtJ(2)

    Dim BoxSideWebLine As Line = GetBoxRightWebSide(Num, OutSec, TopSec, LowSec, Web)

    Dim Dy As Double
    Dim Dx As Double

    ' The last cell, Num = Web.Count-2, borders the outer right web and takes the side values.
    If Num = Web.Count - 2 Then
      Dx = TopSec.SideDX
      Dy = -(TopSec.H + TopSec.SideDY + TopSec.Hy)
    Else
      Dx = TopSec.MidDX
      Dy = -(TopSec.H + TopSec.MidDY)
    End If

    Dim ExpandLine As Pline = OutSec.TopLine.MoveY(Dy)
    ExpandLine = ExpandLine.Extend(100, 100)

    '假設第一個點
    PtI(0) = BoxSideWebLine.Pt2(0)
    PtI(1) = ExpandLine.GetMidYFromX(PtI(0))

    ExpandLine = OutSec.TopLine.MoveY(-TopSec.H)
    ExpandLine = ExpandLine.Extend(100, 100)

    ' Dx is subtracted because the right web bounds the cell on its right, so the chamfer reaches
    ' leftwards into the cell.
    PtJ(0) = PtI(0) - Dx
    PtJ(1) = ExpandLine.GetMidYFromX(PtJ(0))

  End Sub

  '取得下斜坡板左邊倒角位置，用這位置與上封板形成剖面圖的梯形
  Public Shared Function GetLowLeftCharmferLine(ByVal Num As Integer, ByVal OutSec As OutLine, _
               ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
               ByVal Web As List(Of WebSec)) As Entity.Line
    Dim Dx As Double

    ' The bottom chamfer width is SideDX for cell 0 and MidDX for every other cell.
    If Num = 0 Then
      Dx = LowSec.SideDX
    Else
      Dx = LowSec.MidDX
    End If

    Dim LowOutLine As Pline = OutSec.BottomLine.Copy(False)

    ' Each point of the copied bottom line is raised by LowSec.H, giving the top face of the
    ' bottom slab without the haunch.
    For J As Integer = 0 To LowOutLine.Pts.Count - 1
      LowOutLine.Pts(J).Pt(1) = LowOutLine.Pts(J).Pt(1) + LowSec.H
    Next

    Dim BoxSideWebLine As Line = GetBoxLeftWebSide(Num, OutSec, TopSec, LowSec, Web)

    ' The web side is shifted sideways by Dx; moving both ends by the same x keeps its slope. Its
    ' crossing with the raised bottom line becomes the inner chamfer end. Pt1, the web side's
    ' lower end at haunch depth, is the other end.
    Dim ExpandWebLine As Line = BoxSideWebLine.Copy
    ExpandWebLine.Pt1(0) = BoxSideWebLine.Pt1(0) + Dx
    ExpandWebLine.Pt2(0) = BoxSideWebLine.Pt2(0) + Dx

    Dim LeftLine As New Entity.Line
    LeftLine.Pt1 = BoxSideWebLine.Pt1.Clone
    LeftLine.Pt2 = Cross.GetIntersection(ExpandWebLine.Extend(10, 10), LowOutLine.Extend(10, 10))

    Return LeftLine
  End Function

  '取得下斜坡板右邊倒角位置，用這位置與上封板形成剖面圖的梯形
  Public Shared Function GetLowRightCharmferLine(ByVal Num As Integer, ByVal OutSec As OutLine, _
               ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
               ByVal Web As List(Of WebSec)) As Entity.Line
    Dim Dx As Double

    ' The last cell takes SideDX because it borders the outer right web.
    If Num = Web.Count - 2 Then
      Dx = LowSec.SideDX
    Else
      Dx = LowSec.MidDX
    End If

    Dim LowOutLine As Pline = OutSec.BottomLine.Copy(False)

    For J As Integer = 0 To LowOutLine.Pts.Count - 1
      LowOutLine.Pts(J).Pt(1) = LowOutLine.Pts(J).Pt(1) + LowSec.H
    Next

    Dim BoxSideWebLine As Line = GetBoxRightWebSide(Num, OutSec, TopSec, LowSec, Web)

    Dim ExpandWebLine As Line = BoxSideWebLine.Copy
    ' The shift is to the left, into the cell, because the right web bounds the cell on that side.
    ExpandWebLine.Pt1(0) = BoxSideWebLine.Pt1(0) - Dx
    ExpandWebLine.Pt2(0) = BoxSideWebLine.Pt2(0) - Dx

    Dim RightLine As New Entity.Line
    RightLine.Pt1 = BoxSideWebLine.Pt1.Clone
    RightLine.Pt2 = Cross.GetIntersection(ExpandWebLine.Extend(10, 10), LowOutLine.Extend(10, 10))

    Return RightLine
  End Function

  '依proDataMng.BoxProData,BeamSec,Web資料推算封板左側與腹板交界位置
  Public Shared Function GetBoxLeftWebSide(ByVal Num As Integer, ByVal OutSec As OutLine, _
            ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
            ByVal Web As List(Of WebSec)) As Entity.Line

    Dim BoxLeftWebSide As New Entity.Line
    ' Any runtime error, for example an index outside Web, makes the function return Nothing
    ' instead of raising.
    On Error GoTo ErrRtn
    Dim WebCenterLine As New Entity.Line
    If Num = 0 Then

      WebCenterLine.Pt1 = OutSec.LeftLowCorner.Clone
      WebCenterLine.Pt2 = OutSec.LeftTopCorner.Clone
      ' For cell 0 the web is the outer left web, built from the outline's left low and top
      ' corners and offset right by the full Web(0).WebH.
      WebCenterLine = Entity.OffSet.OffsetAtRight(WebCenterLine, Web(Num).WebH)
    Else
      ' Interior webs are vertical, and the cell's left side is web Num's centre plus half its
      ' thickness. Example: ToBeamCenterD 3.0 and WebH 0.4 give x = 3.2.
      WebCenterLine.Pt1(0) = Web(Num).ToBeamCenterD + Web(Num).WebH / 2
      ' The fixed span from -100 to 100, lengthened by Extend, lets this vertical line cross both
      ' slab lines as long as the section lies inside it.
      WebCenterLine.Pt1(1) = -100
      WebCenterLine.Pt2(0) = WebCenterLine.Pt1(0)
      WebCenterLine.Pt2(1) = 100
    End If

    WebCenterLine = WebCenterLine.Extend(10, 10)

    Dim Dy As Double
    ' The top end sits on the top line lowered by slab thickness plus haunch depth, with Hy added
    ' only for cell 0.
    If Num = 0 Then
      Dy = -(TopSec.H + TopSec.SideDY + TopSec.Hy)
    Else
      Dy = -(TopSec.H + TopSec.MidDY)
    End If

    Dim ExpandLine As Pline = OutSec.TopLine.MoveY(Dy)
    ExpandLine = ExpandLine.Extend(100, 100)

    BoxLeftWebSide.Pt2 = Cross.GetIntersection(WebCenterLine, ExpandLine)

    ' The bottom end sits on the bottom line raised by bottom slab thickness plus the side or mid
    ' haunch depth.
    If Num = 0 Then
      Dy = LowSec.H + LowSec.SideDY
    Else
      Dy = LowSec.H + LowSec.MidDY
    End If

    Dim LowOutLine As Pline = OutSec.BottomLine.Copy

    For J As Integer = 0 To LowOutLine.Pts.Count - 1
      LowOutLine.Pts(J).Pt(1) = LowOutLine.Pts(J).Pt(1) + Dy
    Next

    LowOutLine = LowOutLine.Extend(10, 10)

    BoxLeftWebSide.Pt1 = Cross.GetIntersection(WebCenterLine, LowOutLine)

    Return BoxLeftWebSide

ErrRtn:
    Return Nothing
  End Function

  '依proDataMng.BoxProData,BeamSec,Web資料推算封板右側與腹板交界位置
  Public Shared Function GetBoxRightWebSide(ByVal Num As Integer, ByVal OutSec As OutLine, _
            ByVal TopSec As DataIO.DeckSecData, ByVal LowSec As DataIO.DeckSecData, _
            ByVal Web As List(Of WebSec)) As Entity.Line

    Dim BoxRightWebSide As New Entity.Line
    Dim WebCenterLine As New Entity.Line

    If Num = Web.Count - 2 Then

      WebCenterLine.Pt1 = OutSec.RightLowCorner.Clone
      WebCenterLine.Pt2 = OutSec.RightTopCorner.Clone
      ' The last cell's right side is the outer right web, built from the right corners and offset
      ' left by the full thickness of web Num+1.
      WebCenterLine = Entity.OffSet.OffsetAtLeft(WebCenterLine, Web(Num + 1).WebH)
    Else
      ' The right side of an interior cell is web Num+1's centre minus half its thickness.
      WebCenterLine.Pt1(0) = Web(Num + 1).ToBeamCenterD - Web(Num + 1).WebH / 2
      WebCenterLine.Pt1(1) = -100
      WebCenterLine.Pt2(0) = WebCenterLine.Pt1(0)
      WebCenterLine.Pt2(1) = 100
    End If

    WebCenterLine = WebCenterLine.Extend(10, 10)

    Dim Dy As Double
    ' The top depth for the right web side includes TopSec.Hy only for the last cell.
    If Num = Web.Count - 2 Then
      Dy = -(TopSec.H + TopSec.SideDY + TopSec.Hy)
    Else
      Dy = -(TopSec.H + TopSec.MidDY)
    End If

    Dim ExpandLine As Pline = OutSec.TopLine.MoveY(Dy)
    ExpandLine = ExpandLine.Extend(100, 100)

    BoxRightWebSide.Pt2 = Cross.GetIntersection(WebCenterLine, ExpandLine)

    If Num = Web.Count - 2 Then
      Dy = LowSec.H + LowSec.SideDY
    Else
      Dy = LowSec.H + LowSec.MidDY
    End If

    ' The copy is raised by LowSec.H plus the side or mid haunch depth before the web line is cut
    ' with it.
    Dim LowOutLine As Pline = OutSec.BottomLine.Copy(False)

    For J As Integer = 0 To LowOutLine.Pts.Count - 1
      LowOutLine.Pts(J).Pt(1) = LowOutLine.Pts(J).Pt(1) + Dy
    Next

    LowOutLine = LowOutLine.Extend(10, 10)

    BoxRightWebSide.Pt1 = Cross.GetIntersection(WebCenterLine, LowOutLine)

    Return BoxRightWebSide
  End Function

  '取得封板外形的腹板位置線
  Public Shared Function GetWebCenterLine(ByVal WebID As Integer, ByVal OutSec As OutLine, _
                  ByVal Web As List(Of WebSec)) As Entity.Line

    Dim WebCenterLine As New Entity.Line

    ' WebID indexes webs, not cells. Web 0 runs from the bottom line's Pt1 to the left top corner,
    ' and web Web.Count-1 runs from its Pt2 to the right top corner. The others are vertical at
    ' ToBeamCenterD.
    If WebID = 0 Then
      WebCenterLine.Pt1 = OutSec.BottomLine.Pt1.Clone
      WebCenterLine.Pt2 = OutSec.LeftTopCorner.Clone
    ElseIf WebID = Web.Count - 1 Then
      WebCenterLine.Pt1 = OutSec.BottomLine.Pt2.Clone
      WebCenterLine.Pt2 = OutSec.RightTopCorner.Clone
    Else
      WebCenterLine.Pt1(0) = Web(WebID).ToBeamCenterD
      WebCenterLine.Pt1(1) = -100
      WebCenterLine.Pt2(0) = Web(WebID).ToBeamCenterD
      WebCenterLine.Pt2(1) = 100
    End If

    Return WebCenterLine
  End Function

End Class
