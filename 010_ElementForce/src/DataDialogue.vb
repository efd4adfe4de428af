Public Class 单元特性
    Private strTag As String
    ''' <summary>
    ''' Beam side data passed with the loaded elements to PreBind.GetPreBinds to build EleSecData.
    ''' </summary>
    Private myBeamData As BeamData.PlaneSide
    ''' <summary>
    ''' Supplies the DataElement constructor argument, the RailWay flag for the prestress table and
    ''' the UserID used to load drawing data.
    ''' </summary>
    Private hgBeamSize As DataIO.BeamSize
    ''' <summary>
    ''' Stage binding list built once in GetSecData; GetSection applies it to the selected element
    ''' only when it holds at least one entry.
    ''' </summary>
    Private EleSecData As List(Of PreBind)
    Private giElement As DataElement
    ''' <summary>
    ''' Backing store for MenuID; it starts as the first MenuIndex member, 纵向钢筋, so the first
    ''' element loaded shows the longitudinal rebar table.
    ''' </summary>
    Private curMenuId As MenuIndex

    ''' <summary>
    ''' Load order matters: the type list must exist before 单元属性 indexes it, and GetSecData must
    ''' build giElement before the up-down limits below touch the element count or fire
    ''' ValueChanged.
    ''' </summary>
    Private Sub 单元特性_Load(sender As Object, e As EventArgs) Handles Me.Load
        '初始化Section信息
        Call TypeofCombox()
        ' Checked before the CheckedChanged handlers are attached below, so this default does not
        ' run IJSecMenu.
        Me.RadioButtonI.Checked = True '设置默认I截面
        '设置截面信息
        Call GetSecData()
        ' The designer leaves Value at 0, so raising Minimum to 1 moves Value to 1 and fires
        ' NumericUpDown11_ValueChanged, which loads and shows element 1 using the giElement built
        ' just above.
        Me.NumericUpDown1.Minimum = 1
        ' The upper bound EleNum maps to the last index EleNum - 1 through EleID.
        Me.NumericUpDown1.Maximum = Me.giElement.EleNum
        AddHandler Me.RadioButtonI.CheckedChanged, AddressOf Me.IJSecMenu 'Section信息改变驱动刷新界面
        AddHandler Me.RadioButtonJ.CheckedChanged, AddressOf Me.IJSecMenu
    End Sub
#Region "初始化"
    ''' <summary>
    ''' The views and Drawing test only SectionI; whenever it is False they use the J end.
    ''' </summary>
    Public ReadOnly Property SectionI As Boolean
        Get
            Dim value As Boolean
            value = Me.RadioButtonI.Checked
            Return value
        End Get
    End Property
    Public ReadOnly Property SectionJ As Boolean
        Get
            Dim value As Boolean
            value = Me.RadioButtonJ.Checked
            Return value
        End Get
    End Property
    ''' <summary>
    ''' 获取Section信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSecData()
        ' Rebuilds giElement from hgBeamSize and loads its elements through Input before the stage
        ' bindings are derived from them.
        Me.giElement = New DataElement(Me.hgBeamSize)
        Me.giElement.Input()
        Me.EleSecData = PreBind.GetPreBinds(Me.giElement, Me.myBeamData)
    End Sub
#End Region

#Region "可用属性"
    ''' <summary>
    ''' Converts the 1-based up-down value to a 0-based index into giElement.Eles, e.g. value 3
    ''' gives index 2; a failed conversion falls back to 0.
    ''' </summary>
    Public ReadOnly Property EleID As Integer
        Get
            Dim value As Integer
            Try
                value = CInt(Me.NumericUpDown1.Value - 1)
            Catch ex As Exception
                value = 0
            End Try
            Return value
        End Get
    End Property
    ''' <summary>
    ''' 记录节点菜单ID，CurMenuID是一个变量
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MenuID As MenuIndex
        Get
            Return Me.curMenuId
        End Get
        Set(value As MenuIndex)
            Me.curMenuId = value
        End Set
    End Property
    ''' <summary>
    ''' Members take the values 0 to 6 in declaration order; 节点菜单 and Drawing compare MenuID against
    ''' them.
    ''' </summary>
    Public Enum MenuIndex
        '总菜单编号
        纵向钢筋
        腹板箍筋
        纵向预应力
        竖向预应力
        毛截面
        净截面
        换算截面
    End Enum

#End Region

#Region "删除原来菜单"
    ''' <summary>
    ''' 设置默认选择项
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TypeofCombox()
        ' The section and width lists are left empty, so they take typed text only; the type list
        ' is rebuilt so each entry's leading digit equals its index, which 单元属性 and BtnSave_Click
        ' both rely on.
        Me.ComboBoxAi.Items.Clear()
        Me.ComboBoxAj.Items.Clear()
        Me.ComboBoxWi.Items.Clear()
        Me.ComboBoxWj.Items.Clear()
        Me.ComboBoxType.Items.Clear()
        Me.ComboBoxType.Items.Add("0箱型截面")
        Me.ComboBoxType.Items.Add("1工字型截面")
        Me.ComboBoxType.Items.Add("2T形截面")
        Me.ComboBoxType.Items.Add("3L形截面")
        Me.ComboBoxType.Items.Add("4矩形截面")
        Me.ComboBoxType.Items.Add("5圆形截面")
        Me.ComboBoxType.Items.Add("6L形截面")
    End Sub
    ''' <summary>
    ''' 更新Element的界面信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub 单元属性()
        '设置Element信息
        '1下载ID数据
        If Not (giElement Is Nothing OrElse giElement.Eles Is Nothing) AndAlso EleID <= giElement.Eles.Count - 1 Then
            '2获取界面数据
            Dim dateEle As Element2D = Me.giElement.Eles(EleID)
            '3写入界面数据
            Me.TextBoxNi.Text = CStr(dateEle.NI)
            Me.TextBoxNj.Text = CStr(dateEle.NJ)
            Me.ComboBoxAi.Text = dateEle.SecI
            Me.ComboBoxAj.Text = dateEle.SecJ
            Me.ComboBoxWi.Text = dateEle.WidethI
            Me.ComboBoxWj.Text = dateEle.WidethJ
            ' Type is used as an index into the list built by TypeofCombox, so 2 shows "2T形截面"; a
            ' value outside 0 to 6 throws.
            Me.ComboBoxType.Text = CStr(Me.ComboBoxType.Items(dateEle.Type))
            Me.TextBoxWeight.Text = dateEle.WeightK
            Me.TextBoxSi.Text = dateEle.StartStage
            Me.TextBoxSj.Text = dateEle.EndStage
            ' Centroid coordinates are shown to three decimals; BtnSave_Click never reads these
            ' four boxes back.
            Me.TextBoxXi.Text = FormatNumber(dateEle.CenterI(0), 3)
            Me.TextBoxYi.Text = FormatNumber(dateEle.CenterI(1), 3)
            Me.TextBoxXj.Text = FormatNumber(dateEle.CenterJ(0), 3)
            Me.TextBoxYj.Text = FormatNumber(dateEle.CenterJ(1), 3)
        End If
    End Sub
    ''' <summary>
    ''' 输出Element2D
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        '2获取界面数据
        Dim dateEle As Element2D = Me.giElement.Eles(EleID)
        '3写入界面数据
        On Error GoTo BadInput
        dateEle.NI = CInt(Me.TextBoxNi.Text)
        dateEle.NJ = CInt(Me.TextBoxNj.Text)
        dateEle.SecI = Me.ComboBoxAi.Text
        dateEle.SecJ = Me.ComboBoxAj.Text
        dateEle.WidethI = Me.ComboBoxWi.Text
        dateEle.WidethJ = Me.ComboBoxWj.Text
        ' Takes the leading digit of the type text, so "3L形截面" gives 3; text that does not start
        ' with a digit fails here.
        dateEle.Type = CInt(CStr(Microsoft.VisualBasic.Left(Me.ComboBoxType.Text, 1)))
        ' CDbl and CInt fail on empty or non-numeric text; the failure is shown in a message, the
        ' form stays open and the Write call below is not reached.
        dateEle.WeightK = CDbl(Me.TextBoxWeight.Text)
        dateEle.StartStage = CInt(Me.TextBoxSi.Text)
        dateEle.EndStage = CInt(Me.TextBoxSj.Text)
        On Error GoTo 0
        '获取Element2D的Section信息
        Me.giElement.Eles(EleID) = dateEle
        '写入到设置的Access界面
        Me.giElement.Write()
        '设置Element的Section信息
        Me.giElement.GetElementStartSection()
        Exit Sub
BadInput:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Entering the up-down control runs the same refresh as a value change, so the shown element
    ''' is reloaded even when its number did not change.
    ''' </summary>
    Private Sub BtCBNI_Click(sender As Object, e As EventArgs) Handles NumericUpDown1.Enter
        Call GetSection()
        Call 单元属性()
        Call 节点菜单()
    End Sub
    Private Sub NumericUpDown11_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        Call GetSection()
        Call 单元属性()
        Call 节点菜单()
    End Sub
    ''' <summary>
    ''' 获取Element的Section信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSection()
        '1计算获取数据
        Me.giElement.Eles(Me.EleID).GetStartSection(Me.giElement.HoopData, Me.giElement.vPreData)
        ' Without stage bindings the element keeps only the start section computed from the hoop
        ' and vertical prestress data.
        If Me.EleSecData IsNot Nothing AndAlso Me.EleSecData.Count > 0 Then
            Me.giElement.Eles(Me.EleID).GetStageSection(Me.EleSecData, 999)
        End If
    End Sub
#End Region

#Region "筛选出5个重要菜单"
    ''' <summary>
    ''' 设置节点信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub 节点菜单()
        ' Dispatches on the stored MenuID; the values are distinct, so exactly one view is rebuilt
        ' for the current element and end.
        If Me.MenuID = MenuIndex.纵向钢筋 Then
            '1菜单位置信息
            Call 纵向钢筋()
        End If

        If Me.MenuID = MenuIndex.纵向预应力 Then
            '1菜单位置信息
            Call 纵向预应力()
        End If

        If Me.MenuID = MenuIndex.腹板箍筋 Then
            '1菜单位置信息
            Call 腹板箍筋()
        End If

        If Me.MenuID = MenuIndex.竖向预应力 Then
            '1菜单位置信息
            Call 竖向预应力()
        End If

        If Me.MenuID = MenuIndex.毛截面 Then
            '1菜单位置信息
            Call 毛截面()
        End If

        If Me.MenuID = MenuIndex.净截面 Then
            '1菜单位置信息
            Call 净截面()
        End If

        If Me.MenuID = MenuIndex.换算截面 Then
            '1菜单位置信息
            Call 换算截面()
        End If

    End Sub

    ''' <summary>
    ''' Single-table views share one pattern: clear both boxes, stretch GroupBoxA to 420 and hide
    ''' GroupBoxB, then fill A from the chosen end's data.
    ''' </summary>
    Private Sub 纵向钢筋()
        '1.删除已经有的菜单
        Call DelegateMenu()
        '2添加窗体
        Me.GroupBoxA.Height = 420
        ' GroupBoxA starts at y 146, so a height of 420 reaches 566 and covers GroupBoxB at y 362;
        ' hiding B avoids the overlap.
        Me.GroupBoxB.Visible = False
        '3加载数据
        Dim SBar As List(Of SecXBar)
        If SectionI Then
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionI.SecBar
        Else
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionJ.SecBar
        End If
        Call ShowGroupData.ShowXbar(SBar, Me.GroupBoxA)
    End Sub

    Private Sub 腹板箍筋()
        '1.删除已经有的菜单
        Call DelegateMenu()
        '2添加窗体
        Me.GroupBoxA.Height = 420
        Me.GroupBoxB.Visible = False
        '3加载数据
        Dim SBar As List(Of SecHoop)
        If SectionI Then
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionI.SecHoop
        Else
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionJ.SecHoop
        End If
        Call ShowGroupData.ShowHoopbar(SBar, Me.GroupBoxA)
    End Sub

    Private Sub 纵向预应力()
        '1.删除已经有的菜单
        Call DelegateMenu()
        '2添加窗体
        Me.GroupBoxA.Height = 420
        Me.GroupBoxB.Visible = False
        '3加载数据
        Dim SBar As List(Of SecBind)
        If SectionI Then
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionI.SecBind
        Else
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionJ.SecBind
        End If
        ' Unlike the other tables, the longitudinal prestress table also receives the RailWay flag
        ' from hgBeamSize.
        Call ShowGroupData.ShowBinds(SBar, Me.hgBeamSize.RailWay, Me.GroupBoxA)
    End Sub

    Private Sub 竖向预应力()
        '1.删除已经有的菜单
        Call DelegateMenu()
        '2添加窗体
        Me.GroupBoxA.Height = 420
        Me.GroupBoxB.Visible = False
        '3加载数据
        Dim SBar As SecPreV
        If SectionI Then
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionI.SecPreV
        Else
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionJ.SecPreV
        End If
        Call ShowGroupData.ShowPreV(SBar, Me.GroupBoxA)
    End Sub

    Private Sub 毛截面()
        '1.删除已经有的菜单
        Call DelegateMenu()
        '2添加窗体
        Me.GroupBoxA.Height = 420
        Me.GroupBoxB.Visible = False
        '3加载数据
        Dim SBar As EleSec
        If SectionI Then
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionI
        Else
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionJ
        End If
        Call ShowGroupData.ShowSecM(SBar.SecM, Me.GroupBoxA)
    End Sub

    ''' <summary>
    ''' Two-table view: GroupBoxA and GroupBoxB are each 210 high; A shows the net SecV properties
    ''' and B the ShowSecVS data for the same end.
    ''' </summary>
    Private Sub 净截面()
        '1.删除已经有的菜单
        Call DelegateMenu()
        '2添加窗体
        Me.GroupBoxA.Height = 210
        Me.GroupBoxB.Visible = True
        Me.GroupBoxB.Height = 210
        '3加载数据
        Dim SBar As EleSec
        If SectionI Then
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionI
        Else
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionJ
        End If
        Call ShowGroupData.ShowSecM(SBar.SecV, Me.GroupBoxA)
        Call ShowGroupData.ShowSecVS(SBar, Me.GroupBoxB)
    End Sub
    ''' <summary>
    ''' Same split layout as the net view, filled by ShowSecH in GroupBoxA and ShowSecHS in
    ''' GroupBoxB.
    ''' </summary>
    Private Sub 换算截面()
        '1.删除已经有的菜单
        Call DelegateMenu()
        '2添加窗体
        Me.GroupBoxA.Height = 210
        Me.GroupBoxB.Visible = True
        Me.GroupBoxB.Height = 210
        '3加载数据
        Dim SBar As EleSec
        If SectionI Then
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionI
        Else
            SBar = Me.giElement.Eles.Item(Me.EleID).SectionJ
        End If
        Call ShowGroupData.ShowSecH(SBar, Me.GroupBoxA)
        Call ShowGroupData.ShowSecHS(SBar, Me.GroupBoxB)
    End Sub

    ''' <summary>
    ''' 点击I，J截面
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub IJSecMenu(sender As Object, e As EventArgs)
        ' Attached to both radio buttons in Load, so one switch of ends runs this once per button;
        ' sections are redisplayed here, not recomputed.
        Call 节点菜单()
        Call 单元属性()
    End Sub
    ''' <summary>
    ''' Storing MenuID before showing the view lets later element or end changes rebuild this same
    ''' view through 节点菜单.
    ''' </summary>
    Private Sub FormSetBar(ByVal sender As Object, ByVal e As EventArgs) Handles 纵向普通钢筋ToolStripMenuItem.Click
        Me.MenuID = MenuIndex.纵向钢筋
        Call 纵向钢筋()
    End Sub
    Private Sub FormSetBind(ByVal sender As Object, ByVal e As EventArgs) Handles 纵向预应力ToolStripMenuItem.Click
        Me.MenuID = MenuIndex.纵向预应力
        Call 纵向预应力()
    End Sub
    Private Sub FormSetHoop(ByVal sender As Object, ByVal e As EventArgs) Handles 腹板箍筋ToolStripMenuItem.Click
        Me.MenuID = MenuIndex.腹板箍筋
        Call 腹板箍筋()
    End Sub
    Private Sub FormSetPreV(ByVal sender As Object, ByVal e As EventArgs) Handles 竖向预应力ToolStripMenuItem.Click
        Me.MenuID = MenuIndex.竖向预应力
        Call 竖向预应力()
    End Sub

    ''' <summary>
    ''' Removes the controls that ShowGroupData placed in GroupBoxA and GroupBoxB, so every view
    ''' method starts from empty boxes.
    ''' </summary>
    Private Sub DelegateMenu()
        For i As Integer = 0 To 10
            For Each itCos As Control In Me.GroupBoxA.Controls
                itCos.Dispose()
            Next
            For Each itCos As Control In Me.GroupBoxB.Controls
                itCos.Dispose()
            Next
        Next
    End Sub
    Private Sub Menu_Sec_Gross(ByVal sender As Object, ByVal e As EventArgs) Handles 毛截面ToolStripMenuItem.Click
        Me.MenuID = MenuIndex.毛截面
        '添加菜单并且写入数据
        Call 毛截面()
    End Sub

    Private Sub Menu_Sec_Net(ByVal sender As Object, ByVal e As EventArgs) Handles 净截面ToolStripMenuItem.Click
        Me.MenuID = MenuIndex.净截面
        '添加菜单并且写入数据
        Call 净截面()
    End Sub

    Private Sub Menu_Sec_SW(ByVal sender As Object, ByVal e As EventArgs) Handles 换算截面ToolStripMenuItem.Click
        Me.MenuID = MenuIndex.换算截面
        '添加菜单并且写入数据
        Call 换算截面()
    End Sub

#End Region

#Region "绘图"
    ''' <summary>
    ''' 显示图像窗体，设置显示数据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtDwg_Click(sender As Object, e As EventArgs) Handles ButtonDWG.Click
        '绘制钢筋图像，定义I，J，是只显示前面函数获取的
        Call Drawing()
    End Sub
    Public Overloads Sub Drawing()
        '1获取数据
        Dim SecData As SystemData.Datas
        Dim secE As EleSec
        If Me.SectionI Then
            secE = Me.giElement.Eles(EleID).SectionI
        Else
            secE = Me.giElement.Eles(EleID).SectionJ
        End If
        ' Drawing data is loaded again for hgBeamSize.UserID on every call.
        SecData = New SystemData.Datas(Me.hgBeamSize.UserID)
        SecData.GetData()
        '2作图
        '2.2作图界面控制
        If Me.MenuID = MenuIndex.毛截面 Then
            Call DrawingSec.DrawingSecM(Me.ShapeArea, SecData, secE.SecM)
        End If
        If Me.MenuID = MenuIndex.净截面 Then
            Call DrawingSec.DrawingSecM(Me.ShapeArea, SecData, secE.SecV)
        End If
        If Me.MenuID = MenuIndex.换算截面 Then
            Call DrawingSec.DrawingSecM(Me.ShapeArea, SecData, secE.SecV)
        End If
    End Sub
    Private ShapeArea As Panel
#End Region


End Class
