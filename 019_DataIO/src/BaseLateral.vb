Imports Shape
Imports Entity
Imports Entity.Line

''' <summary>
''' Draws the front view of a pile cap in a frame where x = 0 is the centre of the cap bottom
''' and the cap bottom lies at y = -BaseHeight. The pile shapes, break symbols and bedding layer
''' are all drawn downward from that bottom line.
''' </summary>
Public Class BaseFront
    Public Size As DataBase
    Friend WithMPanel As System.Windows.Forms.Panel

    Sub New(ByVal Size As DataBase)
        Me.Size = Size
    End Sub
    ''' <summary>
    ''' Always returns a three-element origin (0, 0, 0).
    ''' </summary>
    Public ReadOnly Property BasePt() As Double()
        Get
            '形成基础平面图,当基础布置在路中时，基础形心选在路中左侧300mm高200mm处，当基础不在路中时，基础形心选在路中，距离路中200mm高200mm处
            Dim Pt(2) As Double
            Pt(0) = 0 '这个参数设置毫无意义
            Pt(1) = 0
            BasePt = Pt
        End Get
    End Property
    Private _PileLength As Double
    Public Property PileLength As Double
        Get
            Return _PileLength
        End Get
        Set(ByVal value As Double)
            _PileLength = value
        End Set
    End Property
    ''' <summary>
    ''' Front view uses the pile row X positions; BaseLateral overrides this, so every pile
    ''' method below serves both views.
    ''' </summary>
    Public Overridable ReadOnly Property PileCenterX As Double()
        Get
            Return Me.Size.PileRowX
        End Get
    End Property
    ''' <summary>
    ''' Builds a new BaseSolid on each call, converts its front straight lines to plines, then
    ''' appends its front plines; an array that is Nothing is skipped.
    ''' </summary>
    Public Overridable Function GeBasePlines() As List(Of Pline)
        Dim I As Integer
        Dim Solid As New BaseSolid(Size)

        Solid.GetSolid()

        Dim Xline() As Line = Solid.Solid.FrontXLine
        Dim Vline() As Pline = Solid.Solid.FrontVLine

        Dim Pls As New List(Of Pline)

        If Not Xline Is Nothing Then
            For I = 0 To UBound(Xline)
                Pls.Add(Xline(I).ToPline)
            Next
        End If

        If Not Vline Is Nothing Then
            For I = 0 To UBound(Vline)
                Pls.Add(Vline(I))
            Next
        End If

        Return Pls
    End Function
    ''' <summary>
    ''' Gives two plines per pile: the part embedded in the cap and the body, which runs from
    ''' the cap bottom down to PileHeight below it. The embedded part goes on the surface-line
    ''' layer, the body on the line layer.
    ''' </summary>
    Public Overridable Function GetPileOutLine(ByVal PileHeight As Double) As List(Of Pline)
        Dim R(4) As Double
        Dim I(4) As Double
        Dim J As Integer

        Dim Pl As Pline

        Dim Pls As New List(Of Pline)

        Dim XC() As Double = PileCenterX
        '路径点、桩孔坐标、桩坐标
        If Not XC Is Nothing Then
            ' Example: centres {-1.5, 1.5} give four plines in the order embed, body, embed,
            ' body.
            For J = 0 To UBound(XC)
                Pl = GetPileInPline(XC(J))
                Pl.Layer = "零型沉降_面线"
                Pls.Add(Pl)


                Pl = GetPileBodyPline(XC(J), PileHeight)
                Pl.Layer = "零型沉降_线"
                Pls.Add(Pl)
            Next
        End If
        Return Pls
    End Function
    ''' <summary>
    ''' Returns a closed rectangle for the bedding layer under the cap, wider than the cap
    ''' bottom by LayerToSide on each side. Example: BottomLengthX 6, LayerToSide 0.1,
    ''' BaseHeight 2 and LayerHeight 0.3 give x from -3.1 to 3.1 and y from -2 to -2.3.
    ''' </summary>
    Public Overridable Function GeLayerPline() As Pline
        Dim Pl As Pline
        Dim P As Point
        ' Layers thinner than 0.001 yield Nothing, so callers must check the result before
        ' using it.
        If Size.LayerHeight < 0.001 Then Return Nothing
        Pl = New Pline
        P = New Point
        P.Pt(0) = -Size.BottomLengthX / 2 - Size.LayerToSide
        P.Pt(1) = -Size.BaseHeight
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = Size.BottomLengthX / 2 + Size.LayerToSide
        P.Pt(1) = -Size.BaseHeight
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = Size.BottomLengthX / 2 + Size.LayerToSide
        P.Pt(1) = -Size.BaseHeight - Size.LayerHeight
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = -Size.BottomLengthX / 2 - Size.LayerToSide
        P.Pt(1) = -Size.BaseHeight - Size.LayerHeight
        Pl.Pts.Add(P)
        ' Adding the first point again closes the outline, which then has five points.
        Pl.Pts.Add(Pl.Pts(0))
        Return Pl
    End Function
    ''' <summary>
    ''' 根据最新的提速要求，增加梁的长度到增加BreakDistance的长度，只要对接受到的H做增加计算，其所
    ''' 对应的长度自动增加
    ''' </summary>
    Public Function GetTopBreakPLine(ByVal H As Double, ByVal AddTwoPart As Boolean, Optional ByVal BottomLayer As Double = 0) As List(Of Pline)
        Dim I As Integer
        Dim L As Integer
        Dim Arc As ArcSection
        Dim XC() As Double = PileCenterX
        Dim Pls As New List(Of Pline)
        ' The break symbol sits halfway down the pile; with BaseHeight 2 and H 4, Y is -4.
        Dim Y As Double = -Size.BaseHeight - H / 2
        Dim Y2 As Double = -Size.BaseHeight - H / 2 + 0.1 * Size.PileDiameter
        Dim Y3 As Double = -Size.BaseHeight - H / 2 - 0.1 * Size.PileDiameter
        Dim Pl As Pline
        ' With PileNum 0 nothing is drawn; otherwise the loop covers every centre in
        ' PileCenterX.
        If Size.PileNum > 0 Then
            For I = 0 To UBound(XC)
                ' The embedded outline ends BottomLayer below the cap bottom, the same depth
                ' at which the body outline starts, so the two meet.
                Pl = GetPileInPline(XC(I), BottomLayer)
                Pl.Layer = "挖孔桩_面线"
                Pls.Add(Pl)
                ' The break arc is centred on the pile at the break height and sized by the
                ' pile diameter; its gap is D/15, so D = 1.5 gives 0.1.
                Arc = New ArcSection(XC(I), Y, Size.PileDiameter)
                Arc.Gap = Size.PileDiameter / 15
                Arc.GetPLine()

                Pl = Arc.TopHalfPline.Copy
                Pl.Layer = "上表面半圆Z向"
                Pls.Add(Pl)

                Pl = Arc.TopWholePline.Copy
                Pl.Layer = "上表面半圆Z向全"
                Pls.Add(Pl)
                '求的线段P5、P6坐标
                Dim PL2 As Pline = GetPileBodyPline(XC(I), H, BottomLayer)
                ' The body outline is trimmed against the extended top break curve, and every
                ' returned piece goes on the top straight-segment layer.
                Dim Pls2() As Pline = GetMultpTrim.MultipleTrimRight(PL2, Arc.TopWholePline.Extend(1, 1), False)
                For L = 0 To UBound(Pls2)
                    Pls2(L).Layer = "上表面直线段"
                    Pls.Add(Pls2(L))
                Next
                ' When AddTwoPart is set, the lower half of the symbol is added and the same
                ' body outline is trimmed against it from the other side.
                If AddTwoPart Then
                    Pl = Arc.LowHalfPline.Copy
                    Pl.Layer = "下表面半圆Z向"
                    Pls.Add(Pl)

                    Pl = Arc.LowWholePline.Copy
                    Pl.Layer = "下表面半圆Z向全"
                    Pls.Add(Pl)

                    Pls2 = GetMultpTrim.MultipleTrimLeft(PL2, Arc.LowWholePline.Extend(1, 1), False)
                    If Not Pls2 Is Nothing Then
                        For L = 0 To UBound(Pls2)
                            Pls2(L).Layer = "下表面直线段"
                            Pls.Add(Pls2(L))
                        Next
                    End If
                End If
            Next
        End If
        Return Pls
    End Function
    ''' <summary>
    ''' Open U shape, as wide as the pile, from Y below the cap bottom up to PileIn above it.
    ''' Example: X 1.5, diameter 1, BaseHeight 2, PileIn 0.1 and Y 0 give (1,-2), (1,-1.9),
    ''' (2,-1.9), (2,-2).
    ''' </summary>
    Private Function GetPileInPline(ByVal X As Double, Optional ByVal Y As Double = 0) As Pline
        Dim P As Point
        Dim Pl As Pline = New Pline
        P = New Point
        P.Pt(0) = X - Size.PileDiameter / 2
        P.Pt(1) = -Size.BaseHeight - Y
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = X - Size.PileDiameter / 2
        P.Pt(1) = -Size.BaseHeight + Size.PileIn
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = X + Size.PileDiameter / 2
        P.Pt(1) = -Size.BaseHeight + Size.PileIn
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = X + Size.PileDiameter / 2
        P.Pt(1) = -Size.BaseHeight - Y
        Pl.Pts.Add(P)
        ' GetPileOutLine replaces this layer with its own after the call.
        Pl.Layer = "挖孔桩_面线"
        Return Pl
    End Function
    ''' <summary>
    ''' Open U shape, as wide as the pile, from Y below the cap bottom down to H below it, with
    ''' the opening at the top; X 1.5, diameter 1, BaseHeight 2 and H 4 end at y = -6.
    ''' </summary>
    Private Function GetPileBodyPline(ByVal X As Double, ByVal H As Double, Optional ByVal Y As Double = 0) As Pline
        Dim P As Point
        Dim Pl As Pline = New Pline
        P = New Point
        P.Pt(0) = X - Size.PileDiameter / 2
        P.Pt(1) = -Size.BaseHeight - Y
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = X - Size.PileDiameter / 2
        P.Pt(1) = -Size.BaseHeight - H
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = X + Size.PileDiameter / 2
        P.Pt(1) = -Size.BaseHeight - H
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = X + Size.PileDiameter / 2
        P.Pt(1) = -Size.BaseHeight - Y
        Pl.Pts.Add(P)
        Return Pl
    End Function
End Class
''' <summary>
''' Side view that reuses every BaseFront drawing method, swapping in the pile column positions,
''' the lateral cap lines and the cap's Y width.
''' </summary>
Public Class BaseLateral
    Inherits BaseFront

    Sub New(ByVal Size As DataBase)
        MyBase.New(Size)
    End Sub
    Public Overrides ReadOnly Property PileCenterX As Double()
        Get
            Return Me.Size.PileColumnY
        End Get
    End Property
    ''' <summary>
    ''' Same assembly as the front view but from the lateral lines; both arrays are looped over
    ''' directly.
    ''' </summary>
    Public Overrides Function GeBasePlines() As List(Of Pline)
        Dim I As Integer
        Dim Solid As New BaseSolid(Size)
        Solid.GetSolid()
        Dim Xline() As Line = Solid.Solid.LateralXLine
        Dim Vline() As Pline = Solid.Solid.LateralVLine

        Dim Pls As New List(Of Pline)

        For I = 0 To UBound(Xline)
            Pls.Add(Xline(I).ToPline)
        Next

        For I = 0 To UBound(Vline)
            Pls.Add(Vline(I))
        Next
        Return Pls
    End Function
    ''' <summary>
    ''' Same closed rectangle as the front view, sized from BottomWidthY instead of
    ''' BottomLengthX.
    ''' </summary>
    Public Overrides Function GeLayerPline() As Pline
        Dim Pl As Pline
        Dim P As Point
        If Size.LayerHeight < 0.001 Then Return Nothing
        Pl = New Pline
        P = New Point
        P.Pt(0) = -Size.BottomWidthY / 2 - Size.LayerToSide
        P.Pt(1) = -Size.BaseHeight
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = Size.BottomWidthY / 2 + Size.LayerToSide
        P.Pt(1) = -Size.BaseHeight
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = Size.BottomWidthY / 2 + Size.LayerToSide
        P.Pt(1) = -Size.BaseHeight - Size.LayerHeight
        Pl.Pts.Add(P)
        P = New Point
        P.Pt(0) = -Size.BottomWidthY / 2 - Size.LayerToSide
        P.Pt(1) = -Size.BaseHeight - Size.LayerHeight
        Pl.Pts.Add(P)
        Pl.Pts.Add(Pl.Pts(0))
        Return Pl
    End Function
End Class
