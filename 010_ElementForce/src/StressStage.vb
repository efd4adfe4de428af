Public Class StressStage
    Public EleID As Integer
    Public NI As Integer
    Public NJ As Integer
    '上节点截面压应力 
    Public TopStressI As Double
    '下节点截面压应力 
    Public LowStressI As Double
    '上节点截面压应力 
    Public TopStressJ As Double
    '下节点截面拉应力 
    Public LowStressJ As Double
    '混凝土强度限值
    Public LimitedMax As Double
    Public LimitedMin As Double
    Dim MyEle As Element2D

    Public Sub New(ELE As Element2D)
        MyEle = ELE
    End Sub
    ''' <summary>
    ''' 获取应力，单位kN/m2
    ''' </summary>
    ''' <param name="WeightForce"></param>
    ''' <param name="PreForce"></param>
    ''' <remarks></remarks>
    Public Sub GetStress(WeightForce As Force, PreForce As Force)
        ' The upper limit comes from the element's main material and the lower limit is zero,
        ' so any negative (tensile) fibre stress falls below it.
        LimitedMax = MyEle.MainMat.StressCC0
        LimitedMin = 0
        EleID = MyEle.ID
        NI = MyEle.NI
        NJ = MyEle.NJ

        Dim FI As Double() = Force.GetFi(WeightForce.Fij)
        Dim FJ As Double() = Force.GetFj(WeightForce.Fij)
        Dim PreFi As Double() = Force.GetFi(PreForce.Fij)
        Dim PreFj As Double() = Force.GetFj(PreForce.Fij)
        ' J-end forces are negated so both ends share one internal-force sign convention;
        ' without this the J-end fibre stresses would come out with reversed sign.
        For Index1 = 0 To 2
            FJ(Index1) = -FJ(Index1)
            PreFj(Index1) = -PreFj(Index1)
        Next
        TopStressI = GetTopStress(FI, PreFi, MyEle.SectionI)
        LowStressI = GetLowStress(FI, PreFi, MyEle.SectionI)
        TopStressJ = GetTopStress(FJ, PreFj, MyEle.SectionJ)
        LowStressJ = GetLowStress(FJ, PreFj, MyEle.SectionJ)
    End Sub
    ''' <summary>
    ''' Adds the load stress on SecH to the prestress stress on SecV, each as N/A - M*y/I with y
    ''' measured from that part's centroid up to the top fibre, then divides by 1000. Example:
    ''' N=1000, A=1, M=200, y=0.5, I=0.1 gives (1000-1000)/1000 = 0.
    ''' </summary>
    Public Shared Function GetTopStress(WeightForce As Double(), PreForce As Double(), Sec As EleSec) As Double
        Dim StressWF As Double
        ' ReDim Preserve gives each local array exactly three entries, zero-padding short
        ' vectors, so indexes 0 (axial) and 2 (moment) are always valid.
        ReDim Preserve WeightForce(2)
        ReDim Preserve PreForce(2)
        Dim yySp As Double = Sec.SecTopY - Sec.SecH.Y0
        StressWF = (WeightForce(0) / Sec.SecH.A - WeightForce(2) * yySp / Sec.SecH.IZ) / 1000
        Dim yyP As Double = Sec.SecTopY - Sec.SecV.Y0
        Dim StressP As Double = (PreForce(0) / Sec.SecV.A - PreForce(2) * yyP / Sec.SecV.IZ) / 1000
        '搏击三角形图，若属拉应力，值为负
        Return StressWF + StressP
    End Function
    ''' <summary>
    ''' Same formula as GetTopStress, but y is measured to SecBottomY, so a sagging moment
    ''' changes the two fibres' stresses in opposite directions.
    ''' </summary>
    Public Shared Function GetLowStress(WeightForce As Double(), PreForce As Double(), Sec As EleSec) As Double
        Dim StressWF As Double
        ReDim Preserve WeightForce(2)
        ReDim Preserve PreForce(2)
        Dim yySp As Double = Sec.SecBottomY - Sec.SecH.Y0
        StressWF = (WeightForce(0) / Sec.SecH.A - WeightForce(2) * yySp / Sec.SecH.IZ) / 1000
        Dim yyP As Double = Sec.SecBottomY - Sec.SecV.Y0
        Dim StressP As Double = (PreForce(0) / Sec.SecV.A - PreForce(2) * yyP / Sec.SecV.IZ) / 1000
        '搏击三角形图，若属拉应力，值为负
        Return StressWF + StressP
    End Function
 
End Class
