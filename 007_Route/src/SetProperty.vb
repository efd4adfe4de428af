Imports DataIO.RouteMain
Imports DataIO.DataItem

Public Class SetProperty
    ''' <summary>
    ''' Every method reads and writes through this form's text boxes and combo boxes and through
    ''' its UserID, ItemDir, RouteID and RailWay values.
    ''' </summary>
    Dim Form As MainForm

    ''' <summary>
    ''' Binds the property boxes of Form: leaving a route box or committing the route type saves the
    ''' route record, leaving a project box or committing the project type saves the project record.
    ''' </summary>
    Public Sub New(ByVal Form As MainForm)
        Me.Form = Form
        For Each Box As Control In New Control() {Form.ItemDrawingNo, Form.ItemName, Form.DwgName}
            AddHandler Box.Leave, AddressOf ItemPropertyTBAddEvent
        Next
        AddHandler Form.comboBoxItemType.SelectionChangeCommitted, AddressOf ItemPropertyTBAddEventUsingValueChange
        For Each Box As Control In New Control() {Form.EngName, Form.Item, Form.Company, Form.Department, Form.CalPerson, Form.CheckPerson}
            AddHandler Box.Leave, AddressOf ItemPropertySetDirty
        Next
        AddHandler Form.ItemType.SelectionChangeCommitted, AddressOf ItemPropertyCBAddEvent
    End Sub

    ''' <summary>
    ''' 添加事件响应
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ItemPropertyCBAddEvent(ByVal sender As Object, ByVal e As EventArgs)
        ' Combo box events save the project details even when the selection text is empty.
        WriteItemInfo()
    End Sub

    Private Sub ItemPropertySetDirty(ByVal sender As Object, ByVal e As EventArgs)
        ' sender is used late-bound; an empty box skips the save, so clearing a field never
        ' triggers a write.
        If sender.Text <> "" Then WriteItemInfo()
    End Sub

    Private Sub ItemPropertyTBAddEvent(ByVal sender As Object, ByVal e As EventArgs)
        ' Same empty-text guard as above, but it saves the route details instead.
        If sender.Text <> "" Then WriteRouteInfo()
    End Sub
    Private Sub ItemPropertyTBAddEventUsingValueChange(ByVal sender As Object, ByVal e As EventArgs)
        ' Saves the route details on every value change, with no empty check.
        WriteRouteInfo()
    End Sub

    Friend Sub InputRouteInfo()
        If FormSet.HideClose = True Then Exit Sub
        With Form
            ' The three route boxes are cleared first so that nothing from a previously
            ' selected route stays on screen.
            .ItemDrawingNo.Text = ""
            .ItemName.Text = ""
            .DwgName.Text = ""

            Dim RM As New DataIO.RouteMain(.UserID, .ItemDir, .RouteID, .RailWay)
            RM.Input()
            .ItemDrawingNo.Text = RM.Prefix
            .ItemName.Text = RM.NameA
            .DwgName.Text = RM.NameB
            ' The stored type number is used directly as the list position, so it must be a
            ' valid index into the route type list.
            .comboBoxItemType.SelectedIndex = RM.Type
            ''创建新的方案号
            If Form.ItemDrawingNo.Text = "" Then
                ' A route with no stored drawing number gets Control as its default.
                Form.ItemDrawingNo.Text = "Control"
            End If
        End With
    End Sub

    ''' <summary>
    ''' 窗口显示的同时，写入信息，供系统自动判断路线类型
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteRouteInfo()
        If FormSet.HideClose = True Then Exit Sub
        ' Writing needs both a project directory and a route ID; otherwise nothing is saved.
        If Form.ItemDir <> "" And Form.RouteID <> "" Then
            Dim RM As New DataIO.RouteMain(Form.UserID, Form.ItemDir, Form.RouteID, Form.RailWay)
            ' The record is loaded first so that any field left empty on the form keeps its
            ' stored value; for example, an empty route name box leaves the saved name
            ' unchanged, while a new drawing number still replaces the old one.
            RM.Input()
            If Form.ItemDrawingNo.Text <> "" Then
                RM.Prefix = Form.ItemDrawingNo.Text
            End If
            If Form.ItemName.Text <> "" Then
                RM.NameA = Form.ItemName.Text
            End If
            If Form.DwgName.Text <> "" Then
                RM.NameB = Form.DwgName.Text
            End If
            If Form.comboBoxItemType.Text <> "" Then
                ' The check is on the visible text, but the value saved is the list position.
                RM.Type = Form.comboBoxItemType.SelectedIndex
            End If
            '写入数据到文件备份
            RM.Write()
        End If
    End Sub

    Friend Sub InputItemInfo()
        ' Like the route methods, this is skipped when FormSet.HideClose is True.
        If FormSet.HideClose = False Then
            Form.EngName.Text = ""
            Form.Item.Text = ""
            Form.Department.Text = ""
            Form.CalPerson.Text = ""
            Form.CheckPerson.Text = ""
            Form.Company.Text = ""
            ' After the six boxes are cleared, they are refilled from the project record for
            ' this user, directory and road or railway setting.
            Dim DI As New DataIO.DataItem(Form.UserID, Form.ItemDir, Form.RailWay)
            DI.Input()
            With DI
                ''数据写入控件         
                Form.EngName.Text = .EngName
                Form.Item.Text = .ItemName
                Form.Company.Text = .Company
                Form.Department.Text = .Department
                Form.CalPerson.Text = .CalPerson
                Form.CheckPerson.Text = .CheckPerson
                ' The stored type ID becomes the list position, so it must be in range for
                ' ItemType.
                Form.ItemType.SelectedIndex = .ItemTypeID
            End With
        End If
    End Sub

    ''' <summary>
    ''' 自动写入工程的属性数据
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteItemInfo()
        ' Same condition as InputItemInfo.
        If FormSet.HideClose = False Then
            Dim DI As New DataIO.DataItem(Form.UserID, Form.ItemDir, Form.RailWay)
            ' Read-modify-write: only non-empty boxes overwrite fields, so a blank CalPerson
            ' box keeps the stored person while a filled Company box replaces the stored
            ' company.
            DI.Input()
            With DI
                If Form.EngName.Text <> "" Then .EngName = Form.EngName.Text
                If Form.Item.Text <> "" Then .ItemName = Form.Item.Text
                If Form.Company.Text <> "" Then .Company = Form.Company.Text
                If Form.Department.Text <> "" Then .Department = Form.Department.Text
                If Form.CalPerson.Text <> "" Then .CalPerson = Form.CalPerson.Text
                If Form.CheckPerson.Text <> "" Then .CheckPerson = Form.CheckPerson.Text
                If Form.ItemType.Text <> "" Then .ItemTypeID = Form.ItemType.SelectedIndex
            End With
            '写入数据到文件备份
            DI.Write()
        End If
    End Sub

End Class
