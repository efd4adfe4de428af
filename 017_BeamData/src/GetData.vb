Imports DataIO
Imports Entity
Imports Shape

''' <summary>
''' Shared helpers that build Group arrays from the beam's stored layout, mirror shapes, and
''' evaluate tendon positions at a chosen cross-section.
''' </summary>
Public Class GetData

    ''' <summary>
    ''' 所有布筋的半径，去重并由小到大排序
    ''' </summary>
    ''' <param name="Groups"></param>
    Public Shared Function GetBindsRadius(ByVal Groups() As Group) As Double()
        ' Empty or missing input gives Nothing rather than an empty array.
        If Groups Is Nothing OrElse Groups.Length = 0 Then Return Nothing

        Dim Radius() As Double = Nothing
        For i As Integer = 0 To UBound(Groups)
            Dim GroupRadius() As Double = Groups(i).Shape.GetRadius()
            ' Radius starts as Nothing and collects the radii of every group in order.
            Radius = Maths.Array.AddArray(Radius, GroupRadius)
        Next
        ' Duplicates are removed with a tolerance of 0.01, then the list is sorted in place
        ' from smallest to largest.
        Radius = Maths.Array.RejectSame(Radius, 0.01)
        Maths.Array.MintoMax(Radius)
        Return Radius
    End Function

    ''' <summary>
    ''' 获取绑定数据
    ''' </summary>
    ''' <param name="Edge"></param>
    ''' <param name="Analyse">true,分析文件</param>
    Public Shared Function GetGroups(ByVal Edge As PlaneSide, Optional ByVal Analyse As Boolean = False) As Group()
        ' Builds one fully bound Group for each site that names a shape file, in site order.
        Dim aGroup() As Group
#If True Then
        '注意与行级选择，构造选择的同步
        '连接定位
        Dim 合成梁 As New BeamMain(Edge.Datas.UserID, Edge.Datas.BeamDir, Edge.Datas.BeamID, Edge.Datas.RailWay)
        Dim elemPT As New PreSite
        合成梁.SetData(elemPT)
        合成梁.Input()
        ' A beam with no sites gives Nothing, not an empty array.
        If elemPT.Site Is Nothing OrElse elemPT.Site.Count = 0 Then Return Nothing

        PreSite.GetXi(Edge.Datas.SizeData, elemPT.Site)

        Dim IC As Integer = 0
        ' Sized for every site and trimmed afterwards to the number actually filled.
        ReDim aGroup(elemPT.Site.Count - 1)     '包含前翼、后翼


        For i As Integer = 0 To elemPT.Site.Count - 1
            ' Sites with an empty FileID are skipped. IC then lags behind i, while ID still
            ' records the site index.
            If elemPT.Site(i).FileID <> "" Then
                Dim GroupID As New PreShape(Edge.Datas.UserID, Edge.Datas.BeamDir, Edge.Datas.BeamID, Edge.Datas.RailWay)
                GroupID.DataID = elemPT.Site(i).FileID
                GroupID.InputData()

                ' Mirrored sites swap in a mirrored shape. Xi is zeroed after GetMirrorShape
                ' has used it as the base point, so the Group built next gets InsertPt(0) of
                ' 0.
                If elemPT.Site(i).Mirror = 1 Then
                    GroupID = GetMirrorShape(GroupID, elemPT.Site(i))
                    elemPT.Site(i).Xi = 0.0
                End If

                aGroup(IC) = New Group(GroupID, elemPT.Site(i))                               '使用中的定位
                aGroup(IC).StartStage = elemPT.Site(i).StartStage
                aGroup(IC).EndStage = elemPT.Site(i).EndStage

                ' The order matters: GetMaterial creates the anchors and duct, GetBind builds
                ' vBaseCurve, and GetBinds needs vBaseCurve to build the per-tendon curves.
                aGroup(IC).GetMaterial()
                aGroup(IC).GetBind(Edge)
                aGroup(IC).GetBinds(Edge)
                aGroup(IC).ID = i + 1
                IC += 1

            End If
        Next


        '启用的个数
        If IC > 0 Then
            ' Trims the array to the filled part. If no site had a file, the result is
            ' Nothing.
            ReDim Preserve aGroup(IC - 1)
        Else
            aGroup = Nothing
        End If
#End If
        Return aGroup
    End Function

    ''' <summary>
    ''' 获取绑定数据
    ''' </summary>
    ''' <param name="Groups"></param>
    ''' <param name="Loction">布筋位置</param>
    Public Shared Function GetGroups(ByVal Groups() As Group, ByVal Loction As DataIO.PreLocation) As Group()
        Dim aGroup() As Group
#If True Then

        ' Keeps the input order and returns the same Group objects, not copies. The result is
        ' Nothing when the input is empty or no group matches Loction.
        If Groups Is Nothing OrElse Groups.Length = 0 Then Return Nothing

        Dim IC As Integer = 0
        ReDim aGroup(UBound(Groups))

        For i As Integer = 0 To UBound(Groups)
            If Groups(i).Location = Loction Then
                aGroup(IC) = Groups(i)
                IC += 1

            End If
        Next


        '启用的个数
        If IC > 0 Then
            ReDim Preserve aGroup(IC - 1)
        Else
            aGroup = Nothing
        End If
#End If
        Return aGroup
    End Function

#Region "镜像"

    ''' <summary>
    ''' 镜像布筋形状
    ''' </summary>
    ''' <param name="Si"></param>
    ''' <param name="vSite"></param>
    Public Shared Function GetMirrorShape(ByVal Si As PreShape, ByVal vSite As VerticalSite) As PreShape
        ' Builds a new PreShape with the same identifiers and indices. Its start and end
        ' anchors are swapped. Its vertical points are moved to the site and reflected about
        ' vSite.MirrorX. Its plan points are reflected about the mid X of their first and last
        ' corners.
        Dim ShapeMirror As New PreShape
        '共享文件标识
        ShapeMirror.UserID = Si.UserID
        '相对路径
        ShapeMirror.BeamDir = Si.BeamDir
        ShapeMirror.BeamID = Si.BeamID
        ShapeMirror.DataID = Si.DataID
        ShapeMirror.NumberIndex = Si.NumberIndex
        ShapeMirror.MaterialIndex = Si.MaterialIndex
        ' Mirroring reverses which end comes first, so the anchor indices swap with it.
        ShapeMirror.StartAnchorIndex = Si.EndAnchorIndex
        ShapeMirror.EndAnchorIndex = Si.StartAnchorIndex
        ShapeMirror.Location = Si.Location
        ShapeMirror.AlignWeb = Si.AlignWeb

        '镜像变换 avPt
        Dim BasePt(2) As Double
        '梁部绝对位置
        BasePt(0) = vSite.Xi
        BasePt(1) = vSite.Yi
        ShapeMirror.vPts = VerticalMirror(Si.vPts, BasePt, vSite.MirrorX)

        '平面镜像,获取镜面线
        Dim VectorX As Double  '镜面直线
        ' The mirror axis is halfway between the first and last corner in X. Example: corners
        ' at X = 2 and X = 10 give VectorX = 6, so the plan shape flips end for end within its
        ' own span.
        VectorX = (Si.pBasePts.Corner(0).Pt(0) + Si.pBasePts.Corner(Si.pBasePts.Corner.Count - 1).Pt(0)) / 2
        ShapeMirror.pBasePts = PlaneMirror(Si.pBasePts, VectorX)

        '平面定位，变换起止点，直线变换
        If Si.pSite IsNot Nothing Then ShapeMirror.pSite = pSiteMirror(Si.pSite)
        Return ShapeMirror
    End Function

    ''' <summary>
    ''' vpt镜像变换
    ''' </summary>
    ''' <param name="Pts"></param>
    ''' <param name="InertPt"></param>
    Public Shared Function VerticalMirror(ByVal Pts As Curve, ByVal InertPt() As Double, ByVal MirrorX As Double) As Curve
        ' Nothing in gives Nothing out.
        If Pts Is Nothing Then Return Nothing
        ' A vertical mirror line at X = MirrorX, running from Y = -100 to Y = 100.
        Dim MirrorLine As New Line  '镜面直线
        MirrorLine.Pt1(0) = MirrorX
        MirrorLine.Pt1(1) = -100
        MirrorLine.Pt2(0) = MirrorX
        MirrorLine.Pt2(1) = 100
        '
        Dim MovePt() As Double
        ReDim MovePt(2)
        Dim Vector() As Double
        ReDim Vector(2)
        ' The move is applied before the reflection, so MirrorX is read in the moved
        ' coordinates.
        Dim vNewPts As Curve = Pts.Move(MovePt, InertPt)
        vNewPts = vNewPts.Mirror(MirrorLine, True)

        Return vNewPts
    End Function

    ''' <summary>
    ''' pLine平面镜像
    ''' </summary>
    ''' <param name="Pts"></param>
    ''' <param name="MirrorX"></param>
    Public Shared Function PlaneMirror(ByVal Pts As Curve, ByVal MirrorX As Double) As Curve
        ' Reflects the plan curve across a line whose two points both have X = MirrorX.
        Dim MirrorLine As New Line  '镜面直线
        MirrorLine.Pt1(0) = MirrorX
        MirrorLine.Pt1(1) = -100
        MirrorLine.Pt2(0) = MirrorX
        '
        Dim vNewPts As Curve = Pts.Mirror(MirrorLine, True)

        Return vNewPts
    End Function

    ''' <summary>
    ''' 镜像变换
    ''' </summary>
    ''' <param name="pSite"></param>
    Public Shared Function pSiteMirror(ByVal pSite As List(Of PlaneSite)) As List(Of PlaneSite)
        ' Returns a new list in which each site's end-specific values trade places: DZi with
        ' DZj, and StartSaw with EndSaw. WebIDStr and Mirror are copied as they are. Example:
        ' DZi 0.2 and DZj 0.5 become DZi 0.5 and DZj 0.2. A null list fails on Count.
        Dim pSiteM As List(Of PlaneSite)
#If True Then
        '注意参数有效值
        pSiteM = New List(Of PlaneSite)
        For i As Integer = 0 To pSite.Count - 1
            Dim PlaneSiteM As New PlaneSite
            PlaneSiteM.WebIDStr = pSite(i).WebIDStr
            PlaneSiteM.DZi = pSite(i).DZj
            PlaneSiteM.DZj = pSite(i).DZi
            PlaneSiteM.Mirror = pSite(i).Mirror
            PlaneSiteM.EndSaw = pSite(i).StartSaw
            PlaneSiteM.StartSaw = pSite(i).EndSaw
            pSiteM.Add(PlaneSiteM)
        Next
#End If
        Return pSiteM
    End Function
#End Region

#Region "Prestress Center"

    ''' <summary>
    ''' Returns one circle per tendon at section Xk. Its X is the tendon's plan offset from
    ''' GetSecOffset. Its Y is the tendon's vertical Y at Xk plus a term that depends on
    ''' location. Offsets of Nothing give a result of Nothing.
    ''' </summary>
    Public Shared Function GetSecPrestressCenter(ByVal Edge As PlaneSide, ByVal Bix As Group, ByVal Xk As Double) As Entity.Circle()
        Dim pv() As Entity.Circle = Nothing
        Dim nYs() As Double = GetSecOffset(Edge, Bix, Xk)
        Dim lHO As DataOutSec = Nothing
        Dim vOutLine As Pline = Nothing
        ' Only mLeft needs the true top outline; mRight reads lHO directly. Other locations
        ' add no term.
        If Bix.Location = PreLocation.顶板纵向束 Then
            '边梁
            lHO = OutSec.GetMidOutSecData(Xk, Edge.Datas.OutSec)
            vOutLine = ForOutLine.GetTrueTopLine(lHO)

        ElseIf Bix.Location = PreLocation.底板纵向束 Then
            '辅翼缘梁
            lHO = OutSec.GetMidOutSecData(Xk, Edge.Datas.OutSec)
        End If

        If nYs IsNot Nothing Then

            ReDim pv(UBound(nYs))
            Dim Yk As Double
            Dim InsertPt(2) As Double

            For i As Integer = 0 To UBound(nYs)
                Dim Ys As Double = 0
                If Bix.Location = PreLocation.顶板纵向束 Then
                    ' For mLeft, the added term is the outline's Y at the tendon's plan
                    ' offset. For mRight it is LeftLOWi times that offset.
                    Ys = vOutLine.GetMidYFromX(nYs(i))
                ElseIf Bix.Location = PreLocation.底板纵向束 Then
                    '辅翼缘梁
                    Ys = lHO.LeftLOWi * nYs(i)
                End If

                ' vPlinei(i) pairs with the offset nYs(i), because GetBinds fills both
                ' per-tendon arrays with the same index.
                Dim Y As Double = Bix.vPlinei(i).GetMidYFromX(Xk)
                ' Example: offset 1.5, outline Y 2.0 and tendon Y -0.3 give a center of (1.5,
                ' 1.7).
                Yk = Y + Ys
                Dim X As Double = nYs(i)
                InsertPt(0) = nYs(i)
                InsertPt(1) = Yk
                pv(i) = New Entity.Circle
                ' InsertPt is reused on every pass, so each circle gets a cloned array of its
                ' own.
                pv(i).Center = InsertPt.Clone
            Next
        End If

        Return pv
    End Function

    ''' <summary>
    ''' 各预应力筋在截面处的平面偏移
    ''' </summary>
    ''' <param name="Edge"></param>
    ''' <param name="Bix"></param>
    ''' <param name="Xk"></param>
    Private Shared Function GetSecOffset(ByVal Edge As PlaneSide, ByVal Bix As Group, ByVal Xk As Double) As Double()
        ' For each tendon, passes its vertical curve, that curve's Y at Xk, its plan curve and
        ' its plane site to BindPlane.GetPlaneZi to get the plan offset at Xk. Returns Nothing
        ' if GetBinds never allocated pCurve.
        Dim pBaseCurve() As PreStress = Bix.pCurve

        Dim lLine As New Line
        Dim YsPstress() As Double = Nothing

        Dim Pt(2) As Double

        Dim YsFirst As Double
        If pBaseCurve Is Nothing Then Return Nothing

        ReDim YsPstress(UBound(pBaseCurve))
        For i As Integer = 0 To UBound(pBaseCurve)
            YsFirst = Bix.vPlinei(i).GetMidYFromX(Xk)
            lLine.Pt1(0) = -100
            lLine.Pt1(1) = -System.Math.Abs(YsFirst)
            lLine.Pt2(0) = 100
            '起始点在transform之前赋值  
            lLine.Pt2(1) = -System.Math.Abs(YsFirst)

            Dim pSite_i As PlaneSite = Bix.Shape.pSite(i)

            Dim YsZX As Double
            Dim XsZX As Pline
            XsZX = pBaseCurve(i).GetPLine(0.1)
            YsZX = XsZX.GetMidYFromX(Xk)

            Dim vCurve_i As PreStress = Bix.vCurve(i)
            ' Each tendon uses its own vertical curve and plane site, indexed the same way as
            ' pCurve.
            YsFirst = vCurve_i.GetPLine(0.1).GetMidYFromX(Xk)
            '需传入未变形中轴坐标
            YsPstress(i) = BindPlane.GetPlaneZi(Edge, vCurve_i, YsFirst,
                                                pBaseCurve(i), pSite_i, Xk, Bix.Location, Bix.AlignWeb)
        Next

        Return YsPstress

    End Function

#End Region


End Class
