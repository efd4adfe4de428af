Imports BeamData
Imports Entity
Imports ModelData
Imports SystemData
Imports Shape
Imports DataIO
Imports BeamSectionBar

Partial Public Class EleSec

    '转至为本单元坐标系下的X坐标
    Public SecX0 As Double
    ''' <summary>
    ''' Reference material for the transformed section. Its E is the modulus that tendon areas are
    ''' scaled against, and its Na multiplies every rebar area.
    ''' </summary>
    Public MainMat As Properties
    Public AddMat As Properties
    ''' <summary>
    ''' SecBind holds the tendons at this section for the current stage, and SecBar holds the
    ''' ordinary rebar. Both are point areas placed at their Yi levels.
    ''' </summary>
    Public SecBind As List(Of SecBind)
    Public SecBar As List(Of SecXBar)
    Public SecHoop As List(Of SecHoop)
    Public SecPreV As SecPreV
    ''' <summary>
    ''' Three sections are filled in this order. SecM is the concrete section built from the shape
    ''' outlines. SecV is that section rebuilt from the valid width polylines, or SecM itself when
    ''' there are no width rows. SecH is SecV combined with tendons and rebar.
    ''' </summary>
    Public SecM As SecProperty, SecV As SecProperty
    Public SecH As SecProperty
    Private Mysec_ID As String
    Private MywidthID As String
    Private MysideID As String
    Private Mysize As DataIO.BeamSize, MyIsRailWay As Boolean
    Public Property Force2 As Double()
    Public OutPts As Curve()
    Public InPts As Curve()
    Public OutPt As Curve
    ''' <summary>截面形状数据与有效宽度数据</summary>
    Public SecData As DataSec
    Public WidethData As DataWidth
    ''' <summary>
    ''' The constructor only stores the keys and the rail flag. Nothing is read until GetSection
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal Size As DataIO.BeamSize, ByVal SecID As String, ByVal WidethID As String, ByVal SecX0 As Double, ByVal SideID As String)
        Mysize = Size
        Mysec_ID = SecID
        MywidthID = WidethID
        Me.SecX0 = SecX0
        MysideID = SideID
        MyIsRailWay = Size.RailWay
    End Sub

    '获取截面
    Public Sub GetSection(ByVal Type As ElementType, ByVal HoopBar As HoopBar, ByVal PreV As vPreStress)
        ' The order matters. The shape must be input and built before its outlines are taken.
        ' OutPts, InPts and OutPt must be set before GetSecI reads them. GetSecI sets SecTopY and
        ' SecBottomY, which GetSectionBar hands to the rebar reader.
        SecData = New DataSec(Mysize)
        SecData.DataID = Mysec_ID
        SecData.Input()
        SecData.GetSecShape()
        OutPts = DataSec.GetOutSecPt(SecData.MainSEC)
        InPts = DataSec.GetInSecPt(SecData.MainSEC)
        ' The merged outer outline is used only for the perimeter and the beam height.
        OutPt = DataSec.GetOutLinePts(OutPts)
        MainMat = SecData.MainMat
        AddMat = SecData.AddMat
        MyIsRailWay = MyIsRailWay

        ' Width rows feed GetSecOut. An empty set makes SecV the same as SecM.
        WidethData = New DataWidth(Mysize)
        WidethData.Input()

        SecM = GetSecI()

        ' This reads the rebar Yi using the top and bottom just found. Hoops and vertical
        ' prestress are read only for the 桥面单元 element type.
        GetSectionBar(Type, HoopBar, PreV)
        SecV = GetSecOut(SecM, WidethData)

    End Sub
    Private Sub GetSectionBar(ByVal ELEtype As ElementType, ByVal HoopBar As HoopBar, ByVal PreV As vPreStress)
        ' Rebar rows are keyed by the side ID, not the section ID. The section's top and bottom Y
        ' are passed before Input.
        Dim SecYiData As New DataSecXBar(Mysize)
        SecYiData.DataID = MysideID
        SecYiData.SecTopY = SecTopY
        SecYiData.SecBottomY = SecBottomY
        SecYiData.Input()
        SecYiData.GetSecBarYi()
        SecBar = SecYiData.BarData

        If ELEtype = ElementType.桥面单元 Then
            SecHoop = HoopBar.GetSecHoop(SecX0)

            SecPreV = PreV.GetSecPreStressV(SecX0)
        Else
            ' For other element types these are cleared, so values from an earlier call do not
            ' survive.
            SecHoop = Nothing
            SecPreV = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Call this after GetSection, because it reads SecV and SecBar. When Binds is Nothing, SecBind
    ''' keeps whatever an earlier stage call left in it.
    ''' </summary>
    Public Sub GetExchangeSection(ByVal Binds As List(Of PreBind), ByVal StageID As Integer)

        If Binds IsNot Nothing Then
            SecBind = PreBind.GetSectionBinds(SecX0, Binds, StageID, MyIsRailWay) '获取截面预应力钢束的Yi和名积
        End If
        SecH = SecExchang(SecV, SecBind, SecBar)
    End Sub

    Public Property SecTopY As Double
    Public Property SecBottomY As Double
    ''' <summary>
    ''' The absolute value makes the result independent of which level is higher. It stays 0 until
    ''' GetSecI has run.
    ''' </summary>
    Public ReadOnly Property BeamH As Double
        Get
            Return Math.Abs(SecTopY - SecBottomY)
        End Get
    End Property

    ''' <summary>
    ''' 获取单元截面的交换截面属性..OutSecPt需要先获取到！！！
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSecI() As SecProperty
        ' The main concrete section comes from OutPts and InPts. When a post-cast strip exists,
        ' its properties are scaled by Ka = MainMat.E/AddMat.E and combined with the main section.
        ' For example, with E values of 34500 and 30000, Ka = 1.15 and a strip area of 0.2 counts
        ' as 0.23.
        Dim SecProperty = New SecProperty

        SecProperty = GetSecProperty(OutPts, InPts)

        Dim PArrOut As Curve(), PArrIn As Curve(), Ka As Double
        PArrOut = Nothing : PArrIn = Nothing
        If SecData.AddSEC Is Nothing Then
            ' With no strip, the main-section result goes straight to the width and height steps.
            GoTo aa
        End If
        Dim Props As New List(Of SecProperty)
        Props.Add(SecProperty)
        PArrOut = DataSec.GetOutSecPt(SecData.AddSEC)
        PArrIn = DataSec.GetInSecPt(SecData.AddSEC)
        Ka = SecData.MainMat.E / SecData.AddMat.E 'E1>E2
        '将后浇带的截面所占的面积用部分的主材料刚度来替代：先假设后浇带完全为主材料，偏安全
        SecProperty = GetSecProperty(PArrOut, PArrIn)
        ' Sign 1 makes CombineSecProperty add this part's area rather than subtract it.
        SecProperty.Sign = 1
        SecProperty.A = SecProperty.A * Ka  '后浇带的截面认为是完全的主材料，采用主材料的付出刚度
        SecProperty.Iy = SecProperty.Iy * Ka
        SecProperty.IZ = SecProperty.IZ * Ka
        SecProperty.Jx = SecProperty.Jx * Ka
        Props.Add(SecProperty)
        ' The combined result carries A, Y0, IZ, Iy, SumS, and the trapezoids and polylines of
        ' both parts. X0 and Jx are not carried into it.
        SecProperty = CombineSecProperty(Props, SecData.MainMat)
aa:     '截面未包含后浇带时，只有元素I没有被赋值
        GetTrapezoid(SecProperty)
        SecProperty.PerimeterU = OutLinePtLength(OutPt)
        '取几何截面最上，最下的坐标点作为当前截面的梁高：不笼统地使用ModelData的GetBeamH
        Dim TopY As Double, BottomY As Double
        ' The section's own outline fixes top and bottom. These values later bound the rebar
        ' reader.
        Call Curve.GetBeamH(OutPt, TopY, BottomY)
        SecTopY = TopY
        SecBottomY = BottomY
        Return SecProperty
    End Function

    Private Function GetSecOut(ByVal SecI As SecProperty, ByVal Width As DataWidth) As SecProperty
        '考虑腹板处的宽度的变化：腹板宽度开始折变即用下一段的最小值：其值偏安全
        Dim SecO As SecProperty
        ' Without width rows, the concrete section itself is used, and only its web levels and
        ' static moments are refreshed below.
        If Width Is Nothing OrElse Width.Count <= 0 Then
            SecO = SecI
        Else
            ' The valid polylines for the given widths are decomposed into trapezoids, whose
            ' summed properties replace the section.
            Dim xSecData As New ValidSection(SecData, Mysize)
            Dim listPL = xSecData.GetValidPLine(Width)
            Dim Tzs = GetOutSection.GetTrapzoid(listPL)
            SecO = GetSecProperty(Tzs)
            SecO.SecPLine = listPL
            SecO.Trapezoids = Tzs
        End If
        SecO.PerimeterU = SecI.PerimeterU
        GetTrapezoid(SecO)
        If SecO.WebYi IsNot Nothing Then
            ' WebSi is sized to match WebYi. Each entry is the concrete static moment about Y0 of
            ' the part beyond that level.
            ReDim SecO.WebSi(UBound(SecO.WebYi))
            For i = 0 To UBound(SecO.WebYi)
                SecO.WebSi(i) = GetSn(SecO, SecO.WebYi(i))
            Next
        End If
        Return SecO
    End Function
    ''' <summary>
    ''' This linearly interpolates the web width at SecV.Y0 between the first pair of WebYi levels
    ''' that brackets it. It returns 0 when Y0 lies in no interval or there are fewer than two
    ''' levels.
    ''' </summary>
    Public Function GetMidWebWidth() As Double
        '获取Y0处的宽度
        Dim Width As Double, Width1 As Double, Width2 As Double, Y1 As Double, Y2 As Double
        For i = 0 To UBound(SecV.WebYi) - 1
            Y1 = SecV.WebYi(i)
            Y2 = SecV.WebYi(i + 1)
            If SecV.Y0 >= Y1 And SecV.Y0 <= Y2 Then
                Width1 = SecV.WebWidth(i)
                GoTo r
            End If
            Continue For
r:          Width2 = SecV.WebWidth(i + 1)
            ' Example: levels 0.2 and 0.8 with widths 0.5 and 0.3, and Y0 = 0.5, give 0.5 + 0.3 ×
            ' (−0.2)/0.6 = 0.4. The 1e-20 term keeps equal levels from dividing by zero.
            Width = Width1 + (SecV.Y0 - Y1) * (Width2 - Width1) / (Y2 - Y1 + 1.0E-20)
            Exit For
        Next
        Return Width
    End Function
    ''' <summary>
    ''' 获取单元截面的H截面属性：截面中包含预应力钢束和普通钢筋，截面之折算，同时截面的顶部和底部的坐标
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SecExchang(ByVal SecO As SecProperty, ByVal Binds As List(Of SecBind), ByVal SecBar As List(Of SecXBar)) As SecProperty
        ' SecO goes first, then one point area per tendon, then one per rebar row. All are
        ' combined against MainMat. Only SecO brings trapezoids, so the combined trapezoid list is
        ' concrete only.
        Dim SecProers As New List(Of SecProperty)
        Dim bindprops As List(Of SecProperty), barprops As List(Of SecProperty)
        Dim SecH As SecProperty
        SecProers.Add(SecO)
        If Binds IsNot Nothing AndAlso Binds.Count > 0 Then
            bindprops = BindAsSectionProps(Binds)
            If bindprops IsNot Nothing Then
                For k = 0 To bindprops.Count - 1
                    SecProers.Add(bindprops(k))
                Next
            End If
        End If
        If SecBar IsNot Nothing AndAlso SecBar.Count > 0 Then
            barprops = GetSectionProperties(SecBar, MainMat.Na)
            If barprops IsNot Nothing Then
                For k = 0 To barprops.Count - 1
                    SecProers.Add(barprops(k))
                Next
            End If
        End If

        SecH = CombineSecProperty(SecProers, MainMat)
        SecH.PerimeterU = SecO.PerimeterU
        ' Web widths and levels are copied from SecO. The static moments are recomputed about the
        ' transformed centroid SecH.Y0 and include the steel lying beyond each level.
        SecH.WebWidth = SecO.WebWidth
        SecH.WebYi = SecO.WebYi
        If SecH.WebYi IsNot Nothing Then
            ReDim SecH.WebSi(UBound(SecH.WebYi))
            For i = 0 To UBound(SecH.WebYi)
                SecH.WebSi(i) = GetS0(SecH, MainMat.Na, MainMat.E, SecH.WebYi(i), SecBar, Binds)
            Next
        End If
        Return SecH
    End Function
    ''' <summary>
    ''' Each tendon group becomes a point area at SecYi with X0 = 0 and Sign 1. Only A, X0, Y0 and
    ''' Sign are set, so the group adds to the inertia only through its offset term in
    ''' CombineSecProperty.
    ''' </summary>
    Private Function BindAsSectionProps(ByVal Binds As List(Of SecBind)) As List(Of SecProperty)
        '将预应力钢束转换成矩形面积截面，放入到组合截面中...未考虑到孔道的影响..是否应将孔道的区域考虑为混凝土的面积
        '混凝土的弹性模量与钢束的弹性模量不一样，应转换为相同的弹性模量下的截面
        '可在截面中减去（偏安全),未减..因为钢索不多，对结果影响不大
        If Binds.Count = 0 Then Return Nothing
        Dim props As New List(Of SecProperty)
        For i = 0 To Binds.Count - 1
            '有可能会遇到有的截面有的阶段有钢筋，有的阶段没有钢筋
            Dim Prop As New SecProperty
            Dim Ka = Binds(i).Mat.Ep / MainMat.E
            ' Example: Area 140, Count 12, Ep 195000 and E 34500 give 1680/1e6 × 5.652 ≈ 0.0095.
            Prop.A = Binds(i).Area * Binds(i).Count / 1000 ^ 2 * Ka
            Prop.X0 = 0
            Prop.Y0 = Binds(i).SecYi
            Prop.Sign = 1
            props.Add(Prop)
        Next
        Return props
    End Function

    ''' <summary>
    ''' Each rebar row becomes a point area at its Yi, scaled by the Na passed in, where tendons use
    ''' Ep/E. The method returns Nothing for an empty list, and callers skip a Nothing result.
    ''' </summary>
    Friend Shared Function GetSectionProperties(ByVal SecBar As List(Of SecXBar), ByVal Na As Double) As List(Of SecProperty)
        '将普通钢筋转换成面积截面，放入到组合截面中
        '混凝土的弹性模量与钢筋的弹性模量不一样，应转换为相同的弹性模量下的截面
        If SecBar.Count = 0 Then Return Nothing
        Dim props As New List(Of SecProperty)
        For i = 0 To SecBar.Count - 1
            '有可能会遇见有的截面有得阶段有钢筋，有的阶段没有钢筋
            Dim Prop As New SecProperty
            ' Example: diameter 25 and Num 10 give 490.87 × 10/1e6 ≈ 0.00491. With Na = 6 this
            ' becomes about 0.0295.
            Prop.A = SecBar(i).Diameter ^ 2 * 3.1416 / 4 * SecBar(i).Num / 1000 ^ 2 * Na
            Prop.X0 = 0
            Prop.Y0 = SecBar(i).Yi
            Prop.Sign = 1
            props.Add(Prop)
        Next
        Return props
    End Function

    ''' <summary>
    ''' 获取单元某一阶段的预应力钢束在截面内的位置
    ''' </summary>
    ''' <param name="Edge"></param>
    ''' <param name="Binds"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSecPrestressHolePline(ByVal Edge As PlaneSide, ByVal Binds As List(Of PreBind)) As List(Of Pline)
        ' It returns Nothing for an empty list, and an empty list when no tendon covers the
        ' section.
        If Binds.Count = 0 Then Return Nothing
        Dim cls As Pline, Cls1 As List(Of Pline)
        Cls1 = New List(Of Pline)
        Dim matrixh(2) As Double
        For i = 0 To Binds.Count - 1
            Dim xI, xJ As Double, Cs() As Circle
            xI = Binds(i).PLine3D.Pt1(0) : xJ = Binds(i).PLine3D.Pt2(0)
            ' A tendon counts when SecX0 lies in (xI, xJ], so a section exactly at a tendon's
            ' start x is left out.
            If SecX0 > xI And SecX0 <= xJ Then
                cls = Binds(i).Bind.Pipe.PipePLine
                Dim r = (4 * Binds(i).Bind.Material.Area / 3.14159) ^ 0.5
                ' Each centre from GetSecPrestressCenter for the given side gets its own copy of
                ' the duct polyline, moved with the all-zero vector and that centre. The tendon's
                ' Enabled flag is copied to each copy.
                Cs = BeamData.GetData.GetSecPrestressCenter(Edge, Binds(i).Bind, SecX0)
                For k = 0 To UBound(Cs)
                    Dim Cr = cls.Move(matrixh, Cs(k).Center)
                    Cr.Enabled = Binds(i).Enabled
                    Cls1.Add(Cr)
                Next
            End If
        Next
        Return Cls1
    End Function

    Friend Shared Function OutLinePtLength(ByVal OutPt As Curve) As Object
        '获取截面的周长度
        Dim OutPts = OutPt.GetPLine(0.1)
        Dim TopPt = BeamSec.GetOutSecTopLine(OutPt)
        ' The perimeter is the full discretised outline minus the top line, so the top surface is
        ' not counted.
        Return OutPts.Length - TopPt.Length
    End Function
    Public Shared Function GetSecProperty(ByVal OutPts() As Curve, ByVal InPts() As Curve) As SecProperty
        '获取预应力截面的混凝土截面属性,总是将孔道部分考虑在里面，如果以后要将孔道处的数据置为0，则需要重新计算
        Dim OutLinePts As Pline
        Dim PLs As New List(Of Pline)

        '获取外环边线点数据
        If OutPts IsNot Nothing Then
            For i = 0 To UBound(OutPts)
                ' Every curve is discretised at a 0.1 step. Outer loops are added first, then
                ' inner loops, and all go to one trapezoid decomposition.
                OutLinePts = OutPts(i).GetPLine(0.1)
                PLs.Add(OutLinePts)
            Next
        End If
        '获取孔洞的边线点数据
        If InPts Is Nothing Then GoTo r
        For i = 0 To UBound(InPts)
            OutLinePts = InPts(i).GetPLine(0.1)
            PLs.Add(OutLinePts)
        Next
r:      '得到多段线的截面属性
        Dim Tzs = GetOutSection.GetTrapzoid(PLs)
        Dim SecProperty = GetSecProperty(Tzs)
        SecProperty.SecPLine = PLs
        SecProperty.Trapezoids = Tzs
        Return SecProperty
    End Function
    ''' <summary>
    ''' Draws each polyline through Entity.Drawing, and exits quietly on Nothing.
    ''' </summary>
    Private Shared Sub DrawPLines(ByVal PLs As List(Of Pline))
        If PLs Is Nothing Then Exit Sub
        Dim DrawClass As New Entity.Drawing("", Nothing, True, True)
        For i = 0 To PLs.Count - 1
            DrawClass.DrawingPLine(PLs(i))
        Next
    End Sub
    ''' <summary>
    ''' Draws the outline of each trapezoid through Entity.Drawing.
    ''' </summary>
    Private Shared Sub DrawTrapezoids(ByVal Tzs As List(Of Shape.Trapezoid))
        If Tzs Is Nothing Then Exit Sub
        Dim DrawClass As New Entity.Drawing("", Nothing, True, True)
        For i = 0 To Tzs.Count - 1
            Dim PL = Tzs(i).GetPline
            DrawClass.DrawingPLine(PL)
        Next
    End Sub
    ''' <summary>
    ''' Same as the curve overload, but takes polylines that are already discretised, and either
    ''' part may be Nothing.
    ''' </summary>
    Public Shared Function GetSecProperty(ByVal OutPL As Pline, ByVal InPLs() As Pline) As SecProperty
        Dim PLs As New List(Of Pline)
        If OutPL IsNot Nothing Then
            PLs.Add(OutPL)
        End If
        If InPLs IsNot Nothing Then
            For i = 0 To UBound(InPLs)
                PLs.Add(InPLs(i))
            Next
        End If
        Dim Tzs = GetOutSection.GetTrapzoid(PLs)
        Dim SecProperty = GetSecProperty(Tzs)
        SecProperty.SecPLine = PLs
        SecProperty.Trapezoids = Tzs
        Return SecProperty
    End Function

    ''' <summary>
    ''' This builds the web-width table. Every trapezoid's bottom and top Y is collected. At each
    ''' distinct level, the narrowest interpolated width among all trapezoids that span it is kept.
    ''' </summary>
    Friend Shared Sub GetTrapezoid(ByRef SecO As SecProperty)
        '获取所有的梯形截面中的最小宽度
        If SecO.Trapezoids Is Nothing OrElse SecO.Trapezoids.Count = 0 Then Exit Sub
        Dim i As Integer
        Dim arrY As Double(), arrWidth As Double(), n As Integer, ywidth As Double
        ' Two slots are reserved per trapezoid, one for the bottom Y and one for the top Y.
        ReDim arrY(SecO.Trapezoids.Count * 2 - 1)  '先假设数组不重复
        For i = 0 To SecO.Trapezoids.Count - 1
            arrY(n) = SecO.Trapezoids(i).LowY0
            n += 1
            arrY(n) = SecO.Trapezoids(i).TopY0
            n += 1
        Next
        ' Levels within 0.001 are merged, then sorted from lowest to highest, so WebYi ascends.
        arrY = Maths.Array.RejectSame(arrY, 0.001)
        Maths.Array.MintoMax(arrY)
        ReDim arrWidth(UBound(arrY))
        Dim WLow As Double, WTop As Double, Y1 As Double, Y2 As Double
        For i = 0 To UBound(arrY)
            ' A width of 1000 is the starting ceiling. Any spanning trapezoid replaces it with a
            ' smaller width. Example: at Y = 0.3, a trapezoid ending with top width 0.4 and one
            ' starting with width 0.25 give 0.25.
            ywidth = 1000
            For j = 0 To SecO.Trapezoids.Count - 1
                Y1 = SecO.Trapezoids(j).LowY0
                Y2 = SecO.Trapezoids(j).TopY0
                If arrY(i) >= Y1 And arrY(i) <= Y2 Then
                    WLow = SecO.Trapezoids(j).WidthLow
                    WTop = SecO.Trapezoids(j).WidthTop
                    Dim w = WLow + (arrY(i) - Y1) * (WTop - WLow) / (Y2 - Y1 + 1.0E-20)
                    ywidth = Math.Min(ywidth, w)
                End If
            Next
            arrWidth(i) = ywidth
        Next
        SecO.WebYi = arrY.Clone()
        SecO.WebWidth = arrWidth.Clone()
    End Sub


    Public Shared Function GetMidSection(ByVal SecI As SecProperty, ByVal SecJ As SecProperty, ByVal GetTrapezoids As Boolean) As SecProperty
        Dim MidSecProperty As New SecProperty
        ' It averages only the perimeter, A, IZ and Y0, and the material is taken from SecI.
        Dim ratio = 0.5
        MidSecProperty.PerimeterU = (SecI.PerimeterU + SecJ.PerimeterU) * ratio
        MidSecProperty.A = (SecI.A + SecJ.A) * ratio
        MidSecProperty.IZ = (SecI.IZ + SecJ.IZ) * ratio
        MidSecProperty.Y0 = (SecI.Y0 + SecJ.Y0) * ratio
        MidSecProperty.MatProperty = SecI.MatProperty
        Return MidSecProperty

    End Function
    Public Shared Function GetElementMidBeamDataH(ByVal Eles As List(Of Element2D), ByVal Xi As Double) As SecProperty
        Dim i As Integer, Mid As SecProperty, L As Double, Lx As Double
        Mid = New SecProperty
        For i = 0 To Eles.Count - 1
            ' The first element whose x-range holds Xi wins, so at a shared node the earlier
            ' element's J end is used. If none matches, an empty SecProperty is returned.
            If Xi >= Eles(i).PtI(0) And Xi <= Eles(i).PtJ(0) Then
                L = Eles(i).Length
                Lx = Xi - Eles(i).PtI(0)
                Mid = GetMidSecProperty(Eles(i).SectionI.SecH, Eles(i).SectionJ.SecH, L, Lx)
                Exit For
            End If
        Next
        Return Mid
    End Function
    Public Shared Function GetElementMidBeamDataM(ByVal Eles As List(Of Element2D), ByVal Xi As Double) As SecProperty
        Dim i As Integer, Mid As SecProperty, L As Double, Lx As Double
        Mid = New SecProperty
        For i = 0 To Eles.Count - 1
            If Xi >= Eles(i).PtI(0) And Xi <= Eles(i).PtJ(0) Then
                L = Eles(i).Length
                Lx = Xi - Eles(i).PtI(0)
                Mid = GetMidSecProperty(Eles(i).SectionI.SecM, Eles(i).SectionJ.SecM, L, Lx)
                Exit For
            End If
        Next
        Return Mid

    End Function
    Public Shared Function GetMidSecProperty(ByVal Si As SecProperty, ByVal SJ As SecProperty, ByVal Length As Double, ByVal ToPtI As Double) As SecProperty
        Dim Sec As New SecProperty, L As Double, X As Double
        L = Length : X = ToPtI

        ' Each value is passed as Si at 0 and SJ at Length, with position ToPtI. Only these four
        ' fields are filled.
        Sec.PerimeterU = Maths.Geometry.MidValue(0, Si.PerimeterU, L, SJ.PerimeterU, X)
        Sec.A = Maths.Geometry.MidValue(0, Si.A, L, SJ.A, X)
        Sec.IZ = Maths.Geometry.MidValue(0, Si.IZ, L, SJ.IZ, X)
        Sec.Y0 = Maths.Geometry.MidValue(0, Si.Y0, L, SJ.Y0, X)
        Return Sec
    End Function
    '获取所有梯形截面的集合属性的数值结果
    Public Shared Function GetSecProperty(ByVal Tzs As List(Of Trapezoid)) As SecProperty
        Dim ToTalSecA As Double, ToTalSumS As Double
        Dim ToTalSecX0 As Double
        Dim SecYi As Double(), n As Integer, SecI As Double(), SecJx As Double(), SecIY As Double()
        Dim SecX0 As Double
        Dim SecIz0 As Double, Sec0Y0 As Double, Sec0X0 As Double, SecJx0 As Double
        Dim XI As SecProperty
        If Tzs Is Nothing OrElse Tzs.Count = 0 Then Return XI
        ReDim SecYi(Tzs.Count - 1), SecI(Tzs.Count - 1), SecIY(Tzs.Count - 1), SecJx(Tzs.Count - 1)
        For n = 0 To Tzs.Count - 1
            SecYi(n) = Tzs(n).Area
            SecI(n) = Tzs(n).Iz
            SecIY(n) = Tzs(n).Iy
            SecJx(n) = Tzs(n).Jx
            ToTalSecA += SecYi(n)
            ToTalSumS += SecYi(n) * Tzs(n).CentroidY0
            ToTalSecX0 += SecYi(n) * Tzs(n).CentroidX0
        Next
        ' Example: area 1 at Y 0 and area 3 at Y 1 give Y0 = 3/4 = 0.75. Iz then gains 1 × 0.5625
        ' + 3 × 0.0625 = 0.75 beyond the pieces' own values.
        Sec0X0 = ToTalSecX0 / ToTalSecA : Sec0Y0 = ToTalSumS / ToTalSecA
        SecIz0 = 0 : SecX0 = 0 : SecJx0 = 0
        For n = 0 To Tzs.Count - 1
            SecIz0 += SecI(n) + SecYi(n) * (Sec0Y0 - Tzs(n).CentroidY0) ^ 2
            SecX0 += SecIY(n) + SecYi(n) * (Sec0X0 - Tzs(n).CentroidX0) ^ 2
            SecJx0 += SecJx(n) + SecYi(n) * (Sec0X0 - Tzs(n).CentroidX0) * (Sec0Y0 - Tzs(n).CentroidY0)
        Next
        Return New SecProperty With {.X0 = Sec0X0, .Y0 = Sec0Y0, .SumS = ToTalSumS, .A = ToTalSecA, .Jx = SecJx0, .Iy = SecX0, .IZ = SecIz0, .Trapezoids = Tzs}

    End Function
    '获取所有已知梯形截面的集合截面属性的数组结果
    ''' <summary>
    ''' 将所有的截面矩形的面积，相加到相同截面属性的材料之中了，为何还要进行计算Y0：整体(和梁格计算模型对应)和
    ''' 各截面通常不一样...只是将材料不同的
    ''' </summary>
    ''' <param name="Secs"></param>
    ''' <param name="MatProperty"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CombineSecProperty(ByVal Secs As List(Of SecProperty), ByVal MatProperty As Properties) As SecProperty
        '这之前所有的截面的慢面积，相加的这个面积是相同材料下的面积
        Dim ToTalSecA As Double, ToTalSumS As Double, SecAi As Double, ToTalIz As Double
        Dim SecY0 As Double, SecX0 As Double, Y0_Sec As Double, X0_Sec As Double, m As Integer, ToTalIy As Double
        Dim PL As List(Of Pline), vTZ As List(Of Trapezoid), SecS0 As SecProperty, Ki As Integer
        vTZ = New List(Of Trapezoid)
        PL = New List(Of Pline)
        '将所有的截面面积累加起来：所有的钢材、混凝土体积，先求解整体混凝土面积以及钢筋以及钢筋质量
        For m = 0 To Secs.Count - 1
            Ki = Secs(m).Sign
            ' Sign 0, the default, is treated as +1, so parts without an explicit sign add.
            If Ki = 0 Then Ki = 1
            SecAi = Math.Abs(Secs(m).A) * Ki
            ToTalSecA += SecAi
            '将每个面积乘上其相对于X0,Y0轴的坐标：求取其
            ToTalSumS += SecAi * Secs(m).Y0
            X0_Sec += SecAi * Secs(m).X0
            If Secs(m).Trapezoids IsNot Nothing Then
                For i = 0 To Secs(m).Trapezoids.Count - 1
                    vTZ.Add(Secs(m).Trapezoids(i))
                Next
            End If
            If Secs(m).SecPLine IsNot Nothing Then
                For i = 0 To Secs(m).SecPLine.Count - 1
                    PL.Add(Secs(m).SecPLine(i))
                Next
            End If
        Next
        '求解整体面积(考虑有孔洞的影响）F1-F2...其Y0=F1*Y1+F2*Y2)/(F1-F2)
        '求解孔洞的总截面
        Y0_Sec = ToTalSumS / ToTalSecA
        X0_Sec = X0_Sec / ToTalSecA
        For m = 0 To Secs.Count - 1
            Ki = Secs(m).Sign
            If Ki = 0 Then Ki = 1
            SecAi = Math.Abs(Secs(m).A) * Ki
            '再求解其xy两个方向的相对于各自自身的形心轴的惯性矩，惯性矩求解的01234...等等是相对于ToTalSecA而言的(统一的轴线坐标）
            SecY0 = Y0_Sec - Secs(m).Y0
            SecX0 = X0_Sec - Secs(m).X0
            ' The offset term is made positive before the sign is applied, so a subtracted part
            ' always lowers the total.
            ToTalIz += Math.Abs(Secs(m).IZ) * Ki + Math.Abs(SecAi * SecY0 ^ 2) * Ki
            ToTalIy += Math.Abs(Secs(m).Iy) * Ki + Math.Abs(SecAi * SecX0 ^ 2) * Ki
        Next
        '最后得出用统一的模量，将整体的截面的面积，y0.较为和形式的部分
        SecS0 = New SecProperty With {.MatProperty = MatProperty, .Y0 = Y0_Sec, .A = Math.Abs(ToTalSecA), .IZ = Math.Abs(ToTalIz), .Iy = Math.Abs(ToTalIy), .SecPLine = PL, .Trapezoids = vTZ, .SumS = ToTalSumS}
        Return SecS0
    End Function

    ''' <summary>
    ''' This sums Area × (centroid − Sec.Y0) over the concrete beyond Yi, on the side away from
    ''' Sec.Y0. The part above is used when Yi &gt; Y0, and the part below otherwise. A trapezoid
    ''' that straddles Yi is replaced by the piece cut at Yi.
    ''' </summary>
    Public Shared Function GetSn(ByVal Sec As SecProperty, ByVal Yi As Double, Optional ByVal Traps As List(Of Trapezoid) = Nothing) As Object
        Dim i As Integer
        Dim Ty As Double
        Dim Yt As Double
        Dim SinS As Double, SumS As Double
        Ty = Sec.Y0
        Traps = New List(Of Trapezoid)
        For i = 0 To Sec.Trapezoids.Count - 1
            '要进行临时的中间层的构建
            '取得底部条块连线的中间层
            Dim Sect_I As Trapezoid
            Yt = Sec.Trapezoids(i).TopY0 : Dim Y_Ii = Sec.Trapezoids(i).LowY0
            Sect_I = Nothing
            ' Example: Y0 = 1.5 and Yi = 1, with a trapezoid from 0 to 1 of area 1, add 1 × (0.5 −
            ' 1.5) = −1.
            If Yi > Ty Then
                If Y_Ii >= Yi Then
                    Sect_I = Sec.Trapezoids(i)
                ElseIf Yi > Y_Ii And Yi <= Yt Then '保证计算的连续性
                    Sect_I = Trapezoid.GetMidTopTrapezoid(Sec.Trapezoids(i), Yi)
                End If
            Else
                If Yt <= Yi Then
                    Sect_I = Sec.Trapezoids(i)
                ElseIf Yi >= Y_Ii And Yi < Yt Then
                    Sect_I = Trapezoid.GetMidLowTrapezoid(Sec.Trapezoids(i), Yi)
                End If  '取得顶部条块连线的中间层
            End If
            If Sect_I IsNot Nothing Then
                SinS = Sect_I.Area * (Sect_I.CentroidY0 - Ty)
                SumS += SinS
                Traps.Add(Sect_I)
            End If
        Next
        Return SumS
    End Function
    ''' <summary>
    ''' 获取截面中两个计算点的S,默认SN为与截面最下面Y坐标相同的计算点的S0,可计算截面的上下长度，面积，劲度,,
    ''' 截面的属性可直接求取惯性矩，惯性积的长度
    ''' </summary>
    ''' <param name="Sec"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetS0(ByVal Sec As SecProperty, ByVal Na As Double, ByVal MainMatE As Double, ByVal Yi As Double, ByVal SecBar As List(Of SecXBar), ByVal SecBind As List(Of SecBind)) As Object
        Dim SinS As Double = GetSn(Sec, Yi)
        ' MainMatE is passed into GetBindS0's Na parameter, so tendons are scaled by Ep/E there.
        ' Rebar uses Na.
        Dim Sect_K As Double = GetBindS0(SecBind, MainMatE, Sec.Y0, Yi)
        Dim ToTalE As Double = GetBarS0(SecBar, Na, Sec.Y0, Yi)
        Return SinS + Sect_K + ToTalE
    End Function
    Private Shared Function GetBindS0(ByVal SecBind As List(Of SecBind), ByVal Na As Double, ByVal SecY0 As Double, ByVal Yi As Double) As Double
        Dim i As Integer, YsI As Double, SinS As Double, ToTalS As Double
        If SecBind Is Nothing OrElse SecBind.Count = 0 Then Return 0
        For i = 0 To SecBind.Count - 1
            YsI = SecBind(i).SecYi
            SinS = 0
            With SecBind(i)
                Dim Ka = .Mat.Ep / Na
                ' Both tests are strict, so steel exactly at Yi, or any Yi equal to SecY0, adds
                ' nothing. Example: a transformed area of 0.0095 at Ys 0.1, with SecY0 0.59 and Yi
                ' 0.3, adds 0.0095 × (−0.49) ≈ −0.0047.
                If Yi > SecY0 And YsI > Yi Then
                    SinS = .Area * .Count / 1000 ^ 2 * Ka * (YsI - SecY0)
                ElseIf Yi < SecY0 And YsI < Yi Then
                    SinS = .Area * .Count / 1000 ^ 2 * Ka * (YsI - SecY0)
                End If
            End With
            ToTalS += SinS
        Next
        Return ToTalS
    End Function
    Private Shared Function GetBarS0(ByVal SecBar As List(Of SecXBar), ByVal Na As Double, ByVal SecY0 As Double, ByVal Yi As Double) As Double
        Dim i As Integer, Yi_i As Double, Ssi, ToTalS As Double
        If SecBar Is Nothing OrElse SecBar.Count = 0 Then Return 0
        For i = 0 To SecBar.Count - 1
            Yi_i = SecBar(i).Yi
            Ssi = 0
            With SecBar(i)
                ' This uses the same side rule as the tendons, with rebar area π d²/4 × Num/1e6 ×
                ' Na taken about SecY0.
                If Yi > SecY0 And Yi_i > Yi Then
                    Ssi = .Diameter ^ 2 * 3.1416 / 4 * .Num / 1000 ^ 2 * Na * (Yi_i - SecY0)
                ElseIf Yi < SecY0 And Yi_i < Yi Then
                    Ssi = .Diameter ^ 2 * 3.1416 / 4 * .Num / 1000 ^ 2 * Na * (Yi_i - SecY0)
                End If
            End With
            ToTalS += Ssi
        Next
        Return ToTalS
    End Function

End Class
