Imports FormSet.Public_Sub
Imports FormSet.myFunction
Imports DataIO.RouteMain
Imports Entity.CAD
Imports FormSet
Imports DataIO.RouteDrawing
Imports DataIO.RouteDxy

Partial Public Class 箱梁定位
    Inherits System.Windows.Forms.Form

    '控件调用
    '****************************************检查控件可用性事件响应****************************************
    Private Sub ApplyModeVisibility()
        ' When CheckRegister returns True the layout is left as it is. Otherwise the radio buttons
        ' are tested in the order Two, Three, One, and the first checked one sets the layout and
        ' exits.
        If ResourceLookup.Lookup.CheckRegister(140) Then
            Exit Sub
        End If

        ' Mode Two hides every start and end input and sets both value boxes to 0, so anything
        ' that reads them afterwards gets zero rather than leftover text.
        If GetRadioButtonTwo().Checked Then
            GetTableLayoutPanelTwo().Visible = False
            GetTextBoxOne().Visible = False
            GetTextBoxThree().Visible = False
            GetTextBoxTwo().Visible = False
            GetTextBoxFour().Visible = False
            GetButtonTwo().Visible = False
            GetButtonThree().Visible = False
            GetTextBoxTwo().Text = 0
            GetTextBoxFour().Text = 0
            Exit Sub
        End If

        If GetRadioButtonThree().Checked Then
            GetTableLayoutPanelTwo().Visible = True
            GetLabelFour().Text = "起点：" : GetLabelThree().Text = "距标里程："
            ' Mode Three keeps only the start pair: table columns 2 and 3 collapse to width 0, and
            ' the second column of the lower table also goes to 0.
            GetTableLayoutPanelTwo().ColumnStyles.Item(0).Width = 100
            GetTableLayoutPanelTwo().ColumnStyles.Item(1).Width = 100
            GetTableLayoutPanelTwo().ColumnStyles.Item(2).Width = 0
            GetTableLayoutPanelTwo().ColumnStyles.Item(3).Width = 0
            GetTextBoxOne().Visible = True
            GetTextBoxThree().Visible = False
            GetTextBoxTwo().Visible = True
            GetTextBoxFour().Visible = False
            GetButtonTwo().Visible = True
            GetButtonThree().Visible = False
            GetTableLayoutPanelThree().ColumnStyles.Item(0).Width = 100
            GetTableLayoutPanelThree().ColumnStyles.Item(1).Width = 0
            GetButtonTwo().Text = "上边缘距标高："
            Exit Sub
        End If

        If GetRadioButtonOne().Checked Then
            GetTableLayoutPanelTwo().Visible = True
            GetLabelFour().Text = "起点：" : GetLabelThree().Text = "距标里程："
            ' Mode One shows both the start and end pairs, splitting the table into two
            ' label-and-box groups of widths 76 and 50.
            GetTableLayoutPanelTwo().ColumnStyles.Item(0).Width = 76
            GetTableLayoutPanelTwo().ColumnStyles.Item(1).Width = 50
            GetTableLayoutPanelTwo().ColumnStyles.Item(2).Width = 76
            GetTableLayoutPanelTwo().ColumnStyles.Item(3).Width = 50
            GetTextBoxOne().Visible = True
            GetTextBoxThree().Visible = True
            GetTextBoxTwo().Visible = True
            GetTextBoxFour().Visible = True
            GetButtonTwo().Visible = True
            GetButtonThree().Visible = True
            GetTableLayoutPanelThree().ColumnStyles.Item(0).Width = 50
            GetTableLayoutPanelThree().ColumnStyles.Item(1).Width = 50
            GetButtonTwo().Text = "下边缘距标高："
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Each pair handler passes one mileage box and its paired value box to ComputeBeamStartEnd. It
    ''' then writes both boxes back through their setters, value box first.
    ''' </summary>
    Private Sub OnLeftPairChanged(sender As Object, e As EventArgs)
        Dim StartBox As TextBox = GetTextBoxFive()
        Dim ValueBox As TextBox = GetStartLeftAngle()
        Me.ComputeBeamStartEnd(StartBox, ValueBox)
        SetStartLeftAngle(ValueBox)
        SetStartLeftK(StartBox)
    End Sub
    Private Sub OnRightPairChanged(sender As Object, e As EventArgs)
        Dim StartBox As TextBox = GetStartRightK()
        Dim ValueBox As TextBox = GetStartRightAngle()
        Me.ComputeBeamStartEnd(StartBox, ValueBox)
        SetStartRightAngle(ValueBox)
        SetStartRightK(StartBox)
    End Sub
    Private Sub OnStartPairChanged(sender As Object, e As EventArgs)
        Dim StartBox As TextBox = GetTextBoxOne()
        Dim ValueBox As TextBox = GetTextBoxTwo()
        Me.ComputeBeamStartEnd(StartBox, ValueBox)
        SetTextBoxTwo(ValueBox)
        SetTextBoxOne(StartBox)
    End Sub
    Private Sub OnEndPairChanged(sender As Object, e As EventArgs)
        Dim StartBox As TextBox = GetTextBoxThree()
        Dim ValueBox As TextBox = GetTextBoxFour()
        Me.ComputeBeamStartEnd(StartBox, ValueBox)
        SetTextBoxFour(ValueBox)
        SetTextBoxThree(StartBox)
    End Sub

    ''' <summary>
    ''' Builds route data from the span combo and beam-type combo selections, then asks PickCAD for
    ''' the beam's start/end line, which comes back as text plus a number. The start box changes
    ''' only when the beam-type text is non-empty. The value box always receives whatever StartValue
    ''' holds after the pick.
    ''' </summary>
    Private Sub ComputeBeamStartEnd(ByRef StartBox As TextBox, ByRef ValueBox As TextBox)
        If ResourceLookup.Lookup.CheckRegister(144) Then
            Exit Sub
        End If
        Dim StartValue As Double
        Dim D1 As DataIO.Datas
        Dim FileID As String
        Dim StartText As String = ""
        FileID = GetSpanCombo().Text
        Dim Picker As PickCAD
        Dim FilePath As String = GetBeamTypeCombo().Text
        Dim R1 As New DataIO.RouteMain(_beamSettings.UserID, FileID, FilePath, _beamSettings.RailWay)
        ' The route is read with Input before a Datas object is built on it, and GetDatas runs
        ' before the picker is given that object.
        R1.Input()
        D1 = New DataIO.Datas(R1)
        D1.GetDatas()
        Picker = New PickCAD
        Picker.GetBeamStartEndLine(D1, StartText, StartValue)
        If FilePath <> "" Then StartBox.Text = StartText
        ValueBox.Text = StartValue
    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs)
        SaveBeamData()
    End Sub
    Private Sub OnRouteNameChanged(sender As Object, e As EventArgs)
        UpdateBeamSideVisibility()
    End Sub
    Private Sub OnRouteIdChanged(sender As Object, e As EventArgs)
        UpdateBeamSideVisibility()
    End Sub
    Private Sub OnDisplayModeAChecked(sender As Object, e As EventArgs)
        UpdateStartSideLayout()
    End Sub
    Private Sub OnDisplayModeBChecked(sender As Object, e As EventArgs)
        UpdateStartSideLayout()
    End Sub
    Private Sub OnDisplayModeCChecked(sender As Object, e As EventArgs)
        UpdateStartSideLayout()
    End Sub
    Private Sub OnModeAVisibilityChanged(sender As Object, e As EventArgs)
        ApplyModeVisibility()
    End Sub
    Private Sub OnModeBVisibilityChanged(sender As Object, e As EventArgs)
        ApplyModeVisibility()
    End Sub
    Private Sub OnModeCVisibilityChanged(sender As Object, e As EventArgs)
        ApplyModeVisibility()
    End Sub

    Private Sub OnLeftSideExportClick(sender As Object, e As EventArgs)
        ExportSideLine(True)
    End Sub
    Private Sub OnRightSideExportClick(sender As Object, e As EventArgs)
        ExportSideLine(False)
    End Sub
    ''' <summary>
    ''' Unlike the other guarded handlers, this body runs only when CheckRegister returns True.
    ''' A failing step stops the export and shows the error instead of the completion message.
    ''' </summary>
    Private Sub ExportSideLine(ByVal IsLeft As Boolean)
        If ResourceLookup.Lookup.CheckRegister(148) Then
            On Error GoTo ExportError
            '根据箱梁起止中线按给定偏移设置箱梁外边线
            Dim DivideData As New SystemData.SetDivide(_beamSettings.UserID)
            DivideData.Input()

            Dim FileID As String = GetSpanCombo().Text
            Dim FilePath As String = GetBeamTypeCombo().Text

            Dim R1 As New DataIO.RouteMain(_beamSettings.UserID, FileID, FilePath, _beamSettings.RailWay)
            R1.Input()
            Dim D1 As New DataIO.Datas(R1)
            D1.GetDatas()

            Dim PickCAD As New Entity.CAD.PickCAD
            ' The side line is picked using the plane-curve division setting loaded above. A
            ' result of Nothing means neither beam end offered an outline, so nothing is written.
            Dim OutLine As Entity.Pline = PickCAD.PickSideLine(D1, DivideData.PlaneCurveDivide)

            If OutLine Is Nothing Then
                MsgBox("箱梁两端没有可选的外边线！")
                Exit Sub
            End If

            ' IsLeft chooses the property that receives the picked outline, the write method that
            ' saves it, and the side named in the completion message.
            Dim XLSite As New DataIO.BeamSite(_beamSettings)
            Dim Str As String = "侧边线"
            If IsLeft Then
                Str = "左侧边线"
                XLSite.LeftSideLine = OutLine
                XLSite.WriteLeftSideOutLine()
            Else
                Str = "右侧边线"
                XLSite.RightSideLine = OutLine
                XLSite.WriteRightSideOutLine()
            End If
            MsgBox(Str & "写入完成！")
        End If
        Exit Sub
ExportError:
        MsgBox("侧边线写入失败：" & Err.Description, MsgBoxStyle.OkOnly, "错误")
    End Sub

    '****************************************获取文件列表事件响应****************************************
    Private Sub LoadRouteList()
        ' Fills the span combo with the route folders found for this user and railway.
        Dim Files As ComboBox
        Files = GetSpanCombo()
        DataIO.RouteMain.GetFileDir(_beamSettings.UserID, _beamSettings.RailWay, True, Files)
        SetSpanCombo(Files)
    End Sub
    '****************************************获取文件ID列表事件响应****************************************
    Private Sub LoadFileIds(sender As Object, e As EventArgs)
        ' Refills the beam-type combo with the file IDs stored under the span currently selected.
        Dim FileID As ComboBox
        Dim FilePath As String = GetSpanCombo().Text
        FileID = GetBeamTypeCombo()

        DataIO.RouteMain.GetFileID(_beamSettings.UserID, _beamSettings.RailWay, FilePath, True, FileID)

        SetBeamTypeCombo(FileID)
    End Sub

    Private Sub DrawBeamOutline(sender As Object, e As EventArgs)
        If ResourceLookup.Lookup.CheckRegister(152) Then
            Exit Sub
        End If
        ' Saves the form's beam data first, so the preview is built from the values currently
        ' entered.
        SaveBeamData()
        Dim CenterLine As Entity.Pline
        Dim BeamDatas As New BeamData.Datas(_beamSettings)
        Dim D1 As Entity.Drawing
        Dim Side As New BeamData.PlaneSide(BeamDatas, Nothing)
        Dim EndX As Double
        Dim Ents As Entity.List
        Dim StartX As Double
        ' When PlaneSide reports FatalError, nothing is drawn and the panel keeps its previous
        ' content.
        If Not Side.FatalError Then
            Ents = New Entity.List
            ' The preview window runs 20 units beyond each beam end. For example, BeamStartSideX
            ' 100 and SumL 32 give StartX 80 and EndX 152.
            StartX = Side.Datas.BeamStartSideX - 20
            EndX = Side.Datas.BeamStartSideX + 20 + BeamDatas.SizeData.SumL
            ' The center line is cut from the center curve over that window. Its layer name and
            ' the outline's layer name both come from lookup text.
            CenterLine = Side.PlaneCenter.CenterCurve.GetPLine(StartX, EndX)
            CenterLine.Layer = ResourceLookup.Lookup.GetText(22356)
            CenterLine.LineTypeScale = 2
            Side.GetTopOutLine(Ents, ResourceLookup.Lookup.GetText(22380))
            FormSet.FormMethod.Clear(_contentPanel)
            D1 = New Entity.Drawing(_beamSettings.UserID, _contentPanel, True, False)
            Ents.PLines.Add(CenterLine)
            ' Division labels and curve-point labels are added along the same window before a
            ' single DrawingEntity call renders everything.
            DataIO.RouteDrawing.AddDivideText(StartX, EndX, Side.PlaneCenter.CenterCurve, 20, 1, Ents)
            DataIO.RouteDrawing.AddCurvePtsText(StartX, EndX, Side.PlaneCenter.CenterCurve, 1, DataIO.RouteDrawing.TextDirection.Left, Ents)
            D1.DrawingEntity(Ents)
            ' The zoom depends on Side.CenterLine being set, but it frames the end points of the
            ' center line cut from the curve above.
            If Not Side.CenterLine Is Nothing Then D1.ZoomWindow(CenterLine.Pt1, CenterLine.Pt2)
        End If
    End Sub

    Private Sub DrawSideLines(sender As Object, e As EventArgs)
        If ResourceLookup.Lookup.CheckRegister(156) Then
            Exit Sub
        End If
        On Error Resume Next
        ' A file ID must be chosen before the data path can be built.
        If GetBeamTypeCombo().Text.Trim = "" Then
            MsgBox("请先选择文件ID", MsgBoxStyle.OkOnly, "错误")
            Exit Sub
        End If
        Dim D1 As Entity.Drawing
        Dim XLSite As DataIO.BeamSite
        Dim FilePath As String = DataIO.RouteMain.GetDataPath(_beamSettings.UserID,
                                                              GetSpanCombo().Text,
                                                              GetBeamTypeCombo().Text, _beamSettings.RailWay)
        ' If the route's data folder does not exist, the handler stops before any side lines are
        ' loaded.
        If Not IO.Directory.Exists(FilePath) Then
            MsgBox("缓存数据没有提取，没有文件夹", MsgBoxStyle.OkOnly, "错误")
            Exit Sub
        End If

        XLSite = New DataIO.BeamSite(_beamSettings)
        XLSite.InputSideLine()

        FormSet.FormMethod.Clear(_contentPanel)
        D1 = New Entity.Drawing(_beamSettings.UserID, _contentPanel, True, False)
        ' Pt1 and Pt2 start as three zeros. When only one side line exists, the zoom window runs
        ' from that line's first point to the origin.
        Dim Pt1(2) As Double
        If Not XLSite.LeftSideLine Is Nothing Then
            D1.DrawingPLine(XLSite.LeftSideLine)
            Pt1 = XLSite.LeftSideLine.Pt1
        Else
            MsgBox("请设置左侧边线！")
        End If

        Dim Pt2(2) As Double
        If Not XLSite.RightSideLine Is Nothing Then
            D1.DrawingPLine(XLSite.RightSideLine)
            Pt2 = XLSite.RightSideLine.Pt1
        Else
            MsgBox("请设置右侧边线！")
        End If

        ' The zoom is skipped only when both side lines are missing; each missing side has already
        ' shown its own message.
        If XLSite.LeftSideLine Is Nothing And XLSite.RightSideLine Is Nothing Then
            Exit Sub
        End If
        D1.ZoomWindow(Pt1, Pt2)
    End Sub
    Private Sub OpenDrawing(sender As Object, e As EventArgs)
        ' Opens a drawing in the content panel using the layer data loaded for this user.
        Dim D3 As New Entity.Drawing
        Dim Layers As New SystemData.Datas(_beamSettings.UserID)
        Layers.GetData()
        D3.Open(_contentPanel, Layers, False, True)
    End Sub

    '如果为空，则根据标里程、两端间隙和跨距自动生成
    Private Sub FillEndMile(sender As Object, e As EventArgs)
        Dim RSide As Double
        ' The mileage is the GetMileX value of the milepost text plus LeftGap, SumL and RightGap.
        ' For example, 1000 with gaps of 0.05 each and SumL 32 gives 1032.1. It is written to
        ' TextBoxOne only when that box is empty.
        Dim LSide As Double = DataIO.RouteMain.GetMileX(GetMilepostBox().Text)
        RSide = LSide + _beamSettings.LeftGap + _beamSettings.SumL + _beamSettings.RightGap
        If GetTextBoxOne().Text = "" Then
            GetTextBoxOne().Text = RSide
        End If
    End Sub
    Private Sub FillStartMile(sender As Object, e As EventArgs)
        Dim RSide As Double
        ' Same sum as above, written to TextBoxThree only when that box is empty, so a value the
        ' user typed is kept.
        Dim LSide As Double = DataIO.RouteMain.GetMileX(GetMilepostBox().Text)
        RSide = LSide + _beamSettings.LeftGap + _beamSettings.SumL + _beamSettings.RightGap
        If GetTextBoxThree().Text = "" Then
            GetTextBoxThree().Text = RSide
        End If
    End Sub

    '如果为空，则与标里程保持一致
    Private Sub FillDefaultStart(sender As Object, e As EventArgs)
        ' An empty TextBoxFive takes the milepost text unchanged; a filled box is left alone.
        If GetTextBoxFive().Text = "" Then
            GetTextBoxFive().Text = GetMilepostBox().Text : End If
    End Sub
    Private Sub FillDefaultRightStart(sender As Object, e As EventArgs)
        ' An empty right start box takes the milepost text unchanged, mirroring the left-side
        ' default above.
        If GetStartRightK().Text = "" Then
            GetStartRightK().Text = GetMilepostBox().Text : End If
    End Sub
End Class
