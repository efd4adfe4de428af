Imports BeamSectionBar

''' <summary>
''' 平面单元
''' </summary>
''' <remarks>地面的单元组装以此单元为基础</remarks>
Public Class Element2D

    ''' <summary>
    ''' ID is used in the section names and in the warning messages.
    ''' </summary>
    Public ID As Integer
    '起始节点编号
    Public NI As Integer
    '结束节点编号
    Public NJ As Integer
    '节点I截面
    Public SectionI As EleSec
    '节点J截面
    Public SectionJ As EleSec
    '重力荷载集度
    Public WeightK As Double
    '起始和结束
    Public StartStage As Integer, EndStage As Integer
    '单元类型
    Public Type As ElementType
    '截面编号
    Public SecI As String, SecJ As String
    ''' <summary>
    ''' WidethI and WidethJ are passed unchanged to the EleSec constructors.
    ''' </summary>
    Public WidethI As String, WidethJ As String
    '释放标记
    Public ReleaveID() As Short
    '截面尺寸
    Public Size As DataIO.BeamSize
    '是否用于受力分析
    Public Property Enabled As Boolean
    '安全等级
    Public Property SafeGrade As SafeGradeIndex
    '主要材料
    Public Property MainMat As SystemData.Properties
    '安装时刻
    Public Property InstalTime As Integer
    ''' <summary>
    ''' t0 and ts are fixed offsets of 10 and 5 from InstalTime; e.g. InstalTime 30 gives t0=40 and
    ''' ts=35.
    ''' </summary>
    Public ReadOnly Property t0 As Integer
        Get
            Return InstalTime + 10
        End Get
    End Property
    Public ReadOnly Property ts As Integer
        Get
            Return InstalTime + 5
        End Get
    End Property
    '起始节点点向量
    Public Property PtI() As Double()
    '终止节点点向量
    Public Property PtJ() As Double()

    '起始节点形心坐标向量
    Public Property CenterI() As Double()
    '终止节点形心坐标向量
    Public Property CenterJ() As Double()

    '单元长度
    Public ReadOnly Property Length As Double
        Get
            ' Length is recomputed from CenterI and CenterJ on every read, so GetStartSection must
            ' run first; the CosX properties divide by it, and a zero length yields infinite or
            ' NaN cosines.
            Return Maths.Geometry.Distance(CenterI, CenterJ)
        End Get
    End Property

    '单元角度
    Public ReadOnly Property Angle As Double
        Get
            ' Angle is the only geometric input to GetR6 and GetRT6.
            Return Maths.Geometry.Angle(CenterI, CenterJ)
        End Get
    End Property
    '单元向量与X轴夹角余弦
    Public ReadOnly Property CosX_X As Double
        Get
            Return (CenterJ(0) - CenterI(0)) / Length
        End Get
    End Property
    Public ReadOnly Property CosX_Y As Double
        Get
            Return (CenterJ(1) - CenterI(1)) / Length
        End Get
    End Property
    Public ReadOnly Property CosX_Z As Double
        Get
            ' For deck elements the centre arrays are ReDim'd to length 3 with index 2 left at
            ' zero, so CosX_Z is 0.
            Return (CenterJ(2) - CenterI(2)) / Length
        End Get
    End Property
    '坐标转换矩阵
    Public R6(,) As Double
    Public RT6(,) As Double
    '定义刚度矩阵
    Public Ke(,), K0(,) As Double
    Public Kii0(,), Kjj0(,), Kij0(,), Kji0(,) As Double
    Public Kiie(,), Kjje(,), Kije(,), Kjie(,) As Double
    '定义自应力刚度矩阵
    Public KFe(,), KF0(,) As Double
    Public KFiie(,), KFjje(,), KFije(,), KFjie(,) As Double
    Public KFii0(,), KFjj0(,), KFij0(,), KFji0(,) As Double

    ''' <summary>
    ''' Only Size is stored here; sections, centres and matrices stay empty until GetStartSection
    ''' and GetGK run.
    ''' </summary>
    Sub New(ByVal Size As DataIO.BeamSize)

        Me.Size = Size
    End Sub


    ''' <summary>
    ''' 获取起始节点的截面信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetStartSection(ByVal HoopBar As HoopBar, ByVal PreV As vPreStress)
        ' Each end section is placed at the X coordinate of its node, and its name carries the
        ' element ID with an end suffix.
        Me.SectionI = New EleSec(Size, Me.SecI, WidethI, Me.PtI(0), Me.ID & "_Min_I")
        Me.SectionI.GetSection(Type, HoopBar, PreV)
        Me.SectionJ = New EleSec(Size, Me.SecJ, WidethJ, Me.PtJ(0), Me.ID & "_Min_J")
        Me.SectionJ.GetSection(Type, HoopBar, PreV)

        Me.MainMat = Me.SectionI.MainMat

        ' Deck elements use the node X together with the section's Y0 as the centroid. Other
        ' elements share the node arrays by reference, so changing PtI also changes CenterI.
        If Me.Type = ElementType.桥面单元 Then
            '桥面单元按照梁中线的中点计算
            ReDim Me.CenterI(2)
            Me.CenterI(0) = Me.PtI(0)
            Me.CenterI(1) = Me.SectionI.SecM.Y0
            ReDim Me.CenterJ(2)
            Me.CenterJ(0) = Me.PtJ(0)
            Me.CenterJ(1) = Me.SectionJ.SecM.Y0
        Else
            Me.CenterI = Me.PtI
            Me.CenterJ = Me.PtJ
        End If

        ' Both checks only show a message box; execution continues with the invalid value.
        If Me.SectionI.MainMat.E < 10.0 Then
            MsgBox("单元" & Me.ID & "的主材料弹性模量无效，请检查！")
        End If

        If Me.Length < 0.01 Then
            MsgBox("单元" & Me.ID & "的长度太小，请检查！")
        End If
    End Sub


    ''' <summary>
    ''' 获取起始节点的截面信息
    ''' </summary>
    ''' <param name="Binds"></param>
    ''' <remarks></remarks>
    Public Sub GetStageSection(ByVal Binds As List(Of PreBind), ByVal StageID As Integer)
        ' Only deck elements pass the bind list; all others pass Nothing to GetExchangeSection.
        If Type = ElementType.桥面单元 Then
            Me.SectionI.GetExchangeSection(Binds, StageID)
            Me.SectionJ.GetExchangeSection(Binds, StageID)
        Else
            Me.SectionI.GetExchangeSection(Nothing, StageID)
            Me.SectionJ.GetExchangeSection(Nothing, StageID)
        End If
    End Sub

    ''' <summary>
    ''' 获取单元刚度矩阵
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetGK()
        '获取单元刚度矩阵
        Me.Ke = ElementK.GetKe(Me.SectionI.SecM, Me.SectionJ.SecM, Me.SectionI.MainMat.E, Me.Length)

        '变换到整体坐标系下
        Me.K0 = GetRTKR(Me.Ke)

        '获取ije节点刚度
        ElementK.GetKij(Me.Ke, Me.Kiie, Me.Kjje, Me.Kije, Me.Kjie)

        '获取ij节点刚度(不考虑自应力)
        ElementK.GetKij(Me.K0, Me.Kii0, Me.Kjj0, Me.Kij0, Me.Kji0)
    End Sub

    ''' <summary>
    ''' 获取单元自应力刚度矩阵
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetKFai(ByVal Ti As Double, ByVal Ti_1 As Double)
        Dim GmaI, GmaJ, Gma As Double

        '获取分阶段面积系数
        GmaI = ShrinkCreep.GetGama(Me.SectionI.SecM, Me.SectionI.MainMat, Ti, Ti_1)
        ' The J-end coefficient is also computed with the I-end material.
        GmaJ = ShrinkCreep.GetGama(Me.SectionJ.SecM, Me.SectionI.MainMat, Ti, Ti_1)
        '计算平均面积系数（使用平均面积系数的好处是计算出的七种自应力不出现二阶小量问题）
        Gma = (GmaI + GmaJ) / 2

        '获取面积发生变化需要考虑自应力计算时的单元刚度矩阵
        ReDim Me.KFe(5, 5)
        ' Every entry of Ke is scaled, e.g. Ke(0,0)=1000 with Gma=0.2 gives 200. Ke must already
        ' exist from GetGK.
        For i = 0 To 5
            For j = 0 To 5
                Me.KFe(i, j) = Me.Ke(i, j) * Gma
            Next j
        Next i

        '变换到整体坐标系下
        Me.KF0 = GetRTKR(Me.KFe)

        '获取FKije节点刚度
        ElementK.GetKij(Me.KFe, KFiie, Me.KFjje, Me.KFije, Me.KFjie)

        '获取KFij节点刚度(不考虑自应力)
        ElementK.GetKij(Me.KF0, Me.KFii0, Me.KFjj0, Me.KFij0, Me.KFji0)

    End Sub

    ''' <summary>
    ''' 获取R转换矩阵
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetR6() As Double(,)
        ' At Angle=π/2, R(0,1)=1 makes the local axial component equal global Y, and R(1,0)=-1
        ' makes the local transverse component equal minus global X; rotations pass through
        ' unchanged.
        Dim R(5, 5) As Double

        Dim Ang As Double = Me.Angle

        R(0, 0) = Math.Cos(Ang) : R(0, 1) = Math.Sin(Ang)
        R(1, 0) = -Math.Sin(Ang) : R(1, 1) = Math.Cos(Ang)
        R(2, 2) = 1.0#

        R(3, 3) = Math.Cos(Ang) : R(3, 4) = Math.Sin(Ang)
        R(4, 3) = -Math.Sin(Ang) : R(4, 4) = Math.Cos(Ang)
        R(5, 5) = 1.0#

        Return R
    End Function

    ''' <summary>
    ''' 获取R转换矩阵
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetRT6() As Double(,)
        ' This is the transpose of GetR6, built with the same angle.
        Dim R(5, 5) As Double

        Dim Ang As Double = Me.Angle

        R(0, 0) = Math.Cos(Ang) : R(0, 1) = -Math.Sin(Ang)
        R(1, 0) = Math.Sin(Ang) : R(1, 1) = Math.Cos(Ang)
        R(2, 2) = 1.0#

        R(3, 3) = Math.Cos(Ang) : R(3, 4) = -Math.Sin(Ang)
        R(4, 3) = Math.Sin(Ang) : R(4, 4) = Math.Cos(Ang)
        R(5, 5) = 1.0#

        Return R
    End Function

    ''' <summary>
    ''' 获取ij节点力
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetFij(ByVal Di() As Double, ByVal Dj() As Double) As Double()
        Dim Fe(5) As Double
        '转换到单元坐标系下
        For i = 0 To 2
            Fe(i) = Di(i)
            Fe(i + 3) = Dj(i)
        Next

        Dim r6(,) As Double = Me.GetR6
        Dim O() As Double = Maths.Matrix.Multip(r6, Fe)
        Dim r() As Double = Maths.Matrix.Multip(Me.Ke, O)

        Return r
    End Function

    ''' <summary>
    ''' 获取点的坐标系变换ke=RTKoR
    ''' </summary>
    ''' <param name="Ke"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetRTKR(ByVal Ke As Double(,)) As Double(,)
        ' The product order RT·K·R matters: swapping the two rotations would apply the inverse
        ' transformation.
        Dim T, R6 As Double(,)
        Dim RT6 As Double(,) = Me.GetRT6

        R6 = Me.GetR6
        T = Maths.Matrix.Multip(RT6, Ke)
        T = Maths.Matrix.Multip(T, R6)

        Return T
    End Function
End Class
