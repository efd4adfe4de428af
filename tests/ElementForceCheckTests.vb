''' <summary>010_ElementForce force computation: live-load placement, stage tendons and the creep factor.</summary>
Public Class ElementForceCheckTests

    ''' <summary>A companion line resampled onto the deciding line's grid keeps its last ordinate, so its area under the load is whole.</summary>
    <Fact>
    Public Sub LimitedValueKeepsCompanionLineToItsEnd()
        Dim Decide As New Fx With {.Xi = {0.0, 10.0, 20.0}, .Yi = {0.0, 1.0, 0.0}}
        Dim Flat As New Fx With {.Xi = {0.0, 20.0}, .Yi = {1.0, 1.0}}
        Dim Load As New SystemData.LoadData With {.NumQ = 1, .Q = {1000.0}, .QXi = {0.0}, .QXj = {20.0}}
        Dim Live As New ElementForce.LiveLoad With {.LaneNum = 1}
        Dim MaxF() As Double = Nothing, MinF() As Double = Nothing, MaxXp, MinXp As Double
        Live.GetLimitedValue(Load, False, 0, {Decide, Flat, Flat}, MaxXp, MinXp, MaxF, MinF)
        Assert.Equal(10.0, MaxF(0), 6)
        Assert.Equal(20.0, MaxF(1), 6)
    End Sub

    ''' <summary>A previous-stage tendon without a 3D line is left out of the stage, and the element's tendon forces are summed without it.</summary>
    <Fact>
    Public Sub StageWithoutTendonLineSumsElementForces()
        Dim Stage = ElementForce.PreBind.GetStageBinds(New List(Of ElementForce.PreBind) From {New ElementForce.PreBind()}, Nothing, Nothing)
        Dim Ele As New ElementForce.Element2D(Nothing) With {.PtI = {0.0, 0.0, 0.0}, .PtJ = {5.0, 0.0, 0.0}}
        Assert.Equal(New Double(5) {}, ElementForce.PreBind.GetElementSectionPrestressForce(Stage, Ele))
    End Sub

    ''' <summary>A stage loaded after 600 days develops no more creep, and its creep factor is 1 rather than NaN.</summary>
    <Fact>
    Public Sub LateStageCreepFactorIsOne()
        Dim Sec As New ElementForce.SecProperty With {.A = 5.0, .PerimeterU = 20.0}
        Dim Mat As New SystemData.Properties(SystemData.MaterialType.混凝土, "C50", False) With {.RH = 80}
        Assert.Equal(1.0, ElementForce.ShrinkCreep.GetGama(Sec, Mat, 3650, 1000))
    End Sub

    ''' <summary>A section outline that starts at its bottom-left corner: the bottom and top corner lines are its bottom and top edges.</summary>
    <Fact>
    Public Sub SectionFromBottomCornerGivesBottomAndTopEdges()
        Dim Outline As New Shape.Curve
        For Each P In {({2.0, 0.0, 0.0}), ({0.0, 10.0, 0.0}), ({12.0, 10.0, 0.0}), ({10.0, 0.0, 0.0})}
            Outline.Corner.Add(New Shape.CornerPt With {.Pt = P})
        Next
        Dim Low = Shape.BeamSec.GetOutSectionLowCornerPt(Outline), Top = Shape.BeamSec.GetOutSectionTopCornerPt(Outline)
        Assert.Equal({2.0, 0.0, 10.0, 0.0, 0.0, 10.0, 12.0, 10.0}, {Low.Pt1(0), Low.Pt1(1), Low.Pt2(0), Low.Pt2(1), Top.Pt1(0), Top.Pt1(1), Top.Pt2(0), Top.Pt2(1)})
    End Sub

    ''' <summary>The creep coefficient takes the grade's cube strength (C30: 30), so a section of notional size 500 at 80% humidity loaded at 28 days reaches about 1.26 by day 600.</summary>
    <Fact>
    Public Sub CreepCoefficientUsesGradeStrength()
        Dim Sec As New ElementForce.SecProperty With {.A = 1.0, .PerimeterU = 4.0}
        Dim Mat As New SystemData.Properties(SystemData.MaterialType.混凝土, "C30", False) With {.RH = 80}
        Assert.Equal(1.26, ElementForce.ShrinkCreep.GetShrinkCreep(Sec, Mat).GetFai(600, 28), 2)
    End Sub

    ''' <summary>Four days after installation the relaxation time factor is the 10-day 0.61, so low-loss steel at fcon 1395 (fpk 1860) loses 0.61*0.035*1395, not the full 48.8.</summary>
    <Fact>
    Public Sub EarlyRelaxationUsesTenDayFactor()
        Dim Mat As New SystemData.Prestress("u", "p") With {.fcon = 1395, .fpk = 1860, .LowLoss = True}
        Dim L As New ElementForce.StressLoss5(Nothing, Mat, True)
        L.GetLoss5(4, {0.0}, Nothing, Nothing, Nothing)
        Assert.Equal(29.78, L.Loss.Yi(0), 2)
    End Sub

    ''' <summary>Nothing minus {1, 2} is {-1, -2}: a lone subtrahend comes back negated.</summary>
    <Fact>
    Public Sub SubtractFromNothingNegates()
        Assert.Equal({-1.0, -2.0}, ElementForce.NodeDis.SubstractArrD(Nothing, {1.0, 2.0}))
    End Sub

    ''' <summary>Concrete above the line is taken from the transformed section's trapezoids that were tested: a 1 x 1 block over C30 (fcd 13.8) gives 13800, not the wider block of the other list.</summary>
    <Fact>
    Public Sub CompressedConcreteComesFromTestedTrapezoids()
        Dim Sec As New ElementForce.EleSec(New DataIO.BeamSize("u", "d", "b", False), "", "", 0, "")
        Sec.MainMat = New SystemData.Properties(SystemData.MaterialType.混凝土, "C30", False)
        Sec.SecH = New ElementForce.SecProperty With {.Trapezoids = New List(Of Shape.Trapezoid) From {New Shape.Trapezoid With {.WidthTop = 1, .WidthLow = 1, .Height = 1, .LowY0 = 1}}}
        Sec.SecV = New ElementForce.SecProperty With {.Trapezoids = New List(Of Shape.Trapezoid) From {New Shape.Trapezoid With {.WidthTop = 2, .WidthLow = 2, .Height = 1, .LowY0 = 1}}}
        Dim Fc, Mc As Double, M As New ElementForce.SecMinM_HW(Sec)
        M.GetTrapzoidForce(Sec, 13.8, 0, Fc, Mc)
        Assert.Equal(13800.0, Fc, 6)
    End Sub

    ''' <summary>Each load direction turned into its text and back is the same direction.</summary>
    <Fact>
    Public Sub ForceDirectionTextReadsBack()
        For Each D In {ElementForce.EquivalentForce.ForceDir.X方向, ElementForce.EquivalentForce.ForceDir.Y方向, ElementForce.EquivalentForce.ForceDir.MZ方向}
            Assert.Equal(D, ElementForce.EquivalentForce.GetForceDir2D(ElementForce.EquivalentForce.GetForceDir2D(D)))
        Next
    End Sub

    ''' <summary>单元特性: saving an element with its weight box left empty asks the user to mend it instead of failing in the click.</summary>
    <Fact>
    Public Sub ElementSaveReportsEmptyWeight()
        Dim Asked As Boolean = False
        Using Page As New ElementForce.单元特性
            Dim T As Type = GetType(ElementForce.单元特性), Flags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim Size As New DataIO.BeamSize("u", "d", "b", False)
            T.GetField("giElement", Flags).SetValue(Page, New ElementForce.DataElement(Size) With {.Eles = New List(Of ElementForce.Element2D) From {New ElementForce.Element2D(Size)}})
            ' Element 1 is the one shown, as after the form's Load.
            T.GetProperty("NumericUpDown1", Flags).SetValue(Page, New NumericUpDown With {.Minimum = 1})
            For Each Box In {"TextBoxNi", "TextBoxNj", "TextBoxSi", "TextBoxSj"}
                SysFormTests.Find(Of TextBox)(Page, Box).Text = "1"
            Next
            SysFormTests.Find(Of ComboBox)(Page, "ComboBoxType").Text = "0箱型截面"
            ' The message is answered as a user would.
            Using Answer As New Timer With {.Interval = 200, .Enabled = True}
                AddHandler Answer.Tick, Sub()
                                            For Each F In Application.OpenForms.Cast(Of Form)().Where(Function(M) M.Modal).ToList()
                                                Asked = True
                                                F.Close()
                                            Next
                                        End Sub
                T.GetMethod("BtnSave_Click", Flags).Invoke(Page, {Page, EventArgs.Empty})
            End Using
        End Using
        Assert.True(Asked)
    End Sub

End Class
