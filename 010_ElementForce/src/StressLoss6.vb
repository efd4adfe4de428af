Imports Entity
Imports SystemData

''' <summary>
''' Computes shrinkage-and-creep loss per section under highway or railway rules, reusing
''' StressLoss4's section force sum and the tendon's vertical profile from vPline.
''' </summary>
Public Class StressLoss6

    Inherits StressLoss4

    Sub New(ByVal Pline3D As Pline, ByVal vPline As Pline, ByVal Mat As Prestress)

        MyBase.New(Pline3D, vPline, Mat)

    End Sub

    ''' <summary>
    ''' 按公路规范计算混凝土收缩徐变损失
    ''' </summary>
    Friend Sub RoadwayLoss6(ByVal SecXi() As Double, ByVal Material As Prestress, ByVal Eles As List(Of Element2D), ByVal Binds As List(Of PreBind), ByVal EleInForce As List(Of Force), ByVal Arg1 As Double, ByVal Arg2 As Double, ByVal Arg3 As Double, ByVal StageID As Integer)

        Dim Alpha As Double, TopArea1 As Double, BottomArea1 As Double, Area1 As Double, TopArea2 As Double, BottomArea2 As Double, Area2 As Double
        Dim Bars As List(Of SecXBar)
        Dim SC As ShrinkCreep
        Dim Eleses As List(Of Element2D)
        Dim TopDeta1 As Double, BottomDeta1 As Double, Deta1 As Double, Eps As Double, TopDeta2 As Double, BottomDeta2 As Double

        ' Loss starts as zeros at SecXi; a section with no steel on the tendon's side of the
        ' centroid keeps 0.
        Loss = New Maths.Fx
        CurSecXi = SecXi
        If SecXi IsNot Nothing Then
            Loss.Xi = SecXi
            ReDim Loss.Yi(UBound(SecXi))
        End If

        SC = Nothing
        ' Section data comes from beam elements only, and the concrete modulus is taken from
        ' the first one.
        Eleses = DataElement.GetBeamElement(Eles)

        Dim Deta2 As Double, Fai As Double
        Dim M() As Double
        Dim i As Integer
        Dim R2 As Double, Kcs As Double
        Dim XeMat As Properties = Eleses(0).MainMat
        Dim Rho As Double, RhoPs As Double
        Dim Sec As SecProperty
        Dim Sigma As Double, Y1 As Double, Y0 As Double

        For i = 0 To UBound(SecXi)
            Sec = EleSec.GetElementMidBeamDataM(Eleses, SecXi(i))
            ' Shrinkage strain Kcs and creep coefficient Fai come from the section's
            ' ShrinkCreep object, with Arg1 to Arg3 passed through unchanged.
            SC = ShrinkCreep.GetShrinkCreep(Sec, XeMat)
            Kcs = SC.GetKcs(Arg1, Arg2, Arg3)
            Fai = SC.GetFai(Arg1, Arg2)
            ' Forces come from all Binds covering this section, not from one tendon.
            M = StressLoss4.GetMidForce(Sec, StageID, Binds, SecXi(i))
            Y0 = Sec.Y0
            GetBindArea(Binds, SecXi(i), Y0, TopArea1, TopDeta1, BottomArea1, BottomDeta1)
            ' Bar data is read from the full element list at this section.
            Bars = DataElement.GetElementMidBar(Eles, SecXi(i))
            GetBarArea(Bars, Y0, TopArea2, TopDeta2, BottomArea2, BottomDeta2)
            Y1 = vPline.GetMidYFromX(SecXi(i))

            ' The tendon's height decides the side: above the centroid uses the top tendon and
            ' bar groups, at or below it the bottom groups.
            If Y1 - Y0 > 0 Then
                Area1 = TopArea1
                Deta1 = TopDeta1
                Area2 = TopArea2
                Deta2 = TopDeta2
            Else
                Area1 = BottomArea1
                Deta1 = BottomDeta1
                Area2 = BottomArea2
                Deta2 = BottomDeta2
            End If

            ' Rho is the steel ratio, R2 the squared radius of gyration I/A, Eps the
            ' area-weighted eccentricity of tendons and bars together, and RhoPs = 1 +
            ' Eps^2/R2.
            If Area1 + Area2 > 0.0000001 Then
                Rho = (Area1 + Area2) / Sec.A
                R2 = Sec.IZ / Sec.A
                Eps = (Area1 * Deta1 + Area2 * Deta2) / (Area1 + Area2)
                RhoPs = 1 + Eps ^ 2 / R2
                ' Sigma is the size of the concrete stress at the tendon's height, scaled by
                ' 1/1000 as in StressLoss4.
                Sigma = Math.Abs(M(0) / Sec.A + M(2) / Sec.IZ * (Y0 - Y1)) / 1000
                Alpha = Material.Ep / XeMat.E
                ' Example: Ep 195000, Kcs 0.0002, Alpha 5.65, Sigma 10, Fai 2, Rho 0.005, Eps
                ' 0.5 and R2 0.25 give RhoPs 2, a numerator of 39 + 113 = 152, a denominator
                ' of 1.15, and 0.9*152/1.15, about 119.
                Loss.Yi(i) = 0.9 * (Material.Ep * Kcs + Alpha * Sigma * Fai) / (1 + 15 * Rho * RhoPs)
            End If
        Next

    End Sub

    ''' <summary>
    ''' 按铁路规范计算混凝土收缩徐变损失
    ''' </summary>
    Friend Sub RailWayLoss6(ByVal SecXi() As Double, ByVal Material As Prestress, ByVal Eles As List(Of Element2D), ByVal Binds As List(Of PreBind), ByVal EleInForce As List(Of Force), ByVal Arg1 As Double, ByVal Arg2 As Double, ByVal Arg3 As Double, ByVal StageID As Integer)

        Dim TopArea1 As Double, BottomArea1 As Double, Area1 As Double, TopArea2 As Double, BottomArea2 As Double, Area2 As Double
        Dim Bars As List(Of SecXBar)
        Dim SC As ShrinkCreep
        Dim Eleses As List(Of Element2D)
        Dim TopDeta1 As Double, BottomDeta1 As Double, Deta1 As Double, Eps As Double, TopDeta2 As Double, BottomDeta2 As Double

        Loss = New Maths.Fx
        CurSecXi = SecXi
        If SecXi IsNot Nothing Then
            Loss.Xi = SecXi
            ReDim Loss.Yi(UBound(SecXi))
        End If

        SC = Nothing
        Eleses = DataElement.GetBeamElement(Eles)

        Dim Deta2 As Double, Fai As Double
        Dim M() As Double
        Dim i As Integer
        Dim R2 As Double, Kcs As Double
        Dim XeMat As Properties = Eleses(0).MainMat
        Dim Alpha As Double = Material.Ep / XeMat.E
        Dim BarAlpha As Double = 10
        Dim RhoPs As Double
        Dim Sec As SecProperty
        Dim Sigma As Double, Rho As Double, Y1 As Double, Y0 As Double

        For i = 0 To UBound(SecXi)
            Sec = EleSec.GetElementMidBeamDataM(Eleses, SecXi(i))
            SC = ShrinkCreep.GetShrinkCreep(Sec, XeMat)
            Kcs = SC.GetKcs(Arg1, Arg2, Arg3)
            Fai = SC.GetFai(Arg1, Arg2)
            M = StressLoss4.GetMidForce(Sec, StageID, Binds, SecXi(i))
            Y0 = Sec.Y0
            GetBindArea(Binds, SecXi(i), Y0, TopArea1, TopDeta1, BottomArea1, BottomDeta1)
            Bars = DataElement.GetElementMidBar(Eles, SecXi(i))
            GetBarArea(Bars, Y0, TopArea2, TopDeta2, BottomArea2, BottomDeta2)
            Y1 = vPline.GetMidYFromX(SecXi(i))

            If Y1 - Y0 > 0 Then
                Area1 = TopArea1
                Deta1 = TopDeta1
                Area2 = TopArea2
                Deta2 = TopDeta2
            Else
                Area1 = BottomArea1
                Deta1 = BottomDeta1
                Area2 = BottomArea2
                Deta2 = BottomDeta2
            End If

            If Area1 + Area2 > 0.0000001 Then
                ' Tendons are weighted by Alpha = Ep/Ec and bars by a fixed ratio of 10 in the
                ' railway steel ratio.
                Rho = (Alpha * Area1 + BarAlpha * Area2) / Sec.A
                R2 = Sec.IZ / Sec.A
                Eps = (Area1 * Deta1 + Area2 * Deta2) / (Area1 + Area2)
                RhoPs = 1 + Eps ^ 2 / R2
                Sigma = Math.Abs(M(0) / Sec.A + M(2) / Sec.IZ * (Y0 - Y1)) / 1000
                ' Unlike the highway rule, creep enters the denominator as 1 + Fai/2 and only
                ' the creep term is scaled by 0.8; with the numbers above and a weighted Rho
                ' of 0.03, (0.8*113 + 39)/(1 + 2*0.03*2) = 129.4/1.12, about 115.5.
                Loss.Yi(i) = (0.8 * Alpha * Sigma * Fai + Material.Ep * Kcs) / (1 + (1 + Fai / 2) * Rho * RhoPs)
            End If
        Next

    End Sub

    ''' <summary>
    ''' 统计截面重心上下两侧预应力钢束的面积及偏心距
    ''' </summary>
    Private Sub GetBindArea(ByVal Binds As List(Of PreBind), ByVal Xk As Double, ByVal Y0 As Double, ByRef TopArea As Double, ByRef TopDeta As Double, ByRef BottomArea As Double, ByRef BottomDeta As Double)

        ' Only prestressed binds spanning Xk within 0.0001 count, and a tendon exactly at the
        ' centroid goes to the bottom group; each group's eccentricity is its first moment
        ' over its area, e.g. 0.001 at -0.4 and 0.001 at -0.6 give BottomDeta 0.5, and a group
        ' under 1e-7 gets 0.
        Dim Area As Double, RightX As Double, Dy As Double
        Dim i As Integer
        Dim LeftX As Double, TopS As Double, BottomS As Double

        TopArea = 0
        TopDeta = 0
        BottomArea = 0
        BottomDeta = 0

        ' Binds itself must exist; Nothing entries inside it are skipped.
        For i = 0 To Binds.Count - 1
            If Binds(i) IsNot Nothing Then
                LeftX = Binds(i).StartX
                RightX = Binds(i).EndX
                If LeftX <= Xk + 0.0001 And RightX >= Xk - 0.0001 And Binds(i).PreForced Then
                    Dy = Binds(i).PLine3D.GetMidYFromX(Xk) - Y0
                    ' Tendon area is scaled by 1e-6, the same scale GetBarArea applies to bar
                    ' areas, so the two can be summed.
                    Area = Binds(i).Mat.Area / 1000000.0
                    If Dy > 0 Then
                        TopArea = TopArea + Area
                        TopS += Area * Dy
                    Else
                        BottomArea = BottomArea + Area
                        BottomS += Area * Dy
                    End If
                End If
            End If
        Next

        If TopArea < 0.0000001 Then
            TopDeta = 0
        Else
            TopDeta = Math.Abs(TopS / TopArea)
        End If

        If BottomArea < 0.0000001 Then
            BottomDeta = 0
        Else
            BottomDeta = Math.Abs(BottomS / BottomArea)
        End If

    End Sub

    ''' <summary>
    ''' 统计截面重心上下两侧普通钢筋的面积及偏心距
    ''' </summary>
    Private Sub GetBarArea(ByVal SA As List(Of SecXBar), ByVal Y0 As Double, ByRef TopArea As Double, ByRef TopDeta As Double, ByRef BottomArea As Double, ByRef BottomDeta As Double)

        ' Bar areas come from count and diameter, e.g. 10 bars of 25 give
        ' 10*3.1416*625/4*1e-6, about 0.0049; grouping and eccentricities follow GetBindArea,
        ' with bar heights Yi measured from Y0.
        Dim Area As Double, Dy As Double
        Dim i As Integer
        Dim TopS As Double, BottomS As Double

        ' With no bar list only the areas are zeroed; the eccentricities keep the caller's
        ' values, which then enter the caller only multiplied by a zero area.
        If SA Is Nothing Then
            TopArea = 0
            BottomArea = 0
            Exit Sub
        End If

        TopArea = 0
        BottomArea = 0

        For i = 0 To SA.Count - 1
            Dy = SA(i).Yi - Y0
            Area = SA(i).Num * 3.1416 * SA(i).Diameter ^ 2 / 4 / 1000000.0
            If Dy > 0 Then
                TopArea = TopArea + Area
                TopS += Area * Dy
            Else
                BottomArea = BottomArea + Area
                BottomS += Area * Dy
            End If
        Next

        If TopArea < 0.0000001 Then
            TopDeta = 0
        Else
            TopDeta = Math.Abs(TopS / TopArea)
        End If

        If BottomArea < 0.0000001 Then
            BottomDeta = 0
        Else
            BottomDeta = Math.Abs(BottomS / BottomArea)
        End If

    End Sub

End Class
