''' <summary>
''' Shared helpers that fill the help panel under the trees with the notes for one settings page,
''' each through a new FormSet.ShowMsg bound to that panel.
''' </summary>
Public Class ShowMsg
    Private Shared Sub Show(ByVal PanelA As Panel, ByVal ParamArray Lines() As String)
        With New FormSet.ShowMsg(PanelA, False, 11)
            .AddMsg(Lines)
        End With
    End Sub
    Public Shared Sub ShowAcadMsg(ByVal PanelA As Panel)
        Show(PanelA, "系统变量设置：出图的线条颜色、标注样式、字体及文字高度。", "点击颜色框查看颜色索引号，修改后点击存储。")
    End Sub
    Public Shared Sub ShowBorderMsg(ByVal PanelA As Panel)
        Show(PanelA, "图框设置：选择图框后显示图框尺寸、边距及出图单位。", "选择图框：从AutoCAD读取图框实体；存储：保存图框；出图：在AutoCAD中绘制图框。", "编辑：修改图框内文字；删除当前图框：删除图框文件。")
    End Sub
    Public Shared Sub ShowSysSetMsg(ByVal PanelA As Panel)
        Show(PanelA, "系统默认值设置：墩、桩等构件计算划分的默认值，修改后点击存储。")
    End Sub
    Public Shared Sub ShowBarSetMsg(ByVal PanelA As Panel)
        Show(PanelA, "钢筋编号设置：钢筋弯钩、编号样式及钢筋图表示方法，修改后点击存储。")
    End Sub
    Public Shared Sub ShowBarTableMsg(ByVal PanelA As Panel)
        Show(PanelA, "钢筋表设置：钢筋表的列宽、排列顺序及混凝土数量的统计方式，修改后点击存储。")
    End Sub
    Public Shared Sub ShowPreStressSetMsg(ByVal PanelA As Panel)
        Show(PanelA, "预应力设置：预应力钢束图的锚具及标注方式，修改后点击存储。")
    End Sub
    Public Shared Sub ShowRailWayLoadType(ByVal PanelA As Panel)
        Show(PanelA, "铁路荷载组合系数：铁路桥涵设计规范的荷载分类及组合系数（只读）。")
    End Sub
    Public Shared Sub ShowHeightLoadType(ByVal PanelA As Panel)
        Show(PanelA, "公路荷载效应：公路桥涵设计规范的作用分类、分项系数及组合系数（只读）。")
    End Sub
    Public Shared Sub ShowWidthMsg(ByVal PanelA As Panel)
        Show(PanelA, "有效宽度：翼缘有效宽度曲线数据，点击绘制在AutoCAD中绘出曲线。")
    End Sub
    Public Shared Sub ShowRailWayLoad(ByVal PanelA As Panel)
        Show(PanelA, "车辆：铁路列车活载的类型及数据。")
    End Sub
    Public Shared Sub ShowHeightLoad(ByVal PanelA As Panel)
        Show(PanelA, "车辆：公路汽车荷载的类型及数据，履带车和挂车荷载可修改后存储。")
    End Sub
    Public Shared Sub ShowMatSteel(ByVal PanelA As Panel)
        Show(PanelA, "普通钢筋：各类普通钢筋的材料特性（只读）。")
    End Sub
    Public Shared Sub ShowMatConcrete(ByVal PanelA As Panel)
        Show(PanelA, "混凝土材料：选择混凝土强度等级，显示其材料特性（只读）。")
    End Sub
    Public Shared Sub ShowMatPrestress(ByVal PanelA As Panel)
        Show(PanelA, "预应力材料：预应力钢束的材料特性，可新建、存储及删除。")
    End Sub
    Public Shared Sub ShowMatVPrestress(ByVal PanelA As Panel)
        Show(PanelA, "竖向预应力材料：竖向预应力筋的材料特性，可添加及删除。")
    End Sub
    Public Shared Sub ShowMatSupport(ByVal PanelA As Panel)
        Show(PanelA, "支座数据材料：选择支座类型，显示其规格尺寸（只读）。")
    End Sub
End Class
