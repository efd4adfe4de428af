''' <summary>
''' Turns the self-weight of each 2D element into equivalent end forces, and matches element forces
''' already computed to a set of output elements. GetElementWeightForce makes one Force per element,
''' whose Fij holds the I-end and then the J-end components, and GetElementOutForce copies those
''' vectors onto the elements chosen for output.
''' </summary>
Public Class ElementWeight

    ''' <summary>
    ''' 计算单元自重等效节点荷载
    ''' </summary>
    ''' <param name="EleW"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetElementWeightForce(ByVal EleW As List(Of Element2D)) As List(Of Force)

        ' A null list returns Nothing rather than an empty list.
        If EleW Is Nothing Then Return Nothing

        GetElementWeightForce = New List(Of Force)
        Dim L As Double
        Dim Qyi As Double
        Dim Qyj As Double
        Dim Qxi As Double
        Dim Qxj As Double

        For i As Integer = 0 To EleW.Count - 1
            ' The unit weight is scaled by the element's WeightK factor. Each end's intensity is
            ' this value times that end's section area, so a tapered section gets a linearly
            ' varying load.
            Dim Gama As Double = EleW(i).MainMat.Gama * EleW(i).WeightK
            Dim Ai As Double = EleW(i).SectionI.SecM.A
            Dim Aj As Double = EleW(i).SectionJ.SecM.A
            ' The weight intensities are negated and split with the direction cosines: CosX_X
            ' feeds the Y component and CosX_Y the X component. With CosX_X = 1 and CosX_Y = 0,
            ' only the Y load remains.
            Qyi = -Ai * Gama * EleW(i).CosX_X
            Qyj = -Aj * Gama * EleW(i).CosX_X
            Qxi = -Ai * Gama * EleW(i).CosX_Y
            Qxj = -Aj * Gama * EleW(i).CosX_Y
            L = EleW(i).Length
            Dim Fxij() As Double = EquivalentForce.GetQXForce2D(Qxi, Qxj, L)
            Dim Fyij() As Double = EquivalentForce.GetQYForce2D(Qyi, Qyj, L)
            Dim FW As New Force
            FW.EleID = EleW(i).ID
            FW.NI = EleW(i).NI
            FW.NJ = EleW(i).NJ
            FW.R = EleW(i).R6
            FW.RT = EleW(i).RT6
            ' The axial and transverse results are added term by term into one six-term vector.
            FW.Fij = Maths.Matrix.Add(Fxij, Fyij)
            GetElementWeightForce.Add(FW)
        Next

    End Function

    ''' <summary>
    ''' 提取输出单元对应的单元荷载
    ''' </summary>
    ''' <param name="EleOut">计算输出单元</param>
    ''' <param name="EleInForce">计算输入单元荷载</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetElementOutForce(ByVal EleOut As List(Of Element2D), ByVal EleInForce As List(Of Force)) As List(Of Force)
        If EleOut Is Nothing Then Return Nothing
        GetElementOutForce = New List(Of Force)
        For i As Integer = 0 To EleOut.Count - 1
            ' Only the first input force with a matching element ID is used. Output elements with
            ' no match get no entry, so the result can be shorter than EleOut.
            For j As Integer = 0 To EleInForce.Count - 1
                If EleInForce(j).EleID = EleOut(i).ID Then
                    Dim FW As New Force
                    FW.EleID = EleOut(i).ID
                    FW.NI = EleOut(i).NI
                    FW.NJ = EleOut(i).NJ
                    FW.Fij = EleInForce(j).Fij
                    FW.R = EleOut(i).R6
                    FW.RT = EleOut(i).RT6
                    GetElementOutForce.Add(FW)
                    Exit For
                End If
            Next
        Next
    End Function
End Class
