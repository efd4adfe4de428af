Imports DataIO.Datas
Imports BeamData
Imports BeamData.GetData
Imports Maths
Imports Maths.Array
Partial Public Class PreBind
    ''' <summary>
    ''' 截面应力
    ''' </summary>
    ''' <remarks></remarks>
    Public StageStress As Fx
    ''' <summary>
    ''' 应力范围
    ''' </summary>
    ''' <remarks></remarks>
    Public SecXi() As Double
    ''' <summary>
    ''' 索单元X轴
    ''' </summary>
    ''' <remarks></remarks>
   Private Eles As List(Of Element2D)

    ''' <summary>
    ''' 瞬时预应力
    ''' </summary>
    ''' <remarks></remarks>
    Public Loss1 As StressLoss1
    ''' <summary>
    ''' 摩擦预应力
    ''' </summary>
    ''' <remarks></remarks>
    Public Loss2 As StressLoss2
    ''' <summary>
    ''' 锚圆周向预应力
    ''' </summary>
    ''' <remarks></remarks>
    Public Loss3 As StressLoss3
    ''' <summary>
    ''' 弹性压缩预应力
    ''' </summary>
    ''' <remarks></remarks>
    Public Loss4 As StressLoss4
    ''' <summary>
    ''' 收缩徐变预应力
    ''' </summary>
    ''' <remarks></remarks>
    Public Loss5 As StressLoss5    

    ''正截面预应力次内力
    Public Loss6 As StressLoss6
    ''' <summary>
    ''' 绷条线
    ''' </summary>
    ''' <remarks></remarks>
    Public PLine3D As Entity.Pline
    ''' <summary>
    ''' 钢筋线
    ''' </summary>
    ''' <remarks></remarks>
    Public Pline2D As Entity.Pline
    ''' <summary>
    ''' 实际布索范围
    ''' </summary>
    ''' <remarks></remarks>
    Public vPline As Entity.Pline  
    ''' <summary>
    ''' 预应力材料特性
    ''' </summary>
    ''' <remarks></remarks>
    Public Mat As SystemData.Prestress
    ''' <summary>
    ''' 截面内管道
    ''' </summary>
    ''' <remarks></remarks>
    Public Pipe As Pipe
    '------------------新增-----------------
    ''' <summary>
    ''' 根数
    ''' </summary>
    ''' <remarks></remarks>
    Public Count As Integer
    ''' <summary>
    ''' 截面编号
    ''' </summary>
    ''' <remarks></remarks>
    Public ID As Integer   
    ''' <summary>
    ''' 分组索
    ''' </summary>
    ''' <remarks></remarks>
    Public Bind As Group
    ''' <summary>
    ''' 面侧
    ''' </summary>
    ''' <remarks></remarks>
    Private m_PlaneType As PlaneSide
    Public ShapeID As String
    ''' <summary>
    ''' 是否有转向
    ''' </summary>
    ''' <remarks></remarks>
    Private LoopBind As Boolean
    Public Sub New()

    End Sub
    ''' <summary>
    ''' One tendon group bound on Edge: its lines, material, duct, anchors and identity come from the
    ''' group; LoopBind is the railway flag that picks the railway loss rules.
    ''' </summary>
    Public Sub New(ByVal Edge As PlaneSide, ByVal Bind As Group, ByVal Eles As List(Of Element2D))
        m_PlaneType = Edge
        Me.Bind = Bind
        Me.Eles = Eles
        PLine3D = Bind.PLine3D
        Pline2D = Bind.PLine2D
        vPline = Bind.vLine
        Mat = Bind.Material
        Pipe = Bind.Pipe
        Count = Bind.pCount
        ID = Bind.ID
        ShapeID = Bind.BindID
        LoopBind = Edge.Datas.SizeData.RailWay
        LeftAnchor = Bind.LeftAnchorSide
        RightAnchor = Bind.RightAnchorSide
    End Sub
    Public Function Copy() As PreBind
        Dim nPreBind As PreBind
        ' Copy returns Nothing when there is no PLine3D, and GetStageBinds skips that Nothing
        ' when building its list.
        If PLine3D Is Nothing Then Return Nothing
        nPreBind = New PreBind()
        ' Bind, Eles, the polylines, Mat, Pipe and SecXi are passed as references, so the copy
        ' shares these objects and arrays with the source. X0, Enabled, StartTime, PreForced,
        ' InstallDays, SecYi and SecAngle are copied by value.
        nPreBind.Bind = Bind
        nPreBind.Eles = Eles
        nPreBind.PLine3D = PLine3D
        nPreBind.Pline2D = Pline2D
        nPreBind.vPline = vPline
        nPreBind.Mat = Mat
        nPreBind.Count = Count
        nPreBind.Pipe = Pipe
        nPreBind.ID = ID
        nPreBind.ShapeID = ShapeID
        nPreBind.LoopBind = LoopBind
        nPreBind.LeftAnchor = LeftAnchor
        nPreBind.RightAnchor = RightAnchor
        nPreBind.SecXi = Me.SecXi
        nPreBind.X0 = X0
        nPreBind.Enabled = Enabled
        nPreBind.StartTime = StartTime
        nPreBind.PreForced = PreForced
        nPreBind.InstallDays = InstallDays
        nPreBind.SecYi = SecYi
        nPreBind.SecAngle = SecAngle
        ' Each loss object is rebuilt from the shared geometry and material, so the source and the
        ' copy never share loss objects. Only the computed curves are carried over, below.
        nPreBind.Loss1 = New StressLoss1(PLine3D, Mat)
        nPreBind.Loss2 = New StressLoss2(PLine3D, Mat)
        nPreBind.Loss3 = New StressLoss3(PLine3D, Mat)
        nPreBind.Loss4 = New StressLoss4(PLine3D, vPline, Mat)
        nPreBind.Loss5 = New StressLoss5(PLine3D, Mat, LoopBind)
        nPreBind.Loss6 = New StressLoss6(PLine3D, vPline, Mat)
        ' StageStress starts as an empty Fx and is replaced by the source's curve when the source
        ' has one.
        nPreBind.StageStress = New Fx
        ' A curve is copied only when the source has both the loss object and its Loss curve.
        ' Otherwise the copy keeps whatever the new object holds.
        If Loss1 IsNot Nothing Then If Loss1.Loss IsNot Nothing Then nPreBind.Loss1.Loss = Loss1.Loss.Copy
        If Loss2 IsNot Nothing Then If Loss2.Loss IsNot Nothing Then nPreBind.Loss2.Loss = Loss2.Loss.Copy
        If Loss3 IsNot Nothing Then If Loss3.Loss IsNot Nothing Then nPreBind.Loss3.Loss = Loss3.Loss.Copy
        If Loss4 IsNot Nothing Then If Loss4.Loss IsNot Nothing Then nPreBind.Loss4.Loss = Loss4.Loss.Copy
        If Loss5 IsNot Nothing Then If Loss5.Loss IsNot Nothing Then nPreBind.Loss5.Loss = Loss5.Loss.Copy
        If Loss6 IsNot Nothing Then If Loss6.Loss IsNot Nothing Then nPreBind.Loss6.Loss = Loss6.Loss.Copy
        If StageStress IsNot Nothing Then nPreBind.StageStress = StageStress.Copy
        Return nPreBind
    End Function
    ''' <summary>
    ''' LeftAnchor and RightAnchor go to StressLoss1.GetX0 and are set on Loss1 and Loss2 before
    ''' each GetLoss call.
    ''' </summary>
    Public Property LeftAnchor As Boolean
    Public Property RightAnchor As Boolean
    ''' <summary>
    ''' 面YI
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SecYi As Double
    ''' <summary>
    ''' 截面角度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SecAngle As Double
    ''' <summary>
    ''' 计算X范围
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetSecXi()
        ' GetSecXi must run first for a tendon. It sets X0, which GetLoss1 and GetLoss2 read. It
        ' fills SecXi and creates Loss3 to Loss6, which GetLoss4, GetLoss5 and GetLoss6 use
        ' without creating them. Without PLine3D nothing is set.
        If PLine3D Is Nothing Then Exit Sub
        X0 = StressLoss1.GetX0(PLine3D, Mat, LeftAnchor, RightAnchor)
        SecXi = GetXi(Eles)
        ' Recreating Loss3 to Loss6 drops any curves computed in an earlier run.
        Loss3 = New StressLoss3(PLine3D, Mat)
        Loss4 = New StressLoss4(PLine3D, vPline, Mat)
        Loss5 = New StressLoss5(PLine3D, Mat, LoopBind)
        Loss6 = New StressLoss6(PLine3D, vPline, Mat)
    End Sub
    ''' <summary>
    ''' 张拉预应力损失
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetLoss1()
        If PLine3D Is Nothing Then Exit Sub
        ' A fresh Loss1 is made on each call. Its anchor flags are assigned before GetLoss(X0) is
        ' called.
        Loss1 = New StressLoss1(PLine3D, Mat)
        Loss1.LeftAnchor = LeftAnchor
        Loss1.RightAnchor = RightAnchor
        Loss1.GetLoss(X0)
    End Sub
    '-------------------------------------
    ''' <summary>
    ''' 摩擦损失
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetLoss2()
        If PLine3D Is Nothing Then Exit Sub
        ' Same pattern as GetLoss1: the old Loss2 is replaced, the anchors are set, then the loss
        ' is computed from Mat and X0.
        Loss2 = New StressLoss2(PLine3D, Mat)
        Loss2.LeftAnchor = LeftAnchor
        Loss2.RightAnchor = RightAnchor
        Loss2.GetLoss2(Mat, X0)
    End Sub
   
    '-------------------------------------------------
    ''' <summary>
    ''' 弹性压缩预应力
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetLoss4(ForcedBind As PreBind, EleInForce As List(Of Force), StageID As Integer)
        If PLine3D Is Nothing Then Exit Sub
        ' Loss4 must already exist from GetSecXi. This tendon's SecXi and Eles are passed along
        ' with the caller's arguments.
        Loss4.GetLoss4(Me.SecXi, Me.Eles, ForcedBind, EleInForce, StageID)
    End Sub
    ''' <summary>
    ''' 收缩徐变预应力
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetLoss5(StageDays As Integer)
        If PLine3D Is Nothing Then Exit Sub
        ' Reads Loss1.Loss, Loss2.Loss and Loss4.Loss, so GetLoss1, GetLoss2 and GetLoss4 must run
        ' first. Loss3 is not passed.
        Loss5.GetLoss5(StageDays, SecXi, Loss1.Loss, Loss2.Loss, Loss4.Loss)
    End Sub
    ''正截面预应力次应力
    Public Sub GetLoss6(Binds As List(Of PreBind), EleInForce As List(Of Force), T As Double, T0 As Double, ts As Double, StageID As Integer)
        If PLine3D Is Nothing Then Exit Sub
        ' LoopBind chooses between GetLoss6 and GetLoss6_Loops. Both receive the same arguments.
        If Not LoopBind Then
            Loss6.RoadwayLoss6(SecXi, Mat, Eles, Binds, EleInForce, T, T0, ts, StageID)
        Else
            Loss6.RailWayLoss6(SecXi, Mat, Eles, Binds, EleInForce, T, T0, ts, StageID)
        End If
    End Sub
    ''' <summary>
    ''' 张拉时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StartTime As Integer
    ''' <summary>
    ''' 是否是预先张拉的绷条
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PreForced As Boolean

    ''' <summary>
    ''' 是否使用
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Enabled As Boolean
    ''' <summary>
    ''' X0
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property X0 As Double
    ''' <summary>
    ''' 安装时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InstallDays As Integer
    ''' <summary>
    ''' 开始坐标值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StartX As Double
        Get
            ' StartX and EndX are the X of the first and last points of Pline2D, or 0 without it.
            ' They bound SecXi and identify a tendon across stages.
            If Pline2D IsNot Nothing Then
                Return Pline2D.Pt1(0)
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property EndX As Double
        Get
            If Pline2D IsNot Nothing Then
                Return Pline2D.Pt2(0)
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    '''存储当前以前阶段处理的次内力累加
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetStageStress()
        If PLine3D Is Nothing Then Exit Sub
        ' Loss1.Loss is read here without a check, so GetLoss1 must have run. Its stations are
        ' merged with SecXi, so the result has a point at every element node and every loss-curve
        ' point.
        Dim iXi() As Double = AddArray(Loss1.Loss.Xi, SecXi)
        ' Stations closer than 1/1000 are treated as the same by RejectSame before MintoMax is
        ' applied.
        iXi = RejectSame(iXi, 1 / 1000)
        MintoMax(iXi)
        StageStress = New Fx
        StageStress.Xi = iXi.Clone()
        ReDim StageStress.Yi(UBound(iXi))
        ' Each loss curve is read at the station with GetMidY. A missing loss object or curve adds
        ' nothing.
        For i = 0 To UBound(iXi)
            Dim iStressLoss As Double = 0
            If Loss1 IsNot Nothing Then If Loss1.Loss IsNot Nothing Then iStressLoss += Loss1.Loss.GetMidY(iXi(i))
            If Loss2 IsNot Nothing Then If Loss2.Loss IsNot Nothing Then iStressLoss += Loss2.Loss.GetMidY(iXi(i))
            If Loss3 IsNot Nothing Then If Loss3.Loss IsNot Nothing Then iStressLoss += Loss3.Loss.GetMidY(iXi(i))
            If Loss4 IsNot Nothing Then If Loss4.Loss IsNot Nothing Then iStressLoss += Loss4.Loss.GetMidY(iXi(i))
            If Loss5 IsNot Nothing Then If Loss5.Loss IsNot Nothing Then iStressLoss += Loss5.Loss.GetMidY(iXi(i))
            If Loss6 IsNot Nothing Then If Loss6.Loss IsNot Nothing Then iStressLoss += Loss6.Loss.GetMidY(iXi(i))
            ' Remaining stress is fcon minus the summed losses. For example, fcon 1395 with losses
            ' 40, 60, 0, 25, 80 and 10 gives 1395 − 215 = 1180.
            StageStress.Yi(i) = Me.Mat.fcon - iStressLoss
        Next
    End Sub
    ''' <summary>
    ''' Returns this tendon's stage stress minus that of its counterpart in LastBinds, station by
    ''' station. For example, 1180 now against 1210 before gives −30.
    ''' </summary>
    Public Function GetStageStressLoss(LastBinds As List(Of PreBind)) As Fx
        If LastBinds Is Nothing Or PLine3D Is Nothing Then Return Nothing
        ' As in GetStageStress, this needs Loss1.Loss and uses the same station set.
        Dim iXi() As Double = AddArray(Loss1.Loss.Xi, SecXi)
        iXi = RejectSame(iXi, 1 / 1000)
        MintoMax(iXi)
        Dim mStress As New Fx
        Dim nPreBind As PreBind = Nothing
        For i = 0 To LastBinds.Count - 1
            If LastBinds(i) IsNot Nothing Then
                ' The counterpart must have the same ShapeID, and StartX and EndX within 1/1000 of
                ' this tendon's. The first match wins.
                If LastBinds(i).ShapeID = Me.ShapeID And Math.Abs(LastBinds(i).StartX - Me.StartX) < 1 / 1000 And Math.Abs(LastBinds(i).EndX - EndX) < 1 / 1000 Then
                    nPreBind = LastBinds(i) : Exit For
                End If
            End If
        Next
        ' With no counterpart or no StageStress, the result is an Fx whose Xi and Yi are Nothing,
        ' not Nothing itself. Callers must test Xi.
        If iXi Is Nothing Or nPreBind Is Nothing Or StageStress Is Nothing Then GoTo EndFunction
        'Then mStres=mPreBind.StageStress-nPreBind.StageStress
        ReDim mStress.Xi(UBound(iXi)) : ReDim mStress.Yi(UBound(iXi))
        mStress.Xi = iXi.Clone()
        For i = 0 To UBound(iXi)
            ' The previous stage's curve is evaluated at this tendon's stations, so both values
            ' come from the same X.
            Dim mStressYi As Double = StageStress.GetMidY(iXi(i))
            Dim nStressYi As Double = nPreBind.StageStress.GetMidY(iXi(i))
            mStress.Yi(i) = mStressYi - nStressYi
        Next
        Return mStress
EndFunction:
        mStress.Xi = Nothing : mStress.Yi = Nothing
        Return mStress
    End Function    
    ''' <summary>
    ''' Builds the tendon's station list: StartX, every element node strictly between StartX and
    ''' EndX, then EndX. For example, nodes 0, 10, 20, 30 with a tendon from 5 to 25 give 5, 10, 20,
    ''' 25.
    ''' </summary>
    Private Function GetXi(Eles As List(Of Element2D)) As Double()
        Dim i As Integer
        If PLine3D Is Nothing Then Return Nothing
        Dim iXi() As Double = DataElement.GetBeamXi(Eles)
        ' The upper bound UBound+2 leaves room for all nodes plus both ends. The array is trimmed
        ' to the filled length below.
        Dim jXi() As Double = New Double(UBound(iXi) + 2) {}
        Dim counter As Integer = 0
        jXi(counter) = StartX : counter += 1
        For i = 0 To UBound(iXi)
            If iXi(i) > StartX And iXi(i) < EndX Then jXi(counter) = iXi(i) : counter += 1
        Next
        jXi(counter) = EndX : counter += 1
        ReDim Preserve jXi(counter - 1)
        ' The tolerance here is 1/100, coarser than the 1/1000 used when merging the loss
        ' stations.
        jXi = RejectSame(jXi, 1 / 100)
        MintoMax(jXi)
        Return jXi
    End Function
    ''' <summary>
    ''' Sums tendon end forces on element ELE. Entries 0 to 2 hold Nx, Ny and Mz at end I; entries 3
    ''' to 5 hold them at end J. Each tendon must have StageStress set, because a missing curve
    ''' yields no force line.
    ''' </summary>
    Public Shared Function GetElementSectionPrestressForce(Binds As List(Of PreBind), ELE As Element2D) As Double()
        Dim i As Integer, Mz As Double
        If Binds Is Nothing Then Return Nothing
        Dim XI As Double = ELE.PtI(0)
        Dim XJ As Double = ELE.PtJ(0)
        Dim mForce(5) As Double 'Nx,Ny,Mz
        For i = 0 To Binds.Count - 1
            ' Coverage is inclusive, so a tendon that starts exactly at XI still counts at end I.
            ' A tendon with no vertex beyond XI is skipped at end I.
            If Binds(i).StartX <= XI And Binds(i).EndX >= XI AndAlso Binds(i).PtAtx(XI) IsNot Nothing Then
                Dim iSec As SecProperty = ELE.SECTIONI.SecH
                Dim iFx As Fx = Binds(i).StageStress
                Dim iForce As Entity.Line = Binds(i).GetStartDirForce(iFx, XI)
                ' The force line starts at the tendon point and its length is the force, so the
                ' coordinate differences are the force components.
                Dim Nx As Double = iForce.Pt2(0) - iForce.Pt1(0)
                Dim Ny As Double = iForce.Pt2(1) - iForce.Pt1(1)
                ' The moment is Nx times the tendon's offset from the section's Y0, with the sign
                ' flipped. For example, Nx 2000 at y 0.3 with Y0 0.8 gives −(2000 × −0.5) = 1000.
                Mz = -(Nx * (iForce.Pt1(1) - iSec.Y0))
                mForce(0) += Nx
                mForce(1) += Ny
                mForce(2) += Mz
            End If
            If Binds(i).StartX <= XJ And Binds(i).EndX >= XJ AndAlso Binds(i).PtAtBack(XJ) IsNot Nothing Then
                Dim jSec As SecProperty = ELE.SECTIONJ.SecH
                Dim iFx As Fx = Binds(i).StageStress
                ' At end J the direction is taken toward the vertex behind XJ. With positive
                ' stress, the J-end components therefore point back along the tendon, opposite to
                ' the I-end direction.
                Dim iForce As Entity.Line = Binds(i).GetEndDirForce(iFx, XJ)
                Dim Nx As Double = iForce.Pt2(0) - iForce.Pt1(0)
                Dim Ny As Double = iForce.Pt2(1) - iForce.Pt1(1)
                Mz = -(Nx * (iForce.Pt1(1) - jSec.Y0))
                mForce(3) += Nx
                mForce(4) += Ny
                mForce(5) += Mz
            End If
        Next
        Return mForce
    End Function
    ''' <summary>
    ''' 索端部方向力
    ''' </summary>
    ''' <param name="Stress"></param>
    ''' <param name="Xi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetStartDirForce(Stress As Fx, Xi As Double) As Entity.Line
        If PLine3D Is Nothing Then Return Nothing
        If Stress Is Nothing Then Return Nothing
        ' Pt1 is the tendon point at Xi. Pt2 is the next vertex beyond it, so the force follows
        ' the segment just after Xi.
        Dim Pt1() As Double = PLine3D.GetMidPointFromX(Xi)
        Dim Pt2() As Double = PtAtx(Xi)
        ' The stress is read just right of Xi, taking the value on the tendon's side of a step.
        ' The force is Count × Area × stress / 1000. For example, 12 × 140 × 1200 / 1000 = 2016.
        Dim mLength As Double = Count * Mat.Area * Stress.GetMidY(Pt1(0) + 0.00001) / 1000
        Dim mLine As New Entity.Line
        mLine.Pt1 = Pt1.Clone
        mLine.Pt2 = Maths.Geometry.PointAtLine(mLength, Pt1, Pt2)
        Return mLine
    End Function
    Public Function GetEndDirForce(Stress As Fx, Xj As Double) As Entity.Line
        If PLine3D Is Nothing Then Return Nothing
        ' This mirrors GetStartDirForce. It uses the previous vertex and reads the stress just
        ' left of Xj.
        Dim Pt1() As Double = PLine3D.GetMidPointFromX(Xj)
        Dim Pt2() As Double = PtAtBack(Xj)
        Dim mLength As Double = Count * Mat.Area * Stress.GetMidY(Pt1(0) - 0.00001) / 1000
        Dim mLine As New Entity.Line
        mLine.Pt1 = Pt1.Clone
        mLine.Pt2 = Maths.Geometry.PointAtLine(mLength, Pt1, Pt2)
        Return mLine
    End Function
    ''' <summary>
    ''' 获取前一个点
    ''' </summary>
    ''' <param name="n"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function PtAtx(n As Double) As Double()
        ' Scans the vertices in list order and returns a clone of the first one whose X exceeds n
        ' by more than 0.00001. It returns Nothing when no vertex lies beyond n.
        Dim i As Integer
        Dim mPt() As Double = Nothing
        If PLine3D Is Nothing Then Return Nothing
        For i = 0 To PLine3D.Pts.Count - 1
            If PLine3D.Pts(i).Pt(0) - n > 0.00001 Then
                mPt = PLine3D.Pts(i).Pt.Clone : Exit For
            End If
        Next
        Return mPt
    End Function
    Friend Function PtAtBack(n As Double) As Double()
        ' Scans from the last vertex backward and returns a clone of the first one whose X is
        ' below n by more than 0.00001. It returns Nothing when none is found.
        Dim i As Integer
        Dim mPt() As Double = Nothing
        If PLine3D Is Nothing Then Return Nothing
        For i = PLine3D.Pts.Count - 1 To 0 Step -1
            If n - PLine3D.Pts(i).Pt(0) > 0.00001 Then
                mPt = PLine3D.Pts(i).Pt.Clone : Exit For
            End If
        Next
        Return mPt
    End Function

#Region "    索之间的关系"
    ''' <summary>
    ''' 获取面侧受力筋
    ''' </summary>
    ''' <param name="EleData"></param>
    ''' <param name="Edge"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPreBinds(EleData As DataElement, Edge As PlaneSide) As List(Of PreBind)
        Dim mPreBinds As List(Of PreBind) = Nothing
        Dim MyData As BeamData.Datas = New BeamData.Datas(EleData.UserID, EleData.BeamDir, EleData.BeamID, EleData.RailWay)
        ' The groups for Edge come from GetData.GetGroups(Edge, True) and are turned into tendons
        ' with the overload below.
        Dim Binds() As Group = GetData.GetGroups(Edge, True)
        mPreBinds = GetPreBinds(Binds, EleData.Eles, Edge)
        Return mPreBinds
    End Function
    ''' <summary>
    ''' Makes one PreBind per group in the same order. A tendon's 1-based position in the result is
    ''' therefore its group's index plus one.
    ''' </summary>
    Public Shared Function GetPreBinds(Binds() As Group, Eles As List(Of Element2D), Edge As PlaneSide) As List(Of PreBind)
        If Binds Is Nothing OrElse Binds.Length = 0 Then Return Nothing
        Dim mPreBind As PreBind
        Dim mPreBinds As New List(Of PreBind)
        For i = 0 To UBound(Binds)
            mPreBind = New PreBind(Edge, Binds(i), Eles)
            mPreBinds.Add(mPreBind)
        Next
        Return mPreBinds
    End Function
    ''' <summary>
    ''' The entries of ID are 1-based positions in Binds; for example, ID 3 selects Binds(2). An ID
    ''' past the end shows a message box and is skipped, so the result can be shorter than ID.
    ''' </summary>
    Public Shared Function GetPreBinds(ID() As Integer, Binds As List(Of PreBind), StageID As Integer) As List(Of PreBind)
        Dim mPreBinds As List(Of PreBind), i As Integer
        If ID Is Nothing Or Binds Is Nothing Then Return Nothing
        mPreBinds = New List(Of PreBind)
        For i = 0 To UBound(ID)
            If ID(i) <= Binds.Count Then '有些索范围会改变，导致某阶段有些索没有张拉数据
                mPreBinds.Add(Binds(ID(i) - 1))
            Else
                MsgBox("第" & StageID & "张拉集中的第" & ID(i) & "组索不存在布置范围！", MsgBoxStyle.OkOnly, Nothing)
            End If
        Next
        Return mPreBinds
    End Function
    ''' <summary>
    ''' 获取该阶段总的预应力钢筋束
    ''' </summary>
    ''' <param name="LastBinds"></param>
    ''' <param name="NewBinds"></param>
    ''' <param name="OutBinds"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetStageBinds(LastBinds As List(Of PreBind), NewBinds As List(Of PreBind), OutBinds As List(Of PreBind)) As List(Of PreBind)
        ' Builds the stage's tendon list. New tendons are added as they are, previous-stage
        ' tendons as copies, and then the OutBinds entries are removed.
        Dim mBinds As List(Of PreBind), i As Integer
        mBinds = New List(Of PreBind)
        If NewBinds IsNot Nothing Then
            For i = 0 To NewBinds.Count - 1
                If NewBinds(i) IsNot Nothing Then mBinds.Add(NewBinds(i))
            Next
        End If
        Dim mBind As PreBind
        If LastBinds IsNot Nothing Then
            For i = 0 To LastBinds.Count - 1
                If LastBinds(i) Is Nothing Then Continue For
                ' Copy returns Nothing for a tendon without PLine3D, and that Nothing is not
                ' added.
                mBind = LastBinds(i).Copy : If mBind IsNot Nothing Then mBinds.Add(mBind)
            Next
        End If
        If OutBinds IsNot Nothing Then
            For i = 0 To OutBinds.Count - 1
                ' List.Remove takes out at most one matching entry per OutBinds item.
                ' Previous-stage tendons are in the list as copies, not as the original objects.
                mBinds.Remove(OutBinds(i))
            Next
        End If
        Return mBinds
    End Function
    ''' <summary>
    '''  获取截面钢筋束
    ''' </summary>
    ''' <param name="SecX"></param>
    ''' <param name="StageBinds"></param>
    ''' <param name="StageID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSectionBinds(SecX As Double, StageBinds As List(Of PreBind), StageID As Integer, RailWay As Boolean) As List(Of SecBind)
        ' Collects every enabled tendon whose laying range covers SecX. Each one becomes a SecBind
        ' with its height, angle and stress at SecX.
        Dim SecBind As SecBind, Binds As List(Of SecBind), StressFx As Fx, i As Integer, XL As Double, XR As Double
        If StageBinds Is Nothing OrElse StageBinds.Count = 0 Then Return Nothing
        Binds = New List(Of SecBind)
        ' Above 99, every tendon is switched on. The flag stays set on the passed objects after
        ' the call.
        If StageID > 99 Then
            For i = 0 To StageBinds.Count - 1
                If StageBinds(i) IsNot Nothing Then StageBinds(i).Enabled = True
            Next
        End If
        For i = 0 To StageBinds.Count - 1
            If StageBinds(i) Is Nothing OrElse StageBinds(i).vPline Is Nothing Then Continue For
            XL = StageBinds(i).vPline.Pt1(0) : XR = StageBinds(i).vPline.Pt2(0)
            ' The range is shortened by 1/10 at each end. For example, with XL 5 and XR 25, SecX
            ' 5.05 is excluded and 5.1 is included.
            If SecX >= XL + 1 / 10 And SecX <= XR - 1 / 10 And StageBinds(i).Enabled Then
                SecBind = New SecBind(RailWay)
                SecBind.ShapeID = StageBinds(i).Bind.BindID
                SecBind.Mat = StageBinds(i).Mat
                SecBind.Count = StageBinds(i).Count
                SecBind.SecYi = StageBinds(i).vPline.GetMidYFromX(SecX)
                SecBind.SecAngle = StageBinds(i).vPline.GetMidAngle(SecX)
                SecBind.vPLine = StageBinds(i).vPline
                SecBind.PLine3D = StageBinds(i).PLine3D

                If StageBinds(i).StageStress IsNot Nothing Then
                    StressFx = StageBinds(i).StageStress
                Else
                    StressFx = Nothing
                End If
                ' Without StageStress, the SecBind's Stress is left as created.
                If StressFx IsNot Nothing Then SecBind.Stress = StressFx.GetMidY(SecX)
                Binds.Add(SecBind)
            End If
        Next
        Return Binds
    End Function
    ''' <summary>
    ''' Returns tendons whose laying range overlaps XL to XR by more than 1/10. For example, for the
    ''' range 0 to 10, a tendon from 9.95 to 20 fails because 9.95 is not below 9.9.
    ''' </summary>
    Public Shared Function GetRangeBind(StageBinds As List(Of PreBind), XL As Double, XR As Double) As List(Of PreBind)
        Dim i As Integer
        If StageBinds Is Nothing Then Return Nothing
        Dim RangeBind As New List(Of PreBind)
        For i = 0 To StageBinds.Count - 1
            If StageBinds(i) Is Nothing OrElse StageBinds(i).vPline Is Nothing Then Continue For
            Dim pt1 As Double = StageBinds(i).vPline.Pt1(0)
            Dim pt2 As Double = StageBinds(i).vPline.Pt2(0)
            If pt1 < XR - 1 / 10 And pt2 > XL + 1 / 10 Then RangeBind.Add(StageBinds(i))
        Next
        Return RangeBind
    End Function
#End Region
    Private Function GetCopyVPline2D(vPline As Entity.Pline) As Entity.Pline
        Dim i As Integer, mvPline As Entity.Pline
        Dim Center As Entity.Pline, iCross As Entity.Point, Distance As Double, Pt() As Double, CrossPt() As Double
        Pt = New Double(2) {}
        ' The center line is extended by 100 at both ends so cross lines near the beam ends still
        ' meet it.
        mvPline = New Entity.Pline : Center = m_PlaneType.CenterLine.Extend(100, 100)
        ' Each vertex is read as X, height and lateral offset. The planar point (X, offset, 0) is
        ' located on the center curve.
        For i = 0 To vPline.Pts.Count - 1
            Dim XX As Double = vPline.Pts(i).Pt(0)  '----里程
            Dim ZZ As Double = vPline.Pts(i).Pt(1) '----高度
            Dim YY As Double = vPline.Pts(i).Pt(2)  '----相对中心线的间距
            Pt(0) = XX : Pt(1) = YY : Pt(2) = 0
            ' The mileage along the center curve minus BeamStartSideX gives the point's X measured
            ' from the beam start.
            Dim PtXi As Double = m_PlaneType.PlaneCenter.CenterCurve.GetMileageFormPoint(Pt, True) - m_PlaneType.Datas.BeamStartSideX
            Dim iLine As Entity.Pline = m_PlaneType.GetCrossLine(PtXi, False)
            CrossPt = Entity.Cross.GetIntersection(Center, iLine)
            ' The offset is the distance from the point to the center line along the cross line at
            ' that X. Points left of the center line get a negative sign.
            Distance = Geometry.Distance(CrossPt, Pt)
            Dim AtLeft As Boolean = Entity.PointDir.AtLeft(Pt, Center)
            If AtLeft Then Distance = -Math.Abs(Distance)
            iCross = New Entity.Point
            ' The output vertex is (beam X, height, signed offset to the center line).
            iCross.Pt(0) = PtXi : iCross.Pt(1) = ZZ : iCross.Pt(2) = Distance
            mvPline.Pts.Add(iCross)
        Next
        Return mvPline

    End Function
    ''' <summary>
    ''' Shifts every vertex by MoveDist along X and keeps the other two coordinates.
    ''' </summary>
    Private Function GetvPline2D(vPline As Entity.Pline, MoveDist As Double) As Entity.Pline
        Dim i As Integer, mvPline As Entity.Pline
        mvPline = New Entity.Pline
        For i = 0 To vPline.Pts.Count - 1
            Dim iCross As New Entity.Point
            iCross.Pt(0) = vPline.Pts(i).Pt(0) - MoveDist
            iCross.Pt(1) = vPline.Pts(i).Pt(1)
            iCross.Pt(2) = vPline.Pts(i).Pt(2)
            mvPline.Pts.Add(iCross)
        Next
        Return mvPline
    End Function
    ''' <summary>
    ''' Keeps X and height and sets the third coordinate to 0.
    ''' </summary>
    Private Function GetvPline2D(vPline As Entity.Pline) As Entity.Pline
        Dim i As Integer, mvPline As Entity.Pline
        Dim Pt() As Double = New Double(2) {}
        mvPline = New Entity.Pline
        For i = 0 To vPline.Pts.Count - 1
            Dim XX As Double = vPline.Pts(i).Pt(0)  '----里程
            Dim ZZ As Double = vPline.Pts(i).Pt(1) '----高度
            Dim iCross As New Entity.Point
            iCross.Pt(0) = XX
            iCross.Pt(1) = ZZ
            iCross.Pt(2) = 0
            mvPline.Pts.Add(iCross)
        Next
        Return mvPline
    End Function
End Class
