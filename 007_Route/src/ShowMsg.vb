Imports System.Windows.Forms

''' <summary>
''' Shared helpers that fill a panel with help lines through FormSet.ShowMsg, one AddMsg call
''' per line.
''' </summary>
Public Class ShowMsg
    Public Shared Sub ShowItemPropertyMsg(ByVal PanelA As Panel)
        Dim ItemTypeComboBox As New ComboBox
        Dim ShowMsg As New FormSet.ShowMsg(PanelA, False, 11)
        ' These notes explain the drawing number, project name and remark fields.
        ShowMsg.AddMsg("Drawing No.：图号。", False)
        ShowMsg.AddMsg("Item Name：工程名称。", False)
        ShowMsg.AddMsg("Remark：备注。", False)
    End Sub

    Public Shared Sub ShowRouteMsg(ByVal PanelA As Panel)
        Dim ShowMsg As New FormSet.ShowMsg(PanelA, False, 11)
        ' Notes on the route type, which the system uses to give each route a type symbol, and
        ' on the route name and Chinese name.
        ShowMsg.AddMsg("路线类别：选择设计目标的路线类型，系统自动为路线配置类型符号，该符号用于区分路线用途。", False)
        ShowMsg.AddMsg("路线名称：设计目标的路线名称。", False)
        ShowMsg.AddMsg("中文名称：设计目标的路线中文名称。", False)
        ' The list ends with an empty message.
        ShowMsg.AddMsg("", False)
    End Sub

    Public Shared Sub ShowGeneralMsg(ByVal PanelA As Panel)
        ' General usage notes are skipped entirely when FormSet.HideClose is True.
        If FormSet.HideClose = True Then Exit Sub
        Dim ShowMsg As New FormSet.ShowMsg(PanelA, False, 11)
        ShowMsg.AddMsg("1、鼠标左键选择右侧工程及方案树节点，即可对各节点进行修改。", False)
        ShowMsg.AddMsg("2、可选择已有的工程，然后执行设置道路的工作，稍后系统即可自动生成道路配置文件。", False)
        ShowMsg.AddMsg("3、可添加新的工程，添加工程后，需切换默认的工区。", False)
        ' Deleted projects and automatic backups are described as kept under the MYDATA
        ' folder.
        ShowMsg.AddMsg("4、删除的工程可在MYDATA文件夹下面查找。", False)
        ShowMsg.AddMsg("5、双击打开的工程文件数据将自动备份，备份数据在MYDATA文件的子文件中。", False)
        ShowMsg.AddMsg("6、添加工程时，从现有工程中导入设计资料列表时将同时导入设计资料。", False)
        ShowMsg.AddMsg("7、删除工程时，可选择同时删除所有有关的设计资料。", False)
        ShowMsg.AddMsg("", False)
        ShowMsg.AddMsg("", False)
    End Sub

End Class
