Imports Entity.OffSet
Imports Entity.Cross
Imports DataIO
''' <summary>
''' Shared helpers that place one web's faces, chamfers and inner corners in section coordinates.
''' The x position is measured from the beam centre through Web.ToBeamCenterD. The top and bottom
''' plate thicknesses come from TopSec.H and LowSec.H.
''' </summary>
Public Class MidWebLine
    Public Shared Function GetWebTopLeftCorner(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Double()
        Dim WebLeft As Entity.Line = MidWebLine.GetWebLeftWebSide(OutSec, TopSec, LowSec, Web)
        ' The web face is lengthened by 10 at each end and the offset deck line by 100, so that
        ' Cross.GetIntersection still finds a crossing when the trimmed ends stop short of each
        ' other.
        WebLeft = WebLeft.Extend(10, 10)
        Dim CorH As Double
        CorH = TopSec.H
        ' The corner lies where the left face meets the top line offset by the top plate thickness
        ' TopSec.H.
        Dim LTop As Entity.Pline = OffsetAtRight(OutSec.TopLine, CorH)
        LTop = LTop.Extend(100, 100)

        Dim Cor As Double()
        Cor = Cross.GetIntersection(WebLeft, LTop)
        Return Cor
    End Function

    Public Shared Function GetWebTopRightCorner(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Double()

        ' Mirrors GetWebTopLeftCorner, but uses the right web face at ToBeamCenterD + WebH/2.
        Dim WebRight As Entity.Line = MidWebLine.GetWebRightWebSide(OutSec, TopSec, LowSec, Web)
        WebRight = WebRight.Extend(10, 10)

        Dim CorH As Double
        CorH = TopSec.H
        Dim LTop As Entity.Pline = OffsetAtRight(OutSec.TopLine, CorH)
        LTop = LTop.Extend(100, 100)


        Dim Cor As Double()
        Cor = Cross.GetIntersection(WebRight, LTop)
        Return Cor
    End Function

    Public Shared Function GetWebLowLeftCorner(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Double()

        Dim WebLeft As Entity.Line = MidWebLine.GetWebLeftWebSide(OutSec, TopSec, LowSec, Web)
        WebLeft = WebLeft.Extend(10, 10)

        Dim CorH As Double
        CorH = LowSec.H
        ' The lower corners use the bottom line offset with OffsetAtLeft by the bottom plate
        ' thickness LowSec.H, in place of the top line.
        Dim LTop As Entity.Pline = OffsetAtLeft(OutSec.BottomLine, CorH)
        LTop = LTop.Extend(100, 100)

        Dim Cor As Double()
        Cor = Cross.GetIntersection(WebLeft, LTop)
        Return Cor
    End Function

    Public Shared Function GetWebLowRightCorner(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Double()
        Dim WebRight As Entity.Line = MidWebLine.GetWebRightWebSide(OutSec, TopSec, LowSec, Web)
        WebRight = WebRight.Extend(10, 10)

        Dim CorH As Double
        CorH = LowSec.H
        ' Same bottom offset as GetWebLowLeftCorner, met by the right web face instead of the
        ' left.
        Dim LTop As Entity.Pline = OffsetAtLeft(OutSec.BottomLine, CorH)
        LTop = LTop.Extend(100, 100)

        Dim Cor As Double()
        Cor = Cross.GetIntersection(WebRight, LTop)
        Return Cor
    End Function

    Public Shared Function GetWebTopLeftCharmferLine(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Entity.Line
        Dim Pt1() As Double, Pt2() As Double
        Dim WebRight As Entity.Line = MidWebLine.GetWebLeftWebSide(OutSec, TopSec, LowSec, Web)
        Dim CorH As Double
        ' Pt1 sits on the top line lowered by H + MidDY, and Pt2 on the top line lowered only by
        ' H, so the chamfer rises MidDY over a run of MidDX away from the web. Example: face x 2.8,
        ' H 0.25, MidDY 0.1, MidDX 0.5 and a flat top at y 0 give Pt1 (2.8, -0.35) and Pt2 (2.3,
        ' -0.25).
        CorH = -(TopSec.H + TopSec.MidDY)
        Dim LTop As Entity.Pline = OutSec.TopLine.MoveY(CorH)
        LTop = LTop.Extend(100, 100)

        ' Each point is sized as a three-element coordinate array.
        ReDim Pt1(2)
        ReDim Pt2(2)

        'Pt1 Close to WebRight

        Pt1(0) = WebRight.Pt2(0)
        ' Pt1 takes the x of the face's upper end, which GetWebLeftWebSide already trimmed to this
        ' same lowered line.
        Pt1(1) = LTop.GetMidYFromX(Pt1(0))

        LTop = OutSec.TopLine.MoveY(-TopSec.H)
        LTop = LTop.Extend(100, 100)
        Pt2(0) = Pt1(0) - TopSec.MidDX
        Pt2(1) = LTop.GetMidYFromX(Pt2(0))

        Dim Pline As New Entity.Line
        ' The clones give the returned line arrays of its own, so later edits to Pt1 or Pt2 do not
        ' reach it.
        Pline.Pt1 = Pt1.Clone
        Pline.Pt2 = Pt2.Clone
        Return Pline
    End Function

    Public Shared Function GetWebTopRightCharmferLine(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Entity.Line
        Dim Pt1() As Double, Pt2() As Double
        Dim WebRight As Entity.Line = MidWebLine.GetWebRightWebSide(OutSec, TopSec, LowSec, Web)
        Dim CorH As Double
        ' Mirror of the left chamfer: Pt1 starts at the right face's upper end, and Pt2 steps
        ' MidDX toward positive x.
        CorH = -(TopSec.H + TopSec.MidDY)

        ReDim Pt1(2)
        ReDim Pt2(2)

        Dim LTop As Entity.Pline = OutSec.TopLine.MoveY(CorH)
        LTop = LTop.Extend(100, 100)
        'Pt1 Close to WebRight
        Pt1(0) = WebRight.Pt2(0)
        Pt1(1) = LTop.GetMidYFromX(Pt1(0))

        LTop = OutSec.TopLine.MoveY(-TopSec.H)
        LTop = LTop.Extend(100, 100)
        Pt2(0) = Pt1(0) + TopSec.MidDX
        Pt2(1) = LTop.GetMidYFromX(Pt2(0))

        Dim Pline As New Entity.Line
        Pline.Pt1 = Pt1.Clone
        Pline.Pt2 = Pt2.Clone
        Return Pline
    End Function

    Public Shared Function GetWebLowLeftCharmferLine(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Entity.Line

        Dim WebLeft As Entity.Line = MidWebLine.GetWebLeftWebSide(OutSec, TopSec, LowSec, Web)
        ' The bottom line is copied before its ends are raised by LowSec.H, so OutSec.BottomLine
        ' itself is left unchanged.
        Dim LTop As Entity.Pline = OutSec.BottomLine.Copy(False)
        LTop.Pt1(1) = LTop.Pt1(1) + LowSec.H
        LTop.Pt2(1) = LTop.Pt2(1) + LowSec.H

        Dim cLine As New Entity.Line
        ' The chamfer starts at the face's lower end, which GetWebLeftWebSide placed on the bottom
        ' line raised by H + MidDY. It ends MidDX toward negative x on the line raised only by H.
        cLine.Pt1 = WebLeft.Pt1.Clone

        cLine.Pt2(0) = cLine.Pt1(0) - LowSec.MidDX
        cLine.Pt2(1) = LTop.GetMidYFromX(cLine.Pt2(0))
        Return cLine
    End Function

    Public Shared Function GetWebLowRightCharmferLine(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Entity.Line

        Dim WebRight As Entity.Line = MidWebLine.GetWebRightWebSide(OutSec, TopSec, LowSec, Web)
        Dim LTop As Entity.Pline = OutSec.BottomLine.Copy(False)
        LTop.Pt1(1) = LTop.Pt1(1) + LowSec.H
        LTop.Pt2(1) = LTop.Pt2(1) + LowSec.H

        Dim cLine As New Entity.Line
        cLine.Pt1 = WebRight.Pt1.Clone
        ' Mirror of the left side: the lower chamfer runs MidDX toward positive x.
        cLine.Pt2(0) = cLine.Pt1(0) + LowSec.MidDX
        cLine.Pt2(1) = LTop.GetMidYFromX(cLine.Pt2(0))
        Return cLine
    End Function

    Public Shared Function GetWebCenterLine(ByVal OutSec As OutLine, ByVal Web As WebSec) As Entity.Line

        ' A plain vertical line at ToBeamCenterD, spanning y from -100 to 100. The outline does
        ' not trim it.
        Dim WebLine As New Entity.Line
        WebLine.Pt1(0) = Web.ToBeamCenterD
        WebLine.Pt1(1) = -100
        WebLine.Pt2(0) = Web.ToBeamCenterD
        WebLine.Pt2(1) = 100


        Return WebLine

    End Function

    Public Shared Function GetWebLeftWebSide(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Entity.Line

        Dim WebLeft As New Entity.Line
        ' The face x is the web centre minus half the web width. For example, 3.0 - 0.4 / 2 gives
        ' 2.8.
        WebLeft.Pt1(0) = Web.ToBeamCenterD - Web.WebH / 2
        WebLeft.Pt1(1) = -100
        WebLeft.Pt2(0) = WebLeft.Pt1(0)
        WebLeft.Pt2(1) = 100

        Dim CorH As Double
        ' The face is trimmed to end exactly where the chamfers start. Pt2 goes onto the top line
        ' lowered by TopSec.H + TopSec.MidDY, and Pt1 onto the bottom line raised by LowSec.H +
        ' LowSec.MidDY.
        CorH = -(TopSec.H + TopSec.MidDY)
        Dim LTop As Entity.Pline = OutSec.TopLine.MoveY(CorH)
        LTop = LTop.Extend(100, 100)
        WebLeft = WebLeft.Extend(10, 10)
        WebLeft.Pt2 = Cross.GetIntersection(WebLeft, LTop)

        Dim LLow As Entity.Pline = OutSec.BottomLine.Extend(10, 10)

        LLow.Pt1(1) = LLow.Pt1(1) + LowSec.H + LowSec.MidDY
        LLow.Pt2(1) = LLow.Pt2(1) + LowSec.H + LowSec.MidDY
        LLow = LLow.Extend(10, 10)
        ' This sets the lower end, on the raised bottom line.
        WebLeft.Pt1 = Cross.GetIntersection(WebLeft, LLow)
        Return WebLeft
    End Function

    Public Shared Function GetWebRightWebSide(ByVal OutSec As OutLine, ByVal TopSec As DeckSecData, ByVal LowSec As DeckSecData, ByVal Web As WebSec) As Entity.Line

        Dim WebRight As New Entity.Line
        ' The right face x is the web centre plus half the web width. For example, 3.0 + 0.4 / 2
        ' gives 3.2.
        WebRight.Pt1(0) = Web.ToBeamCenterD + Web.WebH / 2
        WebRight.Pt1(1) = -100
        WebRight.Pt2(0) = WebRight.Pt1(0)
        WebRight.Pt2(1) = 100
        WebRight = WebRight.Extend(10, 10)

        Dim CorH As Double
        CorH = -(TopSec.H + TopSec.MidDY)
        Dim LTop As Entity.Pline = OutSec.TopLine.MoveY(CorH)
        LTop = LTop.Extend(100, 100)

        WebRight.Pt2 = Cross.GetIntersection(WebRight, LTop)

        Dim LLow As Entity.Pline = OutSec.BottomLine.Copy(False)

        LLow.Pt1(1) = LLow.Pt1(1) + LowSec.H + LowSec.MidDY
        LLow.Pt2(1) = LLow.Pt2(1) + LowSec.H + LowSec.MidDY
        LLow = LLow.Extend(10, 10)
        ' The lower end is trimmed the same way as GetWebLeftWebSide does it.
        WebRight.Pt1 = Cross.GetIntersection(WebRight, LLow)
        Return WebRight
    End Function


    Public Shared Function GetLeftWebCenterLine(ByVal OutSec As OutLine) As Entity.Line

        Dim Line As New Entity.Line
        ' Runs along the outer outline's left edge, from the start of BottomLine to LeftTopCorner,
        ' with no plate-thickness offset.
        Line.Pt1 = OutSec.BottomLine.Pt1.Clone
        Line.Pt2 = OutSec.LeftTopCorner.Clone
        Return Line

    End Function

    Public Shared Function GetRightWebCenterLine(ByVal OutSec As OutLine) As Entity.Line

        Dim Line As New Entity.Line
        ' Right-edge counterpart, from the end of BottomLine to RightTopCorner.
        Line.Pt1 = OutSec.BottomLine.Pt2.Clone
        Line.Pt2 = OutSec.RightTopCorner.Clone
        Return Line

    End Function

End Class
