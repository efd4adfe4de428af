''' <summary>
''' Builds the 6x6 local stiffness matrix of a plane beam element, alters it for end releases, and
''' splits it into four 3x3 end blocks. Each end has three degrees of freedom: axial, transverse and
''' rotation. GetKe reads A and IZ from the section that EleSec.GetMidSection forms from the two end
''' sections. Element2D calls GetKe, rotates the result to global axes, and then passes both
''' matrices to GetKij.
''' </summary>
Public Class ElementK

    ''' <summary>
    ''' 获取单元坐标系下的刚度矩阵
    ''' </summary>
    ''' <param name="SecI">材料临时节点，以此计算总长度</param>
    ''' <param name="SecJ">材料临时节点集，以此计算总长度</param>
    ''' <param name="Em">弹性模量</param>
    ''' <param name="L">单元长度</param>
    ''' <returns></returns>
    ''' <remarks>(注意：此处弹性模量的单位是GPa，而截面性质中单位是MPa)</remarks>


    Public Shared Function GetKe(ByVal SecI As SecProperty, ByVal SecJ As SecProperty, ByVal Em As Double, ByVal L As Double) As Double(,)
        Dim Ke(5, 5) As Double

        Dim K1, K2, K3, K4 As Double

        Dim SecM As SecProperty = EleSec.GetMidSection(SecI, SecJ, False)

        '将弹性模量扩大1000倍,弹性模量的单位是GPa，而截面性质中单位是MPa
        Em = Em * 1000

        ' Standard beam terms: K1=EA/L, K3=12EI/L^3, K2=4EI/L, K4=6EI/L^2; e.g. L=2 with E·IZ=1
        ' gives K3=1.5, K4=1.5, K2=2, and the far-end moment term K2/2=1.
        K1 = Em * SecM.A / L
        K3 = 12 * Em * SecM.IZ / L ^ 3
        K2 = 4 * Em * SecM.IZ / L
        K4 = 6 * Em * SecM.IZ / L ^ 2

        Ke(0, 0) = K1
        Ke(1, 1) = K3
        Ke(1, 2) = K4
        Ke(2, 1) = K4
        Ke(2, 2) = K2

        Ke(3, 3) = K1
        Ke(4, 4) = K3

        Ke(4, 5) = -K4
        Ke(5, 4) = -K4
        Ke(5, 5) = K2

        ' The coupling terms mirror each other, e.g. Ke(1,5)=Ke(5,1)=K4, so the matrix stays
        ' symmetric.
        Ke(0, 3) = -K1
        Ke(1, 4) = -K3
        Ke(1, 5) = K4
        Ke(2, 4) = -K4
        Ke(2, 5) = K2 / 2
        Ke(3, 0) = -K1
        Ke(4, 1) = -K3
        Ke(4, 2) = -K4
        Ke(5, 1) = K4
        Ke(5, 2) = K2 / 2

        Return Ke
    End Function

    ''' <summary>
    ''' 进行边界释放修改
    ''' </summary>
    ''' <param name="K">刚度矩阵</param>
    ''' <param name="ID">释放标记</param>
    ''' <remarks></remarks>
    Public Shared Sub ReleaveK(ByRef K As Double(,), ByVal ID As Integer)
        ' ID must lie in 0..5; the row and column of that degree of freedom are cleared, and 10 is
        ' placed on the diagonal so the matrix stays non-singular.
        For i = 0 To 5
            K(i, ID) = 0
            K(ID, i) = 0
        Next
        K(ID, ID) = 10
    End Sub

    ''' <summary>
    ''' 获取KI KJ KIJ KJI
    ''' </summary>
    ''' <param name="K"></param>
    ''' <param name="Kii"></param>
    ''' <param name="Kjj"></param>
    ''' <param name="Kij"></param>
    ''' <param name="Kji"></param>
    ''' <remarks></remarks>
    Public Shared Sub GetKij(ByVal K As Double(,), ByRef Kii As Double(,), ByRef Kjj As Double(,), ByRef Kij As Double(,), ByRef Kji As Double(,))
        Dim i, k1 As Integer

        ' ReDim replaces the caller's arrays through ByRef, so any earlier contents are discarded;
        ' Kii is the top-left block, Kjj the bottom-right, Kij the top-right and Kji the
        ' bottom-left.
        ReDim Kii(2, 2), Kjj(2, 2), Kij(2, 2), Kji(2, 2)

        For i = 0 To 2
            For k1 = 0 To 2
                Kii(i, k1) = K(i, k1)
                Kjj(i, k1) = K(i + 3, k1 + 3)
                Kij(i, k1) = K(i, k1 + 3)
                Kji(i, k1) = K(i + 3, k1)
            Next k1
        Next i

    End Sub


End Class
