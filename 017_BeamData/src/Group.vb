Imports DataIO
Imports Entity
Imports SystemData

''' <summary>
''' 施工阶段，一根现浇梁至多可分成n个施工阶段
''' </summary>
Public Class Group

    ''' <summary>
    ''' 材料定义
    ''' </summary>
    Public Material As Prestress
    ''' <summary>
    ''' Duct geometry sized from the material's Classify and Count. Only GetMaterial sets it,
    ''' and GetMaterial also builds its outline for this group's location.
    ''' </summary>
    Public Pipe As Pipe

    ''' <summary>
    ''' 未绑定纵横轴线定位的原始曲线
    ''' </summary>
    Public vBaseCurve0 As Shape.PreStress
    ''' <summary>
    ''' Vertical base curve that GetBinds starts from. For mRight groups it is vBaseCurve0
    ''' itself; otherwise GetBind re-derives it from the plan base curve and the first plane
    ''' site.
    ''' </summary>
    Public vBaseCurve As Shape.PreStress
    Public vDBCurve As Shape.PreStress
    '材料连续的曲线
    Public pBaseCurve As Shape.PreStress
    ''' <summary>
    ''' 与所属截面线元一致的曲线
    ''' </summary>
    Public vLine As Pline
    ''' <summary>
    ''' Spatial polyline of the reference tendon with zero plan offsets at both ends. GetBind
    ''' builds it, and PLine2D is flattened from it.
    ''' </summary>
    Public PLine3D As Pline
    ''' <summary>
    ''' 梁底曲线
    ''' </summary>
    Public PLine2D As Pline

    ''' <summary>
    ''' Anchor at the shape's start end. GetMaterial creates both anchors, so LeftAnchorSide,
    ''' RightAnchorSide and the work-length properties need GetMaterial to have run, or they
    ''' fail on Nothing.
    ''' </summary>
    Public LeftAnchor As Anchor
    Public RightAnchor As Anchor

    ''' <summary>
    ''' 一个施工阶段内 m根预应力筋m组曲线
    ''' 是基准线竖向平移的结果
    ''' </summary>
    Public vLines() As Pline

    ''' <summary>
    ''' m根预应力筋在平面中的连续坐标数据曲线
    ''' </summary>
    Public pCurve() As Shape.PreStress
    ''' <summary>
    ''' m根预应力筋在平面中的非连续坐标数据曲线
    ''' 不连续点很小范围内，坐标大很多，为曲线几倍变坐标值  
    ''' </summary>
    Public vCurve() As Shape.PreStress


    ''' <summary>
    ''' 竖向空间线型。不补间，整体不连续
    ''' </summary>
    Public vPlinei() As Pline

    ''' <summary>
    ''' 平面pline。整体补间连续
    ''' </summary>
    Public PLines2d() As Pline

    Public PLines3d() As Pline

    ''' <summary>
    ''' Set from Shape.Copy in the constructor. Every binding and material step reads its plane
    ''' sites, location and indices.
    ''' </summary>
    Public Shape As PreShape

    ''' <summary>
    ''' Site record for this group along the beam. Its Mirror flag decides BindID, and its Xi
    ''' and Yi seed InsertPt.
    ''' </summary>
    Private mVerticalSite As VerticalSite
    ''' <summary>
    ''' Settings loaded for Shape.UserID in the constructor. They supply the mirror suffix and
    ''' the anchor-end, joint-end and tension-end work lengths.
    ''' </summary>
    Private mSetPrestress As SetPrestress
    Private mID As Integer
    Private mEnabled As Boolean
    ''' <summary>
    ''' Three-element insertion point of the group in beam coordinates. The third element is
    ''' left at zero.
    ''' </summary>
    Private mInsertPt() As Double

#Region " Constructor "

    '初次绑定，布置绑定，放入三视图
    '新增布筋，加入布筋列表
    Public Sub New(ByVal Shape As PreShape, ByVal vSite As VerticalSite)
        ' The constructor only positions the group and loads its settings. GetData.GetGroups
        ' then calls GetMaterial, GetBind and GetBinds in that order to fill the curves, duct
        ' and anchors.
        Me.Shape = Shape.Copy
        mVerticalSite = vSite
        Dim nInsertPt(2) As Double
        InsertPt = nInsertPt
        ReDim nInsertPt(2)
        InsertPt = nInsertPt
        ' For mirrored sites, GetGroups sets Xi to 0.0 before calling this constructor. By
        ' then GetMirrorShape has already used Xi as the base point for the vertical points,
        ' so InsertPt(0) is 0 here.
        InsertPt(0) = vSite.Xi
        InsertPt(1) = vSite.Yi
        mSetPrestress = New SetPrestress(Shape.UserID)
        mSetPrestress.Input()
    End Sub

#End Region

    ''' <summary>
    ''' Set by GetGroups to the site's position in the beam's site list plus one. Sites without
    ''' a file are skipped, so the IDs of a group array can have gaps.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(value As Boolean)
            mEnabled = value
        End Set
    End Property

    Public Property InsertPt() As Double()
        Get
            Return mInsertPt
        End Get
        Set(ByVal value() As Double)
            mInsertPt = value
        End Set
    End Property

#Region " Property "

    ''' <summary>
    ''' 序号+后缀
    ''' </summary>
    Public ReadOnly Property BindID() As String
        Get
            ' Only mirrored sites get the suffix. This keeps a mirrored group's ID distinct
            ' from an unmirrored group with the same NumberIndex.
            If mVerticalSite.Mirror = 1 Then
                Return Shape.NumberIndex & mSetPrestress.IndexSuffix
            Else
                Return Shape.NumberIndex
            End If
        End Get
    End Property

    ''' <summary>
    ''' 绑定线定位点个数
    ''' </summary>
    Public ReadOnly Property pCount() As Integer
        Get
            ' With no plane sites there are no tendons. In that case GetBinds leaves every
            ' per-tendon array unallocated.
            If Shape.pSite IsNot Nothing Then
                Return Shape.pSite.Count
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' 布筋位置
    ''' </summary>
    Public ReadOnly Property Location() As PreLocation
        Get
            Return Shape.Location
        End Get
    End Property

    ''' <summary>
    ''' 是否为锚端，是否是构造要求
    ''' </summary>
    Public ReadOnly Property LeftAnchorSide() As Boolean
        Get
            Return LeftAnchor.AnchorSide
        End Get
    End Property

    ''' <summary>
    ''' 是否为锚端，是否是构造要求
    ''' </summary>
    Public ReadOnly Property RightAnchorSide() As Boolean
        Get
            Return RightAnchor.AnchorSide
        End Get
    End Property

    Public ReadOnly Property AlignWeb() As Boolean
        Get
            ' AlignWeb is stored as a number in the shape; any non-zero value counts as
            ' aligned to the web.
            Return Shape.AlignWeb <> 0
        End Get
    End Property

    ''' <summary>
    ''' 锚下工作长度
    ''' </summary>
    Public ReadOnly Property LeftWorkLength() As Double
        Get
            ' Anchor end wins over joint end, and an end that is neither is treated as a
            ' tensioning end. Example: AnchorSide False with JointSide True gives
            ' JointEndLength.
            If LeftAnchor.AnchorSide Then
                Return mSetPrestress.AnchorEndLength
            ElseIf LeftAnchor.JointSide Then
                Return mSetPrestress.JointEndLength
            Else
                Return mSetPrestress.TenssionEndLength
            End If
        End Get
    End Property

    ''' <summary>
    ''' 锚下工作长度
    ''' </summary>
    Public ReadOnly Property RightWorkLength() As Double
        Get
            If RightAnchor.AnchorSide Then
                Return mSetPrestress.AnchorEndLength
            ElseIf RightAnchor.JointSide Then
                Return mSetPrestress.JointEndLength
            Else
                Return mSetPrestress.TenssionEndLength
            End If
        End Get
    End Property

    Public Property StartStage() As Integer
        Get
            Dim BeginStage As Integer = mStartStage
            ' A stored 0 means unset and is read as stage 1, so the group is active from the
            ' first stage.
            If BeginStage = 0 Then BeginStage = 1
            Return BeginStage
        End Get
        Set(ByVal Value As Integer)
            mStartStage = Value
        End Set
    End Property

    Public Property EndStage() As Integer
        Get
            Dim LastStage As Integer = mEndStage
            ' A stored 0 means unset and is read as 99, so the group stays active through the
            ' last stage.
            If LastStage = 0 Then LastStage = 99
            Return LastStage
        End Get
        Set(ByVal Value As Integer)
            mEndStage = Value
        End Set
    End Property

    ''' <summary>
    ''' 起始施工阶段
    ''' </summary>
    Private mStartStage As Integer
    ''' <summary>
    ''' 终止施工阶段
    ''' </summary>
    Private mEndStage As Integer


    ''' <summary>
    ''' 布筋系（路／隧）
    ''' </summary>
    Private mSys As SystemData.Datas

    ''' <summary>
    ''' 空间绑定
    ''' </summary>
    Public Sub GetBind(ByVal Edge As PlaneSide)
#If True Then   '.. VBC
        mSys = Edge.Datas.MySys

        ' Without plane sites nothing can be bound. The message is shown and every curve field
        ' keeps its previous value.
        If Shape.pSite Is Nothing Then
            MsgBox("No Site for Binding" & BindID & "!")
            Exit Sub
        End If

        '梁底空间曲线
        Dim vBind As New BindVatical(Shape)
        ' Places the unshifted shape on the beam's vertical section at InsertPt. If this
        ' returns Nothing, every later curve in this method is skipped.
        vBaseCurve0 = vBind.GetVerticalCurve(Edge.Datas.vSection, InsertPt)

        If vBaseCurve0 IsNot Nothing Then
            ' Sampled into a polyline at a step of 0.1.
            vLine = vBaseCurve0.GetPLine(0.1)
        End If


        Dim bind As New BindPlane(Shape, vBaseCurve0)

        ' A plane site with zero offsets at both ends and no mirroring yields the reference
        ' tendon, with no lateral shift.
        Dim pTopSite As New PlaneSite With {.DZi = 0.0, .DZj = 0.0, .Mirror = 0}
        pBaseCurve = bind.GetBaseCuve(pTopSite)

        If pBaseCurve IsNot Nothing Then
            ' mRight groups keep the vertical curve unchanged. Other locations recompute it
            ' from the plan route and the first plane site, so the profile follows the plan.
            If Shape.Location <> PreLocation.底板纵向束 Then
                vBaseCurve = bind.GetVerticalCurve(Edge, InsertPt, pBaseCurve, Shape.pSite(0))
            Else
                vBaseCurve = vBaseCurve0
            End If
            PLine3D = bind.GetPLine(Edge, vBaseCurve, pBaseCurve, pTopSite, Shape.Location, AlignWeb)
            ' The 2D polyline is derived from PLine3D, so it can only be built after PLine3D.
            PLine2D = BindPlane.GetPLine2d(PLine3D) 'i1.2.1
        End If
#End If   '.. VBC
    End Sub

    ''' <summary>
    ''' 批量绑定空间与平面基础几何数据
    ''' </summary>
    Public Sub GetBinds(ByVal Edge As PlaneSide)
#If True Then
        '平面平移，竖向可能拉伸。
        If Shape.pSite IsNot Nothing Then
            ' One slot per plane site, which means one per tendon. All five arrays share index
            ' i, and GetData.GetSecOffset and GetSecPrestressCenter rely on that pairing.
            ReDim pCurve(Shape.pSite.Count - 1)      'i1.2.2
            ReDim vCurve(Shape.pSite.Count - 1)      'i2.1.2.1
            ReDim vPlinei(Shape.pSite.Count - 1)     'g2.1.2.1
            ReDim PLines2d(Shape.pSite.Count - 1)    'i1.2.1.2 
            ReDim PLines3d(Shape.pSite.Count - 1)    'i1.2.1.2 

            ' Reads vBaseCurve, which GetBind sets, so GetBind must run before this method.
            Dim bind As New BindPlane(Shape, vBaseCurve)

            For i As Integer = 0 To Shape.pSite.Count - 1
                ' Each tendon's plan curve is the base shape placed by that tendon's own plane
                ' site.
                pCurve(i) = bind.GetBaseCuve(Shape.pSite(i))    'i1.2.2
                If Shape.Location = PreLocation.底板纵向束 Then
                    vCurve(i) = vBaseCurve
                Else
                    ' Non-mRight tendons get a vertical curve fitted to their own plan curve
                    ' and site, so the vertical shape may stretch while the plan shape only
                    ' shifts.
                    vCurve(i) = bind.GetVerticalCurve(Edge, InsertPt, pCurve(i), Shape.pSite(i))  'i2.1.2.1
                End If
                ' Sampled at 0.1, the same step used when a Y is looked up at a section X.
                vPlinei(i) = vCurve(i).GetPLine(0.1)                       'g2.1.2.1
                PLines3d(i) = bind.GetPLine(Edge, vCurve(i), pCurve(i), Shape.pSite(i), Shape.Location, AlignWeb)
                PLines2d(i) = BindPlane.GetPLine2d(PLines3d(i))         'i1.2.3
            Next
        End If
#End If
        '立体绑定完成
    End Sub

    ''' <summary>
    ''' 锚夹具、构造钢材四向扩展，保护层设置，孔道定义
    ''' </summary>  
    Public Sub GetMaterial()
#If True Then
        ' Material must be loaded first, because the duct and both anchors size themselves
        ' from its Classify and Count.
        Material = New Prestress(Shape.UserID, Shape.MaterialIndex)
        Material.Input()   '锚具输入
        Pipe = New Pipe(Material.Classify, Material.Count)
        ' GetPipe sets the diameter and depth that GetPipeCircle and GetPipePLine read, so it
        ' must come first.
        Pipe.GetPipe()
        Pipe.GetPipeCircle()
        Pipe.GetPipePLine(Shape.Location)
        Dim StartAnchor As String
        StartAnchor = Shape.StartAnchorIndex
        Dim EndAnchor As String = Shape.EndAnchorIndex
        ' The left anchor takes the shape's start anchor index and the right anchor its end
        ' index. For mirrored shapes, GetMirrorShape has already swapped the two.
        LeftAnchor = New Anchor
        LeftAnchor.Type = StartAnchor
        LeftAnchor.Count = Material.Count
        LeftAnchor.GetData()
        LeftAnchor.GetSection(Shape.Location)
        RightAnchor = New Anchor
        RightAnchor.Type = EndAnchor
        RightAnchor.Count = Material.Count
        RightAnchor.GetData()
        RightAnchor.GetSection(Shape.Location)
#End If
    End Sub
#End Region


End Class
