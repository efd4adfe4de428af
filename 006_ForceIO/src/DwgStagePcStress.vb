Imports ElementForce
''' <summary>
''' Draws the stage results as two panels of the same title, one for force component 0 and one for
''' component 1, on the drawing shared with the base class.
''' </summary>
Public Class DwgStagePcStress
    Inherits DwgForce

    Sub New(EleData As DataElement, Eles As List(Of Element2D), List As Entity.List)
        MyBase.New(EleData, Eles, List)
    End Sub

    ''' <summary>
    ''' Overrides the base-class value with the constant 1.
    ''' </summary>
    Public Overrides ReadOnly Property SignFj As Short
        Get
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' Both panels use the base-class BaseY0 as their vertical origin, so they sit on one row.
    ''' </summary>
    Public Overrides Sub Drawing(StageID As String, ForceID As String, Force As List(Of Force))
        Dim PosL(2) As Double
        Dim NameID As String
        Dim X0 As Double
        Dim Y0 As Double
        Y0 = BaseY0
        X0 = 0
        PosL(0) = X0 + MaxX / 2
        PosL(1) = Y0 + MaxY + 25
        ' Both panels get the same title text, so they are told apart only by their position.
        NameID = StageID & "--" & ForceID & "--正截面强度(设计值)"
        DrawingTitle(PosL, NameID, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        ' Component index 0 is drawn here and index 1 in the second panel; the trailing 0 is
        ' passed unchanged to DrawMemberForces in both panels.
        DrawMemberForces(X0, Y0, Force, 0, True, True, 0)

        ' Starting the second panel at MaxX + 20 leaves a 20-unit gap after the first model
        ' outline, whose width is MaxX.
        X0 = Me.MaxX + 20
        PosL(0) = X0 + MaxX / 2
        PosL(1) = Y0 + MaxY + 25
        NameID = StageID & "--" & ForceID & "--正截面强度(设计值)"
        DrawingTitle(PosL, NameID, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        DrawMemberForces(X0, Y0, Force, 1, True, True, 0)
    End Sub
    ''' <summary>
    ''' Lays out the same two panels as Drawing, but stacked in a column that starts at the given
    ''' origin, with titles centred at X0 + CenterX instead of at half of MaxX.
    ''' </summary>
    Public Overrides Sub GetGraph(StageID As String, ForceID As String, Force As List(Of Force), X0 As Double, Y0 As Double, CenterX As Double)
        Dim PosL(2) As Double
        Dim NameID As String
        PosL(0) = X0 + CenterX
        ' Each title sits 9 units above its panel's origin.
        PosL(1) = Y0 + 9
        NameID = StageID & "--" & ForceID & "--正截面强度(设计值)"
        DrawingTitle(PosL, NameID, True, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        DrawMemberForces(X0, Y0, Force, 0, True, True, 0)

        PosL(0) = X0 + CenterX
        ' The second panel is 20 units below the first, so with Y0 = 100 the titles land at 109
        ' and 89.
        PosL(1) = Y0 + 9 - 20
        NameID = StageID & "--" & ForceID & "--正截面强度(设计值)"
        DrawingTitle(PosL, NameID, True, _entityList)
        DrawingElement(0.5, False, False, X0, Y0 - 20)
        DrawMemberForces(X0, Y0 - 20, Force, 1, True, True, 0)
    End Sub
End Class

''' <summary>
''' Compares design forces with section values for one force component and draws the maximum case on
''' the left and the minimum case on the right.
''' </summary>
Public Class DwgStengthM
    Inherits DwgForce


    Sub New(EleData As DataElement, Eles As List(Of Element2D), List As Entity.List)
        MyBase.New(EleData, Eles, List)
    End Sub
    ''' <summary>
    ''' BaseY0 here is a parameter, so it takes the place of the inherited value of the same name;
    ''' fID selects the component and must be 0, 1 or 2 to index Fs and the force arrays.
    ''' </summary>
    Public Sub DrawingStrength(Text As String, EleF As List(Of Force), fID As Integer, BaseY0 As Double)
        Dim Fs() As String = {"Fx", "Fy", "M"}
        Dim Fx As Force
        Dim FF As List(Of Force)
        Dim i As Integer
        Dim maxSum As Double
        Dim FScale As Double
        Dim PosL(2) As Double
        Dim NameID As String
        Dim X0 As Double
        Dim Y0 As Double
        X0 = 0
        Y0 = BaseY0
        PosL(0) = X0 + MaxX / 2
        PosL(1) = Y0 + MaxY + 13
        NameID = Text & "-" & Fs(fID)
        DrawingTitle(PosL, NameID, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        '截面承载能力
        maxSum = 0
        ' The first pass builds the products of force, K factor, FAIc and Y0 at both member ends,
        ' and tracks the largest magnitude seen.
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ' ReDim gives three slots per end; only slot fID is set, so the other two components
            ' stay 0.
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            ' Example: MaxFi = 200, MaxKi = 1.5, FAIc = 0.9 and Y0 = 1.1 give 200 × 1.5 × 0.9 ×
            ' 1.1 = 297.
            Fx.Fi(fID) = EleF(i).MaxFi(fID) * EleF(i).MaxKi * EleF(i).FAIc * EleF(i).Y0
            Fx.Fj(fID) = EleF(i).MaxFj(fID) * EleF(i).MaxKj * EleF(i).FAIc * EleF(i).Y0
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            ' maxSum covers both the raw forces and the products, so both curves in this panel fit
            ' within ForceScaleK.
            maxSum = Math.Max(maxSum, Math.Abs(EleF(i).MaxFi(fID)))
            maxSum = Math.Max(maxSum, Math.Abs(EleF(i).MaxFj(fID)))
            maxSum = Math.Max(maxSum, Math.Abs(Fx.Fi(fID)))
            maxSum = Math.Max(maxSum, Math.Abs(Fx.Fj(fID)))
            FF.Add(Fx)
        Next
        ' If every value is zero, maxSum stays 0 and FScale falls back to ForceScaleK.
        If maxSum > 0 Then FScale = Me.ForceScaleK / maxSum Else FScale = Me.ForceScaleK
        DrawMemberForces(X0, Y0, FF, fID, True, True, FScale)
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            Fx.Fi(fID) = EleF(i).MaxFi(fID)
            Fx.Fj(fID) = EleF(i).MaxFj(fID)
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            FF.Add(Fx)
        Next
        ' The raw maximum forces are drawn over the same panel with the same FScale and with the
        ' two flags off.
        DrawMemberForces(X0, Y0, FF, fID, False, False, FScale)
        ' The minimum panel starts 10 units to the right of the first model outline.
        X0 = Me.MaxX + 10
        PosL(0) = X0 + MaxX / 2
        PosL(1) = Y0 + MaxY + 13
        NameID = Text & "-" & Fs(fID)
        DrawingTitle(PosL, NameID, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        FF = New List(Of Force)
        ' maxSum is reset here, so the minimum panel gets its own scale, independent of the
        ' maximum panel.
        maxSum = 0
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            ' These products use the minimum forces with MinKi and MinKj, together with the same
            ' FAIc and Y0.
            Fx.Fi(fID) = EleF(i).MinFi(fID) * EleF(i).MinKi * EleF(i).FAIc * EleF(i).Y0
            Fx.Fj(fID) = EleF(i).MinFj(fID) * EleF(i).MinKj * EleF(i).FAIc * EleF(i).Y0
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            maxSum = Math.Max(maxSum, Math.Abs(EleF(i).MinFi(fID)))
            maxSum = Math.Max(maxSum, Math.Abs(EleF(i).MinFj(fID)))
            maxSum = Math.Max(maxSum, Math.Abs(Fx.Fi(fID)))
            maxSum = Math.Max(maxSum, Math.Abs(Fx.Fj(fID)))
            FF.Add(Fx)
        Next
        ' Recomputed from the minimum values only.
        If maxSum > 0 Then FScale = Me.ForceScaleK / maxSum Else FScale = Me.ForceScaleK
        DrawMemberForces(X0, Y0, FF, fID, True, True, FScale)
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            Fx.Fi(fID) = EleF(i).MinFi(fID)
            Fx.Fj(fID) = EleF(i).MinFj(fID)
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            FF.Add(Fx)
        Next
        ' The raw minimum forces are drawn last, over the products, with the same FScale.
        DrawMemberForces(X0, Y0, FF, fID, False, False, FScale)
    End Sub
    ''' <summary>
    ''' Draws the design forces beside the section values MaxKi/MaxKj and MinKi/MinKj, which are
    ''' drawn directly, not multiplied by any factor.
    ''' </summary>
    Public Sub DrawingSum(Text As String, EleF As List(Of Force), fID As Integer, BaseY0 As Double)
        Dim Fs() As String = {"Fx", "Fy", "M"}
        Dim Fx As Force
        Dim FF As List(Of Force)
        Dim i As Integer
        Dim maxSum As Double
        Dim FScale As Double
        Dim PosL(2) As Double
        Dim NameID As String
        Dim X0 As Double
        Dim Y0 As Double
        X0 = 0
        Y0 = BaseY0
        PosL(0) = X0 + MaxX / 2
        PosL(1) = Y0 + MaxY + 13
        NameID = Text & "-" & Fs(fID)
        DrawingTitle(PosL, NameID, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        '截面承载能力
        FF = New List(Of Force)
        ' maxSum is never reset, so it is built from the maximum forces alone and then also sets
        ' the scale for the minimum panel.
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            Fx.Fi(fID) = EleF(i).MaxFi(fID)
            Fx.Fj(fID) = EleF(i).MaxFj(fID)
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            maxSum = Math.Max(maxSum, Math.Abs(Fx.Fi(fID)))
            maxSum = Math.Max(maxSum, Math.Abs(Fx.Fj(fID)))
            FF.Add(Fx)
        Next
        ' FScale is derived from the maximum forces only, and every later call in this method
        ' reuses it.
        If maxSum > 0 Then FScale = Me.ForceScaleK / maxSum Else FScale = Me.ForceScaleK
        DrawMemberForces(X0, Y0, FF, fID, True, True, FScale)
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            ' Values above twice the largest force are clipped to 2 × maxSum so a very large
            ' capacity cannot run off the panel.
            Fx.Fi(fID) = Math.Min(EleF(i).MaxKi, 2 * maxSum)
            Fx.Fj(fID) = Math.Min(EleF(i).MaxKj, 2 * maxSum)
            ' The member goes on the named layer only when both ends exceed the limit. Example:
            ' maxSum = 500 and MaxKi = 1500, MaxKj = 1200 give 1000 at both ends and the layer is
            ' set. With MaxKj = 800 the ends are 1000 and 800 and Layer stays Nothing.
            If EleF(i).MaxKi > 2 * maxSum And EleF(i).MaxKj > 2 * maxSum Then
                Fx.Layer = "彩蓝"
            Else
                Fx.Layer = Nothing
            End If
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            FF.Add(Fx)
        Next

        ' The clipped values are drawn over the force curve with the flags off.
        DrawMemberForces(X0, Y0, FF, fID, False, False, FScale)
        X0 = Me.MaxX + 10
        PosL(0) = X0 + MaxX / 2
        PosL(1) = Y0 + MaxY + 13
        NameID = Text & "-" & Fs(fID)
        DrawingTitle(PosL, NameID, False, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        FF = New List(Of Force)
        ' The minimum forces are copied without updating maxSum, so they are drawn on the
        ' maximum-force scale.
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            Fx.Fi(fID) = EleF(i).MinFi(fID)
            Fx.Fj(fID) = EleF(i).MinFj(fID)
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            FF.Add(Fx)
        Next
        DrawMemberForces(X0, Y0, FF, fID, True, True, FScale)
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            ' Negative values are clipped at -2 × maxSum, mirroring the clipping on the maximum
            ' side.
            Fx.Fi(fID) = Math.Max(EleF(i).MinKi, -2 * maxSum)
            Fx.Fj(fID) = Math.Max(EleF(i).MinKj, -2 * maxSum)
            ' Both ends must lie below -2 × maxSum before the member is marked.
            If EleF(i).MinKi < -2 * maxSum And EleF(i).MinKj < -2 * maxSum Then
                Fx.Layer = "彩黄"
            Else
                Fx.Layer = Nothing
            End If
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            FF.Add(Fx)
        Next
        DrawMemberForces(X0, Y0, FF, fID, False, False, FScale)
    End Sub

    ''' <summary>
    ''' Builds the same two comparisons as DrawingSum but stacks them vertically, with the minimum
    ''' panel 20 units below Y0 and titles centred at X0 + CenterX.
    ''' </summary>
    Public Sub GetGraphSum(Text As String, EleF As List(Of Force), fID As Integer, X0 As Double, Y0 As Double, CenterX As Double)
        Dim Fs() As String = {"Fx", "Fy", "M"}
        Dim Fx As Force
        Dim FF As List(Of Force)
        Dim i As Integer
        Dim maxSum As Double
        Dim FScale As Double
        Dim PosL(2) As Double
        Dim NameID As String
        PosL(0) = X0 + CenterX
        PosL(1) = Y0 + 9
        NameID = Text & "-" & Fs(fID)
        DrawingTitle(PosL, NameID, True, _entityList)
        DrawingElement(0.5, False, False, X0, Y0)
        '截面承载能力
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            Fx.Fi(fID) = EleF(i).MaxFi(fID)
            Fx.Fj(fID) = EleF(i).MaxFj(fID)
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            ' As in DrawingSum, maxSum starts from the default 0 and is built from the maximum
            ' forces only.
            maxSum = Math.Max(maxSum, Math.Abs(Fx.Fi(fID)))
            maxSum = Math.Max(maxSum, Math.Abs(Fx.Fj(fID)))
            FF.Add(Fx)
        Next
        ' This scale is shared by all four DrawMemberForces calls below.
        If maxSum > 0 Then FScale = Me.ForceScaleK / maxSum Else FScale = Me.ForceScaleK
        DrawMemberForces(X0, Y0, FF, fID, True, True, FScale)
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            ' Clipping and layer marking follow the same rules as in DrawingSum.
            Fx.Fi(fID) = Math.Min(EleF(i).MaxKi, 2 * maxSum)
            Fx.Fj(fID) = Math.Min(EleF(i).MaxKj, 2 * maxSum)
            If EleF(i).MaxKi > 2 * maxSum And EleF(i).MaxKj > 2 * maxSum Then
                Fx.Layer = "彩蓝"
            Else
                Fx.Layer = Nothing
            End If
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            FF.Add(Fx)
        Next
        DrawMemberForces(X0, Y0, FF, fID, False, False, FScale)
        PosL(0) = X0 + CenterX
        ' The minimum panel's title and outline are shifted by the same 20 units as the panel
        ' itself.
        PosL(1) = Y0 + 9 - 20
        NameID = Text & "-" & Fs(fID)
        DrawingTitle(PosL, NameID, True, _entityList)
        DrawingElement(0.5, False, False, X0, Y0 - 20)
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            Fx.Fi(fID) = EleF(i).MinFi(fID)
            Fx.Fj(fID) = EleF(i).MinFj(fID)
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            FF.Add(Fx)
        Next
        ' Both minimum-panel calls pass Y0 - 20 so that the curves line up with the outline drawn
        ' there.
        DrawMemberForces(X0, Y0 - 20, FF, fID, True, True, FScale)
        FF = New List(Of Force)
        For i = 0 To EleF.Count - 1
            Fx = New Force
            ReDim Fx.Fi(2)
            ReDim Fx.Fj(2)
            ' Same lower clip at -2 × maxSum, with the layer set only when both ends are clipped.
            Fx.Fi(fID) = Math.Max(EleF(i).MinKi, -2 * maxSum)
            Fx.Fj(fID) = Math.Max(EleF(i).MinKj, -2 * maxSum)
            If EleF(i).MinKi < -2 * maxSum And EleF(i).MinKj < -2 * maxSum Then
                Fx.Layer = "彩黄"
            Else
                Fx.Layer = Nothing
            End If
            Fx.EleID = EleF(i).EleID
            Fx.NI = EleF(i).NI
            Fx.NJ = EleF(i).NJ
            FF.Add(Fx)
        Next
        DrawMemberForces(X0, Y0 - 20, FF, fID, False, False, FScale)
    End Sub

End Class
